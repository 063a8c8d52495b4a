Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports CrystalDecisions.Windows.Forms

' Análisis de ventas (clasificación contable, horario, tipo, rango, concurso y frmAvt_ConsultarVtas) sobre una
' venta instalada: dos cuentas en la localización 1 y una en la 2; la 3 no tiene ventas.
<Collection("SqlServer")>
Public Class AnalisisVentasTests
    Shared cs As String

    Sub New(fx As SqlServerFixture)
        If cs IsNot Nothing Then Return
        cs = fx.ConnectionString(fx.NewCatalog(ActualizaBDAvtTests.Esquema("BDAvt.sql")))
        Call New dllActualizaBDAvt.claActBDAvt().AutVerAvt(cs)
        Dim lst As New List(Of String) From {
            "UPDATE AvtLoc SET AvtLoc_VecSup = '01200000000000000000' WHERE AvtLoc_Cve = '1'",
            "INSERT INTO AvtEmp (AvtEmp_Cve, AvtEmp_Nol, AvtEmp_Noc) VALUES ('0001', 'JUAN PEREZ', 'JUAN')",
            "INSERT INTO AvtEmp (AvtEmp_Cve, AvtEmp_Nol, AvtEmp_Noc) VALUES ('0002', 'ANA LOPEZ', 'ANA')",
            "INSERT INTO AvtCat (AvtCat_Plu, AvtCat_Nol, AvtCat_Noc) VALUES ('10101', 'TACOS DE ASADA', 'TACOS')",
            "INSERT INTO AvtCat (AvtCat_Plu, AvtCat_Nol, AvtCat_Noc) VALUES ('20101', 'REFRESCO', 'REFRESCO')",
            "INSERT INTO AvtCat (AvtCat_Plu, AvtCat_Nol, AvtCat_Noc) VALUES ('30101', 'CERVEZA', 'CERVEZA')"}
        Dim tip = {"ALIMENTOS", "BEBIDAS", "ALCOHOL", "OTROS", "VARIOS"}
        Dim hro = {"MADRUGADA 0000 0559", "MAÑANA 0600 1159", "COMIDA 1200 1759", "CENA 1800 2159", "NOCHE 2200 2359"}
        Dim tve = {"COMEDOR 10101 5", "LLEVAR 20101 10", "DOMICILIO 30101 0", "EVENTOS 40101 0", "OTROS 50101 0"}
        For i = 0 To 4
            lst.Add($"INSERT INTO AvtTip VALUES ('1{i}', '1', '{i}', '{tip(i)}')")
            Dim h = hro(i).Split(" "c), t = tve(i).Split(" "c)
            lst.Add($"INSERT INTO AvtHro VALUES ('1{i}', '1', '{i}', '{h(0)}', '{h(1)}', '{h(2)}')")
            lst.Add($"INSERT INTO AvtTve VALUES ('1{i + 1}', '1', '{i}', '{t(0)}', '{t(1)}', {t(2)})")
        Next
        ' Cuenta, localización, tipo, cargo, mesero que abre, hora; renglones: plu, hora, cantidad, importe, abre, ordena.
        For Each cta In {"000011 1 1 250 0001 1300|10101 1300 2 200 0001 0002|20101 1310 1 50 0001 0002|94101 1320 1 25 0001 0002|91101 1330 1 225 0001 0002",
                         "000013 1 2 100 0002 0900|20101 0900 2 100 0002 0002|91101 0930 1 100 0002 0002",
                         "000012 2 1 300 0002 2000|30101 2000 3 300 0002 0001|91101 2030 1 300 0002 0001"}
            Dim r = cta.Split("|"c), c = r(0).Split(" "c), ptr = "P" & c(0).Substring(2)
            lst.Add($"INSERT INTO AvtCta (AvtCta_Cta, AvtCta_Loc, AvtCta_Tip, AvtCta_Car, AvtCta_Mea, AvtCta_Hor, AvtCta_Fol, AvtCta_Reg, AvtCta_Ptr, AvtCta_Not, AvtCta_Per) VALUES ('{c(0)}', '{c(1)}', {c(2)}, {c(3)}, '{c(4)}', '{c(5)}', 'F{c(0).Substring(1)}', '{ptr}', '{ptr}', 1, 2)")
            For Each p In r.Skip(1)
                Dim v = p.Split(" "c)
                For Each tabla In {"AvtPlu", "AvtPlus"}
                    lst.Add($"INSERT INTO {tabla} ({tabla}_Plu, {tabla}_Hor, {tabla}_Cta, {tabla}_Can, {tabla}_Imp, {tabla}_Mea, {tabla}_Meo, {tabla}_Loc, {tabla}_Ptr, {tabla}_Reg, {tabla}_Nol, {tabla}_Noc, {tabla}_Vod) VALUES ('{v(0)}', '{v(1)}', '{c(0)}', {v(2)}, {v(3)}, '{v(4)}', '{v(5)}', '{c(1)}', '{ptr}', '{ptr}', 'N{v(0)}', 'C{v(0)}', ' ')")
                Next
            Next
        Next
        Using cnn As New SqlConnection(cs)
            cnn.Open()
            For Each strSql In lst
                Call New SqlCommand(strSql, cnn).ExecuteNonQuery()
            Next
        End Using
    End Sub

    ' Deja Module1 como lo deja el menú al abrir una consulta, con los parámetros de AvtPrm.
    Shared Sub Modulo(intRep As Integer, Optional intConc As Integer = 0)
        SyteRia.modstrcnnBDAvt = cs : SyteRia.modstrCnnBDSEG = cs
        SyteRia.mMet = 0 : SyteRia.modRep = intRep : SyteRia.modConc = intConc
        Using c As New SqlConnection(cs)
            c.Open()
            Using r = New SqlCommand("SELECT * FROM AvtPrm", c).ExecuteReader()
                r.Read()
                SyteRia.modVecAvt = r.GetString(7) : SyteRia.modNumLoc = r.GetString(8).Trim : SyteRia.modNomLoc = r.GetString(9)
            End Using
        End Using
        SyteRia.modDatVenta = New Date(2026, 12, 14)
        SyteRia.modEmp0 = "EMPRESA" : SyteRia.modDom0 = "" : SyteRia.modCol0 = "" : SyteRia.modCiu0 = "" : SyteRia.modRfc0 = ""
    End Sub

    ' Muestra la forma; todo cuadro de mensaje que aparezca se cierra y hace fallar la prueba.
    Shared Sub Abrir(Of T As {Form, New})(intRep As Integer, accion As Action(Of T), Optional intConc As Integer = 0)
        Modulo(intRep, intConc)
        Dim mensajes As New List(Of String)
        Dim tmr As New Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub()
                                 For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType.Name.Contains("MessageBox")).ToList()
                                     mensajes.Add(String.Join(" ", f.Controls.Cast(Of Control).Select(Function(x) x.Text)))
                                     f.Close()
                                 Next
                             End Sub
        tmr.Start()
        Try
            Using frm As New T
                frm.Show()
                Application.DoEvents()
                accion(frm)
            End Using
        Finally
            tmr.Stop()
        End Try
        Assert.Empty(mensajes)
    End Sub

    Shared Function Texto(frm As Form, nombre As String) As String
        Return frm.Controls.Find(nombre, True)(0).Text
    End Function

    Shared Function Vista(frm As Form) As DataView
        Return CType(CType(frm.Controls.Find("grdPlu", True)(0), DataGrid).DataSource, DataView)
    End Function

    Shared Function Renglones(frm As Form, ParamArray cols() As String) As String()
        Return Vista(frm).Cast(Of DataRowView).Select(Function(r) String.Join(" ", cols.Select(Function(c) If(TypeOf r(c) Is Decimal, CDec(r(c)).ToString("0.##"), CStr(r(c)).Trim())))).ToArray()
    End Function

    Shared Sub Etiquetas(frm As Form, ParamArray pares() As String)
        For Each p In pares
            Dim kv = p.Split("="c)
            Assert.Equal(kv(0) & "=" & kv(1), kv(0) & "=" & Texto(frm, kv(0)))
        Next
    End Sub

    ' Oprime el botón de la barra y devuelve el texto de la ventana de reportes y su número de renglones.
    Shared Function Imprimir(frm As Form, boton As String) As (Lineas As String(), Renglones As Integer)
        Dim lineas As String() = Nothing, intRen As Integer
        Dim tmr As New Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub()
                                 Dim imp = Application.OpenForms.OfType(Of SyteRia.frmAvt_ImpReportes).FirstOrDefault()
                                 If imp Is Nothing Then Return
                                 tmr.Stop()
                                 Dim crv = imp.Controls.OfType(Of CrystalReportViewer).Single()
                                 lineas = crv.Controls.OfType(Of TextBox).Single().Lines
                                 intRen = crv.Controls.OfType(Of TabControl).Single().TabPages(0).Controls.OfType(Of DataGridView).Single().Rows.Count
                                 imp.Close()
                             End Sub
        tmr.Start()
        CType(frm.Controls.Find("ToolStrip1", True)(0), ToolStrip).Items(boton).PerformClick()
        tmr.Stop()
        Return (lineas, intRen)
    End Function

    <Fact>
    Public Sub Clasificacion()
        Abrir(Of SyteRia.frmAvt_ConsultarVtaClasif)(28,
            Sub(frm)
                Console.WriteLine(String.Join(vbLf, Renglones(frm, "aCve", "aDes", "aCan", "aImp", "aAju", "aTot", "aPor", "aPaj")))
                Console.WriteLine(String.Join(" ", {"lblReg", "lblCan", "lblImp", "lblAju", "lblPor", "lblTot"}.Select(Function(n) Texto(frm, n))))
                frm.Controls.Find("txtLoc", True)(0).Text = "2"
                Console.WriteLine(String.Join(vbLf, Renglones(frm, "aCve", "aDes", "aCan", "aImp", "aAju", "aTot", "aPor", "aPaj")))
                Console.WriteLine(String.Join(" ", {"lblReg", "lblCan", "lblImp", "lblAju", "lblPor", "lblTot"}.Select(Function(n) Texto(frm, n))))
                Dim p = Imprimir(frm, "ImprimirToolStripButton")
                Console.WriteLine(String.Join(vbLf, p.Lineas) & " rows " & p.Renglones)
                p = Imprimir(frm, "BarrasToolStripButton")
                Console.WriteLine(String.Join(vbLf, p.Lineas) & " rows " & p.Renglones)
            End Sub)
    End Sub
    Shared Sub Dump(frm As Form, ParamArray cols() As String)
        Console.WriteLine(frm.Text)
        Console.WriteLine(String.Join(vbLf, Renglones(frm, cols)))
        Console.WriteLine(String.Join(" ", {"lblReg", "lblCan", "lblCtas", "lblImp", "lblAju", "lblPor", "lblTot"}.Where(Function(n) frm.Controls.Find(n, True).Length > 0).Select(Function(n) n & "=" & Texto(frm, n))))
    End Sub
    Shared Sub DumpImp(frm As Form, b As String)
        Dim p = Imprimir(frm, b)
        Console.WriteLine(If(p.Lineas Is Nothing, "NO REPORT", String.Join(" | ", p.Lineas)) & " rows " & p.Renglones)
    End Sub

    <Fact>
    Public Sub Horario()
        Abrir(Of SyteRia.frmAvt_ConsultarVtasHorario)(30,
            Sub(frm)
                Dump(frm, "aCve", "aDes", "aHr1", "aHr2", "aCan", "aImp", "aAju", "aTot", "aPor", "aPaj")
                frm.Controls.Find("txtLoc", True)(0).Text = "2"
                Dump(frm, "aCve", "aDes", "aHr1", "aHr2", "aCan", "aImp", "aAju", "aTot", "aPor", "aPaj")
                DumpImp(frm, "ImprimirToolStripButton")
                DumpImp(frm, "BarrasToolStripButton")
                DumpImp(frm, "PastelToolStripButton")
            End Sub)
    End Sub

    <Fact>
    Public Sub Tipo()
        Abrir(Of SyteRia.frmAvt_ConsultarVtasTipo)(29,
            Sub(frm)
                Dump(frm, "aCve", "aDes", "aPlu", "aCta", "aCan", "aImp", "aAju", "aTot", "aPor", "aPaj", "aCms", "aImpCms")
                frm.Controls.Find("txtLoc", True)(0).Text = "2"
                Dump(frm, "aCve", "aDes", "aPlu", "aCta", "aCan", "aImp", "aAju", "aTot", "aPor", "aPaj", "aCms", "aImpCms")
                DumpImp(frm, "ImprimirToolStripButton")
                DumpImp(frm, "BarrasToolStripButton")
                DumpImp(frm, "PastelToolStripButton")
            End Sub)
    End Sub

    <Fact>
    Public Sub Rango()
        Abrir(Of SyteRia.frmAvt_ConsultarVtasRangoHrs)(51,
            Sub(frm)
                Dump(frm, "aPlu", "aNol", "aCan", "aImp", "aPor")
                frm.Controls.Find("txtHorI", True)(0).Text = "1200"
                frm.Controls.Find("txtHorF", True)(0).Text = "2359"
                CType(frm.Controls.Find("ToolStrip1", True)(0), ToolStrip).Items("CalcularToolStripButton1").PerformClick()
                Dump(frm, "aPlu", "aNol", "aCan", "aImp", "aPor")
                frm.Controls.Find("txtLoc", True)(0).Text = "2"
                Dump(frm, "aPlu", "aNol", "aCan", "aImp", "aPor")
                frm.Controls.Find("txtPlu", True)(0).Text = "3"
                Dump(frm, "aPlu", "aNol", "aCan", "aImp", "aPor")
                DumpImp(frm, "ImprimirToolStripButton")
                DumpImp(frm, "BarrasToolStripButton")
                DumpImp(frm, "PastelToolStripButton")
            End Sub)
    End Sub

    <Fact>
    Public Sub Concurso()
        For Each c In {1, 2}
        Abrir(Of SyteRia.frmAvt_ConsultarConcursoDeVentas)(54,
            Sub(frm)
                Dump(frm, "aPos", "aCve", "aNol", "aNoc", "aCan", "aImp", "aPor")
                frm.Controls.Find("txtPlu", True)(0).Text = "2"
                CType(frm.Controls.Find("ToolStrip1", True)(0), ToolStrip).Items("CalcularToolStripButton").PerformClick()
                Dump(frm, "aPos", "aCve", "aNol", "aNoc", "aCan", "aImp", "aPor")
                frm.Controls.Find("txtLoc", True)(0).Text = "1"
                Dump(frm, "aPos", "aCve", "aNol", "aNoc", "aCan", "aImp", "aPor")
                DumpImp(frm, "ImprimirToolStripButton")
                DumpImp(frm, "BarrasToolStripButton")
                DumpImp(frm, "PastelToolStripButton")
            End Sub, c)
        Next
    End Sub
    <Fact>
    Public Sub Vtas()
        For Each r In {1, 2, 3, 4, 5, 6, 7}
        Abrir(Of SyteRia.frmAvt_ConsultarVtas)(r,
            Sub(frm)
                Dump(frm, "aCve", "aNom", "aCan", "aImp", "aAju", "aTot", "aPor", "aPaj")
                frm.Controls.Find("txtLoc", True)(0).Text = "1"
                Dump(frm, "aCve", "aNom", "aCan", "aImp", "aAju", "aTot", "aPor", "aPaj")
                frm.Controls.Find("txtLoc", True)(0).Text = "3"
                Dump(frm, "aCve", "aNom", "aCan", "aImp", "aAju", "aTot", "aPor", "aPaj")
                frm.Controls.Find("txtLoc", True)(0).Text = "2"
                DumpImp(frm, "ImprimirToolStripButton")
                DumpImp(frm, "BarrasToolStripButton")
                Console.WriteLine(SyteRia.modRep)
            End Sub)
        Next
    End Sub
End Class
