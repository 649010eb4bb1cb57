' Builds a one-page milk-settlement letter to a cooperative member as a PDF, and loads the data it
' prints from the database. buscarLiquidacion fills the public dsliquidacion DataSet through a
' stored procedure. GenPDF must be called after it, since GenPDF reads line items from the first
' table and totals from the first row of the second. buscarCoperados fills dsCoperados the same
' way. Both searches reuse the _Conn field, open and close the connection on each call, and set
' Existe from whether the first returned table has rows. The PDF is handed back as a byte array
' held in memory.
Imports Conection
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.IO

Public Class EnvioCooperados

    ''' <summary>
    ''' Filled by buscarCoperados, with the first result set in Tables(0).
    ''' </summary>
    Public dsCoperados As New DataSet
    ''' <summary>
    ''' Filled by buscarLiquidacion and read by GenPDF: each row of Tables(0) needs the columns Lts,
    ''' Precio and Neto, and the first row of Tables(1) needs Neto, IVA and Total.
    ''' </summary>
    Public dsliquidacion As New DataSet
    Private _BOrden As String = "A"
    Private _BForma As String = "A"
    Private _BVigencia As String = ""
    Private _BBuscarTXT As String = ""
    Private _Error As String = Nothing
    ''' <summary>
    ''' Reflects only the most recent search, since each search overwrites it.
    ''' </summary>
    Private _Existe As Boolean = False
    Private _strConexion As String = Nothing
    ''' <summary>
    ''' Holds the connection opened by whichever search ran last; each search replaces it and then
    ''' closes it.
    ''' </summary>
    Private _Conn As OleDb.OleDbConnection = Nothing

    Public Property strConexion() As String
        Get
            Return _strConexion
        End Get
        Set(ByVal value As String)
            _strConexion = value
        End Set
    End Property

    Public ReadOnly Property Existe() As Boolean
        Get
            Return _Existe
        End Get
    End Property

    ''' <summary>
    ''' Renders the letter in memory and returns the finished file through PDFArray, replacing
    ''' whatever array the caller passed in. Cooperado and Periodo are printed as given in the
    ''' header, and all figures come from dsliquidacion, so buscarLiquidacion must have filled it
    ''' first. A missing or empty second table makes the Rows(0) reads throw.
    ''' </summary>
    Public Sub GenPDF(ByRef PDFArray As Byte(), ByVal Cooperado As String, ByVal Periodo As String)

        Dim doc As New Document()
        Dim Msg As String = Nothing
        Dim MSI As New MemoryStream
        Dim Pagina As Integer = 1
        Dim Paginas As String = Nothing

        Dim MS1 As New MemoryStream
        ' The writer streams into MS1, and the bytes are not a complete file until doc.Close
        ' writes the end of the PDF.
        Dim Writer As PdfWriter = PdfWriter.GetInstance(doc, MS1)
        doc.Open()

        Dim cb As PdfContentByte = Writer.DirectContent
        doc.NewPage()

        Dim bf1 As BaseFont = BaseFont.CreateFont(BaseFont.COURIER, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim bf2 As BaseFont = BaseFont.CreateFont(BaseFont.COURIER_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        ' The font file named by the FuentePDF setting must exist on the machine that runs this.
        ' Identity-H lets any Unicode character in the member name print.
        Dim bf3 As BaseFont = BaseFont.CreateFont(System.Configuration.ConfigurationManager.AppSettings("FuentePDF"), BaseFont.IDENTITY_H, BaseFont.NOT_EMBEDDED)
        Dim bf4 As BaseFont = BaseFont.CreateFont(BaseFont.COURIER_OBLIQUE, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Dim bf5 As BaseFont = BaseFont.CreateFont(BaseFont.TIMES_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

        ' Header lines are drawn at absolute coordinates on the direct content, measured in points
        ' from the bottom-left corner, so they do not move the flow position that doc.Add uses.
        cb.BeginText()
        cb.SetFontAndSize(bf3, 12)
        cb.SetColorFill(BaseColor.BLACK)

        ' CAB

        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Estimado Cooperado", 24, 690, 0)
        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Sr(es): " + Cooperado + ".", 24, 678, 0)
        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Adjunto hacemos llegar a ustedes la información correspondiente a la facturación por concepto  de ", 24, 650, 0)
        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "liquidacion de leche del mes " + Periodo + ".", 24, 640, 0)

        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Datos de Facturación", 24, 620, 0)
        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Fecha", 24, 600, 0)
        ' Prints the day the PDF is generated, not a date taken from the settlement data.
        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, ": " & Format(Now.Date, "dd/MM/yyyy"), 100, 600, 0)
        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Nombre", 24, 590, 0)
        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, ": Empresa Ejemplo S.A.", 100, 590, 0)
        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Rut", 24, 580, 0)
        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, ": 11.111.111-1", 100, 580, 0)
        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Giro", 24, 570, 0)
        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, ": Cooperativa Agrícola", 100, 570, 0)
        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Dirección", 24, 560, 0)
        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, ": Calle Ejemplo 123, Comuna Ejemplo", 100, 560, 0)
        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Ciudad", 24, 550, 0)
        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, ": Santiago", 100, 550, 0)

        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Detalle/Cantidad de litros de leche", 24, 530, 0)

        cb.SetFontAndSize(bf3, 7)
        cb.SetColorFill(BaseColor.BLACK)

        ' Table cells use this Helvetica font; the bf3 size set above applies only to the directly
        ' drawn text.
        Dim ft1 As New Font(Font.HELVETICA, 7, Font.NORMAL)


        Dim t1 As New PdfPTable(4)
        ' A tall spacer of carriage returns in tiny type pushes the flowing tables below the
        ' absolutely placed header. Without it the tables would start at the top margin and print
        ' over the header text.
        doc.Add(New Paragraph(StrDup(50, Chr(13)), New Font(Font.HELVETICA, 4)))

        t1.LockedWidth = True
        t1.TotalWidth = 550
        Dim cell1 As PdfPCell
        ' The relative widths sum to 101 and are scaled to the locked 550-point total. For
        ' example, Descripcion gets 550 × 62 / 101 ≈ 337.6 points and Cantidad gets 550 × 12 / 101
        ' ≈ 65.3 points.
        t1.SetWidths(New Single() {12, 62, 13, 14})
        t1.SpacingAfter = 2
        t1.SpacingBefore = 2
        ' Header row; each data row below also adds exactly four cells, so every row of the
        ' four-column table is complete.
        cell1 = New PdfPCell(New Phrase("Cantidad", ft1))
        cell1.HorizontalAlignment = PdfPCell.ALIGN_CENTER
        cell1.BorderColor = BaseColor.BLACK
        cell1.BorderWidth = 1
        cell1.BorderColorBottom = BaseColor.BLACK
        cell1.BorderWidthBottom = 1
        t1.AddCell(cell1)
        cell1 = New PdfPCell(New Phrase("Descripcion", ft1))
        cell1.HorizontalAlignment = PdfPCell.ALIGN_CENTER
        cell1.BorderColor = BaseColor.BLACK
        cell1.BorderWidth = 1
        cell1.BorderColorBottom = BaseColor.BLACK
        cell1.BorderWidthBottom = 1
        t1.AddCell(cell1)
        cell1 = New PdfPCell(New Phrase("Valor Unitario", ft1))
        cell1.HorizontalAlignment = PdfPCell.ALIGN_CENTER
        cell1.BorderColor = BaseColor.BLACK
        cell1.BorderWidth = 1
        cell1.BorderColorBottom = BaseColor.BLACK
        cell1.BorderWidthBottom = 1
        t1.AddCell(cell1)
        cell1 = New PdfPCell(New Phrase("Neto", ft1))
        cell1.HorizontalAlignment = PdfPCell.ALIGN_CENTER
        cell1.BorderColor = BaseColor.BLACK
        cell1.BorderWidth = 1
        cell1.BorderColorBottom = BaseColor.BLACK
        cell1.BorderWidthBottom = 1
        t1.AddCell(cell1)

        ' Adds one table row per result row; if Tables(0) is empty the table holds only the header
        ' row.
        For linea As Integer = 0 To (dsliquidacion.Tables(0).Rows.Count - 1)

            ' Litres and unit price keep two decimals while Neto is shown in whole units.
            ' Separators follow the current culture, so 1234.5 litres shows as 1,234.50 under
            ' en-US.
            cell1 = New PdfPCell(New Phrase(Format(dsliquidacion.Tables(0).Rows(linea).Item("Lts"), "#,##0.00"), ft1))
            cell1.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
            cell1.BorderColor = BaseColor.BLACK
            cell1.BorderWidth = 1
            cell1.BorderColorBottom = BaseColor.BLACK
            cell1.BorderWidthBottom = 1
            t1.AddCell(cell1)
            cell1 = New PdfPCell(New Phrase("Litros de Leche", ft1))
            cell1.HorizontalAlignment = PdfPCell.ALIGN_LEFT
            cell1.BorderColor = BaseColor.BLACK
            cell1.BorderWidth = 1
            cell1.BorderColorBottom = BaseColor.BLACK
            cell1.BorderWidthBottom = 1
            t1.AddCell(cell1)
            cell1 = New PdfPCell(New Phrase(Format(dsliquidacion.Tables(0).Rows(linea).Item("Precio"), "#,##0.00"), ft1))
            cell1.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
            cell1.BorderColor = BaseColor.BLACK
            cell1.BorderWidth = 1
            cell1.BorderColorBottom = BaseColor.BLACK
            cell1.BorderWidthBottom = 1
            t1.AddCell(cell1)
            cell1 = New PdfPCell(New Phrase(Format(dsliquidacion.Tables(0).Rows(linea).Item("Neto"), "#,##0"), ft1))
            cell1.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
            cell1.BorderColor = BaseColor.BLACK
            cell1.BorderWidth = 1
            cell1.BorderColorBottom = BaseColor.BLACK
            cell1.BorderWidthBottom = 1
            t1.AddCell(cell1)

        Next


        doc.Add(t1)

        ' The totals block is a 200-point table pushed to the right, with two 100-point columns
        ' holding a label and then an amount.
        Dim t2 As New PdfPTable(2)
        t2.LockedWidth = True
        t2.HorizontalAlignment = Element.ALIGN_RIGHT

        t2.TotalWidth = 200
        Dim cell2 As PdfPCell
        t2.SetWidths(New Single() {50, 50})
        t2.SpacingBefore = 2
        cell2 = New PdfPCell(New Phrase("Neto", ft1))
        cell2.HorizontalAlignment = PdfPCell.ALIGN_CENTER
        cell2.BorderColor = BaseColor.BLACK
        cell2.BorderWidth = 1
        cell2.BorderColorBottom = BaseColor.BLACK
        cell2.BorderWidthBottom = 1
        t2.AddCell(cell2)
        ' Totals are read as stored in the first row of Tables(1), not summed from the line items
        ' above.
        cell2 = New PdfPCell(New Phrase(Format(dsliquidacion.Tables(1).Rows(0).Item("Neto"), "#,##0"), ft1))
        cell2.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
        cell2.BorderColor = BaseColor.BLACK
        cell2.BorderWidth = 1
        cell2.BorderColorBottom = BaseColor.BLACK
        cell2.BorderWidthBottom = 1
        t2.AddCell(cell2)
        cell2 = New PdfPCell(New Phrase("IVA", ft1))
        cell2.HorizontalAlignment = PdfPCell.ALIGN_CENTER
        cell2.BorderColor = BaseColor.BLACK
        cell2.BorderWidth = 1
        cell2.BorderColorBottom = BaseColor.BLACK
        cell2.BorderWidthBottom = 1
        t2.AddCell(cell2)
        cell2 = New PdfPCell(New Phrase(Format(dsliquidacion.Tables(1).Rows(0).Item("IVA"), "#,##0"), ft1))
        cell2.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
        cell2.BorderColor = BaseColor.BLACK
        cell2.BorderWidth = 1
        cell2.BorderColorBottom = BaseColor.BLACK
        cell2.BorderWidthBottom = 1
        t2.AddCell(cell2)
        cell2 = New PdfPCell(New Phrase("Total", ft1))
        cell2.HorizontalAlignment = PdfPCell.ALIGN_CENTER
        cell2.BorderColor = BaseColor.BLACK
        cell2.BorderWidth = 1
        cell2.BorderColorBottom = BaseColor.BLACK
        cell2.BorderWidthBottom = 1
        t2.AddCell(cell2)
        cell2 = New PdfPCell(New Phrase(Format(dsliquidacion.Tables(1).Rows(0).Item("Total"), "#,##0"), ft1))
        cell2.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
        cell2.BorderColor = BaseColor.BLACK
        cell2.BorderWidth = 1
        cell2.BorderColorBottom = BaseColor.BLACK
        cell2.BorderWidthBottom = 1
        t2.AddCell(cell2)

        doc.Add(t2)

        ' Closes the text block that was opened before the header lines.
        cb.EndText()

        Writer.Flush()
        ' Closing the document writes the end of the PDF, so the byte array must be taken after
        ' this point or the file would be incomplete.
        doc.Close()

        MS1.Close()
        ' MemoryStream.ToArray still returns the contents after the stream has been closed.
        PDFArray = MS1.ToArray()

    End Sub


    ''' <summary>
    ''' Loads the member list by running the named procedure; the adapter's command text is just the
    ''' procedure name.
    ''' </summary>
    Public Sub buscarCoperados()
        Try
            ' Clearing first stops Fill from adding rows to those left over from a previous call.
            dsCoperados.Clear()
            Dim c1 As New Conection.Conexion()
            c1.Str_Conexion = _strConexion
            _Conn = c1.AbrirConexion()
            Dim sql As New OleDb.OleDbDataAdapter("LiqLeche_Buscar_Coperados", _Conn)
            sql.Fill(dsCoperados)
            If (dsCoperados.Tables(0).Rows.Count > 0) Then
                _Existe = True
            Else
                _Existe = False
            End If

            c1.CerrarConexion(_Conn)
            sql.Dispose()
            dsCoperados.Dispose()
        Catch ex As Exception
            ' Callers receive a plain Exception carrying only the original message; the original
            ' exception type and stack trace are not kept.
            Throw New Exception(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Loads one member's settlement for a period and fortnight into dsliquidacion, which is the
    ''' data GenPDF prints.
    ''' </summary>
    Public Sub buscarLiquidacion(ByVal coperado As Integer, ByVal periodo As String, ByVal quincena As Integer)
        Try
            dsliquidacion.Clear()
            Dim c1 As New Conection.Conexion()
            c1.Str_Conexion = _strConexion
            _Conn = c1.AbrirConexion()
            ' OleDb binds ? placeholders by position, so the three parameters below must be added
            ' in the order they appear here; their names play no part in matching.
            Dim sql As New OleDb.OleDbDataAdapter("EXEC LiqLeche_Buscar_EnvioCoperado  @Periodo = ? , @Quincena = ? , @Coperado = ?", _Conn)
            ' A Nothing period is sent as an empty string rather than as a null parameter.
            sql.SelectCommand.Parameters.AddWithValue("@Periodo", If(periodo, String.Empty))
            ' Quincena is passed as text, while the member id is passed as an integer.
            sql.SelectCommand.Parameters.AddWithValue("@Quincena", CStr(quincena))
            sql.SelectCommand.Parameters.AddWithValue("@Coperado", coperado)
            sql.Fill(dsliquidacion)
            ' Existe checks only the line-item table and not the totals in Tables(1), so GenPDF
            ' can still fail when Existe is True.
            If (dsliquidacion.Tables(0).Rows.Count > 0) Then
                _Existe = True
            Else
                _Existe = False
            End If

            c1.CerrarConexion(_Conn)
            sql.Dispose()
            dsliquidacion.Dispose()
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub
End Class
