Option Strict Off
Option Explicit On

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.1"), _
 System.SerializableAttribute(), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True), _
 System.Xml.Serialization.XmlRootAttribute([Namespace]:="", IsNullable:=False)> Partial Public Class dtoCad

  '''<remarks/>
  Public MCAD_CODIGO As Decimal

  '''<remarks/>
  Public MCAD_DESCRIPCION As String

  '''<remarks/>
  Public MCAD_ABREVIACION As String

  '''<remarks/>
  Public MCAD_TIPO As Decimal

  '''<remarks/>
  Public MCAD_IND_TIPO_CALCULO As Decimal

  '''<remarks/>
  Public MCAD_VALOR As Decimal

  '''<remarks/>
  Public MCAD_PORCENTAJE As Decimal

  '''<remarks/>
  Public MCAD_FECHA_INGRESO As String

  '''<remarks/>
  Public USER_CUENTA_INGRESO As String

  '''<remarks/>
  Public MCAD_FECHA_ULTMOD As String

  '''<remarks/>
  Public USER_CUENTA_ULTMOD As String
End Class
