Option Strict Off
Option Explicit On

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.1"), _
 System.SerializableAttribute(), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True), _
 System.Xml.Serialization.XmlRootAttribute([Namespace]:="", IsNullable:=False)> Partial Public Class dtoCuotas

  '''<remarks/>
  Public CUTA_ID As Decimal

  '''<remarks/>
  Public SALD_ID As Decimal

  '''<remarks/>
  Public CUTA_FECHA As String

  '''<remarks/>
  Public CUTE_TOTAL As Decimal

  '''<remarks/>
  Public CUTE_NETO As Decimal

  '''<remarks/>
  Public CUTE_IVA As Decimal

  '''<remarks/>
  <System.Xml.Serialization.XmlArrayItemAttribute("reg", IsNullable:=False)> _
  Public Detalle() As dtoCuotasReg
End Class
