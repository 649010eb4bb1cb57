<System.Serializable()> _
<System.CodeDom.Compiler.GeneratedCode("xsd", "4.0.30319.1")> _
<System.Xml.Serialization.XmlType(AnonymousType:=True)> _
<System.ComponentModel.DesignerCategory("code")> _
<System.Diagnostics.DebuggerStepThrough()> _
Public Class dtoLiquidacionRegCad
    Public LICAD_ID As Decimal
    Public LIQ_ID As Decimal
    Public COPE_PERIODO As String
    Public COPE_NROQUINCENA As Decimal
    Public MCAD_ID As Decimal
    Public MCAD_IND_TIPO_CALCULO As Decimal
    Public LICA_VALOR As Decimal
    Public LICA_PORCENTAJE As Decimal
    Public LICA_TOTAL As Decimal
    Public LICA_LIQUIDA As Decimal
    Public LICA_NRO_DOCTO As Decimal
End Class
