' Edits which options of a chosen system one user may use, and which actions (vigencia, grabar,
' eliminar, buscar, imprimir, cancelar) apply to each option. A user code is looked up first, by
' typing or through the F2 or Buscar lookup dialog that returns its result in the shared
' strRetorno. Picking a system then loads that user's options into grdOpciones and locks the key
' fields. Header checkboxes and date pickers push their values into every grid row, and date cells
' are filtered and validated as they are typed. Grabar sends the rows as one batch, Eliminar
' removes them, and either one resets the form when it succeeds.
Imports clsAdmin
Imports System.Data
Imports System.ComponentModel

Public Class MantUsuarioOpciones
    ''' <summary>
    ''' The three data-access objects get their connection string from str_Conexion in the Load
    ''' handler, so none of them may be used before Load runs.
    ''' </summary>
    Dim _clsUsuario As New USuarios
    Dim _clsSistema As New Sistemas
    Dim _clsUserOpcion As New OpcUser
    ''' <summary>
    ''' dsSistema backs the system combo; dsOpciones is cleared and refilled on each Buscar_Datos
    ''' call.
    ''' </summary>
    Dim dsSistema As New DataSet
    Dim dsOpciones As New DataSet
    ''' <summary>
    ''' This is declared WithEvents so that celda_KeyPress and celda_KeyUp follow whatever text
    ''' editor the grid is showing. TryCast sets it to Nothing for non-text editors such as the
    ''' checkbox columns, which detaches those handlers.
    ''' </summary>
    Private WithEvents celda As DataGridViewTextBoxEditingControl
    ''' <summary>
    ''' Chooses what the Buscar button looks up. Limpiar_Campos sets it to "USUARIO", the only case
    ''' Buscar_Click handles.
    ''' </summary>
    Private Busca As String

    ''' <summary>
    ''' While the grid holds focus, Enter is replaced by a Tab keystroke so it moves to the next
    ''' cell instead of the row below. Returning True stops the grid from also handling Enter.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If Not grdOpciones.ContainsFocus Then
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If
        If keyData <> Keys.Enter Then
            Return MyBase.ProcessCmdKey(msg, keyData)
        Else
            SendKeys.Send(vbTab)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Switching off validation on the focused control lets the form close even when a pending
    ''' Validating handler would cancel, such as an unknown user code or a bad date cell.
    ''' </summary>
    Private Sub MantUsuarioOpciones_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.ActiveControl.CausesValidation = False
        e.Cancel = False
    End Sub
    ''' <summary>
    ''' Enter (key code 13) moves focus like Tab, and Shift+Enter moves it backwards.
    ''' </summary>
    Private Sub MantUsuarioOpciones_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = 13 Then
            e.Handled = True
            ProcessTabKey(Not e.Shift)
        End If
    End Sub
    ''' <summary>
    ''' The connection strings must be set before the combo is filled from the database.
    ''' Limpiar_Campos runs last so the freshly filled combo starts with no selection.
    ''' </summary>
    Private Sub MantUsuarioOpciones_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ConfiguraFRM(Me, False, False)
        ConfiguraBotonera(Me.Botonera)
        _clsUsuario.strConexion = str_Conexion
        _clsSistema.strConexion = str_Conexion
        _clsUserOpcion.strConexion = str_Conexion
        _clsSistema.Llenar_cboSistemaWForms(Me.cboSistema, Me.dsSistema)
        Limpiar_Campos()
    End Sub

#Region "Metodos"
    ''' <summary>
    ''' Returns the form to its first step: no user, no system, an empty locked grid, and a one-year
    ''' default range from now. Any exception is caught and ignored.
    ''' </summary>
    Public Sub Limpiar_Campos()
        Try
            ' The grid is cleared before the pickers change, so the row loops in their
            ' ValueChanged handlers find no rows.
            grdOpciones.Rows.Clear()
            txtUsuario.Text = ""
            lblUsuario.Text = ""
            cboSistema.SelectedIndex = -1
            dtpDesde.Value = Now
            ' Setting this picker from one year after dtpDesde keeps dtpHasta_ValueChanged from
            ' pulling dtpDesde back.
            dtpHasta.Value = DateAdd(DateInterval.Year, 1, dtpDesde.Value)

            chkVigente.Checked = False
            chkGrabar.Checked = False
            chkEliminar.Checked = False
            chkCancelar.Checked = False
            chkBuscar.Checked = False
            chkImprimir.Checked = False

            txtUsuario.Enabled = True
            cboSistema.Enabled = True
            grdOpciones.Enabled = False

            txtUsuario.Focus()

            Grabar.Enabled = False
            Eliminar.Enabled = False
            Buscar.Enabled = True
            Imprimir.Enabled = True

            Busca = "USUARIO"
        Catch ex As Exception
        End Try
    End Sub
    Private Sub Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancelar.Click
        Limpiar_Campos()
    End Sub
    ''' <summary>
    ''' This event fires only when the user picks an item, so setting SelectedIndex to -1 in code
    ''' does not start a load. A user code must be present as well.
    ''' </summary>
    Private Sub cboSistema_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSistema.SelectionChangeCommitted
        If Not txtUsuario.Text = "" Then
            If cboSistema.SelectedIndex > -1 Then
                Buscar_Datos()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sizes the grid once with Rows.Add(count) and then fills cells by row index i, which starts
    ''' at 0. When no rows come back, the grid is left as it was, yet the form still switches to
    ''' edit mode. The method returns True in every case.
    ''' </summary>
    Public Function Buscar_Datos() As Boolean
        Dim i As Integer
        dsOpciones.Clear()
        _clsUserOpcion.Buscar_Opciones_Usuario(txtUsuario.Text, cboSistema.SelectedValue, dsOpciones)
        If dsOpciones.Tables(0).Rows.Count > 0 Then
            grdOpciones.Rows.Clear()
            grdOpciones.Rows.Add(dsOpciones.Tables(0).Rows.Count)
            For Each Drow As DataRow In dsOpciones.Tables(0).Rows
                grdOpciones.Item(0, i).Value = Drow("opmo_id_opcion")
                ' Indents each description by three spaces per level from NivelOpcion. For
                ' example, level 2 gives 6 leading spaces.
                grdOpciones.Item(1, i).Value = New String(CChar(Space(1)), NivelOpcion(Drow("opmo_id_opcion")) * 3) & Drow("opmo_descripcion")
                ' The text "01/01/1900" marks a row with no stored date, so the current header
                ' picker date is shown in its place.
                grdOpciones.Item(2, i).Value = IIf(Drow("usop_vigencia_desde") = "01/01/1900", Format(dtpDesde.Value, "dd/MM/yyyy"), Drow("usop_vigencia_desde"))
                grdOpciones.Item(3, i).Value = IIf(Drow("usop_vigencia_hasta") = "01/01/1900", Format(dtpHasta.Value, "dd/MM/yyyy"), Drow("usop_vigencia_hasta"))
                ' Only "S" becomes a checked box; any other value becomes False.
                grdOpciones.Item(4, i).Value = IIf(Drow("usop_vigencia") = "S", True, False)
                grdOpciones.Item(5, i).Value = IIf(Drow("usop_grabar") = "S", True, False)
                grdOpciones.Item(6, i).Value = IIf(Drow("usop_eliminar") = "S", True, False)
                grdOpciones.Item(7, i).Value = IIf(Drow("usop_buscar") = "S", True, False)
                grdOpciones.Item(8, i).Value = IIf(Drow("usop_imprimir") = "S", True, False)
                grdOpciones.Item(9, i).Value = IIf(Drow("usop_cancelar") = "S", True, False)
                i = i + 1
            Next
        End If
        txtUsuario.Enabled = False
        cboSistema.Enabled = False
        grdOpciones.Enabled = True
        Cancelar.Enabled = True
        Grabar.Enabled = True
        Eliminar.Enabled = True
        Buscar.Enabled = False
        Imprimir.Enabled = True
        Return True
    End Function
    ''' <summary>
    ''' Cancelling keeps the user in the date cell until its text forms a valid date. Only columns 2
    ''' and 3 are checked.
    ''' </summary>
    Private Sub grdOpciones_CellValidating(ByVal sender As Object, ByVal e As DataGridViewCellValidatingEventArgs) Handles grdOpciones.CellValidating
        Select Case e.ColumnIndex
            Case 2
                If Not Validar_FechaDesde(e.ColumnIndex, e.RowIndex) Then
                    e.Cancel = True
                End If
            Case 3
                If Not Validar_FechaHasta(e.ColumnIndex, e.RowIndex) Then
                    e.Cancel = True
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Committing on every dirty change applies checkbox clicks at once. It also keeps a text
    ''' cell's Value in step with the typing that celda_KeyUp measures.
    ''' </summary>
    Private Sub grdOpciones_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles grdOpciones.CurrentCellDirtyStateChanged
        If grdOpciones.IsCurrentCellDirty Then
            grdOpciones.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub
    Private Sub grdOpciones_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles grdOpciones.EditingControlShowing
        celda = TryCast(e.Control, DataGridViewTextBoxEditingControl)
    End Sub
    ''' <summary>
    ''' In the two date columns, only digits, "/" and backspace (Chr(8)) are accepted; every other
    ''' key is discarded.
    ''' </summary>
    Private Sub celda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles celda.KeyPress
        If celda.EditingControlDataGridView.CurrentCell.ColumnIndex = 2 Or celda.EditingControlDataGridView.CurrentCell.ColumnIndex = 3 Then
            If InStr(1, "0123456789/" & Chr(8), e.KeyChar) = 0 Then
                e.Handled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' When the cell text reaches 2 or 5 characters, a "/" is typed automatically, so "dd" becomes
    ''' "dd/" and "dd/MM" becomes "dd/MM/". A backspace at those lengths drops one more character
    ''' from the value.
    ''' </summary>
    Private Sub celda_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles celda.KeyUp
        If Len(celda.EditingControlDataGridView.CurrentCell.Value) = 2 Or Len(celda.EditingControlDataGridView.CurrentCell.Value) = 5 Then
            If e.KeyCode <> Keys.Back Then
                SendKeys.Send("/")
            Else
                celda.EditingControlDataGridView.CurrentCell.Value = Mid(CStr(celda.EditingControlDataGridView.CurrentCell.Value), 1, Len(celda.EditingControlDataGridView.CurrentCell.Value) - 1)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fails, with a message, when the cell is not a date. When the new desde is later than the
    ''' row's hasta, hasta is moved to one year after desde. For example, a desde two months past
    ''' hasta pushes hasta twelve months past the new desde. The return value is untyped, so callers
    ''' test it as a Boolean through late binding.
    ''' </summary>
    Function Validar_FechaDesde(ByVal Col As Integer, ByVal Fil As Integer)
        Dim Direccion As Boolean = True
        If Not IsDate(grdOpciones.Rows(Fil).Cells(Col).Value) Then
            MsgBox("Fecha ingresada es erronea (dd/mm/aaaa).", vbCritical, "ERROR")
            Direccion = False
        Else
            If CDate(grdOpciones.Rows(Fil).Cells(Col).Value) > CDate(grdOpciones.Rows(Fil).Cells(Col + 1).Value) Then
                grdOpciones.Rows(Fil).Cells(Col + 1).Value = Format(DateAdd(DateInterval.Year, 1, CDate(grdOpciones.Rows(Fil).Cells(Col).Value)), "dd/MM/yyyy")
            End If
        End If
        Return Direccion
    End Function
    Function Validar_FechaHasta(ByVal Col As Integer, ByVal Fil As Integer)
        'Evalua  una fecha de una columna de una grilla, dado el número de la columna y de la fila.
        Dim Direccion As Boolean = True
        If Not IsDate(grdOpciones.Rows(Fil).Cells(Col).Value) Then
            MsgBox("Fecha ingresada es erronea (dd/mm/aaaa).", vbCritical, "ERROR")
            Direccion = False
        Else
            ' A hasta earlier than the row's desde is rejected rather than adjusted.
            If CDate(grdOpciones.Rows(Fil).Cells(Col).Value) < CDate(grdOpciones.Rows(Fil).Cells(Col - 1).Value) Then
                MsgBox("Fecha Hasta no puede ser menor a fecha Desde.", vbCritical, "ERROR")
                Direccion = False
            Else
                If CDate(grdOpciones.Rows(Fil).Cells(Col - 1).Value) > CDate(grdOpciones.Rows(Fil).Cells(Col).Value) Then
                    grdOpciones.Rows(Fil).Cells(Col - 1).Value = Format(DateAdd(DateInterval.Year, -1, CDate(grdOpciones.Rows(Fil).Cells(Col).Value)), "dd/MM/yyyy")
                End If
            End If
        End If
        Return Direccion
    End Function
    ''' <summary>
    ''' Click fires after Checked has toggled, so the new state is copied into column 4 of every
    ''' row. Each of the following checkbox handlers does the same for its own column, 5 to 9.
    ''' </summary>
    Private Sub chkVigente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkVigente.Click
        For Each Fila As DataGridViewRow In grdOpciones.Rows
            Fila.Cells(4).Value = chkVigente.Checked
        Next
    End Sub
    Private Sub chkGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkGrabar.Click
        For Each Fila As DataGridViewRow In grdOpciones.Rows
            Fila.Cells(5).Value = chkGrabar.Checked
        Next
    End Sub
    Private Sub chkEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEliminar.Click
        For Each Fila As DataGridViewRow In grdOpciones.Rows
            Fila.Cells(6).Value = chkEliminar.Checked
        Next
    End Sub
    Private Sub chkBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBuscar.Click
        For Each Fila As DataGridViewRow In grdOpciones.Rows
            Fila.Cells(7).Value = chkBuscar.Checked
        Next
    End Sub
    Private Sub chkImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkImprimir.Click
        For Each Fila As DataGridViewRow In grdOpciones.Rows
            Fila.Cells(8).Value = chkImprimir.Checked
        Next
    End Sub
    Private Sub chkCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCancelar.Click
        For Each Fila As DataGridViewRow In grdOpciones.Rows
            Fila.Cells(9).Value = chkCancelar.Checked
        Next
    End Sub
    Private Sub grdOpciones_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles grdOpciones.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
        End If
    End Sub
    Private Sub grdOpciones_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles grdOpciones.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub
    ''' <summary>
    ''' Keeps the header range ordered, then writes the new desde into every row and raises any row
    ''' hasta that falls before it. Setting dtpHasta here fires dtpHasta_ValueChanged, which first
    ''' overwrites every row's hasta with the new picker value.
    ''' </summary>
    Private Sub dtpDesde_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpDesde.ValueChanged
        If dtpDesde.Value > dtpHasta.Value Then
            dtpHasta.Value = DateAdd(DateInterval.Year, 1, dtpDesde.Value)
        End If
        For Each Fila As DataGridViewRow In grdOpciones.Rows
            Fila.Cells(2).Value = Format(dtpDesde.Value, "dd/MM/yyyy")
            If CDate(Fila.Cells(2).Value) > CDate(Fila.Cells(3).Value) Then
                Fila.Cells(3).Value = Format(dtpHasta.Value, "dd/MM/yyyy")
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirrors dtpDesde_ValueChanged. Moving desde back one year fires that handler, which resets
    ''' every row's desde before this loop runs.
    ''' </summary>
    Private Sub dtpHasta_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpHasta.ValueChanged
        If dtpDesde.Value > dtpHasta.Value Then
            dtpDesde.Value = DateAdd(DateInterval.Year, -1, dtpHasta.Value)
        End If
        For Each Fila As DataGridViewRow In grdOpciones.Rows
            Fila.Cells(3).Value = Format(dtpHasta.Value, "dd/MM/yyyy")
            If CDate(Fila.Cells(2).Value) > CDate(Fila.Cells(3).Value) Then
                Fila.Cells(2).Value = Format(dtpDesde.Value, "dd/MM/yyyy")
            End If
        Next
    End Sub
    ''' <summary>
    ''' Inicilizar_XML has to run first so the batch starts empty. Each row is then added with its
    ''' flags turned into "S" or "N" and its dates passed as the cell text, and the last three flags
    ''' are always "N". Grabar sends the whole batch for this user and system. An empty msgError
    ''' counts as success; otherwise the grid is kept so the save can be retried.
    ''' </summary>
    Private Sub Grabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grabar.Click
        _clsUserOpcion.Inicilizar_XML()
        For Each Fila As DataGridViewRow In grdOpciones.Rows
            _clsUserOpcion.Agregar_Fila(Fila.Cells(0).Value, IIf(Fila.Cells(4).Value, "S", "N"), Fila.Cells(2).Value, Fila.Cells(3).Value, _
                                        IIf(Fila.Cells(5).Value, "S", "N"), IIf(Fila.Cells(6).Value, "S", "N"), IIf(Fila.Cells(7).Value, "S", "N"), _
                                        IIf(Fila.Cells(8).Value, "S", "N"), IIf(Fila.Cells(9).Value, "S", "N"), "N", "N", "N")
        Next
        _clsUserOpcion.Grabar(txtUsuario.Text, cboSistema.SelectedValue)
        If Not _clsUserOpcion.msgError = "" Then
            MsgBox(_clsUserOpcion.msgError, MsgBoxStyle.Critical, "ERROR")
        Else
            Limpiar_Campos()
        End If
    End Sub
    ''' <summary>
    ''' Asks for confirmation first, and answering No leaves everything as it is. On success the
    ''' form is reset, just as after a save.
    ''' </summary>
    Private Sub Eliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Eliminar.Click
        If MsgBox("¿Seguro que desea eliminar los permisos de este Usuario?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.SystemModal, "Cuidado") = MsgBoxResult.No Then
            Exit Sub
        End If
        _clsUserOpcion.Eliminar(txtUsuario.Text, cboSistema.SelectedValue)
        If Not _clsUserOpcion.msgError = "" Then
            MsgBox(_clsUserOpcion.msgError, MsgBoxStyle.Critical, "ERROR")
        Else
            Limpiar_Campos()
        End If
    End Sub
    ''' <summary>
    ''' Fills the report through Cargar_Informes and shows it in a new viewer that is a child of
    ''' this form's MDI parent. The cursor is restored after the Try block, whether or not an error
    ''' occurred.
    ''' </summary>
    Private Sub Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Imprimir.Click
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim rptDocumento As New infUsuarioOpcion
            Call Cargar_Informes(rptDocumento)
            Dim objVisor As New VisorReporte
            objVisor.crvReportes.ReportSource = rptDocumento
            objVisor.Text = "Reporte de Opciones por Usuario"
            objVisor.MdiParent = ParentForm
            objVisor.Show()
        Catch Exep As Exception
            MessageBox.Show(Exep.Message, "Imprimir", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub txtUsuario_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtUsuario.KeyDown
        If e.KeyCode = Keys.F2 Then
            ' strRetorno is cleared before the dialog opens, so closing the dialog without a
            ' choice leaves it blank and nothing changes.
            strRetorno = ""
            BUsuario.ShowDialog()
            If Not Trim(strRetorno) = "" Then
                txtUsuario.Text = strRetorno
                Buscar_Usuario()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns False, after showing a message, when the data layer reports an error or the code
    ''' does not exist. Otherwise it shows the user's full name in lblUsuario. The shared dataset is
    ''' cleared first so rows from an earlier lookup do not linger.
    ''' </summary>
    Public Function Buscar_Usuario() As Boolean
        Dim Resultado As Boolean = True
        _clsUsuario.dsDataset.Clear()
        _clsUsuario.Codigo = txtUsuario.Text
        _clsUsuario.Buscar()
        If Not _clsUsuario.msgError = "" Then
            MsgBox(_clsUsuario.msgError, MsgBoxStyle.Critical, "Error")
            Resultado = False
        Else
            If _clsUsuario.Existe Then
                lblUsuario.Text = _clsUsuario.NombreCompleto
            Else
                MsgBox("Usuario NO existe, vuelva a intentarlo.", MsgBoxStyle.Critical, "Error")
                Resultado = False
            End If
        End If
        Return Resultado
    End Function
    ''' <summary>
    ''' A blank code passes validation. A code that is not found keeps focus in the box.
    ''' </summary>
    Private Sub txtUsuario_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtUsuario.Validating
        If Not txtUsuario.Text = "" Then
            If Not Buscar_Usuario() Then
                e.Cancel = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Uses the same dialog as F2, but then moves focus back one control instead of calling
    ''' Buscar_Usuario. When txtUsuario held focus, that focus change raises its Validating event,
    ''' which runs the lookup.
    ''' </summary>
    Private Sub Buscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Buscar.Click
        Select Case Busca
            Case "USUARIO"
                strRetorno = ""
                BUsuario.ShowDialog()
                If Not Trim(strRetorno) = "" Then
                    txtUsuario.Text = strRetorno
                    ProcessTabKey(False)
                End If
        End Select
    End Sub
#End Region
End Class
