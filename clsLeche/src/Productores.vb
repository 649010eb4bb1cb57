' Looks up, saves and deletes producer records through stored procedures, keeping the current
' record in the DTO property. Search results land in two public DataSets: Buscar, BuscarMasivo and
' BuscarAsociado fill dsDataSet, while BuscarCodigo and buscarRut fill dsDataSet2, so a call
' clears whatever the other methods sharing that set left there. strConexion must be set before
' any call, and each search opens its own connection into _Conn and closes it before returning.
' Every search sets Existe from whether its first table has rows. Grabar and Eliminar serialize
' the whole DTO and hand it to the database as one quoted string.
Imports System.Data.OleDb
Imports Conection
Imports Conection.Conexion
Imports Conection.Serializar
Imports itextsharp.text.pdf
Imports System.Data.SqlClient
Public Class Productores


    Private _DTO As New dtoProductores
    Private _BOrden As String = "A"
    Private _BForma As String = "A"
    Private _BVigencia As String = ""
    Private _BBuscarTXT As String = ""
    Private _Error As String = Nothing
    ''' <summary>
    ''' Set by each search method; if a search throws before reaching the row check, it keeps the
    ''' value from the previous call.
    ''' </summary>
    Private _Existe As Boolean = False
    Private _strConexion As String = Nothing
    ''' <summary>
    ''' Shared by all search methods; the Catch blocks close it so a failed query does not leave it
    ''' open.
    ''' </summary>
    Private _Conn As OleDbConnection = Nothing
    Public dsDataSet As New DataSet
    Public dsDataSet2 As New DataSet

    ''' <summary>
    ''' Valores del objeto
    ''' </summary>
    Public Property DTO() As dtoProductores
        Get
            Return _DTO
        End Get
        Set(ByVal value As dtoProductores)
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

    ''' <summary>
    ''' Buscar por llave tabla Productores
    ''' </summary>
    Public Sub Buscar()
        Try
            ' Rejected before any connection is opened, so a zero code never reaches the database.
            If _DTO.PROD_CODIGO = 0 Then
                Throw New Exception("- Debe ingresar el código (numerico entero entre 1 y 999 inclusive)." & vbCrLf)
            End If

            ' Fill appends to the existing table, so without this rows from the previous call
            ' would stay and inflate Rows.Count.
            Me.dsDataSet.Clear()
            Dim cn As New Conexion
            cn.Str_Conexion = _strConexion
            _Conn = cn.AbrirConexion()
            ' Code and RUT are written into the command text, while the description goes through
            ' the positional ? placeholder; for code 15 and RUT 0 the text reads "@Codigo=15, @RUT
            ' = 0 , @Descripcion =?".
            Dim tabla As New OleDbDataAdapter("LiqLeche_Buscar_Productores  @Codigo=" & _DTO.PROD_CODIGO & ", @RUT = " & _DTO.PROD_RUT & " , @Descripcion =?", _Conn)
            ' Passes an empty string when the razon social is Nothing, so the placeholder always
            ' gets a value.
            tabla.SelectCommand.Parameters.AddWithValue("@Descripcion", If(_DTO.PROD_RAZON_SOCIAL, ""))
            tabla.Fill(dsDataSet)
            If dsDataSet.Tables(0).Rows.Count > 0 Then
                ' Only the first matching row is copied; PROD_CODIGO is kept from the input rather
                ' than read back.
                _DTO.PROD_ID = dsDataSet.Tables(0).Rows(0).Item("PROD_ID")
                _DTO.PROD_RUT = dsDataSet.Tables(0).Rows(0).Item("PROD_RUT")
                _DTO.PROD_DV = dsDataSet.Tables(0).Rows(0).Item("PROD_DV")
                _DTO.PROD_RAZON_SOCIAL = dsDataSet.Tables(0).Rows(0).Item("PROD_RAZON_SOCIAL")
                _DTO.PROD_DIRECCION = dsDataSet.Tables(0).Rows(0).Item("PROD_DIRECCION")
                _DTO.PROD_COMUNA = dsDataSet.Tables(0).Rows(0).Item("PROD_COMUNA")
                _DTO.PROD_CIUDAD = dsDataSet.Tables(0).Rows(0).Item("PROD_CIUDAD")
                _DTO.PROD_TELEFONO = dsDataSet.Tables(0).Rows(0).Item("PROD_TELEFONO")
                _DTO.PROD_CORREO = dsDataSet.Tables(0).Rows(0).Item("PROD_CORREO")
                _DTO.PROD_CORREO2 = dsDataSet.Tables(0).Rows(0).Item("PROD_CORREO2")
                _DTO.PROD_CORREO3 = dsDataSet.Tables(0).Rows(0).Item("PROD_CORREO3")
                _DTO.PROD_CORREO4 = dsDataSet.Tables(0).Rows(0).Item("PROD_CORREO4")
                _DTO.PROD_ENTREGA_DIRECTA = dsDataSet.Tables(0).Rows(0).Item("PROD_ENTREGA_DIRECTA")
                _DTO.PROD_APL_COMISION = dsDataSet.Tables(0).Rows(0).Item("PROD_APL_COMISION")
                _DTO.PROD_IND_LIQUIDACION = dsDataSet.Tables(0).Rows(0).Item("PROD_IND_LIQUIDACION")
                _DTO.PROD_FECHA_INGRESO = dsDataSet.Tables(0).Rows(0).Item("PROD_FECHA_INGRESO")
                _DTO.USER_CUENTA_INGRESO = dsDataSet.Tables(0).Rows(0).Item("USER_CUENTA_INGRESO")
                _DTO.PROD_FECHA_ULTMOD = dsDataSet.Tables(0).Rows(0).Item("PROD_FECHA_ULTMOD")
                _DTO.USER_CUENTA_ULTMOD = dsDataSet.Tables(0).Rows(0).Item("USER_CUENTA_ULTMOD")
                _DTO.PROD_VIGENCIA = dsDataSet.Tables(0).Rows(0).Item("PROD_VIGENCIA")

                _Existe = True
            Else
                ' Not found: the DTO is reset to zero and empty values, including PROD_CODIGO, so
                ' calling Buscar again without a new code throws the code message and Grabar would
                ' fail validation; PROD_ID is not touched.
                _DTO.PROD_CODIGO = 0
                _DTO.PROD_RUT = 0
                _DTO.PROD_DV = ""
                _DTO.PROD_RAZON_SOCIAL = ""
                _DTO.PROD_DIRECCION = ""
                _DTO.PROD_COMUNA = 0
                _DTO.PROD_CIUDAD = 0
                _DTO.PROD_TELEFONO = ""
                _DTO.PROD_CORREO = ""
                _DTO.PROD_CORREO2 = ""
                _DTO.PROD_CORREO3 = ""
                _DTO.PROD_CORREO4 = ""
                _DTO.PROD_APL_COMISION = 0
                _DTO.PROD_ENTREGA_DIRECTA = 0
                _DTO.PROD_IND_LIQUIDACION = 0
                _DTO.PROD_FECHA_INGRESO = ""
                _DTO.USER_CUENTA_INGRESO = ""
                _DTO.PROD_FECHA_ULTMOD = ""
                _DTO.USER_CUENTA_ULTMOD = ""
                _DTO.PROD_VIGENCIA = 0

                _Existe = False
            End If
            cn.CerrarConexion(_Conn)
            tabla.Dispose()
            dsDataSet.Dispose()
        Catch ex As Exception
            If _Conn IsNot Nothing Then _Conn.Close()
            ' Rethrows with only the message, so callers get the text but not the original
            ' exception type.
            Throw New Exception(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Checks whether a code matches using a fixed RUT of 0 and an empty description, leaving DTO
    ''' and dsDataSet untouched; only Existe and dsDataSet2 change.
    ''' </summary>
    Public Sub BuscarCodigo(ByVal codigo As String)
        Try
            Me.dsDataSet2.Clear()
            Dim cn As New Conexion
            cn.Str_Conexion = _strConexion
            _Conn = cn.AbrirConexion()
            Dim tabla As New OleDbDataAdapter("LiqLeche_Buscar_Productores  @Codigo=?, @RUT = 0 , @Descripcion =''", _Conn)
            ' The codigo string fills the single ? placeholder.
            tabla.SelectCommand.Parameters.AddWithValue("@Codigo", codigo)
            tabla.Fill(dsDataSet2)
            If dsDataSet2.Tables(0).Rows.Count > 0 Then
                _Existe = True
            Else
                _Existe = False
            End If
            cn.CerrarConexion(_Conn)
            tabla.Dispose()
            dsDataSet2.Dispose()
        Catch ex As Exception
            If _Conn IsNot Nothing Then _Conn.Close()
            Throw New Exception(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Buscar por llave tabla Productores
    ''' </summary>
    Public Sub BuscarMasivo()
        Try
            Me.dsDataSet.Clear()
            Dim cn As New Conexion
            cn.Str_Conexion = _strConexion
            _Conn = cn.AbrirConexion()
            Dim tabla As New OleDbDataAdapter("LiqLeche_Buscar_Productores  @Codigo=" & _DTO.PROD_CODIGO & ", @RUT = " & _DTO.PROD_RUT & " , @Descripcion =?", _Conn)
            tabla.SelectCommand.Parameters.AddWithValue("@Descripcion", If(_DTO.PROD_RAZON_SOCIAL, ""))
            tabla.Fill(dsDataSet)
            If dsDataSet.Tables(0).Rows.Count > 0 Then
                _Existe = True
            Else
                _Existe = False
            End If
            cn.CerrarConexion(_Conn)
            tabla.Dispose()
            dsDataSet.Dispose()
        Catch ex As Exception
            If _Conn IsNot Nothing Then _Conn.Close()
            Throw New Exception(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Agrega un registro a tabla
    ''' </summary>
    Public Sub Grabar()
        ' Validation runs first; when it fails, the thrown message lists every missing field at
        ' once.
        If Validar_Datos() Then
            Try


                Dim cn As New Conexion
                Dim strSerializar As String = SerializeObjeto(_DTO)
                ' Doubling each single quote keeps the serialized text inside one quoted literal;
                ' a name like O'Higgins is sent as O''Higgins.
                cn.Execute("LiqLeche_Actualiza_Productores ", "'" & Replace(strSerializar, "'", "''") & "'", _strConexion)

                ' Execute reports failures through getError rather than by throwing, so a
                ' non-empty value is turned into an exception here.
                If (Not cn.getError = "") Then
                    Throw New Exception(cn.getError)
                End If

            Catch ex As Exception
                ' The fixed notice is prefixed to any failure, including the getError text raised
                ' just above.
                Throw New Exception("Existen problemas al actualizar BD. Contáctese con el Administrador del Sistema.<BR>" & ex.Message)
            End Try
        Else
            Throw New Exception(_Error)
        End If
    End Sub

    ''' <summary>
    ''' Valida datos ingresados
    ''' </summary>
    Private Function Validar_Datos() As Boolean
        ' Each failed check appends its own line instead of stopping at the first, so a zero code
        ' with an empty phone yields two lines; an empty result means valid.
        _Error = ""

        If _DTO.PROD_CODIGO = 0 Then _Error &= "- Debe ingresar código valido (numerico enteros entre 1 y 999 inclusive)." & vbCrLf
        If _DTO.PROD_RUT = 0 Then _Error &= "- Debe ingresar Rut Productor" & vbCrLf
        If _DTO.PROD_RAZON_SOCIAL = "" Then _Error &= "- Debe ingresar Razon Social" & vbCrLf
        If _DTO.PROD_DIRECCION = "" Then _Error &= "- Debe ingresar Direccion" & vbCrLf
        If _DTO.PROD_COMUNA = 0 Then _Error &= "- Debe ingresar Comuna" & vbCrLf
        If _DTO.PROD_CIUDAD = 0 Then _Error &= "- Debe ingresar Ciudad" & vbCrLf
        If _DTO.PROD_TELEFONO = "" Then _Error &= "- Debe ingresar Telefono" & vbCrLf
        If _DTO.PROD_CORREO = "" Then _Error &= "- Debe ingresar Correo Electronico" & vbCrLf

        If _Error = "" Then Return True Else Return False
    End Function

    ''' <summary>
    ''' Elimina el productor.
    ''' </summary>
    Public Sub Eliminar()
        Try
            ' The code is the only field checked before deleting; the rest of the DTO is sent as
            ' it stands.
            If _DTO.PROD_CODIGO = 0 Then
                Throw New Exception("- Debe ingresar el código valido (numerico entero entre 1 y 999 inclusive)." & vbCrLf)
            End If

            Dim cn As New Conexion
            Dim strSerializar As String = SerializeObjeto(_DTO)
            ' Same quoting as Grabar, but errors are rethrown below with only the message and no
            ' notice prefix.
            cn.Execute("LiqLeche_Elimina_Productores", "'" & Replace(strSerializar, "'", "''") & "'", _strConexion)

            If (Not cn.getError = "") Then
                Throw New Exception(cn.getError)
            End If



        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs a different procedure keyed only by the DTO's RUT and leaves results in dsDataSet2
    ''' without changing the DTO.
    ''' </summary>
    Public Sub buscarRut()
        Try

            Me.dsDataSet2.Clear()
            Dim cn As New Conexion
            cn.Str_Conexion = _strConexion
            _Conn = cn.AbrirConexion()

            ' The RUT is written directly into the command text, so no parameters are added to
            ' this command.
            Dim tabla As New OleDbDataAdapter("LiqLeche_Buscar_Productores_Relacionados  @RUT = " & _DTO.PROD_RUT & "", _Conn)
            tabla.Fill(dsDataSet2)
            If dsDataSet2.Tables(0).Rows.Count > 0 Then
                _Existe = True
            Else
                _Existe = False
            End If
            cn.CerrarConexion(_Conn)
            tabla.Dispose()
            dsDataSet2.Dispose()
        Catch ex As Exception
            If _Conn IsNot Nothing Then _Conn.Close()
            Throw New Exception(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Searches by the given description alone; matches stay in dsDataSet and replace earlier
    ''' results from Buscar or BuscarMasivo.
    ''' </summary>
    Public Sub BuscarAsociado(ByVal desc As String)
        Try
            Me.dsDataSet.Clear()
            Dim cn As New Conexion
            cn.Str_Conexion = _strConexion
            _Conn = cn.AbrirConexion()
            Dim tabla As New OleDbDataAdapter("LiqLeche_Buscar_ProductoresAsociado @Descripcion =?", _Conn)
            ' A Nothing description is sent as an empty string.
            tabla.SelectCommand.Parameters.AddWithValue("@Descripcion", If(desc, ""))
            tabla.Fill(dsDataSet)
            If dsDataSet.Tables(0).Rows.Count > 0 Then
                _Existe = True
            Else
                _Existe = False
            End If
            cn.CerrarConexion(_Conn)
            tabla.Dispose()
            dsDataSet.Dispose()
        Catch ex As Exception
            If _Conn IsNot Nothing Then _Conn.Close()
            Throw New Exception(ex.Message)
        End Try
    End Sub


End Class
