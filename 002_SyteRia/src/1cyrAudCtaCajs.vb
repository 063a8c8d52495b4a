' Wraps the Crystal Reports definition cyrAudCtaCajs.rpt in a typed ReportClass, together with a
' component that creates it for the report cache. The report class maps seven sections and
' nineteen parameter fields to properties by fixed index, so calling code can fill parameters or
' format sections through typed members. CachedcyrAudCtaCajs implements ICachedReport. It answers
' the cache's questions about caching, timeout and key, and builds a new cyrAudCtaCajs in
' CreateReport. All setters in both classes ignore the assigned value, so each getter always
' returns the same result.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System
Imports System.ComponentModel


''' <summary>
''' Stores nothing itself. Every accessor goes to ReportDefinition or DataDefinition on each call,
''' so its result follows the report currently loaded by the base class.
''' </summary>
Public Class cyrAudCtaCajs
    Inherits ReportClass

    ''' <summary>
    ''' This constructor has no body. Loading relies on ReportClass and on the resource names
    ''' returned below.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            ' This name has to agree with FullResourceName. Its setter drops any assignment, so
            ' the name cannot be redirected at run time.
            Return "cyrAudCtaCajs.rpt"
        End Get
        Set(ByVal value As String)
            ' do nothing
        End Set
    End Property

    Public Overrides Property NewGenerator() As Boolean
        Get
            ' This always returns True. The empty setter means no caller can change it.
            Return True
        End Get
        Set(ByVal value As Boolean)
            ' do nothing
        End Set
    End Property

    ''' <summary>
    ''' Has to match the namespace SyteRia plus the .rpt file name. Both are literal text, so
    ''' renaming either one needs the same edit here.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            Return "SyteRia.cyrAudCtaCajs.rpt"
        End Get
        Set(ByVal value As String)
            ' do nothing
        End Set
    End Property

    ''' <summary>
    ''' Browsable(False) hides the property from the property grid, and the Hidden visibility keeps
    ''' the designer from serializing it. Every section and parameter accessor in this class carries
    ''' both attributes.
    ''' </summary>
    <Browsable(False)> _
     <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Sections are looked up by position in ReportDefinition.Sections. Section1 reads
            ' index 0.
            Return Me.ReportDefinition.Sections(0)
        End Get
    End Property

    <Browsable(False)> _
      <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(1)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section6() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' The number in a name does not give the position. Section6 reads index 2, Section3
            ' index 3, Section7 index 4, Section4 index 5 and Section5 index 6. Rely on the index
            ' when changing section code.
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property

    <Browsable(False)> _
      <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section7() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property

    <Browsable(False)> _
      <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(5)
        End Get
    End Property

    <Browsable(False)> _
     <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Index 6 is the highest section used. If the report had fewer than seven sections,
            ' this read would fall outside the collection.
            Return Me.ReportDefinition.Sections(6)
        End Get
    End Property

    <Browsable(False)> _
     <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_NombreEmpresa() As CrystalDecisions.Shared.IParameterField
        Get
            ' Parameters are read from DataDefinition.ParameterFields by position 0 to 18, in the
            ' order listed here. Any change to the parameter order in the .rpt moves these
            ' positions, so each index has to be rechecked against the report after such a change.
            Return Me.DataDefinition.ParameterFields(0)
        End Get
    End Property

    <Browsable(False)> _
     <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Fecha() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(1)
        End Get
    End Property

    <Browsable(False)> _
     <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Loc() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(2)
        End Get
    End Property

    <Browsable(False)> _
      <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Prop() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(3)
        End Get
    End Property

    <Browsable(False)> _
     <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_p91() As CrystalDecisions.Shared.IParameterField
        Get
            ' Parameters p91 to p99 fill positions 4 to 12 without gaps. The index is N minus 87
            ' for pN, so p97 is at 10.
            Return Me.DataDefinition.ParameterFields(4)
        End Get
    End Property

    <Browsable(False)> _
     <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_p92() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(5)
        End Get
    End Property

    <Browsable(False)> _
     <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_p93() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(6)
        End Get
    End Property

    <Browsable(False)> _
     <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_p94() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(7)
        End Get
    End Property

    <Browsable(False)> _
      <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_p95() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(8)
        End Get
    End Property

    <Browsable(False)> _
     <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_p96() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(9)
        End Get
    End Property

    <Browsable(False)> _
     <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_p97() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(10)
        End Get
    End Property

    <Browsable(False)> _
     <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_p98() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(11)
        End Get
    End Property

    <Browsable(False)> _
      <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_p99() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(12)
        End Get
    End Property

    <Browsable(False)> _
     <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Emp() As CrystalDecisions.Shared.IParameterField
        Get
            ' Emp, Dom, Col, Ciu and Rfc come next, at positions 13 to 17.
            Return Me.DataDefinition.ParameterFields(13)
        End Get
    End Property

    <Browsable(False)> _
      <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Dom() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(14)
        End Get
    End Property

    <Browsable(False)> _
       <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Col() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(15)
        End Get
    End Property

    <Browsable(False)> _
     <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Ciu() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(16)
        End Get
    End Property

    <Browsable(False)> _
     <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Rfc() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(17)
        End Get
    End Property

    <Browsable(False)> _
     <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Local() As CrystalDecisions.Shared.IParameterField
        Get
            ' Position 18 is the last parameter used. Local is a different field from Loc at
            ' position 2.
            Return Me.DataDefinition.ParameterFields(18)
        End Get
    End Property


End Class

''' <summary>
''' The toolbox icon comes from report.bmp in the assembly that defines ExportOptions. The class has
''' no fields, so its replies to the cache never change.
''' </summary>
<Global.System.Drawing.ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedcyrAudCtaCajs
    Inherits Component
    Implements ICachedReport

    Public Sub New()
        ' Runs only the Component base constructor, since there are no fields to set.
        MyBase.New()
    End Sub

    Public Overridable Property IsCacheable() As Boolean Implements ICachedReport.IsCacheable
        Get
            ' This is fixed at True, which lets the cache keep instances of this report.
            ' Assignments are ignored.
            Return True
        End Get
        Set(ByVal value As Boolean)
            ' do nothing
        End Set
    End Property

    Public Overridable Property ShareDBLogonInfo() As Boolean Implements ICachedReport.ShareDBLogonInfo
        Get
            ' This is fixed at False, so cached copies are not set to share database logon
            ' information. Setting it to True does nothing.
            Return False
        End Get
        Set(ByVal value As Boolean)
            ' do nothing
        End Set
    End Property

    Public Overridable Property CacheTimeOut() As TimeSpan Implements ICachedReport.CacheTimeOut
        Get
            ' Returns the library default timeout instead of a span specific to this report.
            ' Changing it means editing this getter.
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal value As TimeSpan)
            ' do nothing
        End Set
    End Property

    Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
        ' A new cyrAudCtaCajs is built on every call. No instance is reused in this method.
        Dim rpt As New cyrAudCtaCajs
        ' Passes this component's Site on to the report, so both sit in the same container
        ' context. A Nothing Site is copied as Nothing.
        rpt.Site = Site
        Return rpt
    End Function

    Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
        Dim key As String = Nothing

        ' Gives Nothing for every request. The request parameter is never used, so the key never
        ' depends on it.
        Return key
    End Function
End Class
