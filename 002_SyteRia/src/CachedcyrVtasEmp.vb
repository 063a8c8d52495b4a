' Supplies the cyrVtasEmp report to the Crystal Reports caching engine, which reads the fixed
' settings below and calls CreateReport when it needs a report document.
Imports System.ComponentModel
Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine

<ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedcyrVtasEmp
    Inherits Component
    Implements ICachedReport


    ''' <summary>
    ''' The getter always returns True and the setter discards its value, so caching cannot be
    ''' switched off through this property.
    ''' </summary>
    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
           ' note: we cannot change the cachability of this report
        End Set
    End Property


    ''' <summary>
    ''' The value comes from the library's CachedReportConstants defaults rather than from anything
    ''' stored in this component.
    ''' </summary>
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_SHAREDBLOGONINFO
        End Get
        Set(ByVal Value As Boolean)
           ' note: we cannot change the ShareDBLogonInfo of this report
        End Set
    End Property


    ''' <summary>
    ''' The setter is ignored, so the timeout is always DEFAULT_TIMEOUT.
    ''' </summary>
    Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal Value As TimeSpan)
            ' note: we can cache this report for any time
        End Set
    End Property

    ''' <summary>
    ''' Each call builds a new cyrVtasEmp instance and gives it this component's Site.
    ''' </summary>
    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim rptDoc As cyrVtasEmp
        rptDoc = New cyrVtasEmp
        rptDoc.Site = Me.Site
        CreateReport = rptDoc
    End Function


    ''' <summary>
    ''' Returns Nothing for every request, so the request context never adds a custom key.
    ''' </summary>
    Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        GetCustomizedCacheKey = Nothing
    End Function
End Class
