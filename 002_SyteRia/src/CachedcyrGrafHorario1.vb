' Wraps a report as a cacheable Crystal report source. The engine reads the fixed cache settings
' here, then calls CreateReport whenever it needs a new cyrGrafHorario1. Every property setter
' discards its value, so these settings cannot be changed at run time.
Option Strict On
Option Explicit On

Imports System
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

<ToolboxBitmapAttribute(GetType(ExportOptions), "report.bmp")> _
Public Class CachedcyrGrafHorario1
  Inherits System.ComponentModel.Component
  Implements ICachedReport

  ''' <summary>
  ''' Always True whatever is assigned, so the engine may keep and reuse instances of this report.
  ''' </summary>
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
      Return CachedReportConstants.DEFAULT_TIMEOUT
    End Get
    Set(ByVal Value As TimeSpan)
    End Set
  End Property

  ''' <summary>
  ''' Copies this component's Site so the new report shares the same container.
  ''' </summary>
  Public Overridable Function CreateReport() As ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
    Dim rpt As New cyrGrafHorario1
    rpt.Site = Me.Site
    Return rpt
  End Function

  ''' <summary>
  ''' Returns Nothing, so no customized cache key is supplied for any request.
  ''' </summary>
  Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
    Dim key As String
    key = CType(Nothing, String)
    Return key
  End Function
End Class
