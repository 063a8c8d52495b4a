''' <summary>
''' ToolboxBitmap looks up "report.bmp" among the resources of the assembly that holds
''' ExportOptions, so the toolbox icon comes from the Crystal Reports library and not from this
''' project.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedcyrGrafRango1
    Inherits System.ComponentModel.Component
    Implements CrystalDecisions.ReportSource.ICachedReport
    ''' <summary>
    ''' Returns a new cyrGrafRango1 on every call, so its ten parameter fields, indexes 0 to 9,
    ''' start unset for each caller.
    ''' </summary>
    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim rpt As New cyrGrafRango1
        ' Hands on this component's site so the report sits in the same container as its
        ' companion.
        rpt.Site = Me.Site
        Return rpt
    End Function
    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        ' The default cache key is the rpt filename - in most cases, you can just
        ' return null to get this behavior. If the report's parameters affect the
        ' data returned by the report (in other words, if the parameter is a
        ' Select Expert type parameter) you'll want to construct a cache key
        ' that takes the parameters into account. Otherwise, every value of the
        ' parameter will result in the same report cached, which is not usually what
        ' you want.
        Return Nothing
    End Function
    ''' <summary>
    ''' The setter discards its value, so assigning False never turns caching off.
    ''' </summary>
    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
            ' Since the report is always cacheable, don't do anything.
        End Set
    End Property
    ''' <summary>
    ''' Fixed at False; assignments are discarded, so logon info is never shared.
    ''' </summary>
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
            ' Since the report doesn't share DB Logon info, don't do anything.
        End Set
    End Property
    Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            ' The library's default constant; the setter discards its value, so the timeout cannot
            ' change at run time.
            Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal Value As TimeSpan)
            ' Since the default timeout is always assumed, don't do anything.
            ' If you need to vary the cache timeout, supply different time
            ' values above in the Get.
        End Set
    End Property
End Class
