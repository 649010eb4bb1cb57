' Builds two PDF letters for a milk-settlement run from stored-procedure results held in public
' DataSets, and writes cheque data back to the database. The search methods fill a DataSet through
' an OLE DB adapter using the connection string in strConexion, and set Existe from the first
' result table's row count. The PDF methods then read those DataSets, so the matching search must
' run before each generator. GenPDF renders the pending-documents sheet from dspreliquidacion.
' GenPDFLiquidacion renders the settlement with production lines, charge and credit tables and a
' cheque block; it uses the CClassPDFPage page-event handler and the caller-set nroCheque and
' fechaCheque to number the cheque, then advances nroCheque for the next statement. MontoEscrito
' spells amounts out in Spanish words for the cheque, and actualizaLiquidacion sends the DTO,
' serialized to XML, to a stored procedure.
Imports itextsharp.text
Imports itextsharp.text.pdf
Imports System.IO


''' <summary>
''' Instance state carries over between calls. Each GenPDFLiquidacion call reads nroCheque and then
''' advances it, and each search overwrites Existe and _Conn, so one instance used for a run of
''' statements numbers their cheques one after another.
''' </summary>
Public Class EmisionLiquidacion
    ''' <summary>
    ''' A new, empty dtoLiquidacion exists from construction, so the DTO property never starts as
    ''' Nothing; actualizaLiquidacion serializes whatever this field holds at the time of the call.
    ''' </summary>
    Dim _DTO As New dtoLiquidacion
    ''' <summary>
    ''' Filled by buscarpreliquidacion and read only by GenPDF, which needs at least one row in its
    ''' first table.
    ''' </summary>
    Public dspreliquidacion As New DataSet
    ''' <summary>
    ''' Filled by buscarliquidacion. GenPDFLiquidacion reads its result tables 0 to 3 as header and
    ''' totals, documents, other charges and credits, in that order.
    ''' </summary>
    Public dsLiquidacion As New DataSet
    Public dsCoperados As New DataSet
    ''' <summary>
    ''' Filled by buscarliquidacionMaciva with the same command text as dsLiquidacion, so both
    ''' results can be held side by side.
    ''' </summary>
    Public dsLiquidacionMaciva As New DataSet

    ''' <summary>
    ''' Cheque number for the next statement. The caller sets it before the first GenPDFLiquidacion
    ''' call, and that method advances it after each document.
    ''' </summary>
    Public nroCheque As Integer
    ''' <summary>
    ''' Printed as given in the cheque line, and parsed with CDate for the separate day, month and
    ''' year fields. Whenever LIQ_TOTAL is positive, it must therefore be a date the current culture
    ''' accepts.
    ''' </summary>
    Public fechaCheque As String
    Private _codigoCoperado As String
    Private _Error As String = Nothing
    Private _Existe As Boolean = False
    Private _strConexion As String = Nothing
    ''' <summary>
    ''' Holds the connection opened by whichever search ran last; each search replaces it and closes
    ''' it through the same Conexion object that opened it.
    ''' </summary>
    Private _Conn As OleDb.OleDbConnection = Nothing


    ''' <summary>
    ''' Replacing the DTO changes what the next actualizaLiquidacion call writes.
    ''' </summary>
    Public Property DTO() As dtoLiquidacion
        Get
            Return _DTO
        End Get
        Set(ByVal value As dtoLiquidacion)
            _DTO = value
        End Set
    End Property
    ''' <summary>
    ''' Must be set before any search or actualizaLiquidacion, since each one hands it to
    ''' Conection.Conexion.
    ''' </summary>
    Public Property strConexion() As String
        Get
            Return _strConexion
        End Get
        Set(ByVal Value As String)
            _strConexion = Value
        End Set
    End Property
    ''' <summary>
    ''' True when the first result table of the most recent search had rows; the PDF methods neither
    ''' read nor reset it.
    ''' </summary>
    Public ReadOnly Property Existe() As Boolean
        Get
            Return _Existe
        End Get
    End Property
    ''' <summary>
    ''' Renders the pending-documents sheet from dspreliquidacion into PDFArray: greeting and
    ''' customer lines drawn at fixed coordinates on a default A4 page, then a five-column table
    ''' with one row per record. buscarpreliquidacion must have run first; with zero rows, the
    ''' Rows(0) lookups throw before any table is built.
    ''' </summary>
    Public Sub GenPDF(ByRef PDFArray As Byte())

        Dim objDoc As New Document()
        Dim FontTimes As BaseFont, FontTimes8 As BaseFont, _FontTimesN As BaseFont, FontTimesIta As BaseFont, _bfFontTimesB As BaseFont
        Dim cb As PdfContentByte
        Dim c As PdfPCell


        Dim myMemStream As New System.IO.MemoryStream()
        Dim HtmlText As String = Nothing
        Dim pageIndex As Integer = 1
        Dim strURL As String = Nothing
        Dim Fuente As Font
        Dim ms As New MemoryStream
        Dim tabla As PdfPTable
        ' The writer is attached to ms before Open, so all drawn and added content ends up in ms,
        ' whose bytes become PDFArray.
        Dim objWriter As PdfWriter = PdfWriter.GetInstance(objDoc, ms)
        objDoc.Open()
        ' DirectContent draws at absolute page coordinates, with y measured up from the bottom
        ' edge, independent of the flowing content added through objDoc.Add.
        cb = objWriter.DirectContent
        objDoc.NewPage()

        FontTimes = BaseFont.CreateFont(BaseFont.COURIER, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        FontTimes8 = BaseFont.CreateFont(BaseFont.COURIER_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        ' The Arial-metric TrueType font named by the FuentePDF setting is loaded with Identity-H
        ' so that accented Spanish characters render. The file must exist on this machine.
        _FontTimesN = BaseFont.CreateFont(System.Configuration.ConfigurationManager.AppSettings("FuentePDF"), BaseFont.IDENTITY_H, BaseFont.NOT_EMBEDDED)
        FontTimesIta = BaseFont.CreateFont(BaseFont.COURIER_OBLIQUE, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

        _bfFontTimesB = BaseFont.CreateFont(BaseFont.TIMES_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

        ' ShowTextAligned calls must sit between BeginText and EndText, and a font and size must
        ' be set before the first string is shown.
        cb.BeginText()
        cb.SetFontAndSize(_FontTimesN, 12)
        cb.SetColorFill(BaseColor.BLACK)
        ' Rows(0) supplies the addressee. An x of 24 and y values from 690 down to 550 place these
        ' lines in the upper part of the page, where the flowing table does not reach.
        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Sr.(es): " + dspreliquidacion.Tables(0).Rows(0)("PROD_RAZON_SOCIAL").ToString + ".", 24, 678, 0)
        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Rut: " + dspreliquidacion.Tables(0).Rows(0)("RUT").ToString, 24, 580, 0)

        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, ": " + dspreliquidacion.Tables(0).Rows(0)("SALD_DESCRIPCION_DOCUMENTO").ToString, 100, 560, 0)
        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, ": " & dspreliquidacion.Tables(0).Rows(0)("SALD_DESCRIPCION_DOCUMENTO"), 100, 550, 0)

        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Estimado Cooperado(a)", 24, 690, 0)

        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "A continuación se detallan los documentos que componen su saldo en cuenta corriente ascendente a $ " + dspreliquidacion.Tables(0).Rows(0)("SALD_DESCRIPCION_DOCUMENTO").ToString + " .", 24, 650, 0)
        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "(después de aplicados los cargos detallados en liquidación adjunta por un valor de $ " + dspreliquidacion.Tables(0).Rows(0)("SALD_DESCRIPCION_DOCUMENTO").ToString + ")", 24, 640, 0)

        cb.SetFontAndSize(_FontTimesN, 7)
        cb.SetColorFill(BaseColor.BLACK)
        ' Fuente, 7-point Helvetica, is used for every table cell; the font set on the direct
        ' content does not affect table text.
        Fuente = New Font(Font.HELVETICA, 7, Font.NORMAL)

        ' With five columns, cells wrap into a new row after every fifth AddCell. The header block
        ' and each loop pass therefore add exactly five cells to keep the columns aligned.
        tabla = New PdfPTable(5)
        ' A paragraph of carriage returns in a 4-point font goes into the flow ahead of the table.
        ' Its count (50 here; 15, 10, 3 and 4 in the other method) is how this class spaces a
        ' table from what comes before it.
        objDoc.Add(New Paragraph(New String(vbCr, 50), New Font(Font.HELVETICA, 4)))



        ' With LockedWidth set to True, the table uses the absolute TotalWidth of 550 points
        ' instead of a percentage of the page width.
        tabla.LockedWidth = True
        tabla.TotalWidth = 550

        ' Widths are relative and total 103, so on 550 points the first column gets about 272 and
        ' each of the other four about 69.
        tabla.SetWidths(New Single(4) {51, 13, 13, 13, 13})

        tabla.SpacingAfter = 2
        tabla.SpacingBefore = 2

        ' Header cells are centered with a 1-point black border on every side; the four cells
        ' after it repeat the same settings.
        c = New PdfPCell(New Phrase("Tipo Documento", Fuente))
        c.HorizontalAlignment = PdfPCell.ALIGN_CENTER
        c.BorderColor = BaseColor.BLACK
        c.BorderWidth = 1

        c.BorderColorBottom = BaseColor.BLACK

        c.BorderWidthBottom = 1
        tabla.AddCell(c)

        c = New PdfPCell(New Phrase("Nro Documento", Fuente))
        c.HorizontalAlignment = PdfPCell.ALIGN_CENTER
        c.BorderColor = BaseColor.BLACK
        c.BorderWidth = 1

        c.BorderColorBottom = BaseColor.BLACK

        c.BorderWidthBottom = 1
        tabla.AddCell(c)

        c = New PdfPCell(New Phrase("Fecha Vcto", Fuente))
        c.HorizontalAlignment = PdfPCell.ALIGN_CENTER
        c.BorderColor = BaseColor.BLACK
        c.BorderWidth = 1

        c.BorderColorBottom = BaseColor.BLACK

        c.BorderWidthBottom = 1
        tabla.AddCell(c)

        c = New PdfPCell(New Phrase("Valor US$", Fuente))
        c.HorizontalAlignment = PdfPCell.ALIGN_CENTER
        c.BorderColor = BaseColor.BLACK
        c.BorderWidth = 1

        c.BorderColorBottom = BaseColor.BLACK
        c.BorderWidthBottom = 1
        tabla.AddCell(c)

        c = New PdfPCell(New Phrase("Valor $", Fuente))
        c.HorizontalAlignment = PdfPCell.ALIGN_CENTER
        c.BorderColor = BaseColor.BLACK
        c.BorderWidth = 1

        c.BorderColorBottom = BaseColor.BLACK
        c.BorderWidthBottom = 1
        tabla.AddCell(c)

        ' One five-cell row per record. The date column prints the field's raw text without
        ' reformatting, and the last two columns print sald_MONTO_PAGO formatted.
        For x As Integer = 0 To dspreliquidacion.Tables(0).Rows.Count - 1

            c = New PdfPCell(New Phrase(dspreliquidacion.Tables(0).Rows(x)("SALD_DESCRIPCION_DOCUMENTO").ToString(), Fuente))
            c.HorizontalAlignment = PdfPCell.ALIGN_LEFT
            c.BorderColor = BaseColor.BLACK
            c.BorderWidth = 1

            c.BorderColorBottom = BaseColor.BLACK
            c.BorderWidthBottom = 1
            tabla.AddCell(c)
            c = New PdfPCell(New Phrase(dspreliquidacion.Tables(0).Rows(x)("SALD_NUMERO_DOCTO").ToString(), Fuente))
            c.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
            c.BorderColor = BaseColor.BLACK
            c.BorderWidth = 1

            c.BorderColorBottom = BaseColor.BLACK
            c.BorderWidthBottom = 1
            tabla.AddCell(c)

            c = New PdfPCell(New Phrase(dspreliquidacion.Tables(0).Rows(x)("SALD_FECHA_VENCIMIENTO").ToString(), Fuente))
            c.HorizontalAlignment = PdfPCell.ALIGN_CENTER
            c.BorderColor = BaseColor.BLACK
            c.BorderWidth = 1

            c.BorderColorBottom = BaseColor.BLACK

            c.BorderWidthBottom = 1
            tabla.AddCell(c)


            ' The amount passes through ToString and then CDec, so a DBNull value becomes an empty
            ' string and CDec throws. The #,##0 pattern rounds to a whole number with digit
            ' grouping, e.g. 1234567.6 becomes 1,234,568, with the group separator taken from the
            ' current culture.
            c = New PdfPCell(New Phrase(Format(CDec(dspreliquidacion.Tables(0).Rows(x)("sald_MONTO_PAGO").ToString()), "#,##0"), Fuente))
            c.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
            c.BorderColor = BaseColor.BLACK
            c.BorderWidth = 1

            c.BorderColorBottom = BaseColor.BLACK

            c.BorderWidthBottom = 1
            tabla.AddCell(c)



            c = New PdfPCell(New Phrase(Format(CDec(dspreliquidacion.Tables(0).Rows(x)("sald_MONTO_PAGO").ToString()), "#,##0"), Fuente))
            c.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
            c.BorderColor = BaseColor.BLACK
            c.BorderWidth = 1

            c.BorderColorBottom = BaseColor.BLACK
            c.BorderWidthBottom = 1
            tabla.AddCell(c)

        Next

        ' The table is laid out when it is added, starting at the point in the flow where the
        ' spacer paragraph ended.
        objDoc.Add(tabla)
        cb.EndText()
        ' Flush and then Close finish the PDF. Close also closes ms, but MemoryStream.ToArray
        ' still returns the written bytes after the stream is closed.
        objWriter.Flush()

        objDoc.Close()
        ms.Close()
        PDFArray = ms.ToArray()
    End Sub
    ''' <summary>
    ''' Runs the preliquidation procedure, with no parameters, into dspreliquidacion and records
    ''' whether any rows came back.
    ''' </summary>
    Public Sub buscarpreliquidacion()
        Try
            ' Clear removes rows left from an earlier call, so that Fill does not add to them.
            dspreliquidacion.Clear()
            Dim conexion As New Conection.Conexion
            Dim adp As OleDb.OleDbDataAdapter
            conexion.Str_Conexion = _strConexion
            _Conn = conexion.AbrirConexion
            ' Fill adds one DataTable per result set the command returns, in order, so Tables(0)
            ' is the first result set.
            adp = New OleDb.OleDbDataAdapter("LiqLeche_Buscar_Preliquidacion", _Conn)
            adp.Fill(dspreliquidacion)
            ' Tables(0) exists only if the command returned at least one result set; otherwise
            ' this line throws, and the catch rethrows the error.
            If dspreliquidacion.Tables(0).Rows.Count > 0 Then _Existe = True Else _Existe = False
            conexion.CerrarConexion(_Conn)
            adp.Dispose()
            dspreliquidacion.Dispose()

        Catch ex As Exception
            ' Only the message is carried over; the original exception type and stack trace are
            ' not kept.
            Throw New Exception(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Fills dsLiquidacion for the given Periodo, quincena and coperado. GenPDFLiquidacion depends
    ''' on the four result tables this call returns.
    ''' </summary>
    Public Sub buscarliquidacion(Periodo As String, quincena As Int16, coperado As String)
        Try
            dsLiquidacion.Clear()
            Dim conexion As New Conection.Conexion
            Dim adp As OleDb.OleDbDataAdapter
            conexion.Str_Conexion = _strConexion
            _Conn = conexion.AbrirConexion
            ' Parameters are spliced into the command text. Each single quote in Periodo and
            ' coperado is doubled so it stays inside its quoted literal (ab'c is sent as ab''c),
            ' and quincena is written as a bare number.
            adp = New OleDb.OleDbDataAdapter("LiqLeche_Liquidacion @Periodo ='" & Replace(Periodo, "'", "''") & "' , @Quincena =" & quincena & " , @coperado ='" & Replace(coperado, "'", "''") & "'", _Conn)
            adp.Fill(dsLiquidacion)
            If dsLiquidacion.Tables(0).Rows.Count > 0 Then _Existe = True Else _Existe = False
            conexion.CerrarConexion(_Conn)
            adp.Dispose()
            dsLiquidacion.Dispose()

        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same command text and parameters as buscarliquidacion, but the result lands in
    ''' dsLiquidacionMaciva, and Existe now reflects this call.
    ''' </summary>
    Public Sub buscarliquidacionMaciva(Periodo As String, quincena As Int16, coperado As String)
        Try
            dsLiquidacionMaciva.Clear()
            Dim conexion As New Conection.Conexion
            Dim adp As OleDb.OleDbDataAdapter
            conexion.Str_Conexion = _strConexion
            _Conn = conexion.AbrirConexion
            adp = New OleDb.OleDbDataAdapter("LiqLeche_Liquidacion @Periodo ='" & Replace(Periodo, "'", "''") & "' , @Quincena =" & quincena & " , @coperado ='" & Replace(coperado, "'", "''") & "'", _Conn)
            adp.Fill(dsLiquidacionMaciva)
            If dsLiquidacionMaciva.Tables(0).Rows.Count > 0 Then _Existe = True Else _Existe = False
            conexion.CerrarConexion(_Conn)
            adp.Dispose()
            dsLiquidacionMaciva.Dispose()

        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Renders one settlement statement from dsLiquidacion into PDFArray: heading and addressee at
    ''' fixed positions, then flowing tables for production and totals, documents, other charges and
    ''' credits, and a closing text. When LIQ_TOTAL is positive, cheque fields are also drawn at
    ''' fixed positions near the bottom. Perido is a year-month string, quincena selects the first-
    ''' or second-fortnight wording, and nroCheque and fechaCheque must be set beforehand.
    ''' </summary>
    Public Sub GenPDFLiquidacion(ByRef PDFArray As Byte(), Perido As String, quincena As Integer)

        ' Legal page of 612 by 1008 points, with 2.5-point side margins, 100 at the top and 300 at
        ' the bottom. The bottom margin keeps flowing tables above y=300, which leaves the band
        ' where the cheque fields are drawn, at y 255 down to 150.
        Dim objDoc As New Document(PageSize.LEGAL, 2.5, 2.5, 100, 300)
        'ESTA LINEA ES LA ULTIMA
        'GOLPE AL PIE DE PAGINA
        Dim oHLPeventPDF As New CClassPDFPage
        Dim FontTimes As BaseFont, FontTimes8 As BaseFont, _FontTimesN As BaseFont, FontTimesIta As BaseFont, _bfFontTimesB As BaseFont
        Dim cb As PdfContentByte
        Dim c As PdfPCell

        Dim myMemStream As New System.IO.MemoryStream()
        Dim HtmlText As String = Nothing
        Dim pageIndex As Integer = 1
        Dim strURL As String = Nothing
        Dim Fuente As Font, Fuente9 As Font
        Dim cheques As Int16
        Dim ms As New MemoryStream
        Dim tabla As PdfPTable
        Dim objWriter As PdfWriter = PdfWriter.GetInstance(objDoc, ms)

        'ESTA LINEA ES LA ULTIMA
        objWriter.PageEvent = oHLPeventPDF

        ' The page event was attached just before Open, so the handler sees every page start,
        ' beginning with the first page.
        objDoc.Open()
        cb = objWriter.DirectContent
        objDoc.NewPage()

        FontTimes = BaseFont.CreateFont(BaseFont.COURIER, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        FontTimes8 = BaseFont.CreateFont(BaseFont.COURIER_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        _FontTimesN = BaseFont.CreateFont(System.Configuration.ConfigurationManager.AppSettings("FuentePDF"), BaseFont.IDENTITY_H, BaseFont.NOT_EMBEDDED)
        FontTimesIta = BaseFont.CreateFont(BaseFont.COURIER_OBLIQUE, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

        _bfFontTimesB = BaseFont.CreateFont(BaseFont.TIMES_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

        cb.BeginText()
        cb.SetFontAndSize(_FontTimesN, 12)
        cb.SetColorFill(BaseColor.BLACK)

        cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, "LIQUIDACIÓN DE LECHE", 315, 950, 0)
        ' A quincena of 1 gives PRIMERA and any other value gives SEGUNDA. Perido with "-01"
        ' appended must parse with CDate as the first day of a month; the month name comes from
        ' the current culture and is upper-cased.
        cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, IIf(quincena = 1, "PRIMERA", "SEGUNDA") & " QUINCENA DE " & UCase(Format(CDate(Perido & "-01"), "MMMM")) & " DE " & Format(CDate(Perido & "-01"), "yyyy"), 315, 940, 0)

        ' Bold Courier at 10 points is used for the code line only; the font switches back
        ' immediately afterwards.
        cb.SetFontAndSize(FontTimes8, 10)
        cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, "CÓDIGO OBDELIO:" + dsLiquidacion.Tables(0).Rows(0)("PROD_CODIGO").ToString, 570, 880, 0)
        cb.SetFontAndSize(_FontTimesN, 10)

        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Sr.(es): " + dsLiquidacion.Tables(0).Rows(0)("PROD_RAZON_SOCIAL").ToString + ".", 35, 880, 0)
        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Rut: " + dsLiquidacion.Tables(0).Rows(0)("PROD_RUT").ToString, 35, 870, 0)
        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, dsLiquidacion.Tables(0).Rows(0)("PROD_DIRECCION").ToString, 35, 860, 0)
        ' Unlike the lines above, this field is not passed through ToString, so it is converted
        ' implicitly and must not be DBNull.
        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, dsLiquidacion.Tables(0).Rows(0)("CIUD_DESCRIPCION"), 35, 850, 0)
        cb.EndText()
        Fuente = New Font(Font.HELVETICA, 10, Font.NORMAL)
        tabla = New PdfPTable(2)
        ' A shorter spacer than in GenPDF, because this page's header sits higher and the top
        ' margin already reserves 100 points.
        objDoc.Add(New Paragraph(New String(vbCr, 15), New Font(Font.HELVETICA, 4)))

        tabla.LockedWidth = True
        tabla.TotalWidth = 550
        ' Two columns, label and amount: 83 and 16 out of 99 give about 461 and 89 points of the
        ' 550-point width.
        tabla.SetWidths(New Single(1) {83, 16})
        tabla.SpacingAfter = 2
        tabla.SpacingBefore = 2

        ' One label and amount pair per row of Tables(0). Only the first row's amount cell gets a
        ' bottom border; the amount cells of later rows keep their side and top borders only.
        For x As Integer = 0 To dsLiquidacion.Tables(0).Rows.Count - 1
            ' In the first fortnight the line reads as an advance on production, otherwise as the
            ' production value; PLAT_NOMBRE is lower-cased in both cases.
            If quincena = 1 Then

                c = New PdfPCell(New Phrase("Anticipo de Producción  " + LCase(dsLiquidacion.Tables(0).Rows(x)("PLAT_NOMBRE").ToString()), Fuente))
            Else
                c = New PdfPCell(New Phrase("Valor de  Producción  " + LCase(dsLiquidacion.Tables(0).Rows(x)("PLAT_NOMBRE").ToString()), Fuente))
            End If

            c.HorizontalAlignment = PdfPCell.ALIGN_LEFT
            c.BorderColor = BaseColor.BLACK
            c.BorderWidth = 0
            c.BorderColorBottom = BaseColor.BLACK
            c.BorderWidthBottom = 0
            tabla.AddCell(c)


            ' TotProd is read from each row in turn, while the summary lines below read Rows(0)
            ' only.
            c = New PdfPCell(New Phrase(Format(CDec(dsLiquidacion.Tables(0).Rows(x)("TotProd").ToString()), "#,##0"), Fuente))
            c.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
            c.BorderColor = BaseColor.BLACK


            If x > 0 Then
                c.BorderWidth = 1
                c.BorderColorBottom = BaseColor.BLACK
                c.BorderWidthBottom = 0
                tabla.AddCell(c)

            Else
                c.BorderWidth = 1
                c.BorderColorBottom = BaseColor.BLACK
                c.BorderWidthBottom = 1
                tabla.AddCell(c)

            End If
        Next
        ' Charges are wrapped in parentheses, e.g. a TotDoc of 42500 prints as (42,500).
        c = New PdfPCell(New Phrase("Cargos del Periodo", Fuente))
        c.HorizontalAlignment = PdfPCell.ALIGN_LEFT
        c.BorderColor = BaseColor.BLACK
        c.BorderWidth = 0
        c.BorderColorBottom = BaseColor.BLACK
        c.BorderWidthBottom = 0
        tabla.AddCell(c)


        c = New PdfPCell(New Phrase("(" + Format(CDec(dsLiquidacion.Tables(0).Rows(0)("TotDoc").ToString()), "#,##0") + ")", Fuente))
        c.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
        c.BorderColor = BaseColor.BLACK
        c.BorderWidth = 1
        c.BorderColorBottom = BaseColor.BLACK
        c.BorderWidthBottom = 0
        tabla.AddCell(c)


        c = New PdfPCell(New Phrase("Otros Cargos", Fuente))
        c.HorizontalAlignment = PdfPCell.ALIGN_LEFT
        c.BorderColor = BaseColor.BLACK
        c.BorderWidth = 0
        c.BorderColorBottom = BaseColor.BLACK
        c.BorderWidthBottom = 0
        tabla.AddCell(c)

        c = New PdfPCell(New Phrase("(" + Format(CDec(dsLiquidacion.Tables(0).Rows(0)("TotCar").ToString()), "#,##0") + ")", Fuente))
        c.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
        c.BorderColor = BaseColor.BLACK
        c.BorderWidth = 1
        c.BorderColorBottom = BaseColor.BLACK
        c.BorderWidthBottom = 0
        tabla.AddCell(c)

        c = New PdfPCell(New Phrase("Abonos Periodo", Fuente))
        c.HorizontalAlignment = PdfPCell.ALIGN_LEFT
        c.BorderColor = BaseColor.BLACK
        c.BorderWidth = 0
        c.BorderColorBottom = BaseColor.BLACK
        c.BorderWidthBottom = 0
        tabla.AddCell(c)

        ' Credits print without parentheses.
        c = New PdfPCell(New Phrase(Format(CDec(dsLiquidacion.Tables(0).Rows(0)("TotAbo").ToString()), "#,##0"), Fuente))
        c.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
        c.BorderColor = BaseColor.BLACK
        c.BorderWidth = 1
        c.BorderColorBottom = BaseColor.BLACK
        c.BorderWidthBottom = 0
        tabla.AddCell(c)


        c = New PdfPCell(New Phrase("TOTAL CAD", Fuente))
        c.HorizontalAlignment = PdfPCell.ALIGN_LEFT
        c.BorderColor = BaseColor.BLACK
        c.BorderWidth = 0
        c.BorderColorBottom = BaseColor.BLACK
        c.BorderWidthBottom = 0
        tabla.AddCell(c)
        ' A negative TotCAD prints as its absolute value in parentheses, e.g. -15000 shows as
        ' (15,000); zero or a positive value prints plain. This amount cell closes the summary
        ' with a bottom border.
        If CDbl(dsLiquidacion.Tables(0).Rows(0)("TotCAD").ToString()) < 0 Then
            c = New PdfPCell(New Phrase("(" + Format(CDec(dsLiquidacion.Tables(0).Rows(0)("TotCAD").ToString()) * -1, "#,##0") + ")", Fuente))
        Else
            c = New PdfPCell(New Phrase(Format(CDec(dsLiquidacion.Tables(0).Rows(0)("TotCAD").ToString()), "#,##0"), Fuente))
        End If
        c.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
        c.BorderColor = BaseColor.BLACK
        c.BorderWidth = 1
        c.BorderColorBottom = BaseColor.BLACK
        c.BorderWidthBottom = 1
        tabla.AddCell(c)

        'RENGLON BLANCO
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        c = New PdfPCell(New Phrase("", Fuente))
        c.HorizontalAlignment = PdfPCell.ALIGN_LEFT
        c.BorderColor = BaseColor.BLACK
        c.BorderWidth = 0
        c.BorderColorBottom = BaseColor.BLACK
        c.BorderWidthBottom = 0
        tabla.AddCell(c)
        ' The second empty cell completes the blank row; without it, the following label would
        ' shift into the amount column.
        c = New PdfPCell(New Phrase("", Fuente))
        c.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
        c.BorderColor = BaseColor.BLACK
        c.BorderWidth = 0
        c.BorderColorBottom = BaseColor.BLACK
        c.BorderWidthBottom = 0
        tabla.AddCell(c)
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        c = New PdfPCell(New Phrase("Según detalle:", Fuente))
        c.HorizontalAlignment = PdfPCell.ALIGN_LEFT
        c.BorderColor = BaseColor.BLACK
        c.BorderWidth = 0
        c.BorderColorBottom = BaseColor.BLACK
        c.BorderWidthBottom = 0
        tabla.AddCell(c)
        ' This empty amount cell keeps the heading on a row of its own.
        c = New PdfPCell(New Phrase("", Fuente))
        c.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
        c.BorderColor = BaseColor.BLACK
        c.BorderWidth = 0
        c.BorderColorBottom = BaseColor.BLACK
        c.BorderWidthBottom = 0
        tabla.AddCell(c)


        objDoc.Add(tabla)


        'TOTAL A PAGAR
        cb.SetFontAndSize(_FontTimesN, 10)
        cb.SetColorFill(BaseColor.BLACK)

        tabla = New PdfPTable(4)
        ' Spacer separating the document list from the summary table above it.
        objDoc.Add(New Paragraph(New String(vbCr, 10), New Font(Font.HELVETICA, 4)))

        tabla.LockedWidth = True
        tabla.TotalWidth = 550
        ' Four columns for the document list: 58, 13, 13 and 16 out of 100 give 319, 71.5, 71.5
        ' and 88 points.
        tabla.SetWidths(New Single(3) {58, 13, 13, 16})
        tabla.SpacingAfter = 2
        tabla.SpacingBefore = 2

        c = New PdfPCell(New Phrase("Documento", Fuente))
        c.HorizontalAlignment = PdfPCell.ALIGN_CENTER
        c.BorderColor = BaseColor.BLACK
        c.BorderWidth = 1
        c.BorderColorBottom = BaseColor.BLACK
        c.BorderWidthBottom = 1
        tabla.AddCell(c)

        c = New PdfPCell(New Phrase("Nro Documento", Fuente))
        c.HorizontalAlignment = PdfPCell.ALIGN_CENTER
        c.BorderColor = BaseColor.BLACK
        c.BorderWidth = 1
        c.BorderColorBottom = BaseColor.BLACK
        c.BorderWidthBottom = 1
        tabla.AddCell(c)

        c = New PdfPCell(New Phrase("Fecha Vcto", Fuente))
        c.HorizontalAlignment = PdfPCell.ALIGN_CENTER
        c.BorderColor = BaseColor.BLACK
        c.BorderWidth = 1
        c.BorderColorBottom = BaseColor.BLACK
        c.BorderWidthBottom = 1
        tabla.AddCell(c)

        c = New PdfPCell(New Phrase("Valor $", Fuente))
        c.HorizontalAlignment = PdfPCell.ALIGN_CENTER
        c.BorderColor = BaseColor.BLACK
        c.BorderWidth = 1
        c.BorderColorBottom = BaseColor.BLACK
        c.BorderWidthBottom = 1
        tabla.AddCell(c)

        cheques = 0

        ' Fuente9 is bold 10-point Helvetica, the same size as Fuente. It marks the last row of
        ' this table and of the charge and credit tables below.
        Fuente9 = New Font(Font.HELVETICA, 10, Font.BOLD)
        ' Tables(1) may be empty, in which case only the header row appears. The last row is set
        ' in bold and the others in the normal font, with identical cell layout.
        For x As Integer = 0 To dsLiquidacion.Tables(1).Rows.Count - 1
            If x = dsLiquidacion.Tables(1).Rows.Count - 1 Then

                c = New PdfPCell(New Phrase(dsLiquidacion.Tables(1).Rows(x)("SALD_DESCRIPCION_DOCUMENTO").ToString(), Fuente9))
                c.HorizontalAlignment = PdfPCell.ALIGN_LEFT
                c.BorderColor = BaseColor.BLACK
                c.BorderWidth = 1
                c.BorderColorBottom = BaseColor.BLACK
                c.BorderWidthBottom = 1
                tabla.AddCell(c)
                c = New PdfPCell(New Phrase(dsLiquidacion.Tables(1).Rows(x)("SALD_NUMERO_DOCTO").ToString(), Fuente9))
                c.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
                c.BorderColor = BaseColor.BLACK
                c.BorderWidth = 1
                c.BorderColorBottom = BaseColor.BLACK
                c.BorderWidthBottom = 1
                tabla.AddCell(c)

                Dim kFechaVcto As String = ""

                ' Only values that IsDate accepts are reformatted to dd/MM/yyyy; DBNull, empty or
                ' other text leaves the cell blank instead of throwing.
                If IsDate(dsLiquidacion.Tables(1).Rows(x)("SALD_FECHA_VENCIMIENTO").ToString()) Then
                    kFechaVcto = Format(CDate(dsLiquidacion.Tables(1).Rows(x)("SALD_FECHA_VENCIMIENTO").ToString()), "dd/MM/yyyy")
                End If

                c = New PdfPCell(New Phrase(kFechaVcto, Fuente9))

                c.HorizontalAlignment = PdfPCell.ALIGN_CENTER
                c.BorderColor = BaseColor.BLACK
                c.BorderWidth = 1
                c.BorderColorBottom = BaseColor.BLACK
                c.BorderWidthBottom = 1
                tabla.AddCell(c)


                c = New PdfPCell(New Phrase(Format(CDec(dsLiquidacion.Tables(1).Rows(x)("sald_MONTO_PAGO").ToString()), "#,##0"), Fuente9))
                c.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
                c.BorderColor = BaseColor.BLACK
                c.BorderWidth = 1
                c.BorderColorBottom = BaseColor.BLACK
                c.BorderWidthBottom = 1
                tabla.AddCell(c)


            Else

                c = New PdfPCell(New Phrase(dsLiquidacion.Tables(1).Rows(x)("SALD_DESCRIPCION_DOCUMENTO").ToString(), Fuente))
                c.HorizontalAlignment = PdfPCell.ALIGN_LEFT
                c.BorderColor = BaseColor.BLACK
                c.BorderWidth = 1
                c.BorderColorBottom = BaseColor.BLACK
                c.BorderWidthBottom = 1
                tabla.AddCell(c)
                c = New PdfPCell(New Phrase(dsLiquidacion.Tables(1).Rows(x)("SALD_NUMERO_DOCTO").ToString(), Fuente))
                c.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
                c.BorderColor = BaseColor.BLACK
                c.BorderWidth = 1
                c.BorderColorBottom = BaseColor.BLACK
                c.BorderWidthBottom = 1
                tabla.AddCell(c)
                Dim kFechaVcto As String = ""

                If IsDate(dsLiquidacion.Tables(1).Rows(x)("SALD_FECHA_VENCIMIENTO").ToString()) Then
                    kFechaVcto = Format(CDate(dsLiquidacion.Tables(1).Rows(x)("SALD_FECHA_VENCIMIENTO").ToString()), "dd/MM/yyyy")
                End If

                c = New PdfPCell(New Phrase(kFechaVcto, Fuente))

                c.HorizontalAlignment = PdfPCell.ALIGN_CENTER
                c.BorderColor = BaseColor.BLACK
                c.BorderWidth = 1
                c.BorderColorBottom = BaseColor.BLACK
                c.BorderWidthBottom = 1
                tabla.AddCell(c)


                c = New PdfPCell(New Phrase(Format(CDec(dsLiquidacion.Tables(1).Rows(x)("sald_MONTO_PAGO").ToString()), "#,##0"), Fuente))
                c.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
                c.BorderColor = BaseColor.BLACK
                c.BorderWidth = 1
                c.BorderColorBottom = BaseColor.BLACK
                c.BorderWidthBottom = 1
                tabla.AddCell(c)


            End If

            cheques = cheques + 1
        Next


        objDoc.Add(tabla)
        'FIN TOTAL A PAGAR

        If dsLiquidacion.Tables(2).Rows.Count > 0 Then
            'OTROS CARGOS
            tabla = New PdfPTable(4)
            ' This section is built only when Tables(2) has rows, so the other-charges block is
            ' left out entirely otherwise; Tables(2) must still exist for the check to run.
            objDoc.Add(New Paragraph(New String(vbCr, 3), New Font(Font.HELVETICA, 4)))


            tabla.LockedWidth = True
            tabla.TotalWidth = 550
            tabla.SetWidths(New Single(3) {58, 13, 13, 16})
            tabla.SpacingAfter = 2
            tabla.SpacingBefore = 2

            ' The title row is the label plus three empty cells, filling all four columns so the
            ' column headers start on the next row.
            c = New PdfPCell(New Phrase("Otros Cargos", Fuente))
            c.HorizontalAlignment = PdfPCell.ALIGN_LEFT
            c.BorderColor = BaseColor.BLACK
            c.BorderWidth = 0
            c.BorderColorBottom = BaseColor.BLACK
            c.BorderWidthBottom = 0
            tabla.AddCell(c)

            c = New PdfPCell(New Phrase("", Fuente))
            c.HorizontalAlignment = PdfPCell.ALIGN_CENTER
            c.BorderColor = BaseColor.BLACK
            c.BorderWidth = 0
            c.BorderColorBottom = BaseColor.BLACK
            c.BorderWidthBottom = 0
            tabla.AddCell(c)

            c = New PdfPCell(New Phrase("", Fuente))
            c.HorizontalAlignment = PdfPCell.ALIGN_CENTER
            c.BorderColor = BaseColor.BLACK
            c.BorderWidth = 0
            c.BorderColorBottom = BaseColor.BLACK
            c.BorderWidthBottom = 0
            tabla.AddCell(c)

            c = New PdfPCell(New Phrase("", Fuente))
            c.HorizontalAlignment = PdfPCell.ALIGN_CENTER
            c.BorderColor = BaseColor.BLACK
            c.BorderWidth = 0
            c.BorderColorBottom = BaseColor.BLACK
            c.BorderWidthBottom = 0
            tabla.AddCell(c)

            c = New PdfPCell(New Phrase("Documento", Fuente))
            c.HorizontalAlignment = PdfPCell.ALIGN_CENTER
            c.BorderColor = BaseColor.BLACK
            c.BorderWidth = 1
            c.BorderColorBottom = BaseColor.BLACK
            c.BorderWidthBottom = 1
            tabla.AddCell(c)

            c = New PdfPCell(New Phrase("Nro Documento", Fuente))
            c.HorizontalAlignment = PdfPCell.ALIGN_CENTER
            c.BorderColor = BaseColor.BLACK
            c.BorderWidth = 1
            c.BorderColorBottom = BaseColor.BLACK
            c.BorderWidthBottom = 1
            tabla.AddCell(c)

            c = New PdfPCell(New Phrase("Fecha Vcto", Fuente))
            c.HorizontalAlignment = PdfPCell.ALIGN_CENTER
            c.BorderColor = BaseColor.BLACK
            c.BorderWidth = 1
            c.BorderColorBottom = BaseColor.BLACK
            c.BorderWidthBottom = 1
            tabla.AddCell(c)

            c = New PdfPCell(New Phrase("Valor $", Fuente))
            c.HorizontalAlignment = PdfPCell.ALIGN_CENTER
            c.BorderColor = BaseColor.BLACK
            c.BorderWidth = 1
            c.BorderColorBottom = BaseColor.BLACK
            c.BorderWidthBottom = 1
            tabla.AddCell(c)


            ' Same bold-last-row rule as Tables(1), but here the date is printed as the field's
            ' raw text, without the IsDate check or reformatting.
            For x As Integer = 0 To dsLiquidacion.Tables(2).Rows.Count - 1
                If dsLiquidacion.Tables(2).Rows.Count - 1 = x Then


                    c = New PdfPCell(New Phrase(dsLiquidacion.Tables(2).Rows(x)("SALD_DESCRIPCION_DOCUMENTO").ToString(), Fuente9))
                    c.HorizontalAlignment = PdfPCell.ALIGN_LEFT
                    c.BorderColor = BaseColor.BLACK
                    c.BorderWidth = 1
                    c.BorderColorBottom = BaseColor.BLACK
                    c.BorderWidthBottom = 1
                    tabla.AddCell(c)
                    c = New PdfPCell(New Phrase(dsLiquidacion.Tables(2).Rows(x)("SALD_NUMERO_DOCTO").ToString(), Fuente9))
                    c.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
                    c.BorderColor = BaseColor.BLACK
                    c.BorderWidth = 1
                    c.BorderColorBottom = BaseColor.BLACK
                    c.BorderWidthBottom = 1
                    tabla.AddCell(c)

                    c = New PdfPCell(New Phrase(dsLiquidacion.Tables(2).Rows(x)("SALD_FECHA_VENCIMIENTO").ToString(), Fuente9))
                    c.HorizontalAlignment = PdfPCell.ALIGN_CENTER
                    c.BorderColor = BaseColor.BLACK
                    c.BorderWidth = 1
                    c.BorderColorBottom = BaseColor.BLACK
                    c.BorderWidthBottom = 1
                    tabla.AddCell(c)


                    c = New PdfPCell(New Phrase(Format(CDec(dsLiquidacion.Tables(2).Rows(x)("sald_MONTO_PAGO").ToString()), "#,##0"), Fuente9))
                    c.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
                    c.BorderColor = BaseColor.BLACK
                    c.BorderWidth = 1
                    c.BorderColorBottom = BaseColor.BLACK
                    c.BorderWidthBottom = 1
                    tabla.AddCell(c)


                Else

                    c = New PdfPCell(New Phrase(dsLiquidacion.Tables(2).Rows(x)("SALD_DESCRIPCION_DOCUMENTO").ToString(), Fuente))
                    c.HorizontalAlignment = PdfPCell.ALIGN_LEFT
                    c.BorderColor = BaseColor.BLACK
                    c.BorderWidth = 1
                    c.BorderColorBottom = BaseColor.BLACK
                    c.BorderWidthBottom = 1
                    tabla.AddCell(c)
                    c = New PdfPCell(New Phrase(dsLiquidacion.Tables(2).Rows(x)("SALD_NUMERO_DOCTO").ToString(), Fuente))
                    c.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
                    c.BorderColor = BaseColor.BLACK
                    c.BorderWidth = 1
                    c.BorderColorBottom = BaseColor.BLACK
                    c.BorderWidthBottom = 1
                    tabla.AddCell(c)

                    c = New PdfPCell(New Phrase(dsLiquidacion.Tables(2).Rows(x)("SALD_FECHA_VENCIMIENTO").ToString(), Fuente))
                    c.HorizontalAlignment = PdfPCell.ALIGN_CENTER
                    c.BorderColor = BaseColor.BLACK
                    c.BorderWidth = 1
                    c.BorderColorBottom = BaseColor.BLACK
                    c.BorderWidthBottom = 1
                    tabla.AddCell(c)


                    c = New PdfPCell(New Phrase(Format(CDec(dsLiquidacion.Tables(2).Rows(x)("sald_MONTO_PAGO").ToString()), "#,##0"), Fuente))
                    c.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
                    c.BorderColor = BaseColor.BLACK
                    c.BorderWidth = 1
                    c.BorderColorBottom = BaseColor.BLACK
                    c.BorderWidthBottom = 1
                    tabla.AddCell(c)


                End If


            Next

            objDoc.Add(tabla)
            'FIN OTROS CARGOS
        End If
        If dsLiquidacion.Tables(3).Rows.Count > 0 Then
            'OTROS ABONOS
            tabla = New PdfPTable(4)
            ' The credits section is built like the other-charges table and is likewise skipped
            ' when Tables(3) has no rows.
            objDoc.Add(New Paragraph(New String(vbCr, 4), New Font(Font.HELVETICA, 4)))


            tabla.LockedWidth = True
            tabla.TotalWidth = 550
            tabla.SetWidths(New Single(3) {58, 13, 13, 16})
            tabla.SpacingAfter = 2
            tabla.SpacingBefore = 2

            c = New PdfPCell(New Phrase("Abonos", Fuente))
            c.HorizontalAlignment = PdfPCell.ALIGN_LEFT
            c.BorderColor = BaseColor.BLACK
            c.BorderWidth = 0
            c.BorderColorBottom = BaseColor.BLACK
            c.BorderWidthBottom = 0
            tabla.AddCell(c)

            c = New PdfPCell(New Phrase("", Fuente))
            c.HorizontalAlignment = PdfPCell.ALIGN_CENTER
            c.BorderColor = BaseColor.BLACK
            c.BorderWidth = 0
            c.BorderColorBottom = BaseColor.BLACK
            c.BorderWidthBottom = 0
            tabla.AddCell(c)

            c = New PdfPCell(New Phrase("", Fuente))
            c.HorizontalAlignment = PdfPCell.ALIGN_CENTER
            c.BorderColor = BaseColor.BLACK
            c.BorderWidth = 0
            c.BorderColorBottom = BaseColor.BLACK
            c.BorderWidthBottom = 0
            tabla.AddCell(c)

            c = New PdfPCell(New Phrase("", Fuente))
            c.HorizontalAlignment = PdfPCell.ALIGN_CENTER
            c.BorderColor = BaseColor.BLACK
            c.BorderWidth = 0
            c.BorderColorBottom = BaseColor.BLACK
            c.BorderWidthBottom = 0
            tabla.AddCell(c)

            c = New PdfPCell(New Phrase("Documento", Fuente))
            c.HorizontalAlignment = PdfPCell.ALIGN_CENTER
            c.BorderColor = BaseColor.BLACK
            c.BorderWidth = 1
            c.BorderColorBottom = BaseColor.BLACK
            c.BorderWidthBottom = 1
            tabla.AddCell(c)

            c = New PdfPCell(New Phrase("Nro Documento", Fuente))
            c.HorizontalAlignment = PdfPCell.ALIGN_CENTER
            c.BorderColor = BaseColor.BLACK
            c.BorderWidth = 1
            c.BorderColorBottom = BaseColor.BLACK
            c.BorderWidthBottom = 1
            tabla.AddCell(c)

            c = New PdfPCell(New Phrase("Fecha Vcto", Fuente))
            c.HorizontalAlignment = PdfPCell.ALIGN_CENTER
            c.BorderColor = BaseColor.BLACK
            c.BorderWidth = 1
            c.BorderColorBottom = BaseColor.BLACK
            c.BorderWidthBottom = 1
            tabla.AddCell(c)

            c = New PdfPCell(New Phrase("Valor $", Fuente))
            c.HorizontalAlignment = PdfPCell.ALIGN_CENTER
            c.BorderColor = BaseColor.BLACK
            c.BorderWidth = 1
            c.BorderColorBottom = BaseColor.BLACK
            c.BorderWidthBottom = 1
            tabla.AddCell(c)


            For x As Integer = 0 To dsLiquidacion.Tables(3).Rows.Count - 1
                If dsLiquidacion.Tables(3).Rows.Count - 1 = x Then


                    c = New PdfPCell(New Phrase(dsLiquidacion.Tables(3).Rows(x)("SALD_DESCRIPCION_DOCUMENTO").ToString(), Fuente9))
                    c.HorizontalAlignment = PdfPCell.ALIGN_LEFT
                    c.BorderColor = BaseColor.BLACK
                    c.BorderWidth = 1
                    c.BorderColorBottom = BaseColor.BLACK
                    c.BorderWidthBottom = 1
                    tabla.AddCell(c)
                    c = New PdfPCell(New Phrase(dsLiquidacion.Tables(3).Rows(x)("SALD_NUMERO_DOCTO").ToString(), Fuente9))
                    c.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
                    c.BorderColor = BaseColor.BLACK
                    c.BorderWidth = 1
                    c.BorderColorBottom = BaseColor.BLACK
                    c.BorderWidthBottom = 1
                    tabla.AddCell(c)

                    c = New PdfPCell(New Phrase(dsLiquidacion.Tables(3).Rows(x)("SALD_FECHA_VENCIMIENTO").ToString(), Fuente9))
                    c.HorizontalAlignment = PdfPCell.ALIGN_CENTER
                    c.BorderColor = BaseColor.BLACK
                    c.BorderWidth = 1
                    c.BorderColorBottom = BaseColor.BLACK
                    c.BorderWidthBottom = 1
                    tabla.AddCell(c)


                    c = New PdfPCell(New Phrase(Format(CDec(dsLiquidacion.Tables(3).Rows(x)("sald_MONTO_PAGO").ToString()), "#,##0"), Fuente9))
                    c.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
                    c.BorderColor = BaseColor.BLACK
                    c.BorderWidth = 1
                    c.BorderColorBottom = BaseColor.BLACK
                    c.BorderWidthBottom = 1
                    tabla.AddCell(c)


                Else

                    c = New PdfPCell(New Phrase(dsLiquidacion.Tables(3).Rows(x)("SALD_DESCRIPCION_DOCUMENTO").ToString(), Fuente))
                    c.HorizontalAlignment = PdfPCell.ALIGN_LEFT
                    c.BorderColor = BaseColor.BLACK
                    c.BorderWidth = 1
                    c.BorderColorBottom = BaseColor.BLACK
                    c.BorderWidthBottom = 1
                    tabla.AddCell(c)
                    c = New PdfPCell(New Phrase(dsLiquidacion.Tables(3).Rows(x)("SALD_NUMERO_DOCTO").ToString(), Fuente))
                    c.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
                    c.BorderColor = BaseColor.BLACK
                    c.BorderWidth = 1
                    c.BorderColorBottom = BaseColor.BLACK
                    c.BorderWidthBottom = 1
                    tabla.AddCell(c)

                    c = New PdfPCell(New Phrase(dsLiquidacion.Tables(3).Rows(x)("SALD_FECHA_VENCIMIENTO").ToString(), Fuente))
                    c.HorizontalAlignment = PdfPCell.ALIGN_CENTER
                    c.BorderColor = BaseColor.BLACK
                    c.BorderWidth = 1
                    c.BorderColorBottom = BaseColor.BLACK
                    c.BorderWidthBottom = 1
                    tabla.AddCell(c)


                    c = New PdfPCell(New Phrase(Format(CDec(dsLiquidacion.Tables(3).Rows(x)("sald_MONTO_PAGO").ToString()), "#,##0"), Fuente))
                    c.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
                    c.BorderColor = BaseColor.BLACK
                    c.BorderWidth = 1
                    c.BorderColorBottom = BaseColor.BLACK
                    c.BorderWidthBottom = 1
                    tabla.AddCell(c)


                End If


            Next

            objDoc.Add(tabla)
            'FIN OTROS ABONOS
        End If

        'INICIO DESPRENDE
        tabla = New PdfPTable(1)
        ' The closing block is a series of one-column, 550-point tables, each holding a single
        ' borderless line of text.
        objDoc.Add(New Paragraph(New String(vbCr, 3), New Font(Font.HELVETICA, 4)))


        tabla.LockedWidth = True
        tabla.TotalWidth = 550
        tabla.SetWidths(New Single(0) {100})
        tabla.SpacingAfter = 2
        tabla.SpacingBefore = 2

        ' A LIQ_TOTAL below zero is shown as 0, e.g. -20000 prints $0 and 350000 prints $350,000.
        ' IIf evaluates both branches, so the field must convert to a number either way.
        c = New PdfPCell(New Phrase("De lo que se desprende un valor a pagar por OBDELIO Limitada de :  $" + Format(CDec(IIf(CDbl(dsLiquidacion.Tables(0).Rows(0)("LIQ_TOTAL").ToString()) < 0, 0, dsLiquidacion.Tables(0).Rows(0)("LIQ_TOTAL").ToString())), "#,##0"), Fuente))
        c.HorizontalAlignment = PdfPCell.ALIGN_LEFT
        c.BorderColor = BaseColor.BLACK
        c.BorderWidth = 0
        c.BorderColorBottom = BaseColor.BLACK
        c.BorderWidthBottom = 0
        tabla.AddCell(c)

        objDoc.Add(tabla)

        tabla = New PdfPTable(1)


        tabla.LockedWidth = True
        tabla.TotalWidth = 550
        tabla.SetWidths(New Single(0) {100})
        tabla.SpacingAfter = 2
        tabla.SpacingBefore = 2

        c = New PdfPCell(New Phrase("El Pago se Realiza con:", Fuente))
        c.HorizontalAlignment = PdfPCell.ALIGN_LEFT
        c.BorderColor = BaseColor.BLACK
        c.BorderWidth = 0
        c.BorderColorBottom = BaseColor.BLACK
        c.BorderWidthBottom = 0
        tabla.AddCell(c)

        objDoc.Add(tabla)

        tabla = New PdfPTable(1)


        tabla.LockedWidth = True
        tabla.TotalWidth = 550
        tabla.SetWidths(New Single(0) {100})
        tabla.SpacingAfter = 2
        tabla.SpacingBefore = 2

        ' Only a positive LIQ_TOTAL prints a cheque number, date and amount; zero or a negative
        ' value prints the line with blank fields and $0. The number is pagenumber + nroCheque -
        ' 1, i.e. the current page counted from nroCheque: with a start of 500, it gives 500 on
        ' the first page and 501 on the second.
        If CDbl(dsLiquidacion.Tables(0).Rows(0)("LIQ_TOTAL").ToString()) > 0 Then
            c = New PdfPCell(New Phrase("Cheque Nº" + CStr(oHLPeventPDF.pagenumber + nroCheque - 1) + "        del Banco de Chile            de Fecha    " + fechaCheque + "     por $" + Format(CDec(dsLiquidacion.Tables(0).Rows(0)("LIQ_TOTAL").ToString()), "#,##0"), Fuente))
        Else
            c = New PdfPCell(New Phrase("Cheque Nº        del Banco de Chile            de Fecha         por $" + Format(0, "#,##0"), Fuente))
        End If
        c.HorizontalAlignment = PdfPCell.ALIGN_LEFT
        c.BorderColor = BaseColor.BLACK
        c.BorderWidth = 0
        c.BorderColorBottom = BaseColor.BLACK
        c.BorderWidthBottom = 0
        tabla.AddCell(c)

        objDoc.Add(tabla)

        tabla = New PdfPTable(1)


        tabla.LockedWidth = True
        tabla.TotalWidth = 550
        tabla.SetWidths(New Single(0) {100})
        tabla.SpacingAfter = 2
        tabla.SpacingBefore = 2

        c = New PdfPCell(New Phrase("Observación: En Hoja adjunta, se incorpora detalle de los documentos pendientes en su cuenta corriente al cierre de este proceso.", Fuente))
        c.HorizontalAlignment = PdfPCell.ALIGN_LEFT
        c.BorderColor = BaseColor.BLACK
        c.BorderWidth = 0
        c.BorderColorBottom = BaseColor.BLACK
        c.BorderWidthBottom = 0
        tabla.AddCell(c)

        objDoc.Add(tabla)

        tabla = New PdfPTable(1)


        tabla.LockedWidth = True
        tabla.TotalWidth = 550
        tabla.SetWidths(New Single(0) {100})
        tabla.SpacingAfter = 2
        tabla.SpacingBefore = 2

        c = New PdfPCell(New Phrase("Sin otro particular, le saluda atentamente a usted,", Fuente))
        c.HorizontalAlignment = PdfPCell.ALIGN_LEFT
        c.BorderColor = BaseColor.BLACK
        c.BorderWidth = 0
        c.BorderColorBottom = BaseColor.BLACK
        c.BorderWidthBottom = 0
        tabla.AddCell(c)

        objDoc.Add(tabla)

        tabla = New PdfPTable(1)


        tabla.LockedWidth = True
        tabla.TotalWidth = 550
        tabla.SetWidths(New Single(0) {100})
        tabla.SpacingAfter = 2
        tabla.SpacingBefore = 2

        c = New PdfPCell(New Phrase("Departamento de Finanzas.", Fuente))
        c.HorizontalAlignment = PdfPCell.ALIGN_LEFT
        c.BorderColor = BaseColor.BLACK
        c.BorderWidth = 0
        c.BorderColorBottom = BaseColor.BLACK
        c.BorderWidthBottom = 0
        tabla.AddCell(c)

        objDoc.Add(tabla)

        ' A second text block, drawn after all flowing content, places the cheque fields at fixed
        ' points below y=300, inside the bottom margin where flowing tables never reach. They land
        ' on whichever page is current when this code runs.
        cb.BeginText()
        cb.SetFontAndSize(_FontTimesN, 8)
        cb.SetColorFill(BaseColor.BLACK)
        ' Same positive test as the cheque line. fechaCheque must parse with CDate here, and the
        ' month is printed as its full name in the current culture.
        If CDbl(dsLiquidacion.Tables(0).Rows(0)("LIQ_TOTAL").ToString()) > 0 Then
            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, Format(CDec(dsLiquidacion.Tables(0).Rows(0)("LIQ_TOTAL").ToString()), "#,##0"), 500, 255, 0)
            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, Format(CDate(fechaCheque), "dd"), 350, 205, 0)
            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, Format(CDate(fechaCheque), "MMMM"), 450, 205, 0)
            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, Format(CDate(fechaCheque), "yyyy"), 570, 205, 0)
            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, dsLiquidacion.Tables(0).Rows(0)("PROD_RAZON_SOCIAL").ToString(), 170, 185, 0)
            ' The Decimal is widened to Double for MontoEscrito, which spells out the whole amount
            ' in words.
            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, MontoEscrito(CDec(dsLiquidacion.Tables(0).Rows(0)("LIQ_TOTAL").ToString())), 180, 150, 0)
        End If
        cb.EndText()

        ''''''''''''''''''''''''''''''''
        objWriter.Flush()

        objDoc.Close()
        ms.Close()
        ' Advances nroCheque past the pages this statement used. A start number of 500 on a
        ' 3-page document leaves nroCheque at 502, the number for the final page. This happens
        ' even when LIQ_TOTAL is not positive and no cheque number was printed. Close starts one
        ' more page in iTextSharp.LGPLv2.Core, so pagenumber is the page count plus one here.
        nroCheque = oHLPeventPDF.pagenumber + nroCheque - 2

        ' PDFArray receives bytes only after nroCheque has been updated; if rendering throws
        ' earlier, neither value changes.
        PDFArray = ms.ToArray()
    End Sub


    ''' <summary>
    ''' Page-event handler for GenPDFLiquidacion. It keeps only the most recently started page
    ''' number, in a public field read both during and after rendering.
    ''' </summary>
    Public Class CClassPDFPage
        Inherits iTextSharp.text.pdf.PdfPageEventHelper
        Public pagenumber As Integer
        ''' <summary>
        ''' OnStartPage fires as each new page begins, so pagenumber follows the page being filled,
        ''' e.g. 2 while content for the second page is being added.
        ''' </summary>
        Public Overrides Sub OnStartPage(ByVal writer As PdfWriter, ByVal document As Document)
            pagenumber = writer.PageNumber
        End Sub

    End Class
    ''' <summary>
    ''' Spells a number in upper-case Spanish words by recursing on its magnitude, using the long
    ''' scale in which BILLON means a million millions. The sign is dropped first. Case clauses are
    ''' tested in order, so each range case only sees values that the exact cases above it did not
    ''' match; for example, Case Is &lt; 20 only receives 16 to 19.
    ''' </summary>
    Public Function MontoEscrito(ByVal value As Double) As String
        If value < 0 Then
            value *= -1
        End If
        Dim retorno As String
        ' Examples: 16 gives DIECISEIS, 21 gives VEINTIUN, 45 gives CUARENTA Y CINCO, 250 gives
        ' DOSCIENTOS CINCUENTA and 1500 gives MIL QUINIENTOS.
        Select Case value
            Case 0
                retorno = "CERO"
            Case 1
                retorno = "UN"
            Case 2
                retorno = "DOS"
            Case 3
                retorno = "TRES"
            Case 4
                retorno = "CUATRO"
            Case 5
                retorno = "CINCO"
            Case 6
                retorno = "SEIS"
            Case 7
                retorno = "SIETE"
            Case 8
                retorno = "OCHO"
            Case 9
                retorno = "NUEVE"
            Case 10
                retorno = "DIEZ"
            Case 11
                retorno = "ONCE"
            Case 12
                retorno = "DOCE"
            Case 13
                retorno = "TRECE"
            Case 14
                retorno = "CATORCE"
            Case 15
                retorno = "QUINCE"
            Case Is < 20
                retorno = "DIECI" + MontoEscrito(value - 10)
            Case 20
                retorno = "VEINTE"
            Case Is < 30
                retorno = "VEINTI" + MontoEscrito(value - 20)
            Case 30
                retorno = "TREINTA"
            Case 40
                retorno = "CUARENTA"
            Case 50
                retorno = "CINCUENTA"
            Case 60
                retorno = "SESENTA"
            Case 70
                retorno = "SETENTA"
            Case 80
                retorno = "OCHENTA"
            Case 90
                retorno = "NOVENTA"
            Case Is < 100
                ' Covers 31 to 99 where the last digit is not zero: the tens word, then Y, then
                ' the units word. Integer division by 10, times 10, yields the tens, e.g. 67
                ' splits into 60 and 7, giving SESENTA Y SIETE.
                retorno = MontoEscrito(Int(CLng(value) \ 10) * 10) + " Y " + MontoEscrito(value Mod 10)
            Case 100
                retorno = "CIEN"
            Case Is < 200
                ' Covers 101 to 199: CIENTO plus the remainder, e.g. 115 gives CIENTO QUINCE.
                retorno = "CIENTO " + MontoEscrito(value - 100)
            Case 200, 300, 400, 600, 800
                ' These hundreds join the digit word and CIENTOS without a space, e.g. 300 gives
                ' TRES plus CIENTOS, TRESCIENTOS; 500, 700 and 900 have their own forms just
                ' below.
                retorno = MontoEscrito(Int(CLng(value) \ 100)) + "CIENTOS"
            Case 500
                retorno = "QUINIENTOS"
            Case 700
                retorno = "SETECIENTOS"
            Case 900
                retorno = "NOVECIENTOS"
            Case Is < 1000
                ' Other values up to 999 split into the round hundreds and the remainder, e.g. 342
                ' gives TRESCIENTOS CUARENTA Y DOS.
                retorno = MontoEscrito(Int(CLng(value) \ 100) * 100) + " " + MontoEscrito(value Mod 100)
            Case 1000
                retorno = "MIL"
            Case Is < 2000
                ' 1001 to 1999 begin with MIL alone, not UN MIL.
                retorno = "MIL " + MontoEscrito(value Mod 1000)
            Case Is < 1000000
                ' The count of thousands comes first, then MIL, then the remainder only when it is
                ' nonzero. Used as the If condition, value Mod 1000 is True for any nonzero
                ' remainder, so 2000 gives DOS MIL and 2015 gives DOS MIL QUINCE.
                retorno = MontoEscrito(Int(CLng(value) \ 1000)) + " MIL"
                If value Mod 1000 Then
                    retorno = retorno + " " + MontoEscrito(value Mod 1000)
                End If
            Case 1000000
                retorno = "UN MILLON"
            Case Is < 2000000
                ' Between one and two million, the count is fixed as UN MILLON, e.g. 1000500 gives
                ' UN MILLON QUINIENTOS.
                retorno = "UN MILLON " + MontoEscrito(value Mod 1000000)
            Case Is < 1000000000000.0
                ' Up to a million millions: the count of millions, then MILLONES, then the
                ' remainder when it is nonzero; e.g. 3250000 gives TRES MILLONES DOSCIENTOS
                ' CINCUENTA MIL.
                retorno = MontoEscrito(Int(value / 1000000)) + " MILLONES"
                If (value - Int(value / 1000000) * 1000000) Then retorno = retorno + " " +
                    MontoEscrito(value - Int(value / 1000000) * 1000000)
            Case 1000000000000.0
                retorno = "UN BILLON"
            Case Is < 2000000000000.0
                retorno = "UN BILLON " + MontoEscrito(value - Int(value / 1000000000000.0) * 1000000000000.0)
            Case Else

                ' From two million millions upward, the count of millions of millions recurses, so
                ' any larger magnitude still ends in BILLONES followed by the remainder.
                retorno = MontoEscrito((Int(value / 1000000000000.0))) + " BILLONES"
                If (value - Int(value / 1000000000000.0) * 1000000000000.0) <> 0 Then _
                        retorno = retorno + " " + MontoEscrito(value - Int(value / 1000000000000.0) * 1000000000000.0)
        End Select
        Return retorno
    End Function
    ''' <summary>
    ''' Sends the current DTO to the update procedure as a single XML string argument, with single
    ''' quotes doubled so the XML stays inside the quoted literal.
    ''' </summary>
    Public Sub actualizaLiquidacion()
        Try
            Try
                Dim conexion As New Conection.Conexion
                Dim xml As String = Conection.Serializar.SerializeObjeto(Of dtoLiquidacion)(_DTO)
                conexion.Execute("LiqLeche_Actualiza_LiquidacionCheque ", "'" & Replace(xml, "'", "''") & "'", _strConexion)
                ' A failure reported through getError instead of an exception is turned into one
                ' here, so both kinds of failure reach the catch below.
                If conexion.getError() <> "" Then
                    Throw New Exception(conexion.getError)

                End If
            Catch ex As Exception
                ' The outer catch rethrows only the message, so callers receive the fixed Spanish
                ' prefix, an HTML line break and the underlying detail as one string.
                Throw New Exception("Existen problemas al actualizar BD. Contáctese con el Administrador del Sistema.<BR>" & ex.Message)
            End Try
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

End Class
