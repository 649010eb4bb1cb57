''' <summary>
''' Reads, lists, saves and deletes records held in a dtoMantTpoCtaBco by running named database
''' procedures over an OleDb connection built from strConexion. Single lookups by code copy the
''' first returned row into the DTO and set Existe. List lookups fill the public dsDataSet, or a
''' caller's DataSet, using the shared search fields for order, direction, text and vigencia. Saving
''' and deleting serialize the whole DTO and pass it as one quoted argument to
''' Conection.Conexion.Execute, turning any error it reports into an exception. strConexion must be
''' set before any database call, and Buscar, Grabar and Eliminar each refuse a zero code.
''' </summary>
Public Class MantTpoCtaBco

    ''' <summary>
    ''' Working record: Buscar fills it from the database, and Grabar and Eliminar send it as
    ''' serialized text. Replacing it through DTO discards the result of any earlier lookup.
    ''' </summary>
    Private _DTO As New dtoMantTpoCtaBco
    '----------------------------------------------------
    ' Parámetros de búsqueda
    Private _BOrden As String = "A"    ' Campo de orden en la búsqueda
    Private _BForma As String = "A"    ' Forma del Orden (Ascendente o Descendente)
    Private _BVigencia As String = ""    ' Estado Vigencia del registro
    Private _BBuscarTXT As String = ""    ' Buscar string de caracteres
    '----------------------------------------------------
    Private _Error As String = Nothing
    ''' <summary>
    ''' True only after the last Buscar or BuscarMasivo returned at least one row. If a search
    ''' throws, the previous value stays.
    ''' </summary>
    Private _Existe As Boolean = False
    '
    Private _strConexion As String = Nothing
    ''' <summary>
    ''' Holds the connection opened by the last reading method, so each Catch block can close it
    ''' when a step after opening fails.
    ''' </summary>
    Private _Conn As OleDb.OleDbConnection = Nothing

    ''' <summary>
    ''' Result of Buscar and BuscarMasivo. Each call clears it first, so callers must read the rows
    ''' before the next search.
    ''' </summary>
    Public dsDataSet As New DataSet

    Public Property DTO() As dtoMantTpoCtaBco
        Get
            Return _DTO
        End Get
        Set(value As dtoMantTpoCtaBco)
            _DTO = value
        End Set
    End Property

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

    Public Property Orden() As String
        Get
            Return _BOrden
        End Get
        Set(ByVal value As String)
            _BOrden = value
        End Set
    End Property

    Public Property Forma() As String
        Get
            Return _BForma
        End Get
        Set(ByVal value As String)
            _BForma = value
        End Set
    End Property

    Public Property BuscarVigencia() As String
        Get
            Return _BVigencia
        End Get
        Set(ByVal value As String)
            _BVigencia = value
        End Set
    End Property

    Public Property BuscarTXT() As String
        Get
            Return _BBuscarTXT
        End Get
        Set(ByVal value As String)
            _BBuscarTXT = value
        End Set
    End Property

    Public Sub Buscar()
        Dim Cnn As Conection.Conexion
        Dim da As System.Data.OleDb.OleDbDataAdapter
        '---------------------------------------------------------------------------------------
        Try
            ' Zero means no code was entered, and rejecting it here avoids a database round trip.
            ' The 1–999 range named in the message is not checked; only zero is.
            If _DTO.TPCB_COPDIGO = 0 Then
                Throw New Exception("- Debe ingresar el código del Unidad Medida (numerico entero entre 1 y 999 inclusive)." & vbCrLf)
            End If
            '
            dsDataSet.Clear()
            '
            Cnn = New Conection.Conexion
            Cnn.Str_Conexion = _strConexion
            _Conn = Cnn.AbrirConexion
            '
            da = New OleDb.OleDbDataAdapter("Courier_Buscar_TpoCtaBco  @Codigo=" & _DTO.TPCB_COPDIGO, _Conn)
            da.Fill(dsDataSet)
            If dsDataSet.Tables(0).Rows.Count > 0 Then
                _DTO.TPCB_DECRIPCION = dsDataSet.Tables(0).Rows(0).Item("TPCB_DECRIPCION")
                _DTO.TPCB_ABREVIACION = dsDataSet.Tables(0).Rows(0).Item("TPCB_ABREVIACION")
                _DTO.TPCB_VIGENCIA = dsDataSet.Tables(0).Rows(0).Item("TPCB_VIGENCIA")
                _Existe = True
            Else
                ' Not found: the code is cleared along with the other fields, so the DTO is left
                ' empty.
                _DTO.TPCB_COPDIGO = 0
                _DTO.TPCB_DECRIPCION = ""
                _DTO.TPCB_ABREVIACION = ""
                _DTO.TPCB_VIGENCIA = 0
                _Existe = False
            End If
            '
            Cnn.CerrarConexion(_Conn)
            da.Dispose()
            dsDataSet.Dispose()
        Catch ex As Exception
            ' Closes the connection when the failure came after AbrirConexion. The rethrow keeps
            ' only the message, not the original stack.
            If _Conn IsNot Nothing Then _Conn.Close()
            Throw New Exception(ex.Message)
        End Try
    End Sub

    Public Sub BuscarMasivo()
        Dim Cnn As Conection.Conexion
        Dim da As System.Data.OleDb.OleDbDataAdapter
        '----------------------------------------------------------------------------------
        Try
            dsDataSet.Clear()
            Cnn = New Conection.Conexion
            Cnn.Str_Conexion = _strConexion
            _Conn = Cnn.AbrirConexion
            ' Single quotes in each text field are doubled so every value stays inside its quoted
            ' literal; a search text it's is sent as @Buscar='it''s'.
            da = New OleDb.OleDbDataAdapter("Courier_Buscar_TpoCtaBco   @Codigo=0, @Orden='" & Replace(_BOrden, "'", "''") & "', @Forma='" & Replace(_BForma, "'", "''") & "', @Buscar='" & Replace(_BBuscarTXT, "'", "''") & "', @Vigencia='" & Replace(_BVigencia, "'", "''") & "'", _Conn)
            da.Fill(dsDataSet)
            If dsDataSet.Tables(0).Rows.Count > 0 Then
                _Existe = True
            Else
                _Existe = False
            End If
            '
            Cnn.CerrarConexion(_Conn)
            da.Dispose()
            dsDataSet.Dispose()
        Catch ex As Exception
            If _Conn IsNot Nothing Then _Conn.Close()
            Throw New Exception(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Validates first, and invalid data throws the accumulated messages without touching the
    ''' database. Valid data is serialized in full and handed to Courier_Actualiza_TpoCtaBco as one
    ''' string argument.
    ''' </summary>
    Public Sub Grabar()
        If Validar_Datos() = True Then
            Try
                Dim Cnn As New Conection.Conexion
                Dim varTexto As String = Conection.Serializar.SerializeObjeto(Of dtoMantTpoCtaBco)(_DTO)
                Cnn.Execute("Courier_Actualiza_TpoCtaBco ", "'" & Replace(varTexto, "'", "''") & "'", _strConexion)
                ' Execute reports failure through getError rather than by throwing, so a nonempty
                ' value is raised here. The Catch then prefixes it with the generic message and
                ' its HTML line break.
                If Cnn.getError <> "" Then
                    Throw New Exception(Cnn.getError)
                End If
            Catch ex As Exception
                Throw New Exception("Existen problemas al actualizar BD. Contáctese con el Administrador del Sistema.<BR>" & ex.Message)
            End Try
        Else
            Throw New Exception(_Error)
        End If
    End Sub

    ''' <summary>
    ''' Collects every failing check instead of stopping at the first, so the caller sees all
    ''' missing fields at once, one per line. Vigencia is not checked.
    ''' </summary>
    Private Function Validar_Datos() As Boolean
        _Error = ""
        '
        If _DTO.TPCB_COPDIGO = 0 Then
            _Error &= "- Debe ingresar código valido (numerico entero entre 1 y 999 inclusive)." & vbCrLf
        End If
        '
        If _DTO.TPCB_DECRIPCION = "" Then
            _Error &= "- Debe ingresar descripción" & vbCrLf
        End If
        '
        If _DTO.TPCB_ABREVIACION = "" Then
            _Error &= "- Debe ingresar abreviación" & vbCrLf
        End If
        '
        If _Error = "" Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Deletes by sending the whole serialized DTO, not just its code, to
    ''' Courier_Elimina_TpoCtaBco. A zero code is rejected before any connection is made.
    ''' </summary>
    Public Sub Eliminar()
        Try
            If _DTO.TPCB_COPDIGO = 0 Then
                Throw New Exception("- Debe ingresar el código valido (numerico entero entre 1 y 999 inclusive)." & vbCrLf)
            End If
            '
            Dim Cnn As New Conection.Conexion
            Dim varTexto As String = Conection.Serializar.SerializeObjeto(Of dtoMantTpoCtaBco)(_DTO)
            Cnn.Execute("Courier_Elimina_TpoCtaBco", "'" & Replace(varTexto, "'", "''") & "'", _strConexion)
            If Cnn.getError <> "" Then
                Throw New Exception(Cnn.getError)
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Binds a grid combo column to the record list. Order, direction and text are reset to
    ''' defaults, overwriting values a caller set for BuscarMasivo, but BuscarVigencia is kept. The
    ''' caller's ds stays bound as the column's source after return.
    ''' </summary>
    Sub Llenar_cboDGVTipoCuentaBanco(ByRef cbo As System.Windows.Forms.DataGridViewComboBoxColumn, ByRef ds As DataSet, Optional ByVal AgregaVacio As Boolean = False)
        Dim Cnn As Conection.Conexion
        Dim da As System.Data.OleDb.OleDbDataAdapter
        '----------------------------------------------------------------------------------
        Try
            _BOrden = "A"
            _BForma = "A"
            _BBuscarTXT = ""
            '
            cbo.DataSource = Nothing
            cbo.Items.Clear()
            ds.Clear()
            '
            Cnn = New Conection.Conexion
            Cnn.Str_Conexion = _strConexion
            _Conn = Cnn.AbrirConexion
            da = New OleDb.OleDbDataAdapter("Courier_Buscar_TpoCtaBco   @Codigo=0, @Orden='" & Replace(_BOrden, "'", "''") & "', @Forma='" & Replace(_BForma, "'", "''") & "', @Buscar='" & Replace(_BBuscarTXT, "'", "''") & "', @Vigencia='" & Replace(_BVigencia, "'", "''") & "'", _Conn)
            da.Fill(ds)
            ' The placeholder row has TPCB_ID 0 and the text -- vacio --, and it is appended after
            ' the fetched rows, so it shows last. Because it is added before the row count check,
            ' AgregaVacio always leaves the column bound, even when the query returns nothing.
            If AgregaVacio = True Then
                Dim row As DataRow = ds.Tables(0).NewRow()
                row.Item("TPCB_DECRIPCION") = "-- vacio --"
                row.Item("TPCB_ID") = 0
                ds.Tables(0).Rows.Add(row)
            End If
            ' With no rows and no placeholder, the column stays unbound and empty.
            If ds.Tables(0).Rows.Count > 0 Then
                cbo.DataSource = ds.Tables(0)
                cbo.DisplayMember = "TPCB_DECRIPCION"
                cbo.ValueMember = "TPCB_ID"
            End If
            '
            Cnn.CerrarConexion(_Conn)
            da.Dispose()
        Catch ex As Exception
            If _Conn IsNot Nothing Then _Conn.Close()
            Throw New Exception(ex.Message)
        End Try
    End Sub
End Class
