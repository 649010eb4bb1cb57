' Collects a start period and an end period as yyyyMM digits, plus a cooperado field, for a
' liquidation report form. Each period box accepts only digits, backspace and Enter, and drops its
' dash when clicked. When the box is left with six digits that form a real date, it is shown as
' yyyy-MM; otherwise focus is held there. The load handler sets up the form and button bar, and
' Cancelar empties the fields through limpiar_campos.
Imports System.Data.SqlClient
Imports clsAdmin

Public Class InfLiquidacion

    Private Sub LiquidacionLeche_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Cargar_Variables()

            ConfiguraFRM(Me, False, False, False, False)

            ' The N flags for save, delete, search and the three extra buttons are all assigned
            ' before ConfiguraBotonera(Botonera) runs, so they are in place when the bar is
            ' configured.
            bGrabar = "N"
            bEliminar = "N"
            bBuscar = "N"

            'Determinamos que botones ven el Operador.
            bOtro01 = "N"
            bOtro02 = "N"
            bOtro03 = "N"

            'Seteamos la botonera.
            ConfiguraBotonera(Botonera)

            limpiar_campos()

        Catch ex As Exception
            ' Any exception during setup is shown in a message box instead of ending the load.
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Shared by load and Cancelar; it empties all three inputs and returns focus to the start
    ''' period.
    ''' </summary>
    Private Sub limpiar_campos()
        txtPeriodo.Text = ""
        txtHasta.Text = ""
        txtCooperado.Text = ""

        txtPeriodo.Focus()
    End Sub

    Private Sub txtPeriodo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPeriodo.Click
        ' Removes the display dash so a value shown as 2024-03 goes back to 202403 for editing.
        txtPeriodo.Text = txtPeriodo.Text.Replace("-", "")
    End Sub

    Private Sub txtPeriodo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPeriodo.KeyPress
        ' InStr returns 0 when the typed character is not a digit, backspace (8) or Enter (13), so
        ' only those characters are let through.
        If InStr(1, "0123456789" & Chr(8) & Chr(13), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub

    Private Sub txtPeriodo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtPeriodo.Validating
        Try
            ' An empty box is accepted without further checks.
            If txtPeriodo.Text <> "" Then
                txtPeriodo.Text = txtPeriodo.Text.Replace("-", "")
                If txtPeriodo.Text.Length <> 6 Then
                    Throw New Exception("Formato incorrecto. (yyyyMM)")
                Else
                    ' Example: 202403 becomes 2024-03, which IsDate accepts; 202413 becomes
                    ' 2024-13 and is rejected.
                    txtPeriodo.Text = txtPeriodo.Text.Substring(0, 4) & "-" & txtPeriodo.Text.Substring(4, 2)
                    If Not IsDate(txtPeriodo.Text) Then
                        Throw New Exception("Formato incorrecto. (yyyyMM)")
                    End If
                End If
            End If
        Catch ex As Exception
            ' Cancelling keeps focus in the box, and the dash is removed again so the user edits
            ' plain digits.
            e.Cancel = True
            txtPeriodo.Text = txtPeriodo.Text.Replace("-", "")
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub txtHasta_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHasta.Click
        txtHasta.Text = txtHasta.Text.Replace("-", "")
    End Sub

    Private Sub txtHasta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtHasta.KeyPress
        If InStr(1, "0123456789" & Chr(8) & Chr(13), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub

    Private Sub txtHasta_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtHasta.Validating
        Try
            ' Uses the same rules as the start period: six digits forming a valid year and month,
            ' or focus stays in the box.
            If txtHasta.Text <> "" Then
                txtHasta.Text = txtHasta.Text.Replace("-", "")
                If txtHasta.Text.Length <> 6 Then
                    Throw New Exception("Formato incorrecto. (yyyyMM)")
                Else
                    txtHasta.Text = txtHasta.Text.Substring(0, 4) & "-" & txtHasta.Text.Substring(4, 2)
                    If Not IsDate(txtHasta.Text) Then
                        Throw New Exception("Formato incorrecto. (yyyyMM)")
                    End If
                End If
            End If
        Catch ex As Exception
            e.Cancel = True
            txtHasta.Text = txtHasta.Text.Replace("-", "")
            MsgBox(ex.Message)
        End Try
    End Sub


#Region " Botonera "

    Private Sub Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancelar.Click
        limpiar_campos()
    End Sub

    Private Sub Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Imprimir.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            System.Threading.Thread.Sleep(10000)

            Me.Cursor = Cursors.Default

            MsgBox("No se encontraron datos.")

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

#End Region

End Class
