Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.ComponentModel

<ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")>  _
Public Class CachedcyrVtasEmp3
    Inherits Component
    Implements ICachedReport
    
    Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
        Dim key As String
        key = Nothing
        
        '*
        '* The returned string will be used as the key for caching the report.
        '* Returning Nothing means to use the default from BaseCachedReport.GetCustomizedCacheKey(RequestContext).
        '*
        '* For example, if the report content depends on the current user you could return
        '* String.Concat(User.Identity.Name, BaseCachedReport.GetCustomizedCacheKey(request))
        '* to ensure that different copies of the report are cached for each user name.
        '*
        '* Caching can be turned completely off by returning a unique string each time, such as
        '* Guid.NewGuid.ToString()
        '*
        
        Return key
    End Function
    
    Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
        Dim rpt As cyrVtasEmp3
        rpt = New cyrVtasEmp3
        rpt.Site = Me.Site
        Return rpt
    End Function
    
    Public Overridable Property IsCacheable() As Boolean Implements ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set
        End Set
    End Property
    
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set
        End Set
    End Property
    
    Public Overridable Property CacheTimeOut() As TimeSpan Implements ICachedReport.CacheTimeOut
        Get
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set
        End Set
    End Property
End Class
