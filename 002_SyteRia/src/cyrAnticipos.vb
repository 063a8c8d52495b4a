' Wraps the Crystal Reports layout embedded as cyrAnticipos.rpt in a strongly typed report class.
' The base ReportClass locates the layout through the resource-name properties. The read-only
' Section and Parameter properties then return the engine's own section and parameter objects by
' fixed zero-based position, so callers reach them without looking them up by name. No getter
' caches anything: each one reads ReportDefinition or DataDefinition on every call, so each
' position must match the order inside the .rpt file.
Imports System.ComponentModel

'''<summary>
'''Summary description for cyrAnticipos.
'''</summary>
Public Class cyrAnticipos
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    ''' <summary>
    ''' Short name of the embedded layout file. The setter is empty, so assigning another name has
    ''' no effect and the getter keeps returning this constant.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "cyrAnticipos.rpt"
        End Get
        Set(ByVal value As String)
            'do nothing
        End Set
    End Property

    ''' <summary>
    ''' Fixed at True. The setter discards its argument, so this flag cannot be changed at run time
    ''' by assigning to it.
    ''' </summary>
    Public Overrides Property NewGenerator() As Boolean
        Get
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
            Return "SyteRia.cyrAnticipos.rpt"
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
            ' Sections is zero-based, so Section1 maps to index 0 and Section2 to index 1. The
            ' collection is read from ReportDefinition on each call, so the result follows the
            ' layout loaded at that moment.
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
            ' Section5 is the fifth section at index 4, so this class assumes the layout has at
            ' least five sections.
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property

    ' <summary>
    ' Parameter fields for cyrAnticipos report.
    ' </summary>
    <Browsable(False), _
      DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_NombreEmpresa() As CrystalDecisions.Shared.IParameterField
        Get
            ' Parameters are fetched by position, not by name. Index 0 has to be the first
            ' parameter defined in the .rpt file. Reordering the parameters inside the layout
            ' silently makes every Parameter_ property below return a different field.
            Return Me.DataDefinition.ParameterFields(0)
        End Get
    End Property
    ''' <summary>
    ''' Browsable(False) keeps these properties out of the property grid.
    ''' DesignerSerializationVisibility.Hidden stops the designer from writing their values into
    ''' generated code, because the values live in the loaded report rather than in this class.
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
    <Browsable(False), _
      DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Emp() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(3)
        End Get
    End Property
    <Browsable(False), _
      DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Dom() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(4)
        End Get
    End Property
    <Browsable(False), _
      DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Col() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(5)
        End Get
    End Property
    <Browsable(False), _
      DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Ciu() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(6)
        End Get
    End Property
    <Browsable(False), _
      DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Rfc() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(7)
        End Get
    End Property
    <Browsable(False), _
      DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Local() As CrystalDecisions.Shared.IParameterField
        Get
            ' Parameter_Local reads index 8, the ninth and last field this class exposes, so the
            ' layout is expected to define at least nine parameters in this order.
            Return Me.DataDefinition.ParameterFields(8)
        End Get
    End Property

End Class
