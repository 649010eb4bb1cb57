' A search dialog that lists users in a grid, filtered by profile, company, branch and free text,
' and hands the chosen user's first-column value back through the shared strRetorno and the
' "SelvaTec/GRALES/regRetorno" setting before closing. Load fills the combos, clears the stored
' return value and runs an initial search. Picking a company refills the branch combo.
Imports clsAdmin

Public Class BUsuario
    Dim _clsUsuario As New USuarios
    Dim _clsPerfil As New Perfiles
    Dim _clsEmpresa As New Empresa
    Dim g_Orden As String
    Dim g_forma As String
    Dim dsSucursal As New DataSet

    ''' <summary>
    ''' Enter acts like Tab (Shift+Enter goes backward) on every control except the grid, where
    ''' grdBuscar_KeyDown uses Enter to pick a row.
    ''' </summary>
    Private Sub BUsuario_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter AndAlso Not grdBuscar.Focused Then
            e.Handled = True
            ProcessTabKey(Not e.Shift)
        End If
    End Sub

    Private Sub BUsuario_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        _clsUsuario.strConexion = str_Conexion
        _clsPerfil.strConexion = str_Conexion
        _clsEmpresa.strConexion = str_Conexion

        _clsEmpresa.Llenar_cboEmpresaWForms(Me.cboEmpresa)
        _clsPerfil.Llenar_cboPerfilWForms(Me.cboPerfil)

        ConfiguraFRM(Me, True, False)

        g_Orden = "A"
        g_forma = "A"

        ' Clearing the stored value first means a caller reading the setting after the dialog
        ' closes without a pick gets an empty string, not an earlier choice.
        strRetorno = ""
        SaveSetting("SelvaTec", "GRALES", "regRetorno", strRetorno)

        Me.txtBuscar.Text = ""
        Me.cboEmpresa.SelectedIndex = -1
        Me.cboPerfil.SelectedIndex = -1

        Me.cboSucursal.DataSource = Nothing
        Me.cboSucursal.Items.Clear()

        Mostrar_Datos()

        Me.txtBuscar.Focus()
    End Sub
    Sub Mostrar_Datos()
        _clsUsuario.dsDataset.Clear()

        _clsUsuario.Orden = g_Orden
        _clsUsuario.Forma = g_forma
        ' An unselected combo (SelectedIndex -1) sends 0 for profile and branch and an empty
        ' string for company instead of its SelectedValue.
        _clsUsuario.IDPerfil = IIf(Me.cboPerfil.SelectedIndex = -1, 0, Me.cboPerfil.SelectedValue)
        _clsUsuario.IDEmpresa = IIf(Me.cboEmpresa.SelectedIndex = -1, "", Me.cboEmpresa.SelectedValue)
        _clsUsuario.IDSucursal = IIf(Me.cboSucursal.SelectedIndex = -1, 0, Me.cboSucursal.SelectedValue)
        _clsUsuario.BuscarTXT = Me.txtBuscar.Text


        _clsUsuario.BuscarMasivo()

        If _clsUsuario.msgError = "" Then
            ' On an error or no match the grid is not rebound.
            If _clsUsuario.Existe Then
                grdBuscar.AutoGenerateColumns = False
                grdBuscar.DataSource = _clsUsuario.dsDataset.Tables(0)
                _clsUsuario.dsDataset.Dispose()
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
        If grdBuscar.SelectedRows.Count > 0 Then
            ' Double-click returns only when the current row is also selected.
            If grdBuscar.CurrentRow.Selected Then
                strRetorno = grdBuscar.CurrentRow.Cells(0).Value

                SaveSetting("SelvaTec", "GRALES", "regRetorno", strRetorno)
                Me.Close()
            Else
                ' no existe fila activa
            End If
        Else
            ' no fila activa
        End If
    End Sub

    Private Sub grdBuscar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdBuscar.KeyDown
        If e.KeyCode = Keys.Enter Then
            If grdBuscar.CurrentRow IsNot Nothing Then
                ' Unlike double-click, Enter returns the current row's first cell whether or not
                ' that row is selected.
                strRetorno = grdBuscar.CurrentRow.Cells(0).Value

                SaveSetting("SelvaTec", "GRALES", "regRetorno", strRetorno)
                Me.Close()
            End If
        Else
            ' no hubo ENTER
        End If
    End Sub

    Private Sub cboEmpresa_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboEmpresa.SelectionChangeCommitted
        If Me.cboEmpresa.SelectedIndex > -1 Then
            _clsEmpresa.Llenar_cboSucursalWForms(Me.cboSucursal, Me.cboEmpresa.SelectedValue, Me.dsSucursal)
            ' The refilled branch list starts with no selection, so the next search sends branch
            ' 0.
            Me.cboSucursal.SelectedIndex = -1
        End If
    End Sub
End Class
