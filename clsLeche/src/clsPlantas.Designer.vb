<System.Serializable()> _
<System.Xml.Serialization.XmlRoot([Namespace]:="", IsNullable:=False)> _
<System.Xml.Serialization.XmlType(AnonymousType:=True)> _
<System.ComponentModel.DesignerCategory("code")> _
<System.Diagnostics.DebuggerStepThrough()> _
<System.CodeDom.Compiler.GeneratedCode("xsd", "4.0.30319.1")> _
Public Class dtoPlantas
    Public PLAT_CODIGO As Decimal
    Public PLAT_RUT As Decimal
    Public PLAT_DV As String
    Public PLAT_NOMBRE As String
    Public PLAT_ABREVIACION As String
    Public PLAT_DIRECCIOM As String
    Public PLAT_COMUNA As Decimal
    Public PLAT_CIUDAD As Decimal
    Public PLAT_IND_COMISION As Decimal
    Public PLAT_PORCENTAJE_COMISION As Decimal
    Public PLAT_VIGENCIA As Decimal
    Public PLAT_FECHA_INGRESO As String
    Public USER_CUENTA_INGRESO As String
    Public PLAT_FECHA_ULTMOD As String
    Public USER_CUENTA_ULTMOD As String

    <System.Xml.Serialization.XmlArrayItemAttribute("reg", IsNullable:=False)> _
    Public Contactos As dtoPlantasReg()
End Class

<System.Serializable()> _
<System.ComponentModel.DesignerCategory("code")> _
<System.Diagnostics.DebuggerStepThrough()> _
<System.CodeDom.Compiler.GeneratedCode("xsd", "4.0.30319.1")> _
<System.Xml.Serialization.XmlType(AnonymousType:=True)> _
Public Class dtoPlantasReg
    Public COPL_ID As Decimal
    Public PLAT_ID As Decimal
    Public COPL_NOMBRE As String
    Public COPL_CARGO As String
    Public COPL_MAIL As String
    Public COPL_TELEFONO As String
End Class
