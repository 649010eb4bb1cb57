Imports MySqlConnector
Imports Mono.Data.Sqlite

' Stand-in for System.Data.OleDb.OleDbConnection. The provider named in the connection string decides where it
' goes: SQLOLEDB -> MariaDB through MySqlConnector (Data Source host[,port], User ID, password, Initial Catalog;
' Master = no database); Microsoft.ACE.OLEDB / Microsoft.Jet.OLEDB (an Excel workbook) -> every sheet copied into
' an in-memory SQLite as table "Sheet$" (Excel.vb).
Public Class OleDbConnection
    Inherits DbConnection

    Private _Cadena As String = ""
    Friend Interna As DbConnection
    Friend EsExcel As Boolean

    Public Sub New()
    End Sub

    Public Sub New(ByVal connectionString As String)
        _Cadena = connectionString
    End Sub

    Public Overrides Property ConnectionString() As String
        Get
            Return _Cadena
        End Get
        Set(ByVal value As String)
            _Cadena = value
        End Set
    End Property

    Public Overrides ReadOnly Property State() As ConnectionState
        Get
            If Interna Is Nothing Then Return ConnectionState.Closed
            Return Interna.State
        End Get
    End Property

    Public Overrides ReadOnly Property Database() As String
        Get
            If Interna Is Nothing Then Return ""
            Return Interna.Database
        End Get
    End Property

    Public Overrides ReadOnly Property DataSource() As String
        Get
            Return New OleDbConnectionStringBuilder With {.ConnectionString = _Cadena}.DataSource
        End Get
    End Property

    Public Overrides ReadOnly Property ServerVersion() As String
        Get
            ' With the connection closed, Interna is Nothing and this throws
            ' NullReferenceException, where System.Data.OleDb throws InvalidOperationException.
            Return Interna.ServerVersion
        End Get
    End Property

    Public Overrides Sub Open()
        If State = ConnectionState.Open Then Exit Sub
        Dim cs As New OleDbConnectionStringBuilder With {.ConnectionString = _Cadena}
        Dim proveedor As String = cs.Provider.ToUpperInvariant()
        If proveedor.StartsWith("SQLOLEDB") Then
            EsExcel = False
            Interna = New MySqlConnection(CadenaMariaDB(cs))
            Interna.Open()
        ElseIf proveedor.StartsWith("MICROSOFT.ACE.OLEDB") OrElse proveedor.StartsWith("MICROSOFT.JET.OLEDB") Then
            EsExcel = True
            Interna = Excel.Abrir(cs.DataSource, cs.Valor("Extended Properties"))
        Else
            Throw New InvalidOperationException("The '" & cs.Provider & "' provider is not registered on the local machine.")
        End If
    End Sub

    ''' <summary>The SQL Server connection string as MySqlConnector's.</summary>
    Private Shared Function CadenaMariaDB(ByVal cs As OleDbConnectionStringBuilder) As String
        Dim m As New MySqlConnectionStringBuilder()
        Dim servidor() As String = cs.Valor("Data Source", "Server").Split(","c)
        m.Server = servidor(0).Trim()
        If servidor.Length > 1 Then m.Port = CUInt(servidor(1).Trim())
        m.UserID = cs.Valor("User ID", "UID", "User")
        m.Password = cs.Valor("Password", "PWD")
        Dim bd As String = cs.Valor("Initial Catalog", "Database")
        If Not String.Equals(bd, "Master", StringComparison.OrdinalIgnoreCase) Then m.Database = bd
        m.AllowUserVariables = True
        m.ConvertZeroDateTime = True
        m.GuidFormat = MySqlGuidFormat.None
        m.SslMode = MySqlSslMode.None
        Return m.ConnectionString
    End Function

    Public Overrides Sub Close()
        If Interna Is Nothing Then Exit Sub
        Interna.Dispose()
        Interna = Nothing
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then Close()
        MyBase.Dispose(disposing)
    End Sub

    Public Overrides Sub ChangeDatabase(ByVal databaseName As String)
        ' When closed, this throws NullReferenceException, where System.Data.OleDb throws
        ' InvalidOperationException.
        Interna.ChangeDatabase(databaseName)
    End Sub

    Protected Overrides Function BeginDbTransaction(ByVal isolationLevel As IsolationLevel) As DbTransaction
        ' This stub refuses transactions, unlike System.Data.OleDb, which begins one on the open
        ' connection.
        Throw New NotSupportedException()
    End Function

    Protected Overrides Function CreateDbCommand() As DbCommand
        Return New OleDbCommand("", Me)
    End Function
End Class
