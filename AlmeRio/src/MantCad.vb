' A Windows form for looking up, creating, editing, deleting and printing direct charge and credit
' (CAD) records, all through one shared clsLeche.Cad object and its DTO. A code is typed in or
' picked from the BCad dialog, and Mostrar_datos copies the stored record into the controls and
' locks the code. Grabar_Click checks the controls and copies them back into the DTO before
' saving, and Eliminar_Click deletes by code; both end with limpiar, which returns the form to
' code entry. The checkbox handlers keep Cargo/Abono and the five calculation modes mutually
' exclusive, and switch between the value and percentage fields.
Imports System.data
Imports clsLeche.clsLeche

Public Class MantCad

    ''' <summary>
    ''' The single data object for the form's lifetime; every operation first sets DTO.MCAD_CODIGO
    ''' and then calls Buscar, Eliminar or Grabar, so DTO fields not reassigned keep values from the
    ''' previous call.
    ''' </summary>
    Dim _clsCad As New clsLeche.Cad

    Private Sub MantCad_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Cargar_Variables()
        ConfiguraFRM(Me, False, False, False, False)
        ConfiguraBotonera(Botonera)
        ' The connection string is assigned before limpiar and before any event can reach Buscar,
        ' Grabar or Eliminar.
        _clsCad.strConexion = str_Conexion
        limpiar()
    End Sub

    ''' <summary>
    ''' Resets the form to code-entry state: Grabar and Eliminar stay off until a code has been
    ''' looked up.
    ''' </summary>
    Private Sub limpiar()
        txtCodigo.Text = ""
        txtDescripcion.Text = ""
        txtAbreviacion.Text = ""
        txtValor.Text = ""
        txtPorcentaje.Text = ""
        chkCargo.Checked = False
        ' Setting these to True raises their CheckedChanged handlers, which clear chkCargo and the
        ' other calculation boxes and put "0" in both amount fields; if a box was already checked,
        ' no event fires and the fields stay empty.
        chkAbono.Checked = True
        chkValorFijo.Checked = True
        chkLitrosProd.Checked = False
        chkMontoNetoProd.Checked = False
        chkMontoTotProd.Checked = False
        chkOtrosMontos.Checked = False

        txtCodigo.Focus()

        txtCodigo.Enabled = True
        ' This is set explicitly because chkValorFijo's handler only runs when the box actually
        ' changes.
        txtPorcentaje.Enabled = False
        chkAbono.Enabled = True
        chkCargo.Enabled = True

        Grabar.Enabled = False
        Eliminar.Enabled = False
        Buscar.Enabled = True
        Imprimir.Enabled = True
    End Sub

    ''' <summary>
    ''' Leaving the code box with any text loads that record; an empty box is skipped so the user
    ''' can move on.
    ''' </summary>
    Private Sub txtCodigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCodigo.Validating
        If txtCodigo.Text <> "" Then
            Mostrar_datos()
        End If
    End Sub

    ''' <summary>
    ''' Loads the record for the typed code into the controls; on any exception the message is shown
    ''' and the code box stays editable.
    ''' </summary>
    Private Sub Mostrar_datos()
        Try
            _clsCad.DTO.MCAD_CODIGO = CDec(txtCodigo.Text)
            _clsCad.Buscar()

            If _clsCad.Existe = True Then
                txtAbreviacion.Text = _clsCad.DTO.MCAD_ABREVIACION
                txtDescripcion.Text = _clsCad.DTO.MCAD_DESCRIPCION

                ' Type 1 checks Cargo; any other nonzero type (e.g. 2) converts to True and checks
                ' Abono, whose handler clears Cargo.
                If _clsCad.DTO.MCAD_TIPO = 1 Then
                    chkCargo.Checked = Convert.ToBoolean(_clsCad.DTO.MCAD_TIPO)
                Else
                    chkAbono.Checked = Convert.ToBoolean(_clsCad.DTO.MCAD_TIPO)
                End If

                ' The numeric indicator is compared with a string literal through implicit
                ' conversion; e.g. indicator 3 matches only the third test, and
                ' Convert.ToBoolean(3) is True, so chkMontoNetoProd is checked and its handler
                ' clears the other modes.
                If Convert.ToDouble(_clsCad.DTO.MCAD_IND_TIPO_CALCULO) = "1" Then
                    chkValorFijo.Checked = Convert.ToBoolean(_clsCad.DTO.MCAD_IND_TIPO_CALCULO)
                End If
                If Convert.ToDouble(_clsCad.DTO.MCAD_IND_TIPO_CALCULO) = "2" Then
                    chkLitrosProd.Checked = Convert.ToBoolean(_clsCad.DTO.MCAD_IND_TIPO_CALCULO)
                End If
                If Convert.ToDouble(_clsCad.DTO.MCAD_IND_TIPO_CALCULO) = "3" Then
                    chkMontoNetoProd.Checked = Convert.ToBoolean(_clsCad.DTO.MCAD_IND_TIPO_CALCULO)
                End If
                If Convert.ToDouble(_clsCad.DTO.MCAD_IND_TIPO_CALCULO) = "4" Then
                    chkMontoTotProd.Checked = Convert.ToBoolean(_clsCad.DTO.MCAD_IND_TIPO_CALCULO)
                End If
                If Convert.ToDouble(_clsCad.DTO.MCAD_IND_TIPO_CALCULO) = "5" Then
                    chkOtrosMontos.Checked = Convert.ToBoolean(_clsCad.DTO.MCAD_IND_TIPO_CALCULO)
                End If

                ' This must come after the mode checkboxes, because their handlers reset both
                ' fields to "0". With the "#" masks, a value of 0 shows as empty and 0.5 shows as
                ' ".5".
                txtValor.Text = Format(_clsCad.DTO.MCAD_VALOR, "#####")
                txtPorcentaje.Text = Format(_clsCad.DTO.MCAD_PORCENTAJE, "##.##")

                chkAbono.Enabled = True
                chkCargo.Enabled = True
            End If

            ' This runs whether or not the record exists, so an unknown code leaves the form ready
            ' to enter a record under that code.
            txtCodigo.Enabled = False
            Grabar.Enabled = True
            Eliminar.Enabled = True

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    Private Sub Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancelar.Click
        limpiar()
        txtCodigo.Focus()
    End Sub

    ''' <summary>
    ''' Deletes by the code currently locked in txtCodigo, after confirmation, and then resets the
    ''' form.
    ''' </summary>
    Private Sub Eliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Eliminar.Click
        If MsgBox("¿Seguro que desea eliminar CAD?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal, "Cuidado") = MsgBoxResult.No Then
            Exit Sub
        End If

        Try
            _clsCad.DTO.MCAD_CODIGO = CDec(txtCodigo.Text)
            _clsCad.Eliminar()
            limpiar()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    Private Sub txtCodigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodigo.KeyPress
        ' InStr returns 0 for any character outside digits, backspace (8) and Enter (13);
        ' replacing it with Chr(0) discards the keystroke.
        If InStr(1, "0123456789" & Chr(8) & Chr(13), e.KeyChar) = 0 Then
            e.KeyChar = Chr(0)
        End If
    End Sub

    Private Sub txtValor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtValor.KeyPress
        If InStr(1, "0123456789" & Chr(8) & Chr(13), e.KeyChar) = 0 Then
            e.KeyChar = Chr(0)
        End If
    End Sub

    Private Sub txtCodigo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCodigo.KeyDown
        If e.KeyCode = Keys.F3 Then
            Dim f As New BCad

            ' strRetorno is shared with the BCad dialog; clearing it first means a dialog closed
            ' without a choice leaves it empty and nothing is loaded.
            strRetorno = ""
            f.ShowDialog()

            If Trim(strRetorno) <> "" Then
                ' The dialog's result is pipe-separated, and its second field is taken as the
                ' code, so it must contain at least one "|".
                txtCodigo.Text = strRetorno.Split("|")(1)
                Mostrar_datos()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same lookup as F3 in the code box, but from the toolbar button.
    ''' </summary>
    Private Sub Buscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Buscar.Click
        Dim f As New BCad

        strRetorno = ""
        f.ShowDialog()

        If Trim(strRetorno) <> "" Then
            txtCodigo.Text = strRetorno.Split("|")(1)
            Mostrar_datos()
        End If
    End Sub

    Private Sub Grabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grabar.Click
        'CARGOS ABONOS DIRECTOS
        Try
            _clsCad.DTO.MCAD_CODIGO = CDec(txtCodigo.Text)
            _clsCad.DTO.MCAD_DESCRIPCION = txtDescripcion.Text
            _clsCad.DTO.MCAD_ABREVIACION = txtAbreviacion.Text
            ' An empty field is stored as 0 rather than failing conversion.
            _clsCad.DTO.MCAD_VALOR = CDec(IIf(txtValor.Text = "", 0, txtValor.Text))
            _clsCad.DTO.MCAD_PORCENTAJE = CDec(IIf(txtPorcentaje.Text = "", 0, txtPorcentaje.Text))
            ' Both the creating and the last-modifying user are set to the current user; whether
            ' each is used is up to Cad.Grabar.
            _clsCad.DTO.USER_CUENTA_INGRESO = grl_IdUsuario
            _clsCad.DTO.USER_CUENTA_ULTMOD = grl_IdUsuario

            ' Cargo maps to type 1 and Abono to 2. Since unchecking either box does not check the
            ' other, both can be off, and the save is refused.
            If chkCargo.Checked = True Then
                _clsCad.DTO.MCAD_TIPO = 1
            ElseIf chkAbono.Checked = True Then
                _clsCad.DTO.MCAD_TIPO = 2
            Else
                Throw New Exception("Debe Seleccionar el tipo de CAD.")
            End If

            ' The first checked mode in this order sets the indicator (1 to 5). Fixed value
            ' requires a nonzero txtValor, and every other mode requires a nonzero percentage; any
            ' thrown message stops the save before Grabar.
            If chkValorFijo.Checked = True Then
                _clsCad.DTO.MCAD_IND_TIPO_CALCULO = 1
                If txtValor.Text = "" OrElse CDbl(txtValor.Text) = 0 Then
                    Throw New Exception("Debe ingresar valor.")
                End If
            ElseIf chkLitrosProd.Checked = True Then
                _clsCad.DTO.MCAD_IND_TIPO_CALCULO = 2
                If CDbl(txtPorcentaje.Text) = 0 Or txtPorcentaje.Text = "" Then
                    Throw New Exception("Debe ingresar Porcentaje.")
                End If
            ElseIf chkMontoNetoProd.Checked = True Then
                _clsCad.DTO.MCAD_IND_TIPO_CALCULO = 3
                If CDbl(txtPorcentaje.Text) = 0 Or txtPorcentaje.Text = "" Then
                    Throw New Exception("Debe ingresar Porcentaje.")
                End If
            ElseIf chkMontoTotProd.Checked = True Then
                _clsCad.DTO.MCAD_IND_TIPO_CALCULO = 4
                If CDbl(txtPorcentaje.Text) = 0 Or txtPorcentaje.Text = "" Then
                    Throw New Exception("Debe ingresar Porcentaje.")
                End If
            ElseIf chkOtrosMontos.Checked = True Then
                _clsCad.DTO.MCAD_IND_TIPO_CALCULO = 5
                If CDbl(txtPorcentaje.Text) = 0 Or txtPorcentaje.Text = "" Then
                    Throw New Exception("Debe ingresar Porcentaje.")
                End If
            Else
                Throw New Exception("Debe indicar el indicador de calculo.")
            End If

            ' limpiar runs only after a successful save, so a failed save keeps the user's input
            ' on screen.
            _clsCad.Grabar()
            limpiar()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    Private Sub Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Imprimir.Click
        ' The cursor reset follows the Try block, so it also runs after a report error.
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim clsRptCad As New InfCad
            Call Cargar_Informes(clsRptCad)
            Dim clsVisor As New VisorReporte
            clsVisor.crvReportes.ReportSource = clsRptCad
            clsVisor.Text = "Reporte Cargos y Abonos Directos"
            ' The viewer opens as an MDI child of this form's parent and is not modal.
            clsVisor.MdiParent = Me.ParentForm
            clsVisor.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Imprimir", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Cargo and Abono act like radio buttons, but only when a box is checked.
    ''' </summary>
    Private Sub chkCargo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCargo.CheckedChanged
        If chkCargo.Checked = True Then
            chkAbono.Checked = False
        End If
    End Sub

    Private Sub chkAbono_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAbono.CheckedChanged
        If chkAbono.Checked = True Then
            chkCargo.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Each mode handler clears the other four modes and resets both amounts to "0", so switching
    ''' mode discards any amount already typed.
    ''' </summary>
    Private Sub chkValorFijo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkValorFijo.CheckedChanged
        If chkValorFijo.Checked = True Then
            chkLitrosProd.Checked = False
            chkMontoNetoProd.Checked = False
            chkMontoTotProd.Checked = False
            chkOtrosMontos.Checked = False
            txtPorcentaje.Enabled = False
            txtPorcentaje.Text = 0
            txtValor.Enabled = True
            txtValor.Text = 0
        End If
    End Sub

    Private Sub chkLitrosProd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLitrosProd.CheckedChanged
        If chkLitrosProd.Checked = True Then
            chkValorFijo.Checked = False
            chkMontoNetoProd.Checked = False
            chkMontoTotProd.Checked = False
            chkOtrosMontos.Checked = False
            txtPorcentaje.Enabled = True
            txtPorcentaje.Text = 0
            txtValor.Enabled = False
            txtValor.Text = 0
        End If
    End Sub

    Private Sub chkMontoNetoProd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMontoNetoProd.CheckedChanged
        If chkMontoNetoProd.Checked = True Then
            chkValorFijo.Checked = False
            chkLitrosProd.Checked = False
            chkMontoTotProd.Checked = False
            chkOtrosMontos.Checked = False
            txtPorcentaje.Enabled = True
            txtPorcentaje.Text = 0
            txtValor.Enabled = False
            txtValor.Text = 0
        End If
    End Sub

    Private Sub chkMontoTotProd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMontoTotProd.CheckedChanged
        If chkMontoTotProd.Checked = True Then
            chkValorFijo.Checked = False
            chkLitrosProd.Checked = False
            chkMontoNetoProd.Checked = False
            chkOtrosMontos.Checked = False
            txtPorcentaje.Enabled = True
            txtPorcentaje.Text = 0
            txtValor.Enabled = False
            txtValor.Text = 0
        End If
    End Sub

    Private Sub chkOtrosMontos_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOtrosMontos.CheckedChanged
        If chkOtrosMontos.Checked = True Then
            chkValorFijo.Checked = False
            chkLitrosProd.Checked = False
            chkMontoNetoProd.Checked = False
            chkMontoTotProd.Checked = False
            txtPorcentaje.Enabled = True
            txtPorcentaje.Text = 0
            ' Unlike the other percentage modes, this one leaves txtValor editable too, though
            ' Grabar_Click only checks the percentage for it.
            txtValor.Enabled = True
            txtValor.Text = 0
        End If
    End Sub

    Private Sub txtPorcentaje_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPorcentaje.KeyPress
        ' The comma is the only decimal separator accepted here, and it is converted by CDec and
        ' CDbl according to the current culture.
        If InStr(1, "0123456789," & Chr(8) & Chr(13), e.KeyChar) = 0 Then
            e.KeyChar = Chr(0)
        End If
    End Sub

    Private Sub txtPorsentaje_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtPorcentaje.Validating

        ' This compares text, not numbers: "" and "0" are rejected and cleared, while "12" passes.
        ' A disabled percentage box never receives focus, so this check does not run.
        If txtPorcentaje.Text <= "0" Then
            MsgBox("Porcentaje debe ser mayor a 0.")
            txtPorcentaje.Text = ""
            txtPorcentaje.Focus()
        End If

    End Sub

    ''' <summary>
    ''' This handler does nothing; percentage checks happen in txtPorsentaje_Validating and
    ''' Grabar_Click.
    ''' </summary>
    Private Sub txtPorcentaje_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPorcentaje.TextChanged

    End Sub

    Private Sub Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint

    End Sub
End Class
