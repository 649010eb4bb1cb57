Option Strict Off
Option Explicit On

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.1"), _
 System.SerializableAttribute(), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True), _
 System.Xml.Serialization.XmlRootAttribute([Namespace]:="", IsNullable:=False)> Partial Public Class dtoFacturaCop

  '''<remarks/>
  Public FACO_ID As Decimal

  '''<remarks/>
  Public COPE_ID As Decimal

  '''<remarks/>
  Public PLAT_ID As Decimal

  '''<remarks/>
  Public PROD_ID As Decimal

  '''<remarks/>
  Public FACO_NROFACTURA As Decimal

  '''<remarks/>
  Public FACO_NETO As Decimal

  '''<remarks/>
  Public FACO_IVA As Decimal

  '''<remarks/>
  Public FACO_TOTAL As Decimal

  '''<remarks/>
  Public FACO_FECHA As String

  '''<remarks/>
  Public FACO_TIPO_DOC As String
End Class
