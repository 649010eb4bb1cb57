''' <summary>AlmeRio's settlement of a producer for the active fortnight (ConfecLiquidacion) with an
''' invoice split into instalments (Cuotas) and an extended document, and the rules they rest on.</summary>
Public Class LiquidacionTests
    Inherits PruebaLeche

    ''' <summary>Cut-off of a fortnight: the 15th, or the month's last day for the second.</summary>
    Private Shared Function Corte(ByVal Activo As clsLeche.dtoControlPeriodo) As Date
        Dim Inicio As Date = Date.ParseExact(Activo.COPE_PERIODO & "-01", "yyyy-MM-dd", Nothing)
        Return If(Activo.COPE_NROQUINCENA = 1, Inicio.AddDays(14), Inicio.AddMonths(1).AddDays(-1))
    End Function

    <Fact>
    Public Sub LiquidacionConCuotasYProrrogaSeGrabaYSeEncuentraConSusMontos()
        Dim Per = Activo(), Hoy As Date = Corte(Per)
        Dim Prod As Integer = Productor(119301, "Prueba Liquidacion")
        Produccion(CInt(Per.COPE_ID), 1, Prod, 3125, 320)
        Produccion(CInt(Per.COPE_ID), 2, Prod, 1562.5D, 320)
        Dim Emision As Date = Hoy.AddDays(1 - Hoy.Day)
        Documento(Prod, 9301, Emision, 238000)
        Documento(Prod, 9302, Emision.AddDays(1), 119000)
        Documento(Prod, 9303, Emision.AddDays(2), 50000, "NDB")

        Dim f As AlmeRio.ConfecLiquidacion = CType(Abrir("ConfecLiquidacion"), AlmeRio.ConfecLiquidacion)
        Assert.Equal(Per.COPE_PERIODO, f.txtPeriodo.Text)
        f.txtCodCooper.Text = "119301"
        Assert.Empty(Salir(f.txtCodCooper))
        Assert.Equal("Prueba Liquidacion", f.txtRazonSocial.Text)
        Assert.Equal(3, f.dgvFacturas.Rows.Count)

        ' The first invoice in two monthly instalments, the first one due before the cut-off.
        f.tabControl.SelectedTab = f.tabFacturas
        Marcar(f.dgvFacturas, "Seleccion", 0)
        Assert.Equal({"Datos Grabados"}, Mensajes(Sub() Dialogo(Of AlmeRio.Cuotas)(Sub() f.cmdCuotas.PerformClick(),
                                                                              Sub(q)
                                                                                  q.chkIgualesTot.Checked = True
                                                                                  q.txtCuotasTot.Text = "2"
                                                                                  q.chkMensualTot.Checked = True
                                                                                  q.dtpVencimientoTot.Value = Hoy.AddDays(-5)
                                                                                  q.btnCalcularTot.PerformClick()
                                                                                  q.Grabar.PerformClick()
                                                                              End Sub)))
        ' The note is extended and left out of this settlement.
        Marcar(f.dgvFacturas, "Seleccion", 2)
        f.cmdProrroga.PerformClick()
        f.dtpFechaProrroga.Value = Today.AddDays(30)
        Assert.Empty(Mensajes(Sub() f.btnAcepatarProrroga.PerformClick()))
        Marcar(f.dgvFacturas, "SALD_LIQUIDA", 2)
        f.tabControl.SelectedTab = f.tabCargos
        Marcar(f.dgvCargos, "LICA_LIQUIDAC", f.dgvCargos.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("MCAD_DESCRIPCIONC").Value) = "Cuota social").Index)
        f.tabControl.SelectedTab = f.tabAbonos
        Marcar(f.dgvAbonos, "LICA_LIQUIDAA", f.dgvAbonos.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("MCAD_DESCRIPCIONA").Value) = "Reintegro de fletes").Index)
        ' 1.785.000 of production + 15.000 - 5.000 - the first instalment and the second invoice.
        Dim Total As String = Format(1557000D, "##,##0.00")
        Assert.Equal(Total, f.txtTotLiquidacion.Text)
        Assert.Equal({"Liquidacion Grabada."}, Mensajes(Sub() f.Grabar.PerformClick()))

        f.txtCodCooper.Text = "119301"
        Assert.Empty(Salir(f.txtCodCooper))
        Assert.Equal(Format(238000D, "##,##0.00"), f.txtTotOtrosDoc.Text)
        Assert.Equal(Total, f.txtTotLiquidacion.Text)
        ' A cargo per litre is worked out again from the litres alone, not added to the stored one: 4.687,5 litres at 1%.
        Assert.Equal(46.875D, CDec(f.dgvCargos.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("MCAD_DESCRIPCIONC").Value) = "Aporte de capital por litro").Cells("LICA_TOTALC").Value))
        Cerrar(f)
        Assert.Equal(1557000D, CDec(Consulta("SELECT LIQ_TOTAL FROM LIQUIDACION WHERE PROD_ID = ?", Prod).Rows(0)(0)))
        Dim Pagos = Consulta("SELECT s.SALD_NUMERO_DOCTO, g.PAGE_MONTO_PAGO, g.PAGE_LIQUIDA, s.SALD_FECHA_PRORROGA FROM SALDO_DOCUMENTOS s JOIN PAGO_DOCUMENTOS g ON g.SALD_ID = s.SALD_ID WHERE s.PROD_ID = ? ORDER BY s.SALD_NUMERO_DOCTO", Prod).Rows
        Assert.Equal({"9301 119000,00 True ", "9302 119000,00 True ", "9303 50000,00 False " & Today.AddDays(30).ToString()}, Pagos.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray)))
        Assert.Equal(2, Consulta("SELECT COUNT(*) FROM CUOTAS c JOIN CUOTAS_DETALLE d ON d.CUTA_ID = c.CUTA_ID JOIN SALDO_DOCUMENTOS s ON s.SALD_ID = c.SALD_ID WHERE s.SALD_NUMERO_DOCTO = 9301").Rows(0)(0))
    End Sub

    ''' <summary>Cuotas: equal instalments (the last takes the remainder), fortnightly dates, due
    ''' before the fortnight's cut-off, an IVA-only split paying the net at once.</summary>
    <Fact>
    Public Sub CuotasRepartenElMontoYCobranLoVencidoAlCorte()
        Dim Prod As Integer = Productor(119302, "Prueba Cuotas")
        Dim Sald As Integer = Documento(Prod, 9304, New Date(2026, 3, 1), 119000)
        Dim Dialogo = Function(Quincena As String)
                          Dim q As New AlmeRio.Cuotas With {.periodo = "2026-03-" & Quincena, .idDocto = Sald}
                          q.txtNroFactura.Text = "9304"
                          q.txtTotal.Text = Format(100000, "##,##0")
                          q.Show()
                          Return q
                      End Function
        Dim Filas = Function(g As DataGridView) g.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join(" ", r.Cells.Cast(Of DataGridViewCell).Take(5).Select(Function(c) CStr(c.Value)))).ToArray()

        Dim Cuotas As AlmeRio.Cuotas = Dialogo("1")
        Cuotas.chkIgualesTot.Checked = True
        Assert.Equal({"Debe ingresar la cantidad de cuotas."}, Mensajes(Sub() Cuotas.btnCalcularTot.PerformClick()))
        Cuotas.txtCuotasTot.Text = "3"
        Cuotas.dtpVencimientoTot.Value = New Date(2026, 3, 5)
        Cuotas.btnCalcularTot.PerformClick()
        Assert.Equal({"1 05-03-2026 33.333 66.667 1", "2 20-03-2026 33.333 33.334 0", "3 05-04-2026 33.334 0 0"}, Filas(Cuotas.dgvCuotasTot))
        Cuotas.Close()
        ' The second fortnight's cut-off is the month's last day.
        Cuotas = Dialogo("2")
        Cuotas.chkIgualesTot.Checked = True
        Cuotas.txtCuotasTot.Text = "3"
        Cuotas.dtpVencimientoTot.Value = New Date(2026, 3, 5)
        Cuotas.btnCalcularTot.PerformClick()
        Assert.Equal({"1", "1", "0"}, Filas(Cuotas.dgvCuotasTot).Select(Function(x) x.Split(" "c)(4)))
        Cuotas.Close()
        ' Only the IVA (15.966 of 100.000) in two monthly instalments: the net is paid now.
        Cuotas = Dialogo("1")
        Cuotas.chkIva.Checked = True
        Cuotas.chkIgualesIva.Checked = True
        Cuotas.txtCuotasIva.Text = "2"
        Cuotas.chkMensualIVA.Checked = True
        Cuotas.dtpVencimientoIva.Value = New Date(2026, 3, 10)
        Cuotas.btnCalcularIVA.PerformClick()
        Assert.Equal({"Datos Grabados"}, Mensajes(Sub() Cuotas.Grabar.PerformClick()))
        Assert.Equal(84034D + 7983D, Cuotas.Apagar)
        Assert.Equal({"0 1 7983,00 1", "0 2 7983,00 0"}, Consulta("SELECT d.CUTE_TIPO, d.CUTE_NRO, d.CUTE_MONTO, d.CUTE_ESTADO FROM CUOTAS c JOIN CUOTAS_DETALLE d ON d.CUTA_ID = c.CUTA_ID WHERE c.SALD_ID = ? ORDER BY d.CUTE_NRO", Sald).Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray)))
        ' A due day the next month lacks falls back to its last day.
        Assert.Equal(New Date(2026, 2, 28), New AlmeRio.Cuotas().Calcular_Proximo_Vcto(New Date(2026, 1, 31), "31"))
    End Sub

    ''' <summary>The period, fortnight and date checks of the settlement and its extension dates.</summary>
    <Fact>
    Public Sub PeriodoQuincenaYFechasSeValidan()
        Dim Liq As New clsLeche.Liquidacion With {.strConexion = Conexion(), .Periodo = "", .Coperado = "110001"}
        Assert.Equal("- Debe ingresar el período." & vbCrLf, Assert.Throws(Of Exception)(Sub() Liq.Buscar()).Message)
        Liq.Periodo = Activo().COPE_PERIODO
        Liq._Quincen = 3
        Assert.Equal("- Quincena ingresada no corresponde." & vbCrLf, Assert.Throws(Of Exception)(Sub() Liq.Buscar()).Message)

        Dim Prod As Integer = Productor(119303, "Prueba Fechas")
        Documento(Prod, 9305, New Date(2026, 1, 2), 10000)
        Productor(119304, "Prueba Sin Movimiento")
        Dim f As AlmeRio.ConfecLiquidacion = CType(Abrir("ConfecLiquidacion"), AlmeRio.ConfecLiquidacion)
        ' A producer with no production, pending document or settlement in the fortnight has nothing to settle.
        f.txtCodCooper.Text = "119304"
        Assert.Equal({"No existe información para cooperado ingresado."}, Salir(f.txtCodCooper))
        Assert.False(f.Grabar.Enabled)
        f.txtCodCooper.Text = "119303"
        Assert.Empty(Salir(f.txtCodCooper))
        f.tabControl.SelectedTab = f.tabFacturas
        Assert.Equal({"Debe seleccionar un documento a prorrogar."}, Mensajes(Sub() f.cmdProrroga.PerformClick()))
        Marcar(f.dgvFacturas, "Seleccion", 0)
        f.cmdProrroga.PerformClick()
        f.dtpFechaProrroga.Value = Today
        Assert.Equal({"La fecha debe ser mayor a la fecha actual."}, Mensajes(Sub() f.btnAcepatarProrroga.PerformClick()))
        f.btnCancelarProrroga.PerformClick()
        Cerrar(f)
    End Sub
End Class
