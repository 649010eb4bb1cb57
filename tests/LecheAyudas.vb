Imports System.Globalization

''' <summary>What the AlmeRio tests share: a user's click on a grid check box, the test records,
''' and the Chilean culture that AlmeRio's dates (dd/MM/yyyy) and month names are written for.</summary>
Public MustInherit Class PruebaLeche
    Implements IDisposable

    Private ReadOnly _cultura As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture

    Protected Sub New()
        Instalacion.Preparar()
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("es-CL")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Threading.Thread.CurrentThread.CurrentCulture = _cultura
    End Sub

    ''' <summary>A user's click on a check box cell: Mono's grid toggles the cell and raises
    ''' CellContentClick, as it does for the mouse.</summary>
    Protected Shared Sub Marcar(ByVal Grilla As DataGridView, ByVal Columna As String, ByVal Fila As Integer)
        Grilla.CurrentCell = Grilla.Rows(Fila).Cells(Columna)
        Evento(Grilla, "OnCellContentClick", New DataGridViewCellEventArgs(Grilla.Columns(Columna).Index, Fila))
    End Sub

    ''' <summary>Closes a form. Mono validates every field on closing: a period field that already
    ''' holds yyyy-MM refuses the first close with "Formato incorrecto" (as coded) and passes the next.</summary>
    Protected Shared Sub Cerrar(ByVal Formulario As Form)
        Mensajes(Sub() Formulario.Close())
        If Not Formulario.IsDisposed Then Mensajes(Sub() Formulario.Close())
        Assert.True(Formulario.IsDisposed)
    End Sub

    ''' <summary>A cooperado of the test's own (code 11xxxx, settled, with mail); returns PROD_ID.</summary>
    Protected Shared Function Productor(ByVal Codigo As Integer, ByVal Nombre As String) As Integer
        Consulta("INSERT INTO PRODUCTORES (PROD_CODIGO, PROD_RUT, PROD_DV, PROD_RAZON_SOCIAL, PROD_DIRECCION, PROD_COMUNA, PROD_CIUDAD, PROD_TELEFONO, PROD_CORREO, PROD_IND_LIQUIDACION, PROD_FECHA_INGRESO, PROD_FECHA_ULTMOD) VALUES (?, ?, ?, ?, 'Camino Rural 10', 1, 1, '642200000', 'cooperado@correo.example', 1, NOW(), NOW())", Codigo, Codigo, Digito(Codigo), Nombre)
        Return CInt(Consulta("SELECT PROD_ID FROM PRODUCTORES WHERE PROD_CODIGO = ?", Codigo).Rows(0)(0))
    End Function

    ''' <summary>Check digit (modulo 11) of a RUT.</summary>
    Private Shared Function Digito(ByVal Rut As Integer) As String
        Dim Suma As Integer = 0, Factor As Integer = 2
        For Each c As Char In StrReverse(CStr(Rut))
            Suma += Val(c) * Factor
            Factor = If(Factor = 7, 2, Factor + 1)
        Next
        Return "0123456789K0".Substring(11 - Suma Mod 11, 1)
    End Function

    ''' <summary>The active fortnight, as clsLeche finds it.</summary>
    Protected Shared Function Activo() As clsLeche.dtoControlPeriodo
        Dim Control As New clsLeche.ControlPeriodo With {.strConexion = Conexion()}
        Control.Buscar_Activo()
        Return Control.DTO
    End Function

    ''' <summary>A closed fortnight of the test's own; returns COPE_ID.</summary>
    Protected Shared Function Periodo(ByVal Per As String, ByVal Quincena As Integer) As Integer
        Consulta("INSERT INTO CONTROL_PERIODOS (COPE_PERIODO, COPE_NROQUINCENA, COPE_FECHA, COPE_ESTADO) VALUES (?, ?, NOW(), 1)", Per, Quincena)
        Return CInt(Consulta("SELECT COPE_ID FROM CONTROL_PERIODOS WHERE COPE_PERIODO = ? AND COPE_NROQUINCENA = ?", Per, Quincena).Rows(0)(0))
    End Function

    ''' <summary>One production line: plant (PLAT_ID), litres at a price, 19% IVA, nothing advanced.</summary>
    Protected Shared Sub Produccion(ByVal Cope As Integer, ByVal Planta As Integer, ByVal Prod As Integer, ByVal Litros As Decimal, ByVal Precio As Decimal)
        Dim Neto As Decimal = Litros * Precio
        Consulta("INSERT INTO PRODUCCION_LECHE (COPE_ID, PLAT_ID, PROD_ID, PRO_PRECIO, PRO_LITROS, PRO_NETO, PRO_IVA, PRO_TOTAL, PRO_ANTICIPO, PRO_APAGAR) VALUES (?, ?, ?, ?, ?, ?, ?, ?, 0, ?)",
                 Cope, Planta, Prod, Precio, Litros, Neto, Neto * 0.19D, Neto * 1.19D, Neto * 1.19D)
    End Sub

    ''' <summary>A current-account document of the producer (invoice FAC unless told); returns SALD_ID.</summary>
    Protected Shared Function Documento(ByVal Prod As Integer, ByVal Numero As Integer, ByVal Emision As Date, ByVal Monto As Decimal, Optional ByVal Tipo As String = "FAC") As Integer
        Consulta("INSERT INTO SALDO_DOCUMENTOS (PROD_ID, SALD_TIPO_DOCUMENTO, SALD_DESCRIPCION_DOCUMENTO, SALD_NUMERO_DOCTO, SALD_FECHA_EMISION, SALD_MONTO) VALUES (?, ?, ?, ?, ?, ?)", Prod, Tipo, "Documento " & Numero, Numero, Emision, Monto)
        Return CInt(Consulta("SELECT SALD_ID FROM SALDO_DOCUMENTOS WHERE PROD_ID = ? AND SALD_NUMERO_DOCTO = ?", Prod, Numero).Rows(0)(0))
    End Function

    ''' <summary>Text of the PDF's page content (the Helvetica table cells are written as plain text).</summary>
    Protected Shared Function Contenido(ByVal Pdf As Byte(), ByVal Pagina As Integer) As String
        Return Text.Encoding.GetEncoding(1252).GetString(New iTextSharp.text.pdf.PdfReader(Pdf).GetPageContent(Pagina))
    End Function
End Class
