<System.Serializable()> _
<System.Xml.Serialization.XmlType(AnonymousType:=True)> _
<System.ComponentModel.DesignerCategory("code")> _
<System.Diagnostics.DebuggerStepThrough()> _
<System.CodeDom.Compiler.GeneratedCode("xsd", "4.0.30319.1")> _
<System.Xml.Serialization.XmlRoot([Namespace]:="", IsNullable:=False)> _
Public Class dtoVoucherLiq
    Public VOCH_ID As Decimal
    Public COPE_PERIODO As String
    Public COPE_NROQUINCENA As Decimal
    Public VOCH_FECHA As String
    Public VOCH_TIPO As Decimal
    Public VOCH_NROVOU As Decimal
    <System.Xml.Serialization.XmlArrayItemAttribute("Reg", IsNullable:=False)> _
    Public voucharDetalle As dtoVoucherLiqReg()

End Class
