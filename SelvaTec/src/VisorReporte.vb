''' <summary>
''' Handles the crvReportes Load event with an empty handler, so loading adds no behavior.
''' </summary>
Public Class VisorReporte

    Private Sub crvReportes_Load(sender As System.Object, e As System.EventArgs) Handles crvReportes.Load

    End Sub
End Class
