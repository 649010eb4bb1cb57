<System.Serializable()> _
<System.Xml.Serialization.XmlType(AnonymousType:=True)> _
<System.ComponentModel.DesignerCategory("code")> _
<System.Diagnostics.DebuggerStepThrough()> _
<System.CodeDom.Compiler.GeneratedCode("xsd", "4.0.30319.1")> _
<System.Xml.Serialization.XmlRoot([Namespace]:="", IsNullable:=False)> _
Public Class dtoProduccionLeche
    Public COPE_ID As Decimal
    <System.Xml.Serialization.XmlElementAttribute("reg")> _
    Public reg() As dtoProduccionLecheReg
End Class
'///// Sub clases Produccion //////
<System.Serializable()> _
<System.Diagnostics.DebuggerStepThrough()> _
<System.Xml.Serialization.XmlType(AnonymousType:=True)> _
<System.CodeDom.Compiler.GeneratedCode("xsd", "4.0.30319.1")> _
<System.ComponentModel.DesignerCategory("code")> _
Public Class dtoProduccionLecheReg
    Public PRO_ID As Decimal
    Public PLAT_ID As Decimal
    Public PLAT_COD As Decimal
    Public PROD_ID As Decimal
    Public PROD_COD As Decimal
    Public PRO_PRECIO As Decimal
    Public PRO_LITROS As Decimal
    Public PRO_NETO As Decimal
    Public PRO_IVA As Decimal
    Public PRO_TOTAL As Decimal
    Public PRO_ANTICIPO As Decimal
    Public PRO_APAGAR As Decimal
    Public PRO_INGRESO As Decimal

End Class
