' Stand-in for System.Data.OleDb.OleDbConnectionStringBuilder: the keywords Provider and Data Source as properties,
' the rest (Extended Properties) through Add.
Public Class OleDbConnectionStringBuilder
    Inherits DbConnectionStringBuilder

    Public Property DataSource() As String
        Get
            Return Valor("Data Source")
        End Get
        Set(ByVal value As String)
            Me("Data Source") = value
        End Set
    End Property

    Public Property Provider() As String
        Get
            Return Valor("Provider")
        End Get
        Set(ByVal value As String)
            Me("Provider") = value
        End Set
    End Property

    ''' <summary>The value of a keyword, "" when it is not there.</summary>
    Friend Function Valor(ByVal ParamArray claves() As String) As String
        Dim v As Object = Nothing
        For Each c As String In claves
            If TryGetValue(c, v) Then Return CStr(v)
        Next
        Return ""
    End Function
End Class
