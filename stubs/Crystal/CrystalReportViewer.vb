' Stand-in for Crystal Reports' CrystalDecisions.Windows.Forms.CrystalReportViewer (the real renderer can't be had):
' a UserControl that shows, as plain text, what the code gave the report: its class, the parameter values, the
' selection formula, the sort field, the suppressed sections and the server and database it was pointed at.
' It fetches and renders no data.
Imports CrystalDecisions.CrystalReports.Engine

Namespace Global.CrystalDecisions.Windows.Forms

    Public Class CrystalReportViewer
        Inherits UserControl

        Private ReadOnly txtInforme As New TextBox With {.Multiline = True, .ReadOnly = True,
                                                         .ScrollBars = ScrollBars.Vertical, .Dock = DockStyle.Fill}
        Private _ReportSource As Object

        Public Property ActiveViewIndex As Integer
        Public Property SelectionFormula As String = ""
        Public Property ViewTimeSelectionFormula As String = ""

        Public Sub New()
            Controls.Add(txtInforme)
        End Sub

        Public Property ReportSource As Object
            Get
                Return _ReportSource
            End Get
            Set(ByVal value As Object)
                _ReportSource = value
                txtInforme.Text = Describir(TryCast(value, ReportDocument))
            End Set
        End Property

        Private Shared Function Describir(ByVal rpt As ReportDocument) As String
            If rpt Is Nothing Then Return ""
            Dim sb As New System.Text.StringBuilder
            sb.AppendLine("Informe: " & rpt.GetType().Name & If(rpt.FileName = "", "", " (" & rpt.FileName & ")"))
            sb.AppendLine("(sin motor de informes: se muestra lo que recibió el informe, no sus datos)")
            For Each cnx In rpt.DataSourceConnections
                sb.AppendLine("Servidor: " & cnx.ServerName & "   Base de datos: " & cnx.DatabaseName)
            Next
            sb.AppendLine("Parámetros:")
            For Each p In rpt.DataDefinition.ParameterFields
                sb.AppendLine("   " & p.Name & " = " & Convert.ToString(p.Value))
            Next
            sb.AppendLine("Fórmula de selección: " & rpt.RecordSelectionFormula)
            Dim orden As New List(Of String)
            For Each s In rpt.DataDefinition.SortFields
                If s.Field IsNot Nothing Then orden.Add(s.Field.Name)
            Next
            sb.AppendLine("Orden: " & String.Join(", ", orden))
            Dim suprimidas As New List(Of String)
            Dim i As Integer = 0
            For Each s In rpt.ReportDefinition.Sections
                If s.SectionFormat.EnableSuppress Then suprimidas.Add(If(s.Name = "", "Sección " & i, s.Name))
                i += 1
            Next
            sb.AppendLine("Secciones suprimidas: " & String.Join(", ", suprimidas))
            Return sb.ToString()
        End Function

    End Class

End Namespace
