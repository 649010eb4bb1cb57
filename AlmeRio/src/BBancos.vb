''' <summary>
''' Search dialog for banks. On load it sets the connection string, blanks strRetorno and lists
''' banks for an empty search. The button reruns the search with txtBuscar's text. A double-click or
''' Enter on a grid row writes "id|code" to strRetorno and closes the form. Mostrar_Datos is the
''' only path to the data, and it needs strConexion set first, which the load handler does. Failures
''' only show a message box.
''' </summary>
Public Class BBancos

    Private _clsBancos As New clsLeche.Bancos

    ''' <summary>
    ''' Enter (KeyCode 13) is swallowed and moves focus to the next control, or to the previous one
    ''' when Shift is held.
    ''' </summary>
    Private Sub BBancos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = 13 Then
            e.Handled = True
            Me.ProcessTabKey(Not e.Shift)
        End If
    End Sub
    Private Sub BBancos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call Cargar_Variables()
            Call ConfiguraFRM(Me, True, False, False, False)

            _clsBancos.strConexion = str_Conexion
            ' Cleared first, so closing the dialog without a choice hands back nothing.
            strRetorno = ""

            txtBuscar.Text = ""
            Mostrar_Datos()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Public Sub Mostrar_Datos()
        Try
            _clsBancos.BuscarTXT = txtBuscar.Text
            _clsBancos.BuscarMasivo()

            ' When Existe is false the grid keeps its old DataSource, so a search with no hits
            ' leaves the earlier rows on screen.
            If _clsBancos.Existe Then
                ' Keep only the designer columns, which bind by DataPropertyName.
                grdBuscar.AutoGenerateColumns = False
                grdBuscar.DataSource = _clsBancos.dsDataSet.Tables(0)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub
    Private Sub btnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscar.Click
        Cursor = Cursors.WaitCursor
        Call Mostrar_Datos()
        Call grdBuscar.Focus()
        Cursor = Cursors.Default
    End Sub

    Private Sub grdBuscar_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdBuscar.DoubleClick
        If grdBuscar.CurrentRow IsNot Nothing AndAlso grdBuscar.CurrentRow.Selected Then
            ' Column 0 is the hidden BANC_ID and column 1 the bank code, handed back as "id|code".
            strRetorno = CStr(grdBuscar.CurrentRow.Cells(0).Value) & "|" & CStr(grdBuscar.CurrentRow.Cells(1).Value)
            Me.Close()
        End If
    End Sub

    Private Sub grdBuscar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdBuscar.KeyDown
        ' Unlike the double-click path, Enter needs the row only to be current, not selected.
        If e.KeyCode = 13 AndAlso grdBuscar.CurrentRow IsNot Nothing Then
            strRetorno = CStr(grdBuscar.CurrentRow.Cells(0).Value) & "|" & CStr(grdBuscar.CurrentRow.Cells(1).Value)
            Me.Close()
        End If
    End Sub

End Class
