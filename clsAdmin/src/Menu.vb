Imports System.Data
Imports System.Data.OleDb
Imports Conection


''' <summary>
''' Loads the menu rows for a user through admi_Presentar_Menu_ASP. strConexion must be set before
''' calling.
''' </summary>
Public Class Menu
    Private _Error As String = Nothing

    Private _strConexion As String = Nothing
    Private _Conn As OleDbConnection = Nothing
    Private dsMenu As New DataSet

    Public Property strConexion() As String
        Get
            Return _strConexion
        End Get
        Set(ByVal value As String)
            _strConexion = value
        End Set
    End Property

    ''' <summary>
    ''' Sistema and Usuario are the values sent to the procedure, and If(x, "") turns a Nothing
    ''' value into "". A new DataSet is created on each call and returned from the Finally block.
    ''' The caller therefore always receives it, possibly empty, even when Fill throws, and the
    ''' exception text is kept in _Error.
    ''' </summary>
    Public Function Buscar_Menu_Usuario(ByVal Sistema As String, ByVal Usuario As String, _
                                        ByVal Empresa As String, ByVal Sucursal As Integer) As DataSet
        Dim Str_Con As Conection.Conexion = New Conection.Conexion()
        dsMenu = New DataSet

        Str_Con.Str_Conexion = _strConexion
        _Conn = Str_Con.AbrirConexion

        Dim da As OleDbDataAdapter = New OleDbDataAdapter("admi_Presentar_Menu_ASP", _Conn)
        da.SelectCommand.CommandType = CommandType.StoredProcedure
        da.SelectCommand.Parameters.Add("@Sistema", OleDbType.VarChar).Value = If(Sistema, "")
        da.SelectCommand.Parameters.Add("@Usuario", OleDbType.VarChar).Value = If(Usuario, "")
        Try

            da.Fill(dsMenu)

        Catch ex As Exception
            _Error = ex.Message
        Finally

            Buscar_Menu_Usuario = dsMenu

            da.Dispose()
            dsMenu.Dispose()
            Str_Con.CerrarConexion(_Conn)

        End Try
    End Function


End Class
