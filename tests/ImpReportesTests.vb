Imports System.Windows.Forms
Imports CrystalDecisions.Windows.Forms

' La ventana de reportes escoge el reporte de modRep, lo llena con los renglones y los totales de Module1,
' lo muestra y, sin operador, lo exporta a PDF.
Public Class ImpReportesTests
    ''' <summary>
    ''' Builds the DataView the report window receives. Columns aPlu and aFol are untyped strings,
    ''' and only aImp is Decimal so it can be filtered numerically.
    ''' </summary>
    Private Shared Function Vista(ParamArray renglones()() As Object) As DataView
        Dim t As New DataTable("tabPlu")
        t.Columns.Add("aPlu") : t.Columns.Add("aFol") : t.Columns.Add("aImp", GetType(Decimal))
        For Each r In renglones
            t.Rows.Add(r)
        Next
        ' The filter drops rows with aImp ≤ 0 and the sort puts higher folios first. For example,
        ' 000101, 000102 and 000103 at −5 become 000102 followed by 000101.
        Return New DataView(t, "aImp > 0", "aFol DESC", DataViewRowState.CurrentRows)
    End Function

    ''' <summary>
    ''' Header values shared by both tests. modDatVenta supplies the 20261214 suffix of the exported
    ''' file name.
    ''' </summary>
    Private Shared Sub Encabezado()
        SyteRia.modNombreEmpresa = "Restaurante Prueba" : SyteRia.modFecha = "14/12/2026" : SyteRia.modLoca = "Loc: 001"
        SyteRia.modEmp2 = "Empresa SA" : SyteRia.modRfc2 = "EMP010101AAA" : SyteRia.modDatVenta = New Date(2026, 12, 14)
    End Sub

    <Fact>
    Public Sub PagosSeMuestranConSusRenglonesYTotales()
        Encabezado()
        SyteRia.mMet = 0 : SyteRia.modRep = 15 : SyteRia.mdecTotCob = 350.5D : SyteRia.modDecProp = 40D : SyteRia.mdecCam = 12.25D
        SyteRia.modDataView = Vista({"92101", "000101", 100.5D}, {"91101", "000102", 250D}, {"91101", "000103", -5D})
        Using frm As New SyteRia.frmAvt_ImpReportes
            frm.Show()
            Application.DoEvents()
            Dim crv = frm.Controls.OfType(Of CrystalReportViewer).Single()
            Assert.IsType(Of SyteRia.cyrPagos)(crv.ReportSource)
            Dim lineas = crv.Controls.OfType(Of TextBox).Single().Lines
            Assert.Equal("cyrPagos", lineas(0))
            Assert.Contains("NombreEmpresa: Restaurante Prueba", lineas)
            ' Each expected line concatenates the Decimal with its current-culture string, so it
            ' does not depend on a fixed decimal separator.
            Assert.Contains("Importe: " & 350.5D, lineas)
            Assert.Contains("Propina: " & 40D, lineas)
            Assert.Contains("Cambio: " & 12.25D, lineas)
            Assert.Contains("Rfc: EMP010101AAA", lineas)
            Dim grd = crv.Controls.OfType(Of TabControl).Single().TabPages(0).Controls.OfType(Of DataGridView).Single()
            ' Two rows remain because Vista filtered out the −5 row. The sort explains why 000102
            ' comes first and 100.5 second.
            Assert.Equal(2, grd.Rows.Count)
            Assert.Equal("000102", grd.Rows(0).Cells("aFol").Value)
            Assert.Equal(100.5D, grd.Rows(1).Cells("aImp").Value)
        End Using
    End Sub

    <Fact>
    Public Sub VentasPorEmpresaSinOperadorSeExportanAPdf()
        Encabezado()
        Dim dir = Path.Combine(Path.GetTempPath(), "imprep" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        ' mMet = 1 runs without an operator: the window has to export to mPathPdf and close
        ' itself, or ShowDialog below would not return.
        SyteRia.mPathPdf = dir & "/" : SyteRia.mMet = 1 : SyteRia.modRep = 27
        SyteRia.mod91 = 777.75D : SyteRia.modDecTotVta = 1234.5D
        ' The −1 row for 000202 is filtered out by Vista, which the final DoesNotContain confirms
        ' in the PDF text.
        SyteRia.modDataView = Vista({"91101", "000201", 300D}, {"92101", "000202", -1D})
        ' Vista is reused for the location and supercategory views, so these rows sit in the aPlu,
        ' aFol and aImp columns.
        SyteRia.modDataView2 = Vista({"001", "Centro", 900D})
        SyteRia.modDataView3 = Vista({"10101", "Tacos", 55D})
        Using frm As New SyteRia.frmAvt_ImpReportes
            ' Minimized so the dialog stays off screen while it exports and closes.
            frm.WindowState = FormWindowState.Minimized
            frm.ShowDialog()
        End Using
        Dim pdf = Path.Combine(dir, "cyrVtasEmp_20261214.pdf")
        Assert.True(File.Exists(pdf))
        Dim texto = File.ReadAllText(pdf, Text.Encoding.GetEncoding(1252))
        Assert.StartsWith("%PDF-1.4", texto)
        Assert.EndsWith("%%EOF" & vbLf, texto)
        ' Every expected string is wrapped in parentheses because PDF text operands are written
        ' that way. The "Loc: Loc: 001" line is the label followed by modLoca, which already
        ' begins with "Loc: ".
        For Each s In {"(cyrVtasEmp)", "(p91: " & 777.75D & ")", "(TotVta: " & 1234.5D & ")", "(Loc: Loc: 001)",
                       "(91101 | 000201 | " & 300D & ")", "(001 | Centro | " & 900D & ")", "(10101 | Tacos | " & 55D & ")"}
            Assert.Contains(s, texto)
        Next
        Assert.DoesNotContain("000202", texto)
        Directory.Delete(dir, True)
    End Sub
End Class
