''' <summary>
''' Lets the logged-in user change their password. On load, it looks up the user identified by
''' grl_IdUsuario and builds a time-of-day greeting. On Aceptar, it validates the three text boxes,
''' checks the current password through the Login object, and then saves the new one through the
''' USuarios object. Both helper objects are form-level fields whose connection string is set in
''' Load, so Load must run before Aceptar.
''' </summary>
Public Class CambiaPWD
    Dim _clsUsuario As New clsAdmin.USuarios
    Dim _clsLogin As New clsAdmin.Login
    Private Sub CambiaPWD_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            ' Enter moves focus to the next control and Shift+Enter to the previous one, so the
            ' fields can be filled in using Enter alone.
            ProcessTabKey(Not e.Shift)
        End If
    End Sub

    Private Sub CambiaPWD_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        _clsUsuario.strConexion = str_Conexion
        _clsLogin.strConexion = str_Conexion
        _clsUsuario.Codigo = grl_IdUsuario
        _clsUsuario.Buscar()
        Dim HoraActual As String = Format(Now, "HH")
        ' "HH" gives two-digit 24-hour text, so string comparison orders correctly: "09" falls in
        ' 04–11 (morning), "15" in 12–19 (afternoon), and 20–03 gives night.
        If HoraActual >= "04" And HoraActual < "12" Then
            lblSaludo.Text = "Buenos días "
        Else
            If HoraActual >= "12" And HoraActual < "20" Then
                lblSaludo.Text = "Buenas tardes "
            Else
                lblSaludo.Text = "Buenas noches "
            End If
        End If
        ' Capitalizes the first letter and lowercases the rest, so "mARIA" becomes "Maria".
        lblSaludo.Text = lblSaludo.Text & UCase(Mid(_clsUsuario.Nombre, 1, 1)) & LCase(Mid(_clsUsuario.Nombre, 2, Len(_clsUsuario.Nombre)))
        lblSaludo.Text = lblSaludo.Text & vbNewLine & vbNewLine & "Si quiere cambiar su contraseña de acceso debe ingesar los siguientes datos:"
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Dim strError As String = ""
        ' Errors accumulate so every problem appears in one message; the length rule runs only
        ' when a new clave was entered.
        If txtClaveActual.Text = "" Then strError = strError & vbTab & "- Debe ingresar la clave actual." & vbNewLine
        If txtClaveNueva.Text = "" Then
            strError = strError & vbTab & "- Debe ingresar una nueva clave." & vbNewLine
        Else
            If Len(txtClaveNueva.Text) < 6 Then strError = strError & vbTab & "- La nueva clave debe contener como minimo 6 caracteres." & vbNewLine
        End If
        If txtConfirmacion.Text = "" Then strError = strError & vbTab & "- Debe ingresar la confirmacion de la nueva clave." & vbNewLine
        If strError = "" Then
            _clsLogin.IDUsuario = grl_IdUsuario
            _clsLogin.Password = _clsUsuario.getMd5Hash(txtClaveActual.Text)
            _clsLogin.Buscar_Usuario()
            ' A wrong current clave is detected only by this exact message text from
            ' Buscar_Usuario.
            If _clsLogin.msgError = "Acceso Denegado." Then
                MsgBox("Clave actual no corresponde.", MsgBoxStyle.Critical, "ERROR")
                txtClaveActual.Focus()
            Else
                ' The confirmation is compared only after the current clave has been accepted.
                If txtClaveNueva.Text = txtConfirmacion.Text Then
                    _clsUsuario.Codigo = grl_IdUsuario
                    _clsUsuario.Password = txtClaveNueva.Text
                    _clsUsuario.Grabar_Clave()
                    If _clsUsuario.msgError = "" Then
                        MsgBox("Su clave ha sido cambiada con exito.", MsgBoxStyle.Information, "Aviso")
                        Me.Close()
                    Else
                        MsgBox(_clsUsuario.msgError, MsgBoxStyle.Critical, "ERROR")
                    End If
                Else
                    MsgBox("La nueva clave ingresada no coincide con la confirmación. Vuelva a intentarlo.", MsgBoxStyle.Critical, "ERROR")
                    txtClaveNueva.Focus()
                End If
            End If
        Else
            strError = "Se detectaron los siguientes errores:" & vbNewLine & vbNewLine & strError
            MsgBox(strError, MsgBoxStyle.Critical, "ERROR")
            txtClaveNueva.Focus()
        End If
    End Sub
End Class
