' Wraps the embedded cyrEmpleados2.rpt layout in a typed Crystal Reports class and adds a caching
' component that builds it when asked. The report class names its embedded resource, then exposes
' five sections and seven parameter fields, each read by a fixed index. CachedcyrEmpleados2
' reports constant cache settings and creates a new report on each CreateReport call. The seven
' parameters have the same names and positions as the first seven in cyrCxc2 and cyrCxc2e.
Imports System
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.ComponentModel


'''<summary>
'''Summary description for cyrEmpleados2.
'''</summary>
Public Class cyrEmpleados2
    Inherits ReportClass
	
	Public Sub New()
        MyBase.New
	End Sub
	
	Public Overrides Property ResourceName() As String
		Get
			' Must match the embedded file name so the base class can find the layout; assignments
			' are discarded.
			Return "cyrEmpleados2.rpt"
		End Get
		Set
			'Do nothing
		End Set
	End Property
	
	Public Overrides Property NewGenerator() As Boolean
		Get
			Return true
		End Get
		Set
			'Do nothing
		End Set
	End Property
	
	Public Overrides Property FullResourceName() As String
		Get
			' The namespace "SyteRia" plus "." plus "cyrEmpleados2.rpt". This is the resource's
			' name in the assembly and must change if either part changes.
			Return "SyteRia.cyrEmpleados2.rpt"
		End Get
		Set
			'Do nothing
		End Set
	End Property
	
	''' <summary>
	''' Hidden from the property grid and from designer-generated code, because the section comes
	''' from the loaded layout.
	''' </summary>
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			' Section1 reads index 0, and Section5 reads index 4; this assumes the layout keeps at
			' least five sections in this order.
			Return Me.ReportDefinition.Sections(0)
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			Return Me.ReportDefinition.Sections(1)
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property Section3() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			Return Me.ReportDefinition.Sections(2)
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			Return Me.ReportDefinition.Sections(3)
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			Return Me.ReportDefinition.Sections(4)
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property Parameter_NombreEmpresa() As CrystalDecisions.Shared.IParameterField
		Get
			' Parameter fields are read by position, with NombreEmpresa at 0. If the .rpt
			' parameter order changes, these properties point at different fields.
			Return Me.DataDefinition.ParameterFields(0)
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property Parameter_Fecha() As CrystalDecisions.Shared.IParameterField
		Get
			Return Me.DataDefinition.ParameterFields(1)
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property Parameter_Loc() As CrystalDecisions.Shared.IParameterField
		Get
			Return Me.DataDefinition.ParameterFields(2)
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property Parameter_Emp() As CrystalDecisions.Shared.IParameterField
		Get
			Return Me.DataDefinition.ParameterFields(3)
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property Parameter_Dom() As CrystalDecisions.Shared.IParameterField
		Get
			Return Me.DataDefinition.ParameterFields(4)
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property Parameter_Col() As CrystalDecisions.Shared.IParameterField
		Get
			Return Me.DataDefinition.ParameterFields(5)
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property Parameter_Ciu() As CrystalDecisions.Shared.IParameterField
		Get
			' Parameter_Ciu, at index 6, is the seventh and last field exposed here.
			Return Me.DataDefinition.ParameterFields(6)
		End Get
	End Property
	
End Class

'''<summary>
'''Summary description for CachedcyrEmpleados2.
'''</summary>
<ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")>  _
Public Class CachedcyrEmpleados2
    Inherits Component
	Implements ICachedReport
	
	Public Sub New()
        MyBase.New
	End Sub
	
	Public Overridable Property IsCacheable() As Boolean Implements ICachedReport.IsCacheable
		Get
			' Always true, so the caching layer may cache this report; the setter has no effect.
			Return true
		End Get
		Set
		End Set
	End Property
	
	Public Overridable Property ShareDBLogonInfo() As Boolean Implements ICachedReport.ShareDBLogonInfo
		Get
			' Always false: cached reports created here do not share database logon information.
			Return false
		End Get
		Set
		End Set
	End Property
	
	Public Overridable Property CacheTimeOut() As TimeSpan Implements ICachedReport.CacheTimeOut
		Get
			' Uses the library's default timeout and ignores assignments.
			Return CachedReportConstants.DEFAULT_TIMEOUT
		End Get
		Set
		End Set
	End Property
	
	Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
		' Builds a new report on each call and gives it this component's Site, which may be
		' Nothing if the component is unsited.
		Dim rpt As cyrEmpleados2 = New cyrEmpleados2
		rpt.Site = Me.Site
		Return rpt
	End Function
	
	Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
		' Returns Nothing for any request, so this component supplies no custom cache key.
		Dim key As String = Nothing
		Return key
	End Function
End Class
