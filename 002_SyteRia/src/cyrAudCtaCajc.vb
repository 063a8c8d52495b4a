' Wraps one Crystal Reports layout, embedded as cyrAudCtaCajc.rpt, in a typed ReportClass and
' pairs it with a component a report cache can use to create copies of it. The report class fixes
' the resource names the engine loads from. It also exposes seven sections and nineteen parameter
' fields, with the same positions and names as cyrAudCtaCaj2c, each fetched from the loaded
' definition by index. The cached companion answers the ICachedReport members with constants and
' creates a new report on every CreateReport call, passing along its Site. Apart from that Site
' reference, the two classes share no state.
Imports System.ComponentModel

''' <summary>
''' No fields are kept. Each property either returns a constant or looks an object up by position,
''' so switching the layout means editing the resource strings rather than setting them.
''' </summary>
Public Class cyrAudCtaCajc
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    ''' <summary>
    ''' File name of the embedded layout. Assignments are dropped, so the report always loads
    ''' cyrAudCtaCajc.rpt, whatever a caller sets.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "cyrAudCtaCajc.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Pinned to True, and the setter ignores its value in the same way as the resource-name
    ''' overrides.
    ''' </summary>
    Public Overrides Property NewGenerator() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Manifest resource name under which the engine looks for the embedded layout. The string has
    ''' to match how the .rpt is embedded in the assembly, so renaming or moving the file without
    ''' editing it breaks report loading.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            Return "SyteRia.cyrAudCtaCajc.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Hidden from the property grid and from designer serialization, because each value comes from
    ''' the loaded report definition and not from stored state.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Looks the section up by position in ReportDefinition.Sections; index 0 is the first
            ' band in layout order.
            Return Me.ReportDefinition.Sections(0)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(1)
        End Get
    End Property

    ''' <summary>
    ''' The name and the index disagree: Section6 is position 2 and Section7 is position 4, so the
    ''' numeric suffix says nothing about where a band sits in the layout.
    ''' </summary>
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public ReadOnly Property Section6() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property

    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public ReadOnly Property Section7() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(5)
        End Get
    End Property

    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Position 6 is the last section read. If the layout had fewer than seven sections,
            ' this getter would throw on an out-of-range index.
            Return Me.ReportDefinition.Sections(6)
        End Get
    End Property

    ''' <summary>
    ''' Every parameter accessor indexes DataDefinition.ParameterFields by position. Adding or
    ''' reordering parameters in the .rpt therefore moves each later property onto a different field
    ''' without any error.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_NombreEmpresa() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(0)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Fecha() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(1)
        End Get
    End Property

    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public ReadOnly Property Parameter_Loc() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(2)
        End Get
    End Property

    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public ReadOnly Property Parameter_Prop() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(3)
        End Get
    End Property

    ''' <summary>
    ''' Parameter_p91 to Parameter_p99 map to positions 4 through 12 in step; for instance, p98
    ''' reads 4 + (98 - 91) = 11.
    ''' </summary>
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public ReadOnly Property Parameter_p91() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(4)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_p92() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(5)
        End Get
    End Property

    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public ReadOnly Property Parameter_p93() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(6)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_p94() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(7)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_p95() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(8)
        End Get
    End Property

    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public ReadOnly Property Parameter_p96() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(9)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_p97() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(10)
        End Get
    End Property

    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public ReadOnly Property Parameter_p98() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(11)
        End Get
    End Property

    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public ReadOnly Property Parameter_p99() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(12)
        End Get
    End Property

    ''' <summary>
    ''' Positions 13 to 18 follow with a different naming pattern, from Parameter_Emp to
    ''' Parameter_Local.
    ''' </summary>
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public ReadOnly Property Parameter_Emp() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(13)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Dom() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(14)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Col() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(15)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Ciu() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(16)
        End Get
    End Property

    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public ReadOnly Property Parameter_Rfc() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(17)
        End Get
    End Property

    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public ReadOnly Property Parameter_Local() As CrystalDecisions.Shared.IParameterField
        Get
            ' Index 18 is the highest parameter position used, so the layout needs at least
            ' nineteen parameters for all of these getters to work.
            Return Me.DataDefinition.ParameterFields(18)
        End Get
    End Property
End Class

''' <summary>
''' Being a Component lets this class carry the Site that CreateReport copies. Its toolbox icon is
''' the report.bmp resource taken from the assembly that defines ExportOptions.
''' </summary>
<Global.System.Drawing.ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedcyrAudCtaCajc
    Inherits Component
    Implements CrystalDecisions.ReportSource.ICachedReport

    ''' <summary>
    ''' Fixed at True with assignments ignored, so the cache is free to hold and reuse copies of
    ''' this report until CacheTimeOut expires.
    ''' </summary>
    Public Overridable Property IsCacheable() As Boolean Implements _
        CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
            ' Do nothing as this report should always be cached
        End Set
    End Property

    ''' <summary>
    ''' False means cached copies do not share database credentials, so each report object needs its
    ''' own logon applied.
    ''' </summary>
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements _
        CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)
            ' Do nothing as this report should not share db logon info
        End Set
    End Property

    ''' <summary>
    ''' Uses the library's DEFAULT_TIMEOUT constant. The setter is inert, so changing the lifetime
    ''' means editing this getter.
    ''' </summary>
    Public Overridable Property CacheTimeOut() As TimeSpan Implements _
        CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal value As TimeSpan)
            ' Do nothing as we will use the default cache timeout
        End Set
    End Property

    ''' <summary>
    ''' A new cyrAudCtaCajc is built on every call instead of returning a shared instance, so state
    ''' such as parameter values stays with the copy it was set on.
    ''' </summary>
    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements _
        CrystalDecisions.ReportSource.ICachedReport.CreateReport

        Dim rpt As New cyrAudCtaCajc()
        ' Passing on the component's Site puts the report in the same container and gives it the
        ' same design-time services. If the component has no Site, the report gets Nothing.
        rpt.Site = Me.Site
        Return rpt
    End Function

    ''' <summary>
    ''' With a Nothing key, the cache decides how to key this report on its own. A custom key must
    ''' vary wherever the output varies, or different requests would receive the same cached copy.
    ''' </summary>
    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements _
        CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey

        ' The default key is used. 
        ' The key is customizable
        ' The following line of code can be commented out, 
        ' modified and new code can be added.
        Dim key As String = Nothing

        ' The request argument is ignored because the returned key is always Nothing.
        Return key
    End Function

End Class
