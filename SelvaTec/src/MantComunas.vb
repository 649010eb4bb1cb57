' Maintains comuna records, each keyed by region, province and numeric code. The user picks a
' region, which refills the province list, then types a code or picks one from the BComuna search
' dialog; a lookup fills the description, CONARA and treasury fields and locks the key controls.
' Save and delete then act on that locked key. The three business objects share the connection
' string set on load. The search dialog hands its choice back through the shared strRetorno value.
Imports clsAdmin
Imports CrystalDecisions.CrystalReports.Engine
Public Class MantComunas
    ''' <summary>
    ''' The connection string is assigned to these objects in Load, and no query through them may
    ''' run before that.
    ''' </summary>
    Dim _clsRegiones As New clsAdmin.Regiones
    Dim _clsProvincia As New clsAdmin.Provincias
    Dim _clsComunas As New clsAdmin.Comunas

#Region "Eventos Control Formulario"
    Private Sub MantComunas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Enter moves focus to the next control, or to the previous one when Shift is held, and
        ' marking it handled keeps the key from reaching the focused control.
        If (e.KeyCode = Keys.Enter) Then
            e.Handled = True
            Me.ProcessTabKey(Not e.Shift)
        End If
    End Sub

    Private Sub MantComunas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Configura Controles del Formuario Activo
        ConfiguraFRM(Me, False, False)
        'Configura Botones de la Botonera
        ConfiguraBotonera(Botonera)

        'Estable la conexion de los clases con la Capa de Negocio
        _clsRegiones.strConexion = str_Conexion
        _clsProvincia.strConexion = str_Conexion
        _clsComunas.strConexion = str_Conexion

        'Llena Combo de Regiones

        _clsRegiones.Llenar_cboRegionWinForms(cboRegion)
        'Inicializa todos los objetos

        Limpiar_Campos()
        ' Focus goes to the region last, overriding the focus that Limpiar_Campos gives the code
        ' box.
        cboRegion.Focus()
    End Sub
    ''' <summary>
    ''' Returns the form to search mode, with save and delete disabled until a lookup succeeds.
    ''' </summary>
    Public Sub Limpiar_Campos()
        txtCodigo.Text = ""
        txtDescripcion.Text = ""
        txtCONARA.Text = ""
        txtTesoreria.Text = ""
        txtCodigo.Enabled = True
        txtCodigo.Focus()
        cboRegion.Enabled = True
        cboProvincia.Enabled = True
        Grabar.Enabled = False
        Eliminar.Enabled = False
        Buscar.Enabled = True
        Imprimir.Enabled = True
    End Sub

#End Region

#Region "Controles de Mantenimiento"
    Private Sub txtCodigo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCodigo.KeyDown
        If (e.KeyCode = Keys.F2) Then
            ' strRetorno is cleared first so an empty value afterwards means the dialog returned
            ' no choice.
            strRetorno = ""
            BComuna.ShowDialog()
            If Trim(strRetorno) <> "" Then
                ' A return of "13|131|5" selects region 13, then province 131, then code 5. The
                ' region must be set first, because its change handler refills the province combo.
                Posicionar_ComboBox(cboRegion, strRetorno.Split("|")(0))
                Posicionar_ComboBox(cboProvincia, strRetorno.Split("|")(1))
                txtCodigo.Text = strRetorno.Split("|")(2)
                Buscar_Datos()
            End If
        End If
    End Sub

    Private Sub txtCodigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodigo.KeyPress
        ' Only digits, backspace (Chr 8) and Enter (Chr 13) pass, and any other key is replaced by
        ' Chr(0).
        If InStr(1, "0123456789" & Chr(8) & Chr(13), e.KeyChar) = 0 Then e.KeyChar = Chr(0)
    End Sub

    Private Sub txtCodigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCodigo.Validating
        If txtCodigo.Text = "" Then Exit Sub
        ' Leaving a non-empty code box runs the lookup automatically.
        If IsNumeric(txtCodigo.Text) Then Buscar_Datos()

    End Sub

    Public Sub Buscar_Datos()
        If cboRegion.SelectedIndex = -1 Then
            MsgBox("Debe seleccionar una Región.", MsgBoxStyle.Information, "Advertencia")
            cboRegion.Focus()
            Exit Sub
        End If
        If cboProvincia.SelectedIndex = -1 Then
            MsgBox("Debe seleccionar una Provincia.", MsgBoxStyle.Information, "Advertencia")
            cboProvincia.Focus()
            Exit Sub
        End If

        ' Clearing the dataset keeps rows from an earlier lookup out of this one.
        _clsComunas.dsDataSet.Clear()
        _clsComunas.IDRegion = IIf(cboRegion.SelectedIndex = -1, 0, Rescata_Codigo_Combo(cboRegion))
        _clsComunas.IDProvincia = IIf(cboProvincia.SelectedIndex = -1, 0, Rescata_Codigo_Combo(cboProvincia))
        _clsComunas.IDComuna = Val(txtCodigo.Text)
        _clsComunas.Buscar()
        ' An empty msgError is the business object's signal of success.
        If _clsComunas.msgError = "" Then
            txtDescripcion.Text = _clsComunas.Descripcion
            txtCONARA.Text = _clsComunas.CONARA
            txtTesoreria.Text = _clsComunas.Tesoreria

            Cancelar.Enabled = True
            Grabar.Enabled = True
            ' The key controls are locked so Grabar and Eliminar act on the same key that was
            ' looked up.
            txtCodigo.Enabled = False
            cboRegion.Enabled = False
            cboProvincia.Enabled = False

            ' Delete is offered only for an existing record, while save stays enabled so a new
            ' code can be created.
            If _clsComunas.Existe Then Eliminar.Enabled = True _
                    Else Eliminar.Enabled = False
            Buscar.Enabled = False
            Imprimir.Enabled = True
        Else
            MsgBox(_clsComunas.msgError)
        End If
    End Sub

    ''' <summary>
    ''' Sends the locked key and edited fields to the business object and resets the form only when
    ''' the save reports no error.
    ''' </summary>
    Private Sub Grabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grabar.Click
        _clsComunas.IDRegion = IIf(cboRegion.SelectedIndex = -1, 0, Rescata_Codigo_Combo(cboRegion))
        _clsComunas.IDProvincia = IIf(cboProvincia.SelectedIndex = -1, 0, Rescata_Codigo_Combo(cboProvincia))
        _clsComunas.IDComuna = Val(txtCodigo.Text)
        _clsComunas.Descripcion = txtDescripcion.Text
        _clsComunas.CONARA = txtCONARA.Text
        _clsComunas.Tesoreria = txtTesoreria.Text
        _clsComunas.Grabar()
        If _clsComunas.msgError = "" Then
            Limpiar_Campos()
        Else
            MsgBox(_clsComunas.msgError)
        End If
    End Sub

    Private Sub Eliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Eliminar.Click
        ' Answering No leaves the record untouched.
        If MsgBox("¿Seguro que desea eliminar esta Provincia?", _
                 MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.SystemModal, "Cuidado") = MsgBoxResult.No Then
            Exit Sub
        End If
        _clsComunas.IDRegion = IIf(cboRegion.SelectedIndex = -1, 0, Rescata_Codigo_Combo(cboRegion))
        _clsComunas.IDProvincia = IIf(cboProvincia.SelectedIndex = -1, 0, Rescata_Codigo_Combo(cboProvincia))
        _clsComunas.IDComuna = Val(txtCodigo.Text)
        _clsComunas.Eliminar()
        If _clsComunas.msgError = "" Then
            Limpiar_Campos()
        Else
            MsgBox(_clsComunas.msgError)
        End If
    End Sub

    Private Sub Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancelar.Click
        Limpiar_Campos()
    End Sub

    Private Sub cboRegion_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboRegion.SelectedIndexChanged
        ' Each region change reloads the provinces for that region, passing 0 when no region is
        ' selected.
        _clsProvincia.Llenar_cboProvinciaWinForms(cboProvincia, IIf(cboRegion.SelectedIndex = -1, 0, Rescata_Codigo_Combo(cboRegion)))
    End Sub

    Private Sub Buscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Buscar.Click
        strRetorno = ""
        BComuna.ShowDialog()
        If Trim(strRetorno) <> "" Then
            Posicionar_ComboBox(cboRegion, strRetorno.Split("|")(0))
            Posicionar_ComboBox(cboProvincia, strRetorno.Split("|")(1))
            txtCodigo.Text = strRetorno.Split("|")(2)
            Buscar_Datos()
        End If
    End Sub

    Private Sub Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Imprimir.Click
        ' The wait cursor is restored after the Try block whether or not the report opened.
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim rptInf As New infComuna
            With rptInf
                ' The report object is passed to Cargar_Informes before it is handed to the
                ' viewer.
                Cargar_Informes(rptInf)
            End With
            Dim vwDeptos As New VisorReporte
            vwDeptos.crvReportes.ReportSource = rptInf
            vwDeptos.Text = "Reporte de Comunas"
            ' The viewer opens as a child of this form's MDI parent, so it is not modal.
            vwDeptos.MdiParent = ParentForm
            vwDeptos.Show()
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "Imprimir", _
                            System.Windows.Forms.MessageBoxButtons.OK, _
                            System.Windows.Forms.MessageBoxIcon.Error)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub txtTesoreria_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTesoreria.KeyPress
        ' The same digits-only filter as the code box is applied here.
        If InStr(1, "0123456789" & Chr(8) & Chr(13), e.KeyChar) = 0 Then e.KeyChar = Chr(0)
    End Sub

    Private Sub txtCONARA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCONARA.KeyPress
        ' The same digits-only filter applies to CONARA.
        If InStr(1, "0123456789" & Chr(8) & Chr(13), e.KeyChar) = 0 Then e.KeyChar = Chr(0)
    End Sub
#End Region

End Class
