<System.Serializable()> _
<System.Diagnostics.DebuggerStepThrough()> _
<System.CodeDom.Compiler.GeneratedCode("xsd", "4.0.30319.1")> _
<System.Xml.Serialization.XmlType(AnonymousType:=True)> _
<System.Xml.Serialization.XmlRoot([Namespace]:="", IsNullable:=False)> _
<System.ComponentModel.DesignerCategory("code")> _
Public Class dtoProductores
    Public PROD_ID As Decimal
    Public PROD_CODIGO As Decimal
    Public PROD_RUT As Decimal
    Public PROD_DV As String
    Public PROD_RAZON_SOCIAL As String
    Public PROD_DIRECCION As String
    Public PROD_COMUNA As Decimal
    Public PROD_CIUDAD As Decimal
    Public PROD_TELEFONO As String
    Public PROD_CORREO As String
    Public PROD_CORREO2 As String
    Public PROD_CORREO3 As String
    Public PROD_CORREO4 As String
    Public PROD_ENTREGA_DIRECTA As Decimal
    Public PROD_IND_LIQUIDACION As Decimal
    Public PROD_APL_COMISION As Decimal
    Public PROD_FECHA_INGRESO As String
    Public USER_CUENTA_INGRESO As String
    Public PROD_FECHA_ULTMOD As String
    Public USER_CUENTA_ULTMOD As String
    Public PROD_VIGENCIA As Decimal

    <System.Xml.Serialization.XmlArrayItemAttribute("RegC", IsNullable:=False)> _
    Public CuentasBancarias As dtoProductoresRegC()

    <System.Xml.Serialization.XmlArrayItemAttribute("RegP", IsNullable:=False)> _
    Public ProductoresRelacionados As dtoProductoresRegP()

    <System.Xml.Serialization.XmlArrayItemAttribute("RegPP", IsNullable:=False)> _
    Public ProdductoresPlantas As dtoProductoresRegPP()

End Class

<System.Serializable()> _
<System.ComponentModel.DesignerCategory("code")> _
<System.Xml.Serialization.XmlType(AnonymousType:=True)> _
<System.Diagnostics.DebuggerStepThrough()> _
<System.CodeDom.Compiler.GeneratedCode("xsd", "4.0.30319.1")> _
Public Class dtoProductoresRegC  'CuentasBancarias

    Public CTBA_ID As Decimal
    Public PROD_ID As Decimal
    Public BANC_ID As Decimal
    Public TPCB_ID As Decimal
    Public CTBA_NRO_CUENTA As String
End Class


<System.Serializable()> _
<System.Xml.Serialization.XmlType(AnonymousType:=True)> _
<System.ComponentModel.DesignerCategory("code")> _
<System.Diagnostics.DebuggerStepThrough()> _
<System.CodeDom.Compiler.GeneratedCode("xsd", "4.0.30319.1")> _
Public Class dtoProductoresRegP 'Productores Relacionados
    Public PRPR_ID As Decimal
    Public PROD_ID As Decimal
    Public PROD_ID_RELACIONADO As Decimal

End Class

<System.Serializable()> _
<System.Xml.Serialization.XmlType(AnonymousType:=True)> _
<System.ComponentModel.DesignerCategory("code")> _
<System.CodeDom.Compiler.GeneratedCode("xsd", "4.0.30319.1")> _
<System.Diagnostics.DebuggerStepThrough()> _
Public Class dtoProductoresRegPP 'Productores Plantas
    Public PRPL_ID As Decimal
    Public PROD_ID As Decimal
    Public PLAT_ID As Decimal
End Class
