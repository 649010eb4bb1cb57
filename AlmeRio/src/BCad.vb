Public Class BCad

    Private _clsCad As New clsLeche.Cad

    Private Sub BCad_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call Cargar_Variables()
            Call ConfiguraFRM(Me, True, False, False, False)

            _clsCad.strConexion = str_Conexion
            ' Cleared first, so closing the dialog without a choice hands back nothing.
            strRetorno = ""

            Mostrar_Datos()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Public Sub Mostrar_Datos()
        Try
            ' The DTO code stays 0, which asks for the whole list; BuscarMasivo takes no search
            ' text.
            _clsCad.BuscarMasivo()

            If _clsCad.Existe Then
                ' Keep only the designer columns, which bind by DataPropertyName.
                grdBuscar.AutoGenerateColumns = False
                grdBuscar.DataSource = _clsCad.dsDataSet.Tables(0)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    Private Sub grdBuscar_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdBuscar.DoubleClick
        ' Only a selected current row counts as a pick.
        If grdBuscar.CurrentRow IsNot Nothing AndAlso grdBuscar.CurrentRow.Selected Then
            ' Column 0 is the hidden MCAD_ID and column 1 the CAD code, handed back as "id|code".
            strRetorno = CStr(grdBuscar.CurrentRow.Cells(0).Value) & "|" & CStr(grdBuscar.CurrentRow.Cells(1).Value)
            Me.Close()
        End If
    End Sub

    Private Sub grdBuscar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdBuscar.KeyDown
        If e.KeyCode = 13 AndAlso grdBuscar.CurrentRow IsNot Nothing Then
            strRetorno = CStr(grdBuscar.CurrentRow.Cells(0).Value) & "|" & CStr(grdBuscar.CurrentRow.Cells(1).Value)
            Me.Close()
        End If
    End Sub

End Class
