''' <summary>
''' Holds one voucher line as public fields, mapped as an anonymous XML type for serialization.
''' Identifiers and amounts are Decimal, while the account, type and due-date values stay as
''' strings.
''' </summary>
<System.Serializable()> _
<System.Xml.Serialization.XmlType(AnonymousType:=True)> _
<System.CodeDom.Compiler.GeneratedCode("xsd", "4.0.30319.1")> _
<System.ComponentModel.DesignerCategory("code")> _
<System.Diagnostics.DebuggerStepThrough()> _
Public Class dtoVoucherLiqReg
    Public DVOCH_ID As Decimal
    Public DVOCH_LINEA As Decimal
    Public DVOCH_CUENTA As String
    Public DVOCH_TIPO As String
    Public DVOCH_MONTO As Decimal
    Public DVOCH_GLOSA As String
    Public DVOCH_CODAUX As String
    Public DVOCH_NRO_DOCTO As Decimal
    Public DVOCH_TIPO_DOCTO As String
    Public DVOCH_VENCIMIENTO As String
    Public DVOCH_SUBCUENTA As String
End Class
