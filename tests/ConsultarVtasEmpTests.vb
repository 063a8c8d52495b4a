Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports CrystalDecisions.Windows.Forms

' Ventas por empresa (modRep 27, desde el menú) sobre una venta instalada con dos localizaciones, en formato Pdv (AvtPrm).
<Collection("SqlServer")>
Public Class ConsultarVtasEmpTests
    ReadOnly fx As SqlServerFixture
    ''' <summary>
    ''' One pair of catalogs for the whole class, reachable from other classes in the assembly; the
    ''' second is built from BDSeg.sql and passed to MenuPrueba.Menu together with the first.
    ''' </summary>
    Friend Shared cs, csSeg As String

    Sub New(f As SqlServerFixture)
        fx = f
        ' Seeds only once, so all tests read the same two-location sale and none may leave changes
        ' behind.
        If cs IsNot Nothing Then Return
        cs = fx.ConnectionString(fx.NewCatalog(ActualizaBDAvtTests.Esquema("BDAvt.sql")))
        csSeg = fx.ConnectionString(fx.NewCatalog(ActualizaBDAvtTests.Esquema("BDSeg.sql")))
        Call New dllActualizaBDAvt.claActBDAvt().AutVerAvt(cs)
        ' Cuentas: P0001 (tipo 1) y P0002 (tipo 2) en la localización 1, P0003 (tipo 1) en la 2. Cada renglón va a
        ' AvtPlu y a AvtPlus, como los graba la instalación de la venta.
        Dim renglones = {"'10101', 'TACOS', 200, 0, '1', 'P0001'", "'20101', 'REFRESCO', 100, 0, '1', 'P0001'",
                         "'91101', 'EFECTIVO', 210, 10, '1', 'P0001'", "'92101', 'VISA', 65, 15, '1', 'P0001'",
                         "'94101', 'CORTESIA', 50, 0, '1', 'P0001'",
                         "'10102', 'TORTA', 150, 0, '1', 'P0002'", "'92101', 'VISA', 150, 0, '1', 'P0002'",
                         "'10101', 'TACOS', 120, 0, '2', 'P0003'", "'20101', 'REFRESCO', 80, 0, '2', 'P0003'",
                         "'91101', 'EFECTIVO', 220, 20, '2', 'P0003'",
                         "'91101', 'EntEfe', 50, 0, '1', 'P0004'", "'91101', 'SalEfe', -30, 0, '2', 'P0005'"}
        ' AvtPrm_UltFec 20261214 is the date the print test expects as 12/14/2026 and the suffix
        ' of the exported PDF name.
        Dim sqls As New List(Of String) From {
            "UPDATE AvtPrm SET AvtPrm_UltFec = '20261214'", "UPDATE AvtLoc SET AvtLoc_VecSup = '01000000'",
            "INSERT INTO AvtLocPos VALUES ('1', 'CENTRO')", "INSERT INTO AvtLocPos VALUES ('2', 'NORTE')",
            "INSERT INTO AvtCta (AvtCta_Cta, AvtCta_Fec, AvtCta_Per, AvtCta_Car, AvtCta_Iva, AvtCta_Cam, AvtCta_Fol, AvtCta_Loc, AvtCta_Ptr, AvtCta_Tip) VALUES ('000011', '20261214', 3, 300, 0, 0, 'F00001', '1', 'P0001', 1)",
            "INSERT INTO AvtCta (AvtCta_Cta, AvtCta_Fec, AvtCta_Per, AvtCta_Car, AvtCta_Iva, AvtCta_Cam, AvtCta_Fol, AvtCta_Loc, AvtCta_Ptr, AvtCta_Tip) VALUES ('000012', '20261214', 2, 150, 0, 0, 'F00002', '1', 'P0002', 2)",
            "INSERT INTO AvtCta (AvtCta_Cta, AvtCta_Fec, AvtCta_Per, AvtCta_Car, AvtCta_Iva, AvtCta_Cam, AvtCta_Fol, AvtCta_Loc, AvtCta_Ptr, AvtCta_Tip) VALUES ('000021', '20261214', 4, 200, 0, 0, 'F00003', '2', 'P0003', 1)"}
        ' Each of the 12 rows goes into both tables with quantity 1 and the sale date appended,
        ' giving 24 inserts.
        For Each t In {"AvtPlu", "AvtPlus"}
            For Each r In renglones
                sqls.Add($"INSERT INTO {t} ({t}_Plu, {t}_Noc, {t}_Imp, {t}_Pro, {t}_Loc, {t}_Ptr, {t}_Can, {t}_Fec) VALUES ({r}, 1, '20261214')")
            Next
        Next
        ' The discount exists only in AvtPlus and only on location 2's account, so lblDsc shows 10
        ' for all locations and 0 for location 1.
        sqls.Add("UPDATE AvtPlus SET AvtPlus_DscPlu = 10 WHERE AvtPlus_Ptr = 'P0003' AND AvtPlus_Plu = '10101'")
        SqlServerFixture.Ejecutar(cs, sqls.ToArray())
    End Sub

    ' Abre Ventas por empresa desde el menú, detrás de la licencia, y aplica acc a la forma.
    Sub Abrir(acc As Action(Of SyteRia.frmAvt_ConsultarVtasEmp))
        MenuPrueba.Abrir(MenuPrueba.Menu(cs, csSeg), "VentasPorEmpresaToolStripMenuItem", acc)
    End Sub

    ' Etiquetas de la forma contra importes esperados (nombre, importe, nombre, importe...).
    Shared Sub Etiquetas(frm As Form, ParamArray pares() As Object)
        ' Walks the pairs two at a time. Prefixing the label name on both sides makes a failing
        ' assert show which label differed. CDec turns a Double such as 436.67 into the Decimal
        ' 436.67 before formatting.
        For k = 0 To pares.Length - 1 Step 2
            Assert.Equal(pares(k) & " " & Format(CDec(pares(k + 1)), "#,##0.00"), pares(k) & " " & Texto(frm, CStr(pares(k))))
        Next
    End Sub

    <Fact>
    Public Sub TodasLasLocalizaciones_VentasPagosPropinasYTotales()
        Abrir(Sub(frm)
                  ' Supercategorías: la cortesía de 50 de P0001 se reparte 200/100 entre sus supercategorías 1 y 2.
                  Dim sup = Vista(frm)
                  Assert.Equal({"1", "2"}, Columna(sup, "aCve"))
                  ' 470 = 200 + 150 + 120 and 180 = 100 + 80, taken from the sale lines of the two
                  ' supercategories.
                  Assert.Equal({470D, 180D}, sup.Cast(Of DataRowView).Select(Function(r) CDec(r("aImp"))))
                  ' The 50 courtesy splits by 200/300 and 100/300 into 33.33 and 16.67, so 470 −
                  ' 33.33 = 436.67 and 180 − 16.67 = 163.33.
                  Assert.Equal({436.67D, 163.33D}, sup.Cast(Of DataRowView).Select(Function(r) Math.Round(CDec(r("aTot")), 2)))
                  Assert.Equal(5, Vista(frm, "grdPag").Count)
                  ' Worked values: lblImp 650 = 470 + 180 and lblTot 600 = 650 − 50. lblProp −45 =
                  ' −(10 + 15 + 20) and lblTotEntSal 20 = 50 − 30. txtTip1 450 = 300 + 200 − 50
                  ' for the type-1 accounts.
                  Etiquetas(frm, "lblImp", 650, "lblAju", 50, "lblTot", 600, "txtCla1", 436.67, "txtCla2", 163.33,
                            "lblCob", 615, "lblProp", -45, "lblCobNet", 570, "lbl91", 355, "lbl92", 215, "lblDep", 570, "lbl94", 50,
                            "lblDoc", 50, "lblCobNeto", 620, "lblEntEfe", 50, "lblSalEfe", -30, "lblTotEntSal", 20,
                            "txtTip1", 450, "txtTip2", 150, "lblTotTipCon", 600, "lblVentaTotal", 600, "lblComprobado", 620, "lblAbierto", 30, "lblDsc", 10)
                  ' 9 matches the people of the three accounts, 3 + 2 + 4, and 3 is the number of
                  ' accounts.
                  Assert.Equal({"9", "3"}, {Texto(frm, "lblCli"), Texto(frm, "lblCta")})
              End Sub)
    End Sub

    <Fact>
    Public Sub UnaLocalizacion_SoloSusVentasYPagos()
        Abrir(Sub(frm)
                  Localizacion(frm, "1")
                  ' Location 1 only: 350 = 200 + 150 and 100 for the refresco, so lblImp is 450.
                  ' Clients 5 = 3 + 2.
                  Assert.Equal({350D, 100D}, Vista(frm).Cast(Of DataRowView).Select(Function(r) CDec(r("aImp"))))
                  ' SalEfe was recorded in location 2, so it must be absent here.
                  Assert.DoesNotContain("SalEfe", Columna(Vista(frm, "grdPag"), "aNoc"))
                  Etiquetas(frm, "lblImp", 450, "lblAju", 50, "lblCob", 425, "lblProp", -25, "lblCobNet", 400, "lbl91", 185,
                            "lbl92", 215, "lblDep", 400, "lblEntEfe", 50, "lblSalEfe", 0, "txtTip1", 250, "txtTip2", 150, "lblAbierto", 0,
                            "lblDsc", 0)
                  Assert.Equal("5", Texto(frm, "lblCli"))
              End Sub)
    End Sub

    <Fact>
    Public Sub LocalizacionSinVentas_TotalesEnCero()
        Abrir(Sub(frm)
                  ' Location 3 has no accounts or lines, so both grids are empty and every label
                  ' shows zero.
                  Localizacion(frm, "3")
                  Assert.Equal({0, 0}, {Vista(frm).Count, Vista(frm, "grdPag").Count})
                  Etiquetas(frm, "lblImp", 0, "lblAju", 0, "lblCob", 0, "lblProp", 0, "lbl91", 0, "lbl92", 0, "lblDep", 0, "lblEntEfe", 0,
                            "txtCla1", 0, "txtTip1", 0, "lblVentaTotal", 0, "lblAbierto", 0)
                  Assert.Equal("0", Texto(frm, "lblCli"))
              End Sub)
    End Sub

    ' Pulsa Imprimir y devuelve el texto de la ventana de reportes y sus tablas (pagos, localizaciones, supercategorías).
    Shared Function Imprimir(frm As Form, ByRef tablas As List(Of DataView)) As String()
        Dim lineas As String() = Nothing, davs As List(Of DataView) = Nothing
        ' The callback copies the viewer's text and the DataView of every tab. tablas is assigned
        ' only afterward, so it carries the captured views.
        MenuPrueba.Esperar(Of SyteRia.frmAvt_ImpReportes)(
            Sub(imp)
                Dim crv = imp.Controls.OfType(Of CrystalReportViewer).Single()
                lineas = crv.Controls.OfType(Of TextBox).Single().Lines
                ' One DataView per tab, in tab order, which the tests read as payments, locations
                ' and supercategories.
                davs = crv.Controls.OfType(Of TabControl).Single().TabPages.Cast(Of TabPage).Select(Function(t) CType(t.Controls.OfType(Of DataGridView).Single().DataSource, DataView)).ToList()
            End Sub, Sub() CType(frm.Controls.Find("ToolStrip1", True)(0), ToolStrip).Items("ImprimirToolStripButton").PerformClick())
        tablas = davs
        Return lineas
    End Function

    <Fact>
    Public Sub Imprimir_RenglonesYTotalesEnLaVentanaDeReportes()
        Abrir(Sub(frm)
                  Dim tablas As List(Of DataView) = Nothing
                  Dim lineas = Imprimir(frm, tablas)
                  Assert.Equal("cyrVtasEmp", lineas(0))
                  ' Finds the single line starting with "name: " and parses what follows, skipping
                  ' the name length plus 2. Single throws if no line or several lines match.
                  Dim valor = Function(n As String) CDec(lineas.Single(Function(l) l.StartsWith(n & ": ")).Substring(n.Length + 2))
                  Assert.Equal({355D, 215D, 50D, 570D, 650D, 50D, 45D, 615D},
                               {"p91", "p92", "p94", "Depositos", "TotVta", "TotAju", "Prop", "Cobrado"}.Select(valor))
                  ' 5 payment lines, 2 locations and 2 supercategories.
                  Assert.Equal({5, 2, 2}, tablas.Select(Function(v) v.Count))
                  ' Cada localización con su parte de la venta, su cortesía, sus clientes y sus cuentas.
                  Dim loc = tablas(1)(0)
                  Assert.Equal("1", CStr(loc("aLoc")).Trim())
                  ' Location 1 holds 450 of the 650 total: 450 / 650 × 100 = 69.23.
                  Assert.Equal(69.23D, Math.Round(CDec(loc("aPorLoc")), 2))
                  ' Location 1 carries the whole 50 courtesy, 3 + 2 = 5 clients, and accounts
                  ' P0001 and P0002.
                  Assert.Equal({50D, 5D, 2D}, {CDec(loc("aAju")), CDec(loc("aCli")), CDec(loc("aCta"))})

                  ' En inglés sale el reporte 87 con la fecha mes/día/año.
                  CType(frm.Controls.Find("chkIng", True)(0), CheckBox).Checked = True
                  lineas = Imprimir(frm, tablas)
                  ' The English report carries the _E suffix and writes the same sale date month
                  ' first.
                  Assert.Equal({"cyrVtasEmp_E", "Fecha: 12/14/2026"}, {lineas(0), lineas.Single(Function(l) l.StartsWith("Fecha: "))})
              End Sub)
    End Sub

    <Fact>
    Public Sub SinOperador_ExportaElReporteAPdf()
        ' A GUID in "N" format keeps each run's folder separate.
        Dim dir = Path.Combine(Path.GetTempPath(), "vtasemp" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        ' The menu is created and disposed only for the state its startup leaves behind.
        MenuPrueba.Menu(cs, csSeg).Dispose()
        ' mMet = 1 is the no-operator mode, in which the form is expected to export the PDF into
        ' mPathPdf. The trailing slash is needed because the file name is appended to it.
        SyteRia.mMet = 1 : SyteRia.mPathPdf = dir & "/" : SyteRia.mEng = 0 : SyteRia.modRep = 27
        Using frm As New SyteRia.frmAvt_ConsultarVtasEmp
            frm.ShowDialog()
        End Using
        ' Reset because mMet is shared module state and the other tests open their forms in mode
        ' 0.
        SyteRia.mMet = 0
        ' Code page 1252 reads the PDF bytes one character per byte, so the text operands can be
        ' matched as strings.
        Dim texto = File.ReadAllText(Path.Combine(dir, "cyrVtasEmp_20261214.pdf"), Text.Encoding.GetEncoding(1252))
        ' The parentheses are escaped because PDF text sits inside them. (\.0+)? accepts 650 with
        ' or without decimals, and the last pattern is supercategory 1's row with quantity 3 and
        ' amount 470.
        For Each s In {"\(cyrVtasEmp\)", "\(p91: 355\.00\)", "\(TotVta: 650(\.0+)?\)", "\(1 \| +\| 3\.0000 \| 470\.0000"}
            Assert.Matches(s, texto)
        Next
        Directory.Delete(dir, True)
    End Sub
End Class
