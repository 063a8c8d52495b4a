Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports CrystalDecisions.Windows.Forms

' Consulta de pagos (modRep 15 todas las formas, 16 a 24 una forma) sobre una venta instalada en BDAvt.
<Collection("SqlServer")>
Public Class ConsultarPagosTests
    ReadOnly fx As SqlServerFixture
    ''' <summary>
    ''' Shared so the catalog is created and seeded only once for the whole class: xUnit builds a
    ''' new instance for each test, and the check on the next line makes every later constructor
    ''' return early.
    ''' </summary>
    Shared cs As String

    Sub New(f As SqlServerFixture)
        fx = f
        If cs IsNot Nothing Then Return
        cs = fx.ConnectionString(fx.NewCatalog(ActualizaBDAvtTests.Esquema("BDAvt.sql")))
        Call New dllActualizaBDAvt.claActBDAvt().AutVerAvt(cs)
        ' This is the seed data every test here relies on: two employees, account 000011 (cambio
        ' −20, location 1), account 000012 (location 2), one sale line and three payment lines.
        ' Any test that adds rows must remove them, because the catalog is shared.
        SqlServerFixture.Ejecutar(cs,
            "INSERT INTO AvtEmp (AvtEmp_Cve, AvtEmp_Nol, AvtEmp_Noc) VALUES ('0001', 'JUAN PEREZ', 'JUAN')",
            "INSERT INTO AvtEmp (AvtEmp_Cve, AvtEmp_Nol, AvtEmp_Noc) VALUES ('0002', 'ANA LOPEZ', 'ANA')",
            "INSERT INTO AvtCta (AvtCta_Cta, AvtCta_Not, AvtCta_Per, AvtCta_Cam, AvtCta_Fol, AvtCta_Loc, AvtCta_Ptr) VALUES ('000011', 2, 3, -20, 'F00001', '1', 'P0001')",
            "INSERT INTO AvtCta (AvtCta_Cta, AvtCta_Not, AvtCta_Per, AvtCta_Cam, AvtCta_Fol, AvtCta_Loc, AvtCta_Ptr) VALUES ('000012', 1, 2, 0, 'F00002', '2', 'P0002')",
            "INSERT INTO AvtPlu (AvtPlu_Plu, AvtPlu_Hor, AvtPlu_Cta, AvtPlu_Noc, AvtPlu_Imp, AvtPlu_Pro, AvtPlu_Mea, AvtPlu_Meo, AvtPlu_Loc, AvtPlu_Ptr) VALUES ('10101', '1300', '000011', 'TACOS', 100, 0, '0001', '0002', '1', 'P0001')",
            "INSERT INTO AvtPlu (AvtPlu_Plu, AvtPlu_Hor, AvtPlu_Cta, AvtPlu_Noc, AvtPlu_Imp, AvtPlu_Pro, AvtPlu_Mea, AvtPlu_Meo, AvtPlu_Loc, AvtPlu_Ptr) VALUES ('91101', '1400', '000011', 'EFECTIVO', 120, 10, '0001', '0002', '1', 'P0001')",
            "INSERT INTO AvtPlu (AvtPlu_Plu, AvtPlu_Hor, AvtPlu_Cta, AvtPlu_Noc, AvtPlu_Imp, AvtPlu_Pro, AvtPlu_Mea, AvtPlu_Meo, AvtPlu_Loc, AvtPlu_Ptr) VALUES ('91101', '1500', '000012', 'EFECTIVO', 50, 0, '0002', '0002', '2', 'P0002')",
            "INSERT INTO AvtPlu (AvtPlu_Plu, AvtPlu_Hor, AvtPlu_Cta, AvtPlu_Noc, AvtPlu_Imp, AvtPlu_Pro, AvtPlu_Mea, AvtPlu_Meo, AvtPlu_Loc, AvtPlu_Ptr) VALUES ('92101', '1500', '000012', 'VISA', 200, 15, '0002', '0001', '2', 'P0002')")
    End Sub

    ' Abre la forma como la abre el menú, con los parámetros de AvtPrm ya leídos.
    Shared Function Abrir(intRep As Integer) As SyteRia.frmAvt_ConsultarPagos
        ' Both connection strings point at the single test catalog. The module-level mode flags
        ' and modRep are set before the form is constructed.
        SyteRia.modstrcnnBDAvt = cs : SyteRia.modstrCnnBDSEG = cs
        SyteRia.mMet = 0 : SyteRia.mTipRep = 0 : SyteRia.modRep = intRep
        Using c As New SqlConnection(cs)
            c.Open()
            Using r = New SqlCommand("SELECT * FROM AvtPrm", c).ExecuteReader()
                r.Read()
                ' Columns are read by ordinal from SELECT *, so this depends on the column order
                ' of AvtPrm. Only the first row is read, and an empty table would make GetString
                ' throw.
                SyteRia.modVecAvt = r.GetString(7) : SyteRia.modNumLoc = r.GetString(8) : SyteRia.modNomLoc = r.GetString(9)
            End Using
        End Using
        SyteRia.modDatVenta = New Date(2026, 12, 14)
        SyteRia.modEmp0 = "EMPRESA" : SyteRia.modDom0 = "" : SyteRia.modCol0 = "" : SyteRia.modCiu0 = "" : SyteRia.modRfc0 = ""
        Dim frm As New SyteRia.frmAvt_ConsultarPagos
        frm.Show()
        ' Processes pending messages, such as the Shown event queued by Show, before the caller
        ' starts asserting.
        Application.DoEvents()
        Return frm
    End Function

    Shared Function Texto(frm As Form, nombre As String) As String
        ' Searches nested controls too and takes the first match. A name that is not found throws
        ' IndexOutOfRangeException.
        Return frm.Controls.Find(nombre, True)(0).Text
    End Function

    Shared Sub Totales(frm As Form, intReg As Integer, decImp As Decimal, decProp As Decimal, decCam As Decimal, decNeta As Decimal)
        Assert.Equal(intReg.ToString, Texto(frm, "lblReg"))
        ' Expected amounts go through the same #,##0.00 format and current culture as the labels,
        ' so −20 is compared as "-20.00".
        Assert.Equal(Format(decImp, "#,##0.00"), Texto(frm, "lblImp"))
        Assert.Equal(Format(decProp, "#,##0.00"), Texto(frm, "lblCan"))
        Assert.Equal(Format(decCam, "#,##0.00"), Texto(frm, "lblCam"))
        ' The expected values in these tests keep Neta = Imp − Propina − Cambio. For example, 170
        ' − 10 − (−20) = 180 for cash only, and 50 − 15 − 0 = 35 for location 2.
        Assert.Equal(Format(decNeta, "#,##0.00"), Texto(frm, "lblNeta"))
    End Sub

    <Fact>
    Public Sub TodasLasFormas_PorLocalizacionEImpresion()
        Using frm = Abrir(15)
            Dim dav = CType(CType(frm.Controls.Find("grdPlu", True)(0), DataGrid).DataSource, DataView)
            ' Only payment PLUs are listed, so the 10101 sale line does not appear. Codes are
            ' trimmed so that padding in stored values cannot affect the comparison.
            Assert.Equal({"91101", "91101", "92101"}, dav.Cast(Of DataRowView).Select(Function(r) CStr(r("aPlu")).Trim()))
            ' El efectivo del folio F00001 se neta con su cambio (-20); los nombres salen de AvtEmp.
            Assert.Equal(100D, CDec(dav(0)("aTot")))
            Assert.Equal("F00001", CStr(dav(0)("aFol")).Trim())
            Assert.Equal("JUAN", CStr(dav(0)("aNme")).Trim())
            ' Three rows across both locations: propina 25 = 10 + 0 + 15, and cambio −20 comes
            ' from account 000011 alone.
            Totales(frm, 3, 170D, 25D, -20D, 165D)
            ' No DoEvents follows, so the test expects the form to refilter and recompute its
            ' totals synchronously when the location text changes.
            frm.Controls.Find("txtLoc", True)(0).Text = "2"
            Totales(frm, 2, 50D, 15D, 0D, 35D)

            ' Imprimir abre la ventana de reportes con los renglones y totales de la localización.
            Dim lineas As String() = Nothing, intRenglones As Integer
            ' Tick is raised by the UI message loop, so it can find, read and close the report
            ' window before PerformClick returns. It polls every 200 ms until the window appears
            ' in OpenForms.
            Dim tmr As New Timer With {.Interval = 200}
            AddHandler tmr.Tick, Sub()
                                     Dim imp = Application.OpenForms.OfType(Of SyteRia.frmAvt_ImpReportes).FirstOrDefault()
                                     If imp Is Nothing Then Return
                                     ' Stopped before reading so that a later tick cannot run the
                                     ' capture a second time while the window is closing.
                                     tmr.Stop()
                                     Dim crv = imp.Controls.OfType(Of CrystalReportViewer).Single()
                                     lineas = crv.Controls.OfType(Of TextBox).Single().Lines
                                     intRenglones = crv.Controls.OfType(Of TabControl).Single().TabPages(0).Controls.OfType(Of DataGridView).Single().Rows.Count
                                     imp.Close()
                                 End Sub
            tmr.Start()
            ' By the time this returns, the Tick handler must have filled lineas and intRenglones,
            ' or the assertions below fail on Nothing.
            CType(frm.Controls.Find("ToolStrip1", True)(0), ToolStrip).Items("ImprimirToolStripButton").PerformClick()
            Assert.Equal("cyrPagos", lineas(0))
            ' Substring(9) skips the nine characters of "Importe: ". The value 50 is the
            ' location-2 amount chosen just before.
            Assert.Contains(lineas, Function(l) l.StartsWith("Importe: ") AndAlso CDec(l.Substring(9)) = 50D)
            Assert.Contains("Loc: Loc: 2", lineas)
            ' Two grid rows, matching the two registers counted for location 2.
            Assert.Equal(2, intRenglones)
            ' La bitácora anota el reporte que se imprimió.
            Assert.Equal(15, SyteRia.modRep)
        End Using
    End Sub

    <Fact>
    Public Sub EntradasYSalidasDeEfectivo_SuTotalVaAlReporte()
        Dim strIns = "INSERT INTO AvtPlu (AvtPlu_Plu, AvtPlu_Hor, AvtPlu_Cta, AvtPlu_Noc, AvtPlu_Imp, AvtPlu_Pro, AvtPlu_Mea, AvtPlu_Meo, AvtPlu_Loc, AvtPlu_Ptr) VALUES "
        ' Inserted here, not in the constructor, so the other tests' counts and totals stay
        ' unchanged. The 500 in and −80 out give the expected 420.
        SqlServerFixture.Ejecutar(cs, strIns & "('97101', '0900', '000011', 'EntEfe', 500, 0, '0001', '0002', '1', 'P0001')", strIns & "('97102', '1800', '000011', 'SalEfe', -80, 0, '0001', '0002', '1', 'P0001')")
        Try
            Using frm = Abrir(22)
                Assert.Equal("2", Texto(frm, "lblReg"))
                ' El parámetro EysEfe del reporte lleva su total, no el de los descuentos 94.
                Assert.Equal(420D, SyteRia.mdecEysEfe)
            End Using
        Finally
            ' Placed in Finally because the catalog is shared, so even a failed assertion leaves
            ' the seed data as the other tests expect it.
            SqlServerFixture.Ejecutar(cs, "DELETE FROM AvtPlu WHERE AvtPlu_Noc = 'EntEfe' OR AvtPlu_Noc = 'SalEfe'")
        End Try
    End Sub

    <Fact>
    Public Sub UnaForma_Efectivo()
        Using frm = Abrir(16)
            Dim dav = CType(CType(frm.Controls.Find("grdPlu", True)(0), DataGrid).DataSource, DataView)
            Assert.Equal(2, dav.Count)
            ' With modRep 16 every listed row is a 91xxx PLU, so the 92101 card payment is left
            ' out.
            Assert.All(dav.Cast(Of DataRowView), Sub(r) Assert.StartsWith("91", CStr(r("aPlu"))))
            Totales(frm, 2, 170D, 10D, -20D, 180D)
        End Using
    End Sub

    <Fact>
    Public Sub LocalizacionSinVentas_ListaVaciaYTotalesEnCero()
        Using frm = Abrir(15)
            ' Location 3 has no rows in the seed data, so every total has to show zero rather than
            ' fail.
            frm.Controls.Find("txtLoc", True)(0).Text = "3"
            Totales(frm, 0, 0D, 0D, 0D, 0D)
        End Using
    End Sub
End Class
