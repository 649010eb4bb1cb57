Imports System.IO
Imports System.IO.Packaging

''' <summary>AlmeRio's fortnight production from SelvaTec's menu: the Excel import, the manual lines,
''' saving, finding and deleting, in periods of the tests' own.</summary>
Public Class LecheProduccionTests
    Public Sub New()
        ' xUnit builds a new instance for every Fact, so Preparar runs before each test here.
        Instalacion.Preparar()
    End Sub

    ''' <summary>An open period made with clsLeche.ControlPeriodo (before the seed's active one).</summary>
    Private Function NuevoPeriodo(ByVal Periodo As String, ByVal Quincena As Integer) As clsLeche.ControlPeriodo
        Dim Control As New clsLeche.ControlPeriodo With {.strConexion = Conexion()}
        Control.DTO.COPE_ID = 0 : Control.DTO.COPE_PERIODO = Periodo : Control.DTO.COPE_NROQUINCENA = Quincena
        ' The first day of the period becomes the date, e.g. "yyyy-MM" gives "01/MM/yyyy". The
        ' month is at index 5 and the year in the first four characters.
        Control.DTO.COPE_FECHA = "01/" & Periodo.Substring(5, 2) & "/" & Periodo.Substring(0, 4) : Control.DTO.COPE_ESTADO = 0
        Control.Grabar()
        ' The caller reads COPE_ID from it and deletes the period with Eliminar at the end.
        Return Control
    End Function

    ''' <summary>A workbook with the sheet Produccion_Leche: a header row, then the rows given.</summary>
    Private Function Libro(ByVal ParamArray Filas As Object()()) As String
        ' A new name on every call keeps workbooks from different tests apart. The caller deletes
        ' the file.
        Dim Ruta As String = Path.Combine(Path.GetTempPath(), "produccion_" & Guid.NewGuid().ToString("N") & ".xlsx")
        Dim Hoja As String = "http://schemas.openxmlformats.org/spreadsheetml/2006/main"
        Dim Relacion As String = "http://schemas.openxmlformats.org/officeDocument/2006/relationships"
        Dim Celdas As New Text.StringBuilder
        ' The twelve titles go first as the header row; each given row follows in the same column
        ' order.
        For Each Fila As Object() In {New Object() {"Quincena", "Cod Planta", "Cod Cooperado", "Nombre", "Rut", "Precio", "Lts", "Neto", "Iva", "Total", "Anticipo", "Total A Pago"}}.Concat(Filas)
            Celdas.Append("<row>")
            For Each Dato As Object In Fila
                ' Text becomes an inline string, so no shared-strings part is needed. Numbers are
                ' written in invariant culture, so 310.5 keeps its dot.
                Celdas.Append(If(TypeOf Dato Is String, "<c t=""inlineStr""><is><t>" & CStr(Dato) & "</t></is></c>", "<c><v>" & Convert.ToString(Dato, Globalization.CultureInfo.InvariantCulture) & "</v></c>"))
            Next
            Celdas.Append("</row>")
        Next
        Using Paquete As Package = Package.Open(Ruta, FileMode.Create)
            Dim Libro1 As PackagePart = Paquete.CreatePart(New Uri("/xl/workbook.xml", UriKind.Relative), "application/vnd.openxmlformats-officedocument.spreadsheetml.sheet.main+xml")
            ' The package relationship of type officeDocument is how a reader finds the workbook
            ' part.
            Paquete.CreateRelationship(Libro1.Uri, TargetMode.Internal, Relacion & "/officeDocument")
            Dim Hoja1 As PackagePart = Paquete.CreatePart(New Uri("/xl/worksheets/sheet1.xml", UriKind.Relative), "application/vnd.openxmlformats-officedocument.spreadsheetml.worksheet+xml")
            ' The id of the workbook-to-sheet relationship is the r:id that the sheet entry below
            ' must name, or the sheet named Produccion_Leche has no data.
            Dim Id As String = Libro1.CreateRelationship(New Uri("worksheets/sheet1.xml", UriKind.Relative), TargetMode.Internal, Relacion & "/worksheet").Id
            ' Disposing each writer flushes it into its part before the package is closed and
            ' saved.
            Using Escritor As New StreamWriter(Libro1.GetStream())
                Escritor.Write("<workbook xmlns=""" & Hoja & """ xmlns:r=""" & Relacion & """><sheets><sheet name=""Produccion_Leche"" sheetId=""1"" r:id=""" & Id & """/></sheets></workbook>")
            End Using
            Using Escritor As New StreamWriter(Hoja1.GetStream())
                Escritor.Write("<worksheet xmlns=""" & Hoja & """><sheetData>" & Celdas.ToString() & "</sheetData></worksheet>")
            End Using
        End Using
        Return Ruta
    End Function

    ''' <summary>Cargar Producción with the file chosen in Mono's open-file dialog.</summary>
    Private Function Cargar(ByVal Forma As AlmeRio.Produccion, ByVal Ruta As String) As List(Of String)
        Return ConDialogo(Sub() Forma.btnCarga.PerformClick(),
                          Sub(d)
                              ' Only the last control whose exact type is ComboBox takes the path,
                              ' which leaves out derived combo types. The button captioned "Open"
                              ' then accepts it.
                              d.Controls.OfType(Of ComboBox)().Last(Function(c) c.GetType() Is GetType(ComboBox)).Text = Ruta
                              d.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open").PerformClick()
                          End Sub)
    End Function

    ''' <summary>The period found by its number (Nro Periodo, Buscar).</summary>
    Private Sub BuscarFolio(ByVal Forma As AlmeRio.Produccion, ByVal Folio As Decimal)
        Forma.txtNroPeriodo.Text = CStr(Folio)
        ' Leaving the period-number box and then Buscar must both run with no message.
        Assert.Empty(Salir(Forma.txtNroPeriodo))
        Assert.Empty(Mensajes(Sub() Forma.Buscar.PerformClick()))
    End Sub

    Private Function Abierto(ByVal Folio As Decimal) As AlmeRio.Produccion
        Dim Forma As AlmeRio.Produccion = Abrir("Produccion")
        BuscarFolio(Forma, Folio)
        Return Forma
    End Function

    Private Function Produccion(ByVal Folio As Decimal) As String
        ' One line per row, ordered by plant code and joined with ';'. The last field,
        ' PRO_INGRESO, is 0 for imported rows and 1 for manual ones. It gives Nothing when the
        ' period has no production.
        Return Valor("SELECT GROUP_CONCAT(CONCAT_WS('/', pl.PLAT_CODIGO, p.PROD_CODIGO, x.PRO_LITROS, x.PRO_NETO, x.PRO_IVA, x.PRO_TOTAL, x.PRO_ANTICIPO, x.PRO_APAGAR, x.PRO_INGRESO) ORDER BY pl.PLAT_CODIGO SEPARATOR ';') FROM PRODUCCION_LECHE x JOIN PLANTAS pl ON pl.PLAT_ID = x.PLAT_ID JOIN PRODUCTORES p ON p.PROD_ID = x.PROD_ID WHERE x.COPE_ID = ?", Folio)
    End Function

    <Fact>
    Public Sub LibroImportadoSeGrabaComoProduccionDelPeriodo()
        Dim Control As clsLeche.ControlPeriodo = NuevoPeriodo("2026-09", 1)
        Dim Forma As AlmeRio.Produccion = Abrir("Produccion")
        Forma.txtPeriodo.Text = "202609"
        Assert.Empty(Salir(Forma.txtPeriodo))
        Forma.txtQuincena.Text = "1"
        ' Searching by period and fortnight puts the period's id into Nro Periodo.
        Assert.Empty(Mensajes(Sub() Forma.Buscar.PerformClick()))
        Assert.Equal(CStr(Control.DTO.COPE_ID), Forma.txtNroPeriodo.Text)

        ' Each row gives Neto = Precio x Lts, e.g. 300 x 1000 = 300000, with IVA at 19% as 57000
        ' and Total 357000. Total A Pago adds the Anticipo, so 357000 - 100000 = 257000.
        Dim Ruta As String = Libro({1, 101, 110001, "Juan Perez Soto", "8765432-K", 300, 1000, 300000, 57000, 357000, -100000, 257000},
                                   {1, 102, 110004, "Pedro Munoz Barrientos", "15222333-1", 310.5, 2000, 621000, 117990, 738990, 0, 738990})
        Assert.Empty(Cargar(Forma, Ruta))
        ' The rows are already in dgvCarga by now, so the file is no longer needed.
        File.Delete(Ruta)
        Assert.Equal(2, Forma.dgvCarga.Rows.Count)
        Assert.Empty(Mensajes(Sub() Forma.Grabar.PerformClick()))
        Assert.Equal("101/110001/1000.00/300000.00/57000.00/357000.00/-100000.00/257000.00/0;102/110004/2000.00/621000.00/117990.00/738990.00/0.00/738990.00/0", Produccion(Control.DTO.COPE_ID))

        BuscarFolio(Forma, Control.DTO.COPE_ID)
        Assert.Equal("2026-09", Forma.txtPeriodo.Text)
        Assert.Equal("Pedro Munoz Barrientos", Forma.dgvCarga.Rows(1).Cells("Nombre").Value)
        ' Deleting the production shows no message and leaves the period without rows.
        Assert.Empty(Mensajes(Sub() Forma.Eliminar.PerformClick()))
        Assert.Null(Produccion(Control.DTO.COPE_ID))
        Forma.Dispose()
        ' The period made for this test is removed, so the next run can create it again.
        Control.Eliminar()
    End Sub

    ''' <summary>One line typed in ProduccionManual for a plant and producer, then Agregar and Confirmar.</summary>
    Private Function LineaManual(ByVal Forma As AlmeRio.Produccion, ByVal Planta As String, ByVal Cooperado As String, ByVal ParamArray Valores() As String) As List(Of String)
        ' Leido gathers the messages shown inside the dialog and a "Total|APagar" reading of row
        ' 0. Those come before whatever ConDialogo collects.
        Dim Leido As New List(Of String)
        Dim Dialogo As List(Of String) = ConDialogo(Sub() Forma.btnManual.PerformClick(),
                                  Sub(d)
                                      Dim Manual As AlmeRio.ProduccionManual = d
                                      Try
                                          Manual.txtPlanta.Text = Planta
                                          Manual.txtCooperado.Text = Cooperado
                                          ' Leaving each box checks it, so a refused plant's
                                          ' message comes before a refused producer's.
                                          Leido.AddRange(Salir(Manual.txtPlanta).Concat(Salir(Manual.txtCooperado)))
                                          Manual.btnBuscar.PerformClick()
                                          If Manual.dgvManualIngreso.Rows.Count = 1 Then Manual.dgvManualIngreso.Rows.Add()
                                          ' With no values, the call only collects the lookup
                                          ' messages; Finally then closes the dialog.
                                          If Valores.Length = 0 Then Exit Sub
                                          ' Valores come in column/value pairs, so an odd count
                                          ' would fail at Valores(i + 1).
                                          For i As Integer = 0 To Valores.Length - 1 Step 2
                                              Leido.AddRange(Editar(Manual.dgvManualIngreso, 0, Valores(i), Valores(i + 1)))
                                          Next
                                          ' The grid works out the totals: Neto 30500 + IVA 5795 =
                                          ' 36295 Total, less Anticipo 1000, gives APagar 35295.
                                          Leido.Add(CStr(Manual.dgvManualIngreso.Rows(0).Cells("Total").Value) & "|" & CStr(Manual.dgvManualIngreso.Rows(0).Cells("APagar").Value))
                                          Manual.btnAgregar.PerformClick()
                                          Manual.btnConfirmar.PerformClick()
                                      Finally
                                          Manual.txtPlanta.Text = "" : Manual.txtCooperado.Text = ""
                                          ' Confirmar closes the dialog. When it did not, Cancelar
                                          ' does, so that btnManual's click returns and ConDialogo
                                          ' can finish.
                                          If Manual.Visible Then Manual.btnCancelar.PerformClick()
                                      End Try
                                  End Sub)
        Return Leido.Concat(Dialogo).ToList()
    End Function

    <Fact>
    Public Sub LineasManualesSeCalculanYGraban()
        Dim Control As clsLeche.ControlPeriodo = NuevoPeriodo("2026-09", 2)
        Dim Forma As AlmeRio.Produccion = Abierto(Control.DTO.COPE_ID)
        Assert.Equal({"36295|35295"}, LineaManual(Forma, "102", "110004", "Precio", "305", "Lts", "100", "Neto", "30500", "IVA", "5795", "Anticipo", "1000"))
        Assert.Empty(Mensajes(Sub() Forma.Grabar.PerformClick()))
        Assert.Equal("102/110004/100.00/30500.00/5795.00/36295.00/1000.00/35295.00/1", Produccion(Control.DTO.COPE_ID))

        ' A second visit keeps the saved line (the dialog hands its rows back with their ManID).
        BuscarFolio(Forma, Control.DTO.COPE_ID)
        Assert.Equal({"1190|1190"}, LineaManual(Forma, "101", "110001", "Lts", "4", "Neto", "1000", "IVA", "190", "Anticipo", "0"))
        ' The second line is added next to the saved one, giving two manual rows.
        Assert.Equal(2, Forma.dgvManual.Rows.Count)
        Assert.Empty(Mensajes(Sub() Forma.Grabar.PerformClick()))
        Assert.Equal("101/110001/4.00/1000.00/190.00/1190.00/0.00/1190.00/1;102/110004/100.00/30500.00/5795.00/36295.00/1000.00/35295.00/1", Produccion(Control.DTO.COPE_ID))
        ' A saved line brought back and changed is replaced under its own id; the other line stays.
        Dim Linea As String = Valor("SELECT PRO_ID FROM PRODUCCION_LECHE WHERE COPE_ID = ? AND PLAT_ID = 2", Control.DTO.COPE_ID)
        BuscarFolio(Forma, Control.DTO.COPE_ID)
        ' 61000 + 11590 = 72590, less the 1000 advance, gives 71590.
        Assert.Equal({"72590|71590"}, LineaManual(Forma, "102", "110004", "Lts", "200", "Neto", "61000", "IVA", "11590", "Anticipo", "1000"))
        Assert.Equal(2, Forma.dgvManual.Rows.Count)
        Assert.Empty(Mensajes(Sub() Forma.Grabar.PerformClick()))
        Assert.Equal("101/110001/4.00/1000.00/190.00/1190.00/0.00/1190.00/1;102/110004/200.00/61000.00/11590.00/72590.00/1000.00/71590.00/1", Produccion(Control.DTO.COPE_ID))
        Assert.Equal(Linea, Valor("SELECT PRO_ID FROM PRODUCCION_LECHE WHERE COPE_ID = ? AND PLAT_ID = 2", Control.DTO.COPE_ID))

        BuscarFolio(Forma, Control.DTO.COPE_ID)
        Assert.Empty(Mensajes(Sub() Forma.Eliminar.PerformClick()))
        Assert.Null(Produccion(Control.DTO.COPE_ID))
        Forma.Dispose()
        Control.Eliminar()
    End Sub

    <Fact>
    Public Sub ProduccionRechazaPeriodoYDatosNoValidos()
        Dim Forma As AlmeRio.Produccion = Abrir("Produccion")
        ' A five-digit entry is too short, and month 13 is out of range.
        For Each Texto As String In {"20269", "202613"}
            Forma.txtPeriodo.Text = Texto
            Assert.Equal({"Formato incorrecto. (yyyyMM)"}, Salir(Forma.txtPeriodo))
        Next
        Forma.txtPeriodo.Text = ""
        ' Neither a period with its fortnight nor a period number has been given.
        Assert.Equal({"Debe ingresera el periodo y quincena o el nro de periodo."}, Mensajes(Sub() Forma.Buscar.PerformClick()))
        Forma.txtPeriodo.Text = "203012"
        Salir(Forma.txtPeriodo)
        Forma.txtQuincena.Text = "1"
        Assert.Equal({"Periodo solicitado no existe, ingresar un periodo valido."}, Mensajes(Sub() Forma.Buscar.PerformClick()))
        Mensajes(Sub() Forma.Cancelar.PerformClick())

        Dim Control As clsLeche.ControlPeriodo = NuevoPeriodo("2026-10", 1)
        BuscarFolio(Forma, Control.DTO.COPE_ID)
        ' Both lookups fail, and the plant's message comes before the producer's.
        Assert.Equal({"Codigo planta no existe ingresar un codigo valido.", "Codigo cooperado invalido ingresar codigo valido."}, LineaManual(Forma, "999", "119999"))
        ' Both the plant and the producer exist but are not linked, and the same message is
        ' expected twice.
        Assert.Equal({"Cooperado no esta asociado a la planta seleccionada.", "Cooperado no esta asociado a la planta seleccionada."}, LineaManual(Forma, "101", "110004"))
        Dim Ruta As String = Libro({1, 101, 119999, "Nadie", "1-9", 300, 10, 3000, 570, 3570, 0, 3570})
        Assert.Empty(Cargar(Forma, Ruta))
        File.Delete(Ruta)
        ' The import accepts the unknown producer with no message. The error only comes on Grabar,
        ' and nothing is stored for the period.
        Assert.Equal({"Existen problemas al actualizar BD. Contáctese con el Administrador del Sistema.<BR>El cooperado 119999 no existe."}, Mensajes(Sub() Forma.Grabar.PerformClick()))
        Assert.Null(Produccion(Control.DTO.COPE_ID))
        Control.Eliminar()
        Mensajes(Sub() Forma.Cancelar.PerformClick())
        BuscarFolio(Forma, 1)
        ' Period 1 is closed, so saving its production is refused.
        Assert.Equal({"Existen problemas al actualizar BD. Contáctese con el Administrador del Sistema.<BR>El período está cerrado: no se puede modificar su producción."}, Mensajes(Sub() Forma.Grabar.PerformClick()))
        Mensajes(Sub() Forma.Cancelar.PerformClick())
        Forma.Dispose()
    End Sub
End Class
