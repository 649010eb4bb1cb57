''' <summary>
''' Strongly typed wrapper for the infComuna.rpt report. The layout is missing art: nothing loads it.
''' </summary>
Public Class infComuna
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public overrides property ResourceName() As String 
        Get
            Return "infComuna.rpt"
        End Get
        Set
            'Do nothing
        End Set
    End Property
    
    Public overrides property NewGenerator() As Boolean 
        Get
            Return true
        End Get
        Set
            'Do nothing
        End Set
    End Property
    
    Public overrides property FullResourceName() As String 
        Get
            Return "SelvaTec.infComuna.rpt"
        End Get
        Set
            'Do nothing
        End Set
    End Property
End Class
