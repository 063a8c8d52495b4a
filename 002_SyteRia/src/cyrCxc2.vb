' Wraps an embedded Crystal Reports layout in a typed report class, and pairs it with a component
' that gives the report caching layer new instances of it. cyrCxc2 tells the ReportClass base
' which embedded resource to load. It then exposes the loaded layout's sections and parameter
' fields through properties that read them by position. CachedcyrCxc2 implements ICachedReport:
' the caching layer calls CreateReport to get a report and reads its fixed cache settings from the
' other members. Every accessor uses a hard-coded index, so the order of sections and parameters
' inside the .rpt must match the property order here.
Imports System
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.ComponentModel


'''<summary>
'''Summary description for cyrCxc2.
'''</summary>
Public Class cyrCxc2
    Inherits ReportClass
	
	Public Sub New()
        MyBase.New
	End Sub
	
	Public Overrides Property ResourceName() As String
		Get
			' Short resource name that the ReportClass base uses, together with FullResourceName,
			' to find the embedded layout. Both strings must match the embedded .rpt file, and any
			' assignment is discarded.
			Return "cyrCxc2.rpt"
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
			' The root namespace "SyteRia", a dot, then the file name "cyrCxc2.rpt". Embedded
			' resources in the assembly are named this way, so renaming the file or the namespace
			' means changing this string too.
			Return "SyteRia.cyrCxc2.rpt"
		End Get
		Set
			'Do nothing
		End Set
	End Property
	
	''' <summary>
	''' Browsable(false) keeps this accessor out of the property grid. The Hidden serialization
	''' setting stops the designer from writing it into generated code. Both make sense because the
	''' value comes from the loaded layout and is not a stored setting.
	''' </summary>
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			' Sections are read by index: Section1 is index 0, and so on up to Section5 at index
			' 4. These accessors assume the layout has at least five sections in this order.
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
			' Parameters are also positional: Parameter_NombreEmpresa is field 0 and
			' Parameter_Tarjeta is field 12, the thirteenth. If the parameters in the .rpt are
			' reordered, each property returns whatever field now sits at its index, and values
			' set through it go to that field.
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
			Return Me.DataDefinition.ParameterFields(6)
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property Parameter_Rfc() As CrystalDecisions.Shared.IParameterField
		Get
			Return Me.DataDefinition.ParameterFields(7)
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property Parameter_Local() As CrystalDecisions.Shared.IParameterField
		Get
			Return Me.DataDefinition.ParameterFields(8)
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property Parameter_NumPlu() As CrystalDecisions.Shared.IParameterField
		Get
			Return Me.DataDefinition.ParameterFields(9)
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property Parameter_NomPlu() As CrystalDecisions.Shared.IParameterField
		Get
			Return Me.DataDefinition.ParameterFields(10)
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property Parameter_Empleado() As CrystalDecisions.Shared.IParameterField
		Get
			Return Me.DataDefinition.ParameterFields(11)
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property Parameter_Tarjeta() As CrystalDecisions.Shared.IParameterField
		Get
			' Index 12 is the last position exposed here. cyrCxc2e uses positions 0 to 12 in the
			' same order and adds a fourteenth at 13.
			Return Me.DataDefinition.ParameterFields(12)
		End Get
	End Property
	
End Class

'''<summary>
'''Summary description for CachedcyrCxc2.
'''</summary>
<ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")>  _
Public Class CachedcyrCxc2
    Inherits Component
	Implements ICachedReport
	
	Public Sub New()
        MyBase.New
	End Sub
	
	Public Overridable Property IsCacheable() As Boolean Implements ICachedReport.IsCacheable
		Get
			' Always returns true and ignores assignments, so the caching layer is always told
			' this report may be cached.
			Return true
		End Get
		Set
		End Set
	End Property
	
	Public Overridable Property ShareDBLogonInfo() As Boolean Implements ICachedReport.ShareDBLogonInfo
		Get
			' Fixed at false, meaning cached reports from this component do not share database
			' logon information. The empty setter keeps this from changing.
			Return false
		End Get
		Set
		End Set
	End Property
	
	Public Overridable Property CacheTimeOut() As TimeSpan Implements ICachedReport.CacheTimeOut
		Get
			' Uses the library's default cache timeout; assignments are ignored.
			Return CachedReportConstants.DEFAULT_TIMEOUT
		End Get
		Set
		End Set
	End Property
	
	Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
		' Each call builds a new cyrCxc2 instead of reusing one. The component's Site is copied so
		' the report sits in the same container, and Site is Nothing when the component has not
		' been sited.
		Dim rpt As cyrCxc2 = New cyrCxc2
		rpt.Site = Me.Site
		Return rpt
	End Function
	
	Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
		' Returns Nothing and ignores the request, so this component supplies no custom cache key.
		Dim key As String = Nothing
		Return key
	End Function
End Class
