Option Strict Off
Option Explicit On

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.1"), _
 System.SerializableAttribute(), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True)> Partial Public Class dtoCuotasReg

  '''<remarks/>
  Public CUDE_ID As Decimal

  '''<remarks/>
  Public CUTA_ID As Decimal

  '''<remarks/>
  Public CUTE_TIPO As Decimal

  '''<remarks/>
  Public CUTE_IGUALES As Decimal

  '''<remarks/>
  Public CUTE_MODO As Decimal

  '''<remarks/>
  Public CUTE_NRO As Decimal

  '''<remarks/>
  Public CUTE_FECHA_VEN As String

  '''<remarks/>
  Public CUTE_MONTO As Decimal

  '''<remarks/>
  Public CUTE_SALDO As Decimal

  '''<remarks/>
  Public CUTE_ESTADO As Decimal
End Class
