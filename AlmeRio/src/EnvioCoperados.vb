' A Windows form that emails each producer a PDF for a month and fortnight the user enters. On
' load it passes the connection string to the helper object and clears both inputs. On accept it
' copies the mail settings from the application config into globals. It then loads the producers
' and, for each one with settlement rows, writes a PDF to a configured path and mails it. The
' period box only accepts a yyyyMM value, which it displays as yyyy-MM.
Imports clsLeche
Imports clsAdmin
Imports System.IO

Public Class EnvioCoperados
  ''' <summary>
  ''' Holds the dsCoperados and dsliquidacion datasets that the buscar calls fill; its strConexion
  ''' is assigned on load.
  ''' </summary>
  Private _clsEnvio As EnvioCooperados = New EnvioCooperados
  Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
    Try
      Dim config As System.Configuration.Configuration
      ' Any missing key makes Settings(...) return Nothing, so reading .Value throws and the catch
      ' below ends the run.
      config = System.Configuration.ConfigurationManager.OpenExeConfiguration(System.Configuration.ConfigurationUserLevel.None)
      grl_ServerMail = config.AppSettings.Settings("EnvioCooperadoHost").Value
      grl_UserMail = config.AppSettings.Settings("EnvioCooperadoUsr").Value
      grl_PasswordMail = config.AppSettings.Settings("EnvioCooperadoPwd").Value
      grl_PortMMail = config.AppSettings.Settings("EnvioCooperadoPort").Value
      grl_SSLMail = config.AppSettings.Settings("EnvioCooperadoSsl").Value

      _clsEnvio.buscarCoperados()
      For i As Integer = 0 To _clsEnvio.dsCoperados.Tables(0).Rows.Count - 1
        ' dsliquidacion is refilled on every pass, so the checks below apply to the current
        ' producer; an empty fortnight box makes CType throw.
        _clsEnvio.buscarLiquidacion( _
              CType(_clsEnvio.dsCoperados.Tables(0).Rows(i).Item("PROD_ID"), Integer), _
              txtPeriodo.Text, CType(txtQuincena.Text, Integer))
        ' Producers with no settlement rows get no file and no mail.
        If _clsEnvio.dsliquidacion.Tables(0).Rows.Count > 0 Then
          Dim bytes() As Byte = Nothing
          Dim strPath As String = config.AppSettings.Settings("EnvioCooperadoPDF").Value
          ' FileMode.Create truncates the same path on every pass, so the attachment holds only
          ' the current producer's PDF.
          Dim fs As FileStream = New FileStream(strPath, FileMode.Create)
          Try
            ' bytes starts as Nothing, so the Count read below needs GenPDF to have assigned it.
            _clsEnvio.GenPDF(bytes, CStr(_clsEnvio.dsCoperados.Tables(0).Rows(i).Item("PROD_RAZON_SOCIAL")), _
                                                                               Format(Convert.ToDateTime(txtPeriodo.Text), "y"))
            Dim cant As Integer = bytes.Count
            fs.Write(bytes, 0, cant)
          Finally
            ' Closing the stream here flushes the file before it is attached.
            fs.Close()
          End Try

          Dim objMail As clsValviria.Send_eMail
          objMail = New clsValviria.Send_eMail
          objMail.Server = grl_ServerMail
          objMail.User = grl_UserMail
          objMail.Password = grl_PasswordMail
          objMail.Port = grl_PortMMail
          objMail.SSL = grl_SSLMail
          ' Mail goes out only when the first settlement row has a non-empty PROD_CORREO.
          If _clsEnvio.dsliquidacion.Tables(0).Rows(0).Item("PROD_CORREO") <> "" Then
            If objMail.Send(grl_UserMail, "destinatario@correo.example", "", "Factura de leche", "", strPath, False) Then
            End If
          End If
        End If
      Next
    Catch ex As Exception
      ' Producers handled before the error have already been sent their mail.
      MsgBox(ex.Message)
    End Try
  End Sub

  Private Sub EnvioCoperados_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Try
      Cargar_Variables()
      ConfiguraFRM(Me, True, False, False, False)
      _clsEnvio.strConexion = str_Conexion
      limpiar_campos()
    Catch ex As Exception
      MsgBox(ex.Message)
    End Try
  End Sub
  Private Sub limpiar_campos()
    txtPeriodo.Text = ""
    txtQuincena.Text = ""
  End Sub

  Private Sub txtPeriodo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPeriodo.Click
    ' Removing the dash lets the user edit the raw digits.
    txtPeriodo.Text = txtPeriodo.Text.Replace("-", "")
  End Sub

  Private Sub txtPeriodo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPeriodo.KeyPress
    ' Any key other than a digit, Backspace or Enter is replaced with Chr(0), which drops it.
    If InStr(1, "0123456789" & vbBack & vbCr, e.KeyChar) = 0 Then e.KeyChar = Chr(0)
  End Sub
  Private Sub txtPeriodo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtPeriodo.Validating
    Try
      If txtPeriodo.Text <> "" Then
        txtPeriodo.Text = txtPeriodo.Text.Replace("-", "")
        ' For example, "202403" becomes "2024-03" and passes IsDate, while "202413" becomes
        ' "2024-13" and fails.
        If txtPeriodo.Text.Length <> 6 Then Throw New Exception("Formato incorrecto. (yyyyMM)")
        txtPeriodo.Text = txtPeriodo.Text.Substring(0, 4) & "-" & _
                          txtPeriodo.Text.Substring(4, 2)
        If Not IsDate(txtPeriodo.Text) Then Throw New Exception("Formato incorrecto. (yyyyMM)")
      End If
    Catch ex As Exception
      ' Cancelling keeps focus in the box and shows the digits without the dash.
      e.Cancel = True
      txtPeriodo.Text = txtPeriodo.Text.Replace("-", "")
      MsgBox(ex.Message)
    End Try
  End Sub

  Private Sub txtQuincena_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtQuincena.KeyPress
    ' Only 1 or 2 can be typed as the fortnight.
    If InStr(1, "12" & vbBack & vbCr, e.KeyChar) = 0 Then e.KeyChar = Chr(0)
  End Sub

  Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
    Me.Close()
  End Sub
End Class
