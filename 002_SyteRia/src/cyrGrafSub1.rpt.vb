' Declares cyrGrafSub1, a typed ReportClass whose content comes from the embedded resource
' SyteRia.cyrGrafSub1.rpt, and CachedcyrGrafSub1, the ICachedReport factory for it. Typed
' properties map to report sections 0 to 4 and parameter fields 0 to 8 by their position in the
' loaded definition, so they depend on the .rpt keeping that layout. The factory builds a new
' report on each CreateReport call. It exposes a fixed cache policy whose setters ignore their
' input.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System
Imports System.ComponentModel

Public Class cyrGrafSub1
    Inherits ReportClass

    ''' <summary>
    ''' The short resource file name is fixed, with a setter that does nothing.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "cyrGrafSub1.rpt"
        End Get
        Set
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Always True; the empty setter keeps the value from being changed.
    ''' </summary>
    Public Overrides Property NewGenerator() As Boolean
        Get
            Return True
        End Get
        Set
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' The resource lookup name is made of the SyteRia prefix and the .rpt file name. Renaming or
    ''' moving the embedded file means this string has to change with it.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            Return "SyteRia.cyrGrafSub1.rpt"
        End Get
        Set
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Access is by position, here Sections(0). Adding or removing sections in the designer shifts
    ''' Section1 through Section5 onto different sections. The two attributes hide these properties
    ''' from the property browser and from designer serialization.
    ''' </summary>
    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(0)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(1)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property

    ''' <summary>
    ''' The parameter accessors read ParameterFields by index 0 through 8, in this order:
    ''' NombreEmpresa, RangoFechas, Plu, Nol, Noc, Fecha, Loc, Local, Emp. The indexes are never
    ''' checked against the field names, so a reordered parameter list in the .rpt makes each
    ''' accessor return a different field.
    ''' </summary>
    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_NombreEmpresa() As CrystalDecisions.[Shared].IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(0)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_RangoFechas() As CrystalDecisions.[Shared].IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(1)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Plu() As CrystalDecisions.[Shared].IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(2)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Nol() As CrystalDecisions.[Shared].IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(3)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Noc() As CrystalDecisions.[Shared].IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(4)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Fecha() As CrystalDecisions.[Shared].IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(5)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Loc() As CrystalDecisions.[Shared].IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(6)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Local() As CrystalDecisions.[Shared].IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(7)
        End Get
    End Property

    ''' <summary>
    ''' This is the last accessor, at index 8. Unlike cyrGrafRango2, this report has no index 9
    ''' accessor.
    ''' </summary>
    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Emp() As CrystalDecisions.[Shared].IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(8)
        End Get
    End Property

End Class


''' <summary>
''' Hands cyrGrafSub1 instances to the report cache; it keeps no state of its own beyond the
''' inherited Site.
''' </summary>
<System.Drawing.ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> Public Class CachedcyrGrafSub1
    Inherits Component
    Implements CrystalDecisions.ReportSource.ICachedReport

    ''' <summary>
    ''' No custom key is built: request is ignored and Nothing is returned.
    ''' </summary>
    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        Dim key As String

        key = Nothing

        Return key
    End Function

    ''' <summary>
    ''' Each call yields a separate cyrGrafSub1, so callers do not share one document; the Site is
    ''' passed on from this component.
    ''' </summary>
    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim rpt As New cyrGrafSub1

        rpt.Site = Me.Site

        Return rpt
    End Function

    ''' <summary>
    ''' Fixed at True; writes are discarded.
    ''' </summary>
    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
        End Set


    End Property

    ''' <summary>
    ''' Fixed at False; writes are discarded.
    ''' </summary>
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
        End Set


    End Property

    ''' <summary>
    ''' Uses the library's default timeout constant, and the setter ignores the value.
    ''' </summary>
    Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal Value As TimeSpan)
        End Set


    End Property


End Class
