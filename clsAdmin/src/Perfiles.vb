' Keeps one user profile's numeric code, description and active flag, reads and writes them
' through stored procedures over OleDb, and fills web or Windows Forms lists with the profiles.
' Callers set strConexion and the code or search properties, call Buscar, BuscarMasivo, Grabar or
' Eliminar, then read Existe, msgError and dsPerfil. Failures are stored as text in _Error and are
' not thrown. Both list fillers clear dsPerfil, call BuscarMasivo and then bind the table it
' loaded.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports Conection

Public Class Perfiles

    ''' <summary>
    ''' Profile code. 0 means not set, and Buscar and Grabar reject both 0 and 99.
    ''' </summary>
    Private _IDPerfil As Integer = 0
    Private _Descripcion As String = Nothing
    ''' <summary>
    ''' Active flag, stored as the letter "S" or "N" and mapped to a Boolean by the Vigencia
    ''' property.
    ''' </summary>
    Private _Vigencia As String = Nothing
    'Para búsquedas (Buscar())
    Private _BOrden As String = "A"
    Private _BForma As String = "A"
    ''' <summary>
    ''' Active filter for the list query. The combo fillers do not reset it, so a value set through
    ''' BuscarVigencia still filters their lists.
    ''' </summary>
    Private _BVigencia As String = ""
    Private _BBuscarTXT As String = ""

    'Devoluciones
    Private _Existe As Boolean = False
    Private _Error As String = Nothing

    Dim _strConexion As String = Nothing
    Dim _Conn As OleDbConnection = Nothing
    ''' <summary>
    ''' Public dataset that holds the rows of the latest search and is bound by the list fillers.
    ''' </summary>
    Public dsPerfil As New DataSet

    Public Property strConexion() As String
        Get
            Return _strConexion
        End Get
        Set(ByVal value As String)
            _strConexion = value
        End Set
    End Property

    ''' <summary>
    ''' Solo es de lectura, recoge de la busqueda.
    ''' </summary>
    Public ReadOnly Property Existe() As Boolean
        Get
            Return _Existe
        End Get
    End Property

    Public ReadOnly Property msgError() As String
        Get
            Return _Error
        End Get
    End Property

    Public Property IDPerfil() As Integer
        Get
            Return _IDPerfil
        End Get
        Set(ByVal value As Integer)
            _IDPerfil = value
        End Set
    End Property

    Public Property Descripcion() As String
        Get
            Return _Descripcion
        End Get
        Set(ByVal value As String)
            _Descripcion = value
        End Set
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
    ''' Reads True only when the stored letter is "S", so Nothing, "N" or any other letter reads
    ''' False. Setting it writes "S" or "N".
    ''' </summary>
    Public Property Vigencia() As Boolean
        Get
            If _Vigencia = "S" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value Then
                _Vigencia = "S"
            Else
                _Vigencia = "N"
            End If
        End Set
    End Property

    ''' <summary>
    ''' Checks the code, loads the profile with that code and copies the first row into Descripcion
    ''' and Vigencia. Codes 0 and 99 stop with a message and leave the fields unchanged.
    ''' </summary>
    Public Sub Buscar()
        _Error = ""
        If _IDPerfil = 0 Or _IDPerfil = 99 Then
            _Error += "- Debe ingresar el Código del Perfil (numerico de dos digitos enteros entr 1 y 98 inclusive)." & vbCrLf
        Else
            If Not IsNumeric(_IDPerfil) Then
                _Error = "El Código del Perfil debe ser un campo numerico de dos digitos."
            Else

                Dim cConecction As New Conexion
                Try
                    Dim daDataAdapter As OleDbDataAdapter

                    cConecction.Str_Conexion = _strConexion
                    _Conn = cConecction.AbrirConexion
                    ' The code is an Integer, so concatenation yields plain digits. For IDPerfil 5
                    ' the text sent is admi_Buscar_Perfiles  @IdPerfil=5.
                    daDataAdapter = New OleDbDataAdapter("admi_Buscar_Perfiles  @IdPerfil=" & CStr(_IDPerfil), _Conn)
                    ' Emptied first so that Rows(0) below is the row from this lookup, not one
                    ' left over from an earlier fill.
                    dsPerfil.Clear()
                    daDataAdapter.Fill(dsPerfil)

                    If dsPerfil.Tables(0).Rows.Count > 0 Then
                        _Descripcion = CStr(dsPerfil.Tables(0).Rows(0)("PERF_DESCRIPCION"))
                        _Vigencia = CStr(dsPerfil.Tables(0).Rows(0)("PERF_VIGENCIA"))
                        _Existe = True
                    Else
                        _Descripcion = ""
                        ' When no profile is found, the flag is set to "N", so Vigencia reads
                        ' False and Existe is False.
                        _Vigencia = "N"
                        _Existe = False
                    End If

                    daDataAdapter.Dispose()
                    dsPerfil.Dispose()

                Catch ex As Exception
                    _Error = ex.Message
                Finally
                    ' Placed in Finally so the connection is closed even when Fill throws.
                    cConecction.CerrarConexion(_Conn)
                End Try
            End If
        End If

    End Sub
    Public Sub BuscarMasivo()

        Dim cConecction As New Conexion
        Try
            Dim daDataAdapter As OleDbDataAdapter

            cConecction.Str_Conexion = _strConexion
            _Conn = cConecction.AbrirConexion
            daDataAdapter = New OleDbDataAdapter("admi_Buscar_Perfiles  @IdPerfil=0, @Orden=?, @Forma=?, @Buscar=?, @Vigencia=?", _Conn)
            ' OleDb matches ? marks by position, so these Add calls must keep this order. If(x,
            ' "") turns a Nothing property into "".
            daDataAdapter.SelectCommand.Parameters.Add("@Orden", OleDbType.VarChar).Value = If(_BOrden, "")
            daDataAdapter.SelectCommand.Parameters.Add("@Forma", OleDbType.VarChar).Value = If(_BForma, "")
            daDataAdapter.SelectCommand.Parameters.Add("@Buscar", OleDbType.VarChar).Value = If(_BBuscarTXT, "")
            daDataAdapter.SelectCommand.Parameters.Add("@Vigencia", OleDbType.VarChar).Value = If(_BVigencia, "")
            daDataAdapter.Fill(dsPerfil)

            If dsPerfil.Tables(0).Rows.Count > 0 Then
                _Existe = True
            Else
                _Existe = False
            End If

            daDataAdapter.Dispose()
            dsPerfil.Dispose()

        Catch ex As Exception
            _Error = ex.Message
        Finally
            cConecction.CerrarConexion(_Conn)
        End Try
    End Sub

    ''' <summary>
    ''' Each missing item adds a "- " line ending in CRLF, and the function returns True only when
    ''' none were added.
    ''' </summary>
    Private Function Validar_Datos() As Boolean
        _Error = ""

        If _IDPerfil = 0 Or _IDPerfil = 99 Then
            _Error += "- Debe ingresar el Código del Perfil (numerico de dos digitos enteros entr 1 y 98 inclusive)." & vbCrLf
        End If
        If _Descripcion = "" Then
            _Error += "- Debe ingresar la Descripción del Perfil" & vbCrLf
        End If
        If _Error = "" Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Sub Grabar()
        If Validar_Datos() Then
            Try
                Dim Conecction As New Conexion
                Dim Comando As New OleDbCommand

                Conecction.Str_Conexion = _strConexion
                Comando.Connection = Conecction.AbrirConexion
                If Conecction.Conexion_Exitosa Then
                    Try
                        Comando.CommandType = CommandType.StoredProcedure
                        Comando.CommandText = "admi_Actualiza_Perfil"

                        Comando.Parameters.Add("@CODIGO", OleDbType.Integer, 4).Value = _IDPerfil
                        Comando.Parameters.Add("@DESCRIPCION", OleDbType.VarChar, 30).Value = _Descripcion
                        ' Sends the letter held in _Vigencia, which is set only by Buscar or the
                        ' Vigencia setter.
                        Comando.Parameters.Add("@VIGENCIA", OleDbType.VarChar, 1).Value = _Vigencia

                        Comando.Parameters.Add("@STR_ERROR", OleDbType.VarChar, 255).Direction = ParameterDirection.Output

                        Comando.ExecuteNonQuery()
                        If Comando.Parameters("@STR_ERROR").Value <> "OK" Then
                            _Error = CType(Comando.Parameters("@STR_ERROR").Value, String)
                        End If
                    Catch ex As Exception
                        _Error = "Existen problemas al actualizar BD. Contáctese con el Administrador del Sistema." & vbCrLf & ex.Message
                    Finally
                        ' Runs whether the command succeeded or threw, so the connection is closed
                        ' and the command released.
                        Conecction.CerrarConexion(Comando.Connection)
                        Comando.Dispose()
                    End Try
                Else
                    _Error = Conecction.getError
                End If
            Catch ex As Exception
                _Error = "Existen problemas al actualizar BD. Contáctese con el Administrador del Sistema.<BR>" & ex.Message
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Deletes the profile with this code through admi_Elimina_Perfil. A code of 0 returns at once
    ''' with a message, and the outcome follows the same "OK" output convention as Grabar.
    ''' </summary>
    Public Sub Eliminar()
        _Error = ""
        If _IDPerfil = 0 Or _IDPerfil = 0 Then
            _Error = "Debe ingresar código del Perfil (campo numerico de dos digitos enteros menor a 99)."
            Exit Sub
        End If
        Dim Conecction As New Conexion
        Dim Comando As New OleDbCommand
        Try
            Conecction.Str_Conexion = _strConexion
            Comando.Connection = Conecction.AbrirConexion
            If Conecction.Conexion_Exitosa Then
                Comando.CommandType = CommandType.StoredProcedure
                Comando.CommandText = "admi_Elimina_Perfil"

                Comando.Parameters.Add("@CODIGO", OleDbType.Integer, 4).Value = _IDPerfil

                Comando.Parameters.Add("@STR_ERROR", OleDbType.VarChar, 255).Direction = ParameterDirection.Output

                Comando.ExecuteNonQuery()
                If Comando.Parameters("@STR_ERROR").Value <> "OK" Then
                    _Error = CType(Comando.Parameters("@STR_ERROR").Value, String)
                End If
            Else
                _Error = Conecction.getError
            End If
        Catch ex As Exception
            _Error = "Existen problemas al actualizar BD. Contáctese con el Administrador del Sistema." & vbCrLf & ex.Message
        Finally
            Conecction.CerrarConexion(Comando.Connection)
            Comando.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Clears the combo and dsPerfil, loads every profile in "A"/"A" order and binds only when rows
    ''' came back. It shows PERF_DESCRIPCION and uses PERF_ID_PERFIL as the value.
    ''' </summary>
    Public Sub Llenar_cboPerfilWForms(ByRef cbo As System.Windows.Forms.ComboBox)
        'populate drop down list from database
        Try

            ' Resets order, mode and text for an unfiltered list, but leaves _BVigencia as the
            ' caller set it.
            _BOrden = "A"
            _BForma = "A"
            _BBuscarTXT = ""
            cbo.DataSource = Nothing
            cbo.Items.Clear()
            dsPerfil.Clear()
            BuscarMasivo()
            If dsPerfil.Tables(0).Rows.Count > 0 Then
                cbo.DataSource = dsPerfil.Tables(0)
                cbo.DisplayMember = "PERF_DESCRIPCION"
                cbo.ValueMember = "PERF_ID_PERFIL"
            End If
        Catch ex As Exception
            _Error = "Error al llenar ComboBox." & vbCrLf & ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Fills a web drop-down the same way. The Finally adds "-- vacio --" with value "0" at the top
    ''' even when the load failed, so four profiles found give five items. The control is passed
    ''' ByVal, but as a reference type the changes still reach the caller's control.
    ''' </summary>
    Public Sub Llenar_cboPerfil(ByVal cbo As System.Web.UI.WebControls.DropDownList)
        'populate drop down list from database
        Try

            _BOrden = "A"
            _BForma = "A"
            _BBuscarTXT = ""
            dsPerfil.Clear()
            BuscarMasivo()
            cbo.DataSource = dsPerfil.Tables(0)
            cbo.DataTextField = "PERF_DESCRIPCION"
            cbo.DataValueField = "PERF_ID_PERFIL"
            cbo.DataBind()
        Catch ex As Exception
            _Error = "Error al llenar ComboBox." & vbCrLf & ex.Message
        Finally
            cbo.Items.Insert(0, "-- vacio --")
            cbo.Items(0).Value = CStr(0)
        End Try

    End Sub
End Class
