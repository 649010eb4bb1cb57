Imports System.Data
Imports System.Data.OleDb
Imports Conection


''' <summary>
''' Holds one login attempt. The caller sets strConexion, IDUsuario and Password, calls
''' Buscar_Usuario, then reads msgError. Each rejection path assigns a message to msgError, while a
''' successful login leaves it as the empty string set at the start and fills the user, company and
''' branch properties.
''' </summary>
Public Class Login

    ''' <summary>
    ''' Buscar_Usuario upper-cases this in place before both procedure calls, so IDUsuario reads
    ''' back in upper case afterwards.
    ''' </summary>
    Private _IDUsuario As String = Nothing
    ''' <summary>
    ''' This is only compared and never sent to the database. It is matched against the password
    ''' that admi_Buscar_Usuario returns.
    ''' </summary>
    Private _Password As String = Nothing
    Private _NomUser As String = Nothing
    Private _IDEmpresa As String = Nothing
    ''' <summary>
    ''' These Integers are initialised with Nothing, so they hold 0 until a successful login fills
    ''' them.
    ''' </summary>
    Private _RutEmpresa As Integer = Nothing
    Private _DVEmpresa As String = Nothing
    Private _RazonSocial As String = Nothing
    Private _IDSucursal As Integer = Nothing
    Private _Sucursal As String = Nothing
    Private _Direccion As String = Nothing
    Private _Pais As String = Nothing
    Private _Ciudad As String = Nothing
    Private _Comuna As String = Nothing
    Private _Logo As String = Nothing
    Private _Giro As String = Nothing
    Private _Vigencia As String = Nothing
    Private _Titulo_Menu As String = Nothing
    Private _PerfilUsuario As String = Nothing
    Private _IDPerfilUsuario As String = Nothing
    ''' <summary>
    ''' Buscar_Usuario resets this to "" at its start and it then holds the last failure reached.
    ''' BuscarPassword also writes it, but Buscar_Usuario always overwrites that with "Acceso
    ''' Denegado." because the empty result can't match a non-empty password.
    ''' </summary>
    Private _Error As String = Nothing

    ''' <summary>
    ''' This is handed to a new Conection.Conexion on each database call, so it must be set before
    ''' Buscar_Usuario runs.
    ''' </summary>
    Private _strConexion As String = Nothing
    Private _Conn As OleDbConnection = Nothing
    Private dsUsuario As New DataSet

    Public Property strConexion() As String

        Get
            Return _strConexion
        End Get
        Set(ByVal value As String)
            _strConexion = value
        End Set
    End Property

    Public Property IDUsuario() As String
        Get
            Return _IDUsuario
        End Get
        Set(ByVal value As String)
            _IDUsuario = value
        End Set
    End Property
    ''' <summary>
    ''' The value is write-only so it can't be read back through the object. Buscar_Usuario consumes
    ''' it.
    ''' </summary>
    Public WriteOnly Property Password() As String
        Set(ByVal value As String)
            _Password = value

        End Set
    End Property
    Public Property NombreUsuario() As String
        Get
            Return _NomUser
        End Get
        Set(ByVal value As String)
            _NomUser = value
        End Set
    End Property
    Public Property IDEmpresa() As String
        Get
            Return _IDEmpresa
        End Get
        Set(ByVal value As String)
            _IDEmpresa = value
        End Set
    End Property
    Public Property RazonSocial() As String
        Get
            Return _RazonSocial
        End Get
        Set(ByVal value As String)
            _RazonSocial = value
        End Set
    End Property
    Public Property RutEmpresa() As Integer
        Get
            Return _RutEmpresa
        End Get
        Set(ByVal value As Integer)
            _RutEmpresa = value
        End Set
    End Property
    Public Property DVEmpresa() As String
        Get
            Return _DVEmpresa
        End Get
        Set(ByVal value As String)
            _DVEmpresa = value
        End Set
    End Property
    Public Property IDSucursal() As Integer
        Get
            Return _IDSucursal
        End Get
        Set(ByVal value As Integer)
            _IDSucursal = value
        End Set
    End Property
    Public Property DescripcionSucursal() As String
        Get
            Return _Sucursal
        End Get
        Set(ByVal value As String)
            _Sucursal = value
        End Set
    End Property
    Public Property DireccionSucursal() As String
        Get
            Return _Direccion
        End Get
        Set(ByVal value As String)
            _Direccion = value
        End Set
    End Property
    Public Property PaisSucursal() As String
        Get
            Return _Pais
        End Get
        Set(ByVal value As String)
            _Pais = value
        End Set
    End Property
    Public Property CiudadSucursal() As String
        Get
            Return _Ciudad
        End Get
        Set(ByVal value As String)
            _Ciudad = value
        End Set
    End Property
    Public Property ComunaSucursal() As String
        Get
            Return _Comuna
        End Get
        Set(ByVal value As String)
            _Comuna = value
        End Set
    End Property
    Public Property LogoEmpresa() As String
        Get
            Return _Logo
        End Get
        Set(ByVal value As String)
            _Logo = value
        End Set
    End Property
    Public Property Giro() As String
        Get
            Return _Giro
        End Get
        Set(ByVal value As String)
            _Giro = value
        End Set
    End Property
    Public Property Vigencia() As String
        Get
            Return _Vigencia
        End Get
        Set(ByVal value As String)
            _Vigencia = value
        End Set
    End Property
    Public Property TituloMenu() As String
        Get
            Return _Titulo_Menu
        End Get
        Set(ByVal value As String)
            _Titulo_Menu = value
        End Set
    End Property
    Public Property PerfilUsuario() As String
        Get
            Return _PerfilUsuario
        End Get
        Set(ByVal value As String)
            _PerfilUsuario = value
        End Set
    End Property
    Public Property IDPerfilUsuario() As Integer
        Get
            Return _IDPerfilUsuario
        End Get
        Set(ByVal value As Integer)
            _IDPerfilUsuario = value
        End Set
    End Property
    ''' <summary>
    ''' Holds one of four things: the validation list, text returned by a stored procedure, one of
    ''' the fixed access messages, or an exception message.
    ''' </summary>
    Public ReadOnly Property msgError() As String

        Get
            Return _Error
        End Get
    End Property
    ''' <summary>
    ''' Validates both inputs, then fetches the stored password with BuscarPassword on its own
    ''' connection. Only when that matches does it open a second connection, run admi_Control_Acceso
    ''' and copy the output parameters into the properties.
    ''' </summary>
    Public Sub Buscar_Usuario()
        ' Collects every missing-input message so they are reported together. With both fields
        ' empty it becomes the identification line followed by the password line, each ending in
        ' vbCrLf.
        Dim strError As String = ""
        _Error = ""

        ' In VB a Nothing string compares equal to "", so an unset IDUsuario or Password is caught
        ' here as well as an empty one.
        If _IDUsuario = "" Then
            strError = "- Debe ingresar la Identificacion del Usuario." & vbCrLf

        End If

        If _Password = "" Then
            strError = strError & "- Debe ingresar clave de acceso." & vbCrLf

        End If

        If strError = "" Then
            Try

                ' For example, "abc" becomes "ABC", and that value goes to both
                ' admi_Buscar_Usuario and admi_Control_Acceso.
                _IDUsuario = UCase(_IDUsuario)

                ' BuscarPassword returns "" on any failure. Password has already been checked as
                ' non-empty, so that result never matches and such failures end in "Acceso
                ' Denegado." below.
                Dim ld_Password As String = BuscarPassword(_IDUsuario)

                ' Only an exact string match lets the access procedure run.
                If ld_Password = _Password Then
                    Dim Str_Con As Conection.Conexion = New Conection.Conexion()
                    Dim ComandosSQL As OleDbCommand = New OleDbCommand()

                    ' This inner Try/Finally closes the second connection and disposes the command
                    ' even when an exception is thrown. The outer Catch then turns that exception
                    ' into msgError.
                    Try
                        Str_Con.Str_Conexion = _strConexion
                        ComandosSQL.Connection = Str_Con.AbrirConexion

                        ' When Conexion_Exitosa is False the procedure is not run and a fixed
                        ' connection message is reported instead.
                        If Str_Con.Conexion_Exitosa = True Then
                            With ComandosSQL
                                .CommandType = CommandType.StoredProcedure
                                .CommandText = "admi_Control_Acceso"

                                ' The OLE DB provider passes parameters by position, so the order
                                ' of these Add calls must match the procedure's parameter list.
                                ' The names are used only to read the outputs back afterwards.
                                .Parameters.Add("@USUARIO", OleDbType.VarChar, 15).Value = _IDUsuario
                                .Parameters.Add("@NomUser", OleDbType.VarChar, 75).Direction = ParameterDirection.Output
                                .Parameters.Add("@Id_Empresa", OleDbType.VarChar, 25).Direction = ParameterDirection.Output
                                .Parameters.Add("@Empresa", OleDbType.VarChar, 50).Direction = ParameterDirection.Output
                                .Parameters.Add("@Rut_Empresa", OleDbType.Decimal, 10).Direction = ParameterDirection.Output
                                .Parameters.Add("@DV_Empresa", OleDbType.Char, 1).Direction = ParameterDirection.Output
                                .Parameters.Add("@Id_Sucursal", OleDbType.Integer, 4).Direction = ParameterDirection.Output
                                .Parameters.Add("@Sucursal", OleDbType.VarChar, 50).Direction = ParameterDirection.Output
                                .Parameters.Add("@Direccion", OleDbType.VarChar, 100).Direction = ParameterDirection.Output
                                .Parameters.Add("@Pais", OleDbType.VarChar, 35).Direction = ParameterDirection.Output
                                .Parameters.Add("@Ciudad", OleDbType.VarChar, 35).Direction = ParameterDirection.Output
                                .Parameters.Add("@Comuna", OleDbType.VarChar, 35).Direction = ParameterDirection.Output
                                .Parameters.Add("@Logo", OleDbType.VarChar, 255).Direction = ParameterDirection.Output
                                .Parameters.Add("@Vigencia", OleDbType.Char, 1).Direction = ParameterDirection.Output
                                .Parameters.Add("@Titulo_Menu", OleDbType.VarChar, 50).Direction = ParameterDirection.Output
                                .Parameters.Add("@PerfilUsuario", OleDbType.VarChar, 30).Direction = ParameterDirection.Output
                                .Parameters.Add("@IDPerfilUsuario", OleDbType.Integer).Direction = ParameterDirection.Output
                                .Parameters.Add("@Giro", OleDbType.VarChar, 100).Direction = ParameterDirection.Output
                                ' --------------------------------------
                                .Parameters.Add("@STR_ERROR", OleDbType.VarChar, 255).Direction = ParameterDirection.Output
                                .ExecuteNonQuery()
                            End With

                            ' admi_Control_Acceso signals success by returning exactly "OK" in
                            ' @STR_ERROR. Any other text is passed to the caller as msgError.
                            If ComandosSQL.Parameters("@STR_ERROR").Value = "OK" Then
                                ' Only the codes "V" or "C" let the login through. Any other code,
                                ' even with STR_ERROR = "OK", leaves the properties unset and
                                ' reports "Acceso Negado.".
                                If ComandosSQL.Parameters("@Vigencia").Value = "V" Or _
                                ComandosSQL.Parameters("@Vigencia").Value = "C" Then

                                    ' Values are copied by implicit conversion from the parameter
                                    ' objects. A database null in any output throws on conversion
                                    ' and lands in the outer Catch, leaving the fields assigned so
                                    ' far already filled in.
                                    _NomUser = ComandosSQL.Parameters("@NomUser").Value
                                    _IDEmpresa = ComandosSQL.Parameters("@Id_Empresa").Value
                                    _RazonSocial = ComandosSQL.Parameters("@Empresa").Value
                                    _RutEmpresa = ComandosSQL.Parameters("@Rut_Empresa").Value
                                    _DVEmpresa = ComandosSQL.Parameters("@DV_Empresa").Value
                                    _IDSucursal = ComandosSQL.Parameters("@Id_Sucursal").Value
                                    _Sucursal = ComandosSQL.Parameters("@Sucursal").Value
                                    _Direccion = ComandosSQL.Parameters("@Direccion").Value
                                    _Pais = ComandosSQL.Parameters("@Pais").Value
                                    _Ciudad = ComandosSQL.Parameters("@Ciudad").Value
                                    _Comuna = ComandosSQL.Parameters("@Comuna").Value
                                    _Logo = ComandosSQL.Parameters("@Logo").Value
                                    _Giro = ComandosSQL.Parameters("@Giro").Value
                                    _Titulo_Menu = ComandosSQL.Parameters("@Titulo_Menu").Value
                                    _PerfilUsuario = ComandosSQL.Parameters("@PerfilUsuario").Value
                                    _IDPerfilUsuario = ComandosSQL.Parameters("@IDPerfilUsuario").Value


                                Else

                                    _Error = "Acceso Negado."

                                End If

                            Else

                                _Error = ComandosSQL.Parameters("@STR_ERROR").Value

                            End If

                        Else

                            _Error = "Error de conexión con la Base de Datos."

                        End If

                    Finally
                        ' Runs whether or not the procedure succeeded. CerrarConexion receives the
                        ' connection held by the command.
                        Str_Con.CerrarConexion(ComandosSQL.Connection)
                        ComandosSQL.Dispose()
                    End Try

                Else

                    ' Reached both for a wrong password and for any BuscarPassword failure, and
                    ' replaces whatever BuscarPassword wrote into _Error.
                    _Error = "Acceso Denegado."

                End If

            Catch ex As Exception

                ' Any exception from either lookup or from the conversions ends here with its own
                ' message.
                _Error = ex.Message

            End Try

        Else

            ' Validation failed, so no database call was made.
            _Error = strError

        End If

    End Sub
    ''' <summary>
    ''' Runs admi_Buscar_Usuario on its own connection and returns the stored password. It returns
    ''' "" when the procedure reports an error, the connection fails or an exception is thrown, and
    ''' in those cases it also writes _Error.
    ''' </summary>
    Private Function BuscarPassword(ByVal Usuario As String) As String
        Dim Str_Con As Conection.Conexion = New Conection.Conexion()
        Dim ComandosSQL As OleDbCommand = New OleDbCommand()

        ' Preset so that every failure path returns "" rather than Nothing.
        BuscarPassword = ""

        Try

            Str_Con.Str_Conexion = _strConexion
            ComandosSQL.Connection = Str_Con.AbrirConexion

            If Str_Con.Conexion_Exitosa = True Then
                With ComandosSQL
                    .CommandType = CommandType.StoredProcedure
                    .CommandText = "admi_Buscar_Usuario"

                    ' The lookup key is read from the _IDUsuario field, which Buscar_Usuario has
                    ' already upper-cased.
                    .Parameters.Add("@USUARIO", OleDbType.VarChar, 15).Value = _IDUsuario
                    ' The stored password comes back as an output parameter of up to 40
                    ' characters.
                    .Parameters.Add("@PASSWORD", OleDbType.VarChar, 40).Direction = ParameterDirection.Output
                    .Parameters.Add("@STR_ERROR", OleDbType.VarChar, 255).Direction = ParameterDirection.Output
                    .ExecuteNonQuery()
                End With

                If ComandosSQL.Parameters("@STR_ERROR").Value = "OK" Then
                    BuscarPassword = ComandosSQL.Parameters("@PASSWORD").Value


                Else

                    _Error = ComandosSQL.Parameters("@STR_ERROR").Value

                End If


            Else

                _Error = "Error de conexión con la Base de Datos."

            End If

        Catch ex As Exception

            _Error = ex.Message

        Finally

            ' Closing in Finally releases this first connection before Buscar_Usuario opens its
            ' second one.
            Str_Con.CerrarConexion(ComandosSQL.Connection)
            ComandosSQL.Dispose()

        End Try
    End Function
End Class
