''' <summary>
''' Lets the user search system records and pick one. Load clears the returned value in both
''' strRetorno and the SelvaTec/GRALES/regRetorno setting, then runs a first search. Each search
''' passes the order, format and search box text to the Sistemas object and binds its first result
''' table to the grid. Double-clicking a selected row, or pressing Enter on the grid, stores the
''' first cell of that row in both places and closes the form.
''' </summary>
Public Class BSistema
    Dim _clsSistema As New clsAdmin.Sistemas
    ''' <summary>
    ''' Set to "A" only in Load and sent as Orden and Forma on every search.
    ''' </summary>
    Dim g_Orden As String
    Dim g_forma As String
    Private Sub BSistema_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' KeyPreview is on, so Enter in any control except the grid moves focus like Tab, and
        ' Shift+Enter moves it backwards.
        If e.KeyCode = Keys.Enter AndAlso Not grdBuscar.Focused Then
            e.Handled = True
            Me.ProcessTabKey(Not e.Shift)
        End If
    End Sub
    Private Sub BSistema_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        _clsSistema.strConexion = str_Conexion
        ConfiguraFRM(Me, True, False)
        g_Orden = "A"
        g_forma = "A"
        ' Clearing first means that closing without a pick leaves an empty return in both the
        ' variable and the stored setting.
        strRetorno = ""
        SaveSetting("SelvaTec", "GRALES", "regRetorno", strRetorno)
        txtBuscar.Text = ""


        Mostrar_Datos()

    End Sub
    Public Sub Mostrar_Datos()

        ' Emptying the dataset first keeps the rows of earlier searches out of the new result.
        _clsSistema.dsDataset.Clear()

        _clsSistema.Orden = g_Orden
        _clsSistema.Forma = g_forma
        _clsSistema.BuscarTXT = txtBuscar.Text
        _clsSistema.BuscarMasivo()

        If _clsSistema.msgError = "" Then

            If _clsSistema.Existe Then

                ' Only the columns defined on the grid are shown.
                grdBuscar.AutoGenerateColumns = False
                grdBuscar.DataSource = _clsSistema.dsDataset.Tables(0)
                _clsSistema.dsDataset.Dispose()

            End If

        Else
            MsgBox(_clsSistema.msgError, MsgBoxStyle.Exclamation)
        End If

    End Sub
    Private Sub btnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscar.Click
        Cursor = Cursors.WaitCursor
        Call Mostrar_Datos()
        grdBuscar.Focus()
        Cursor = Cursors.Default

    End Sub
    Private Sub grdBuscar_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdBuscar.DoubleClick

        ' A row must be both current and selected here, while the Enter path only needs a current
        ' row.
        If grdBuscar.CurrentRow IsNot Nothing AndAlso grdBuscar.CurrentRow.Selected = True Then

            strRetorno = grdBuscar.CurrentRow.Cells(0).Value
            SaveSetting("SelvaTec", "GRALES", "regRetorno", strRetorno)
            ' Closed once the click is over: Mono's grid still reads its window after this event.
            Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))

        Else
        End If
    End Sub

    Private Sub grdBuscar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdBuscar.KeyDown
        If e.KeyCode = Keys.Enter AndAlso grdBuscar.CurrentRow IsNot Nothing Then

            strRetorno = grdBuscar.CurrentRow.Cells(0).Value
            SaveSetting("SelvaTec", "GRALES", "regRetorno", strRetorno)
            ' Unlike the double-click path, this closes at once.
            Me.Close()
            Exit Sub

        Else
        End If

    End Sub
End Class
