Option Strict Off
Option Explicit On

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.1"), _
 System.SerializableAttribute(), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True), _
 System.Xml.Serialization.XmlRootAttribute([Namespace]:="", IsNullable:=False)> Partial Public Class dtoLiquidacion

  '''<remarks/>
  Public LIQ_ID As Decimal

  '''<remarks/>
  Public COPE_PERIODO As String

  '''<remarks/>
  Public COPE_NROQUINCENA As Decimal

  '''<remarks/>
  Public PROD_ID As Decimal

  '''<remarks/>
  Public LIQ_FECHA As String

  '''<remarks/>
  Public LIQ_TOTAL As Decimal

  '''<remarks/>
  Public LIQ_NRO_CHEQUE As Decimal

  '''<remarks/>
  Public BANC_ID As Decimal

  '''<remarks/>
  Public LIQ_FECHA_CHEQUE As String

  '''<remarks/>
  Public LIQ_MONTO_CHEQUE As Decimal

  '''<remarks/>
  <System.Xml.Serialization.XmlArrayItemAttribute("Reg", IsNullable:=False)> _
  Public SaldoDocumentos() As dtoLiquidacionReg

  '''<remarks/>
  <System.Xml.Serialization.XmlArrayItemAttribute("RegCad", IsNullable:=False)> _
  Public CADLIQUIDACION() As dtoLiquidacionRegCad
End Class
