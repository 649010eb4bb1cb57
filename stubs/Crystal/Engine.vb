' Stand-in for Crystal Reports' CrystalDecisions.CrystalReports.Engine (the real renderer can't be had): a report
' keeps what the code tells it (the connection, parameter values, selection formula, sort field, suppressed
' sections) for the stand-in viewer to show. No .rpt layout is ever opened (Load only remembers the path; the
' typed classes' embedded .rpt is missing art) and no data is fetched.
Imports CrystalDecisions.Shared

Namespace Global.CrystalDecisions.CrystalReports.Engine

    Public Class ReportDocument
        Inherits Component

        Public ReadOnly Property DataSourceConnections As New DataSourceConnections From {New ConnectionInfo}
        Public ReadOnly Property DataDefinition As New DataDefinition
        Public ReadOnly Property Database As New Database
        Public ReadOnly Property ReportDefinition As New ReportDefinition
        Public Property RecordSelectionFormula As String = ""
        ''' <summary>The file given to Load; nothing reads it.</summary>
        Public ReadOnly Property FileName As String = ""

        Public Sub Load(ByVal filename As String)
            _FileName = filename
        End Sub

        Public Sub SetParameterValue(ByVal name As String, ByVal val As Object)
            DataDefinition.ParameterFields(name).Value = val
        End Sub

        ''' <summary>Nothing to check: without the layout there are no report tables to compare with the database.</summary>
        Public Sub VerifyDatabase()
        End Sub
    End Class

    ''' <summary>Base of the typed report classes; the names of their embedded .rpt are kept, never opened.</summary>
    Public Class ReportClass
        Inherits ReportDocument

        Public Overridable Property ResourceName As String
        Public Overridable Property NewGenerator As Boolean
        Public Overridable Property FullResourceName As String
    End Class

    Public Class DataDefinition
        Public ReadOnly Property ParameterFields As New Coleccion(Of ParameterFieldDefinition)
        Public ReadOnly Property SortFields As New Coleccion(Of SortField)
    End Class

    Public Class ParameterFieldDefinition
        Inherits Elemento
        Implements IParameterField

        Public Property Value As Object
    End Class

    Public Class SortField
        Inherits Elemento

        Public Property Field As FieldDefinition
    End Class

    Public Class Database
        Public ReadOnly Property Tables As New Coleccion(Of Table)
    End Class

    Public Class Table
        Inherits Elemento

        Public ReadOnly Property Fields As New Coleccion(Of FieldDefinition)
    End Class

    Public Class FieldDefinition
        Inherits Elemento
    End Class

    Public Class ReportDefinition
        Public ReadOnly Property Sections As New Coleccion(Of Section)
    End Class

    Public Class Section
        Inherits Elemento

        Public ReadOnly Property SectionFormat As New SectionFormat
    End Class

    Public Class SectionFormat
        Public Property EnableSuppress As Boolean
    End Class

End Namespace
