' Stand-in for System.Data.OleDb.OleDbDataAdapter: Fill comes from DbDataAdapter, so every result set of the
' command fills a table of its own (Table, Table1, ...).
Public Class OleDbDataAdapter
    Inherits DbDataAdapter

    Public Sub New()
    End Sub

    Public Sub New(ByVal selectCommand As OleDbCommand)
        Me.SelectCommand = selectCommand
    End Sub

    Public Sub New(ByVal selectCommandText As String, ByVal selectConnection As OleDbConnection)
        Me.SelectCommand = New OleDbCommand(selectCommandText, selectConnection)
    End Sub

    Public Shadows Property SelectCommand() As OleDbCommand
        Get
            Return DirectCast(DirectCast(Me, IDbDataAdapter).SelectCommand, OleDbCommand)
        End Get
        Set(ByVal value As OleDbCommand)
            DirectCast(Me, IDbDataAdapter).SelectCommand = value
        End Set
    End Property
End Class
