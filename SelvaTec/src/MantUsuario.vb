' A Windows Forms maintenance screen that loads, edits, saves and deletes a user record through a
' clsAdmin.USuarios instance, with company, branch and profile combo boxes filled by helper
' objects. A user code typed in txtCodigo, or picked in the BUsuario dialog that answers through
' strRetorno, drives Buscar_Datos. It copies the loaded fields and a company/branch access grid
' into the controls and switches the buttons into edit mode. Grabar_Click copies the controls back
' and saves. Limpiar_Campos resets everything to search mode, and Imprimir opens an InfUsuarios
' report in a viewer.
Imports CrystalDecisions.CrystalReports.Engine
Public Class MantUsuario

    Private _clsUsuario As New clsAdmin.USuarios
    Private _clsEmpresa As New clsAdmin.Empresa
    Private _clsPerfil As New clsAdmin.Perfiles
    ''' <summary>
    ''' The same dataset is passed to Llenar_cboSucursalWForms every time the branch combo is
    ''' refilled, both on load of a user and on a company change.
    ''' </summary>
    Dim dsSucursal As New DataSet
    ''' <summary>
    ''' Holds the RUT that is saved. It is replaced by a fresh instance on clear, and when a loaded
    ''' user has RUT 0, so a previous user's RUT never carries over.
    ''' </summary>
    Private _rut As New clsValviria.RUT

#Region "Procesos Genéricos"

    ''' <summary>
    ''' Enter behaves like Tab, moving focus forward, or backward when Shift is held. Handled stops
    ''' the key from reaching the focused control.
    ''' </summary>
    Private Sub MantUsuario_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            Me.ProcessTabKey(Not e.Shift)
        End If
    End Sub

    Private Sub MantUsuario_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Connection and origin are set before the combo-filling calls below, which use these
        ' helper objects.
        _clsUsuario.strConexion = str_Conexion
        _clsUsuario.Origen = "WIN"
        _clsEmpresa.strConexion = str_Conexion
        _clsEmpresa.Origen = "WIN"
        _clsPerfil.strConexion = str_Conexion

        ConfiguraFRM(Me, False, False)
        ConfiguraBotonera(Botonera)
        _clsEmpresa.Llenar_cboEmpresaWForms(cboEmpresa)
        _clsPerfil.Llenar_cboPerfilWForms(cboPerfil)

        ' Called last, so the form opens in search mode with the code box focused.
        Limpiar_Campos()
    End Sub

    Private Sub Cancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancelar.Click
        Limpiar_Campos()
    End Sub
#End Region

#Region "Procesos Particulares"

    Public Sub Limpiar_Campos()
        txtCodigo.Text = ""
        txtNombre.Text = ""
        txtApePat.Text = ""
        txtApeMat.Text = ""
        cboPerfil.SelectedIndex = -1
        cboEmpresa.SelectedIndex = -1
        ' The data source is detached before Items.Clear, because the items of a bound combo
        ' cannot be cleared directly.
        cboSucursal.DataSource = Nothing
        cboSucursal.Items.Clear()
        cboSucursal.SelectedIndex = -1
        txtPWD.Text = ""
        txtConfPWD.Text = ""
        txtRUT.Text = ""
        _rut = New clsValviria.RUT
        chkVigente.Checked = False
        dtpDesde.Value = Now
        dtpHasta.Value = Now
        grdEmpresa.Rows.Clear()

        txtCodigo.Enabled = True
        txtCodigo.Focus()
        ' Saving and deleting stay disabled until Buscar_Datos succeeds.
        Grabar.Enabled = False
        Eliminar.Enabled = False
        Buscar.Enabled = True
        Imprimir.Enabled = True
    End Sub

    Private Sub txtCodigo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCodigo.KeyDown
        If e.KeyCode = Keys.F2 Then
            ' The value is reset so that an empty result after the dialog closes means nothing was
            ' chosen. Trim also ignores whitespace-only returns.
            strRetorno = ""
            BUsuario.ShowDialog()
            If Trim(strRetorno) <> "" Then
                txtCodigo.Text = strRetorno
                Buscar_Datos()
            End If
        End If
    End Sub

    Private Sub txtCodigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCodigo.Validating
        If txtCodigo.Text <> "" Then
            ' Cancelling keeps focus in the code box while the search reports an error. An empty
            ' code lets focus leave freely.
            If Not Buscar_Datos() Then
                e.Cancel = True
            End If
        End If
    End Sub

    Public Function Buscar_Datos() As Boolean
        ' Clearing first keeps rows from an earlier search out of this result.
        _clsUsuario.dsDataset.Clear()
        _clsUsuario.Codigo = txtCodigo.Text
        _clsUsuario.Buscar()

        ' An empty msgError counts as success even when the user does not exist yet. Existe later
        ' decides whether deletion is offered, so a new code can be filled in and saved.
        If _clsUsuario.msgError = "" Then
            txtCodigo.Text = _clsUsuario.Codigo
            txtNombre.Text = _clsUsuario.Nombre
            txtApePat.Text = _clsUsuario.ApePat
            txtApeMat.Text = _clsUsuario.ApeMat
            txtCodigo.Text = _clsUsuario.Codigo
            cboPerfil.SelectedValue = _clsUsuario.IDPerfil
            cboEmpresa.SelectedValue = _clsUsuario.IDEmpresa
            ' The branch list is rebuilt for the loaded company before its SelectedValue is set.
            ' Otherwise the stored branch id would not match any item.
            _clsEmpresa.Llenar_cboSucursalWForms(cboSucursal, cboEmpresa.SelectedValue, dsSucursal)
            cboSucursal.SelectedValue = _clsUsuario.IDSucursal
            chkVigente.Checked = _clsUsuario.Vigencia
            dtpDesde.Value = _clsUsuario.FechaDesde
            dtpHasta.Value = _clsUsuario.FechaHasta
            ' RUT 0 means none is stored. Otherwise number and check digit are joined, e.g.
            ' 12345678 and "5" give "123456785", shown formatted in txtRUT.
            If _clsUsuario.RUT <> 0 Then
                _rut.Rut_Sin_Formato = _clsUsuario.RUT.ToString & _clsUsuario.DV
            Else
                _rut = New clsValviria.RUT
            End If
            txtRUT.Text = _rut.Rut_Con_Formato
            grdEmpresa.Rows.Clear()
            Dim row As DataRow
            ' The second table holds one row per company/branch pair. Grid columns are access
            ' flag, company name, branch description, company id and branch id. Only an "S" in
            ' Acceso ticks the box.
            For Each row In _clsUsuario.dsDataset.Tables(1).Rows
                Dim i As Integer
                grdEmpresa.Rows.Add()
                i = grdEmpresa.RowCount - 1
                grdEmpresa.Item(0, i).Value = IIf(row("Acceso") = "S", True, False)
                grdEmpresa.Item(1, i).Value = row("EMPR_RAZON_SOCIAL")
                grdEmpresa.Item(2, i).Value = row("SUCU_DESCRIPCION")
                grdEmpresa.Item(3, i).Value = row("EMPR_ID_EMPRESA")
                grdEmpresa.Item(4, i).Value = row("SUCU_ID_SUCURSAL")
            Next

            Cancelar.Enabled = True
            Grabar.Enabled = True
            ' The code is locked so the loaded record keeps its identity while edited.
            ' Limpiar_Campos unlocks it.
            txtCodigo.Enabled = False
            If _clsUsuario.Existe Then
                Eliminar.Enabled = True
            Else
                Eliminar.Enabled = False
            End If
            Buscar.Enabled = False
            Imprimir.Enabled = True

            Return True
        Else
            MsgBox(_clsUsuario.msgError)
            Return False
        End If
    End Function

    Private Sub cboEmpresa_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboEmpresa.SelectionChangeCommitted
        ' The branch combo is refilled only when a company is actually selected. Its selection is
        ' then cleared so a branch from another company is not kept.
        If cboEmpresa.SelectedIndex > -1 Then
            _clsEmpresa.Llenar_cboSucursalWForms(cboSucursal, cboEmpresa.SelectedValue, dsSucursal)
            cboSucursal.SelectedIndex = -1
        End If
    End Sub

    Private Sub Grabar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grabar.Click
        Try
            _clsUsuario.Codigo = txtCodigo.Text
            _clsUsuario.Nombre = txtNombre.Text
            _clsUsuario.ApePat = txtApePat.Text
            _clsUsuario.ApeMat = txtApeMat.Text
            _clsUsuario.IDPerfil = cboPerfil.SelectedValue
            _clsUsuario.IDEmpresa = cboEmpresa.SelectedValue
            _clsUsuario.IDSucursal = cboSucursal.SelectedValue
            _clsUsuario.Password = txtPWD.Text
            _clsUsuario.ConfPWD = txtConfPWD.Text
            _clsUsuario.Vigencia = chkVigente.Checked
            _clsUsuario.FechaDesde = dtpDesde.Value
            _clsUsuario.FechaHasta = dtpHasta.Value
            ' The grid itself is handed over, so the save reads the access checkboxes straight
            ' from it.
            _clsUsuario.grdEmpSuc = grdEmpresa

            ' RUT values come from _rut, not from txtRUT, so only text that went through
            ' txtRUT_Validating or a load reaches the save.
            _clsUsuario.RUT = _rut.RUT
            _clsUsuario.DV = _rut.DV_Rut

            _clsUsuario.Grabar()
            ' A save error is raised so the single Catch shows it, with <BR> turned into line
            ' breaks. The form is cleared only after a successful save.
            If _clsUsuario.msgError <> "" Then
                Throw New Exception(_clsUsuario.msgError)
            Else
                Limpiar_Campos()
            End If
        Catch ex As Exception
            MsgBox(Replace(ex.Message, "<BR>", vbCrLf))
        End Try
    End Sub

    Private Sub Eliminar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Eliminar.Click
        ' Answering No leaves the record untouched. The system-modal dialog must be answered
        ' first.
        If MsgBox("¿Seguro que desea eliminar este Usuario?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal, "Cuidado") = MsgBoxResult.No Then
            Exit Sub
        End If

        Try
            _clsUsuario.Codigo = txtCodigo.Text
            _clsUsuario.Eliminar()
            If _clsUsuario.msgError <> "" Then
                Throw New Exception(_clsUsuario.msgError)
            Else
                Limpiar_Campos()
            End If
        Catch ex As Exception
            MsgBox(Replace(ex.Message, "<BR>", vbCrLf))
        End Try
    End Sub

    Private Sub grdEmpresa_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdEmpresa.CurrentCellDirtyStateChanged
        ' Commits a checkbox click at once, so the cell value changes immediately rather than when
        ' the cell loses focus. Grabar would otherwise read the old value.
        If grdEmpresa.IsCurrentCellDirty Then
            grdEmpresa.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    Private Sub Buscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Buscar.Click
        ' This is the same lookup as F2 in the code box.
        strRetorno = ""
        BUsuario.ShowDialog()
        If Trim(strRetorno) <> "" Then
            txtCodigo.Text = strRetorno
            Buscar_Datos()
        End If
    End Sub

    Private Sub Imprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Imprimir.Click
        ' The cursor is restored after the Try, which also runs on error because the Catch
        ' swallows the exception.
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim m_Informe As New InfUsuarios
            Cargar_Informes(m_Informe)

            Dim m_Visor As New VisorReporte
            m_Visor.crvReportes.ReportSource = m_Informe
            m_Visor.Text = "Reporte de Usuarios"
            ' The viewer opens as an MDI child of this form's parent.
            m_Visor.MdiParent = Me.ParentForm
            m_Visor.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Imprimir", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub txtRUT_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRUT.KeyPress
        ' Only digits, Backspace and Enter pass. Any other key is replaced by Chr(0), which
        ' discards it.
        If InStr(1, "0123456789" & Chr(8) & Chr(13), e.KeyChar) = 0 Then e.KeyChar = Chr(0)
    End Sub

    Private Sub txtRUT_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtRUT.Validating
        If txtRUT.Text <> "" Then
            Try
                ' An invalid RUT only shows a message. The event is not cancelled, so focus can
                ' still leave the box.
                _rut.RutValidar(txtRUT.Text)
                _rut.Rut_Con_Formato = txtRUT.Text
                If Not _rut.RutException = "" Then Throw New Exception("- " & _rut.RutException)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Information)
            End Try
        End If
    End Sub

#End Region

End Class
