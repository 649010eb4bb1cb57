' Prints the LibroCompras Crystal report for one period and fortnight. On load, the form and
' toolbar are set up, and the fields are filled from the active control period. Keypress handlers
' limit what can be typed, and Validating turns the period into yyyy-MM. Imprimir builds a
' selection formula from both fields and opens the report in an MDI viewer.
Imports clsLeche
Imports clsValviria
Imports CrystalDecisions.CrystalReports.Engine
Public Class infLibCompra
    Private _clsControlPeriodo As New ControlPeriodo
    Private Sub txtQuincena_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtQuincena.KeyPress
        ' Only '1', '2', backspace and Enter pass; any other key becomes Chr(0), so the box
        ' ignores it.
        If InStr(1, "12" & Chr(8) & Chr(13), e.KeyChar) = 0 Then
            e.KeyChar = Chr(0)
        End If
    End Sub
    Private Sub txtPeriodo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPeriodo.Click
        ' Removes the dash so the user edits plain digits; Validating adds it back.
        txtPeriodo.Text = txtPeriodo.Text.Replace("-", "")
    End Sub
    Private Sub txtPeriodo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPeriodo.KeyPress
        If InStr(1, "0123456789" & Chr(8) & Chr(13), e.KeyChar) = 0 Then
            e.KeyChar = Chr(0)
        End If
    End Sub
    Private Sub txtPeriodo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtPeriodo.Validating
        Try
            If txtPeriodo.Text <> "" Then
                txtPeriodo.Text = txtPeriodo.Text.Replace("-", "")
                ' For example, "202403" passes the length check, becomes "2024-03", and is then
                ' checked by IsDate.
                If txtPeriodo.Text.Length <> 6 Then
                    Throw New Exception("Formato incorrecto. (yyyyMM)")
                End If
                txtPeriodo.Text = txtPeriodo.Text.Substring(0, 4) & "-" & txtPeriodo.Text.Substring(4, 2)
                If Not IsDate(txtPeriodo.Text) Then
                    Throw New Exception("Formato incorrecto. (yyyyMM)")
                End If
            End If
        Catch ex As Exception
            ' Cancelling keeps focus in the box, and the dash is removed so the bad digits are
            ' shown as typed.
            e.Cancel = True
            txtPeriodo.Text = txtPeriodo.Text.Replace("-", "")
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub LibroCompra_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Cargar_Variables()
            ConfiguraFRM(Me, False, False, False, False)
            bGrabar = "N"
            bEliminar = "N"
            bBuscar = "N"
            bOtro01 = "N"
            bOtro02 = "N"
            bOtro03 = "N"
            ConfiguraBotonera(Botonera)
            ' The connection string must be set before limpiar_campos calls Buscar_Activo.
            _clsControlPeriodo.strConexion = str_Conexion
            limpiar_campos()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub limpiar_campos()
        _clsControlPeriodo.Buscar_Activo()
        ' Adding "-01" makes COPE_PERIODO a full date, so "2024-03" is shown as "202403".
        txtPeriodo.Text = Format(CDate(_clsControlPeriodo.DTO.COPE_PERIODO & "-01"), "yyyyMM")
        txtQuincena.Text = _clsControlPeriodo.DTO.COPE_NROQUINCENA
    End Sub
    Private Sub Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Imprimir.Click
        Cursor = Cursors.WaitCursor
        Try
            Dim _reporte As New LibroCompras
            Dim strFormula As String = ""
            ' Removing and then inserting the dash gives "2024-03" whether the box holds "202403"
            ' or "2024-03". The fortnight is added without quotes, as a number.
            strFormula &= "{CONTROL_PERIODOS.COPE_PERIODO}='" & txtPeriodo.Text.Replace("-", "").Insert(4, "-") & "'"
            strFormula &= " AND  {CONTROL_PERIODOS.COPE_NROQUINCENA}=" & txtQuincena.Text
            _reporte.RecordSelectionFormula = strFormula

            Cargar_Informes(_reporte)

            Dim frmVisor As New VisorReporte
            frmVisor.crvReportes.ReportSource = _reporte
            frmVisor.Text = "Reporte de Bancos"
            frmVisor.MdiParent = ParentForm

            frmVisor.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Imprimir",
            MessageBoxButtons.OK,
            MessageBoxIcon.Error)
        End Try
        ' Because this is outside the Try, the cursor is reset even after an error.
        Cursor = Cursors.Default
    End Sub
End Class
