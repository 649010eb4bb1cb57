Option Strict Off
Option Explicit On

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.1"), _
 System.SerializableAttribute(), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True), _
 System.Xml.Serialization.XmlRootAttribute([Namespace]:="", IsNullable:=False)> Partial Public Class dtoControlPeriodo

  '''<remarks/>
  Public COPE_ID As Decimal

  '''<remarks/>
  Public COPE_PERIODO As String

  '''<remarks/>
  Public COPE_NROQUINCENA As Decimal

  '''<remarks/>
  Public COPE_FECHA As String

  '''<remarks/>
  Public COPE_ESTADO As Decimal
End Class
