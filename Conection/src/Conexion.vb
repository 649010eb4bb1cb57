Imports System.Data.OleDb

''' <summary>
''' Data access shared by every part: opens OLE DB connections for Str_Conexion and runs the
''' command text the parts build. Errors are reported through getError ("" when all went well).
''' </summary>
Public Class Conexion
    Private _Str_Conexion As String = ""
    Private _Conexion_Exitosa As Boolean = False
    Private _Error As String = ""

    Public Property Str_Conexion() As String
        Get
            Return _Str_Conexion
        End Get
        Set(ByVal value As String)
            _Str_Conexion = value
        End Set
    End Property

    Public ReadOnly Property Conexion_Exitosa() As Boolean
        Get
            Return _Conexion_Exitosa
        End Get
    End Property

    Public Function getError() As String
        Return _Error
    End Function

    Public Function AbrirConexion() As OleDbConnection
        Dim _Conn As New OleDbConnection(_Str_Conexion)
        Try
            _Conn.Open()
            _Conexion_Exitosa = True
            _Error = ""
        Catch ex As Exception
            _Conexion_Exitosa = False
            _Error = ex.Message
        End Try
        Return _Conn
    End Function

    Public Sub CerrarConexion(ByVal _Conn As OleDbConnection)
        If _Conn IsNot Nothing Then _Conn.Close()
    End Sub

    ''' <summary>Runs sql followed by its arguments on a connection of its own; fills ds when one is given.</summary>
    Public Sub Execute(ByVal sql As String, Optional ByVal args As String = "", Optional ByVal strConexion As String = "", Optional ByRef ds As DataSet = Nothing)
        If strConexion <> "" Then _Str_Conexion = strConexion
        Dim _Conn As OleDbConnection = AbrirConexion()
        If Not _Conexion_Exitosa Then Exit Sub
        Try
            ExecuteO(sql, args, _Conn, ds)
        Finally
            CerrarConexion(_Conn)
        End Try
    End Sub

    ''' <summary>Like Execute, on a connection that is already open.</summary>
    Public Sub ExecuteO(ByVal sql As String, ByVal args As String, ByVal _Conn As OleDbConnection, Optional ByRef ds As DataSet = Nothing)
        Try
            Dim cmd As New OleDbCommand(Trim(sql & " " & args), _Conn)
            If ds Is Nothing Then
                cmd.ExecuteNonQuery()
            Else
                Dim da As New OleDbDataAdapter(cmd)
                da.Fill(ds)
            End If
            cmd.Dispose()
            _Error = ""
        Catch ex As Exception
            _Error = ex.Message
        End Try
    End Sub
End Class
