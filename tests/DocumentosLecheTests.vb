Imports System.IO
Imports CrystalDecisions.CrystalReports.Engine

''' <summary>AlmeRio's documents: the members' mail with its PDF, the purchase book, the account
''' settings, the report forms as coded, and clsLeche's settlement statement with its cheque.</summary>
Public Class DocumentosLecheTests
    Inherits PruebaLeche

    ''' <summary>netDumbster 3.1.1 fails on an attachment without Content-ID under Mono: this relay on
    ''' the configured SMTP port passes the dialogue on, giving attachments one (bytes untouched).</summary>
    Private Shared Function Relevo(ByVal Puerto As Integer, ByVal Destino As Integer) As Net.Sockets.TcpListener
        ' Listens on loopback only. When the caller stops it, the pending AcceptTcpClient fails
        ' and the exception ends the accept loop, since Hilo swallows it.
        Dim Escucha As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, Puerto)
        Escucha.Start()
        ' Hilo runs an action on a background thread and swallows any exception. A closed socket
        ' therefore ends a pump quietly, and no leftover thread keeps the test process alive.
        Dim Hilo = Sub(Pasar As Action)
                       Dim t As New Threading.Thread(Sub()
                                                          Try
                                                              Pasar()
                                                          Catch
                                                          End Try
                                                      End Sub) With {.IsBackground = True}
                       t.Start()
                   End Sub
        Hilo(Sub()
                 Do
                     ' Each accepted client gets its own connection to the real server at Destino,
                     ' and two threads pump the two directions of that session.
                     Dim Cliente = Reintentar(Function() Escucha.AcceptTcpClient())
                     Dim Servidor As New Net.Sockets.TcpClient("127.0.0.1", Destino)
                     Dim Ida = Cliente.GetStream(), Vuelta = Servidor.GetStream()
                     ' The server's replies go back to the client unchanged. When that stream
                     ' ends, the client is closed so the sender sees the session finish.
                     Hilo(Sub()
                              Reintentar(Function()
                                             Vuelta.CopyTo(Ida)
                                             Return 0
                                         End Function)
                              Cliente.Close()
                          End Sub)
                     Hilo(Sub()
                              ' The client's side is read one line at a time and each line is
                              ' re-sent ending in CRLF, the line ending SMTP uses.
                              Dim Lector As New StreamReader(Ida, Text.Encoding.ASCII)
                              Dim Linea As String = Reintentar(Function() Lector.ReadLine())
                              Do While Linea IsNot Nothing
                                  ' The header match ignores case because mail header names are
                                  ' case-insensitive. The added Content-ID line follows the
                                  ' disposition line it belongs to.
                                  If Linea.StartsWith("content-disposition: attachment", StringComparison.OrdinalIgnoreCase) Then Linea &= vbCrLf & "Content-ID: <adjunto>"
                                  Dim Bytes = Text.Encoding.ASCII.GetBytes(Linea & vbCrLf)
                                  Vuelta.Write(Bytes, 0, Bytes.Length)
                                  Linea = Reintentar(Function() Lector.ReadLine())
                              Loop
                              ' ReadLine returns Nothing once the client closes. Closing the
                              ' server connection then also ends the reply pump above.
                              Servidor.Close()
                          End Sub)
                 Loop
             End Sub)
        ' Returned so the test can Stop it in its Finally block, which also ends the accept
        ' thread.
        Return Escucha
    End Function

    ''' <summary>Repeats a socket call that Mono interrupted (SocketError.Interrupted).</summary>
    Private Shared Function Reintentar(Of T)(ByVal Accion As Func(Of T)) As T
        ' Loops only while the socket call fails as interrupted. The socket exception may be
        ' thrown directly or wrapped as the inner exception, as stream reads do; any other
        ' exception reaches the caller.
        Do
            Try
                Return Accion()
            Catch ex As Exception When TypeOf If(ex.InnerException, ex) Is Net.Sockets.SocketException AndAlso
                                      CType(If(ex.InnerException, ex), Net.Sockets.SocketException).SocketErrorCode = Net.Sockets.SocketError.Interrupted
            End Try
        Loop
    End Function

    <Fact>
    Public Sub EnvioCoperadosMandaAcadaCooperadoSuPdf()
        ' Worked numbers: 1000 litres at 300 gives the net 300000, and 2000 at 310 gives 620000.
        ' These are the amounts searched for in the PDFs below.
        Dim Cope As Integer = Periodo("2025-07", 2)
        Produccion(Cope, 1, Productor(119401, "Prueba Envio Uno"), 1000, 300)
        Produccion(Cope, 2, Productor(119402, "Prueba Envio Dos"), 2000, 310)
        Dim Correo As New List(Of MimeKit.MimeMessage)
        ' Binding port 0 makes the system pick a free port. It is released at once so the test
        ' SMTP server can take it.
        Dim Libre As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        Libre.Start()
        Dim Puerto As Integer = CType(Libre.LocalEndpoint, Net.IPEndPoint).Port
        Libre.Stop()
        Using Smtp = netDumbster.smtp.SimpleSmtpServer.Start(Puerto)
            ' The program sends to 2526; the relay forwards that traffic to the test server's free
            ' port.
            Dim Escucha = Relevo(2526, Puerto)
            Try
                Dim f As AlmeRio.EnvioCoperados = CType(Abrir("EnvioCoperados"), AlmeRio.EnvioCoperados)
                ' Moving focus between the boxes runs their enter and leave handlers. Leaving
                ' txtPeriodo reformats 202507 as 2025-07.
                Assert.Empty(Mensajes(Sub() f.txtPeriodo.Focus()))
                f.txtPeriodo.Text = "202507"
                Assert.Empty(Mensajes(Sub() f.txtQuincena.Focus()))
                Assert.Equal("2025-07", f.txtPeriodo.Text)
                f.txtQuincena.Text = "2"
                Assert.Empty(Mensajes(Sub() f.btnAceptar.PerformClick()))
                Cerrar(f)
                Dim Inicio As Date = Now
                ' Mail can arrive after the click returns, so the test polls for up to ten
                ' seconds. If fewer than two arrive, Correo stays short and the final assertion
                ' fails.
                Do While Smtp.ReceivedEmailCount < 2 AndAlso (Now - Inicio).TotalSeconds < 10
                    Threading.Thread.Sleep(100)
                Loop
                ' Each raw message the server kept is parsed back with MimeKit to read its
                ' subject, sender and attachment.
                Correo.AddRange(Smtp.ReceivedEmail.Select(Function(m) MimeKit.MimeMessage.Load(New MemoryStream(Text.Encoding.UTF8.GetBytes(m.Data)))))
            Finally
                Escucha.Stop()
            End Try
        End Using
        ' One mail per member with production, each with its PDF (its lines as plain Helvetica text).
        Dim Netos As New List(Of String)
        For Each Mensaje In Correo
            Assert.Equal({"Factura de leche", "liquidaciones@lecheria.example"}, {Mensaje.Subject, Mensaje.From.Mailboxes.Single().Address})
            ' Single requires exactly one attachment per mail.
            Dim Adjunto As MimeKit.MimePart = Mensaje.Attachments.OfType(Of MimeKit.MimePart)().Single()
            Assert.Equal("FacturaLeche.PDF", Adjunto.FileName)
            Dim Pdf As New MemoryStream
            Adjunto.Content.DecodeTo(Pdf)
            Dim Texto As String = Contenido(Pdf.ToArray(), 1)
            Assert.Contains("(Litros de Leche)", Texto)
            ' A mail contributes whichever expected net shows on its first page in #,##0 form.
            ' After sorting, each amount must appear exactly once across the mails, whatever order
            ' they arrived in.
            Netos.AddRange({300000, 620000}.Where(Function(n) Texto.Contains("(" & Format(n, "#,##0") & ")")).Select(Function(n) CStr(n)))
        Next
        Assert.Equal({"300000", "620000"}, Netos.OrderBy(Function(x) x))
    End Sub

    <Fact>
    Public Sub LibroDeComprasMuestraElInformeConSuFormula()
        Dim f As AlmeRio.infLibCompra = CType(Abrir("infLibCompra"), AlmeRio.infLibCompra)
        Assert.Empty(Mensajes(Sub() f.txtPeriodo.Focus()))
        Pulsar(f.txtPeriodo)
        f.txtPeriodo.Text = "202511"
        Assert.Empty(Mensajes(Sub() f.txtQuincena.Focus()))
        Assert.Equal("2025-11", f.txtPeriodo.Text)
        ' Coming back to the box and leaving it again takes the yyyy-MM text as it stands.
        Assert.Empty(Mensajes(Sub() f.txtPeriodo.Focus()))
        Assert.Empty(Mensajes(Sub() f.txtQuincena.Focus()))
        f.txtQuincena.Text = "2"
        ' Printing opens a VisorReporte as an MDI child of the main menu, so the last such child
        ' is the one just opened.
        Assert.Empty(Mensajes(Sub() f.Imprimir.PerformClick()))
        Dim Visor As AlmeRio.VisorReporte = CType(SelvaTec.My.MyProject.Forms.MenuPrincipal.MdiChildren.Last(Function(x) TypeOf x Is AlmeRio.VisorReporte), AlmeRio.VisorReporte)
        Dim Informe As ReportDocument = CType(Visor.crvReportes.ReportSource, ReportDocument)
        Assert.IsType(Of AlmeRio.LibroCompras)(Informe)
        ' The formula combines the period text and the quincena number. The double space after AND
        ' is part of the exact string expected.
        Assert.Equal("{CONTROL_PERIODOS.COPE_PERIODO}='2025-11' AND  {CONTROL_PERIODOS.COPE_NROQUINCENA}=2", Informe.RecordSelectionFormula)
        Cerrar(Visor)
        Cerrar(f)
    End Sub

    <Fact>
    Public Sub CuentasSeEditanSegunTipoYSeGuardanEnCuentasXml()
        ' The form saves to Cuentas.xml in the working directory. Its bytes are kept and written
        ' back in Finally so other tests see the original accounts.
        Dim Archivo As String = Path.Combine(Environment.CurrentDirectory, "Cuentas.xml")
        Dim Original As Byte() = File.ReadAllBytes(Archivo)
        Try
            Dim f As AlmeRio.Cuentas = CType(Abrir("Cuentas"), AlmeRio.Cuentas)
            Assert.Equal({2, 3, 3, 2}, {f.dgvCuentasCuotas.Rows.Count, f.dgvVaucherCAD.Rows.Count, f.dgvVaucherLibroCompra.Rows.Count, f.dgvVaucherLiquidacion.Rows.Count})
            ' Editar does what a user does: select the cell, enter edit mode, type, commit. A
            ' False result means the grid refused the edit, which is how a rejected account is
            ' detected.
            Dim Editar = Function(Grilla As DataGridView, Columna As String, Fila As Integer, Valor As String) As Boolean
                             Grilla.CurrentCell = Grilla.Rows(Fila).Cells(Columna)
                             If Not Grilla.BeginEdit(True) Then Return False
                             Grilla.EditingControl.Text = Valor
                             Return Grilla.EndEdit()
                         End Function
            f.tabCuentas.SelectedTab = f.TabpagCAD
            ' An unknown account code is refused, while an existing one is accepted.
            Assert.False(Editar(f.dgvVaucherCAD, "HaberB", 0, "9-9-99-999"))
            Assert.True(Editar(f.dgvVaucherCAD, "DebeB", 0, "1-1-04-009"))
            f.tabCuentas.SelectedTab = f.TabpagCuotas
            ' Only HaberA is typed on row 1, yet after reopening DebeA holds the same code.
            ' Setting one side of a quota row therefore carries over to the other.
            Assert.True(Editar(f.dgvCuentasCuotas, "HaberA", 1, "1-1-04-008"))
            ' Saving closes and disposes the form, so it is opened again from the menu to read
            ' back what was written.
            Assert.Empty(Mensajes(Sub() f.Grabar.PerformClick()))
            Assert.True(f.IsDisposed)
            f = CType(Abrir("Cuentas"), AlmeRio.Cuentas)
            Assert.Equal("1-1-04-009", f.dgvVaucherCAD.Rows(0).Cells("DebeB").Value)
            Assert.Equal({"1-1-04-008", "1-1-04-008"}, {f.dgvCuentasCuotas.Rows(1).Cells("DebeA").Value, f.dgvCuentasCuotas.Rows(1).Cells("HaberA").Value})
            Cerrar(f)
        Finally
            File.WriteAllBytes(Archivo, Original)
        End Try
    End Sub

    ''' <summary>Totales por Planta and Emisión de Liquidaciones are coded as forms without data.</summary>
    <Fact>
    Public Sub TotalesPorPlantaYEmisionDeLiquidacionesNoEncuentranDatos()
        Dim Totales As AlmeRio.infTotalxPlanta = CType(Abrir("infTotalxPlanta"), AlmeRio.infTotalxPlanta)
        ' Each search shows exactly one message box, which Mensajes answers with its first button.
        Assert.Equal({"No se encontraron datos."}, Mensajes(Sub() Totales.Buscar.PerformClick()))
        Cerrar(Totales)
        Dim Emision As AlmeRio.InfLiquidacion = CType(Abrir("InfLiquidacion"), AlmeRio.InfLiquidacion)
        Assert.Equal({"No se encontraron datos."}, Mensajes(Sub() Emision.Imprimir.PerformClick()))
        Cerrar(Emision)
    End Sub

    ''' <summary>clsLeche.EmisionLiquidacion: a two-page statement with cents and its cheque numbers,
    ''' the cheque recorded, the mass search, the letter of the documents still open.</summary>
    <Fact>
    Public Sub EmisionLiquidacionImprimeEstadoChequeYSaldos()
        ' Setup: one member with 10000 litres at 300, and a settlement of 1234567.6. It also gets
        ' forty paid invoices of 1000 numbered 95001 to 95040 from the sequence table, an open
        ' document 95999 for 77000, and CAD lines of 5000 or 15000 by type for codes 1 and 6.
        Dim Cope As Integer = Periodo("2025-06", 1)
        Dim Prod As Integer = Productor(119501, "Prueba Emision")
        Produccion(Cope, 1, Prod, 10000, 300)
        Consulta("INSERT INTO LIQUIDACION (COPE_PERIODO, COPE_NROQUINCENA, PROD_ID, LIQ_FECHA, LIQ_TOTAL) VALUES ('2025-06', 1, ?, NOW(), 1234567.6)", Prod)
        Dim Liq As Integer = CInt(Consulta("SELECT LIQ_ID FROM LIQUIDACION WHERE PROD_ID = ?", Prod).Rows(0)(0))
        Consulta("INSERT INTO SALDO_DOCUMENTOS (PROD_ID, SALD_TIPO_DOCUMENTO, SALD_DESCRIPCION_DOCUMENTO, SALD_NUMERO_DOCTO, SALD_FECHA_EMISION, SALD_FECHA_VENCIMIENTO, SALD_MONTO) SELECT ?, 'FAC', 'Factura de prueba', 95000 + seq, '2025-06-02', '2025-06-30', 1000 FROM seq_1_to_40", Prod)
        Consulta("INSERT INTO PAGO_DOCUMENTOS (SALD_ID, LIQ_ID, PAGE_PERIODO, PAGE_QUINCENA, PAGE_MONTO_PAGO, PAGE_LIQUIDA) SELECT s.SALD_ID, ?, '2025-06', 1, 1000, 1 FROM SALDO_DOCUMENTOS s WHERE s.PROD_ID = ?", Liq, Prod)
        Documento(Prod, 95999, New Date(2025, 6, 3), 77000)
        Consulta("INSERT INTO LIQUIDACION_CAD (LIQ_ID, COPE_PERIODO, COPE_NROQUINCENA, MCAD_ID, LICA_TOTAL, LICA_LIQUIDA) SELECT ?, '2025-06', 1, m.MCAD_ID, IF(m.MCAD_TIPO = 1, 5000, 15000), 1 FROM MAESTRO_CAD m WHERE m.MCAD_CODIGO IN (1, 6)", Liq)

        Dim Emision As New clsLeche.EmisionLiquidacion With {.strConexion = Conexion(), .nroCheque = 500, .fechaCheque = "20/06/2025"}
        ' The producer code is passed as text.
        Emision.buscarliquidacion("2025-06", 1, "119501")
        Assert.True(Emision.Existe)
        Dim Cabecera As DataRow = Emision.dsLiquidacion.Tables(0).Rows(0)
        ' Each total is formatted with "0", so LIQ_TOTAL 1234567.6 reads 1234568, the whole-peso
        ' figure also printed on the cheque.
        Assert.Equal("40000 5000 15000 -30000 1234568", String.Join(" ", {"TotDoc", "TotCar", "TotAbo", "TotCAD", "LIQ_TOTAL"}.Select(Function(c) CDec(Cabecera(c)).ToString("0"))))
        Assert.Equal({41, 2, 2}, {Emision.dsLiquidacion.Tables(1).Rows.Count, Emision.dsLiquidacion.Tables(2).Rows.Count, Emision.dsLiquidacion.Tables(3).Rows.Count})
        Dim Pdf As Byte() = Nothing
        ' Pdf starts as Nothing and receives the generated bytes through this parameter.
        Emision.GenPDFLiquidacion(Pdf, "2025-06", 1)
        Dim Paginas As Integer = New iTextSharp.text.pdf.PdfReader(Pdf).NumberOfPages
        Assert.Equal(2, Paginas)
        ' The cheque printed on page n is the start number plus n - 1; afterwards the number is the
        ' final page's.
        Dim Pagina As Integer = Enumerable.Range(1, Paginas).First(Function(p) Contenido(Pdf, p).Contains("(Cheque N"))
        Assert.Contains("(Cheque N" & ChrW(186) & (499 + Pagina) & " ", Contenido(Pdf, Pagina))
        Assert.Contains(Format(1234568, "#,##0") & ")", Contenido(Pdf, Pagina))
        Assert.Equal(500 + Paginas - 1, Emision.nroCheque)

        ' actualizaLiquidacion writes the DTO's cheque fields to the settlement row. The date
        ' given as 20/06/2025 is read back as 2025-06-20, and the amount is rounded on reading.
        Emision.DTO = New clsLeche.dtoLiquidacion With {.LIQ_ID = Liq, .LIQ_NRO_CHEQUE = 500, .BANC_ID = 2, .LIQ_FECHA_CHEQUE = "20/06/2025", .LIQ_MONTO_CHEQUE = 1234568}
        Emision.actualizaLiquidacion()
        Assert.Equal("500 2 2025-06-20 1234568", String.Join(" ", Consulta("SELECT LIQ_NRO_CHEQUE, BANC_ID, DATE_FORMAT(LIQ_FECHA_CHEQUE, '%Y-%m-%d'), ROUND(LIQ_MONTO_CHEQUE) FROM LIQUIDACION WHERE LIQ_ID = ?", Liq).Rows(0).ItemArray))
        ' An empty producer code searches every producer in the period; the assertion requires the
        ' test's member to be the only result.
        Emision.buscarliquidacionMaciva("2025-06", 1, "")
        Assert.Equal({"119501"}, Emision.dsLiquidacionMaciva.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("PROD_CODIGO"))))

        Emision.buscarpreliquidacion()
        ' The paid invoices are gone from the pending list: Single needs exactly one row for this
        ' member, the open document 95999 with 77000 to pay.
        Dim Pendiente As DataRow = Emision.dspreliquidacion.Tables(0).Rows.Cast(Of DataRow).Single(Function(r) CInt(r("PROD_CODIGO")) = 119501)
        Assert.Equal("95999 77000", Pendiente("SALD_NUMERO_DOCTO").ToString & " " & CDec(Pendiente("sald_MONTO_PAGO")).ToString("0"))
        ' The same byte variable is reused, so the statement is replaced by the letter.
        Emision.GenPDF(Pdf)
        Dim Carta As New iTextSharp.text.pdf.PdfReader(Pdf)
        Assert.Contains(Enumerable.Range(1, Carta.NumberOfPages), Function(p) Contenido(Pdf, p).Contains("(95999)"))
        ' The letter is addressed to the first row's producer, by name and tax id.
        Dim Primera As DataRow = Emision.dspreliquidacion.Tables(0).Rows(0)
        ' Text drawn in the configured font is stored as glyph ids, not characters, so the
        ' expected string is encoded with EnFuentePDF before searching.
        Assert.Contains(EnFuentePDF("Sr.(es): " & CStr(Primera("PROD_RAZON_SOCIAL")) & "."), Contenido(Pdf, 1))
        Assert.Contains(EnFuentePDF("Rut: " & CStr(Primera("RUT"))), Contenido(Pdf, 1))
    End Sub

    ''' <summary>Texto as a page's content holds it when drawn in the FuentePDF font (glyph ids, Identity-H).</summary>
    Private Shared Function EnFuentePDF(ByVal Texto As String) As String
        ' Fuente is declared Object, so GetMetricsTt is called late-bound. Element 0 of its result
        ' is taken as the glyph id for the character.
        Dim Fuente As Object = iTextSharp.text.pdf.BaseFont.CreateFont(Configuration.ConfigurationManager.AppSettings("FuentePDF"), iTextSharp.text.pdf.BaseFont.IDENTITY_H, iTextSharp.text.pdf.BaseFont.NOT_EMBEDDED)
        ' Each glyph id becomes two bytes, reversed so the high byte comes first, as the two-byte
        ' codes of Identity-H are written.
        Dim Glifos As Byte() = Texto.SelectMany(Function(c) BitConverter.GetBytes(CUShort(Fuente.GetMetricsTt(AscW(c))(0))).Reverse()).ToArray()
        ' EscapeString wraps the bytes in parentheses with PDF escapes. Code page 1252 maps each
        ' byte to one character, so the result can be searched for in a page's content text.
        Return Text.Encoding.GetEncoding(1252).GetString(iTextSharp.text.pdf.PdfContentByte.EscapeString(Glifos))
    End Function

    ''' <summary>The cheque's amount in words (whole pesos).</summary>
    <Fact>
    Public Sub MontoEscritoEnPalabras()
        ' MontoEscrito is called on a bare instance, with no connection string or search.
        Dim Emision As New clsLeche.EmisionLiquidacion
        ' The cases cover the shortened forms: VEINTIUN and UN before MIL or at the end, and CIEN
        ' alone but CIENTO before more digits. They also cover MILLON against MILLONES, a negative
        ' amount written as its absolute value, and a value reaching BILLON.
        Dim Casos As New Dictionary(Of Double, String) From {
            {0, "CERO"}, {16, "DIECISEIS"}, {21, "VEINTIUN"}, {47, "CUARENTA Y SIETE"}, {100, "CIEN"}, {101, "CIENTO UN"},
            {345, "TRESCIENTOS CUARENTA Y CINCO"}, {500, "QUINIENTOS"}, {999, "NOVECIENTOS NOVENTA Y NUEVE"}, {1500, "MIL QUINIENTOS"},
            {21000, "VEINTIUN MIL"}, {1000000, "UN MILLON"}, {1500000, "UN MILLON QUINIENTOS MIL"}, {-2500000, "DOS MILLONES QUINIENTOS MIL"},
            {1234568, "UN MILLON DOSCIENTOS TREINTA Y CUATRO MIL QUINIENTOS SESENTA Y OCHO"}, {1000000000000.0, "UN BILLON"}}
        For Each Caso In Casos
            Assert.Equal(Caso.Value, Emision.MontoEscrito(Caso.Key))
        Next
    End Sub
End Class
