Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports CrystalDecisions.Windows.Forms

' Análisis de ventas (clasificación contable, horario, tipo, rango, concurso y frmAvt_ConsultarVtas) sobre una
' venta instalada: dos cuentas en la localización 1 y una en la 2; la 3 no tiene ventas.
<Collection("SqlServer")>
Public Class AnalisisVentasTests
    ''' <summary>
    ''' Shared, so the two catalogs and their rows are built only once and then reused by every test
    ''' in the class. xUnit creates a new instance for each test, and the constructor returns early
    ''' once cs is set.
    ''' </summary>
    Shared cs, csSeg As String

    ''' <summary>
    ''' Seeding runs in a fixed order: two new catalogs from the schema scripts, AutVerAvt on the
    ''' sales catalog, then one batch of inserts. The totals the tests expect come from these rows:
    ''' quantities 2+1+2+3 = 8 and amounts 200+50+100+300 = 650. As the assertions show, the 94101
    ''' and 91101 lines are left out of both sums.
    ''' </summary>
    Sub New(fx As SqlServerFixture)
        If cs IsNot Nothing Then Return
        csSeg = fx.ConnectionString(fx.NewCatalog(ActualizaBDAvtTests.Esquema("BDSeg.sql")))
        cs = fx.ConnectionString(fx.NewCatalog(ActualizaBDAvtTests.Esquema("BDAvt.sql")))
        ' Runs on the sales catalog before any row is inserted, so the inserts below land in
        ' whatever schema it leaves.
        Call New dllActualizaBDAvt.claActBDAvt().AutVerAvt(cs)
        ' With this AvtLoc_VecSup value for location 1, the classification test expects plus
        ' 10101, 20101 and 30101 to fall in ALIMENTOS, BEBIDAS and ALCOHOL.
        Dim lst As New List(Of String) From {
            "UPDATE AvtLoc SET AvtLoc_VecSup = '01200000000000000000' WHERE AvtLoc_Cve = '1'",
            "INSERT INTO AvtEmp (AvtEmp_Cve, AvtEmp_Nol, AvtEmp_Noc) VALUES ('0001', 'JUAN PEREZ', 'JUAN')",
            "INSERT INTO AvtEmp (AvtEmp_Cve, AvtEmp_Nol, AvtEmp_Noc) VALUES ('0002', 'ANA LOPEZ', 'ANA')",
            "INSERT INTO AvtCat (AvtCat_Plu, AvtCat_Nol, AvtCat_Noc) VALUES ('10101', 'TACOS DE ASADA', 'TACOS')",
            "INSERT INTO AvtCat (AvtCat_Plu, AvtCat_Nol, AvtCat_Noc) VALUES ('20101', 'REFRESCO', 'REFRESCO')",
            "INSERT INTO AvtCat (AvtCat_Plu, AvtCat_Nol, AvtCat_Noc) VALUES ('30101', 'CERVEZA', 'CERVEZA')"}
        ' Each entry is split on spaces, so a name cannot contain a space. Hour entries hold a
        ' name, a start and an end in hhmm; sale-type entries hold a name, a plu and a commission
        ' percent.
        Dim tip = {"ALIMENTOS", "BEBIDAS", "ALCOHOL", "OTROS", "VARIOS"}
        Dim hro = {"MADRUGADA 0000 0559", "MAÑANA 0600 1159", "COMIDA 1200 1759", "CENA 1800 2159", "NOCHE 2200 2359"}
        Dim tve = {"COMEDOR 10101 5", "LLEVAR 20101 10", "DOMICILIO 30101 0", "EVENTOS 40101 0", "OTROS 50101 0"}
        For i = 0 To 4
            ' Type and schedule rows get keys '10' to '14' and codes 0 to 4, all under location
            ' '1'.
            lst.Add($"INSERT INTO AvtTip VALUES ('1{i}', '1', '{i}', '{tip(i)}')")
            Dim h = hro(i).Split(" "c), t = tve(i).Split(" "c)
            lst.Add($"INSERT INTO AvtHro VALUES ('1{i}', '1', '{i}', '{h(0)}', '{h(1)}', '{h(2)}')")
            ' Sale-type keys run '11' to '15', one ahead of the type and schedule keys, and the
            ' commission is inserted unquoted as a number. COMEDOR gets 5, so the type test
            ' expects (550 - 25) × 5% = 26.25.
            lst.Add($"INSERT INTO AvtTve VALUES ('1{i + 1}', '1', '{i}', '{t(0)}', '{t(1)}', {t(2)})")
        Next
        ' Cuenta, localización, tipo, cargo, mesero que abre, hora; renglones: plu, hora, cantidad, importe, abre, ordena.
        For Each cta In {"000011 1 1 250 0001 1300|10101 1300 2 200 0001 0002|20101 1310 1 50 0001 0002|94101 1320 1 25 0001 0002|91101 1330 1 225 0001 0002",
                         "000013 1 2 100 0002 0900|20101 0900 2 100 0002 0002|91101 0930 1 100 0002 0002",
                         "000012 2 1 300 0002 2000|30101 2000 3 300 0002 0001|91101 2030 1 300 0002 0001"}
            ' Each account string is header|line|line…, and the header holds account, location,
            ' type, charge, opening waiter and hour. The P-key drops the first two digits (000011
            ' gives P0011) and the folio drops one (F00011).
            Dim r = cta.Split("|"c), c = r(0).Split(" "c), ptr = "P" & c(0).Substring(2)
            ' Type and charge go in as unquoted numbers, and AvtCta_Not and AvtCta_Per are the
            ' same constants for every account. The P-key fills both AvtCta_Reg and AvtCta_Ptr.
            lst.Add($"INSERT INTO AvtCta (AvtCta_Cta, AvtCta_Loc, AvtCta_Tip, AvtCta_Car, AvtCta_Mea, AvtCta_Hor, AvtCta_Fol, AvtCta_Reg, AvtCta_Ptr, AvtCta_Not, AvtCta_Per) VALUES ('{c(0)}', '{c(1)}', {c(2)}, {c(3)}, '{c(4)}', '{c(5)}', 'F{c(0).Substring(1)}', '{ptr}', '{ptr}', 1, 2)")
            For Each p In r.Skip(1)
                Dim v = p.Split(" "c)
                For Each tabla In {"AvtPlu", "AvtPlus"}
                    ' Every line is written identically to AvtPlu and AvtPlus. Its names are built
                    ' from the plu (N10101, C10101) and Vod is a single space.
                    lst.Add($"INSERT INTO {tabla} ({tabla}_Plu, {tabla}_Hor, {tabla}_Cta, {tabla}_Can, {tabla}_Imp, {tabla}_Mea, {tabla}_Meo, {tabla}_Loc, {tabla}_Ptr, {tabla}_Reg, {tabla}_Nol, {tabla}_Noc, {tabla}_Vod) VALUES ('{v(0)}', '{v(1)}', '{c(0)}', {v(2)}, {v(3)}, '{v(4)}', '{v(5)}', '{c(1)}', '{ptr}', '{ptr}', 'N{v(0)}', 'C{v(0)}', ' ')")
                Next
            Next
        Next
        ' All statements run in one call, after the whole list is built.
        SqlServerFixture.Ejecutar(cs, lst.ToArray())
    End Sub

    ' Da clic a la opción del menú principal (detrás de la licencia) y aplica la acción a la forma que abre.
    Shared Sub Abrir(Of T As Form)(strOpcion As String, accion As Action(Of T))
        ' Uses both shared catalogs, so it works only after the constructor has set cs and csSeg.
        MenuPrueba.Abrir(MenuPrueba.Menu(cs, csSeg), strOpcion, accion)
    End Sub

    Shared Function Texto(frm As Form, nombre As String) As String
        ' Searches the whole control tree and takes the first match. A missing name throws
        ' IndexOutOfRangeException rather than returning empty text.
        Return frm.Controls.Find(nombre, True)(0).Text
    End Function

    Shared Function Boton(frm As Form, nombre As String) As ToolStripItem
        ' Looks the item up by name inside the strip called ToolStrip1. An unknown name yields
        ' Nothing, so the caller fails when it uses the result.
        Return CType(frm.Controls.Find("ToolStrip1", True)(0), ToolStrip).Items(nombre)
    End Function

    Shared Function Vista(frm As Form) As DataView
        ' The list grid must be named grdPlu and bound to a DataView; any other source makes the
        ' cast throw. Count reflects the view's current filter, and the tests use it as the
        ' visible row count.
        Return CType(CType(frm.Controls.Find("grdPlu", True)(0), DataGrid).DataSource, DataView)
    End Function

    ' Los renglones que muestra la lista, con las columnas pedidas separadas por espacios.
    Shared Function Renglones(frm As Form, columnas As String) As String()
        ' Works in view order, so callers that don't control the order sort both sides. Decimals
        ' get up to two places in invariant culture, so 200.00 becomes "200" and 26.25 stays
        ' "26.25". Every other value is turned into text and trimmed.
        Return Vista(frm).Cast(Of DataRowView).Select(Function(r) String.Join(" ", columnas.Split(" "c).Select(
            Function(c) If(TypeOf r(c) Is Decimal, CDec(r(c)).ToString("0.##", Globalization.CultureInfo.InvariantCulture), CStr(r(c)).Trim())))).ToArray()
    End Function

    ' Etiquetas de totales: registros, cantidad, venta, cortesías, porcentaje y venta sin cortesías.
    Shared Sub Totales(frm As Form, intReg As Integer, decCan As Decimal, decImp As Decimal, Optional decAju As Decimal = 0, Optional decPor As Decimal = 0)
        ' The record count is plain, the quantity has no decimals but has thousands separators,
        ' and the amount has two decimals, all under the current culture's Format.
        Assert.Equal({intReg.ToString, Format(decCan, "#,##0"), Format(decImp, "#,##0.00")}, {Texto(frm, "lblReg"), Texto(frm, "lblCan"), Texto(frm, "lblImp")})
        ' Forms without a courtesy label get only these first three checks.
        If frm.Controls.Find("lblAju", True).Length = 0 Then Return
        ' The expected net is derived, not passed in: with 650 sold and 25 in courtesies, lblTot
        ' must read 625.00, and 25/650 = 3.85% shows as 3.8. When the optional arguments are
        ' omitted, the labels must read 0.00, 0.0 and the full amount.
        Assert.Equal({Format(decAju, "#,##0.00"), Format(decPor, "##0.0"), Format(decImp - decAju, "#,##0.00")}, {Texto(frm, "lblAju"), Texto(frm, "lblPor"), Texto(frm, "lblTot")})
    End Sub

    ' Oprime cada botón de impresión o gráfica: la ventana de reportes muestra el reporte esperado con los
    ' renglones de la lista. Devuelve las líneas de texto de todos.
    Shared Function Reportes(frm As Form, ParamArray clases() As String) As String()
        ' Each report class is paired with the button at the same index, in this fixed order, so
        ' at most three classes can be passed.
        Dim botones = {"ImprimirToolStripButton", "BarrasToolStripButton", "PastelToolStripButton"}, lineas As New List(Of String)
        For i = 0 To clases.Length - 1
            ' strLin is reset to Nothing on each pass because a VB local declared inside a loop
            ' keeps its value across iterations. Without the reset, a report window that never
            ' appeared would leave the previous report's lines in place.
            Dim intRen As Integer, strLin As String() = Nothing
            ' The second delegate clicks the button that opens the report window, and the first
            ' inspects that window. Single throws unless the viewer holds exactly one text box,
            ' one tab control and one grid.
            MenuPrueba.Esperar(Of SyteRia.frmAvt_ImpReportes)(
                Sub(imp)
                    Dim crv = imp.Controls.OfType(Of CrystalReportViewer).Single()
                    strLin = crv.Controls.OfType(Of TextBox).Single().Lines
                    intRen = crv.Controls.OfType(Of TabControl).Single().TabPages(0).Controls.OfType(Of DataGridView).Single().Rows.Count
                End Sub, Sub() Boton(frm, botones(i)).PerformClick())
            ' The viewer's first text line carries the report class name, and the data tab must
            ' hold as many rows as the list currently shows.
            Assert.Equal(clases(i), strLin(0))
            Assert.Equal(Vista(frm).Count, intRen)
            ' Lines from all reports are pooled so a test can look for a caption in any of them.
            lineas.AddRange(strLin)
        Next
        Return lineas.ToArray()
    End Function

    <Fact>
    Public Sub Clasificacion_RepartoDeCortesiasPorLocalizacionEImpresion()
        ' The courtesy is split in proportion to amount: 25 × 200/250 = 20 for the tacos and 25 ×
        ' 50/250 = 5 for the soda.
        Abrir(Of SyteRia.frmAvt_ConsultarVtaClasif)("VentasPorClasificaciónContableToolStripMenuItem",
            Sub(frm)
                ' Cada supercategoría cae en la clasificación que AvtLoc_VecSup le da; la cortesía de 25 de la cuenta
                ' 000011 se reparte entre sus renglones de 200 y 50.
                Assert.Equal({"ALIMENTOS 2 200 20 180", "BEBIDAS 3 150 5 145", "ALCOHOL 3 300 0 300", "OTROS 0 0 0 0", "VARIOS 0 0 0 0"}, Renglones(frm, "aDes aCan aImp aAju aTot"))
                ' Five records, because the list keeps every classification even when nothing was
                ' sold in it.
                Totales(frm, 5, 8, 650, 25, 3.8D)
                ' Typing a location refilters at once, with no calculate step, so the very next
                ' read sees only location 2.
                frm.Controls.Find("txtLoc", True)(0).Text = "2"
                ' Location 2 sold only 300 of alcohol, so that row holds 100 percent and every
                ' other row 0.
                Assert.Equal({"0 0", "0 0", "300 100", "0 0", "0 0"}, Renglones(frm, "aImp aPor"))
                Totales(frm, 5, 3, 300)
                ' The reports are printed while location 2 is still selected, and one of their
                ' lines carries that filter.
                Assert.Contains("Loc: Loc: 2", Reportes(frm, "cyrVtasPlu", "cyrGrafSub1", "cyrGrafSub2"))
            End Sub)
    End Sub

    <Fact>
    Public Sub Horario_VentasYCortesiasPorFranja()
        Abrir(Of SyteRia.frmAvt_ConsultarVtasHorario)("VentasPorHorarioToolStripMenuItem",
            Sub(frm)
                ' Rows follow each plu line's hhmm: 0900 falls in MAÑANA, 1300 and 1310 in COMIDA
                ' with the 25 courtesy, and 2000 in CENA.
                Assert.Equal({"MADRUGADA 0 0 0 0", "MAÑANA 2 100 0 100", "COMIDA 3 250 25 225", "CENA 3 300 0 300", "NOCHE 0 0 0 0"}, Renglones(frm, "aDes aCan aImp aAju aTot"))
                Totales(frm, 5, 8, 650, 25, 3.8D)
                frm.Controls.Find("txtLoc", True)(0).Text = "2"
                Assert.Equal({"0", "0", "0", "300", "0"}, Renglones(frm, "aImp"))
                Totales(frm, 5, 3, 300)
                Dim lineas = Reportes(frm, "cyrVtasHorario", "cyrGrafHorario1", "cyrGrafHorario2")
                ' The net-sales caption is parsed as a decimal after its 8-character prefix; 300
                ' is the location-2 sale.
                Assert.Contains(lineas, Function(l) l.StartsWith("VtaNet: ") AndAlso CDec(l.Substring(8)) = 300D)
            End Sub)
    End Sub

    <Fact>
    Public Sub Tipo_CuentasCortesiasYComisionPorTipoDeVenta()
        ' La cuenta de folio 000000 no se cuenta.
        SqlServerFixture.Ejecutar(cs, "INSERT INTO AvtCta (AvtCta_Cta, AvtCta_Loc, AvtCta_Tip, AvtCta_Car, AvtCta_Fol, AvtCta_Ptr) VALUES ('000014', '1', 1, 0, '000000', 'P0014')")
        ' The extra account is removed in Finally because the catalog is shared by every test in
        ' the class, which would otherwise see it.
        Try
            Abrir(Of SyteRia.frmAvt_ConsultarVtasTipo)("VentasPorTipoToolStripMenuItem",
                Sub(frm)
                    ' Tipo 1: cuentas 000011 (250, cortesía 25) y 000012 (300); tipo 2: 000013. Comisión 5% y 10%.
                    Assert.Equal({"COMEDOR 2 6 550 25 525 26.25", "LLEVAR 1 2 100 0 100 10", "DOMICILIO 0 0 0 0 0 0", "EVENTOS 0 0 0 0 0 0", "OTROS 0 0 0 0 0 0"},
                                 Renglones(frm, "aDes aCta aCan aImp aAju aTot aImpCms"))
                    Totales(frm, 5, 8, 650, 25, 3.8D)
                    ' Three accounts: 000011, 000012 and 000013. The added 000014 is left out.
                    Assert.Equal("3", Texto(frm, "lblCtas"))
                    frm.Controls.Find("txtLoc", True)(0).Text = "2"
                    ' Only the first two rows are compared. In location 2 only 000012 remains, and
                    ' its 300 at 5% gives 15.
                    Assert.Equal({"COMEDOR 1 3 300 15", "LLEVAR 0 0 0 0"}, Renglones(frm, "aDes aCta aCan aImp aImpCms").Take(2))
                    Totales(frm, 5, 3, 300)
                    Assert.Equal("1", Texto(frm, "lblCtas"))
                    Reportes(frm, "cyrVtasPlu1", "cyrGrafPlu1", "cyrGrafPlu2")
                End Sub)
        Finally
            SqlServerFixture.Ejecutar(cs, "DELETE FROM AvtCta WHERE AvtCta_Fol = '000000'")
        End Try
    End Sub

    <Fact>
    Public Sub Rango_HorasYCuentas()
        Abrir(Of SyteRia.frmAvt_ConsultarVtasRangoHrs)("PorRangoDeHorasCuentasToolStripMenuItem",
            Sub(frm)
                Assert.Equal({"10101 2 200", "20101 3 150", "30101 3 300"}, Renglones(frm, "aPlu aCan aImp"))
                ' One row per plu sold across both locations.
                Totales(frm, 3, 8, 650)
                ' Cambiar una hora apaga la impresión hasta recalcular.
                frm.Controls.Find("txtHorI", True)(0).Text = "1200"
                Assert.False(Boton(frm, "ImprimirToolStripButton").Enabled)
                ' Recalculating with a start of 1200 drops the 0900 soda line of 000013 (2 for
                ' 100), leaving 6 items for 550.
                Boton(frm, "CalcularToolStripButton1").PerformClick()
                Assert.Equal({"10101 2 200", "20101 1 50", "30101 3 300"}, Renglones(frm, "aPlu aCan aImp"))
                Totales(frm, 3, 6, 550)
                ' Location, like plu, filters the recalculated list without another click.
                frm.Controls.Find("txtLoc", True)(0).Text = "1"
                Assert.Equal({"10101 2 200", "20101 1 50"}, Renglones(frm, "aPlu aCan aImp"))
                frm.Controls.Find("txtPlu", True)(0).Text = "2"
                Assert.Equal({"20101 1 50"}, Renglones(frm, "aPlu aCan aImp"))
                ' The record count follows the plu filter, while quantity and amount still match
                ' both location-1 rows: 2+1 = 3 and 200+50 = 250.
                Totales(frm, 1, 3, 250)
                ' The printed range shows the end hour still at 2359.
                Assert.Contains("Rango: Horas: 1200 - 2359", Reportes(frm, "cyrVtasPlu2", "cyrGrafRango1", "cyrGrafRango2"))
                ' Rango de cuentas: 000012 y 000013.
                MenuPrueba.Esperar(Of SyteRia.frmAvt_ConsultarVtasRangoCtas)(
                    Sub(ctas)
                        ' The account-range form reuses the hour box names for the first and last
                        ' account. Both ends are included, so only 000011 drops out.
                        ctas.Controls.Find("txtHorI", True)(0).Text = "000012"
                        ctas.Controls.Find("txtHorF", True)(0).Text = "000013"
                        Boton(ctas, "CalcularToolStripButton1").PerformClick()
                        Assert.Equal({"20101 2 100", "30101 3 300"}, Renglones(ctas, "aPlu aCan aImp"))
                    End Sub, Sub() Boton(frm, "RangoToolStripButton1").PerformClick())
            End Sub)
    End Sub

    <Fact>
    Public Sub Concurso_PorEmpleadoQueAbreYQueOrdena()
        Abrir(Of SyteRia.frmAvt_ConsultarConcursoDeVentas)("PorEmpleadoQueAbreToolStripMenuItem",
            Sub(frm)
                ' Ranked by amount per opening waiter: 0002 opened 000013 and 000012 (2+3 items,
                ' 100+300), and 0001 opened 000011 (2+1, 200+50).
                Assert.Equal({"1 0002 ANA LOPEZ 5 400", "2 0001 JUAN PEREZ 3 250"}, Renglones(frm, "aPos aCve aNol aCan aImp"))
                Totales(frm, 2, 8, 650)
                ' El plu se escoge en la consulta de plus, buscándolo por nombre.
                Dim intEnc As Integer
                ' The second delegate opens the plu lookup through the first item of txtPlu's
                ' context menu. The first delegate searches by name and inserts the found plu
                ' back.
                MenuPrueba.Esperar(Of SyteRia.frmAvt_ConsultarPlus)(
                    Sub(plus)
                        ' Un nombre que no está en el catálogo deja los totales en cero.
                        plus.Controls.Find("txtNombre", True)(0).Text = "ZZZ"
                        Assert.Equal({"0", "0"}, {Texto(plus, "lblTot"), Texto(plus, "lblPlu")})
                        plus.Controls.Find("txtNombre", True)(0).Text = "REFRES"
                        intEnc = CType(CType(plus.Controls.Find("grdIns", True)(0), DataGrid).DataSource, DataView).Count
                        Boton(plus, "InsertarToolStripButton1").PerformClick()
                    End Sub, Sub() frm.Controls.Find("txtPlu", True)(0).ContextMenu.MenuItems(0).PerformClick())
                ' The count was captured inside the lookup, while it was open: one match for
                ' REFRES.
                Assert.Equal(1, intEnc)
                Assert.Equal("20101", Texto(frm, "txtPlu"))
                ' Changing the plu disables printing until Calcular is pressed.
                Assert.False(Boton(frm, "ImprimirToolStripButton").Enabled)
                Boton(frm, "CalcularToolStripButton").PerformClick()
                ' Only soda lines count now: 0002 opened 000013 with 2 for 100, and 0001 opened
                ' 000011 with 1 for 50.
                Assert.Equal({"1 0002 2 100", "2 0001 1 50"}, Renglones(frm, "aPos aCve aCan aImp"))
                Totales(frm, 2, 3, 150)
                Dim lineas = Reportes(frm, "cyrConcVta", "cyrGrafMea1", "cyrGrafMea2")
                Assert.Contains("NomPlu: REFRESCO", lineas)
                Assert.Contains("Empleado: EMPLEADO QUE ABRE", lineas)
            End Sub)
        Abrir(Of SyteRia.frmAvt_ConsultarConcursoDeVentas)("PorEmpleadoQueOrdenaToolStripMenuItem",
            Sub(frm)
                ' By ordering waiter: 0002 ordered the lines of 000011 and 000013 (3+2, 250+100),
                ' and 0001 ordered those of 000012.
                Assert.Equal({"1 0002 5 350", "2 0001 3 300"}, Renglones(frm, "aPos aCve aCan aImp"))
                frm.Controls.Find("txtLoc", True)(0).Text = "2"
                Assert.Equal({"2 0001 3 300"}, Renglones(frm, "aPos aCve aCan aImp"))
                Reportes(frm, "cyrConcVta", "cyrGrafMeo1", "cyrGrafMeo2")
            End Sub)
    End Sub

    <Fact>
    Public Sub Ventas_PorGrupoLocalizacionEImpresion()
        ' modRep: renglones de la localización 2 y reporte; los demás renglones son de la 1.
        Dim casos As New Dictionary(Of Integer, String()) From {
            {1, {"cyrVtasPlu", "3 3 300 0 300", "1 2 200 20 180", "2 3 150 5 145"}},
            {2, {"cyrVtasPlu", "30 3 300 0 300", "10 2 200 20 180", "20 3 150 5 145"}},
            {3, {"cyrVtasPlu", "301 3 300 0 300", "101 2 200 20 180", "201 3 150 5 145"}},
            {4, {"cyrVtasPlu", "30101 3 300 0 300", "10101 2 200 20 180", "20101 3 150 5 145"}},
            {5, {"cyrVtasMesAbr", "0002 ANA LOPEZ 3 300 0 300", "0001 JUAN PEREZ 3 250 25 225", "0002 ANA LOPEZ 2 100 0 100"}},
            {6, {"cyrVtasMesOrd", "0001 JUAN PEREZ 3 300 0 300", "0002 ANA LOPEZ 5 350 25 325"}},
            {7, {"cyrVtasHor", "20 3 300 0 300", "09 2 100 0 100", "13 3 250 25 225"}}}
        ' Index 0 is empty so that each case key, which is also the modRep value the form must
        ' set, indexes its own menu item.
        Dim opciones = {"", "VentasPorSupercategoríaToolStripMenuItem", "VentasPorCategoríaToolStripMenuItem", "VentasPorSUbcategoríaToolStripMenuItem",
                        "VentasPorPluToolStripMenuItem1", "VentasPorEmpleadoQueAbreToolStripMenuItem", "VentasPorEmpleadoQueOrdenaToolStripMenuItem", "VentasPorHoraToolStripMenuItem"}
        For Each c In casos
            Abrir(Of SyteRia.frmAvt_ConsultarVtas)(opciones(c.Key),
                Sub(frm)
                    ' The two waiter reports add a name column.
                    Dim strCol = If(c.Key = 5 OrElse c.Key = 6, "aCve aNom aCan aImp aAju aTot", "aCve aCan aImp aAju aTot")
                    ' Both sides are sorted because, with all locations shown, the test does not
                    ' fix the row order.
                    Assert.Equal(c.Value.Skip(1).OrderBy(Function(x) x), Renglones(frm, strCol).OrderBy(Function(x) x))
                    Totales(frm, Vista(frm).Count, 8, 650, 25, 3.8D)
                    frm.Controls.Find("txtLoc", True)(0).Text = "1"
                    ' For location 1 the order is compared as given, with the location-2 row
                    ' dropped.
                    Assert.Equal(c.Value.Skip(2), Renglones(frm, strCol))
                    ' Location 1 holds 2+3 items for 200+150 = 350, and the same 25 courtesy now
                    ' gives 25/350 = 7.14%, shown as 7.1.
                    Totales(frm, Vista(frm).Count, 5, 350, 25, 7.1D)
                    frm.Controls.Find("txtLoc", True)(0).Text = "2"
                    ' Only two classes are passed, so only the print and bar buttons are pressed.
                    ' Location 2 is selected first, so the report grid must match its single row.
                    Reportes(frm, c.Value(0), "cyrGrafSup1")
                    ' Read after the menu click, the shared modRep value must equal the case key.
                    Assert.Equal(c.Key, SyteRia.modRep)
                    ' Only the supercategory case checks an empty location.
                    If c.Key <> 1 Then Return
                    ' Una localización sin ventas deja la lista vacía y los totales en cero.
                    frm.Controls.Find("txtLoc", True)(0).Text = "3"
                    Assert.Empty(Renglones(frm, strCol))
                    Totales(frm, 0, 0, 0)
                End Sub)
        Next
    End Sub
End Class
