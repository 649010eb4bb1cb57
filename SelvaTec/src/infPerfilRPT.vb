''' <summary>
''' Strongly typed wrapper for the infPerfil.rpt report. The layout is missing art: nothing loads it.
''' </summary>
Public Class infPerfil
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public overrides property ResourceName() As String 
        Get
            Return "infPerfil.rpt"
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
            Return "SelvaTec.infPerfil.rpt"
        End Get
        Set
            'Do nothing
        End Set
    End Property
End Class
