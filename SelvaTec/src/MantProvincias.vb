''' <summary>
''' Maintains province records identified by a region plus a numeric province code. On load it gives
''' the region and province business objects the shared connection string, fills the region combo
''' and resets the form to its search state. A province is found either by typing a code, which is
''' looked up when the field is left, or through the BProvincia dialog, which hands back
''' "region|code" in modGeneral.strRetorno. Buscar_Datos then loads the record and locks the key
''' fields. Grabar and Eliminar copy the fields into the shared _clsProvincia object, and on an
''' empty msgError the form returns to the search state.
''' </summary>
Public Class MantProvincias

    Private _clsProvincia As New clsAdmin.Provincias
    Private _clspais As New clsAdmin.Paises
    Private _ClsRegiones As New clsAdmin.Regiones

    ''' <summary>
    ''' Receives the region rows when the combo is filled at load.
    ''' </summary>
    Private dsregion As New DataSet

    Private Sub MantProvincias_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Enter acts like Tab, and Shift+Enter moves backward because ProcessTabKey receives
        ' forward = False.
        If e.KeyCode = Keys.Enter Then
            ' KeyDown or KeyUp events handled
            e.Handled = True

            ' Process the TAB key.
            Me.ProcessTabKey(Not e.Shift)
        End If
    End Sub

    Private Sub MantProvincias_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        modGeneral.ConfiguraFRM(Me, False, False)
        modGeneral.ConfiguraBotonera(Me.Botonera)

        ' The connection string must be set before the combo is filled and before any search, save
        ' or delete.
        _ClsRegiones.strConexion = modGeneral.str_Conexion
        _clsProvincia.strConexion = modGeneral.str_Conexion
        _ClsRegiones.Llenar_cboRegionWForms(Me.cboRegion, Me.dsregion)
        Limpiar_Campos()


    End Sub

    ''' <summary>
    ''' Returns the form to the search state: the key fields are editable, and Grabar and Eliminar
    ''' stay off until a lookup succeeds.
    ''' </summary>
    Public Sub Limpiar_Campos()
        cboRegion.SelectedIndex = -1
        cboRegion.Focus()
        TxtCodigoProvincia.Text = ""
        TxtDescripcion.Text = ""
        TxtCapital.Text = ""
        TxtCodigoProvincia.Enabled = True
        cboRegion.Enabled = True
        cboRegion.Focus()
        Grabar.Enabled = False
        Eliminar.Enabled = False
        Buscar.Enabled = True
        Imprimir.Enabled = True
    End Sub

    Private Sub TxtCodigoProvincia_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCodigoProvincia.KeyDown
        If e.KeyCode = Keys.F2 Then
            ' The value is cleared first, so a cancelled dialog leaves it blank and nothing is
            ' loaded. A result such as "3|12" selects region 3 and code 12.
            modGeneral.strRetorno = ""
            BProvincia.ShowDialog()
            If Trim(modGeneral.strRetorno) <> "" Then
                Posicionar_ComboBox(Me.cboRegion, modGeneral.strRetorno.Split("|"c)(0))
                TxtCodigoProvincia.Text = modGeneral.strRetorno.Split("|"c)(1)
                Buscar_Datos()
            End If
        End If
    End Sub

    Private Sub TxtCodigoProvincia_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigoProvincia.KeyPress
        'Para que solo deje ingresar numeros
        If InStr(1, "0123456789" & Chr(8) & Chr(13), e.KeyChar, CompareMethod.Binary) = 0 Then
            e.KeyChar = Nothing
        End If
    End Sub

    Private Sub TxtCodigoProvincia_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TxtCodigoProvincia.Validating
        If Not TxtCodigoProvincia.Text = "" Then
            ' Pasted text does not pass through KeyPress, so the value is checked again here
            ' before the lookup.
            If IsNumeric(TxtCodigoProvincia.Text) Then
                Buscar_Datos()
            End If
        End If


    End Sub

    Public Sub Buscar_Datos()
        ' The province key includes the region, so no lookup runs without one.
        If cboRegion.SelectedIndex = -1 Then
            MsgBox("Debe seleccionar una Región.", vbInformation, "Advertencia")
            cboRegion.Focus()
            Return
        End If

        _clsProvincia.dsDataSet.Clear()
        _clsProvincia.IDRegion = CInt(IIf(cboRegion.SelectedIndex = -1, 0, cboRegion.SelectedValue))
        ' Val reads only the leading digits, so an empty field gives 0.
        _clsProvincia.IDProvincia = CInt(Val(TxtCodigoProvincia.Text))
        _clsProvincia.Buscar()

        ' An empty msgError means the search ran, even when no record exists. Existe then tells a
        ' new record from an existing one, so the same form creates or updates. The key fields are
        ' locked so that a save uses the key that was searched.
        If _clsProvincia.msgError = "" Then
            TxtDescripcion.Text = _clsProvincia.Descripcion
            TxtCapital.Text = _clsProvincia.Capital
            Cancelar.Enabled = True
            Grabar.Enabled = True
            TxtCodigoProvincia.Enabled = False
            cboRegion.Enabled = False
            If _clsProvincia.Existe Then
                Eliminar.Enabled = True
            Else
                Eliminar.Enabled = False
            End If
            Buscar.Enabled = False
            Imprimir.Enabled = True
        Else
            MsgBox(_clsProvincia.msgError)
        End If
    End Sub

    Private Sub Grabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grabar.Click
        _clsProvincia.IDRegion = CInt(IIf(cboRegion.SelectedIndex = -1, 0, cboRegion.SelectedValue))
        _clsProvincia.IDProvincia = CInt(Val(TxtCodigoProvincia.Text))
        _clsProvincia.Descripcion = TxtDescripcion.Text
        _clsProvincia.Capital = TxtCapital.Text
        _clsProvincia.Grabar()
        If _clsProvincia.msgError = "" Then
            Limpiar_Campos()
        Else
            MsgBox(_clsProvincia.msgError)
        End If
    End Sub

    Private Sub Eliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Eliminar.Click
        ' Answering No leaves before the business object is touched.
        If MsgBox("¿Seguro que desea eliminar esta Provincia?", vbQuestion + vbYesNo + vbSystemModal, "Cuidado") = vbNo Then
            Exit Sub
        End If

        _clsProvincia.IDProvincia = CInt(Val(TxtCodigoProvincia.Text))
        ' Here the region comes from Rescata_Codigo_Combo, not from SelectedValue.
        _clsProvincia.IDRegion = CInt(IIf(cboRegion.SelectedIndex = -1, 0, Rescata_Codigo_Combo(cboRegion)))
        _clsProvincia.Eliminar()
        If _clsProvincia.msgError = "" Then
            Limpiar_Campos()
        Else
            MsgBox(_clsProvincia.msgError)
        End If
    End Sub

    Private Sub Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancelar.Click
        Limpiar_Campos()
    End Sub

    Private Sub Buscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Buscar.Click
        modGeneral.strRetorno = ""
        BProvincia.ShowDialog()
        If Trim(modGeneral.strRetorno) <> "" Then
            Posicionar_ComboBox(Me.cboRegion, modGeneral.strRetorno.Split("|"c)(0))
            TxtCodigoProvincia.Text = modGeneral.strRetorno.Split("|"c)(1)
            Buscar_Datos()
        End If
    End Sub

    Private Sub Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Imprimir.Click
        ' The cursor is reset after the Try block, so it is restored whether the report opens or
        ' fails.
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim rReporte As New infProvincia
            Cargar_Informes(rReporte)

            Dim frm As New VisorReporte
            frm.crvReportes.ReportSource = rReporte
            frm.Text = "Reporte de Provincias"
            ' The viewer opens without blocking, as an MDI child of this form's parent.
            frm.MdiParent = Me.ParentForm
            frm.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Imprimir", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try
        Me.Cursor = Cursors.Default
    End Sub
End Class
