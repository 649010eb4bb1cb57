' Builds and saves a producer's settlement for the active period and fortnight. On load the active
' period fills the period and fortnight boxes. A producer code, typed or returned by the lookup
' dialog, drives Mostrar_Datos_Cooperado: it loads the settlement dataset into four grids, works
' out each credit and charge line by its calculation type, and refreshes the totals. Checkbox
' edits in the grids are committed at once and re-run calcular_Totales, while the instalment
' dialog and the extension panel change the single selected invoice row. Grabar copies every grid
' row into the settlement DTO arrays, saves, and clears the form; _IDCOPERADO and _IDLIQUIDACION
' carry the loaded ids between these steps and go back to 0 on clear.
Imports System.Windows.Forms
Imports clsLeche
Imports clsValviria
Public Class ConfecLiquidacion

#Region " Declaraciones "

    Dim _clsProductores As New clsLeche.Productores
    Dim _clsPeriodo As New ControlPeriodo
    Dim _clsLiquidacion As New Liquidacion
    ''' <summary>
    ''' Index of the invoice row being given an extension, or -1 when none. cmdProrroga sets it, and
    ''' each of the three extension-panel buttons resets it to -1.
    ''' </summary>
    Dim _fila As Integer = -1
    Dim _RUT As New RUT

    ''' <summary>
    ''' Producer id from the last successful lookup. It is 0 until a producer is found and goes back
    ''' to 0 in Limpiar_Campos, so a save never carries a previous producer's id.
    ''' </summary>
    Dim _IDCOPERADO As Integer = 0
    ''' <summary>
    ''' LIQ_ID from the first row of table 0 of the settlement search. It is written into the header
    ''' DTO and into every line DTO on save.
    ''' </summary>
    Dim _IDLIQUIDACION As Integer = 0
#End Region

    ''' <summary>
    ''' Cargar_Variables runs before anything else. The toolbar flags are set before
    ''' ConfiguraBotonera is called, and every connection string is assigned before the first Buscar
    ''' call, because the period search below already uses one.
    ''' </summary>
    Private Sub ConfecLiquidacion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Cargar_Variables()

            ConfiguraFRM(Me, False, False, False, False)
            bEliminar = "N"
            bBuscar = "N"
            bImprimir = "N"
            ConfiguraBotonera(Botonera)

            _clsProductores.strConexion = str_Conexion
            _clsPeriodo.strConexion = str_Conexion
            _clsLiquidacion.strConexion = str_Conexion

            Limpiar_Campos()

            ' Only the active period is used, so every search and save on this form is tied to the
            ' period and fortnight shown here.
            _clsPeriodo.Buscar_Activo()
            txtPeriodo.Text = _clsPeriodo.DTO.COPE_PERIODO
            txtQuincena.Text = _clsPeriodo.DTO.COPE_NROQUINCENA

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Grids are unbound before Rows.Clear because DataGridView throws when Rows.Clear is called on
    ''' a data-bound grid. Grabar stays disabled until a settlement is found, and both ids are reset
    ''' so that stale values cannot be saved.
    ''' </summary>
    Private Sub Limpiar_Campos()
        txtCodCooper.Text = ""
        txtRazonSocial.Text = ""
        txtrutCooper.Text = ""
        gpbProrroga.Visible = False
        Buscar.Enabled = True
        Grabar.Enabled = False
        dgvAbonos.DataSource = Nothing
        dgvCargos.DataSource = Nothing
        dgvFacturas.DataSource = Nothing
        dgvProduccion.DataSource = Nothing

        dgvAbonos.Rows.Clear()
        dgvCargos.Rows.Clear()
        dgvFacturas.Rows.Clear()
        dgvProduccion.Rows.Clear()

        Eliminar.Enabled = False

        txtCodCooper.Focus()

        _IDCOPERADO = 0
        _IDLIQUIDACION = 0


    End Sub

    ''' <summary>
    ''' Discards the loaded settlement and any unsaved checkbox, instalment or extension changes.
    ''' </summary>
    Private Sub Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancelar.Click
        Limpiar_Campos()
    End Sub

    ''' <summary>
    ''' The lookup dialog returns its choice through the shared strRetorno as pipe-separated fields,
    ''' and field 1 is taken as the producer code; for "a|B|c" the code is "B". Clearing strRetorno
    ''' before and after keeps a value from an earlier lookup from being read as a new choice.
    ''' </summary>
    Private Sub cmdBuscarCooper_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscarCooper.Click
        Dim VL_Busqueda As New BProductores

        strRetorno = ""
        Call VL_Busqueda.ShowDialog()
        If Trim(strRetorno) <> "" Then
            txtCodCooper.Text = strRetorno.Split("|")(1)
            txtCodCooper.Text = strRetorno.Split("|")(1)
            Mostrar_Datos_Cooperado()
        End If
        strRetorno = ""

    End Sub
    ''' <summary>
    ''' Loads the producer by code, then the settlement for period, fortnight and code. The dataset
    ''' is expected to hold the header (LIQ_ID) in table 0, then production, invoices, charges and
    ''' credits in tables 1 to 4. Nothing is shown when the producer is not found.
    ''' </summary>
    Private Sub Mostrar_Datos_Cooperado()
        Try

            _clsProductores.DTO = New dtoProductores
            _clsProductores.DTO.PROD_CODIGO = txtCodCooper.Text
            _clsProductores.Buscar()
            If _clsProductores.Existe = True Then
                _RUT.Rut_Con_Guion = _clsProductores.DTO.PROD_RUT & "-" & _clsProductores.DTO.PROD_DV
                txtrutCooper.Text = _RUT.Rut_Con_Formato
                txtRazonSocial.Text = _clsProductores.DTO.PROD_RAZON_SOCIAL
                _IDCOPERADO = CType(_clsProductores.DTO.PROD_ID, Integer)
                _clsLiquidacion.Periodo = txtPeriodo.Text
                _clsLiquidacion._Quincen = txtQuincena.Text
                _clsLiquidacion.Coperado = txtCodCooper.Text
                _clsLiquidacion.Buscar()
                If _clsLiquidacion.Existe = True Then
                    _IDLIQUIDACION = _clsLiquidacion.dsDataSet.Tables(0).Rows(0).Item("LIQ_ID")
                    ' With AutoGenerateColumns off, the grids keep their designer columns. The
                    ' loops below and in Grabar address those columns by name, so they must exist
                    ' in the grid and match DataPropertyNames in the tables.
                    dgvProduccion.AutoGenerateColumns = False
                    dgvCargos.AutoGenerateColumns = False
                    dgvAbonos.AutoGenerateColumns = False
                    dgvFacturas.AutoGenerateColumns = False
                    dgvProduccion.DataSource = _clsLiquidacion.dsDataSet.Tables(1)
                    dgvFacturas.DataSource = _clsLiquidacion.dsDataSet.Tables(2)
                    dgvCargos.DataSource = _clsLiquidacion.dsDataSet.Tables(3)
                    dgvAbonos.DataSource = _clsLiquidacion.dsDataSet.Tables(4)
                    Grabar.Enabled = True
                Else
                    Grabar.Enabled = False
                    MsgBox("No existe información para cooperado ingresado.")
                End If
            End If
            ' The first calcular_Totales fills txtTotProduccion, which calculation types 3 and 4
            ' read. The second call at the end is needed because the credit and charge totals add
            ' up the LICA_TOTAL values set in these loops.
            tabControl.SelectedIndex = 0
            calcular_Totales()
            For Each fila As DataGridViewRow In dgvAbonos.Rows
                ' Type 1 is a fixed amount: the line total is simply the row's configured value.
                If fila.Cells("MCAD_IND_TIPO_CALCULOA").Value = 1 Then
                    fila.Cells("LICA_TOTALA").Value = fila.Cells("MCAD_VALORA").Value
                End If
                If fila.Cells("MCAD_IND_TIPO_CALCULOA").Value = 2 Then
                    ' Type 2 sums every production row's litres into LICA_TOTALA, starting from 0,
                    ' then takes the percentage. For example, 1,000 + 500 litres at 2% gives 30.
                    fila.Cells("LICA_TOTALA").Value = 0D
                    For Each fila1 As DataGridViewRow In dgvProduccion.Rows
                        fila.Cells("LICA_TOTALA").Value = CType(fila.Cells("LICA_TOTALA").Value, Decimal) + CType(fila1.Cells("Lts").Value, Decimal)
                    Next
                    fila.Cells("LICA_TOTALA").Value = fila.Cells("LICA_TOTALA").Value * fila.Cells("MCAD_PORCENTAJEA").Value / 100

                End If
                ' Type 3 takes away 19/119 of the production amount, then applies the percentage.
                ' For example, 119,000 becomes 119,000 - 19,000 = 100,000, and at 5% that gives
                ' 5,000.
                If fila.Cells("MCAD_IND_TIPO_CALCULOA").Value = 3 Then
                    fila.Cells("LICA_TOTALA").Value = CType(txtTotProduccion.Text, Decimal) - ((CType(txtTotProduccion.Text, Decimal) * 19) / 119)
                    fila.Cells("LICA_TOTALA").Value = fila.Cells("LICA_TOTALA").Value * fila.Cells("MCAD_PORCENTAJEA").Value / 100
                End If
                ' Type 4 applies the percentage to the full production amount, so 119,000 at 5%
                ' gives 5,950.
                If fila.Cells("MCAD_IND_TIPO_CALCULOA").Value = 4 Then
                    fila.Cells("LICA_TOTALA").Value = CType(txtTotProduccion.Text, Decimal) * fila.Cells("MCAD_PORCENTAJEA").Value / 100
                End If
                ' Type 5 applies the percentage to the row's own value, so 20,000 at 10% gives
                ' 2,000. Rows with any other type keep the LICA_TOTALA they were loaded with.
                If fila.Cells("MCAD_IND_TIPO_CALCULOA").Value = 5 Then
                    fila.Cells("LICA_TOTALA").Value = (CType(fila.Cells("MCAD_VALORA").Value, Decimal) * CType(fila.Cells("MCAD_PORCENTAJEA").Value, Decimal)) / 100
                End If
            Next

            ' Charges follow the same five calculation types as credits, using the C-suffixed
            ' columns and writing LICA_TOTALC.
            For Each fila As DataGridViewRow In dgvCargos.Rows
                If fila.Cells("MCAD_IND_TIPO_CALCULOC").Value = 1 Then
                    fila.Cells("LICA_TOTALC").Value = fila.Cells("MCAD_VALORC").Value
                End If
                If fila.Cells("MCAD_IND_TIPO_CALCULOC").Value = 2 Then
                    fila.Cells("LICA_TOTALC").Value = 0D
                    For Each fila1 As DataGridViewRow In dgvProduccion.Rows
                        fila.Cells("LICA_TOTALC").Value = CType(fila.Cells("LICA_TOTALC").Value, Decimal) + CType(fila1.Cells("Lts").Value, Decimal)
                    Next
                    fila.Cells("LICA_TOTALC").Value = fila.Cells("LICA_TOTALC").Value * fila.Cells("MCAD_PORCENTAJEC").Value / 100

                End If
                If fila.Cells("MCAD_IND_TIPO_CALCULOC").Value = 3 Then
                    fila.Cells("LICA_TOTALC").Value = CType(txtTotProduccion.Text, Decimal) - ((CType(txtTotProduccion.Text, Decimal) * 19) / 119)
                    fila.Cells("LICA_TOTALC").Value = fila.Cells("LICA_TOTALC").Value * fila.Cells("MCAD_PORCENTAJEC").Value / 100
                End If
                If fila.Cells("MCAD_IND_TIPO_CALCULOC").Value = 4 Then
                    fila.Cells("LICA_TOTALC").Value = CType(txtTotProduccion.Text, Decimal) * fila.Cells("MCAD_PORCENTAJEC").Value / 100
                End If
                If fila.Cells("MCAD_IND_TIPO_CALCULOC").Value = 5 Then
                    fila.Cells("LICA_TOTALC").Value = (CType(fila.Cells("MCAD_VALORC").Value, Decimal) * CType(fila.Cells("MCAD_PORCENTAJEC").Value, Decimal)) / 100
                End If
            Next
            calcular_Totales()


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Runs the full lookup and recalculation each time focus leaves a non-empty code box. An empty
    ''' code leaves the form as it is.
    ''' </summary>
    Private Sub txtCodCooper_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCodCooper.Validating
        If txtCodCooper.Text <> "" Then
            Mostrar_Datos_Cooperado()
        End If
    End Sub

    ''' <summary>
    ''' CommitEdit first pushes the clicked checkbox's new value into the cell before it is read.
    ''' Unticking every other row makes Seleccion act like a single choice, which cmdCuotas and
    ''' cmdProrroga depend on.
    ''' </summary>
    Private Sub dgvFacturas_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvFacturas.CellContentClick
        Try
            dgvFacturas.CommitEdit(DataGridViewDataErrorContexts.Commit)
            If dgvFacturas.Columns(e.ColumnIndex).Name = "Seleccion" Then
                For Each fila As DataGridViewRow In dgvFacturas.Rows
                    If fila.Index <> e.RowIndex Then
                        fila.Cells("Seleccion").Value = False
                    End If
                Next
            End If
            ' Only a change to the settle flag changes the totals; the Seleccion column does not.
            If dgvFacturas.Columns(e.ColumnIndex).Name = "SALD_LIQUIDA" Then
                calcular_Totales()

            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' The totals live in the text boxes themselves. Each one is reset to 0, built up by parsing
    ''' its own text back to Decimal, and only formatted after the final sum, so the arithmetic
    ''' never parses a formatted value.
    ''' </summary>
    Private Sub calcular_Totales()
        Try
            txtTotOtrosDoc.Text = 0
            txtTotCargos.Text = 0
            txtTotAbonos.Text = 0
            txtTotProduccion.Text = 0
            txtTotLiquidacion.Text = 0
            For Each fila As DataGridViewRow In dgvFacturas.Rows
                If Not IsDBNull(fila.Cells("SALD_LIQUIDA").Value) Then
                    If fila.Cells("SALD_LIQUIDA").Value = True Then
                        ' Only invoices flagged to settle count, each one at what it pays now
                        ' (SALD_MONTO_PAGO, less than SALD_MONTO when it is split into instalments).
                        ' The DBNull check keeps a null flag from reaching the Boolean comparison.
                        txtTotOtrosDoc.Text = CType(txtTotOtrosDoc.Text, Decimal) + CType(fila.Cells("SALD_MONTO_PAGO").Value, Decimal)
                    End If
                End If
            Next
            ' Every production row counts by its APagar amount, with no flag to exclude a row.
            For Each fila As DataGridViewRow In dgvProduccion.Rows
                txtTotProduccion.Text = CType(txtTotProduccion.Text, Decimal) + CType(fila.Cells("APagar").Value, Decimal)
            Next
            For Each fila As DataGridViewRow In dgvAbonos.Rows
                If Not IsDBNull(fila.Cells("LICA_LIQUIDAA").Value) Then
                    If fila.Cells("LICA_LIQUIDAA").Value = True Then
                        txtTotAbonos.Text = CType(txtTotAbonos.Text, Decimal) + CType(fila.Cells("LICA_TOTALA").Value, Decimal)
                    End If
                End If
            Next
            For Each fila As DataGridViewRow In dgvCargos.Rows
                If Not IsDBNull(fila.Cells("LICA_LIQUIDAC").Value) Then
                    If fila.Cells("LICA_LIQUIDAC").Value = True Then
                        txtTotCargos.Text = CType(txtTotCargos.Text, Decimal) + CType(fila.Cells("LICA_TOTALC").Value, Decimal)
                    End If
                End If
            Next
            ' The result is production plus credits minus charges minus settled invoices. For
            ' example, 100,000 + 5,000 - 2,000 - 10,000 gives 93,000.00.
            txtTotLiquidacion.Text = CType(txtTotLiquidacion.Text, Decimal) - CType(txtTotCargos.Text, Decimal) + CType(txtTotAbonos.Text, Decimal) + CType(txtTotProduccion.Text, Decimal) - CType(txtTotOtrosDoc.Text, Decimal)
            txtTotOtrosDoc.Text = Format(CType(txtTotOtrosDoc.Text, Decimal), "##,##0.00")
            txtTotCargos.Text = Format(CType(txtTotCargos.Text, Decimal), "##,##0.00")
            txtTotAbonos.Text = Format(CType(txtTotAbonos.Text, Decimal), "##,##0.00")
            txtTotProduccion.Text = Format(CType(txtTotProduccion.Text, Decimal), "##,##0.00")
            txtTotLiquidacion.Text = Format(CType(txtTotLiquidacion.Text, Decimal), "##,##0.00")

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Passes the selected invoice's number, full amount, "period-fortnight" string and id to the
    ''' Cuotas dialog, which is shown only when a row is selected. The amount the dialog returns in
    ''' Apagar then becomes SALD_MONTO_PAGO on that row.
    ''' </summary>
    Private Sub cmdCuotas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCuotas.Click
        Try
            Dim odialogo As New Cuotas
            Dim PSeleccion As Boolean = False
            For Each fila As DataGridViewRow In dgvFacturas.Rows
                If Not IsDBNull(fila.Cells("Seleccion").Value) Then
                    If fila.Cells("Seleccion").Value = True Then
                        odialogo.txtNroFactura.Text = fila.Cells("SALD_NUMERO_DOCTO").Value
                        odialogo.txtTotal.Text = Format(CType(fila.Cells("SALD_MONTO").Value, Decimal), "##,##0")
                        odialogo.periodo = txtPeriodo.Text & "-" & txtQuincena.Text
                        odialogo.idDocto = fila.Cells("SALD_ID").Value
                        PSeleccion = True
                    End If
                End If
            Next
            If PSeleccion Then
                odialogo.ShowDialog()
            End If

            ' With no selected row this loop writes nothing. The totals are not recalculated here,
            ' so txtTotOtrosDoc picks up the new amount on the next calcular_Totales call.
            For Each fila As DataGridViewRow In dgvFacturas.Rows
                If Not IsDBNull(fila.Cells("Seleccion").Value) Then
                    If fila.Cells("Seleccion").Value = True Then
                        fila.Cells("SALD_MONTO_PAGO").Value = odialogo.Apagar
                    End If
                End If
            Next
            odialogo.Dispose()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Commits checkbox edits the moment they change, so cell values and totals reflect a tick at
    ''' once rather than when the cell loses focus. The credit and charge grids do the same below.
    ''' </summary>
    Private Sub dgvFacturas_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvFacturas.CurrentCellDirtyStateChanged
        If dgvFacturas.IsCurrentCellDirty Then
            dgvFacturas.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    Private Sub dgvAbonos_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvAbonos.CellContentClick
        Try
            dgvAbonos.CommitEdit(DataGridViewDataErrorContexts.Commit)

            ' Only toggling the credit's settle flag triggers recalculation.
            If dgvAbonos.Columns(e.ColumnIndex).Name = "LICA_LIQUIDAA" Then
                calcular_Totales()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub dgvAbonos_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvAbonos.CurrentCellDirtyStateChanged
        If dgvAbonos.IsCurrentCellDirty Then
            dgvAbonos.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    Private Sub dgvCargos_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvCargos.CellContentClick
        Try
            dgvCargos.CommitEdit(DataGridViewDataErrorContexts.Commit)

            ' Only toggling the charge's settle flag triggers recalculation.
            If dgvCargos.Columns(e.ColumnIndex).Name = "LICA_LIQUIDAC" Then
                calcular_Totales()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub dgvCargos_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvCargos.CurrentCellDirtyStateChanged
        If dgvCargos.IsCurrentCellDirty Then
            dgvCargos.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    ''' <summary>
    ''' A fresh DTO is built on every save, so its arrays start empty and hold only the rows
    ''' currently in the grids.
    ''' </summary>
    Private Sub Grabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grabar.Click
        Me.Cursor = Cursors.WaitCursor
        Try
            _clsLiquidacion.DTO = New dtoLiquidacion
            _clsLiquidacion.DTO.COPE_NROQUINCENA = txtQuincena.Text
            _clsLiquidacion.DTO.COPE_PERIODO = txtPeriodo.Text
            _clsLiquidacion.DTO.LIQ_TOTAL = txtTotLiquidacion.Text
            _clsLiquidacion.DTO.PROD_ID = _IDCOPERADO
            _clsLiquidacion.DTO.LIQ_ID = _IDLIQUIDACION

            ' A zero-length array (bound -1) lets .Length be read for the first row.
            If _clsLiquidacion.DTO.CADLIQUIDACION Is Nothing Then
                ReDim _clsLiquidacion.DTO.CADLIQUIDACION(-1)
            End If
            Dim contador As Integer
            ' Each row grows the array by one: contador is the new length and the new element sits
            ' at contador - 1. Charges are added first and credits after them in the same array,
            ' so three charges and two credits give indexes 0-2 and 3-4.
            For Each fila As DataGridViewRow In dgvCargos.Rows
                contador = _clsLiquidacion.DTO.CADLIQUIDACION.Length + 1
                ReDim Preserve _clsLiquidacion.DTO.CADLIQUIDACION(contador - 1)
                _clsLiquidacion.DTO.CADLIQUIDACION(contador - 1) = New dtoLiquidacionRegCad
                _clsLiquidacion.DTO.CADLIQUIDACION(contador - 1).COPE_NROQUINCENA = txtQuincena.Text
                _clsLiquidacion.DTO.CADLIQUIDACION(contador - 1).COPE_PERIODO = txtPeriodo.Text
                _clsLiquidacion.DTO.CADLIQUIDACION(contador - 1).LICA_PORCENTAJE = fila.Cells("MCAD_PORCENTAJEC").Value
                _clsLiquidacion.DTO.CADLIQUIDACION(contador - 1).LICA_TOTAL = fila.Cells("LICA_TOTALC").Value
                _clsLiquidacion.DTO.CADLIQUIDACION(contador - 1).LICA_VALOR = fila.Cells("MCAD_VALORC").Value
                _clsLiquidacion.DTO.CADLIQUIDACION(contador - 1).LICAD_ID = fila.Cells("LICAD_IDC").Value
                _clsLiquidacion.DTO.CADLIQUIDACION(contador - 1).LIQ_ID = _IDLIQUIDACION
                _clsLiquidacion.DTO.CADLIQUIDACION(contador - 1).MCAD_ID = fila.Cells("MCAD_IDC").Value
                _clsLiquidacion.DTO.CADLIQUIDACION(contador - 1).MCAD_IND_TIPO_CALCULO = fila.Cells("MCAD_IND_TIPO_CALCULOC").Value
                ' The settle checkbox is stored as 1 or 0, with a null flag counting as 0. An
                ' empty document number is sent as 0.
                _clsLiquidacion.DTO.CADLIQUIDACION(contador - 1).LICA_LIQUIDA = IIf(Not IsDBNull(fila.Cells("LICA_LIQUIDAC").Value) AndAlso fila.Cells("LICA_LIQUIDAC").Value = True, 1, 0)
                _clsLiquidacion.DTO.CADLIQUIDACION(contador - 1).LICA_NRO_DOCTO = IIf(fila.Cells("LICA_NRO_DOCTOC").Value.ToString = "", 0, fila.Cells("LICA_NRO_DOCTOC").Value.ToString)
            Next
            For Each fila As DataGridViewRow In dgvAbonos.Rows
                contador = _clsLiquidacion.DTO.CADLIQUIDACION.Length + 1
                ReDim Preserve _clsLiquidacion.DTO.CADLIQUIDACION(contador - 1)
                _clsLiquidacion.DTO.CADLIQUIDACION(contador - 1) = New dtoLiquidacionRegCad
                _clsLiquidacion.DTO.CADLIQUIDACION(contador - 1).COPE_NROQUINCENA = txtQuincena.Text
                _clsLiquidacion.DTO.CADLIQUIDACION(contador - 1).COPE_PERIODO = txtPeriodo.Text
                _clsLiquidacion.DTO.CADLIQUIDACION(contador - 1).LICA_PORCENTAJE = fila.Cells("MCAD_PORCENTAJEA").Value
                _clsLiquidacion.DTO.CADLIQUIDACION(contador - 1).LICA_TOTAL = fila.Cells("LICA_TOTALA").Value
                _clsLiquidacion.DTO.CADLIQUIDACION(contador - 1).LICA_VALOR = fila.Cells("MCAD_VALORA").Value
                _clsLiquidacion.DTO.CADLIQUIDACION(contador - 1).LICAD_ID = fila.Cells("LICAD_IDA").Value
                _clsLiquidacion.DTO.CADLIQUIDACION(contador - 1).LIQ_ID = _IDLIQUIDACION
                _clsLiquidacion.DTO.CADLIQUIDACION(contador - 1).MCAD_ID = fila.Cells("MCAD_IDA").Value
                _clsLiquidacion.DTO.CADLIQUIDACION(contador - 1).MCAD_IND_TIPO_CALCULO = fila.Cells("MCAD_IND_TIPO_CALCULOA").Value
                _clsLiquidacion.DTO.CADLIQUIDACION(contador - 1).LICA_LIQUIDA = IIf(Not IsDBNull(fila.Cells("LICA_LIQUIDAA").Value) AndAlso fila.Cells("LICA_LIQUIDAA").Value = True, 1, 0)
                _clsLiquidacion.DTO.CADLIQUIDACION(contador - 1).LICA_NRO_DOCTO = IIf(fila.Cells("LICA_NRO_DOCTOA").Value.ToString = "", 0, fila.Cells("LICA_NRO_DOCTOA").Value.ToString)

            Next

            ' Every invoice row is sent, whether or not it is flagged to settle; SALD_LIQUIDA
            ' carries the flag as 1 or 0.
            If _clsLiquidacion.DTO.SaldoDocumentos Is Nothing Then
                ReDim _clsLiquidacion.DTO.SaldoDocumentos(-1)
            End If
            Dim contador1 As Integer
            For Each fila As DataGridViewRow In dgvFacturas.Rows
                contador1 = _clsLiquidacion.DTO.SaldoDocumentos.Length + 1
                ReDim Preserve _clsLiquidacion.DTO.SaldoDocumentos(contador1 - 1)
                _clsLiquidacion.DTO.SaldoDocumentos(contador1 - 1) = New dtoLiquidacionReg
                _clsLiquidacion.DTO.SaldoDocumentos(contador1 - 1).PAGE_PERIODO = txtPeriodo.Text
                _clsLiquidacion.DTO.SaldoDocumentos(contador1 - 1).PAGE_QUINCENA = txtQuincena.Text
                _clsLiquidacion.DTO.SaldoDocumentos(contador1 - 1).PROD_ID = fila.Cells("PROD_ID").Value
                _clsLiquidacion.DTO.SaldoDocumentos(contador1 - 1).SALD_CUENTA = 0
                _clsLiquidacion.DTO.SaldoDocumentos(contador1 - 1).SALD_DESCRIPCION_DOCUMENTO = fila.Cells("SALD_DESCRIPCION_DOCUMENTO").Value
                ' Dates are sent as dd/MM/yyyy text.
                _clsLiquidacion.DTO.SaldoDocumentos(contador1 - 1).SALD_FECHA_EMISION = Format(CType(fila.Cells("SALD_FECHA_EMISION").Value, Date), "dd/MM/yyyy")
                ' IsDate is False for both DBNull and the empty string left by btnLimpiarFecha, so
                ' a cleared extension is not sent.
                If Not IsDBNull(fila.Cells("Prorroga").Value) And IsDate(fila.Cells("Prorroga").Value) Then
                    ' The extension date is compared with the current date and time, so it is sent
                    ' only when it falls on a later day; a date of today, at midnight, is already
                    ' past and is skipped.
                    If fila.Cells("Prorroga").Value > Date.Now Then
                        _clsLiquidacion.DTO.SaldoDocumentos(contador1 - 1).SALD_FECHA_PRORROGA = Format(CType(fila.Cells("Prorroga").Value, Date), "dd/MM/yyyy")
                    End If
                End If
                If Not IsDBNull(fila.Cells("SALD_FECHA_VENCIMIENTO").Value) And IsDate(fila.Cells("SALD_FECHA_VENCIMIENTO").Value) Then
                    _clsLiquidacion.DTO.SaldoDocumentos(contador1 - 1).SALD_FECHA_VENCIMIENTO = Format(CType(fila.Cells("SALD_FECHA_VENCIMIENTO").Value, Date), "dd/MM/yyyy")
                End If

                _clsLiquidacion.DTO.SaldoDocumentos(contador1 - 1).SALD_ID = fila.Cells("SALD_ID").Value
                _clsLiquidacion.DTO.SaldoDocumentos(contador1 - 1).SALD_LIQUIDA = IIf(Not IsDBNull(fila.Cells("SALD_LIQUIDA").Value) AndAlso fila.Cells("SALD_LIQUIDA").Value = True, 1, 0)
                _clsLiquidacion.DTO.SaldoDocumentos(contador1 - 1).SALD_MONTO = fila.Cells("SALD_MONTO").Value
                _clsLiquidacion.DTO.SaldoDocumentos(contador1 - 1).SALD_MONTO_PAGO = fila.Cells("SALD_MONTO_PAGO").Value
                _clsLiquidacion.DTO.SaldoDocumentos(contador1 - 1).SALD_NUMERO_DOCTO = fila.Cells("SALD_NUMERO_DOCTO").Value
                _clsLiquidacion.DTO.SaldoDocumentos(contador1 - 1).SALD_PRORROGA = fila.Cells("SALD_PRORROGA").Value
                _clsLiquidacion.DTO.SaldoDocumentos(contador1 - 1).SALD_TIPO_DOCUMENTO = fila.Cells("SALD_TIPO_DOCUMENTO").Value


            Next
            ' The form is cleared only after a successful save. On an exception the loaded data
            ' stays on screen and the cursor is restored in the catch block.
            _clsLiquidacion.grabar()
            MsgBox("Liquidacion Grabada.")
            Limpiar_Campos()

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub txtCodCooper_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCodCooper.TextChanged

    End Sub


    ''' <summary>
    ''' Finds the first invoice row with Seleccion ticked. The panel is moved into view while Panel1
    ''' and the toolbar are disabled, so only the panel's three buttons can be used until one of
    ''' them runs.
    ''' </summary>
    Private Sub cmdProrroga_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProrroga.Click
        Try
            For contador As Integer = 0 To dgvFacturas.Rows.Count - 1
                If dgvFacturas.Rows(contador).Cells("Seleccion").Value = True Then
                    _fila = contador
                    Exit For
                End If
            Next
            If _fila <> -1 Then
                gpbProrroga.Location = New System.Drawing.Point(216, 300)
                gpbProrroga.Visible = True
                Panel1.Enabled = False
                Botonera.Enabled = False
            Else
                MsgBox("Debe seleccionar un documento a prorrogar.")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' The picked date at midnight is compared with the current time, so today is rejected and only
    ''' tomorrow or later is accepted. Throwing reuses the catch message box and skips the lines
    ''' below, leaving the panel open.
    ''' </summary>
    Private Sub btnAcepatarProrroga_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAcepatarProrroga.Click
        Try
            If dtpFechaProrroga.Value.Date < Date.Now Then
                Throw New Exception("La fecha debe ser mayor a la fecha actual.")
            End If
            ' The date is stored as dd/MM/yyyy text, which Grabar checks with IsDate before
            ' sending it.
            dgvFacturas.Rows(_fila).Cells("Prorroga").Value = Format(dtpFechaProrroga.Value.Date, "dd/MM/yyyy")
            gpbProrroga.Location = New System.Drawing.Point(0, 0)
            gpbProrroga.Visible = False
            Panel1.Enabled = True
            Botonera.Enabled = True
            _fila = -1
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' A blank Prorroga fails IsDate in Grabar, which removes the extension from the save.
    ''' </summary>
    Private Sub btnLimpiarFecha_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLimpiarFecha.Click
        Try

            dgvFacturas.Rows(_fila).Cells("Prorroga").Value = ""
            gpbProrroga.Location = New System.Drawing.Point(0, 0)
            gpbProrroga.Visible = False
            Panel1.Enabled = True
            Botonera.Enabled = True
            _fila = -1
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Closes the panel and leaves the row's Prorroga as it was.
    ''' </summary>
    Private Sub btnCancelarProrroga_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelarProrroga.Click
        Try

            gpbProrroga.Location = New System.Drawing.Point(0, 0)
            gpbProrroga.Visible = False
            Panel1.Enabled = True
            Botonera.Enabled = True
            _fila = -1
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
