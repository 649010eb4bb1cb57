' Windows Forms screen for keeping bank records, driven by a three-digit code. A code typed in, or
' picked through the F3 key or the Buscar lookup dialog, is loaded with Mostrar_datos, which
' unlocks Grabar and Eliminar. The single _clsBancos object is shared by every operation: its DTO
' carries the code and fields, and its connection string must be set on load before any lookup,
' save or delete. limpiar returns the form to code entry after each action.
Imports clsLeche

Public Class MantBancos
    ''' <summary>
    ''' Every operation sets DTO.BANC_CODIGO first, because this DTO is reused across lookups, saves
    ''' and deletes.
    ''' </summary>
    Dim _clsBancos As New Bancos
    Private Sub MantBancos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Cargar_Variables()
        ConfiguraFRM(Me, False, False, False, False)
        ConfiguraBotonera(Botonera)
        _clsBancos.strConexion = str_Conexion
        limpiar()
    End Sub
    ''' <summary>
    ''' Grabar and Eliminar stay disabled until Mostrar_datos accepts a code.
    ''' </summary>
    Private Sub limpiar()
        txtCodigo.Text = ""
        txtDescripcion.Text = ""
        txtAbreviacion.Text = ""
        chkVigente.Checked = True
        txtCodigo.Enabled = True
        Grabar.Enabled = False
        Eliminar.Enabled = False
        Buscar.Enabled = True
        Imprimir.Enabled = True
        txtCodigo.Focus()
    End Sub
    Private Sub txtCodigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCodigo.Validating
        If txtCodigo.Text <> "" Then
            ' Val stops at the first non-digit, so "7" becomes "007" and "12" becomes "012". Zero
            ' or non-numeric text gives "000" and is rejected. Codes above 999 keep all their
            ' digits, so "1234" stays "1234".
            txtCodigo.Text = Format(Val(txtCodigo.Text), "000")
            If txtCodigo.Text = "000" Then
                MsgBox("Favor, reingrese codigo.")
                txtCodigo.Text = ""
                txtCodigo.Focus()
            Else
                Mostrar_datos()
            End If
        End If
    End Sub
    ''' <summary>
    ''' When no record exists, the fields keep their current values and the buttons still unlock, so
    ''' an unknown code can be filled in and saved.
    ''' </summary>
    Private Sub Mostrar_datos()
        Try
            _clsBancos.DTO.BANC_CODIGO = txtCodigo.Text
            _clsBancos.Buscar()
            If _clsBancos.Existe Then
                txtAbreviacion.Text = _clsBancos.DTO.BANC_ABREVIACION
                txtDescripcion.Text = _clsBancos.DTO.BANC_DESCRIPCION
                ' Grabar stores vigencia as 1 or 0, and this turns it back into the checkbox
                ' state.
                chkVigente.Checked = CType(_clsBancos.DTO.BANC_VIGENCIA, Boolean)
            End If
            ' The code stays locked while editing and is re-enabled only by limpiar.
            txtCodigo.Enabled = False
            Grabar.Enabled = True
            Eliminar.Enabled = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub
    Private Sub Cancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancelar.Click
        limpiar()
        txtCodigo.Focus()
    End Sub
    Private Sub Eliminar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Eliminar.Click
        If MsgBox("¿Seguro que desea eliminar Banco?", MsgBoxStyle.Question + MsgBoxStyle.SystemModal + MsgBoxStyle.YesNo, "Cuidado") = MsgBoxResult.No Then
            Exit Sub
        End If
        Try
            _clsBancos.DTO.BANC_CODIGO = txtCodigo.Text
            _clsBancos.Eliminar()
            limpiar()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub
    Private Sub txtCodigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodigo.KeyPress
        ' Only digits, backspace (Chr 8) and Enter (Chr 13) get through; any other key is blanked
        ' out.
        If InStr(1, "0123456789" & Chr(8) & Chr(13), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub

    Private Sub txtCodigo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCodigo.KeyDown
        If e.KeyCode = Keys.F3 Then
            Dim B As New BBancos
            ' strRetorno is cleared first, so closing the dialog without a choice leaves it empty
            ' rather than holding an earlier result.
            strRetorno = ""
            B.ShowDialog()
            If Trim(strRetorno) <> "" Then
                ' The code is the second pipe-separated field. Setting Text here does not raise
                ' Validating, which is why Mostrar_datos is called directly.
                txtCodigo.Text = strRetorno.Split("|")(1)
                Mostrar_datos()
            End If
        End If
    End Sub

    Private Sub Buscar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Buscar.Click
        ' This repeats the F3 lookup path from txtCodigo_KeyDown.
        Dim B As New BBancos
        strRetorno = ""
        B.ShowDialog()
        If Trim(strRetorno) <> "" Then
            txtCodigo.Text = strRetorno.Split("|")(1)
            Mostrar_datos()
        End If
    End Sub

    Private Sub Grabar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grabar.Click
        Try
            _clsBancos.DTO.BANC_CODIGO = txtCodigo.Text
            _clsBancos.DTO.BANC_DESCRIPCION = txtDescripcion.Text
            _clsBancos.DTO.BANC_ABREVIACION = txtAbreviacion.Text
            ' IIf returns an Object of 1 or 0 for the DTO's vigencia.
            _clsBancos.DTO.BANC_VIGENCIA = IIf(chkVigente.Checked, 1, 0)
            _clsBancos.Grabar()
            limpiar()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    Private Sub Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Imprimir.Click
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim Inf As New InfBancos
            Call Cargar_Informes(Inf)
            Dim frm As New VisorReporte
            frm.crvReportes.ReportSource = Inf
            frm.Text = "Reporte de Bancos"
            ' The viewer opens non-modally as a child of this form's MDI parent.
            frm.MdiParent = ParentForm
            frm.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Imprimir", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' The cursor reset sits after the Try, so it also runs when building the report fails.
        Me.Cursor = Cursors.Default
    End Sub
End Class
