' Keeps producer records on a Windows Forms screen. A code typed in, or picked in a search dialog,
' loads the record into the text fields, the checked list of plants, a grid of related producers
' and a grid of bank accounts. Grabar packs all of it into a fresh DTO and saves it. The form's
' Productores helper holds that DTO and the datasets filled by Buscar, buscarRut and BuscarCodigo,
' and the other methods read those tables by position. IDProductores ties loading to saving:
' Mostrar_datos sets it, limpiar resets it to 0, and every child row Grabar builds carries it.
Imports CrystalDecisions.CrystalReports.Engine

Public Class Productores
    ''' <summary>
    ''' One helper per table: the producer helper also holds the current DTO and the result datasets
    ''' that the lookups and the save share.
    ''' </summary>
    Dim _clsProductores As New clsLeche.Productores
    Dim _clsPlantas As New clsLeche.Plantas
    Dim _ClsBancos As New clsLeche.Bancos
    Dim _clsTpoCtaBco As New clsLeche.MantTpoCtaBco
    Dim _clsComuna As New clsAdmin.Comunas
    Dim _clsCiudad As New clsAdmin.Ciudades
    ''' <summary>
    ''' Shared RUT helper used by Grabar, txtRut_Validating and the related-producer grid; the
    ''' code-column lookup replaces it with a new instance.
    ''' </summary>
    Dim _rut As New clsValviria.RUT

    ''' <summary>
    ''' Database ID of the loaded producer; 0 means no record is loaded, so a new producer's plant,
    ''' relation and bank rows are sent with PROD_ID 0.
    ''' </summary>
    Dim IDProductores As Integer

    ''' <summary>
    ''' These datasets stay as fields because they back the combos, the plant list and the grid
    ''' combo columns for as long as the form is open.
    ''' </summary>
    Dim dsCboComuna As New DataSet
    Dim dsCboCiudad As New DataSet
    Dim dsBancos As New DataSet
    Dim dstpoCtaBco As New DataSet
    Dim dsPlantas As New DataSet

#Region "Form"

    Private Sub Productores_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Cargar_Variables()
            ConfiguraFRM(Me, False, False, False, False)
            ConfiguraBotonera(Botonera)

            ' Each helper gets the connection string before any of them fills a control.
            _clsProductores.strConexion = str_Conexion
            _clsPlantas.strConexion = str_Conexion
            _clsComuna.strConexion = str_Conexion
            _ClsBancos.strConexion = str_Conexion
            _clsCiudad.strConexion = str_Conexion
            _clsTpoCtaBco.strConexion = str_Conexion

            _clsComuna.Llenar_cboComunaWForms(cboComuna, dsCboComuna, False)

            _clsCiudad.Llenar_cboCiudadWForms(cboCiudad, dsCboCiudad, False)

            _clsPlantas.Llenar_chekedLisBoxPlantas(chkLiboxPlantas, dsPlantas, False)

            ' Columns 1 and 2 of the bank grid get their item lists here, so they must exist in
            ' the designer in that position.
            _clsTpoCtaBco.Llenar_cboDGVTipoCuentaBanco(dgvBancarios.Columns(1), dstpoCtaBco, True)

            _ClsBancos.Llenar_cboDGVBancos(dgvBancarios.Columns(2), dsBancos, True)

            ' Runs last so that the plant list is already filled when limpiar unchecks its items.
            limpiar()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the screen to its "no record" state. It resets IDProductores, unbinds both grids and
    ''' leaves only the code field, Buscar and Imprimir usable until a code is loaded.
    ''' </summary>
    Private Sub limpiar()
        Dim i As Integer
        txtCodigo.Text = ""
        txtRut.Text = ""
        txtRazonSocial.Text = ""
        txtDireccion.Text = ""
        txtFono.Text = ""
        chkVigente.Checked = True
        cboCiudad.SelectedValue = -1
        cboComuna.SelectedValue = -1
        txtMail.Text = ""
        txtMail2.Text = ""
        txtMail3.Text = ""
        txtMail4.Text = ""
        txtFechaMod.Text = ""
        chkLiq.Checked = True
        chkAComision.Checked = True
        ' Only the commission box is re-enabled here; the grids and the plant list disabled for a
        ' 12 code are re-enabled by the next Mostrar_datos call.
        chkAComision.Enabled = True
        chkEntregaDirecta.Checked = True
        For i = 0 To chkLiboxPlantas.Items.Count - 1
            chkLiboxPlantas.SetItemChecked(i, False) 'aca se desactiva los valores checked de la planta en el chektBlox al inicio del form
        Next
        ' The grid is unbound before Rows.Clear, because clearing rows is not allowed while a
        ' DataSource is set.
        dgvBancarios.DataSource = Nothing 'Inicializa el valor de las filas para el gridview de los datos bancarios al inicializarse la pantalla
        dgvBancarios.Rows.Clear()

        dgvProductores.DataSource = Nothing 'Inicializa el valor de las filas para el gridview de los datos Planta Relacionada o Descontar al inicializarse la pantalla
        dgvProductores.Rows.Clear()

        IDProductores = 0

        txtCodigo.Focus()
        txtCodigo.Enabled = True
        Grabar.Enabled = False
        Eliminar.Enabled = False
        Buscar.Enabled = True
        Imprimir.Enabled = True
    End Sub

    ''' <summary>
    ''' Accepts a typed code only when its first two digits are 11 or 12, then loads it. A rejected
    ''' code is cleared and e.Cancel keeps focus in the field. A one-digit code makes Substring
    ''' throw, which ends in the same Catch.
    ''' </summary>
    Private Sub txtCodigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCodigo.Validating
        Try
            If txtCodigo.Text <> "" Then
                If txtCodigo.Text.Substring(0, 2) = "11" Or txtCodigo.Text.Substring(0, 2) = "12" Then
                    Mostrar_datos()
                Else
                    Throw New Exception("Codigo no valido debe comenzar con 11 o 12.")
                End If
            End If
        Catch ex As Exception
            e.Cancel = True
            txtCodigo.Text = ""
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the record for txtCodigo. The Else branches handle a code that is not found: the
    ''' record fields keep their cleared values, but the screen is still unlocked for entry, so
    ''' Grabar can create a new producer with IDProductores still 0.
    ''' </summary>
    Private Sub Mostrar_datos()  'Despliega los datos del reguistro si existe en el txtCodigo
        Try
            Dim rowPlantasRel As DataRow
            Dim j As Integer
            ' A fresh DTO makes sure no child arrays left over from an earlier save or lookup go
            ' along with the search.
            _clsProductores.DTO = New clsLeche.dtoProductores
            _clsProductores.DTO.PROD_CODIGO = txtCodigo.Text
            dgvBancarios.DataSource = Nothing ' unbound while Buscar clears and refills the tables: a bound grid under Mono shows no rows after that
            dgvProductores.DataSource = Nothing
            _clsProductores.Buscar()
            If _clsProductores.Existe = True Then
                IDProductores = Convert.ToInt32(_clsProductores.DTO.PROD_ID) 'Almacena el ID del productor seleccionado
                ' The RUT is shown as number-dash-check digit, the same form Grabar hands back to
                ' the RUT helper.
                txtRut.Text = _clsProductores.DTO.PROD_RUT & "-" & _clsProductores.DTO.PROD_DV
                txtRazonSocial.Text = _clsProductores.DTO.PROD_RAZON_SOCIAL
                txtDireccion.Text = _clsProductores.DTO.PROD_DIRECCION
                txtFono.Text = _clsProductores.DTO.PROD_TELEFONO
                chkVigente.Checked = Convert.ToBoolean(_clsProductores.DTO.PROD_VIGENCIA)
                cboCiudad.SelectedValue = _clsProductores.DTO.PROD_CIUDAD
                cboComuna.SelectedValue = _clsProductores.DTO.PROD_COMUNA
                txtMail.Text = _clsProductores.DTO.PROD_CORREO
                txtMail2.Text = _clsProductores.DTO.PROD_CORREO2
                txtMail3.Text = _clsProductores.DTO.PROD_CORREO3
                txtMail4.Text = _clsProductores.DTO.PROD_CORREO4
                chkLiq.Checked = Convert.ToBoolean(_clsProductores.DTO.PROD_IND_LIQUIDACION)
                chkEntregaDirecta.Checked = Convert.ToBoolean(_clsProductores.DTO.PROD_ENTREGA_DIRECTA)
                chkAComision.Checked = Convert.ToBoolean(_clsProductores.DTO.PROD_APL_COMISION)
                txtFechaMod.Text = _clsProductores.DTO.PROD_FECHA_ULTMOD

                ' Tables(1) holds the plant links. Each link is matched against every list item by
                ' PLAT_ID and its item is checked, so a plant with no list item is silently
                ' skipped.
                For Each rowPlantasRel In _clsProductores.dsDataSet.Tables(1).Rows 'Muestra los datos de las plantas relacionadas
                    For j = 0 To chkLiboxPlantas.Items.Count - 1
                        If rowPlantasRel("PLAT_ID") = chkLiboxPlantas.Items.Item(j)("PLAT_ID") Then
                            chkLiboxPlantas.SetItemChecked(j, True)
                        End If
                    Next
                Next

                'utiliza directamente la propiedad BindingSource de la Grilla
                dgvBancarios.AutoGenerateColumns = False 'mostrar solo las columnas amarradas al objeto del databind
                ' Tables(3) holds the bank accounts and Tables(2) the related producers; the
                ' grids' column names must match these tables' columns.
                dgvBancarios.DataSource = _clsProductores.dsDataSet.Tables(3)
                dgvProductores.AutoGenerateColumns = False
                dgvProductores.DataSource = _clsProductores.dsDataSet.Tables(2)
            End If

            ' Runs whether or not the code was found. A code starting 12 has no plants, relations,
            ' bank accounts, liquidation, direct delivery or commission, so those are cleared and
            ' locked. Any other code unlocks them, except commission, which keeps whatever limpiar
            ' left.
            If txtCodigo.Text.Substring(0, 2) = 12 Then
                dgvProductores.Enabled = False
                dgvBancarios.Enabled = False
                chkLiboxPlantas.Enabled = False
                chkLiq.Checked = False
                chkEntregaDirecta.Checked = False
                chkLiq.Enabled = False
                chkEntregaDirecta.Enabled = False
                chkAComision.Enabled = False
                chkAComision.Checked = False
            Else
                dgvProductores.Enabled = True
                dgvBancarios.Enabled = True
                chkLiboxPlantas.Enabled = True
                chkLiq.Enabled = True
                chkEntregaDirecta.Enabled = True
            End If

            ' Once a code is loaded it can't be changed until Cancelar, Grabar or Eliminar calls
            ' limpiar; this is also the only place that enables Grabar and Eliminar.
            txtCodigo.Enabled = False
            Grabar.Enabled = True
            Eliminar.Enabled = True
            Buscar.Enabled = False
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    Private Sub Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancelar.Click
        limpiar()
        txtCodigo.Focus()
    End Sub

    Private Sub Eliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Eliminar.Click
        ' The delete runs only after a Yes; 7 is the value MsgBox returns for No.
        If MsgBox("¿Seguro que desea eliminar Productor?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.SystemModal, "Cuidado") = 7 Then
            Exit Sub
        End If
        Try
            ' The DTO is the one created by the last Mostrar_datos, which is the only path that
            ' enables this button.
            _clsProductores.DTO.PROD_CODIGO = txtCodigo.Text
            _clsProductores.Eliminar()
            limpiar()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

#End Region

#Region "TextBox"

    Private Sub txtCodigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodigo.KeyPress
        ' InStr returns 0 when the typed character is not a digit, Backspace (Chr 8) or Enter (Chr
        ' 13); any other character is replaced.
        If InStr(1, "0123456789" & Chr(8) & Chr(13), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub

    Private Sub txtFono_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFono.KeyPress
        If InStr(1, "0123456789" & Chr(8) & Chr(13), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Builds a new DTO from the controls plus three child arrays (checked plants, related
    ''' producers, bank accounts) and hands it to the helper's Grabar. Any validation failure throws
    ''' before the save and is shown as a message, with the screen left as it was.
    ''' </summary>
    Private Sub Grabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grabar.Click
        Try
            _clsProductores.DTO = New clsLeche.dtoProductores
            _clsProductores.DTO.PROD_CODIGO = txtCodigo.Text
            ' The RUT helper takes the formatted text, and the number and check digit are read
            ' back from it separately.
            _rut.Rut_Con_Formato = txtRut.Text
            _clsProductores.DTO.PROD_RUT = _rut.RUT
            _clsProductores.DTO.PROD_DV = _rut.DV_Rut
            _clsProductores.DTO.PROD_RAZON_SOCIAL = txtRazonSocial.Text
            _clsProductores.DTO.PROD_DIRECCION = txtDireccion.Text
            _clsProductores.DTO.PROD_TELEFONO = txtFono.Text
            _clsProductores.DTO.PROD_VIGENCIA = IIf(chkVigente.Checked = True, 1, 0)
            _clsProductores.DTO.PROD_CIUDAD = cboCiudad.SelectedValue
            _clsProductores.DTO.PROD_COMUNA = cboComuna.SelectedValue
            _clsProductores.DTO.PROD_CORREO = txtMail.Text
            _clsProductores.DTO.PROD_IND_LIQUIDACION = IIf(chkLiq.Checked = True, 1, 0)
            _clsProductores.DTO.PROD_APL_COMISION = IIf(chkAComision.Checked = True, 1, 0)
            _clsProductores.DTO.PROD_ENTREGA_DIRECTA = IIf(chkEntregaDirecta.Checked = True, 1, 0)
            ' The same user ID goes in as creator and last modifier.
            _clsProductores.DTO.USER_CUENTA_INGRESO = grl_IdUsuario
            _clsProductores.DTO.USER_CUENTA_ULTMOD = grl_IdUsuario
            _clsProductores.DTO.PROD_CORREO2 = txtMail2.Text
            _clsProductores.DTO.PROD_CORREO3 = txtMail3.Text
            _clsProductores.DTO.PROD_CORREO4 = txtMail4.Text

            Dim i, x, cant As Integer


            ' The array is grown one slot at a time below, so it has to start as an empty array,
            ' not Nothing.
            If _clsProductores.DTO.ProdductoresPlantas Is Nothing Then 'cuando el DTO para las plantas no tienes nada se inicializa
                _clsProductores.DTO.ProdductoresPlantas = New clsLeche.dtoProductoresRegPP() {}
            End If

            ' Only checked items are appended. With plants A, B, C and only B and C checked, B
            ' goes to index 0 and C to index 1. PRPL_ID 0 marks each link as sent from the form
            ' rather than loaded.
            For i = 0 To chkLiboxPlantas.Items.Count - 1
                cant = _clsProductores.DTO.ProdductoresPlantas.Length + 1
                If chkLiboxPlantas.GetItemChecked(i) Then
                    x = cant - 1
                    Array.Resize(_clsProductores.DTO.ProdductoresPlantas, cant)
                    _clsProductores.DTO.ProdductoresPlantas(x) = New clsLeche.dtoProductoresRegPP
                    _clsProductores.DTO.ProdductoresPlantas(x).PLAT_ID = chkLiboxPlantas.Items.Item(i)("PLAT_ID")
                    _clsProductores.DTO.ProdductoresPlantas(x).PROD_ID = IDProductores
                    _clsProductores.DTO.ProdductoresPlantas(x).PRPL_ID = 0
                End If
            Next

            If _clsProductores.DTO.ProductoresRelacionados Is Nothing Then 'cuando el DTO para relaccion del Productores no tienes nada se inicializa
                _clsProductores.DTO.ProductoresRelacionados = New clsLeche.dtoProductoresRegP() {}
            End If

            ' The Rows.Count > cant test leaves out the last grid row. With 3 rows: cant is 1,
            ' then 2 (both added), then 3, which fails 3 > 3, so 2 relations are sent. An empty
            ' grid sends none.
            For Each rowProdRel As DataGridViewRow In dgvProductores.Rows
                cant = _clsProductores.DTO.ProductoresRelacionados.Length + 1
                If dgvProductores.Rows.Count > cant Then
                    x = cant - 1
                    Array.Resize(_clsProductores.DTO.ProductoresRelacionados, cant)
                    _clsProductores.DTO.ProductoresRelacionados(x) = New clsLeche.dtoProductoresRegP
                    _clsProductores.DTO.ProductoresRelacionados(x).PROD_ID = IDProductores
                    ' PROD_ID_RELACIONADO and PRPR_ID come from the cells filled by the grid's
                    ' CellEndEdit checks or by the bound Tables(2).
                    _clsProductores.DTO.ProductoresRelacionados(x).PROD_ID_RELACIONADO = rowProdRel.Cells("PROD_ID_RELACIONADO").Value
                    _clsProductores.DTO.ProductoresRelacionados(x).PRPR_ID = rowProdRel.Cells("PRPR_ID").Value
                End If
            Next

            'grabar lista de datos bancarios
            If _clsProductores.DTO.CuentasBancarias Is Nothing Then 'cuando el DTO para las Cuentas Bancarias no tienes nada se inicializa
                _clsProductores.DTO.CuentasBancarias = New clsLeche.dtoProductoresRegC() {}
            End If
            ' Same last-row rule as the relations loop, and a grid of only one row sends nothing.
            ' Each row that is sent must have an account number, a type and a bank; the first
            ' missing value aborts the whole save.
            For Each rowbanc As DataGridViewRow In dgvBancarios.Rows
                cant = _clsProductores.DTO.CuentasBancarias.Length + 1
                If dgvBancarios.Rows.Count > 1 And cant <> dgvBancarios.Rows.Count Then
                    If rowbanc.Cells("CTBA_NRO_CUENTA").Value.ToString = "" Then
                        Throw New Exception("error en Nro cuenta bancaria, debe ingresar valor")
                    End If
                    ' A combo cell with no choice holds Nothing, and one set to an empty entry
                    ' holds "", so both cases give the same message.
                    If rowbanc.Cells("TPCB_ID").Value <> Nothing Then
                        If rowbanc.Cells("TPCB_ID").Value.ToString = "" Then
                            Throw New Exception("error en tipo cuenta bancaria, debe ingresar valor")
                        End If
                    Else
                        Throw New Exception("error en tipo cuenta bancaria, debe ingresar valor")
                    End If
                    If rowbanc.Cells("BANC_ID").Value <> Nothing Then
                        If rowbanc.Cells("BANC_ID").Value.ToString = "" Then 'caso que se coloque el espacio vacio debe dar error
                            Throw New Exception("error en Banco, debe ingresar valor")
                        End If
                    Else
                        Throw New Exception("error en Banco, debe ingresar valor")
                    End If
                    If dgvBancarios.Rows.Count > cant Then
                        x = cant - 1
                        Array.Resize(_clsProductores.DTO.CuentasBancarias, cant)
                        _clsProductores.DTO.CuentasBancarias(x) = New clsLeche.dtoProductoresRegC
                        _clsProductores.DTO.CuentasBancarias(x).TPCB_ID = rowbanc.Cells("TPCB_ID").Value
                        _clsProductores.DTO.CuentasBancarias(x).PROD_ID = IDProductores
                        _clsProductores.DTO.CuentasBancarias(x).BANC_ID = rowbanc.Cells("BANC_ID").Value
                        _clsProductores.DTO.CuentasBancarias(x).CTBA_NRO_CUENTA = rowbanc.Cells("CTBA_NRO_CUENTA").Value.ToString
                        ' An account added in the grid has no CTBA_ID yet (Nothing or ""), so it
                        ' is sent as 0; a loaded account keeps its ID.
                        If Not IsNothing(rowbanc.Cells("CTBA_ID").Value) Then
                            _clsProductores.DTO.CuentasBancarias(x).CTBA_ID = IIf(rowbanc.Cells("CTBA_ID").Value.ToString = "", 0, rowbanc.Cells("CTBA_ID").Value)
                        Else
                            _clsProductores.DTO.CuentasBancarias(x).CTBA_ID = 0
                        End If
                    End If
                End If
            Next

            _clsProductores.Grabar()
            limpiar()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    ''' <summary>
    ''' F3 in the code field opens the same search as the Buscar button. The dialog reports through
    ''' the shared strRetorno as pipe-separated fields, and field 1 is the producer code. For
    ''' example, "x|1105" loads 1105.
    ''' </summary>
    Private Sub txtCodigo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCodigo.KeyDown
        If e.KeyCode = Keys.F3 Then
            Dim _Buscar As New BProductores
            ' strRetorno is shared with other search dialogs, so it is cleared before and after
            ' the dialog, and a value left by another screen can't be taken as a choice.
            strRetorno = ""
            _Buscar.ShowDialog()
            If Trim(strRetorno) <> "" Then
                txtCodigo.Text = strRetorno.Split("|")(1)

                Mostrar_datos()

            End If
            strRetorno = ""
        End If
    End Sub

    Private Sub Buscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Buscar.Click
        Dim _Buscar As New BProductores
        strRetorno = ""
        _Buscar.ShowDialog()
        If Trim(strRetorno) <> "" Then
            txtCodigo.Text = strRetorno.Split("|")(1)

            Mostrar_datos()
        End If
        strRetorno = ""
    End Sub

#Region "dgv's"

    ''' <summary>
    ''' Checks a related producer typed into the grid by RUT or by code. Each rejection first
    ''' removes the row and then throws, so the outer Catch shows the message and no bad row stays
    ''' in the grid. A blank cell removes its row, except for the last row and except when it is the
    ''' only row.
    ''' </summary>
    Private Sub dgvProductores_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvProductores.CellEndEdit
        Try
            Dim i As Integer

            If dgvProductores.Columns(e.ColumnIndex).Name = "RUT_RELACIONADO" Then

                If dgvProductores.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString = Nothing Then

                    If dgvProductores.RowCount > 1 And dgvProductores.Rows.Count - 1 <> e.RowIndex Then
                        dgvProductores.Rows.Remove(dgvProductores.Rows(e.RowIndex))
                    End If

                Else

                    If dgvProductores.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString = "" Then

                        If dgvProductores.RowCount > 1 And dgvProductores.Rows.Count - 1 <> e.RowIndex Then
                            dgvProductores.Rows.Remove(dgvProductores.Rows(e.RowIndex))
                        End If

                    Else

                        Try
                            ' The text is validated and then put through the RUT helper so that it
                            ' can be compared in formatted form; a parse failure drops the row.
                            _rut.RutValidar(dgvProductores.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
                            _rut.Rut_Con_Formato = dgvProductores.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                        Catch ex As Exception
                            dgvProductores.Rows.Remove(dgvProductores.Rows(e.RowIndex))
                            Throw New Exception(ex.Message)
                        End Try

                        If _rut.RutException <> "" Then
                            dgvProductores.Rows.Remove(dgvProductores.Rows(e.RowIndex))
                            Throw New Exception("- " & _rut.RutException)
                        End If

                        ' A producer can't be related to itself; the comparison is against the
                        ' formatted RUT in txtRut.
                        If _rut.Rut_Con_Formato = txtRut.Text Then
                            dgvProductores.Rows.Remove(dgvProductores.Rows(e.RowIndex))
                            Throw New Exception("- No se puede asociar a un mismo Clientes o Deudores Asociados.")
                        End If

                        ' Duplicates are matched against the RUT text already in the other rows;
                        ' the edited row is skipped so it doesn't match itself.
                        For i = 0 To dgvProductores.Rows.Count - 1
                            If e.RowIndex <> i Then
                                If _rut.Rut_Con_Formato.ToString = dgvProductores.Rows.Item(i).Cells("RUT_RELACIONADO").Value Then
                                    dgvProductores.Rows.Remove(dgvProductores.Rows(e.RowIndex))
                                    Throw New Exception("- No se puede asociar 2 veces un mismo Clientes o Deudores Asociados.")
                                End If
                            End If
                        Next

                        ' The lookup writes into the form's main DTO and into dsDataSet2. Grabar
                        ' builds its own new DTO, so the RUT written here is not saved.
                        _clsProductores.DTO.PROD_RUT = _rut.RUT
                        _clsProductores.buscarRut()
                        If _clsProductores.Existe = True Then

                            ' Only certain producers can be related: any whose code starts 12, or
                            ' one whose code starts 11 with PROD_IND_LIQUIDACION 0. For example,
                            ' "1203" is accepted, while "1105" is accepted only when its
                            ' liquidation flag is 0.
                            If _clsProductores.dsDataSet2.Tables(0).Rows(0)("PROD_CODIGO").ToString.Substring(0, 2) = "12" Or (_clsProductores.dsDataSet2.Tables(0).Rows(0)("PROD_CODIGO").ToString.Substring(0, 2) = "11" And _clsProductores.dsDataSet2.Tables(0).Rows(0)("PROD_IND_LIQUIDACION").ToString = 0) Then 'significa que no tiene que homologar

                                dgvProductores.Rows(e.RowIndex).Cells("CODIGO_RELACIONADO").Value = _clsProductores.dsDataSet2.Tables(0).Rows(0)("PROD_CODIGO")
                                dgvProductores.Rows(e.RowIndex).Cells("RUT_RELACIONADO").Value = _rut.Rut_Con_Formato
                                dgvProductores.Rows(e.RowIndex).Cells("PROD_RAZON_SOCIAL").Value = _clsProductores.dsDataSet2.Tables(0).Rows(0)("PROD_RAZON_SOCIAL")
                                dgvProductores.Rows(e.RowIndex).Cells("PROD_ID_RELACIONADO").Value = _clsProductores.dsDataSet2.Tables(0).Rows(0)("PROD_ID")
                                ' PRPR_ID 0 marks the relation as new for Grabar, and
                                ' PROD_ID_RELACIONADO is what actually gets saved.
                                dgvProductores.Rows(e.RowIndex).Cells("PRPR_ID").Value = 0

                            Else
                                dgvProductores.Rows.Remove(dgvProductores.Rows(e.RowIndex))
                                Throw New Exception("- Codigo de Clientes o Deudores Asociados no Valido.")
                            End If
                        Else

                            dgvProductores.Rows.Remove(dgvProductores.Rows(e.RowIndex))
                            Throw New Exception("- No existe Clientes o Deudores Asociados.")

                        End If

                    End If
                End If

            End If

            ' Same checks as the RUT column, keyed by producer code instead: not the producer's
            ' own code, not already in another row, must exist, and must pass the same 11/12
            ' liquidation rule.
            If dgvProductores.Columns(e.ColumnIndex).Name = "CODIGO_RELACIONADO" Then
                If dgvProductores.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString = Nothing Then
                    If dgvProductores.RowCount > 1 And dgvProductores.Rows.Count - 1 <> e.RowIndex Then
                        dgvProductores.Rows.Remove(dgvProductores.Rows(e.RowIndex))
                    End If
                Else

                    If dgvProductores.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString = "" Then
                        If dgvProductores.RowCount > 1 And dgvProductores.Rows.Count - 1 <> e.RowIndex Then
                            dgvProductores.Rows.Remove(dgvProductores.Rows(e.RowIndex))
                        End If
                    Else
                        If dgvProductores.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString = txtCodigo.Text Then
                            dgvProductores.Rows.Remove(dgvProductores.Rows(e.RowIndex))
                            Throw New Exception("- No se puede asociar a un mismo Clientes o Deudores Asociados.")
                        End If

                        For i = 0 To dgvProductores.Rows.Count - 1
                            If e.RowIndex <> i Then
                                If dgvProductores.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString = dgvProductores.Rows.Item(i).Cells("CODIGO_RELACIONADO").Value Then
                                    dgvProductores.Rows.Remove(dgvProductores.Rows(e.RowIndex))
                                    Throw New Exception("- No se puede asociar 2 veces un mismo Clientes o Deudores Asociados.")
                                End If
                            End If
                        Next

                        _clsProductores.BuscarCodigo(dgvProductores.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString)

                        If _clsProductores.Existe = True Then

                            If _clsProductores.dsDataSet2.Tables(0).Rows(0)("PROD_CODIGO").ToString.Substring(0, 2) = "12" Or (_clsProductores.dsDataSet2.Tables(0).Rows(0)("PROD_CODIGO").ToString.Substring(0, 2) = "11" And _clsProductores.dsDataSet2.Tables(0).Rows(0)("PROD_IND_LIQUIDACION").ToString = 0) Then 'significa que no tiene que homologar

                                dgvProductores.Rows(e.RowIndex).Cells("CODIGO_RELACIONADO").Value = _clsProductores.dsDataSet2.Tables(0).Rows(0)("PROD_CODIGO")
                                ' A new RUT instance is built from the found record's number and
                                ' check digit, so that the grid shows the RUT in the same format
                                ' as the RUT column path.
                                _rut = New clsValviria.RUT
                                _rut.Rut_Con_Formato = _clsProductores.dsDataSet2.Tables(0).Rows(0)("PROD_RUT").ToString & "-" & _clsProductores.dsDataSet2.Tables(0).Rows(0)("PROD_DV").ToString
                                dgvProductores.Rows(e.RowIndex).Cells("RUT_RELACIONADO").Value = _rut.Rut_Con_Formato
                                dgvProductores.Rows(e.RowIndex).Cells("PROD_RAZON_SOCIAL").Value = _clsProductores.dsDataSet2.Tables(0).Rows(0)("PROD_RAZON_SOCIAL")
                                dgvProductores.Rows(e.RowIndex).Cells("PROD_ID_RELACIONADO").Value = _clsProductores.dsDataSet2.Tables(0).Rows(0)("PROD_ID")
                                dgvProductores.Rows(e.RowIndex).Cells("PRPR_ID").Value = 0

                            Else

                                dgvProductores.Rows.Remove(dgvProductores.Rows(e.RowIndex))
                                Throw New Exception("- No valido Clientes o Deudores Asociados.")
                            End If
                        Else

                            dgvProductores.Rows.Remove(dgvProductores.Rows(e.RowIndex))
                            Throw New Exception("- No existe Clientes o Deudores Asociados.")

                        End If

                    End If

                End If

            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Removes a bank row whose account number was blanked, as long as it is not the only row.
    ''' </summary>
    Private Sub dgvBancarios_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvBancarios.CellEndEdit
        Try
            If dgvBancarios.Columns(e.ColumnIndex).Name = "CTBA_NRO_CUENTA" Then
                If dgvBancarios.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString = "" Then
                    If dgvBancarios.RowCount > 1 Then
                        dgvBancarios.Rows.Remove(dgvBancarios.Rows(e.RowIndex))
                    End If
                Else
                    If dgvBancarios.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Nothing Then
                        If dgvBancarios.RowCount > 1 Then
                            dgvBancarios.Rows.Remove(dgvBancarios.Rows(e.RowIndex))
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Commits each change as it happens, so a choice made in the type or bank combo cells reaches
    ''' the cell's Value without the user leaving the cell. Grabar's checks read that Value.
    ''' </summary>
    Private Sub dgvBancarios_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvBancarios.CurrentCellDirtyStateChanged
        If dgvBancarios.IsCurrentCellDirty Then
            dgvBancarios.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub


#End Region

    ''' <summary>
    ''' Opens the producer report in a viewer that is a non-modal child of this form's MDI parent.
    ''' The wait cursor is reset after the Try, so it is restored even when loading fails.
    ''' </summary>
    Private Sub Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Imprimir.Click
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim Datos As New InfProductores
            Cargar_Informes(Datos)

            'Cargando el reporte

            Dim visor As New VisorReporte

            visor.crvReportes.ReportSource = Datos
            visor.Text = "Reporte Productores"
            visor.MdiParent = Me.ParentForm
            visor.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Imprimir", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Adds a related producer picked in a second search dialog. A separate helper instance does
    ''' the lookup, so the main DTO and datasets stay untouched.
    ''' </summary>
    Private Sub cmdBuscarClteRem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscarClteRem.Click
        Try
            Dim BProductoresA As New BProductoresA
            Dim _clsProductoresRel As New clsLeche.Productores
            Dim i As Integer
            strRetorno = ""
            _clsProductoresRel.strConexion = str_Conexion
            BProductoresA.ShowDialog()
            If Trim(strRetorno) <> "" Then
                _clsProductoresRel.DTO.PROD_CODIGO = strRetorno.Split("|")(1)
                _clsProductoresRel.Buscar()
                If _clsProductoresRel.Existe = True Then
                    ' Rejects the producer's own code; the duplicate scan stops at Count - 2,
                    ' leaving the grid's last row out.
                    If _clsProductoresRel.DTO.PROD_CODIGO <> txtCodigo.Text Then
                        For i = 0 To dgvProductores.Rows.Count - 2
                            If dgvProductores.Rows(i).Cells("CODIGO_RELACIONADO").Value.ToString = _clsProductoresRel.DTO.PROD_CODIGO Then
                                Throw New Exception("- No se puede asociar 2 veces un mismo productor.")
                            End If
                        Next
                        ' Adds straight to the DataTable bound by Mostrar_datos, so this works
                        ' only when a found record is loaded. The values follow the column order
                        ' of Tables(2), with the two zeros standing for IDs the save fills in.
                        dgvProductores.DataSource.Rows.Add(0, _clsProductoresRel.DTO.PROD_CODIGO, _clsProductoresRel.DTO.PROD_RUT & "-" & _clsProductoresRel.DTO.PROD_DV, 0, _clsProductoresRel.DTO.PROD_RAZON_SOCIAL, _clsProductoresRel.DTO.PROD_ID)
                    Else
                        MsgBox("- No se puede asociar a un mismo productor.")
                    End If
                Else
                    MsgBox("- No existe productor.")
                End If
            End If
            strRetorno = ""
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reformats the typed RUT in place. Focus is held only when the helper reports a RutException;
    ''' an exception thrown by RutValidar itself only shows its message.
    ''' </summary>
    Private Sub txtRut_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtRut.Validating
        Try
            If txtRut.Text <> "" Then
                _rut.RutValidar(txtRut.Text)
                _rut.Rut_Con_Formato = txtRut.Text
                txtRut.Text = _rut.Rut_Con_Formato
                If _rut.RutException <> "" Then
                    e.Cancel = True
                    Throw New Exception("- " & _rut.RutException)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub

    Private Sub dgvProductores_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dgvProductores.KeyPress

    End Sub

    Private Sub dgvProductores_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvProductores.CellContentClick

    End Sub

    Private Sub txtCodigo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCodigo.TextChanged

    End Sub
End Class
