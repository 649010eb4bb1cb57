<System.Serializable()> _
<System.Xml.Serialization.XmlType(AnonymousType:=True)> _
<System.Diagnostics.DebuggerStepThrough()> _
<System.Xml.Serialization.XmlRoot([Namespace]:="", IsNullable:=False)> _
<System.ComponentModel.DesignerCategory("code")> _
<System.CodeDom.Compiler.GeneratedCode("xsd", "4.0.30319.1")> _
Public Class dtoMantTpoCtaBco
    Public TPCB_COPDIGO As Decimal
    Public TPCB_DECRIPCION As String
    Public TPCB_ABREVIACION As String
    Public TPCB_VIGENCIA As Decimal

End Class
