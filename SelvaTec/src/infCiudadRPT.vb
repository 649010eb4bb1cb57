' Binds the report layout embedded as SelvaTec.infCiudad.rpt to a typed ReportClass, and adds a
' cacheable component that builds it. infCiudad's properties read fixed positions in the loaded
' definition: seven sections by index and four parameter fields by index, in the order
' Razon_Social, Direccion, Ciudad_Pais, Giro. CachedinfCiudad returns a new infCiudad on each
' CreateReport call. The overridden setters discard any assigned value, so every getter returns a
' constant or a positional lookup.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System
Imports System.ComponentModel


''' <summary>
''' Report whose layout is loaded from the embedded resource named below rather than from a file
''' path, so the section and parameter positions used here must match that resource.
''' </summary>
Public class infCiudad
    Inherits ReportClass
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' The setter ignores the value, so the short resource name cannot be changed at run time.
    ''' </summary>
    Public overrides property ResourceName() As String 
        Get
            Return "infCiudad.rpt"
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
    
    ''' <summary>
    ''' Qualified manifest name the base class uses to find the embedded layout; it must match the
    ''' resource name in the built assembly or loading fails.
    ''' </summary>
    Public overrides property FullResourceName() As String 
        Get
            Return "SelvaTec.infCiudad.rpt"
        End Get
       Set
           'Do nothing
       End Set
    End Property
    
    ''' <summary>
    ''' Hidden from the property grid and never serialized by the designer, because the value is
    ''' read from the loaded definition instead of being stored.
    ''' </summary>
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly property Section1() As CrystalDecisions.CrystalReports.Engine.Section 
        Get
            ' Sections are read by position: 0 and 1 come before the group header at 2, 3 lies
            ' between the header and the footer at 4, and then come 5 and 6. Reordering sections
            ' in the layout changes what each property returns.
            Return Me.ReportDefinition.Sections(0)
        End Get
    End property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly property Section2() As CrystalDecisions.CrystalReports.Engine.Section 
        Get
            Return Me.ReportDefinition.Sections(1)
        End Get
    End property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly property GroupHeaderSection1() As CrystalDecisions.CrystalReports.Engine.Section 
        Get
            Return Me.ReportDefinition.Sections(2)
        End Get
    End property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly property Section3() As CrystalDecisions.CrystalReports.Engine.Section 
        Get
            Return Me.ReportDefinition.Sections(3)
        End Get
    End property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly property GroupFooterSection1() As CrystalDecisions.CrystalReports.Engine.Section 
        Get
            Return Me.ReportDefinition.Sections(4)
        End Get
    End property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly property Section4() As CrystalDecisions.CrystalReports.Engine.Section 
        Get
            Return Me.ReportDefinition.Sections(5)
        End Get
    End property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly property Section5() As CrystalDecisions.CrystalReports.Engine.Section 
        Get
            Return Me.ReportDefinition.Sections(6)
        End Get
    End property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly property Parameter_Razon_Social() As CrystalDecisions.Shared.IParameterField 
        Get
            ' Parameter fields are also positional, 0 to 3. modGeneral sets the same four by name,
            ' so the layout must keep the names Razon_Social, Direccion, Ciudad_Pais and Giro.
            Return Me.DataDefinition.ParameterFields(0)
        End Get
    End property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly property Parameter_Direccion() As CrystalDecisions.Shared.IParameterField 
        Get
            Return Me.DataDefinition.ParameterFields(1)
        End Get
    End property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly property Parameter_Ciudad_Pais() As CrystalDecisions.Shared.IParameterField 
        Get
            Return Me.DataDefinition.ParameterFields(2)
        End Get
    End property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly property Parameter_Giro() As CrystalDecisions.Shared.IParameterField 
        Get
            Return Me.DataDefinition.ParameterFields(3)
        End Get
    End property
End Class

''' <summary>
''' Designer component implementing ICachedReport, in which each property returns a constant and
''' ignores assignment.
''' </summary>
<Drawing.ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")>  _
Public Class CachedinfCiudad
    Inherits Component
    Implements ICachedReport
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            Return true
        End Get
        Set
            'Do nothing
        End Set
    End Property
    
    ''' <summary>
    ''' False, so database logon information is not shared between cached instances.
    ''' </summary>
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return false
        End Get
        Set
            'Do nothing
        End Set
    End Property
    
    Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set
            'Do nothing
        End Set
    End Property
    
    ''' <summary>
    ''' Builds a new infCiudad on every call and gives it this component's Site.
    ''' </summary>
    Public Overridable Function CreateReport() As ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim rpt As infCiudad = New infCiudad
        rpt.Site = Me.Site
        Return rpt
    End Function
    
    Public Overridable Function GetCustomizedCacheKey(ByVal request As  _
                CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        ' Nothing is returned for every request, so no customized cache key is supplied.
        Dim key As String = Nothing
        Return key
    End Function
End Class
