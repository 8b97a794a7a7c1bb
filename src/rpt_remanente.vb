' Wraps an embedded Crystal report resource as a typed report class with two parameters, plus a
' companion component that hands fresh instances to a report cache. Section and parameter
' properties index into the loaded report definition by position, so they depend on the layout and
' parameter order inside the resource. The cached component builds a new rpt_remanente in
' CreateReport and reports fixed settings: cacheable, no shared database logon details, and the
' library's default timeout.
Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports System.ComponentModel
Public Class rpt_remanente
    Inherits ReportClass
    
    ''' <summary>
    ''' Short name of the embedded report file. The setter discards any value, so the name stays
    ''' fixed at run time.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "rpt_remanente.rpt"
        End Get
        Set(ByVal value As String)
            'Do nothing
        End Set
    End Property
    
    Public Overrides Property NewGenerator() As Boolean
        Get
            Return true
        End Get
        Set(ByVal value As Boolean)
            'Do nothing
        End Set
    End Property
    
    ''' <summary>
    ''' Namespace-qualified form of ResourceName used to locate the report in the assembly. Renaming
    ''' or moving the report file means updating both strings.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            Return "prendario_reportes.rpt_remanente.rpt"
        End Get
        Set(ByVal value As String)
            'Do nothing
        End Set
    End Property
    
    ''' <summary>
    ''' Sections are read by index: Section1 is index 0 through Section5 at index 4. Changing the
    ''' number or order of sections in the layout changes which section each property returns.
    ''' </summary>
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(0)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(1)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property
    
    ''' <summary>
    ''' Parameter_cont is the first entry of DataDefinition.ParameterFields and Parameter_cliente
    ''' the second. They are picked by position, so reordering the report's parameters swaps what
    ''' each property returns, and values set through them would reach the wrong parameter.
    ''' </summary>
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Parameter_cont() As CrystalDecisions.[Shared].IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(0)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Parameter_cliente() As CrystalDecisions.[Shared].IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(1)
        End Get
    End Property
End Class

''' <summary>
''' Component that a report cache uses to obtain rpt_remanente instances; every setter below ignores
''' its value, so these answers stay constant.
''' </summary>
<Global.System.Drawing.ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")>  _
Public Class Cachedrpt_remanente
    Inherits Global.System.ComponentModel.Component
    Implements ICachedReport
    
    Public Sub New()
        MyBase.New
    End Sub
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Overridable Overloads Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            Return true
        End Get
        Set
            'Do nothing
        End Set
    End Property
    
    ''' <summary>
    ''' False keeps database logon details from being shared between cached copies of the report.
    ''' </summary>
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Overridable Overloads Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return false
        End Get
        Set
            'Do nothing
        End Set
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Overridable Overloads Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set
            'Do nothing
        End Set
    End Property
    
    ''' <summary>
    ''' Each call builds a new report and copies this component's Site onto it.
    ''' </summary>
    Public Overridable Function CreateReport() As ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim rpt As rpt_remanente = New rpt_remanente
        rpt.Site = Me.Site
        Return rpt
    End Function
    
    ''' <summary>
    ''' Returns Nothing, so no customized cache key is supplied for any request.
    ''' </summary>
    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.[Shared].RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        Dim key As String
        key = Nothing
        
        Return key
    End Function
End Class
