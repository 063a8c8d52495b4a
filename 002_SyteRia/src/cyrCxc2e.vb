' Wraps the embedded cyrCxc2e.rpt layout in a typed Crystal Reports class, with a caching
' component that creates it on request. The report class names its resource, then exposes five
' sections and fourteen parameter fields by position. Positions 0 to 12 have the same names and
' order as in cyrCxc2, and Parameter_Cortesia is at position 13. CachedcyrCxc2e gives the caching
' layer constant settings and builds a new cyrCxc2e each time CreateReport is called. Moving a
' section or parameter inside the .rpt needs a matching index change here.
Imports System
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.ComponentModel


'''<summary>
'''Summary description for cyrCxc2e.
'''</summary>
Public Class cyrCxc2e
    Inherits ReportClass
	
	Public Sub New()
        MyBase.New
	End Sub
	
	Public Overrides Property ResourceName() As String
		Get
			' Together with FullResourceName, this names the embedded layout the base class loads;
			' the setter discards any value. It must stay "cyrCxc2e.rpt", not "cyrCxc2.rpt", or
			' the other layout is loaded.
			Return "cyrCxc2e.rpt"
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
			' The namespace prefix "SyteRia." followed by the file name "cyrCxc2e.rpt". This is
			' how the embedded resource is named in the assembly.
			Return "SyteRia.cyrCxc2e.rpt"
		End Get
		Set
			'Do nothing
		End Set
	End Property
	
	''' <summary>
	''' Hidden from the property grid and from designer serialization, because the section comes
	''' from the loaded layout and has no stored value.
	''' </summary>
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			' Section1 to Section5 read indexes 0 to 4 of the layout's section collection. The
			' numbering is offset by one, so Section3 reads index 2.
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
			' Field 0. The parameter accessors below read fixed positions 0 to 13, so each
			' property depends on the parameter's place in the .rpt, not its name. Assigning a
			' value through a property therefore sets whatever parameter sits at that index.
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
			' Position 12 is where cyrCxc2's parameter list ends. Up to here both reports take the
			' same values in the same order.
			Return Me.DataDefinition.ParameterFields(12)
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property Parameter_Cortesia() As CrystalDecisions.Shared.IParameterField
		Get
			' Position 13, the fourteenth field, has no counterpart in cyrCxc2. Code that fills
			' parameters for both reports must set this one for cyrCxc2e as well.
			Return Me.DataDefinition.ParameterFields(13)
		End Get
	End Property
	
End Class

'''<summary>
'''Summary description for CachedcyrCxc2e.
'''</summary>
<ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")>  _
Public Class CachedcyrCxc2e
    Inherits Component
	Implements ICachedReport
	
	Public Sub New()
        MyBase.New
	End Sub
	
	Public Overridable Property IsCacheable() As Boolean Implements ICachedReport.IsCacheable
		Get
			' Always returns true; the empty setter means the cache cannot be turned off per
			' instance.
			Return true
		End Get
		Set
		End Set
	End Property
	
	Public Overridable Property ShareDBLogonInfo() As Boolean Implements ICachedReport.ShareDBLogonInfo
		Get
			' Always false, so cached reports created here keep their own database logon
			' information.
			Return false
		End Get
		Set
		End Set
	End Property
	
	Public Overridable Property CacheTimeOut() As TimeSpan Implements ICachedReport.CacheTimeOut
		Get
			' Returns the library's default timeout no matter what is assigned.
			Return CachedReportConstants.DEFAULT_TIMEOUT
		End Get
		Set
		End Set
	End Property
	
	Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
		' A new cyrCxc2e is made on every call. Passing the Site puts it in this component's
		' container, or leaves it with no Site when the component is unsited.
		Dim rpt As cyrCxc2e = New cyrCxc2e
		rpt.Site = Me.Site
		Return rpt
	End Function
	
	Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
		' Nothing is returned for every request, so no custom cache key comes from this component.
		Dim key As String = Nothing
		Return key
	End Function
End Class
