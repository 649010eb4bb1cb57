' Stand-in for Crystal Reports' CrystalDecisions.Shared (the real library can't be had): the connection a report is
' pointed at and the types the generated report classes name. Coleccion/Elemento are the stand-in's own: with no .rpt
' layout to declare a report's sections, parameters, tables and fields, they come into being the first time the code
' asks for them, by position or by name.
Namespace Global.CrystalDecisions.Shared

    Public Class ConnectionInfo
        Public ReadOnly Property ServerName As String = ""
        Public ReadOnly Property DatabaseName As String = ""
        Public ReadOnly Property UserID As String = ""
        Private _Password As String = ""

        Public Sub SetConnection(ByVal server As String, ByVal database As String, ByVal user As String, ByVal password As String)
            _ServerName = server
            _DatabaseName = database
            _UserID = user
            _Password = password
        End Sub
    End Class

    ''' <summary>The report's data sources; each stand-in report has one (Item(0)).</summary>
    Public Class DataSourceConnections
        Inherits List(Of ConnectionInfo)
    End Class

    Public Interface IParameterField
    End Interface

    Public Class RequestContext
    End Class

    Public Class ExportOptions
    End Class

    Public Class Coleccion(Of T As {Elemento, New})
        Implements IEnumerable(Of T)

        Private ReadOnly _lista As New List(Of T)

        Default Public ReadOnly Property Item(ByVal index As Integer) As T
            Get
                While _lista.Count <= index
                    _lista.Add(New T)
                End While
                Return _lista(index)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal name As String) As T
            Get
                For Each e As T In _lista
                    If String.Equals(e.Name, name, StringComparison.OrdinalIgnoreCase) Then Return e
                Next
                Dim nuevo As New T With {.Name = name}
                _lista.Add(nuevo)
                Return nuevo
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
            Return _lista.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _lista.GetEnumerator()
        End Function
    End Class

    Public Class Elemento
        Public Property Name As String = ""
    End Class

End Namespace
