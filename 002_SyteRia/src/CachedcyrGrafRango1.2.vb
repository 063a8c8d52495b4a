' Supplies cyrGrafRango1 reports to the Crystal Reports caching layer through ICachedReport.
' CreateReport builds a fresh report on each call and hands it this component's Site. The property
' getters fix the cache policy: cacheable, no shared database logon, the library default timeout,
' and no custom key. Every setter discards its value, so callers cannot change that policy at run
' time.
Imports System.ComponentModel

<System.Drawing.ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> Public Class CachedcyrGrafRango1
    Inherits Component
    Implements CrystalDecisions.ReportSource.ICachedReport

    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        Dim key As String

        ' The request argument is ignored, and Nothing is returned for every call, so no
        ' per-request key is built here.
        key = Nothing

        Return key
    End Function

    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim rpt As New cyrGrafRango1

        rpt.Site = Me.Site

        Return rpt
    End Function

    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
        End Set


    End Property

    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
        End Set


    End Property

    Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal Value As TimeSpan)
        End Set


    End Property


End Class
