Option Strict Off
Option Explicit On

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.1"), _
 System.SerializableAttribute(), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True), _
 System.Xml.Serialization.XmlRootAttribute([Namespace]:="", IsNullable:=False)> Partial Public Class dtoBancos

  '''<remarks/>
  Public BANC_CODIGO As String

  '''<remarks/>
  Public BANC_DESCRIPCION As String

  '''<remarks/>
  Public BANC_ABREVIACION As String

  '''<remarks/>
  Public BANC_VIGENCIA As Decimal
End Class
