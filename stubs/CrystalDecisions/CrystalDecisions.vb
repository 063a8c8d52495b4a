' Stand-in for the Crystal Reports engine (CrystalDecisions.*): only the members the report classes call.
' Reports load no .rpt; sections and parameter fields are made on first use by position.
Namespace CrystalDecisions.CrystalReports.Engine
    Public Class ReportDocument
        Inherits System.ComponentModel.Component
        Public ReadOnly Property ReportDefinition As New ReportDefinition
        Public ReadOnly Property DataDefinition As New DataDefinition
    End Class

    Public Class ReportClass
        Inherits ReportDocument
        Public Overridable Property ResourceName As String
        Public Overridable Property NewGenerator As Boolean
        Public Overridable Property FullResourceName As String
    End Class

    Public Class ReportDefinition
        Public ReadOnly Property Sections As New Sections
    End Class

    Public Class Section
        Public Property Name As String
    End Class

    Public Class Sections
        Private ReadOnly items As New List(Of Section)
        Default Public ReadOnly Property Item(index As Integer) As Section
            Get
                While items.Count <= index
                    items.Add(New Section With {.Name = "Section" & (items.Count + 1)})
                End While
                Return items(index)
            End Get
        End Property
    End Class

    Public Class DataDefinition
        Public ReadOnly Property ParameterFields As New ParameterFieldDefinitions
    End Class

    Public Class ParameterFieldDefinition
        Implements CrystalDecisions.Shared.IParameterField
        Public Property Name As String Implements CrystalDecisions.Shared.IParameterField.Name
    End Class

    Public Class ParameterFieldDefinitions
        Private ReadOnly items As New List(Of ParameterFieldDefinition)
        Default Public ReadOnly Property Item(index As Integer) As ParameterFieldDefinition
            Get
                While items.Count <= index
                    items.Add(New ParameterFieldDefinition With {.Name = "Parameter" & (items.Count + 1)})
                End While
                Return items(index)
            End Get
        End Property
    End Class
End Namespace

Namespace CrystalDecisions.[Shared]
    Public Interface IParameterField
        Property Name As String
    End Interface

    Public Class RequestContext
    End Class

    Public Class ExportOptions
    End Class
End Namespace

Namespace CrystalDecisions.ReportSource
    Public Interface ICachedReport
        Property IsCacheable As Boolean
        Property ShareDBLogonInfo As Boolean
        Property CacheTimeOut As TimeSpan
        Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Function GetCustomizedCacheKey(request As CrystalDecisions.Shared.RequestContext) As String
    End Interface

    Public NotInheritable Class CachedReportConstants
        Public Shared ReadOnly DEFAULT_TIMEOUT As TimeSpan = TimeSpan.FromMinutes(2)
        Public Const DEFAULT_SHAREDBLOGONINFO As Boolean = False
    End Class
End Namespace
