''' <summary>
''' Lets the user split a document's amount into installment schedules on up to three tabs (IVA, net
''' and total) and saves them through a clsLeche.Liquidacion instance. On load, the amount in
''' txtTotal is split into net and IVA, the controls are reset, and any schedule already stored for
''' idDocto is loaded into the grids. The check boxes chkTotal, chkNeto and chkIva decide which tabs
''' are attached to TabControl1: Total excludes the other two, while Net and IVA can be shown
''' together. Each Calcular button fills its grid in one of two ways: equal installments on monthly
''' or half-monthly dates, or a single row that the user extends by hand, checked cell by cell in
''' CellEndEdit. Grabar collects the rows of all three grids into one DTO tagged by type, saves it,
''' adds the amounts due before the period cutoff to Apagar and closes the form.
''' </summary>
Public Class Cuotas
    ''' <summary>
    ''' Read as at least three dash-separated parts: part 0 is used as the year and part 1 as the
    ''' month of the cutoff date, and part 2 chooses the cutoff day; with fewer parts every Calcular
    ''' button and Grabar throws at the first Split index and only shows a message.
    ''' </summary>
    Public periodo As String = "" ' Encuatra EN FRMSALDO
    ''' <summary>
    ''' One instance serves both the lookup in mostrar_datos and the save in Grabar_Click; Load sets
    ''' its connection string before either is used.
    ''' </summary>
    Dim _clsliquidacion As New clsLeche.Liquidacion
    ''' <summary>
    ''' Key passed to BuscarCuotas when loading and stored as SALD_ID when saving, so it must be set
    ''' before the form loads.
    ''' </summary>
    Public idDocto As Integer = 0   ' Encuentra en FrmSaldos
    ''' <summary>
    ''' Running sum of installment amounts due before the cutoff, increased by Grabar_Click; nothing
    ''' in this class resets it, so each save adds to what it already holds.
    ''' </summary>
    Public Apagar As Decimal = 0

    ''' <summary>
    ''' Defaults from limpiar_campos are applied before mostrar_datos so stored values overwrite
    ''' them; any failure, including a non-numeric txtTotal, is only shown in a message box and
    ''' leaves the form partly set up.
    ''' </summary>
    Private Sub Cuotas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Cargar_Variables()
            ConfiguraFRM(Me, False, False, False, False)
            bGrabar = "S"
            ConfiguraBotonera(Botonera)
            limpiar_campos()
            _clsliquidacion.strConexion = str_Conexion

            ' Splits the total into a net part and a remainder: a total of 119000 gives net 119000
            ' / 1.19 = 100000 and IVA 119000 - 100000 = 19000; taking IVA as the difference means
            ' that for a whole-number total, net plus IVA add back to it exactly.
            txtNeto.Text = Math.Round(Convert.ToDecimal(txtTotal.Text) / 1.19, 0)
            txtIva.Text = Math.Round(Convert.ToDecimal(txtTotal.Text) - Convert.ToDecimal(txtNeto.Text), 0)
            ' Thousands separators are applied only after the IVA step has read txtNeto back as a
            ' number; later handlers turn these formatted texts back into numbers with
            ' Convert.ToDecimal, which relies on the current culture's group separator.
            txtNeto.Text = Format(Convert.ToDecimal(txtNeto.Text), "##,##0")
            txtIva.Text = Format(Convert.ToDecimal(txtIva.Text), "##,##0")

            mostrar_datos()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the stored schedule for idDocto: when the lookup finds data, tables 1, 2 and 3 of
    ''' dsDataSetCuota fill the IVA, net and total grids, and each block first ticks its type's
    ''' check box so the tab is attached by the CheckedChanged handlers.
    ''' </summary>
    Private Sub mostrar_datos()
        Try
            _clsliquidacion.BuscarCuotas(idDocto)
            If _clsliquidacion.Existe = True Then
                ' Ticking chkIva unchecks chkTotal through chkIva_CheckedChanged, which clears the
                ' total grid; the total block runs last and, if it has rows, ticking chkTotal
                ' unchecks chkIva and chkNeto and clears their grids, so the order of these three
                ' blocks decides which grids keep their rows.
                If _clsliquidacion.dsDataSetCuota.Tables(1).Rows.Count > 0 Then
                    chkIva.Checked = True
                    ' The grid's own columns are kept; no columns are generated from the bound
                    ' table.
                    dgvCuotasIVA.AutoGenerateColumns = False
                    dgvCuotasIVA.DataSource = _clsliquidacion.dsDataSetCuota.Tables(1)
                    ' Due date, equal flag and mode are read from the first row only; Grabar_Click
                    ' writes the same check box values into every row of a grid, so the rows share
                    ' them.
                    dtpVencimientoIva.Value = _clsliquidacion.dsDataSetCuota.Tables(1).Rows(0).Item("CUTE_FECHA_VEN")
                    chkIgualesIva.Checked = _clsliquidacion.dsDataSetCuota.Tables(1).Rows(0).Item("CUTE_IGUALES")
                    ' The count is written after chkIgualesIva, because changing that check box
                    ' runs a handler that empties txtCuotasIva.
                    txtCuotasIva.Text = _clsliquidacion.dsDataSetCuota.Tables(1).Rows.Count
                    ' CUTE_MODO 0 selects half-monthly and any other value monthly, matching
                    ' Grabar_Click, which writes 1 when the monthly box is ticked and 0 otherwise.
                    If _clsliquidacion.dsDataSetCuota.Tables(1).Rows(0).Item("CUTE_MODO") = 0 Then
                        chkQuincenaIva.Checked = True
                    Else
                        chkMensualIVA.Checked = True
                    End If
                End If

                If _clsliquidacion.dsDataSetCuota.Tables(2).Rows.Count > 0 Then
                    chkNeto.Checked = True
                    dgvCuotasNeto.AutoGenerateColumns = False
                    dgvCuotasNeto.DataSource = _clsliquidacion.dsDataSetCuota.Tables(2)
                    dtpVencimientoNeto.Value = _clsliquidacion.dsDataSetCuota.Tables(2).Rows(0).Item("CUTE_FECHA_VEN")
                    chkIgualesNeto.Checked = _clsliquidacion.dsDataSetCuota.Tables(2).Rows(0).Item("CUTE_IGUALES")
                    txtCuotasNeto.Text = _clsliquidacion.dsDataSetCuota.Tables(2).Rows.Count
                    If _clsliquidacion.dsDataSetCuota.Tables(2).Rows(0).Item("CUTE_MODO") = 0 Then
                        chkQuincenaNeto.Checked = True
                    Else
                        chkMensualNeto.Checked = True
                    End If
                End If

                ' Same pattern for table 3; ticking chkTotal here is what unchecks the IVA and net
                ' boxes described above.
                If _clsliquidacion.dsDataSetCuota.Tables(3).Rows.Count > 0 Then
                    chkTotal.Checked = True
                    dgvCuotasTot.AutoGenerateColumns = False
                    dgvCuotasTot.DataSource = _clsliquidacion.dsDataSetCuota.Tables(3)
                    dtpVencimientoTot.Value = _clsliquidacion.dsDataSetCuota.Tables(3).Rows(0).Item("CUTE_FECHA_VEN")
                    chkIgualesTot.Checked = _clsliquidacion.dsDataSetCuota.Tables(3).Rows(0).Item("CUTE_IGUALES")
                    txtCuotasTot.Text = _clsliquidacion.dsDataSetCuota.Tables(3).Rows.Count
                    If _clsliquidacion.dsDataSetCuota.Tables(3).Rows(0).Item("CUTE_MODO") = 0 Then
                        chkQuincenaTot.Checked = True
                    Else
                        chkMensualTot.Checked = True
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

#Region "FUNCIONES"

    ''' <summary>
    ''' Restores the default state of all three tabs: only Total selected, installments not equal,
    ''' count box empty and disabled, half-monthly mode and empty grids; the check box assignments
    ''' also run their CheckedChanged handlers, which attach or detach the tabs.
    ''' </summary>
    Private Sub limpiar_campos()
        '------- Limpia Los Campos Generales

        '--------------------- -Comprobante Total
        txtCuotasTot.Text = ""
        chkIva.Checked = False  'CheckBox Para Que Aparesca el Procentaje Del Neto
        ' When this changes the value it raises chkTotal_CheckedChanged, which detaches the net
        ' and IVA tabs and attaches the Total tab.
        chkTotal.Checked = True  'CheckBox Para Que Aparesca el Procentaje Del Neto
        chkNeto.Checked = False 'CheckBox Para Que Aparesca el Procentaje Del Neto
        chkIgualesTot.Checked = False
        txtCuotasTot.Enabled = False
        chkQuincenaTot.Checked = True
        chkMensualTot.Checked = False
        ' The data source is cleared before Rows.Clear because a DataGridView does not allow
        ' clearing rows while bound, as it is after mostrar_datos has bound a table.
        dgvCuotasTot.DataSource = Nothing
        dgvCuotasTot.Rows.Clear()

        '----------------------Comprobante Neto
        txtCuotasNeto.Text = ""
        chkIgualesNeto.Checked = False
        txtCuotasNeto.Enabled = False
        chkQuincenaNeto.Checked = True
        chkMensualNeto.Checked = False
        dgvCuotasNeto.DataSource = Nothing
        dgvCuotasNeto.Rows.Clear()

        '--------------- Comprobante de IVA
        txtCuotasIva.Text = ""
        chkIgualesIva.Checked = False
        txtCuotasIva.Enabled = False
        chkQuincenaIva.Checked = True
        chkMensualIVA.Checked = False
        dgvCuotasIVA.DataSource = Nothing
        dgvCuotasIVA.Rows.Clear()

    End Sub

#End Region


#Region "COMPROBANTES NETO"
    '---------------- Evento Click para Mostrar Pestaña de Neto  y desactivar pestaña total
    Private Sub chkNeto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNeto.CheckedChanged
        Try
            ' Net may coexist with IVA but not with Total: the Total tab is detached, the IVA tab
            ' stays only while chkIva is ticked, and unchecking chkTotal clears the total schedule
            ' through its own handler.
            If chkNeto.Checked = True Then
                tabTotal.Parent = Nothing
                tabNeto.Parent = TabControl1
                If chkIva.Checked <> True Then
                    tabIVA.Parent = Nothing
                End If
                chkTotal.Checked = False
            Else
                ' The tab is detached and its controls return to the same defaults as
                ' limpiar_campos, so a later re-tick starts from an empty schedule and the cleared
                ' grid adds no rows in Grabar_Click.
                tabNeto.Parent = Nothing
                '------------------------------LIMPIANDO------------
                txtCuotasNeto.Text = ""
                chkIgualesNeto.Checked = False
                txtCuotasNeto.Enabled = False
                chkQuincenaNeto.Checked = True
                chkMensualNeto.Checked = False
                dgvCuotasNeto.DataSource = Nothing
                dgvCuotasNeto.Rows.Clear()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub chkNeto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNeto.Click

    End Sub
#End Region
#Region "COMPROBANTES TOTAL"
    '-----------Evento Click para Mostrar Pestaña de Total y Desactivar Pestañas Neto e IVA
    Private Sub chkTotal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTotal.CheckedChanged
        Try
            ' Total excludes both other schedules; unchecking chkIva and chkNeto runs their
            ' handlers, which clear those grids, so switching to Total discards any net or IVA
            ' installments already calculated.
            If chkTotal.Checked = True Then
                tabNeto.Parent = Nothing
                tabIVA.Parent = Nothing
                tabTotal.Parent = TabControl1
                chkIva.Checked = False
                chkNeto.Checked = False
            Else
                ' The total grid is reset when Total is unticked, whether by the user or because
                ' Net or IVA was chosen, so it is not saved alongside them.
                tabTotal.Parent = Nothing
                '------------------------------LIMPIANDO------------
                txtCuotasTot.Text = ""
                chkIgualesTot.Checked = False
                txtCuotasTot.Enabled = False
                chkQuincenaTot.Checked = True
                chkMensualTot.Checked = False
                dgvCuotasTot.DataSource = Nothing
                dgvCuotasTot.Rows.Clear()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region
#Region "COMPROBANTES IVA"
    '---------------Mostrar Pestaña de IVA y desactivar Pestaña Total
    Private Sub chkIva_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIva.CheckedChanged
        Try
            ' Mirror of chkNeto_CheckedChanged: the net tab stays only while chkNeto is ticked,
            ' and unchecking chkTotal clears the total grid.
            If chkIva.Checked = True Then
                If chkNeto.Checked <> True Then
                    tabNeto.Parent = Nothing
                End If
                tabTotal.Parent = Nothing
                tabIVA.Parent = TabControl1
                chkTotal.Checked = False
            Else
                ' Same reset as for the net tab when it is unticked.
                tabIVA.Parent = Nothing

                '------------------------------LIMPIANDO------------
                txtCuotasIva.Text = ""
                chkIgualesIva.Checked = False
                txtCuotasIva.Enabled = False
                chkQuincenaIva.Checked = True
                chkMensualIVA.Checked = False
                dgvCuotasIVA.DataSource = Nothing
                dgvCuotasIVA.Rows.Clear()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub chkIva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIva.Click

    End Sub
#End Region

#Region "QUINCENA Y MENSUAL AUTOMATICO TOTAL"
    Private Sub chkQuincena_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkQuincenaTot.CheckedChanged
        Try
            ' Keeps the half-monthly and monthly boxes of the Total tab mutually exclusive;
            ' together with the Click handlers below, the pair behaves like radio buttons.
            If chkQuincenaTot.Checked = True Then
                chkMensualTot.Checked = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub chkQuincena_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkQuincenaTot.Click
        ' A click on a ticked box toggles it off before Click is raised, so forcing it back on
        ' keeps one of the two modes selected at all times.
        chkQuincenaTot.Checked = True
    End Sub
    Private Sub chkMensual_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMensualTot.CheckedChanged
        Try
            If chkMensualTot.Checked = True Then
                chkQuincenaTot.Checked = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub chkMensual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMensualTot.Click
        chkMensualTot.Checked = True
    End Sub

#End Region

#Region "IGUALES TOTAL"
    ''' <summary>
    ''' The count box is usable only with equal installments; it is emptied in both branches so an
    ''' old count is not reused, and btnCalcular_Click refuses to build equal installments while it
    ''' is empty.
    ''' </summary>
    Private Sub chkIguales_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIgualesTot.CheckedChanged
        Try
            If chkIgualesTot.Checked = True Then
                txtCuotasTot.Text = ""
                txtCuotasTot.Enabled = True
            Else
                txtCuotasTot.Text = ""
                txtCuotasTot.Enabled = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region

#Region "BOTON CALCULAR TOTAL"
    ''' <summary>
    ''' Builds the total schedule. With equal installments it writes one row per installment, with
    ''' half-monthly or monthly dates and a running balance. Otherwise it writes a single row with a
    ''' zero amount and the whole balance and lets the user add rows, each checked by
    ''' dgvCuotasTot_CellEndEdit.
    ''' </summary>
    Private Sub btnCalcular_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalcularTot.Click
        Try
            ' Cutoff date string in dd/MM/yyyy built from parts 1 and 0 of periodo; parsing it
            ' here and in every later CDate depends on the current culture reading dates as
            ' day/month/year.
            Dim oFecha As String = "15/" & periodo.Split("-")(1) & "/" & periodo.Split("-")(0)
            ' Part 2 equal to "1" keeps day 15 as the cutoff; any other value moves the cutoff to
            ' the last day of that month.
            If periodo.Split("-")(2) = "1" Then
                oFecha = "15/" & periodo.Split("-")(1) & "/" & periodo.Split("-")(0)
            Else
                ' Year and month are parsed from the day-15 string above, and day 0 of month + 1
                ' rolls back to the last day of the month, for example 29 for month 2 of a leap
                ' year; month 12 gives month 13, which DateSerial carries into the next year,
                ' still yielding the 31st.
                oFecha = Format(DateSerial(Year(oFecha), Month(oFecha) + 1, 0), "dd/MM/yyyy")
            End If

            Dim valor_cuota As Decimal = 0
            Dim valor_cuota_aux As Decimal = 0
            ' The grid is unbound and emptied first so a recalculation replaces rows loaded by
            ' mostrar_datos or by a previous press instead of appending to them.
            dgvCuotasTot.DataSource = Nothing
            dgvCuotasTot.Rows.Clear()
            Dim fecha_vencimiento As Date = dtpVencimientoTot.Value.Date
            ' The second stream of due dates starts 15 days after the first due date.
            Dim fecha_quincena As Date = fecha_vencimiento.AddDays(15)
            ' The day numbers are kept as strings and passed unchanged to every
            ' Calcular_Proximo_Vcto call, so a day clamped in a short month returns to the
            ' original day later, for example 31, then 30 in a 30-day month, then 31 again.
            Dim fecha_vcto_1 As String = Format(fecha_vencimiento, "dd") '-> Obtiene Dia Del Vencimiento
            Dim fecha_vcto_2 As String = Format(fecha_quincena, "dd")          '-> Obtiene Dia Del Vencimiento

            ' Each flag stays True until its stream's first date has been used: the first use
            ' takes the start date as it is, and later uses advance it by one month.
            Dim periodo_mes As Boolean = True
            Dim periodo_quincena As Boolean = True

            If chkIgualesTot.Checked = True Then
                ' A count is required; a non-numeric value, zero, or a value outside the Int16
                ' range makes the conversion or division below throw, and the message is only
                ' shown in a box.
                If txtCuotasTot.Text = "" Then
                    Throw New Exception("Debe ingresar la cantidad de cuotas.")
                End If

                ' The amount is set only while chkTotal is ticked, which holds whenever the Total
                ' tab is visible; for example, 100000 in 3 installments gives round(33333.33) =
                ' 33333 each, with a starting balance of 100000.
                If chkTotal.Checked = True Then
                    'dentro de esta instruccion if calculamos el monto de cada cuota
                    valor_cuota = Math.Round(Convert.ToDecimal(txtTotal.Text) / Convert.ToInt16(txtCuotasTot.Text), 0)   'obtiene el valor de la cuota
                    ' valor_cuota_aux holds the balance not yet assigned, converted implicitly
                    ' from the formatted text.
                    valor_cuota_aux = txtTotal.Text
                End If

                ' flag picks the stream for the current row: False for the first-date stream, True
                ' for the 15-days-later stream. Half-monthly mode alternates and gives start,
                ' start + 15 days, start + 1 month, start + 15 days + 1 month, and so on; monthly
                ' mode never sets flag and gives start, start + 1 month, start + 2 months.
                Dim flag As Boolean = False
                ' The loop bound converts the text implicitly; a count of 1 runs once and goes
                ' straight to the last-installment branch.
                For i As Integer = 0 To txtCuotasTot.Text - 1
                    Dim fecha_aux As Date = fecha_vencimiento
                    If flag = False Then
                        If periodo_mes = True Then
                            fecha_aux = fecha_vencimiento
                            periodo_mes = False
                        Else
                            fecha_vencimiento = Calcular_Proximo_Vcto(fecha_vencimiento, fecha_vcto_1)
                            fecha_aux = fecha_vencimiento
                            ' Only half-monthly mode sends the next row to the second stream.
                            If chkMensualTot.Checked <> True Then
                                flag = True
                            End If
                        End If
                    Else
                        If periodo_quincena = True Then
                            fecha_aux = fecha_quincena
                            periodo_quincena = False
                        Else
                            fecha_quincena = Calcular_Proximo_Vcto(fecha_quincena, fecha_vcto_2)
                            fecha_aux = fecha_quincena
                        End If
                        flag = False
                    End If

                    ' The last installment takes whatever balance is left instead of the rounded
                    ' amount, so the amounts add up to the total: 100000 in 3 gives 33333 (balance
                    ' 66667), 33333 (balance 33334) and 33334 (balance 0).
                    If i = txtCuotasTot.Text - 1 Then
                        Dim estado As Integer = 0
                        ' estado is 1 for installments due strictly before the cutoff and 0 from
                        ' the cutoff on.
                        If fecha_aux < CDate(oFecha) Then
                            estado = 1
                        End If

                        '------------ACA CALCULAMOS LA ULTIMA CUOTA Y GUARDAMOS LA DIFERENCIA
                        dgvCuotasTot.Rows.Add(i + 1, Format(fecha_aux, "dd/MM/yyyy"), Format(Convert.ToDecimal(valor_cuota_aux), "##,##0"), Format(Convert.ToDecimal(0), "##,##0"), estado)

                    Else
                        Dim estado As Integer = 0
                        If fecha_aux < CDate(oFecha) Then
                            estado = 1
                        End If
                        ' The balance is reduced before the row is written, so each row shows what
                        ' remains after that installment.
                        valor_cuota_aux = valor_cuota_aux - valor_cuota

                        'capturamos el detalle de las cuotassss EN EL DATAGRID AuxiliercccC
                        dgvCuotasTot.Rows.Add(i + 1, Format(fecha_aux, "dd/MM/yyyy"), Format(Convert.ToDecimal(valor_cuota), "##,##0"), Format(Convert.ToDecimal(valor_cuota_aux), "##,##0"), estado)

                    End If

                    ' After the first row, half-monthly mode switches to the second stream; the
                    ' first row itself left flag False because periodo_mes was still True.
                    If i = 0 Then
                        If chkMensualTot.Checked <> True Then
                            flag = True
                        End If
                    End If
                Next i
                '---- BLOQUEAR DATA GRID PARA PERMITIR AGREGAR FILAS
                dgvCuotasTot.AllowUserToAddRows = False
            Else
                ' Manual mode: estado is judged on the picked due date alone.
                Dim estado As Integer = 0
                If fecha_vencimiento < CDate(oFecha) Then
                    estado = 1
                End If

                ' The balance shown is the amount of the ticked box checked last in this order, so
                ' with IVA and Net both ticked the net amount is used; the Valor column is written
                ' as 0 for the user to fill in.
                If chkIva.Checked = True Then
                    valor_cuota_aux = txtIva.Text
                End If
                If chkNeto.Checked = True Then
                    valor_cuota_aux = txtNeto.Text
                End If
                If chkTotal.Checked = True Then
                    valor_cuota_aux = txtTotal.Text
                End If
                dgvCuotasTot.Rows.Add(1, Format(fecha_vencimiento, "dd/MM/yyyy"), Format(Convert.ToDecimal(valor_cuota), "##,##0.00") _
                , Format(Convert.ToDecimal(valor_cuota_aux), "##,##0.00"), estado)
                ' New rows are allowed only in manual mode; each edit is checked by
                ' dgvCuotasTot_CellEndEdit against txtTotal.
                dgvCuotasTot.AllowUserToAddRows = True
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region
#Region "CALCULA EL PROCXIMO VENCIMIENTO TOTAL"
    ''' <summary>
    ''' Returns the date with day _DiaVcto in the month after _Fecha, stepping the day down until
    ''' the string parses: day 31 in a 30-day month gives 30, and day 30 or 31 in a 28-day month
    ''' gives 28. The string is converted implicitly to the returned Date, with the culture reading
    ''' it as day/month/year.
    ''' </summary>
    Public Function Calcular_Proximo_Vcto(ByVal _Fecha As Date, ByVal _DiaVcto As String) As Date
        Dim oFecha As String = _DiaVcto & "/" & Format(_Fecha.AddMonths(1), "MM/yyyy")
        Do While IsDate(oFecha) = False
            ' The "00" format keeps the day at two digits; _DiaVcto is a ByVal copy, so the
            ' caller's day string stays unchanged.
            _DiaVcto = Format(Val(_DiaVcto) - 1, "00") 'HASTA QUE ENCUENTRE EL DIA MAXIMO
            oFecha = _DiaVcto & "/" & Format(_Fecha.AddMonths(1), "MM/yyyy")
        Loop
        Return oFecha
    End Function
#End Region


#Region "NUMERICOS Y FECHAS TOTAL"
    ''' <summary>
    ''' Validates a manual edit in the total grid and keeps column 0 equal to the row position; bad
    ''' input is replaced, and the exception thrown serves only to reach the message box in the
    ''' Catch.
    ''' </summary>
    Private Sub dgvCuotasTot_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvCuotasTot.CellEndEdit
        Try
            dgvCuotasTot.Rows(e.RowIndex).Cells(0).Value = e.RowIndex + 1
            If dgvCuotasTot.Columns(e.ColumnIndex).Name = "Vencimiento" Then
                If Not IsDate(dgvCuotasTot.Rows(e.RowIndex).Cells("Vencimiento").Value) Then
                    ' An invalid date is replaced by today's date in dd/MM/yyyy before the message
                    ' is shown.
                    dgvCuotasTot.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Format(Now, "dd/MM/yyyy")
                    Throw New Exception("El Valor ingresado debe ser una fecha valida. (dd/MM/yyyy)")
                End If
            End If
            If dgvCuotasTot.Columns(e.ColumnIndex).Name = "Valor" Then
                Dim suma_valor As Decimal = 0

                ' A non-numeric amount becomes 0.
                If Not IsNumeric(dgvCuotasTot.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then
                    dgvCuotasTot.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = 0
                    Throw New Exception("Debe ingresar un valor numerico.")
                End If

                ' Sums Valor over this row and every row numbered before it, which gives the
                ' amount assigned up to this installment.
                For Each fila As DataGridViewRow In dgvCuotasTot.Rows
                    If fila.Cells(0).Value <= dgvCuotasTot.Rows(e.RowIndex).Cells(0).Value Then

                        suma_valor = suma_valor + Convert.ToDecimal(fila.Cells("Valor").Value)
                    End If
                Next
                ' When the running sum exceeds the total, the edited amount is discarded and Saldo
                ' shows the balance before this row: with total 100000, earlier rows of 40000 and
                ' 50000 and a new 20000, the sum is 110000, Saldo = 100000 - 110000 + 20000 =
                ' 10000, and the amount is reset to 0.
                If Convert.ToDecimal(suma_valor) > Convert.ToDecimal(txtTotal.Text) Then
                    dgvCuotasTot.Rows(e.RowIndex).Cells("Saldo").Value = Convert.ToDecimal(txtTotal.Text) - Convert.ToDecimal(suma_valor) _
                                                                        + Convert.ToDecimal(dgvCuotasTot.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
                    dgvCuotasTot.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = 0
                    Throw New Exception("El valor de la cuota exede el monto a pagar.")
                Else
                    ' Only the edited row's Saldo changes; rows after it keep the balance they
                    ' already had.
                    dgvCuotasTot.Rows(e.RowIndex).Cells("Saldo").Value = Convert.ToDecimal(txtTotal.Text) - Convert.ToDecimal(suma_valor)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region

#Region "BOTON CALCULAR NETO"
    ''' <summary>
    ''' Same algorithm as btnCalcular_Click, applied to dtpVencimientoNeto, the net amount, the net
    ''' grid and the net check boxes.
    ''' </summary>
    Private Sub btnCalcularNeto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalcularNeto.Click
        Try
            Dim oFecha As String = "15/" & periodo.Split("-")(1) & "/" & periodo.Split("-")(0)
            If periodo.Split("-")(2) = "1" Then
                oFecha = "15/" & periodo.Split("-")(1) & "/" & periodo.Split("-")(0)
            Else
                oFecha = Format(DateSerial(Year(oFecha), Month(oFecha) + 1, 0), "dd/MM/yyyy")
            End If

            Dim valor_cuota As Decimal = 0
            Dim valor_cuota_aux As Decimal = 0
            dgvCuotasNeto.DataSource = Nothing
            dgvCuotasNeto.Rows.Clear()
            Dim fecha_vencimiento As Date = dtpVencimientoNeto.Value.Date
            Dim fecha_quincena As Date = fecha_vencimiento.AddDays(15)
            Dim fecha_vcto_1 As String = Format(fecha_vencimiento, "dd") '-> Obtiene Dia Del Vencimiento
            Dim fecha_vcto_2 As String = Format(fecha_quincena, "dd")          '-> Obtiene Dia Del Vencimiento

            Dim periodo_mes As Boolean = True
            Dim periodo_quincena As Boolean = True

            If chkIgualesNeto.Checked = True Then
                If txtCuotasNeto.Text = "" Then
                    Throw New Exception("Debe ingresar la cantidad de cuotas.")
                End If

                ' The installment amount is set only while chkNeto is ticked, which holds whenever
                ' this tab is shown.
                If chkNeto.Checked = True Then
                    'dentro de esta instruccion if calculamos el monto de cada cuota
                    valor_cuota = Math.Round(Convert.ToDecimal(txtNeto.Text) / Convert.ToInt16(txtCuotasNeto.Text), 0)   'obtiene el valor de la cuota
                    valor_cuota_aux = txtNeto.Text
                End If

                Dim flag As Boolean = False
                For i As Integer = 0 To txtCuotasNeto.Text - 1
                    Dim fecha_aux As Date = fecha_vencimiento
                    If flag = False Then
                        If periodo_mes = True Then
                            fecha_aux = fecha_vencimiento
                            periodo_mes = False
                        Else
                            fecha_vencimiento = Calcular_Proximo_Vcto(fecha_vencimiento, fecha_vcto_1)
                            fecha_aux = fecha_vencimiento
                            If chkMensualNeto.Checked <> True Then
                                flag = True
                            End If
                        End If
                    Else
                        If periodo_quincena = True Then
                            fecha_aux = fecha_quincena
                            periodo_quincena = False
                        Else
                            fecha_quincena = Calcular_Proximo_Vcto(fecha_quincena, fecha_vcto_2)
                            fecha_aux = fecha_quincena
                        End If
                        flag = False
                    End If

                    If i = txtCuotasNeto.Text - 1 Then
                        Dim estado As Integer = 0
                        If fecha_aux < CDate(oFecha) Then
                            estado = 1
                        End If

                        '------------ACA CALCULAMOS LA ULTIMA CUOTA Y GUARDAMOS LA DIFERENCIA
                        dgvCuotasNeto.Rows.Add(i + 1, Format(fecha_aux, "dd/MM/yyyy"), Format(Convert.ToDecimal(valor_cuota_aux), "##,##0"), Format(Convert.ToDecimal(0), "##,##0"), estado)

                    Else
                        Dim estado As Integer = 0
                        If fecha_aux < CDate(oFecha) Then
                            estado = 1
                        End If
                        valor_cuota_aux = valor_cuota_aux - valor_cuota

                        'capturamos el detalle de las cuotass EN EL DATAGRID AuxiliercccC
                        dgvCuotasNeto.Rows.Add(i + 1, Format(fecha_aux, "dd/MM/yyyy"), Format(Convert.ToDecimal(valor_cuota), "##,##0"), Format(Convert.ToDecimal(valor_cuota_aux), "##,##0"), estado)

                    End If

                    If i = 0 Then
                        If chkMensualNeto.Checked <> True Then
                            flag = True
                        End If
                    End If
                Next i
                dgvCuotasNeto.AllowUserToAddRows = False
            Else
                Dim estado As Integer = 0
                If fecha_vencimiento < CDate(oFecha) Then
                    estado = 1
                End If

                ' Same precedence as in the total handler: a ticked Total overrides Net, and Net
                ' overrides IVA.
                If chkIva.Checked = True Then
                    valor_cuota_aux = txtIva.Text
                End If
                If chkNeto.Checked = True Then
                    valor_cuota_aux = txtNeto.Text
                End If
                If chkTotal.Checked = True Then
                    valor_cuota_aux = txtTotal.Text
                End If
                dgvCuotasNeto.Rows.Add(1, Format(fecha_vencimiento, "dd/MM/yyyy"), Format(Convert.ToDecimal(valor_cuota), "##,##0.00") _
                , Format(Convert.ToDecimal(valor_cuota_aux), "##,##0.00"), estado)
                dgvCuotasNeto.AllowUserToAddRows = True
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region
#Region "IGUALES CHECKEDCHAGED NETO"
    ''' <summary>
    ''' Same rule as chkIguales_CheckedChanged, for the net count box.
    ''' </summary>
    Private Sub chkIgualesNeto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIgualesNeto.CheckedChanged
        Try
            If chkIgualesNeto.Checked = True Then
                txtCuotasNeto.Text = ""
                txtCuotasNeto.Enabled = True
            Else
                txtCuotasNeto.Text = ""
                txtCuotasNeto.Enabled = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region
#Region "NUMERICOS Y FECHAS NETO"
    ''' <summary>
    ''' Same checks as dgvCuotasTot_CellEndEdit, with txtNeto as the ceiling.
    ''' </summary>
    Private Sub dgvCuotasNeto_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvCuotasNeto.CellEndEdit
        Try
            dgvCuotasNeto.Rows(e.RowIndex).Cells(0).Value = e.RowIndex + 1
            If dgvCuotasNeto.Columns(e.ColumnIndex).Name = "Vencimiento" Then
                If Not IsDate(dgvCuotasNeto.Rows(e.RowIndex).Cells("Vencimiento").Value) Then
                    dgvCuotasNeto.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Format(Now, "dd/MM/yyyy")
                    Throw New Exception("El Valor ingresado debe ser una fecha valida. (dd/MM/yyyy)")
                End If
            End If
            If dgvCuotasNeto.Columns(e.ColumnIndex).Name = "Valor" Then
                Dim suma_valor As Decimal = 0

                If Not IsNumeric(dgvCuotasNeto.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then
                    dgvCuotasNeto.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = 0
                    Throw New Exception("Debe ingresar un valor numerico.")
                End If

                For Each fila As DataGridViewRow In dgvCuotasNeto.Rows
                    If fila.Cells(0).Value <= dgvCuotasNeto.Rows(e.RowIndex).Cells(0).Value Then

                        suma_valor = suma_valor + Convert.ToDecimal(fila.Cells("Valor").Value)
                    End If
                Next
                If Convert.ToDecimal(suma_valor) > Convert.ToDecimal(txtNeto.Text) Then
                    dgvCuotasNeto.Rows(e.RowIndex).Cells("Saldo").Value = Convert.ToDecimal(txtNeto.Text) - Convert.ToDecimal(suma_valor) _
                                                                        + Convert.ToDecimal(dgvCuotasNeto.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
                    dgvCuotasNeto.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = 0
                    Throw New Exception("El valor de la cuota exede el monto a pagar.")
                Else
                    dgvCuotasNeto.Rows(e.RowIndex).Cells("Saldo").Value = Convert.ToDecimal(txtNeto.Text) - Convert.ToDecimal(suma_valor)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region
#Region "QUINCENA Y MENSUAL AUTOMATICO NETO"
    ''' <summary>
    ''' Keeps the net mode boxes exclusive; with no Click handlers here, clicking the ticked box
    ''' clears it and leaves neither ticked, which btnCalcularNeto_Click treats as half-monthly and
    ''' Grabar_Click saves as mode 0.
    ''' </summary>
    Private Sub chkMensualNeto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMensualNeto.CheckedChanged
        Try
            If chkMensualNeto.Checked = True Then
                chkQuincenaNeto.Checked = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub chkQuincenaNeto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkQuincenaNeto.CheckedChanged
        Try
            If chkQuincenaNeto.Checked = True Then
                chkMensualNeto.Checked = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region

#Region "NUMERICOS Y FECHAS IVA"
    ''' <summary>
    ''' Same checks as dgvCuotasTot_CellEndEdit, with txtIva as the ceiling.
    ''' </summary>
    Private Sub dgvCuotasIVA_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvCuotasIVA.CellEndEdit
        Try
            dgvCuotasIVA.Rows(e.RowIndex).Cells(0).Value = e.RowIndex + 1
            If dgvCuotasIVA.Columns(e.ColumnIndex).Name = "Vencimiento" Then
                If Not IsDate(dgvCuotasIVA.Rows(e.RowIndex).Cells("Vencimiento").Value) Then
                    dgvCuotasIVA.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Format(Now, "dd/MM/yyyy")
                    Throw New Exception("El Valor ingresado debe ser una fecha valida. (dd/MM/yyyy)")
                End If
            End If
            If dgvCuotasIVA.Columns(e.ColumnIndex).Name = "Valor" Then
                Dim suma_valor As Decimal = 0

                If Not IsNumeric(dgvCuotasIVA.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then
                    dgvCuotasIVA.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = 0
                    Throw New Exception("Debe ingresar un valor numerico.")
                End If

                For Each fila As DataGridViewRow In dgvCuotasIVA.Rows
                    If fila.Cells(0).Value <= dgvCuotasIVA.Rows(e.RowIndex).Cells(0).Value Then

                        suma_valor = suma_valor + Convert.ToDecimal(fila.Cells("Valor").Value)
                    End If
                Next
                If Convert.ToDecimal(suma_valor) > Convert.ToDecimal(txtIva.Text) Then
                    dgvCuotasIVA.Rows(e.RowIndex).Cells("Saldo").Value = Convert.ToDecimal(txtIva.Text) - Convert.ToDecimal(suma_valor) _
                                                                        + Convert.ToDecimal(dgvCuotasIVA.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
                    dgvCuotasIVA.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = 0
                    Throw New Exception("El valor de la cuota exede el monto a pagar.")
                Else
                    dgvCuotasIVA.Rows(e.RowIndex).Cells("Saldo").Value = Convert.ToDecimal(txtIva.Text) - Convert.ToDecimal(suma_valor)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region
#Region "BOTON CALCULAR IVA"
    ''' <summary>
    ''' Same algorithm as btnCalcular_Click, applied to the IVA date picker, amount, grid and check
    ''' boxes.
    ''' </summary>
    Private Sub btnCalcularIVA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalcularIVA.Click
        Try
            Dim oFecha As String = "15/" & periodo.Split("-")(1) & "/" & periodo.Split("-")(0)
            If periodo.Split("-")(2) = "1" Then
                oFecha = "15/" & periodo.Split("-")(1) & "/" & periodo.Split("-")(0)
            Else
                oFecha = Format(DateSerial(Year(oFecha), Month(oFecha) + 1, 0), "dd/MM/yyyy")
            End If

            Dim valor_cuota As Decimal = 0
            Dim valor_cuota_aux As Decimal = 0
            dgvCuotasIVA.DataSource = Nothing
            dgvCuotasIVA.Rows.Clear()
            Dim fecha_vencimiento As Date = dtpVencimientoIva.Value.Date
            Dim fecha_quincena As Date = fecha_vencimiento.AddDays(15)
            Dim fecha_vcto_1 As String = Format(fecha_vencimiento, "dd") '-> Obtiene Dia Del Vencimiento
            Dim fecha_vcto_2 As String = Format(fecha_quincena, "dd")          '-> Obtiene Dia Del Vencimiento

            Dim periodo_mes As Boolean = True
            Dim periodo_quincena As Boolean = True

            If chkIgualesIva.Checked = True Then
                If txtCuotasIva.Text = "" Then
                    Throw New Exception("Debe ingresar la cantidad de cuotas.")
                End If

                If chkIva.Checked = True Then
                    'dentro de esta instruccion if calculamos el monto de cada cuota
                    valor_cuota = Math.Round(Convert.ToDecimal(txtIva.Text) / Convert.ToInt16(txtCuotasIva.Text), 0)   'obtiene el valor de la cuota
                    valor_cuota_aux = txtIva.Text
                End If

                Dim flag As Boolean = False
                For i As Integer = 0 To txtCuotasIva.Text - 1
                    Dim fecha_aux As Date = fecha_vencimiento
                    If flag = False Then
                        If periodo_mes = True Then
                            fecha_aux = fecha_vencimiento
                            periodo_mes = False
                        Else
                            fecha_vencimiento = Calcular_Proximo_Vcto(fecha_vencimiento, fecha_vcto_1)
                            fecha_aux = fecha_vencimiento
                            If chkMensualIVA.Checked <> True Then
                                flag = True
                            End If
                        End If
                    Else
                        If periodo_quincena = True Then
                            fecha_aux = fecha_quincena
                            periodo_quincena = False
                        Else
                            fecha_quincena = Calcular_Proximo_Vcto(fecha_quincena, fecha_vcto_2)
                            fecha_aux = fecha_quincena
                        End If
                        flag = False
                    End If

                    If i = txtCuotasIva.Text - 1 Then
                        Dim estado As Integer = 0
                        If fecha_aux < CDate(oFecha) Then
                            estado = 1
                        End If

                        '------------ACA CALCULAMOS LA ULTIMA CUOTA Y GUARDAMOS LA DIFERENCIA
                        dgvCuotasIVA.Rows.Add(i + 1, Format(fecha_aux, "dd/MM/yyyy"), Format(Convert.ToDecimal(valor_cuota_aux), "##,##0"), Format(Convert.ToDecimal(0), "##,##0"), estado)

                    Else
                        Dim estado As Integer = 0
                        If fecha_aux < CDate(oFecha) Then
                            estado = 1
                        End If
                        valor_cuota_aux = valor_cuota_aux - valor_cuota

                        'capturamos el detalle de las cuotass EN EL DATAGRID AuxiliercccC
                        dgvCuotasIVA.Rows.Add(i + 1, Format(fecha_aux, "dd/MM/yyyy"), Format(Convert.ToDecimal(valor_cuota), "##,##0"), Format(Convert.ToDecimal(valor_cuota_aux), "##,##0"), estado)

                    End If

                    If i = 0 Then
                        If chkMensualIVA.Checked <> True Then
                            flag = True
                        End If
                    End If
                Next i
                dgvCuotasIVA.AllowUserToAddRows = False
            Else
                Dim estado As Integer = 0
                If fecha_vencimiento < CDate(oFecha) Then
                    estado = 1
                End If

                ' The IVA check comes last here, so when IVA and Net are both ticked the IVA
                ' amount becomes the balance, whereas the net and total handlers use the net
                ' amount in that case.
                If chkNeto.Checked = True Then
                    valor_cuota_aux = txtNeto.Text
                End If
                If chkTotal.Checked = True Then
                    valor_cuota_aux = txtTotal.Text
                End If
                If chkIva.Checked = True Then
                    valor_cuota_aux = txtIva.Text
                End If
                dgvCuotasIVA.Rows.Add(1, Format(fecha_vencimiento, "dd/MM/yyyy"), Format(Convert.ToDecimal(valor_cuota), "##,##0.00") _
                , Format(Convert.ToDecimal(valor_cuota_aux), "##,##0.00"), estado)
                dgvCuotasIVA.AllowUserToAddRows = True
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region
#Region "IGUALESCHECKEDCHANGED"
    ''' <summary>
    ''' Same rule as chkIguales_CheckedChanged, for the IVA count box.
    ''' </summary>
    Private Sub chkIgualesIva_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIgualesIva.CheckedChanged
        Try
            If chkIgualesIva.Checked = True Then
                txtCuotasIva.Text = ""
                txtCuotasIva.Enabled = True
            Else
                txtCuotasIva.Text = ""
                txtCuotasIva.Enabled = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

#End Region
#Region "TILDE QUINCENA MENSUAL IVA"

    Private Sub chkMensualIVA_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMensualIVA.CheckedChanged
        Try
            If chkMensualIVA.Checked = True Then
                chkQuincenaIva.Checked = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub chkQuincenaIva_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkQuincenaIva.CheckedChanged
        Try
            If chkQuincenaIva.Checked = True Then
                chkMensualIVA.Checked = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same forcing as the Total pair, so one IVA mode stays selected.
    ''' </summary>
    Private Sub chkMensualIVA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMensualIVA.Click
        chkMensualIVA.Checked = True
    End Sub

    Private Sub chkQuincenaIva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkQuincenaIva.Click
        chkQuincenaIva.Checked = True
    End Sub

#End Region

    ''' <summary>
    ''' Gathers the rows of all three grids into one DTO, saves it, then adds to Apagar the
    ''' installments due before the cutoff and closes the form; any exception, including one from
    ''' the save, is shown and the form stays open.
    ''' </summary>
    Private Sub Grabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grabar.Click
        Try
            ' Same cutoff as in the Calcular buttons, used afterwards for Apagar.
            Dim oFecha As String = "15/" & periodo.Split("-")(1) & "/" & periodo.Split("-")(0)
            If periodo.Split("-")(2) = "1" Then
                oFecha = "15/" & periodo.Split("-")(1) & "/" & periodo.Split("-")(0)
            Else
                oFecha = Format(DateSerial(Year(oFecha), Month(oFecha) + 1, 0), "dd/MM/yyyy")
            End If

            ' A fresh DTO for each save carries the three amounts from the formatted text boxes
            ' and idDocto as SALD_ID.
            _clsliquidacion.DTOCuota = New clsLeche.dtoCuotas
            _clsliquidacion.DTOCuota.CUTE_IVA = txtIva.Text
            _clsliquidacion.DTOCuota.CUTE_NETO = txtNeto.Text
            _clsliquidacion.DTOCuota.CUTE_TOTAL = txtTotal.Text
            _clsliquidacion.DTOCuota.SALD_ID = idDocto

            ' If Detalle starts as Nothing, ReDim to -1 turns it into an empty array, so Length
            ' starts at 0.
            If _clsliquidacion.DTOCuota.Detalle Is Nothing Then
                ReDim _clsliquidacion.DTOCuota.Detalle(-1)
            End If

            Dim cant As Integer
            For Each fila As DataGridViewRow In dgvCuotasIVA.Rows
                If fila.IsNewRow Then Continue For
                ' The array grows by one element per row and skips the placeholder row for new
                ' entries; rows are appended IVA first, then net, then total.
                cant = _clsliquidacion.DTOCuota.Detalle.Length + 1
                Array.Resize(_clsliquidacion.DTOCuota.Detalle, cant)

                _clsliquidacion.DTOCuota.Detalle(cant - 1) = New clsLeche.dtoCuotasReg
                _clsliquidacion.DTOCuota.Detalle(cant - 1).CUDE_ID = fila.Cells("CUDE_IDiva").Value
                ' Each row goes out with CUTA_ID 0 and its own CUDE_ID cell value; IVA rows carry
                ' CUTE_TIPO 0, net rows 1 and total rows 2.
                _clsliquidacion.DTOCuota.Detalle(cant - 1).CUTA_ID = 0
                _clsliquidacion.DTOCuota.Detalle(cant - 1).CUTE_ESTADO = fila.Cells("CUTE_ESTADOiva").Value
                _clsliquidacion.DTOCuota.Detalle(cant - 1).CUTE_FECHA_VEN = Format(CDate(fila.Cells("CUTE_FECHA_VENiva").Value), "dd/MM/yyyy")
                ' The equal flag and mode come from the tab's check boxes, so every row of a grid
                ' shares them, which mostrar_datos relies on when it reads them from the first
                ' row.
                _clsliquidacion.DTOCuota.Detalle(cant - 1).CUTE_IGUALES = IIf(chkIgualesIva.Checked = True, 1, 0)
                _clsliquidacion.DTOCuota.Detalle(cant - 1).CUTE_MODO = IIf(chkMensualIVA.Checked = True, 1, 0)
                _clsliquidacion.DTOCuota.Detalle(cant - 1).CUTE_MONTO = fila.Cells("CUTE_MONTOiva").Value
                _clsliquidacion.DTOCuota.Detalle(cant - 1).CUTE_NRO = fila.Cells("CUTE_NROiva").Value
                _clsliquidacion.DTOCuota.Detalle(cant - 1).CUTE_SALDO = fila.Cells("CUTE_SALDOiva").Value
                _clsliquidacion.DTOCuota.Detalle(cant - 1).CUTE_TIPO = 0
            Next

            For Each fila As DataGridViewRow In dgvCuotasNeto.Rows
                If fila.IsNewRow Then Continue For
                cant = _clsliquidacion.DTOCuota.Detalle.Length + 1
                Array.Resize(_clsliquidacion.DTOCuota.Detalle, cant)
                _clsliquidacion.DTOCuota.Detalle(cant - 1) = New clsLeche.dtoCuotasReg
                _clsliquidacion.DTOCuota.Detalle(cant - 1).CUDE_ID = fila.Cells("CUDE_IDneto").Value
                _clsliquidacion.DTOCuota.Detalle(cant - 1).CUTA_ID = 0
                _clsliquidacion.DTOCuota.Detalle(cant - 1).CUTE_ESTADO = fila.Cells("CUTE_ESTADOneto").Value
                _clsliquidacion.DTOCuota.Detalle(cant - 1).CUTE_FECHA_VEN = Format(CDate(fila.Cells("CUTE_FECHA_VENneto").Value), "dd/MM/yyyy")
                _clsliquidacion.DTOCuota.Detalle(cant - 1).CUTE_IGUALES = IIf(chkIgualesNeto.Checked = True, 1, 0)
                _clsliquidacion.DTOCuota.Detalle(cant - 1).CUTE_MODO = IIf(chkMensualNeto.Checked = True, 1, 0)
                _clsliquidacion.DTOCuota.Detalle(cant - 1).CUTE_MONTO = fila.Cells("CUTE_MONTOneto").Value
                _clsliquidacion.DTOCuota.Detalle(cant - 1).CUTE_NRO = fila.Cells("CUTE_NROneto").Value
                _clsliquidacion.DTOCuota.Detalle(cant - 1).CUTE_SALDO = fila.Cells("CUTE_SALDOneto").Value
                _clsliquidacion.DTOCuota.Detalle(cant - 1).CUTE_TIPO = 1
            Next

            For Each fila As DataGridViewRow In dgvCuotasTot.Rows
                If fila.IsNewRow Then Continue For
                cant = _clsliquidacion.DTOCuota.Detalle.Length + 1
                Array.Resize(_clsliquidacion.DTOCuota.Detalle, cant)

                _clsliquidacion.DTOCuota.Detalle(cant - 1) = New clsLeche.dtoCuotasReg
                _clsliquidacion.DTOCuota.Detalle(cant - 1).CUDE_ID = fila.Cells("CUDE_IDtot").Value
                _clsliquidacion.DTOCuota.Detalle(cant - 1).CUTA_ID = 0
                _clsliquidacion.DTOCuota.Detalle(cant - 1).CUTE_ESTADO = fila.Cells("CUTE_ESTADOtot").Value
                _clsliquidacion.DTOCuota.Detalle(cant - 1).CUTE_FECHA_VEN = Format(CDate(fila.Cells("CUTE_FECHA_VENtot").Value), "dd/MM/yyyy")
                _clsliquidacion.DTOCuota.Detalle(cant - 1).CUTE_IGUALES = IIf(chkIgualesTot.Checked = True, 1, 0)
                _clsliquidacion.DTOCuota.Detalle(cant - 1).CUTE_MODO = IIf(chkMensualTot.Checked = True, 1, 0)
                _clsliquidacion.DTOCuota.Detalle(cant - 1).CUTE_MONTO = fila.Cells("CUTE_MONTOtot").Value
                _clsliquidacion.DTOCuota.Detalle(cant - 1).CUTE_NRO = fila.Cells("CUTE_NROtot").Value
                _clsliquidacion.DTOCuota.Detalle(cant - 1).CUTE_SALDO = fila.Cells("CUTE_SALDOtot").Value
                _clsliquidacion.DTOCuota.Detalle(cant - 1).CUTE_TIPO = 2
            Next

            ' The confirmation message appears only when the save returns without throwing.
            _clsliquidacion.grabarCuotas()
            MsgBox("Datos Grabados")

            ' CALCULANDO TOTAL VENCIDO ----
            For Each fila As DataGridViewRow In dgvCuotasIVA.Rows
                ' Each installment due strictly before the cutoff adds its amount to Apagar.
                If CDate(fila.Cells("CUTE_FECHA_VENiva").Value) < CDate(oFecha) Then
                    Apagar += Convert.ToDecimal(fila.Cells("CUTE_MONTOiva").Value)
                End If
            Next
            For Each fila As DataGridViewRow In dgvCuotasNeto.Rows
                If CDate(fila.Cells("CUTE_FECHA_VENneto").Value) < CDate(oFecha) Then
                    Apagar += Convert.ToDecimal(fila.Cells("CUTE_MONTOneto").Value)
                End If
            Next
            For Each fila As DataGridViewRow In dgvCuotasTot.Rows
                If CDate(fila.Cells("CUTE_FECHA_VENtot").Value) < CDate(oFecha) Then
                    Apagar += Convert.ToDecimal(fila.Cells("CUTE_MONTOtot").Value)
                End If
            Next
            ' With only IVA scheduled the whole net amount is added, and with only Net scheduled
            ' the whole IVA amount, so the part without a schedule counts as due in full; when
            ' Total is ticked nothing extra is added.
            If chkNeto.Checked = False And chkTotal.Checked = False And chkIva.Checked = True Then
                Apagar += Convert.ToDecimal(txtNeto.Text)
            End If
            If chkNeto.Checked = True And chkTotal.Checked = False And chkIva.Checked = False Then
                Apagar += Convert.ToDecimal(txtIva.Text)
            End If

            ' Resets the controls before closing; Apagar keeps its value on the instance.
            limpiar_campos()
            Me.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
