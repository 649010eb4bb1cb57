' Maintains city records, each identified by a country picked in cboPais and a numeric code,
' inside a form whose buttons are enabled or disabled to match each step. After Limpiar_Campos
' leaves the form ready for a search, a city is found by typing a code, by pressing F2 or by using
' Buscar. Buscar_Datos then loads the description and locks the key fields. Grabar_Click and
' Eliminar_Click send the current values through the shared Ciudades object and clear the form
' again when they succeed.
Imports System.Windows.Forms

Imports clsAdmin
Imports clsAdmin.Ciudades
Imports clsAdmin.OpcPerfil
Imports clsAdmin.Paises
Imports Microsoft.VisualBasic



Public Class MantCiudad

    Dim _clsOpcPerfil As New OpcPerfil
    ''' <summary>
    ''' This one Ciudades instance carries the key, description, existence flag and msgError between
    ''' Buscar_Datos, Grabar_Click and Eliminar_Click, and every caller checks msgError after each
    ''' call.
    ''' </summary>
    Dim _clsCiudad As New Ciudades
    Dim _clspais As New Paises

    Private Sub CIUDADBindingNavigatorSaveItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Validate()
        Me.CiudadBindingSource.EndEdit()

    End Sub

    ''' <summary>
    ''' Enter behaves like Tab, and because Not e.Shift is passed as the forward flag, Shift+Enter
    ''' moves focus backward.
    ''' </summary>
    Private Sub MantCiudad_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            Me.ProcessTabKey(Not (e.Shift))
        End If
    End Sub

    Private Sub Ciudad_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Both connection strings are assigned before Llenar_cboPaisWForms fills the country list.
        _clsCiudad.strConexion = str_Conexion
        _clspais.strConexion = str_Conexion

        ConfiguraFRM(Me, False, False)

        ConfiguraBotonera(Botonera)

        _clspais.Llenar_cboPaisWForms(cboPais, False)

        Call Limpiar_Campos()

    End Sub

    Private Sub Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancelar.Click

        Limpiar_Campos()

    End Sub

    ''' <summary>
    ''' The key fields are unlocked, and Grabar and Eliminar stay disabled until a lookup succeeds.
    ''' </summary>
    Sub Limpiar_Campos()

        cboPais.SelectedIndex = -1
        cboPais.Focus()

        TxtCodigo.Text = ""
        TxtDescripcion.Text = ""

        TxtCodigo.Enabled = True
        cboPais.Enabled = True

        Grabar.Enabled = False
        Eliminar.Enabled = False
        Buscar.Enabled = True
        Imprimir.Enabled = True

    End Sub

    Private Sub TxtCodigo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCodigo.KeyDown
        If e.KeyCode = Keys.F2 Then
            ' strRetorno is cleared first, so a blank value after the dialog closes means nothing
            ' was chosen. A value such as "3|15" selects country 3 and sets the code to 15.
            strRetorno = ""
            BCiudad.ShowDialog()
            If Trim(strRetorno) <> "" Then
                Call Posicionar_ComboBox(cboPais, strRetorno.Split("|")(0))
                TxtCodigo.Text = strRetorno.Split("|")(1)
                Buscar_Datos()
            End If
        End If
    End Sub

    Private Sub TxtCodigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TxtCodigo.Validating

        ' A lookup runs only for a numeric code, so a blank or "12a" runs no search.
        If TxtCodigo.Text <> "" Then
            If IsNumeric(TxtCodigo.Text) Then
                Call Buscar_Datos()
            End If
        End If

    End Sub

    Sub Buscar_Datos()

        ' The dataset is cleared so rows from an earlier search do not remain.
        _clsCiudad.dsDataset.Clear()

        If cboPais.SelectedIndex = -1 Then
            MsgBox("Debe seleccionar un País.", MsgBoxStyle.Information, "Advertencia")
            cboPais.Focus()
            Exit Sub
        End If

        _clsCiudad.IDPais = cboPais.SelectedValue.ToString

        _clsCiudad.IDCiudad = Val(TxtCodigo.Text)

        _clsCiudad.Buscar()

        ' On success the country and code are locked so the record's identity cannot change while
        ' editing. A code that does not exist yet can be saved but not deleted.
        If _clsCiudad.msgError = "" Then

            TxtDescripcion.Text = _clsCiudad.Descripcion

            Cancelar.Enabled = True
            Grabar.Enabled = True
            TxtCodigo.Enabled = False
            cboPais.Enabled = False

            If _clsCiudad.Existe = True Then
                Eliminar.Enabled = True
            Else
                Eliminar.Enabled = False
            End If

            Buscar.Enabled = False
            Imprimir.Enabled = True

        Else
            MsgBox(_clsCiudad.msgError)
            Exit Sub
        End If

    End Sub

    Private Sub Grabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grabar.Click

        _clsCiudad.IDCiudad = Val(TxtCodigo.Text)
        _clsCiudad.Descripcion = TxtDescripcion.Text
        ' When no country is selected, 0 is sent as IDPais.
        _clsCiudad.IDPais = IIf(cboPais.SelectedIndex = -1, 0, cboPais.SelectedValue.ToString)

        _clsCiudad.Grabar()

        If _clsCiudad.msgError = "" Then
            Call Limpiar_Campos()
        Else
            MsgBox(_clsCiudad.msgError)
            Exit Sub
        End If


    End Sub

    Private Sub Eliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Eliminar.Click


        ' Answering No leaves the record untouched.
        If MsgBox("¿Seguro que desea eliminar esta Ciudad?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal, "Cuidado") = MsgBoxResult.No Then
            Exit Sub
        End If

        _clsCiudad.IDCiudad = Val(TxtCodigo.Text)

        _clsCiudad.Eliminar()

        If _clsCiudad.msgError = "" Then
            Call Limpiar_Campos()
        Else
            MsgBox(_clsCiudad.msgError)
            Exit Sub
        End If


    End Sub

    ''' <summary>
    ''' This follows the same path as F2 in TxtCodigo.
    ''' </summary>
    Private Sub Buscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Buscar.Click
        strRetorno = ""
        BCiudad.ShowDialog()
        If Trim(strRetorno) <> "" Then
            Call Posicionar_ComboBox(cboPais, strRetorno.Split("|")(0))
            TxtCodigo.Text = strRetorno.Split("|")(1)
            Buscar_Datos()
        End If
    End Sub

    Private Sub Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Imprimir.Click

        Me.Cursor = Cursors.WaitCursor

        Try
            Dim rep As New infCiudad

            ' Cargar_Informes prepares rep before it is handed to the viewer.
            Call Cargar_Informes(rep)
            '------Establecemos el informe que se mostrara en la ventana--------
            Dim visor As New VisorReporte
            visor.crvReportes.ReportSource = rep
            visor.Text = "Reporte de Ciudades"
            ' The viewer opens as an MDI child of this form's parent.
            visor.MdiParent = Me.ParentForm
            visor.Show()

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "Imprimir", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' The cursor is reset after the Try block, so it returns to default even when an error was
        ' shown.
        Me.Cursor = Cursors.Default

    End Sub
End Class
