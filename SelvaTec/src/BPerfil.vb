''' <summary>
''' A search form that lists profiles filtered by description text and a validity choice, and hands
''' the picked profile back to its caller. Load clears the stored return value, fills the validity
''' combo and runs a first search. Mostrar_Datos copies the sort settings and both filters into
''' _clsPerfil, runs BuscarMasivo and binds its first table to the grid. Double-click or Enter on a
''' grid row stores that row's first cell in strRetorno, saves it under SelvaTec/GRALES/regRetorno
''' and closes the form.
''' </summary>
Public Class BPerfil
    Dim _clsPerfil As New clsAdmin.Perfiles

    Dim g_Orden As String
    Dim g_forma As String

    Private Sub BPerfil_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter AndAlso Not grdBuscar.Focused Then
            e.Handled = True
            ' Enter acts as Tab (Shift+Enter as Shift+Tab), except on the grid, whose own KeyDown
            ' handler uses Enter to choose a row.
            Me.ProcessTabKey(Not e.Shift)
        End If
    End Sub
    Private Sub BPerfil_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        _clsPerfil.strConexion = str_Conexion
        ConfiguraFRM(Me, True, False)
        g_Orden = "A"
        g_forma = "A"

        ' Clearing it first means that closing without a choice leaves an empty return value.
        strRetorno = ""
        SaveSetting("SelvaTec", "GRALES", "regRetorno", strRetorno)

        TxtDescripcion.Text = ""
        cboVigente.Items.Clear()
        cboVigente.Items.Add("Vigente")
        cboVigente.Items.Add("NO Vigente")
        cboVigente.Items.Add("Todos")
        cboVigente.SelectedIndex = 2 'Todos

        Mostrar_Datos()
    End Sub

    Sub Mostrar_Datos()
        _clsPerfil.dsPerfil.Clear()
        _clsPerfil.Orden = g_Orden
        _clsPerfil.Forma = g_forma
        _clsPerfil.BuscarTXT = TxtDescripcion.Text
        _clsPerfil.BuscarVigencia = Choose(cboVigente.SelectedIndex + 1, "S", "N", "")
        _clsPerfil.BuscarMasivo()
        ' The grid is rebound only when there is no error and Existe is true, so otherwise it
        ' keeps its earlier rows.
        If _clsPerfil.msgError = "" Then
            If _clsPerfil.Existe = True Then
                grdBuscar.AutoGenerateColumns = False
                grdBuscar.DataSource = _clsPerfil.dsPerfil.Tables(0)
                _clsPerfil.dsPerfil.Dispose()
            End If
        Else
            MsgBox(_clsPerfil.msgError)
        End If
    End Sub

    Private Sub btnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscar.Click
        Me.Cursor = Cursors.WaitCursor
        Mostrar_Datos()
        grdBuscar.Focus()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub grdBuscar_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdBuscar.DoubleClick
        ' The current row must also be selected.
        If grdBuscar.CurrentRow IsNot Nothing AndAlso grdBuscar.CurrentRow.Selected Then
            strRetorno = CStr(grdBuscar.CurrentRow.Cells(0).Value)
            SaveSetting("SelvaTec", "GRALES", "regRetorno", strRetorno)
            Me.Close()
        Else
        End If
    End Sub
    Private Sub grdBuscar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdBuscar.KeyDown
        ' Unlike the double-click handler, this needs only a current row, not a selected one.
        If e.KeyCode = Keys.Enter AndAlso grdBuscar.CurrentRow IsNot Nothing Then
            strRetorno = CStr(grdBuscar.CurrentRow.Cells(0).Value)
            SaveSetting("SelvaTec", "GRALES", "regRetorno", strRetorno)
            Me.Close()
        Else

        End If
    End Sub
End Class
