' A Windows form for keeping country records, each with a code, a description and a numeric
' customs code. A code typed in the code box, or picked from BPais through F2 or the Buscar
' button, goes to Buscar_Datos. Buscar_Datos fills the other fields from the shared _clsPais
' object and locks the code box. Grabar, Eliminar and Cancelar each end in Limpiar_Campos, which
' puts the form back in its entry state. Every call to _clsPais reports failure through msgError,
' and an empty msgError counts as success.
Imports clsAdmin
Public Class MantPais
    Dim _clsOpcPerfil As New OpcPerfil
    ''' <summary>
    ''' One instance serves every handler, so the IDPais set by a lookup stays in place for the
    ''' later Grabar or Eliminar calls.
    ''' </summary>
    Dim _clsPais As New Paises

    Private Sub MantPais_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            ' ProcessTabKey gets Not e.Shift, so Enter moves focus forward and Shift+Enter moves
            ' it back.
            Me.ProcessTabKey(Not e.Shift)
        End If
    End Sub

    Private Sub Pais_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The connection string is set here, before any lookup, save or delete can reach _clsPais.
        _clsPais.strConexion = str_Conexion
        Call ConfiguraFRM(Me, False, False)
        Call ConfiguraBotonera(Me.Botonera)
        Call Limpiar_Campos()

    End Sub

    Private Sub Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancelar.Click
        Call Limpiar_Campos()
    End Sub

    ''' <summary>
    ''' Grabar and Eliminar stay disabled here until a lookup succeeds, which forces a search before
    ''' either one can run.
    ''' </summary>
    Sub Limpiar_Campos()

        txtCodigo.Text = ""
        txtDescripcion.Text = ""
        txtCodAduana.Text = ""
        txtCodigo.Enabled = True
        txtCodigo.Focus()
        Grabar.Enabled = False
        Eliminar.Enabled = False
        Buscar.Enabled = True
        Imprimir.Enabled = True
    End Sub

    Private Sub txtCodigo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCodigo.KeyDown
        If e.KeyCode = Keys.F2 Then
            ' It is blanked first so that closing BPais without a choice leaves it empty and skips
            ' the lookup.
            strRetorno = ""
            BPais.ShowDialog()
            If Trim(strRetorno) <> "" Then
                txtCodigo.Text = strRetorno
                Call Buscar_Datos()
            End If
        End If
    End Sub

    Private Sub txtCodigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCodigo.Validating
        ' An empty code may be left. A failed lookup cancels validation, so focus stays in the
        ' code box.
        If txtCodigo.Text <> "" Then
            If Not Buscar_Datos() Then
                e.Cancel = True
            End If
        End If
    End Sub

    Function Buscar_Datos() As Boolean

        ' Rows from the previous lookup are cleared so they cannot mix with this result.
        _clsPais.dsDataset.Clear()
        _clsPais.IDPais = txtCodigo.Text
        _clsPais.Buscar()
        If _clsPais.msgError = "" Then
            txtDescripcion.Text = _clsPais.Descripcion
            txtCodAduana.Text = _clsPais.CodigoAduna
            Cancelar.Enabled = True
            ' Grabar is enabled even for a code that does not exist yet, so new countries can be
            ' entered. Eliminar needs Existe.
            Grabar.Enabled = True
            txtCodigo.Enabled = False
            If _clsPais.Existe Then
                Eliminar.Enabled = True
            Else
                Eliminar.Enabled = False
            End If
            Buscar.Enabled = False
            Imprimir.Enabled = True
            Return True
        Else
            MsgBox(_clsPais.msgError)
            Return False
        End If
    End Function

    Private Sub Grabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grabar.Click

        _clsPais.IDPais = txtCodigo.Text
        _clsPais.Descripcion = txtDescripcion.Text
        ' Val reads leading digits, so "12a" gives 12 and an empty box gives 0.
        _clsPais.CodigoAduna = Val(txtCodAduana.Text)
        _clsPais.Grabar()

        If _clsPais.msgError = "" Then
            Call Limpiar_Campos()
        Else
            MsgBox(_clsPais.msgError)
        End If
    End Sub

    Private Sub Eliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Eliminar.Click
        If MsgBox("¿Seguro que desea eliminar este País?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal, "Cuidado") = MsgBoxResult.No Then Exit Sub

        _clsPais.IDPais = txtCodigo.Text
        _clsPais.Eliminar()
        If _clsPais.msgError = "" Then
            Call Limpiar_Campos()
        Else
            MsgBox(_clsPais.msgError)
        End If
    End Sub

    Private Sub Buscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Buscar.Click
        strRetorno = ""
        BPais.ShowDialog()
        If Trim(strRetorno) <> "" Then
            txtCodigo.Text = strRetorno
            Call Buscar_Datos()
        End If
    End Sub

    Private Sub Imprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Imprimir.Click
        Me.Cursor = Cursors.WaitCursor
        Try

            Dim rConDef As New infPais

            Call Cargar_Informes(rConDef)

            Dim vi As New VisorReporte
            vi.crvReportes.ReportSource = rConDef
            vi.Text = "Reporte de Paises"
            vi.MdiParent = Me.ParentForm
            vi.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Imprimir", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' This runs after the Try block, so the cursor is restored even when a report error was
        ' caught.
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub txtCodAduana_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodAduana.KeyPress
        ' Only digits, backspace (8) and Enter (13) pass. Any other key is replaced with Chr(0),
        ' which discards the keystroke.
        If InStr(1, "0123456789" & Chr(8) & Chr(13), e.KeyChar) = 0 Then
            e.KeyChar = Chr(0)
        End If
    End Sub
End Class
