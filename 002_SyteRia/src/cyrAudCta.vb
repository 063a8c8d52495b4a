' Wraps the Crystal Reports layout embedded as cyrAudCta.rpt in a strongly typed report class. The
' base ReportClass finds the layout through ResourceName and FullResourceName. The read-only
' properties then hand back sections from ReportDefinition and parameter fields from
' DataDefinition by fixed zero-based index, nineteen parameters in all. Nothing is stored in the
' class. Each getter looks up the live collection on every call, so callers can set parameter
' values before viewing or exporting, but only if the index order here matches the order defined
' inside the .rpt file.
Imports System.ComponentModel

'''<summary>
'''Summary description for cyrAudCta.
'''</summary>
Public Class cyrAudCta
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    ''' <summary>
    ''' Short name of the embedded layout file. Its setter does nothing, so the getter always
    ''' returns this constant regardless of any assignment.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "cyrAudCta.rpt"
        End Get
        Set(ByVal value As String)
            'do nothing
        End Set
    End Property

    Public Overrides Property NewGenerator() As Boolean
        Get
            ' Always reported as True, because the setter throws away whatever value is assigned.
            Return true
        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    ''' <summary>
    ''' The engine loads the layout from the embedded resource with this exact name. It must
    ''' match the .rpt file name under the SyteRia root namespace, so renaming either one stops
    ''' the report from loading.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            Return "SyteRia.cyrAudCta.rpt"
        End Get
        Set(ByVal value As String)
            'Do nothing
        End Set
    End Property

    ' <summary>
    ' Summary description for Section1.
    ' </summary>
    <Browsable(False), _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Section collection indexes start at zero, so Section1 is index 0. The engine's
            ' Section object is returned directly, so changes made through it apply to the loaded
            ' report.
            Return Me.ReportDefinition.Sections(0)
        End Get
    End Property
    ' <summary>
    ' Summary description for Section2.
    ' </summary>
    <Browsable(False), _
      DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(1)
        End Get
    End Property
    ' <summary>
    ' Summary description for Section3.
    ' </summary>
    <Browsable(False), _
      DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property
    ' <summary>
    ' Summary description for Section4.
    ' </summary>
    <Browsable(False), _
      DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property
    ' <summary>
    ' Summary description for Section5.
    ' </summary>
    <Browsable(False), _
      DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Section5 reads index 4, so the layout must contain at least five sections for this
            ' property to resolve.
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property

    ' <summary>
    ' Parameter fields for cyrAudCta report.
    ' </summary>
    <Browsable(False), _
      DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_NombreEmpresa() As CrystalDecisions.Shared.IParameterField
        Get
            ' Parameters are taken by position, so index 0 must be the first parameter declared in
            ' the layout. If a parameter is inserted or moved in the .rpt, every Parameter_
            ' property from that point on returns a different field than its name suggests.
            Return Me.DataDefinition.ParameterFields(0)
        End Get
    End Property
    ''' <summary>
    ''' Browsable(False) hides the property from the property grid.
    ''' DesignerSerializationVisibility.Hidden stops the designer from serializing it into generated
    ''' code.
    ''' </summary>
    <Browsable(False), _
      DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Fecha() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(1)
        End Get
    End Property
    <Browsable(False), _
      DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Loc() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(2)
        End Get
    End Property
    ''' <summary>
    ''' The p91 to p99 properties occupy a contiguous block of indices 3 through 11. Each pN maps to
    ''' index N minus 88; for example, p91 gives 91 minus 88, which is index 3.
    ''' </summary>
    <Browsable(False), _
      DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_p91() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(3)
        End Get
    End Property
    <Browsable(False), _
      DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_p92() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(4)
        End Get
    End Property
    <Browsable(False), _
      DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_p93() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(5)
        End Get
    End Property
    <Browsable(False), _
      DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_p94() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(6)
        End Get
    End Property
    <Browsable(False), _
      DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_p95() As CrystalDecisions.Shared.IParameterField
        Get
            ' Following the same rule, p95 gives 95 minus 88, which is index 7, the eighth
            ' parameter in the layout.
            Return Me.DataDefinition.ParameterFields(7)
        End Get
    End Property
    <Browsable(False), _
      DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_p96() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(8)
        End Get
    End Property
    <Browsable(False), _
      DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_p97() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(9)
        End Get
    End Property
    <Browsable(False), _
      DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_p98() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(10)
        End Get
    End Property
    <Browsable(False), _
      DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_p99() As CrystalDecisions.Shared.IParameterField
        Get
            ' p99 is the end of the numbered block at index 11. The next property continues at 12
            ' without a gap.
            Return Me.DataDefinition.ParameterFields(11)
        End Get
    End Property
    <Browsable(False), _
      DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Prop() As CrystalDecisions.Shared.IParameterField
        Get
            ' Parameter_Prop at index 12 sits between the numbered block and the remaining fields.
            ' Moving it in the layout would shift every index after it.
            Return Me.DataDefinition.ParameterFields(12)
        End Get
    End Property
    <Browsable(False), _
      DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Emp() As CrystalDecisions.Shared.IParameterField
        Get
            ' From here on, Emp, Dom, Col, Ciu and Rfc take consecutive indices 13 to 17, in the
            ' same relative order the cyrAnticipos class uses at 3 to 7, only offset by ten.
            Return Me.DataDefinition.ParameterFields(13)
        End Get
    End Property
    <Browsable(False), _
      DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Dom() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(14)
        End Get
    End Property
    <Browsable(False), _
      DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Col() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(15)
        End Get
    End Property
    <Browsable(False), _
      DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Ciu() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(16)
        End Get
    End Property
    <Browsable(False), _
      DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Rfc() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(17)
        End Get
    End Property
    <Browsable(False), _
      DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Local() As CrystalDecisions.Shared.IParameterField
        Get
            ' Index 18 is the nineteenth and final parameter this class exposes, so the layout
            ' must declare at least nineteen parameters in exactly this order.
            Return Me.DataDefinition.ParameterFields(18)
        End Get
    End Property

End Class
