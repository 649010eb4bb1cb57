Imports MySqlConnector
Imports Mono.Data.Sqlite

' Stand-in for System.Data.OleDb.OleDbCommand. On a SQLOLEDB connection the text is turned into MariaDB's dialect
' (SqlServer.vb) and run by MySqlConnector; Output/InputOutput values come back into the parameters after
' ExecuteNonQuery. On an Excel connection the text runs as written on the in-memory SQLite (Excel.vb).
Public Class OleDbCommand
    Inherits DbCommand

    Private _Texto As String = ""
    Private _Tipo As CommandType = CommandType.Text
    Private _Conexion As OleDbConnection
    Private ReadOnly _Parametros As New OleDbParameterCollection()
    Private ReadOnly _Salidas As New List(Of KeyValuePair(Of OleDbParameter, String))

    Public Sub New()
    End Sub

    Public Sub New(ByVal cmdText As String)
        _Texto = cmdText
    End Sub

    Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
        _Texto = cmdText
        _Conexion = connection
    End Sub

    Public Overrides Property CommandText() As String
        Get
            Return _Texto
        End Get
        Set(ByVal value As String)
            _Texto = value
        End Set
    End Property

    Public Overrides Property CommandType() As CommandType
        Get
            Return _Tipo
        End Get
        Set(ByVal value As CommandType)
            _Tipo = value
        End Set
    End Property

    Public Overrides Property CommandTimeout() As Integer = 30

    Public Shadows Property Connection() As OleDbConnection
        Get
            Return _Conexion
        End Get
        Set(ByVal value As OleDbConnection)
            _Conexion = value
        End Set
    End Property

    Protected Overrides Property DbConnection() As DbConnection
        Get
            Return _Conexion
        End Get
        Set(ByVal value As DbConnection)
            _Conexion = DirectCast(value, OleDbConnection)
        End Set
    End Property

    Public Shadows ReadOnly Property Parameters() As OleDbParameterCollection
        Get
            Return _Parametros
        End Get
    End Property

    Protected Overrides ReadOnly Property DbParameterCollection() As DbParameterCollection
        Get
            Return _Parametros
        End Get
    End Property

    ''' <summary>
    ''' A transaction set here is kept but never handed to the command that Preparar builds, unlike
    ''' OleDbCommand, which runs within the transaction it is given.
    ''' </summary>
    Protected Overrides Property DbTransaction() As DbTransaction
    Public Overrides Property DesignTimeVisible() As Boolean
    Public Overrides Property UpdatedRowSource() As UpdateRowSource

    ''' <summary>
    ''' This does nothing in this stub, unlike OleDbCommand, which tries to cancel the running
    ''' command.
    ''' </summary>
    Public Overrides Sub Cancel()
    End Sub

    Public Overrides Sub Prepare()
    End Sub

    Protected Overrides Function CreateDbParameter() As DbParameter
        Return New OleDbParameter()
    End Function

    ''' <summary>The command of the real provider that does this one's work.</summary>
    Private Function Preparar() As DbCommand
        If _Conexion Is Nothing OrElse _Conexion.State <> ConnectionState.Open Then
            Throw New InvalidOperationException("The command requires an open and available Connection.")
        End If
        _Salidas.Clear()
        ' Excel commands get no CommandTimeout here; only the MariaDB path receives it, unlike
        ' OleDbCommand, whose timeout applies whatever the provider.
        If _Conexion.EsExcel Then Return New SqliteCommand(_Texto, DirectCast(_Conexion.Interna, SqliteConnection))
        Dim m As MySqlCommand = SqlServer.Traducir(Me, DirectCast(_Conexion.Interna, MySqlConnection), _Salidas)
        m.CommandTimeout = CommandTimeout
        Return m
    End Function

    Public Overrides Function ExecuteNonQuery() As Integer
        Dim n As Integer
        Using c As DbCommand = Preparar()
            n = c.ExecuteNonQuery()
        End Using
        If _Salidas.Count > 0 Then SqlServer.LeerSalidas(DirectCast(_Conexion.Interna, MySqlConnection), _Salidas)
        Return n
    End Function

    Protected Overrides Function ExecuteDbDataReader(ByVal behavior As CommandBehavior) As DbDataReader
        Return Preparar().ExecuteReader(behavior)
    End Function

    Public Overrides Function ExecuteScalar() As Object
        Using r As DbDataReader = ExecuteReader()
            If r.Read() Then Return r.GetValue(0)
            Return Nothing
        End Using
    End Function
End Class
