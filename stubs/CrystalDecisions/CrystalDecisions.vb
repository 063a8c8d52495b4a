' Stand-in for the Crystal Reports engine (CrystalDecisions.*): only the members the report classes and the
' report window call. Reports load no .rpt; sections are made on first use by position, parameter fields are
' named from the report class's Parameter_* properties. The viewer lists the report's name, parameter values
' and rows; ExportToDisk writes the same listing as a plain PDF.
Namespace CrystalDecisions.CrystalReports.Engine
    Public Class ReportDocument
        Inherits System.ComponentModel.Component
        Public ReadOnly Property ReportDefinition As New ReportDefinition
        Public ReadOnly Property DataDefinition As New DataDefinition
        Friend Datos As New List(Of DataView)

        ' DataView (with its filter and sort), DataTable or DataSet (every table).
        Public Sub SetDataSource(dataSet As Object)
            Datos.Clear()
            If TypeOf dataSet Is DataSet Then
                For Each t As DataTable In CType(dataSet, DataSet).Tables
                    Datos.Add(t.DefaultView)
                Next
            ElseIf TypeOf dataSet Is DataTable Then
                Datos.Add(CType(dataSet, DataTable).DefaultView)
            ElseIf dataSet IsNot Nothing Then
                ' Any other object fails this cast, whereas Crystal Reports also takes other
                ' sources, such as an IDataReader or an IEnumerable collection.
                Datos.Add(CType(dataSet, DataView))
            End If
        End Sub

        Public Sub SetParameterValue(name As String, val As Object)
            Dim p = DataDefinition.ParameterFields(name)
            If p Is Nothing Then Throw New ArgumentException("Invalid parameter field name: " & name)
            p.Valor = val
        End Sub

        ''' <summary>
        ''' The format argument is ignored and a PDF is always written, whereas Crystal Reports
        ''' exports in the format it is asked for.
        ''' </summary>
        Public Sub ExportToDisk(formatType As CrystalDecisions.Shared.ExportFormatType, fileName As String)
            IO.File.WriteAllBytes(fileName, Pdf(Lineas(True)))
        End Sub

        Friend Function Lineas(conRenglones As Boolean) As List(Of String)
            Dim l As New List(Of String) From {Me.GetType().Name}
            For Each p In DataDefinition.ParameterFields
                l.Add(p.Name & ": " & Convert.ToString(p.Valor))
            Next
            If conRenglones Then
                For Each v In Datos
                    l.Add("")
                    l.Add(String.Join(" | ", v.Table.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName)))
                    For Each r As DataRowView In v
                        l.Add(String.Join(" | ", r.Row.ItemArray))
                    Next
                Next
            End If
            Return l
        End Function

        ' PDF 1.4, landscape pages of 50 Helvetica lines, text uncompressed.
        Private Shared Function Pdf(lineas As List(Of String)) As Byte()
            Dim enc = Text.Encoding.GetEncoding(1252), ms As New IO.MemoryStream, pos As New List(Of Long)
            Dim w = Sub(s As String)
                        Dim b = enc.GetBytes(s)
                        ms.Write(b, 0, b.Length)
                    End Sub
            Dim obj = Sub(s As String)
                          pos.Add(ms.Position)
                          w((pos.Count) & " 0 obj" & vbLf & s & vbLf & "endobj" & vbLf)
                      End Sub
            Dim cortas As New List(Of String)
            For Each s In lineas
                Do
                    cortas.Add(Left(s, 180))
                    s = Mid(s, 181)
                Loop While s <> ""
            Next
            Dim nPag = Math.Max(1, (cortas.Count + 49) \ 50)
            w("%PDF-1.4" & vbLf)
            obj("<< /Type /Catalog /Pages 2 0 R >>")
            obj("<< /Type /Pages /Count " & nPag & " /Kids [" &
                String.Join(" ", Enumerable.Range(0, nPag).Select(Function(i) (4 + 2 * i) & " 0 R")) & "] >>")
            obj("<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>")
            For i = 0 To nPag - 1
                obj("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 842 595] /Resources << /Font << /F1 3 0 R >> >> /Contents " & (5 + 2 * i) & " 0 R >>")
                Dim sb As New Text.StringBuilder("BT /F1 8 Tf 10 TL 30 570 Td" & vbLf)
                For Each s In cortas.Skip(i * 50).Take(50)
                    sb.Append("(" & s.Replace("\", "\\").Replace("(", "\(").Replace(")", "\)") & ") '" & vbLf)
                Next
                sb.Append("ET")
                obj("<< /Length " & enc.GetByteCount(sb.ToString()) & " >>" & vbLf & "stream" & vbLf & sb.ToString() & vbLf & "endstream")
            Next
            Dim xref = ms.Position
            w("xref" & vbLf & "0 " & (pos.Count + 1) & vbLf & "0000000000 65535 f " & vbLf)
            For Each p In pos
                w(p.ToString("0000000000") & " 00000 n " & vbLf)
            Next
            w("trailer" & vbLf & "<< /Size " & (pos.Count + 1) & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
            Return ms.ToArray()
        End Function
    End Class

    Public Class ReportClass
        Inherits ReportDocument
        Public Overridable Property ResourceName As String
        Public Overridable Property NewGenerator As Boolean
        Public Overridable Property FullResourceName As String

        ' Each Parameter_<Name> property returns the field at its position; the field takes <Name>.
        Public Sub New()
            For Each p In Me.GetType().GetProperties()
                If p.Name.StartsWith("Parameter_") Then CType(p.GetValue(Me, Nothing), CrystalDecisions.Shared.IParameterField).Name = p.Name.Substring(10)
            Next
        End Sub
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
        Friend Valor As Object
    End Class

    Public Class ParameterFieldDefinitions
        Implements IEnumerable(Of ParameterFieldDefinition)
        Private ReadOnly items As New List(Of ParameterFieldDefinition)
        Default Public ReadOnly Property Item(index As Integer) As ParameterFieldDefinition
            Get
                While items.Count <= index
                    items.Add(New ParameterFieldDefinition With {.Name = "Parameter" & (items.Count + 1)})
                End While
                Return items(index)
            End Get
        End Property
        Default Public ReadOnly Property Item(name As String) As ParameterFieldDefinition
            Get
                Return items.Find(Function(p) String.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator(Of ParameterFieldDefinition) Implements IEnumerable(Of ParameterFieldDefinition).GetEnumerator
            Return items.GetEnumerator()
        End Function
        Private Function GetEnumerator1() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return items.GetEnumerator()
        End Function
    End Class
End Namespace

Namespace CrystalDecisions.[Shared]
    Public Interface IParameterField
        Property Name As String
    End Interface

    Public Enum ExportFormatType
        PortableDocFormat = 5
    End Enum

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

Namespace CrystalDecisions.Windows.Forms
    ' Shows the report's name and parameter values above one grid per table of rows.
    Public Class CrystalReportViewer
        Inherits UserControl
        Private fuente As Object
        Private ReadOnly txtParametros As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical, .Dock = DockStyle.Top, .Height = 120}
        Private ReadOnly tabDatos As New TabControl With {.Dock = DockStyle.Fill}

        Public Sub New()
            Controls.Add(tabDatos)
            Controls.Add(txtParametros)
        End Sub

        Public Property ReportSource As Object
            Get
                Return fuente
            End Get
            Set(value As Object)
                fuente = value
                ' Only a ReportDocument works here: a .rpt file path string fails this cast and
                ' Nothing fails at Lineas, whereas the real viewer also accepts a report file
                ' path.
                Dim rpt = CType(value, CrystalDecisions.CrystalReports.Engine.ReportDocument)
                txtParametros.Lines = rpt.Lineas(False).ToArray()
                tabDatos.TabPages.Clear()
                For Each v In rpt.Datos
                    Dim tab As New TabPage(v.Table.TableName)
                    tab.Controls.Add(New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .DataSource = v})
                    tabDatos.TabPages.Add(tab)
                Next
            End Set
        End Property
    End Class
End Namespace
