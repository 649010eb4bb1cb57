' A period record travels through DTO. Buscar or Buscar_Activo load the first returned row into it
' and set Existe, while Grabar, Eliminar and cerrar send it back in serialized form to their
' procedures. Grabar reads the Folio that the save procedure returns and stores it in COPE_ID, so
' after saving a new period DTO carries its assigned ID. Set strConexion before any call. A lookup
' that finds nothing resets DTO to zeros and empty strings.
Imports System.Data.OleDb
Imports Conection.Conexion
Imports Conection.Serializar
Imports System.xml.Serialization

''' <summary>
''' Looks up, saves, deletes and closes fortnightly periods held in DTO. Each call opens its own
''' connection.
''' </summary>
Public Class ControlPeriodo

    ''' <summary>
    ''' Shared by all methods: lookups overwrite it, and writes send it whole.
    ''' </summary>
    Private _DTO As New dtoControlPeriodo
    Private _BOrden As String = "A"
    Private _BForma As String = "A"
    Private _BVigencia As String = ""
    Private _BBuscarTXT As String = ""
    Private _Error As String = Nothing
    Private _Existe As Boolean = False
    Private _strConexion As String = Nothing
    ''' <summary>
    ''' Held in a field so the lookup Catch blocks can close it after a failure.
    ''' </summary>
    Private _Conn As OleDbConnection = Nothing

    Public dsDataSet As New DataSet


    Public Property DTO() As dtoControlPeriodo
        Set(ByVal value As dtoControlPeriodo)
            _DTO = value
        End Set
        Get
            Return _DTO
        End Get
    End Property

    Public Property strConexion() As String
        Set(ByVal value As String)
            _strConexion = value
        End Set
        Get
            Return _strConexion
        End Get
    End Property

    ReadOnly Property Existe() As Boolean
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

    Public Sub Buscar(ByVal Periodo As String, ByVal Quincena As Integer, ByVal Folio As Integer)

        Try

            Dim da As OleDbDataAdapter
            Dim Conexion As New Conection.Conexion

            dsDataSet.Clear()


            Conexion.Str_Conexion = _strConexion
            _Conn = Conexion.AbrirConexion()

            da = New OleDbDataAdapter("LiqLeche_Buscar_ControlPeriodo  @Periodo='" & Replace(Periodo, "'", "''") & "' , @Quincena = '" & Quincena & "' ,@FOLIO = " & Folio, _Conn)
            da.Fill(dsDataSet)

            ' Only the first row is copied. Writing through the DTO property reaches the same _DTO
            ' object that the other methods use.
            If dsDataSet.Tables(0).Rows.Count > 0 Then

                DTO.COPE_ESTADO = dsDataSet.Tables(0).Rows(0).Item("COPE_ESTADO")
                DTO.COPE_FECHA = dsDataSet.Tables(0).Rows(0).Item("COPE_FECHA")
                DTO.COPE_ID = dsDataSet.Tables(0).Rows(0).Item("COPE_ID")
                DTO.COPE_NROQUINCENA = dsDataSet.Tables(0).Rows(0).Item("COPE_NROQUINCENA")
                DTO.COPE_PERIODO = dsDataSet.Tables(0).Rows(0).Item("COPE_PERIODO")

                _Existe = True
            Else

                ' With no match the fields are cleared, so COPE_ID reads 0 after a miss.
                DTO.COPE_ESTADO = 0
                DTO.COPE_FECHA = ""
                DTO.COPE_ID = 0
                DTO.COPE_NROQUINCENA = 0
                DTO.COPE_PERIODO = ""

                _Existe = False
            End If

            Conexion.CerrarConexion(_Conn)
            da.Dispose()
            dsDataSet.Dispose()

        Catch ex As Exception
            If _Conn IsNot Nothing Then _Conn.Close()
            Throw New Exception(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Sends no arguments, so which period comes back is decided entirely by
    ''' LiqLeche_Buscar_ControlPeriodo_Activo. The same copy-or-reset rules as Buscar apply.
    ''' </summary>
    Public Sub Buscar_Activo()
        Try


            Dim da As OleDbDataAdapter
            Dim Conexion As New Conection.Conexion
            dsDataSet.Clear()

            Conexion.Str_Conexion = _strConexion
            _Conn = Conexion.AbrirConexion()

            da = New OleDbDataAdapter("LiqLeche_Buscar_ControlPeriodo_Activo", _Conn)
            da.Fill(dsDataSet)

            If dsDataSet.Tables(0).Rows.Count > 0 Then

                DTO.COPE_ESTADO = dsDataSet.Tables(0).Rows(0).Item("COPE_ESTADO")
                DTO.COPE_FECHA = dsDataSet.Tables(0).Rows(0).Item("COPE_FECHA")
                DTO.COPE_ID = dsDataSet.Tables(0).Rows(0).Item("COPE_ID")
                DTO.COPE_NROQUINCENA = dsDataSet.Tables(0).Rows(0).Item("COPE_NROQUINCENA")
                DTO.COPE_PERIODO = dsDataSet.Tables(0).Rows(0).Item("COPE_PERIODO")

                _Existe = True
            Else

                DTO.COPE_ESTADO = 0
                DTO.COPE_FECHA = ""
                DTO.COPE_ID = 0
                DTO.COPE_NROQUINCENA = 0
                DTO.COPE_PERIODO = ""

                _Existe = False
            End If

            Conexion.CerrarConexion(_Conn)
            da.Dispose()
            dsDataSet.Dispose()

        Catch ex As Exception
            If _Conn IsNot Nothing Then _Conn.Close()
            Throw New Exception(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Uses a data adapter instead of Execute because the save procedure returns a row, whose Folio
    ''' column becomes DTO.COPE_ID. If no row comes back, Rows(0) throws and the caller gets the
    ''' fixed-prefix message.
    ''' </summary>
    Public Sub Grabar()

        Try

            Dim conexion As New Conection.Conexion
            Dim strXml As String
            dsDataSet.Clear()

            strXml = SerializeObjeto(_DTO)


            Dim da As OleDbDataAdapter
            conexion.Str_Conexion = _strConexion
            _Conn = conexion.AbrirConexion()
            da = New OleDbDataAdapter("LiqLeche_Actualiza_ControlPeriodo  '" & Replace(strXml, "'", "''") & "'", _Conn)
            da.Fill(dsDataSet)
            ' The connection is closed before the result is read, because the rows are already in
            ' dsDataSet.
            conexion.CerrarConexion(_Conn)
            DTO.COPE_ID = dsDataSet.Tables(0).Rows(0).Item("Folio")

        Catch ex As Exception

            Throw New Exception("Existen problemas al actualizar BD. Contáctese con el Administrador del Sistema.<BR>" & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Sends the serialized DTO to LiqLeche_Elimina_ControlPeriodo without checking any field
    ''' first. Errors from getError are rethrown without the fixed prefix.
    ''' </summary>
    Public Sub Eliminar()
        Try


            Dim strXml As String
            Dim conexion As Conection.Conexion
            conexion = New Conection.Conexion
            strXml = SerializeObjeto(_DTO)
            conexion.Execute("LiqLeche_Elimina_ControlPeriodo", "'" & Replace(strXml, "'", "''") & "'", _strConexion)
            If (conexion.getError <> "") Then
                Throw New Exception(conexion.getError)
            End If


        Catch ex As Exception

            Throw New Exception(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Follows the same pattern as Grabar but calls LiqLeche_Cerrar_ControlPeriodo. Nothing it
    ''' returns is copied into DTO; any rows stay in dsDataSet.
    ''' </summary>
    Public Sub cerrar()
        Try
            Dim conexion As New Conection.Conexion
            Dim strXml As String
            dsDataSet.Clear()

            strXml = SerializeObjeto(_DTO)


            Dim da As OleDbDataAdapter
            conexion.Str_Conexion = _strConexion
            _Conn = conexion.AbrirConexion()
            da = New OleDbDataAdapter("LiqLeche_Cerrar_ControlPeriodo  '" & Replace(strXml, "'", "''") & "'", _Conn)
            da.Fill(dsDataSet)
            conexion.CerrarConexion(_Conn)

        Catch ex As Exception

            Throw New Exception("Existen problemas al actualizar BD. Contáctese con el Administrador del Sistema.<BR>" & ex.Message)
        End Try
    End Sub

End Class
