' Maintains which menu options a profile may use within a system, with a validity range and
' per-action permission flags for each option. On load the connection string is given to the three
' helper objects and the profile and system combos are filled. Picking both combos runs
' Buscar_Datos, which loads one grid row per option and locks the combos until Limpiar_Campos
' unlocks them. The header check boxes and date pickers push their values into every grid row.
' Grabar sends all rows back through _clsOpcPerfil, and Eliminar removes the pair's permissions;
' on success, either one resets the form.
Imports clsAdmin
Imports System.Windows.Forms
Public Class MantPerfOpciones
    Dim _clsPerfil As New Perfiles
    Dim _clsSistema As New Sistemas
    Dim _clsOpcPerfil As New OpcPerfil
    ''' <summary>
    ''' Both variables get their own DataSet. dsSistema is filled together with cboSistema.
    ''' dsOpciones is cleared and refilled on each search, and only its first table is read.
    ''' </summary>
    Dim dsSistema, dsOpciones As New DataSet
    ''' <summary>
    ''' Holds the text box editing the current grid cell, set in grdOpciones_EditingControlShowing.
    ''' WithEvents moves the KeyPress and KeyUp handlers to each new editor. TryCast leaves it
    ''' Nothing for cells that are not text boxes, such as the check box columns.
    ''' </summary>
    Dim WithEvents celda As DataGridViewTextBoxEditingControl

#Region "Propiedades del Formulario"
    ''' <summary>
    ''' Acts only when focus is inside the grid and the key is exactly Enter, so a combination such
    ''' as Shift+Enter keeps its normal handling. Returning True stops the grid's own Enter
    ''' behaviour of moving down a row.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        If Not Me.grdOpciones.ContainsFocus Then Return MyBase.ProcessCmdKey(msg, keyData)

        If keyData <> Keys.Enter Then Return MyBase.ProcessCmdKey(msg, keyData)

        'hace que la tecla [enter] funcione como un [tab]
        System.Windows.Forms.SendKeys.Send(vbTab)
        Return True
    End Function
    Private Sub MantPerfOpciones_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Desabilita los control CausesValidation que generan un cierre inesperado del form al presionar Enter en algún control
        Me.ActiveControl.CausesValidation = False
    End Sub
    ''' <summary>
    ''' ProcessTabKey(Not e.Shift) moves forward on Enter and backward on Shift+Enter.
    ''' </summary>
    Private Sub MantPerfOpciones_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True

            'hace que la tecla [enter] funcione como un [tab]
            ProcessTabKey(Not e.Shift)
        End If
    End Sub
    ''' <summary>
    ''' The connection strings must be assigned before the combos are filled, because the fill calls
    ''' go through the same helper objects.
    ''' </summary>
    Private Sub MantPerfOpciones_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ConfiguraFRM(Me, False, False)
        ConfiguraBotonera(Botonera)

        'Desabilitar botones no utilizados
        Botonera.Items(1).Visible = False

        'Rescatar conexion de la tabla de Parámetros
        _clsPerfil.strConexion = str_Conexion
        _clsSistema.strConexion = str_Conexion
        _clsOpcPerfil.strConexion = str_Conexion

        'LLenar combos
        _clsPerfil.Llenar_cboPerfilWForms(cboPerfil)
        _clsSistema.Llenar_cboSistemaWForms(cboSistema, dsSistema)

        Limpiar_Campos()
    End Sub
    ''' <summary>
    ''' Returns the form to its selection state: grid emptied and disabled, combos enabled, Grabar
    ''' and Eliminar off. Any exception is swallowed.
    ''' </summary>
    Sub Limpiar_Campos()
        Try
            ' Rows are cleared before the pickers change. Setting the pickers raises their
            ' ValueChanged handlers, which would otherwise rewrite the dates of every row.
            Me.grdOpciones.Rows.Clear()
            cboPerfil.SelectedIndex = -1
            cboSistema.SelectedIndex = -1
            dtpDesde.Value = Now
            ' The Hasta picker is set to the same day one year after Desde. DateAdd with a year
            ' maps 29 February to 28 February.
            dtpHasta.Value = DateAdd(DateInterval.Year, 1, dtpDesde.Value)
            chkVigente.Checked = False
            chkGrabar.Checked = False
            chkEliminar.Checked = False
            chkCancelar.Checked = False
            chkBuscar.Checked = False
            chkImprimir.Checked = False
            cboPerfil.Enabled = True
            cboSistema.Enabled = True
            grdOpciones.Enabled = False
            cboPerfil.Focus()

            Grabar.Enabled = False
            Eliminar.Enabled = False
            Buscar.Enabled = True
            Imprimir.Enabled = True

        Catch ex As Exception : End Try
    End Sub
#End Region

#Region "Botonera del Formulario"
    ''' <summary>
    ''' Discards any unsaved grid edits by resetting to the selection state.
    ''' </summary>
    Private Sub Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancelar.Click
        Limpiar_Campos()
    End Sub
#End Region

#Region "Combo Box"
    ''' <summary>
    ''' The search runs only once both combos have a selection, whichever was picked last.
    ''' SelectionChangeCommitted is raised by user changes and not by the SelectedIndex = -1 resets
    ''' in Limpiar_Campos.
    ''' </summary>
    Private Sub cboPerfil_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPerfil.SelectionChangeCommitted
        If cboPerfil.SelectedIndex > -1 Then
            If cboSistema.SelectedIndex > -1 Then Buscar_Datos()
        End If
    End Sub
    Private Sub cboSistema_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSistema.SelectionChangeCommitted
        If cboPerfil.SelectedIndex > -1 Then
            If cboSistema.SelectedIndex > -1 Then Buscar_Datos()
        End If
    End Sub
#End Region

#Region "Buscar Datos en Grilla"
    ''' <summary>
    ''' Fills dsOpciones for the selected profile and system pair and copies it into the grid. With
    ''' no rows, the grid stays as Limpiar_Campos left it (empty), but the form still switches to
    ''' editing mode.
    ''' </summary>
    Sub Buscar_Datos()
        dsOpciones.Clear()
        _clsOpcPerfil.Buscar_Opciones_Perfil(cboPerfil.SelectedValue, cboSistema.SelectedValue, dsOpciones)

        'Cargar datos desde dataset
        If dsOpciones.Tables(0).Rows.Count > 0 Then
            Dim lin As Integer = 0
            Me.grdOpciones.Rows.Clear()
            'Se generan las lineas en el grid
            Me.grdOpciones.Rows.Add(dsOpciones.Tables(0).Rows.Count)
            'Se cargan los datos en el grid
            For Each row As Data.DataRow In dsOpciones.Tables(0).Rows
                Me.grdOpciones(0, lin).Value = row.Item("opmo_id_opcion")
                ' Indents the description by three spaces per level returned by NivelOpcion. For
                ' example, level 2 gives six leading spaces.
                Me.grdOpciones(1, lin).Value = New String(" "c, NivelOpcion(row.Item("opmo_id_opcion")) * 3) & row.Item("opmo_descripcion")
                ' A stored value equal to "01/01/1900" is treated as unset and replaced by the
                ' header picker date as dd/MM/yyyy text. Any other stored value is shown as it is.
                Me.grdOpciones(2, lin).Value = IIf(row.Item("oppe_vigencia_desde") = "01/01/1900", Format(dtpDesde.Value, "dd/MM/yyyy"), row.Item("oppe_vigencia_desde"))
                Me.grdOpciones(3, lin).Value = IIf(row.Item("oppe_vigencia_hasta") = "01/01/1900", Format(dtpHasta.Value, "dd/MM/yyyy"), row.Item("oppe_vigencia_hasta"))
                ' Columns 4 to 9 are check boxes: a stored "S" becomes True and any other value
                ' becomes False. Grabar_Click converts them back to "S" or "N".
                Me.grdOpciones(4, lin).Value = IIf(row.Item("oppe_vigencia") = "S", True, False)
                Me.grdOpciones(5, lin).Value = IIf(row.Item("oppe_grabar") = "S", True, False)
                Me.grdOpciones(6, lin).Value = IIf(row.Item("oppe_eliminar") = "S", True, False)
                Me.grdOpciones(7, lin).Value = IIf(row.Item("oppe_buscar") = "S", True, False)
                Me.grdOpciones(8, lin).Value = IIf(row.Item("oppe_imprimir") = "S", True, False)
                Me.grdOpciones(9, lin).Value = IIf(row.Item("oppe_cancelar") = "S", True, False)
                lin = lin + 1
            Next
        End If
        ' Locking the combos keeps the grid tied to the pair it was loaded for. Only
        ' Limpiar_Campos unlocks them.
        cboPerfil.Enabled = False
        cboSistema.Enabled = False
        grdOpciones.Enabled = True

        Cancelar.Enabled = True
        Grabar.Enabled = True
        Eliminar.Enabled = True
        Buscar.Enabled = False
        Imprimir.Enabled = True
    End Sub
#End Region

#Region "Validar Columnas Fecha del Datagrid"
    ''' <summary>
    ''' Setting e.Cancel keeps focus in the date cell until it holds an acceptable value.
    ''' </summary>
    Private Sub grdOpciones_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles grdOpciones.CellValidating
        Select Case e.ColumnIndex
            Case 2 : If Not Validar_FechaDesde(e.ColumnIndex, e.RowIndex) Then e.Cancel = True
            Case 3 : If Not Validar_FechaHasta(e.ColumnIndex, e.RowIndex) Then e.Cancel = True
        End Select
    End Sub
    ''' <summary>
    ''' Commits every change at once, so a check box takes its new value immediately. Commits on
    ''' each keystroke in a text cell also keep CurrentCell.Value current, which celda_KeyUp
    ''' measures.
    ''' </summary>
    Private Sub grdOpciones_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdOpciones.CurrentCellDirtyStateChanged
        If Me.grdOpciones.IsCurrentCellDirty Then
            Me.grdOpciones.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub
    Private Sub grdOpciones_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles grdOpciones.EditingControlShowing
        celda = TryCast(e.Control, DataGridViewTextBoxEditingControl)
    End Sub
    ''' <summary>
    ''' In the date columns 2 and 3, only digits, '/' and backspace reach the cell. InStr returns 0
    ''' when the key is not in that set.
    ''' </summary>
    Private Sub celda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles celda.KeyPress
        Dim tecla As String = e.KeyChar
        If celda.EditingControlDataGridView.CurrentCell.ColumnIndex = 2 Or celda.EditingControlDataGridView.CurrentCell.ColumnIndex = 3 Then
            If InStr(1, "0123456789/" & vbBack, tecla) = 0 Then
                e.Handled = True
            End If
        End If

    End Sub
    ''' <summary>
    ''' Adds the separators while typing. After "1","5" the value has length 2, so "/" is sent,
    ''' giving "15/"; after the month, length 5 sends the second "/". With backspace at those
    ''' lengths one more character is cut, so "15/" becomes "15" and then "1". This handler is not
    ''' limited to the date columns.
    ''' </summary>
    Private Sub celda_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles celda.KeyUp
        If Len(celda.EditingControlDataGridView.CurrentCell.Value) = 2 Or Len(celda.EditingControlDataGridView.CurrentCell.Value) = 5 Then
            If e.KeyCode <> Keys.Back Then
                SendKeys.Send("/")
            Else
                celda.EditingControlDataGridView.CurrentCell.Value = Mid(celda.EditingControlDataGridView.CurrentCell.Value, 1, Len(celda.EditingControlDataGridView.CurrentCell.Value) - 1)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Rejects text that is not a date. A valid Desde later than the Hasta in the next column is
    ''' accepted, and Hasta is moved to one year after it.
    ''' </summary>
    Function Validar_FechaDesde(ByVal Col As Integer, ByVal Fil As Integer)
        Validar_FechaDesde = True
        If Not IsDate(grdOpciones.Rows(Fil).Cells(Col).Value) Then
            MsgBox("Fecha ingresada es erronea (dd/mm/aaaa).", MsgBoxStyle.Critical, "ERROR")
            Validar_FechaDesde = False
        ElseIf CDate(grdOpciones.Rows(Fil).Cells(Col).Value) > CDate(grdOpciones.Rows(Fil).Cells(Col + 1).Value) Then
            grdOpciones.Rows(Fil).Cells(Col + 1).Value = Format(DateAdd(DateInterval.Year, 1, CDate(grdOpciones.Rows(Fil).Cells(Col).Value)), "dd/MM/yyyy")
        End If
    End Function
    ''' <summary>
    ''' Rejects text that is not a date and a Hasta earlier than the Desde in the previous column;
    ''' both cases show a message and return False.
    ''' </summary>
    Function Validar_FechaHasta(ByVal Col As Integer, ByVal Fil As Integer)
        Validar_FechaHasta = True
        If Not IsDate(grdOpciones.Rows(Fil).Cells(Col).Value) Then
            MsgBox("Fecha ingresada es erronea (dd/mm/aaaa).", MsgBoxStyle.Critical, "ERROR")
            Validar_FechaHasta = False
        ElseIf CDate(grdOpciones.Rows(Fil).Cells(Col).Value) < CDate(grdOpciones.Rows(Fil).Cells(Col - 1).Value) Then
            MsgBox("Fecha Hasta no puede ser menor a fecha Desde.", MsgBoxStyle.Critical, "ERROR")
            Validar_FechaHasta = False
        ElseIf CDate(grdOpciones.Rows(Fil).Cells(Col - 1).Value) > CDate(grdOpciones.Rows(Fil).Cells(Col).Value) Then
            grdOpciones.Rows(Fil).Cells(Col - 1).Value = Format(DateAdd(DateInterval.Year, -1, CDate(grdOpciones.Rows(Fil).Cells(Col).Value)), "dd/MM/yyyy")
        End If
    End Function
#End Region

#Region "Check Box columnas de perfil"
    ''' <summary>
    ''' Click occurs after the check box has toggled, so Checked already holds the new value that is
    ''' copied to every row.
    ''' </summary>
    Private Sub chkVigente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkVigente.Click
        For Each fila As DataGridViewRow In Me.grdOpciones.Rows
            fila.Cells(4).Value = chkVigente.Checked
        Next
    End Sub
    Private Sub chkGrabar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkGrabar.Click
        For Each fila As DataGridViewRow In Me.grdOpciones.Rows
            fila.Cells(5).Value = chkGrabar.Checked
        Next
    End Sub
    Private Sub chkEliminar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkEliminar.Click
        For Each fila As DataGridViewRow In Me.grdOpciones.Rows
            fila.Cells(6).Value = chkEliminar.Checked
        Next
    End Sub
    Private Sub chkBuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBuscar.Click
        For Each fila As DataGridViewRow In Me.grdOpciones.Rows
            fila.Cells(7).Value = chkBuscar.Checked
        Next
    End Sub
    Private Sub chkImprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkImprimir.Click
        For Each fila As DataGridViewRow In Me.grdOpciones.Rows
            fila.Cells(8).Value = chkImprimir.Checked
        Next
    End Sub
    Private Sub chkCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCancelar.Click
        For Each fila As DataGridViewRow In Me.grdOpciones.Rows
            fila.Cells(9).Value = chkCancelar.Checked
        Next
    End Sub
#End Region

#Region "Otros Eventos DataGrid"
    ''' <summary>
    ''' Swallows Return so the grid does not do its default move down a row.
    ''' </summary>
    Private Sub grdOpciones_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdOpciones.KeyDown
        If e.KeyCode = Keys.Return Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Turns a carriage return into a Tab keystroke, so Enter moves to the next cell.
    ''' </summary>
    Private Sub grdOpciones_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles grdOpciones.KeyPress
        If e.KeyChar = vbCr Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub
#End Region

#Region "Botonera Vigencia"
    ''' <summary>
    ''' Keeps the header range ordered by pushing Hasta to one year after Desde. That change raises
    ''' dtpHasta_ValueChanged first. Every row's Desde is then overwritten, including hand edits,
    ''' and any row whose own Hasta is now earlier takes the header Hasta.
    ''' </summary>
    Private Sub dtpDesde_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpDesde.ValueChanged
        If dtpDesde.Value > dtpHasta.Value Then
            dtpHasta.Value = DateAdd(DateInterval.Year, 1, dtpDesde.Value)
        End If

        For Each fila As DataGridViewRow In Me.grdOpciones.Rows
            fila.Cells(2).Value = Format(dtpDesde.Value, "dd/MM/yyyy")
            If CDate(fila.Cells(2).Value) > CDate(fila.Cells(3).Value) Then
                fila.Cells(3).Value = Format(dtpHasta.Value, "dd/MM/yyyy")
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirror of dtpDesde_ValueChanged: Desde is pulled back to one year before Hasta when needed.
    ''' Every row's Hasta is overwritten, and rows left out of order take the header Desde.
    ''' </summary>
    Private Sub dtpHasta_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpHasta.ValueChanged
        If dtpDesde.Value > dtpHasta.Value Then
            dtpDesde.Value = DateAdd(DateInterval.Year, -1, dtpHasta.Value)
        End If

        For Each fila As DataGridViewRow In Me.grdOpciones.Rows
            fila.Cells(3).Value = Format(dtpHasta.Value, "dd/MM/yyyy")
            If CDate(fila.Cells(2).Value) > CDate(fila.Cells(3).Value) Then
                fila.Cells(2).Value = Format(dtpDesde.Value, "dd/MM/yyyy")
            End If
        Next
    End Sub
#End Region

#Region "Procesos y Acciones de la botonera"
    ''' <summary>
    ''' Inicilizar_XML is called before the rows are added, and one Agregar_Fila follows per grid
    ''' row. Booleans become "S"/"N", and the last three flags are always passed as "N". An empty
    ''' msgError means success and resets the form. Otherwise the error is shown and the grid is
    ''' kept so the user can retry.
    ''' </summary>
    Private Sub Grabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grabar.Click
        _clsOpcPerfil.Inicilizar_XML()

        For Each fila As DataGridViewRow In Me.grdOpciones.Rows
            _clsOpcPerfil.Agregar_Fila( _
                    fila.Cells(0).Value, _
                    IIf(fila.Cells(4).Value, "S", "N"), _
                    fila.Cells(2).Value, _
                    fila.Cells(3).Value, _
                    IIf(fila.Cells(5).Value, "S", "N"), _
                    IIf(fila.Cells(6).Value, "S", "N"), _
                    IIf(fila.Cells(7).Value, "S", "N"), _
                    IIf(fila.Cells(8).Value, "S", "N"), _
                    IIf(fila.Cells(9).Value, "S", "N"), _
                    "N", "N", "N")
        Next
        _clsOpcPerfil.Grabar(cboPerfil.SelectedValue, cboSistema.SelectedValue)

        If Not _clsOpcPerfil.msgError = "" Then
            MsgBox(_clsOpcPerfil.msgError, MsgBoxStyle.Critical, "ERROR")
        Else
            Limpiar_Campos()
        End If
    End Sub
    ''' <summary>
    ''' Answering No leaves everything untouched. Results are handled by the same msgError rule as
    ''' in Grabar_Click.
    ''' </summary>
    Private Sub Eliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Eliminar.Click
        If MsgBox("¿Seguro que desea eliminar los permisos de este Perfil?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal, "Cuidado") = MsgBoxResult.No Then
            Exit Sub
        End If
        _clsOpcPerfil.Eliminar(cboPerfil.SelectedValue, cboSistema.SelectedValue)

        If Not _clsOpcPerfil.msgError = "" Then
            MsgBox(_clsOpcPerfil.msgError, MsgBoxStyle.Critical, "ERROR")
        Else
            Limpiar_Campos()
        End If
    End Sub
    ''' <summary>
    ''' Builds the report through Cargar_Informes and opens it in a VisorReporte window whose
    ''' MdiParent is this form's parent. This does not depend on the combo selection. The cursor is
    ''' restored after the Try block whether or not an error was shown.
    ''' </summary>
    Private Sub Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Imprimir.Click
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim informe As New infPerfilOpcion
            Cargar_Informes(informe)

            Dim frm As New VisorReporte
            frm.crvReportes.ReportSource = informe
            frm.Text = "Reporte de Opciones por Perfil"
            frm.MdiParent = Me.ParentForm
            frm.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Imprimir", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Me.Cursor = Cursors.Default
    End Sub
#End Region

End Class
