' Form that collects a period in yyyyMM form and a numeric plant code, letting only digits be
' typed into either box. The period is shown as yyyy-MM once it passes validation and returns to
' plain digits for editing. Load sets the shared option flags and the button bar, then clears the
' fields; Cancel runs the same reset.
Imports clsLeche.clsLeche

Public Class infTotalxPlanta

#Region "Eventos del Form"

    ''' <summary>
    ''' Any exception raised during setup is shown in a message box, and the form stays open.
    ''' </summary>
    Private Sub TotalesPlatnas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Cargar_Variables()
            ConfiguraFRM(Me)
            bGrabar = "N"
            bEliminar = "N"
            bOtro01 = "N"
            bOtro02 = "N"
            bOtro03 = "N"
            ConfiguraBotonera(Botonera)
            limpiar_campos()

        Catch ex As Exception
            MsgBox(ex.Message)

        End Try
    End Sub
#End Region

#Region "Métodos Generales"

    Private Sub limpiar_campos()
        txtPeriodo.Text = ""
        txtPlanta.Text = ""

        Buscar.Enabled = True
        Imprimir.Enabled = False

        txtPeriodo.Focus()

    End Sub
#End Region

#Region "Eventos de Control (TextBox, CheckBox, etc) y Botones"

#Region "Manejo de Eventos en Textbox y CheckBox"

    Private Sub txtPeriodo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPeriodo.Click
        ' Removes the dash so the user edits the six plain digits again; Validating puts the dash
        ' back.
        txtPeriodo.Text = txtPeriodo.Text.Replace("-", "")
    End Sub
    Private Sub txtPeriodo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPeriodo.KeyPress
        ' Keeps only digits, backspace (Chr 8) and Enter (Chr 13); any other key is dropped by
        ' overwriting KeyChar.
        If InStr(1, "0123456789" & Chr(8) & Chr(13), e.KeyChar) = 0 Then e.KeyChar = ""
    End Sub

    Private Sub txtPeriodo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtPeriodo.Validating
        Try
            If txtPeriodo.Text <> "" Then
                txtPeriodo.Text = txtPeriodo.Text.Replace("-", "")
                ' For example, "202403" becomes "2024-03", which IsDate accepts, while "202413"
                ' becomes "2024-13" and fails the date check.
                If txtPeriodo.Text.Length <> 6 Then Throw New Exception("Formato incorrecto. (yyyyMM)")
                txtPeriodo.Text = txtPeriodo.Text.Substring(0, 4) & "-" & txtPeriodo.Text.Substring(4, 2)
                If Not IsDate(txtPeriodo.Text) Then Throw New Exception("Formato incorrecto. (yyyyMM)")
            End If
        Catch ex As Exception
            ' Cancelling keeps focus in the box, and removing the dash shows the raw digits again.
            ' An empty box skips every check.
            e.Cancel = True
            txtPeriodo.Text = txtPeriodo.Text.Replace("-", "")
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub txtPlanta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPlanta.KeyPress
        ' Uses the same digit, backspace and Enter filter as the period box.
        If InStr(1, "0123456789" & Chr(8) & Chr(13), e.KeyChar) = 0 Then e.KeyChar = ""
    End Sub
#End Region

#Region "Eventos Clieck de los Botones"

    Private Sub Buscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Buscar.Click

        Try
            ' Shows the no-data message on every click without reading either field.
            MsgBox("No se encontraron datos.")

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancelar.Click
        Try
            limpiar_campos()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
#End Region

#End Region


End Class
