' Loads and saves a settlement for one period, fortnight and cooperative member. Buscar validates
' the period and fortnight and queries five result sets. When the header row has LIQ_ID = 0, it
' builds a new dtoLiquidacion from the other tables, saves it with grabar and calls itself to
' reload what was saved. grabar and grabarCuotas each send their DTO serialized as one quoted
' string to a stored procedure. BuscarCuotas loads rows for one document id into dsDataSetCuota.
' strConexion must be set before any call, and Existe reflects the latest query.
Imports Conection.Serializar
Imports Conection
Imports System.Data.OleDb

Public Class Liquidacion


    Private _Periodo As String = ""
    ''' <summary>
    ''' Defaults to 1; Buscar accepts only 1 or 2.
    ''' </summary>
    Private _Quincena As Integer = 1
    ''' <summary>
    ''' Sent to the query through a placeholder as a string, so an empty value is passed as-is.
    ''' </summary>
    Private _Coperado As String = ""


    Private _BOrden As String = "A"
    Private _BForma As String = "A"
    Private _BVigencia As String = ""
    Private _BBuscarTXT As String = ""


    ''' <summary>
    ''' Rebuilt by Buscar when no settlement exists yet, then serialized by grabar.
    ''' </summary>
    Private _DTO As New dtoLiquidacion
    ''' <summary>
    ''' Serialized by grabarCuotas; callers fill it through DTOCuota.
    ''' </summary>
    Private _DTOCuota As New dtoCuotas

    Private _Error As String = Nothing
    Private _Existe As Boolean = False

    Private _strConexion As String = Nothing
    ''' <summary>
    ''' Overwritten by every query, including the nested Buscar call, which is why Buscar keeps its
    ''' own copy of the connection to close.
    ''' </summary>
    Private _Conn As OleDbConnection = Nothing
    Public dsDataSet As New DataSet
    Public dsDataSetCuota As New DataSet

#Region "Propiedades"

    Public Property DTO() As dtoLiquidacion
        Get
            Return _DTO
        End Get
        Set(ByVal Value As dtoLiquidacion)
            _DTO = Value
        End Set
    End Property

    Public Property DTOCuota() As dtoCuotas
        Get
            Return _DTOCuota
        End Get
        Set(ByVal Value As dtoCuotas)
            _DTOCuota = Value
        End Set
    End Property

    Public Property Periodo() As String
        Get
            Return _Periodo
        End Get

        Set(ByVal Value As String)

            _Periodo = Value
        End Set
    End Property

    Public Property _Quincen() As Integer
        Get
            Return _Quincena
        End Get

        Set(ByVal Value As Integer)

            _Quincena = Value
        End Set
    End Property

    Public Property Coperado() As String
        Get
            Return _Coperado
        End Get

        Set(ByVal Value As String)

            _Coperado = Value
        End Set
    End Property

    Public Property strConexion() As String
        Get
            Return _strConexion
        End Get
        Set(ByVal Value As String)
            _strConexion = Value
        End Set
    End Property

    Public ReadOnly Property Existe() As Boolean
        Get
            Return _Existe
        End Get
    End Property

    Public Property Orden() As String
        Get
            Return _BOrden
        End Get
        Set(ByVal Value As String)
            _BOrden = Value
        End Set
    End Property

    Public Property Forma() As String
        Get
            Return _BForma
        End Get
        Set(ByVal Value As String)
            _BForma = Value
        End Set
    End Property

    Public Property BuscarVigencia() As String
        Get
            Return _BVigencia
        End Get
        Set(ByVal Value As String)
            _BVigencia = Value
        End Set
    End Property

    Public Property BuscarTXT() As String
        Get
            Return _BBuscarTXT
        End Get
        Set(ByVal Value As String)
            _BBuscarTXT = Value
        End Set
    End Property

#End Region

#Region "Buscar"

    Public Sub Buscar()
        Try
            ' Both checks run before a connection is opened, so rejected input never reaches the
            ' database.
            If _Periodo = "" Then
                Throw New Exception("- Debe ingresar el período." & vbCrLf)
            End If

            If _Quincena <> 1 And _Quincena <> 2 Then
                Throw New Exception("- Quincena ingresada no corresponde." & vbCrLf)
            End If

            ' Each call gets a new DataSet, so references taken from an earlier Buscar keep their
            ' old rows.
            dsDataSet = New DataSet
            dsDataSet.Clear()
            Dim Conn As New Conexion
            Conn.Str_Conexion = _strConexion
            _Conn = Conn.AbrirConexion
            ' The nested Buscar below replaces _Conn, so this local keeps the connection this call
            ' opened and closes it at the end.
            Dim cnBuscar As OleDbConnection = _Conn

            ' The fortnight is concatenated as an integer. Period and member code go through the
            ' two placeholders, bound in the order they are added.
            Dim dta As New OleDbDataAdapter("LiqLeche_Buscar_Liquidacion  @PERIODO=?, @QUINCENA = " & _Quincena & ", @CODCOP = ?", _Conn)
            dta.SelectCommand.Parameters.AddWithValue("@PERIODO", If(_Periodo, ""))
            dta.SelectCommand.Parameters.AddWithValue("@CODCOP", If(_Coperado, ""))
            dta.Fill(dsDataSet)

            ' Or evaluates all four tests, so at least four result sets must come back, and the
            ' branch below also reads a fifth. Rows in any of tables 0 to 3 set Existe to True.
            If dsDataSet.Tables(0).Rows.Count > 0 Or dsDataSet.Tables(1).Rows.Count > 0 Or dsDataSet.Tables(2).Rows.Count > 0 Or dsDataSet.Tables(3).Rows.Count > 0 Then

                ' Table 0 must hold a row here. A zero LIQ_ID in its first row selects the branch
                ' that builds a new settlement and stores it.
                If dsDataSet.Tables(0).Rows(0)!LIQ_ID = 0 Then
                    DTO = New dtoLiquidacion
                    DTO.COPE_NROQUINCENA = _Quincena
                    DTO.COPE_PERIODO = _Periodo
                    ' The total starts at zero; product and settlement ids come from table 0's
                    ' first row.
                    DTO.LIQ_TOTAL = 0
                    DTO.PROD_ID = CDec(dsDataSet.Tables(0).Rows(0)!PROD_ID)
                    DTO.LIQ_ID = CDec(dsDataSet.Tables(0).Rows(0)!LIQ_ID)

                    ' Ensures an empty array, so Length is 0 before the first append.
                    If DTO.CADLIQUIDACION Is Nothing Then DTO.CADLIQUIDACION = Array.CreateInstance(GetType(dtoLiquidacionRegCad), 0)

                    ' Each row grows the array by one with Array.Resize and fills the new last
                    ' slot. Rows of table 4 come first, and table 3 continues after them. With 3
                    ' rows in table 4 and 2 in table 3, indexes 0 to 2 come from table 4 and 3 to
                    ' 4 from table 3.
                    For Each row As DataRow In dsDataSet.Tables(4).Rows
                        Dim index As Integer = DTO.CADLIQUIDACION.Length + 1
                        Array.Resize(DTO.CADLIQUIDACION, index)
                        DTO.CADLIQUIDACION(index - 1) = New dtoLiquidacionRegCad()

                        DTO.CADLIQUIDACION(index - 1).COPE_NROQUINCENA = _Quincena
                        DTO.CADLIQUIDACION(index - 1).COPE_PERIODO = _Periodo
                        DTO.CADLIQUIDACION(index - 1).LICA_PORCENTAJE = CDec(row("MCAD_PORCENTAJE"))
                        DTO.CADLIQUIDACION(index - 1).LICA_TOTAL = CDec(row("LICA_TOTAL"))
                        ' Assigned without CDec, unlike the other numeric fields, so the property
                        ' type decides how the value is converted.
                        DTO.CADLIQUIDACION(index - 1).LICA_VALOR = row("MCAD_VALOR")
                        DTO.CADLIQUIDACION(index - 1).LICAD_ID = CDec(row("LICAD_ID"))
                        DTO.CADLIQUIDACION(index - 1).LIQ_ID = CDec(row("LIQ_ID"))
                        DTO.CADLIQUIDACION(index - 1).MCAD_ID = CDec(row("MCAD_ID"))
                        DTO.CADLIQUIDACION(index - 1).MCAD_IND_TIPO_CALCULO = CDec(row("MCAD_IND_TIPO_CALCULO"))
                        ' New lines start with LICA_LIQUIDA and the document number at 0.
                        DTO.CADLIQUIDACION(index - 1).LICA_LIQUIDA = 0
                        DTO.CADLIQUIDACION(index - 1).LICA_NRO_DOCTO = 0
                    Next


                    ' Same mapping as the loop above, appended after its rows.
                    For Each row As DataRow In dsDataSet.Tables(3).Rows
                        Dim index As Integer = DTO.CADLIQUIDACION.Length + 1
                        Array.Resize(DTO.CADLIQUIDACION, index)
                        DTO.CADLIQUIDACION(index - 1) = New dtoLiquidacionRegCad()

                        DTO.CADLIQUIDACION(index - 1).COPE_NROQUINCENA = _Quincena
                        DTO.CADLIQUIDACION(index - 1).COPE_PERIODO = _Periodo
                        DTO.CADLIQUIDACION(index - 1).LICA_PORCENTAJE = CDec(row("MCAD_PORCENTAJE"))
                        DTO.CADLIQUIDACION(index - 1).LICA_TOTAL = CDec(row("LICA_TOTAL"))
                        DTO.CADLIQUIDACION(index - 1).LICA_VALOR = row("MCAD_VALOR")
                        DTO.CADLIQUIDACION(index - 1).LICAD_ID = CDec(row("LICAD_ID"))
                        DTO.CADLIQUIDACION(index - 1).LIQ_ID = CDec(row("LIQ_ID"))
                        DTO.CADLIQUIDACION(index - 1).MCAD_ID = CDec(row("MCAD_ID"))
                        DTO.CADLIQUIDACION(index - 1).MCAD_IND_TIPO_CALCULO = CDec(row("MCAD_IND_TIPO_CALCULO"))
                        DTO.CADLIQUIDACION(index - 1).LICA_LIQUIDA = 0
                        DTO.CADLIQUIDACION(index - 1).LICA_NRO_DOCTO = 0
                    Next

                    ' Table 2 rows become SaldoDocumentos entries, again grown one slot per row
                    ' from an empty array.
                    If DTO.SaldoDocumentos Is Nothing Then DTO.SaldoDocumentos = Array.CreateInstance(GetType(dtoLiquidacionReg), 0)

                    For Each row As DataRow In dsDataSet.Tables(2).Rows
                        Dim index As Integer = DTO.SaldoDocumentos.Length + 1
                        Array.Resize(DTO.SaldoDocumentos, index)
                        DTO.SaldoDocumentos(index - 1) = New dtoLiquidacionReg()

                        DTO.SaldoDocumentos(index - 1).PAGE_PERIODO = _Periodo
                        DTO.SaldoDocumentos(index - 1).PAGE_QUINCENA = _Quincena
                        DTO.SaldoDocumentos(index - 1).PROD_ID = CDec(row("PROD_ID"))
                        ' Account is fixed at 0 and SALD_LIQUIDA at 1 for every copied document.
                        DTO.SaldoDocumentos(index - 1).SALD_CUENTA = 0
                        DTO.SaldoDocumentos(index - 1).SALD_DESCRIPCION_DOCUMENTO = CStr(row("SALD_DESCRIPCION_DOCUMENTO"))
                        ' The emission date is converted with CDate, so a null value raises. It is
                        ' stored as dd/MM/yyyy text, with a two-digit day and month.
                        DTO.SaldoDocumentos(index - 1).SALD_FECHA_EMISION = Format(CDate(row("SALD_FECHA_EMISION")), "dd/MM/yyyy")
                        ' A null extension or due date leaves the DTO's own value untouched. The
                        ' extension date is copied as text without reformatting, unlike the other
                        ' two dates.
                        If Not IsDBNull(row("SALD_FECHA_PRORROGA")) Then
                            DTO.SaldoDocumentos(index - 1).SALD_FECHA_PRORROGA = CStr(row("SALD_FECHA_PRORROGA"))
                        End If

                        If Not IsDBNull(row("SALD_FECHA_VENCIMIENTO")) Then
                            DTO.SaldoDocumentos(index - 1).SALD_FECHA_VENCIMIENTO = Format(CDate(row("SALD_FECHA_VENCIMIENTO")), "dd/MM/yyyy")
                        End If
                        DTO.SaldoDocumentos(index - 1).SALD_ID = CDec(row("SALD_ID"))
                        DTO.SaldoDocumentos(index - 1).SALD_LIQUIDA = 1
                        DTO.SaldoDocumentos(index - 1).SALD_MONTO = CDec(row("SALD_MONTO"))
                        DTO.SaldoDocumentos(index - 1).SALD_MONTO_PAGO = CDec(row("SALD_MONTO_PAGO"))
                        DTO.SaldoDocumentos(index - 1).SALD_NUMERO_DOCTO = CDec(row("SALD_NUMERO_DOCTO"))
                        DTO.SaldoDocumentos(index - 1).SALD_PRORROGA = CDec(row("SALD_PRORROGA"))
                        DTO.SaldoDocumentos(index - 1).SALD_TIPO_DOCUMENTO = CStr(row("SALD_TIPO_DOCUMENTO"))
                    Next
                    ' Saves the new settlement, then reloads it. The nested call queries again and
                    ' fills dsDataSet, and the recursion stops descending once the header's LIQ_ID
                    ' comes back nonzero.
                    grabar()
                    Buscar()
                End If

                _Existe = True
            Else
                _Existe = False
            End If
            ' Closes this call's own connection; by now dsDataSet may be the one filled by the
            ' nested call.
            Conn.CerrarConexion(cnBuscar)
            dta.Dispose()
            dsDataSet.Dispose()
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    Public Sub grabar()

        Try
            ' The inner handler adds the database-problem prefix and the outer one rethrows that
            ' message unchanged, so the caller sees the prefix once.
            Try
                Dim Conn As New Conexion

                Dim _StrDTO As String = SerializeObjeto(_DTO)
                ' The serialized settlement is sent as one SQL string literal with its single
                ' quotes doubled.
                Conn.Execute("LiqLeche_Actualiza_Liquidacion ", "'" & _StrDTO.Replace("'", "''") & "'", _strConexion)

                If Not Conn.getError = "" Then
                    Throw New Exception(Conn.getError)
                End If

            Catch ex As Exception
                Throw New Exception("Existen problemas al actualizar BD. Contáctese con el Administrador del Sistema.<BR>" & ex.Message)
            End Try
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    Public Sub grabarCuotas()

        Try
            Try
                Dim Conn As New Conexion

                Dim _StrDTO As String = SerializeObjeto(_DTOCuota)
                ' Same pattern as grabar, for the DTOCuota object and its own procedure.
                Conn.Execute("LiqLeche_Actualiza_Cuotas ", "'" & _StrDTO.Replace("'", "''") & "'", _strConexion)

                If Not Conn.getError = "" Then
                    Throw New Exception(Conn.getError)
                End If

            Catch ex As Exception
                Throw New Exception("Existen problemas al actualizar BD. Contáctese con el Administrador del Sistema.<BR>" & ex.Message)
            End Try
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    Public Sub BuscarCuotas(ByVal id As Integer)
        Try
            dsDataSetCuota = New DataSet
            dsDataSetCuota.Clear()
            Dim Conn As New Conexion
            Conn.Str_Conexion = _strConexion
            _Conn = Conn.AbrirConexion

            ' The id is concatenated into the command as an integer, so no placeholder is used.
            Dim dta As New OleDbDataAdapter("LiqLeche_Buscar_cuota  @IDDOC=" & id, _Conn)
            dta.Fill(dsDataSetCuota)

            ' Existe is shared with Buscar, so it now describes this query's first result set.
            If dsDataSetCuota.Tables(0).Rows.Count > 0 Then
                _Existe = True
            Else
                _Existe = False
            End If
            Conn.CerrarConexion(_Conn)
            dta.Dispose()
            dsDataSetCuota.Dispose()
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

#End Region

End Class
