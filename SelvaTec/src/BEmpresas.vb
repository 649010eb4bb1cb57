''' <summary>
''' A lookup form that lists companies in a grid, filtered by the search box, and hands the chosen
''' row's first cell back to the caller. The result goes out two ways: the shared strRetorno
''' variable and the "regRetorno" registry setting. Loading clears both, sets ordering and form to
''' "A", and fills the grid. The search button refills the grid, and a double-click on a selected
''' row or Enter on the current row records the value and closes.
''' </summary>
Public Class BEmpresas

    Dim _clsEmpresa As New clsAdmin.Empresa
    Dim g_Orden As String
    Dim g_forma As String

    ''' <summary>
    ''' Enter works like Tab here, and Shift+Enter moves backwards; Handled keeps the key from also
    ''' reaching the focused control.
    ''' </summary>
    Private Sub BEmpresas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            Me.ProcessTabKey(Not e.Shift)
        End If
    End Sub

    Private Sub BEmpresas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        _clsEmpresa.strConexion = str_Conexion
        ConfiguraFRM(Me, True, False)

        g_Orden = "A"
        g_forma = "A"
        ' Both return values are cleared first, so closing without a choice leaves an empty result
        ' rather than an earlier pick.
        strRetorno = ""
        SaveSetting("SelvaTec", "GRALES", "regRetorno", "")
        txtBuscar.Text = ""
        Mostrar_Datos()

    End Sub

    Sub Mostrar_Datos()

        _clsEmpresa.dsDataset.Clear()
        _clsEmpresa.Orden = g_Orden
        _clsEmpresa.Forma = g_forma
        _clsEmpresa.BuscarTXT = txtBuscar.Text
        _clsEmpresa.BuscarMasivo()

        ' The grid is rebound only when the query reports no error and finds rows.
        If _clsEmpresa.msgError = "" Then
            If _clsEmpresa.Existe = True Then
                Me.grdBuscar.AutoGenerateColumns = False
                Me.grdBuscar.DataSource = _clsEmpresa.dsDataset.Tables(0)
                _clsEmpresa.dsDataset.Dispose()
            End If
        End If

    End Sub

    Private Sub btnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscar.Click

        Me.Cursor = Cursors.WaitCursor
        Mostrar_Datos()
        grdBuscar.Focus()
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub grdBuscar_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdBuscar.DoubleClick
        ' The row itself must be selected, not just a current cell.
        If Me.grdBuscar.CurrentRow IsNot Nothing AndAlso Me.grdBuscar.CurrentRow.Selected = True Then
            strRetorno = Me.grdBuscar.CurrentRow.Cells(0).Value
            SaveSetting("SelvaTec", "GRALES", "regRetorno", strRetorno)
            ' Closed once the click is over: Mono's grid still reads its window after this event.
            Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
        Else

        End If
    End Sub

    Private Sub grdBuscar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdBuscar.KeyDown
        ' Unlike double-click, Enter needs only a current row, and the form closes at once.
        If e.KeyCode = Keys.Enter AndAlso Me.grdBuscar.CurrentRow IsNot Nothing Then
            strRetorno = Me.grdBuscar.CurrentRow.Cells(0).Value
            SaveSetting("SelvaTec", "GRALES", "regRetorno", strRetorno)
            Me.Close()
        Else

        End If
    End Sub

End Class
