''' <summary>clsLeche's calls that no form makes: the cooperados' invoices, the accounting vouchers,
''' the Informix extraction and the statistics and cheque reports; each returns what its callers read.</summary>
Public Class LecheLibreriaTests
    Inherits PruebaLeche

    ''' <summary>
    ''' Joins the chosen columns of each row with spaces. Decimals are formatted with "0", so
    ''' 357000.00 reads "357000"; every other value uses ToString, so dates come out in the current
    ''' culture (es-CL, set by PruebaLeche).
    ''' </summary>
    Private Shared Function Filas(ByVal Tabla As DataTable, ParamArray Columnas() As String) As String()
        Return Tabla.Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", Columnas.Select(Function(c) If(TypeOf r(c) Is Decimal, CDec(r(c)).ToString("0"), r(c).ToString())))).ToArray()
    End Function

    <Fact>
    Public Sub FacturaCopRegistraYBorraLaFacturaDeLaProduccion()
        ' Periodo inserts a closed fortnight (COPE_ESTADO 1) and returns its COPE_ID.
        Dim Cope As Integer = Periodo("2025-09", 1)
        Dim Prod As Integer = Productor(119601, "Prueba Factura")
        ' 1000 litres at 300 give a net of 300000 and, with 19% IVA, a total of 357000; these are
        ' the amounts the search below must report.
        Produccion(Cope, 1, Prod, 1000, 300)
        Dim Factura As New clsLeche.FacturaCop With {.strConexion = Conexion()}
        Factura.Buscar(1, Prod, 1, "2025-09")
        Assert.True(Factura.Existe)
        ' Before any invoice is saved, table 1 shows the production with Facturado at 0.
        Assert.Equal({"119601 300000 357000 0"}, Filas(Factura.dsDataSet.Tables(1), "PROD_CODIGO", "Neto", "Total", "Facturado"))
        ' FACO_FECHA is a dd/MM/yyyy text, which is read correctly because the thread culture is
        ' es-CL.
        Factura.DTO = New clsLeche.dtoFacturaCop With {.COPE_ID = Cope, .PLAT_ID = 1, .PROD_ID = Prod, .FACO_NROFACTURA = 7001, .FACO_NETO = 300000,
                                                        .FACO_IVA = 57000, .FACO_TOTAL = 357000, .FACO_FECHA = "15/09/2025", .FACO_TIPO_DOC = "33"}
        Factura.Grabar()
        ' Saving the same invoice again throws a plain Exception that carries the duplicate
        ' message.
        Assert.Contains("La factura ya está registrada para el cooperado.", Assert.Throws(Of Exception)(Sub() Factura.Grabar()).Message)
        Factura.Buscar(1, Prod, 1, "2025-09")
        ' The expected date is built with the same ToString that Filas applies, so the comparison
        ' does not depend on the culture's date format. doc_descri comes from the document type
        ' code 33.
        Assert.Equal({"7001 357000 " & New Date(2025, 9, 15).ToString() & " Factura Electronica"}, Filas(Factura.dsDataSet.Tables(0), "FACO_NROFACTURA", "FACO_TOTAL", "FACO_FECHA", "doc_descri"))
        ' Once the invoice is saved, Facturado reports the invoice total of 357000.
        Assert.Equal({"357000"}, Filas(Factura.dsDataSet.Tables(1), "Facturado"))
        ' Eliminar works from DTO.FACO_ID, so the id of the saved row is copied into the DTO
        ' first.
        Factura.DTO.FACO_ID = CDec(Factura.dsDataSet.Tables(0).Rows(0)("FACO_ID"))
        Factura.Eliminar()
        Factura.Buscar(1, Prod, 1, "2025-09")
        Assert.Equal(0, Factura.dsDataSet.Tables(0).Rows.Count)

        ' The ComboBox is not on any form, so it is given its own BindingContext; without one its
        ' Items would not reflect the bound rows.
        Dim Tipos As New ComboBox With {.BindingContext = New BindingContext}
        Factura.Llenar_Combo_WinForms(Tipos, Factura.dsCBO, True)
        Assert.Contains(Tipos.Items.Cast(Of DataRowView), Function(r) CStr(r("doc_codigo")) = "33" AndAlso CStr(r("doc_descri")) = "Factura Electronica")
        ' With True as the last argument, the list ends with a row whose doc_codigo is DBNull.
        Assert.True(IsDBNull(CType(Tipos.Items(Tipos.Items.Count - 1), DataRowView)("doc_codigo")))
        Factura.UltimoPeriodo()
        ' dsUlPeriodo must hold the highest COPE_PERIODO in the whole table.
        Assert.Equal(Consulta("SELECT MAX(COPE_PERIODO) FROM CONTROL_PERIODOS").Rows(0)(0), Factura.dsUlPeriodo.Tables(0).Rows(0)("COPE_PERIODO"))
        ' With a fortnight open, ActualizaPeriodo opens none.
        Dim Periodos As Object = Consulta("SELECT COUNT(*) FROM CONTROL_PERIODOS").Rows(0)(0)
        Factura.ActualizaPeriodo()
        Assert.Equal(Periodos, Consulta("SELECT COUNT(*) FROM CONTROL_PERIODOS").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub CentralizacionSimulaLosCuatroVouchersYGrabaUno()
        Dim Cope As Integer = Periodo("2025-10", 2)
        Dim Prod As Integer = Productor(119602, "Prueba Voucher")
        ' Invoice 8001: a net of 100000 plus an IVA of 19000 gives a total of 119000.
        Consulta("INSERT INTO FACTURA_COOPERADO (COPE_ID, PLAT_ID, PROD_ID, FACO_NROFACTURA, FACO_NETO, FACO_IVA, FACO_TOTAL, FACO_FECHA, FACO_TIPO_DOC) VALUES (?, 1, ?, 8001, 100000, 19000, 119000, '2025-10-31', '33')", Cope, Prod)
        ' The liquidation pays 90000 by cheque 4321, and its CAD deduction below is 5000 for
        ' MCAD_CODIGO 1.
        Consulta("INSERT INTO LIQUIDACION (COPE_PERIODO, COPE_NROQUINCENA, PROD_ID, LIQ_FECHA, LIQ_TOTAL, LIQ_NRO_CHEQUE, BANC_ID) VALUES ('2025-10', 2, ?, NOW(), 90000, 4321, 1)", Prod)
        Dim Liq As Object = Consulta("SELECT LIQ_ID FROM LIQUIDACION WHERE PROD_ID = ?", Prod).Rows(0)(0)
        Consulta("INSERT INTO LIQUIDACION_CAD (LIQ_ID, COPE_PERIODO, COPE_NROQUINCENA, MCAD_ID, LICA_TOTAL, LICA_LIQUIDA) SELECT ?, '2025-10', 2, m.MCAD_ID, 5000, 1 FROM MAESTRO_CAD m WHERE m.MCAD_CODIGO = 1", Liq)
        ' Document 8002 of 24000 is half paid in this fortnight (12000 in PAGO_DOCUMENTOS) and is
        ' split into two instalments of 12000; only the first one (n = 1) is marked in
        ' CUTE_ESTADO.
        Dim Sald As Integer = Documento(Prod, 8002, New Date(2025, 10, 1), 24000)
        Consulta("INSERT INTO PAGO_DOCUMENTOS (SALD_ID, LIQ_ID, PAGE_PERIODO, PAGE_QUINCENA, PAGE_MONTO_PAGO, PAGE_LIQUIDA) VALUES (?, ?, '2025-10', 2, 12000, 1)", Sald, Liq)
        Consulta("INSERT INTO CUOTAS (SALD_ID, CUTA_FECHA, CUTE_TOTAL) VALUES (?, NOW(), 24000)", Sald)
        Consulta("INSERT INTO CUOTAS_DETALLE (CUTA_ID, CUTE_TIPO, CUTE_NRO, CUTE_FECHA_VEN, CUTE_MONTO, CUTE_ESTADO) SELECT c.CUTA_ID, 2, n, IF(n = 1, '2025-10-20', '2025-11-20'), 12000, n = 1 FROM CUOTAS c, (SELECT 1 AS n UNION SELECT 2) k WHERE c.SALD_ID = ?", Sald)

        Dim Voucher As New clsLeche.CentralizacionContabilidad With {.strConexion = Conexion()}
        ' Simulates one voucher type for fortnight 2 of 2025-10 and returns, for each line, its
        ' side, amount and document number.
        Dim Lineas = Function(Tipo As String)
                         Voucher.BuscarSimular(2, "2025-10", Tipo)
                         Assert.True(Voucher.Existe)
                         Return Filas(Voucher.dsDataSet.Tables(0), "DVOCH_TIPO", "DVOCH_MONTO", "DVOCH_NRO_DOCTO")
                     End Function
        ' Invoice voucher: the net 100000 and the IVA 19000 are debited and the total 119000 is
        ' credited, so the two sides balance.
        Assert.Equal({"D 100000 8001", "D 19000 8001", "H 119000 8001"}, Lineas("1"))
        ' CAD voucher: 5000 on each side, with 0 as the document number.
        Assert.Equal({"D 5000 0", "H 5000 0"}, Lineas("2"))
        ' Payment voucher: the 12000 paid on document 8002.
        Assert.Equal({"D 12000 8002", "H 12000 8002"}, Lineas("3"))
        ' Liquidation voucher: the 90000 paid by cheque 4321.
        Assert.Equal({"D 90000 4321", "H 90000 4321"}, Lineas("4"))

        ' Two lines of 90000, one debit and one credit, for a type 4 voucher. VOCH_FECHA is a
        ' dd/MM/yyyy text, read in es-CL.
        Voucher.DTO = New clsLeche.dtoVoucherLiq With {.COPE_PERIODO = "2025-10", .COPE_NROQUINCENA = 2, .VOCH_FECHA = "31/10/2025", .VOCH_TIPO = 4,
            .voucharDetalle = {New clsLeche.dtoVoucherLiqReg With {.DVOCH_LINEA = 1, .DVOCH_CUENTA = "2-1-03-001", .DVOCH_TIPO = "D", .DVOCH_MONTO = 90000, .DVOCH_GLOSA = "Liquidación leche"},
                               New clsLeche.dtoVoucherLiqReg With {.DVOCH_LINEA = 2, .DVOCH_CUENTA = "1-1-02-001", .DVOCH_TIPO = "H", .DVOCH_MONTO = 90000, .DVOCH_GLOSA = "Banco"}}}
        Voucher.Grabar()
        ' The saved lines are read back by joining VOUCHER to VOUCHER_DETALLE for period 2025-10,
        ' ordered by line number.
        Assert.Equal({"1 2-1-03-001 D 90000 Liquidación leche", "2 1-1-02-001 H 90000 Banco"},
                     Filas(Consulta("SELECT d.DVOCH_LINEA, d.DVOCH_CUENTA, d.DVOCH_TIPO, d.DVOCH_MONTO, d.DVOCH_GLOSA FROM VOUCHER v JOIN VOUCHER_DETALLE d ON d.VOCH_ID = v.VOCH_ID WHERE v.COPE_PERIODO = '2025-10' ORDER BY d.DVOCH_LINEA"), "DVOCH_LINEA", "DVOCH_CUENTA", "DVOCH_TIPO", "DVOCH_MONTO", "DVOCH_GLOSA"))
    End Sub

    ''' <summary>The extraction brings the Informix milk reception of the open fortnight and the
    ''' current-account documents of the range of cooperados, again without duplicates.</summary>
    <Fact>
    Public Sub CargaInformixTraeProduccionYDocumentosDelRango()
        ' The Informix rows are inserted for the active fortnight, so they must carry that
        ' fortnight's period and number.
        Dim Per = Activo()
        Dim Prod As Integer = Productor(119701, "Prueba Informix")
        Productor(119702, "Prueba Informix Dos")
        ' Cooperado 119799 has no producer row and lies outside the range 119701–119702, so only
        ' the 500 litres of 119701 are expected in the results.
        Consulta("INSERT INTO INFORMIX_PRODUCCION (INFP_PERIODO, INFP_QUINCENA, INFP_PLANTA, INFP_COOPERADO, INFP_PRECIO, INFP_LITROS, INFP_NETO, INFP_IVA, INFP_TOTAL, INFP_APAGAR) VALUES (?, ?, 101, 119701, 300, 500, 150000, 28500, 178500, 178500), (?, ?, 101, 119799, 300, 100, 30000, 5700, 35700, 35700)",
                 Per.COPE_PERIODO, Per.COPE_NROQUINCENA, Per.COPE_PERIODO, Per.COPE_NROQUINCENA)
        ' A credit note keeps its negative amount (-11900) when it is brought into
        ' SALDO_DOCUMENTOS.
        Consulta("INSERT INTO INFORMIX_DOCUMENTOS (INFD_COOPERADO, INFD_TIPO_DOCUMENTO, INFD_DESCRIPCION, INFD_NUMERO, INFD_FECHA_EMISION, INFD_MONTO) VALUES (119701, 'FAC', 'Factura Informix', 8101, '2025-12-01', 59500), (119702, 'NCR', 'Nota de credito Informix', 8102, '2025-12-02', -11900)")
        Dim Carga As New clsLeche.CargaInformix With {.strConexion = Conexion(), .CoopDesde = "119701", .CoopHasta = "119702"}
        Carga.Cargar()
        ' The second call must not add rows: the asserts below expect one production row and one
        ' row per document.
        Carga.Cargar()
        ' The production row comes in with the Informix litres and amount to pay, and with
        ' PRO_INGRESO at 0.
        Assert.Equal({"119701 500 178500 0"}, Filas(Consulta("SELECT p.PROD_CODIGO, x.PRO_LITROS, x.PRO_APAGAR, x.PRO_INGRESO FROM PRODUCCION_LECHE x JOIN PRODUCTORES p ON p.PROD_ID = x.PROD_ID WHERE x.COPE_ID = ? AND p.PROD_CODIGO BETWEEN 119700 AND 119799", Per.COPE_ID), "PROD_CODIGO", "PRO_LITROS", "PRO_APAGAR", "PRO_INGRESO"))
        Assert.Equal({"119701 8101 59500", "119702 8102 -11900"}, Filas(Consulta("SELECT p.PROD_CODIGO, s.SALD_NUMERO_DOCTO, s.SALD_MONTO FROM SALDO_DOCUMENTOS s JOIN PRODUCTORES p ON p.PROD_ID = s.PROD_ID WHERE p.PROD_CODIGO BETWEEN 119700 AND 119799 ORDER BY p.PROD_CODIGO"), "PROD_CODIGO", "SALD_NUMERO_DOCTO", "SALD_MONTO"))
        Carga.CoopDesde = "119702"
        Carga.CoopHasta = "119701"
        ' A range whose start is above its end is refused with an exception.
        Assert.Contains("El rango de cooperados no es válido", Assert.Throws(Of Exception)(Sub() Carga.Cargar()).Message)
    End Sub

    <Fact>
    Public Sub InformesDanEstadisticaYCheques()
        Dim Prod As Integer = Productor(119801, "Prueba Informes")
        For Each Quincena In {1, 2}
            Dim Cope As Integer = Periodo("2025-05", Quincena)
            ' Plant 1 gets 1000 litres in fortnight 1 and 2000 litres in fortnight 2; plant 2 gets
            ' 500 litres at 310 in each.
            Produccion(Cope, 1, Prod, 1000 * Quincena, 300)
            Produccion(Cope, 2, Prod, 500, 310)
        Next
        Consulta("INSERT INTO LIQUIDACION (COPE_PERIODO, COPE_NROQUINCENA, PROD_ID, LIQ_FECHA, LIQ_TOTAL, LIQ_NRO_CHEQUE, BANC_ID, LIQ_FECHA_CHEQUE, LIQ_MONTO_CHEQUE) VALUES ('2025-05', 2, ?, NOW(), 700000, 9876, 3, '2025-06-01', 700000)", Prod)
        Dim Informe As New clsLeche.Informes With {.strConexion = Conexion()}
        Informe.BuscarEstadistica(0, "202505", "2025-05", 119801, 0)
        ' One row for each fortnight and plant. PLAT_ID 1 and 2 show up as plant codes 101 and
        ' 102.
        Assert.Equal({"1 101 1000", "1 102 500", "2 101 2000", "2 102 500"}, Filas(Informe.dsDataSet.Tables(0), "COPE_NROQUINCENA", "PLAT_CODIGO", "Lts"))
        Informe.BuscarEstadistica(101, "", "", 119801, 1)
        ' With these arguments, the two fortnights of plant 101 are added up: 1000 + 2000 = 3000
        ' litres, and 3000 × 300 = 900000 net.
        Assert.Equal({"101 2 3000 900000"}, Filas(Informe.dsDataSet.Tables(0), "PLAT_CODIGO", "Quincenas", "Lts", "Neto"))
        Informe.BuscarCheques("2025-05", 2, 3)
        ' BANC_CODIGO comes out as the text "016" with its leading zero, because Filas formats
        ' only Decimal values.
        Assert.Equal({"119801 9876 700000 016"}, Filas(Informe.dsDataSet.Tables(0), "PROD_CODIGO", "LIQ_NRO_CHEQUE", "LIQ_MONTO_CHEQUE", "BANC_CODIGO"))
    End Sub
End Class
