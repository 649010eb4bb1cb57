''' <summary>
''' Finds, saves and deletes milk production records held in a dtoProduccionLeche, and checks
''' whether a given plant code and second code form a known pair, all through named database
''' procedures over an OleDb connection built from strConexion. Buscar searches by period, quincena
''' and folio. It copies only COPE_ID from the first row into the DTO and leaves the full result in
''' dsDataSet. Grabar and Eliminar serialize the whole DTO, without validating it first, and pass it
''' as one quoted argument to Conection.Conexion.Execute. Existe and ExistePlanta each reflect only
''' the last call that set them.
''' </summary>
Public Class Produccion
    Private _DTO As New dtoProduccionLeche
    '----------------------------------------------------
    ' Parámetros de búsqueda
    Private _BOrden As String = "A"    ' Campo de orden en la búsqueda
    Private _BForma As String = "A"    ' Forma del Orden (Ascendente o Descendente)
    Private _BVigencia As String = ""    ' Estado Vigencia del registro
    Private _BBuscarTXT As String = ""    ' Buscar string de caracteres
    '----------------------------------------------------
    Private _Error As String = Nothing
    Private _Existe As Boolean = False
    ''' <summary>
    ''' Set only by ValidarCoopePlanta, independently of Existe.
    ''' </summary>
    Private _ExistePlanta As Boolean = False
    '
    Private _strConexion As String = Nothing
    Private _Conn As OleDb.OleDbConnection = Nothing

    Public dsDataSet As New DataSet
    ''' <summary>
    ''' A separate DataSet for ValidarCoopePlanta, so a validation does not clear the rows Buscar
    ''' left in dsDataSet.
    ''' </summary>
    Public dsValidar As New DataSet

    Public Property DTO() As dtoProduccionLeche
        Get
            Return _DTO
        End Get
        Set(value As dtoProduccionLeche)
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

    Public ReadOnly Property ExistePlanta() As Boolean
        Get
            Return _ExistePlanta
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

    ''' <summary>
    ''' All matching rows stay in dsDataSet, but only the first row's COPE_ID is copied into the
    ''' DTO. On a miss the DTO is left unchanged, so a COPE_ID from an earlier hit survives.
    ''' </summary>
    Public Sub Buscar(ByVal Periodo As String, ByVal Quincena As Integer, ByVal NroPeriodo As Integer)
        Dim Cnn As Conection.Conexion
        Dim da As System.Data.OleDb.OleDbDataAdapter
        '----------------------------------------------------------------------------------
        Try
            dsDataSet.Clear()
            Cnn = New Conection.Conexion
            Cnn.Str_Conexion = _strConexion
            _Conn = Cnn.AbrirConexion
            ' Periodo is quoted with its single quotes doubled, Quincena is an integer but sent
            ' quoted, and NroPeriodo goes in bare as @Folio. Periodo P, Quincena 2 and NroPeriodo
            ' 15 give @Periodo='P' , @Quincena = '2' , @Folio=15.
            da = New OleDb.OleDbDataAdapter("LiqLeche_Buscar_ProduccionLeche  @Periodo='" & Replace(Periodo, "'", "''") & "' , @Quincena = '" & Quincena & "' , @Folio=" & NroPeriodo, _Conn)
            da.Fill(dsDataSet)
            If dsDataSet.Tables(0).Rows.Count > 0 Then
                DTO.COPE_ID = dsDataSet.Tables(0).Rows(0).Item("COPE_ID")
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
    ''' There is no validation step: the DTO is serialized as it is and sent to
    ''' LiqLeche_Actualiza_ProduccionLeche. A getError value or any thrown error is wrapped in the
    ''' generic message with an HTML line break.
    ''' </summary>
    Public Sub Grabar()
        Try
            Dim Cnn As New Conection.Conexion
            Dim varTexto As String = Conection.Serializar.SerializeObjeto(Of dtoProduccionLeche)(_DTO)
            Cnn.Execute("LiqLeche_Actualiza_ProduccionLeche ", "'" & Replace(varTexto, "'", "''") & "'", _strConexion)
            If Cnn.getError <> "" Then
                Throw New Exception(Cnn.getError)
            End If
        Catch ex As Exception
            Throw New Exception("Existen problemas al actualizar BD. Contáctese con el Administrador del Sistema.<BR>" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the full serialized DTO to LiqLeche_Elimina_ProduccionLeche with no check on its
    ''' contents. Only the original message survives the rethrow.
    ''' </summary>
    Public Sub Eliminar()
        Try
            Dim Cnn As New Conection.Conexion
            Dim varTexto As String = Conection.Serializar.SerializeObjeto(Of dtoProduccionLeche)(_DTO)
            Cnn.Execute("LiqLeche_Elimina_ProduccionLeche", "'" & Replace(varTexto, "'", "''") & "'", _strConexion)
            If Cnn.getError <> "" Then
                Throw New Exception(Cnn.getError)
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    Public Sub ValidarCoopePlanta(ByVal CodPL As Integer, ByVal codCOP As Integer)

        Try
            dsValidar.Clear()
            Dim Cnn As New Conection.Conexion
            Cnn.Str_Conexion = _strConexion
            _Conn = Cnn.AbrirConexion
            Dim da As New OleDb.OleDbDataAdapter("Courier_ValidaPlantaCoope  @CodPL  = " & CodPL & ",@CodPro = " & codCOP, _Conn)
            da.Fill(dsValidar)
            If dsValidar.Tables(0).Rows.Count > 0 Then
                _ExistePlanta = True
            Else
                _ExistePlanta = False
            End If
            '
            Cnn.CerrarConexion(_Conn)
            da.Dispose()
            dsValidar.Dispose()
        Catch ex As Exception
            If _Conn IsNot Nothing Then _Conn.Close()
            Throw New Exception(ex.Message)
        End Try
    End Sub

End Class
