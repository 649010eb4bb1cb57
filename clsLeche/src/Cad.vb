' Reads, saves and deletes a single record identified by MCAD_CODIGO, keeping its fields in the
' dtoCad held by DTO. Set strConexion and the code in DTO first. Buscar then copies the first
' matching row into DTO and sets Existe, while Grabar and Eliminar send the whole DTO in
' serialized form to a stored procedure. Grabar runs Validar_Datos first and reports every missing
' field in one message. Each method opens its own connection, and failures reach the caller as a
' plain Exception that carries only message text.
Imports System.Data.OleDb
Imports Conection.Conexion
Imports Conection.Serializar
Imports System.xml.Serialization

Public Class Cad

    ''' <summary>
    ''' Holds the record being worked on. Buscar overwrites its fields, and Grabar and Eliminar send
    ''' all of it.
    ''' </summary>
    Private _DTO As New dtoCad
    Private _BOrden As String = "A"
    Private _BForma As String = "A"
    Private _BVigencia As String = ""
    Private _BBuscarTXT As String = ""
    Private _Error As String = Nothing
    ''' <summary>
    ''' Result of the last Buscar or BuscarMasivo; it stays False until one of them finds a row.
    ''' </summary>
    Private _Existe As Boolean = False
    Private _strConexion As String = Nothing
    ''' <summary>
    ''' Kept in a field rather than a local so the Catch blocks can close it after a failure part
    ''' way through a search.
    ''' </summary>
    Private _Conn As OleDbConnection = Nothing

    Public dsDataSet As New DataSet


    Public Property DTO() As dtoCad
        Set(ByVal value As dtoCad)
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

    Public Sub Buscar()

        Try


            'Verifica que la instancia tenga datos
            If _DTO.MCAD_CODIGO = 0 Then
                Throw New Exception("- Debe ingresar el código (numerico entre 1 y 999 inclusive)." & vbCrLf)
            End If

            Dim da As OleDbDataAdapter
            Dim Conexion As New Conection.Conexion

            ' Clears rows from any earlier search so that Tables(0) holds only this result.
            dsDataSet.Clear()


            Conexion.Str_Conexion = _strConexion
            _Conn = Conexion.AbrirConexion()

            da = New OleDbDataAdapter("LiqLeche_Buscar_Cad  @Codigo=" & _DTO.MCAD_CODIGO, _Conn)
            da.Fill(dsDataSet)

            ' If the procedure returns several rows, only the first one is copied.
            If dsDataSet.Tables(0).Rows.Count > 0 Then

                _DTO.MCAD_DESCRIPCION = dsDataSet.Tables(0).Rows(0).Item("MCAD_DESCRIPCION")
                _DTO.MCAD_ABREVIACION = dsDataSet.Tables(0).Rows(0).Item("MCAD_ABREVIACION")
                _DTO.MCAD_TIPO = dsDataSet.Tables(0).Rows(0).Item("MCAD_TIPO")
                _DTO.MCAD_IND_TIPO_CALCULO = dsDataSet.Tables(0).Rows(0).Item("MCAD_IND_TIPO_CALCULO")
                _DTO.MCAD_VALOR = dsDataSet.Tables(0).Rows(0).Item("MCAD_VALOR")

                _DTO.MCAD_FECHA_INGRESO = dsDataSet.Tables(0).Rows(0).Item("MCAD_FECHA_INGRESO")
                _DTO.USER_CUENTA_INGRESO = dsDataSet.Tables(0).Rows(0).Item("USER_CUENTA_INGRESO")

                _DTO.MCAD_FECHA_ULTMOD = dsDataSet.Tables(0).Rows(0).Item("MCAD_FECHA_ULTMOD")
                _DTO.USER_CUENTA_ULTMOD = dsDataSet.Tables(0).Rows(0).Item("USER_CUENTA_ULTMOD")
                _DTO.MCAD_PORCENTAJE = dsDataSet.Tables(0).Rows(0).Item("MCAD_PORCENTAJE")

                _Existe = True
            Else
                ' On no match every field is reset, including the code. A Grabar right after a
                ' failed search therefore fails validation until the caller sets a code again.
                _DTO.MCAD_CODIGO = 0
                _DTO.MCAD_DESCRIPCION = ""
                _DTO.MCAD_ABREVIACION = ""
                _DTO.MCAD_TIPO = 0
                _DTO.MCAD_IND_TIPO_CALCULO = 0
                _DTO.MCAD_VALOR = 0

                _DTO.MCAD_FECHA_INGRESO = ""
                _DTO.USER_CUENTA_INGRESO = ""

                _DTO.MCAD_FECHA_ULTMOD = ""
                _DTO.USER_CUENTA_ULTMOD = ""
                _DTO.MCAD_PORCENTAJE = 0

                _Existe = False
            End If
            Conexion.CerrarConexion(_Conn)
            da.Dispose()
            dsDataSet.Dispose()

        Catch ex As Exception
            ' The original exception type and stack are not kept; callers see only its message.
            If _Conn IsNot Nothing Then _Conn.Close()
            Throw New Exception(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Runs the same lookup as Buscar for the code in DTO but copies nothing into DTO; it only
    ''' fills dsDataSet and sets Existe. There is no zero-code check here, so code 0 is sent to the
    ''' procedure as it is.
    ''' </summary>
    Public Sub BuscarMasivo()
        Try

            Dim da As OleDbDataAdapter
            Dim Conexion As New Conection.Conexion
            dsDataSet.Clear()

            Conexion.Str_Conexion = _strConexion
            _Conn = Conexion.AbrirConexion()

            da = New OleDbDataAdapter("LiqLeche_Buscar_Cad  @Codigo=" & _DTO.MCAD_CODIGO, _Conn)
            da.Fill(dsDataSet)

            If dsDataSet.Tables(0).Rows.Count > 0 Then
                _Existe = True
            Else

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
    ''' Validates DTO, then sends it as one quoted string argument to LiqLeche_Actualiza_Cad. A
    ''' validation failure throws the text built by Validar_Datos. A database failure gets a fixed
    ''' prefix, with &lt;BR&gt; separating the prefix from the detail.
    ''' </summary>
    Public Sub Grabar()
        If Validar_Datos() Then
            Try
                Dim conexion As Conection.Conexion
                Dim strXml As String
                conexion = New Conection.Conexion

                strXml = SerializeObjeto(_DTO)

                ' Doubling single quotes keeps the serialized text a single SQL literal: a'b is
                ' sent as 'a''b'.
                conexion.Execute("LiqLeche_Actualiza_Cad ", "'" & Replace(strXml, "'", "''") & "'", _strConexion)
                ' Execute reports failure through getError rather than by throwing, so the text is
                ' checked here and turned into an exception.
                If (conexion.getError <> "") Then
                    Throw New Exception(conexion.getError)
                End If

            Catch ex As Exception
                Throw New Exception("Existen problemas al actualizar BD. Contáctese con el Administrador del Sistema.<BR>" & ex.Message)
            End Try
        Else
            Throw New Exception(_Error)
        End If
    End Sub
    ''' <summary>
    ''' Collects one CRLF-terminated line per missing field into _Error and returns True only when
    ''' none was added. A zero code plus an empty description yields two lines. MCAD_VALOR and
    ''' MCAD_PORCENTAJE may be zero.
    ''' </summary>
    Private Function Validar_Datos() As Boolean

        _Error = ""
        If _DTO.MCAD_CODIGO = 0 Then
            _Error = _Error & "- Debe ingresar código valido (numerico entre 1 y 999 inclusive)." & vbCrLf
        End If
        If _DTO.MCAD_DESCRIPCION = "" Then
            _Error = _Error & "- Debe ingresar Descripcion" & vbCrLf
        End If

        If _DTO.MCAD_ABREVIACION = "" Then
            _Error = _Error & "- Debe ingresar Abreviacion" & vbCrLf
        End If

        If _DTO.MCAD_TIPO = 0 Then
            _Error = _Error & "- Debe ingresar Tipo (Cargo o Abono)" & vbCrLf
        End If
        If _DTO.MCAD_IND_TIPO_CALCULO = 0 Then
            _Error = _Error & "- Debe ingresar indicador" & vbCrLf
        End If


        If _Error = "" Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Sends the serialized DTO to LiqLeche_Elimina_Cad after checking only that the code is not
    ''' zero. Unlike Grabar, errors are rethrown without the fixed prefix.
    ''' </summary>
    Public Sub Eliminar()
        Try

            'Verifica que la instancia tenga datos
            If _DTO.MCAD_CODIGO = 0 Then
                Throw New Exception("- Debe ingresar el código valido (numerico entre 1 y 999 inclusive)." & vbCrLf)
            End If
            Dim strXml As String
            Dim conexion As Conection.Conexion
            conexion = New Conection.Conexion
            strXml = SerializeObjeto(_DTO)
            conexion.Execute("LiqLeche_Elimina_Cad", "'" & Replace(strXml, "'", "''") & "'", _strConexion)
            If (conexion.getError <> "") Then
                Throw New Exception(conexion.getError)
            End If


        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try

    End Sub

End Class
