' A Windows form for looking up, editing, saving and deleting regions by numeric code, with all
' data work done by one Regiones object whose msgError is empty after a successful call. The form
' has two modes: search mode, where only the code box is editable, and edit mode, entered after a
' lookup succeeds, where saving and deleting become available. A code can be typed, or picked with
' F2 or the Buscar button; the BRegion dialog returns the pick through the shared strRetorno. Load
' must set the connection string before any lookup.
Imports clsAdmin

Public Class MantRegiones

    Dim _clsOpcPerfil As New OpcPerfil
    Dim _clsRegion As New Regiones

    Private Sub MantRegiones_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Enter is consumed and moves focus to the next control like Tab, while Shift+Enter moves
        ' to the previous one.
        If e.KeyCode = Keys.Enter Then e.Handled = True : Me.ProcessTabKey(Not e.Shift)
    End Sub

    Private Sub MantRegiones_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The connection is set before Limpiar_Campos, so any later Buscar, Grabar or Eliminar
        ' call has it.
        _clsRegion.strConexion = str_Conexion
        ConfiguraFRM(Me, False, False)
        ConfiguraBotonera(Botonera)
        Limpiar_Campos()
    End Sub

    Private Sub Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancelar.Click
        Limpiar_Campos()
    End Sub

    ''' <summary>
    ''' This puts the form back in search mode: fields are blanked, the code box is unlocked and
    ''' focused, and Grabar and Eliminar are off until a lookup succeeds.
    ''' </summary>
    Public Sub Limpiar_Campos()
        txtCodigo.Text = ""
        txtDescripcion.Text = ""
        txtNombre.Text = ""
        txtCapital.Text = ""

        txtCodigo.Enabled = True
        txtCodigo.Focus()

        Grabar.Enabled = False
        Eliminar.Enabled = False
        Buscar.Enabled = True
        Imprimir.Enabled = True

    End Sub

    Private Sub txtCodigo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCodigo.KeyDown
        If e.KeyCode = Keys.F2 Then
            ' strRetorno is blanked first, so if the dialog closes without a pick, no earlier
            ' value is reloaded.
            strRetorno = ""
            BRegion.ShowDialog()
            If Trim(strRetorno) <> "" Then
                txtCodigo.Text = strRetorno
                Buscar_Datos()

            End If
        End If
    End Sub
    Private Sub txtCodigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodigo.KeyPress
        ' Only digits, backspace and Enter get through. Any other typed key becomes Chr(0) and is
        ' dropped, which keeps typed input numeric for CInt.
        If InStr(1, "0123456789" & Chr(8) & Chr(13), e.KeyChar) = 0 Then
            e.KeyChar = Chr(0)
        End If
    End Sub

    Private Sub txtCodigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCodigo.Validating
        If txtCodigo.Text <> "" Then
            ' On a failed lookup, cancelling keeps focus in the code box.
            If Buscar_Datos() = False Then e.Cancel = True
        End If
    End Sub

    Public Function Buscar_Datos() As Boolean
        _clsRegion.dsDataSet.Clear()

        _clsRegion.IDRegion = CInt(txtCodigo.Text)
        _clsRegion.Buscar()

        If _clsRegion.msgError = "" Then
            txtDescripcion.Text = _clsRegion.Descripcion
            txtNombre.Text = _clsRegion.Nombre
            txtCapital.Text = _clsRegion.Capital

            Cancelar.Enabled = True
            Grabar.Enabled = True
            txtCodigo.Enabled = False

            ' Eliminar is enabled only for an existing record. For an unknown code, the form still
            ' enters edit mode with Grabar enabled, so a new region can be saved.
            If _clsRegion.Existe = True Then Eliminar.Enabled = True Else Eliminar.Enabled = False
            Buscar.Enabled = False
            Imprimir.Enabled = True
            Buscar_Datos = True
        Else
            MsgBox(_clsRegion.msgError)
            Buscar_Datos = False
        End If
    End Function

    Private Sub Grabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grabar.Click
        _clsRegion.IDRegion = CInt(txtCodigo.Text)
        _clsRegion.Descripcion = txtDescripcion.Text
        _clsRegion.Nombre = txtNombre.Text
        _clsRegion.Capital = txtCapital.Text

        _clsRegion.Grabar()
        If _clsRegion.msgError = "" Then
            Limpiar_Campos()
        Else
            MsgBox(_clsRegion.msgError)
        End If
    End Sub

    Private Sub Eliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Eliminar.Click
        ' Choosing No leaves the record and the form unchanged.
        If MsgBox("¿Seguro que desea eliminar esta Región?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.SystemModal, "Cuidado") = MsgBoxResult.No Then Exit Sub

        _clsRegion.IDRegion = CInt(txtCodigo.Text)
        _clsRegion.Eliminar()
        If _clsRegion.msgError = "" Then
            Limpiar_Campos()
        Else
            MsgBox(_clsRegion.msgError)
        End If
    End Sub

    Private Sub Buscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Buscar.Click
        strRetorno = ""
        BRegion.ShowDialog()
        If Trim(strRetorno) <> "" Then
            txtCodigo.Text = strRetorno
            Buscar_Datos()

        End If
    End Sub

    Private Sub Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Imprimir.Click
        ' The cursor is reset after the Try block, so it returns to normal whether the report
        ' opens or fails.
        Me.Cursor = Cursors.WaitCursor
        Try


            Dim infInforme As New infRegion
            Cargar_Informes(infInforme)
            Dim frmVisor As New VisorReporte
            frmVisor.crvReportes.ReportSource = infInforme
            frmVisor.Text = "Reporte de Regiones"
            ' The viewer opens without blocking, as an MDI child of this form's parent.
            frmVisor.MdiParent = Me.ParentForm
            frmVisor.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Imprimir", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Me.Cursor = Cursors.Default
    End Sub
End Class
