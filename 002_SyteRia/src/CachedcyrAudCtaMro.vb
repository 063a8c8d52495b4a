' Makes the report class cyrAudCtaMro available to the Crystal Reports cache through
' ICachedReport, wrapped as a designer component. The cache reads the settings and calls
' CreateReport whenever it needs a new report object. The getters return fixed values, so caching
' stays on, logon sharing stays off and the timeout stays at the default whatever is assigned.
Option Strict Off
Option Explicit On
Imports System.ComponentModel
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
<ToolboxBitmap(GetType(ExportOptions), "report.bmp")> _
Public Class CachedcyrAudCtaMro
    Inherits Component
    Implements ICachedReport

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overridable Property IsCacheable() As Boolean Implements ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    Public Overridable Property ShareDBLogonInfo() As Boolean Implements ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    Public Overridable Property CacheTimeOut() As TimeSpan Implements ICachedReport.CacheTimeOut
        Get
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal Value As TimeSpan)
        End Set
    End Property

    Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
        Dim rpt As New cyrAudCtaMro
        ' Copying Site gives the report the same container services as this component; it is
        ' Nothing if the component was never sited.
        rpt.Site = Site
        Return rpt
    End Function

    Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
        ' The request is not inspected, so the key is Nothing on every call.
        Dim key As String = Nothing
        Return key
    End Function

End Class
