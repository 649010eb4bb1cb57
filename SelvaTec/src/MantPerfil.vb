''' <summary>
''' Profile maintenance form: the user enters a numeric code, or picks one from the BPerfil dialog
''' with F2 or Buscar, and the form loads it through the shared _clsPerfil object so the description
''' and active flag can be edited, saved or deleted. Every _clsPerfil call reports success by
''' leaving msgError empty; on success, saving or deleting resets the form through Limpiar_Campos.
''' The buttons switch between a search state, where the code is editable and Grabar and Eliminar
''' are off, and an edit state, where the code is locked. BPerfil hands back its choice through the
''' shared strRetorno, which is cleared before each dialog.
''' </summary>
Public Class MantPerfil

    Dim _clsPerfil As New clsAdmin.Perfiles

    Private Sub MantPerfil_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            Me.ProcessTabKey(Not e.Shift)
        End If

    End Sub
    Private Sub MantPerfil_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The connection string must be set here before any Buscar, Grabar or Eliminar call on
        ' _clsPerfil.
        _clsPerfil.strConexion = str_Conexion
        Call ConfiguraFRM(Me, False, False)
        Call ConfiguraBotonera(Botonera)
        Call Limpiar_Campos()
        txtCodigo.Focus()
    End Sub

    Private Sub Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancelar.Click
        Call Limpiar_Campos()
    End Sub

    ''' <summary>
    ''' Returns the form to the search state, so saving or deleting needs a new lookup first.
    ''' </summary>
    Public Sub Limpiar_Campos()

        txtCodigo.Text = ""
        txtDescripcion.Text = ""
        chkVigente.Checked = False
        txtCodigo.Enabled = True
        txtCodigo.Focus()
        Grabar.Enabled = False
        Eliminar.Enabled = False
        Buscar.Enabled = True
        Imprimir.Enabled = True

    End Sub

    Private Sub txtCodigo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCodigo.KeyDown
        If e.KeyCode = Keys.F2 Then
            strRetorno = ""
            BPerfil.ShowDialog()
            ' An empty strRetorno means the dialog closed without a choice, so nothing is loaded.
            If Trim(strRetorno) <> "" Then
                txtCodigo.Text = strRetorno
                Call Buscar_Datos()
            End If

        End If
    End Sub
    Private Sub txtCodigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodigo.KeyPress
        ' Only digits, backspace (8) and Enter (13) pass; any other key becomes Chr(0) and is
        ' dropped, so a typed code keeps CInt from failing.
        If InStr(1, "0123456789" & Chr(8) & Chr(13), e.KeyChar) = 0 Then
            e.KeyChar = Chr(0)
        End If
    End Sub
    ''' <summary>
    ''' An empty code lets focus leave freely; a failed lookup cancels validation and keeps focus in
    ''' the code box.
    ''' </summary>
    Private Sub txtCodigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCodigo.Validating
        If txtCodigo.Text <> "" Then
            If Not Buscar_Datos() Then
                e.Cancel = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Clears the previous result, looks the code up and, on success, copies the fields and moves
    ''' to the edit state; returns False after showing msgError.
    ''' </summary>
    Public Function Buscar_Datos() As Boolean
        _clsPerfil.dsPerfil.Clear()
        _clsPerfil.IDPerfil = CInt(txtCodigo.Text)

        _clsPerfil.Buscar()

        If _clsPerfil.msgError = "" Then

            txtDescripcion.Text = _clsPerfil.Descripcion
            chkVigente.Checked = _clsPerfil.Vigencia
            Cancelar.Enabled = True
            Grabar.Enabled = True
            txtCodigo.Enabled = False
            ' A code not found still loads, so Grabar can create it, but Eliminar stays off until
            ' the record exists.
            If _clsPerfil.Existe = True Then
                Eliminar.Enabled = True
            Else
                Eliminar.Enabled = False
            End If
            Buscar.Enabled = False
            Imprimir.Enabled = True

            Return True
        Else
            MsgBox(_clsPerfil.msgError)

            Return False
        End If
    End Function

    Private Sub Grabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grabar.Click
        _clsPerfil.IDPerfil = CInt(txtCodigo.Text)
        _clsPerfil.Descripcion = txtDescripcion.Text
        _clsPerfil.Vigencia = chkVigente.Checked

        _clsPerfil.Grabar()

        If _clsPerfil.msgError = "" Then
            Call Limpiar_Campos()
        Else
            MsgBox(_clsPerfil.msgError)
        End If
    End Sub

    Private Sub Eliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Eliminar.Click
        Dim response As MsgBoxResult = MsgBox("¿Seguro que desea eliminar este Perfil?", vbQuestion + vbYesNo + vbSystemModal, "Cuidado")

        ' Only an explicit No stops here; the system-modal box offers only Yes or No.
        If response = vbNo Then
            Return
        End If

        _clsPerfil.IDPerfil = CInt(txtCodigo.Text)

        _clsPerfil.Eliminar()
        If _clsPerfil.msgError = "" Then
            Call Limpiar_Campos()
        Else
            MsgBox(_clsPerfil.msgError)
        End If
    End Sub

    Private Sub Buscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Buscar.Click
        strRetorno = ""
        BPerfil.ShowDialog()
        If Trim(strRetorno) <> "" Then
            txtCodigo.Text = strRetorno
            Call Buscar_Datos()
        End If
    End Sub

    Private Sub Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Imprimir.Click
        Me.Cursor = Cursors.WaitCursor
        Try

            Dim rptDoc As New infPerfil
            Cargar_Informes(rptDoc)

            Dim f As New VisorReporte()

            f.crvReportes.ReportSource = rptDoc
            f.Text = "Reporte de Perfil"
            ' The viewer opens as an MDI child of this form's parent, not of this form.
            f.MdiParent = Me.ParentForm
            f.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Imprimir", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' This runs after success or a caught error, because the Catch does not rethrow.
        Me.Cursor = Cursors.Default
    End Sub

End Class
