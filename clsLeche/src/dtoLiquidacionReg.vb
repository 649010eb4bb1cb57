''' <summary>
''' Holds one settlement balance record as public fields, marked serializable and mapped as an
''' anonymous XML type for XmlSerializer. Date fields such as SALD_FECHA_EMISION are kept as
''' unparsed strings.
''' </summary>
<System.Serializable()> _
<System.Diagnostics.DebuggerStepThrough()> _
<System.CodeDom.Compiler.GeneratedCode("xsd", "4.0.30319.1")> _
<System.Xml.Serialization.XmlType(AnonymousType:=True)> _
<System.ComponentModel.DesignerCategory("code")> _
Public Class dtoLiquidacionReg
    Public SALD_ID As Decimal
    Public PAGE_PERIODO As String
    Public PAGE_QUINCENA As Decimal
    Public PROD_ID As Decimal
    Public SALD_CUENTA As Decimal
    Public SALD_TIPO_DOCUMENTO As String
    Public SALD_DESCRIPCION_DOCUMENTO As String
    Public SALD_NUMERO_DOCTO As Decimal
    Public SALD_FECHA_EMISION As String
    Public SALD_FECHA_VENCIMIENTO As String
    Public SALD_MONTO As Decimal
    Public SALD_MONTO_PAGO As Decimal
    Public SALD_PRORROGA As Decimal
    Public SALD_FECHA_PRORROGA As String
    Public SALD_LIQUIDA As Decimal
End Class
