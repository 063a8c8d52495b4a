Imports System.Data.SqlClient
Imports System.Windows.Forms

' Instalar ventas desde el respaldo del POS (frmAvt_InstVenta2), con el respaldo que hace el POS de prueba (stubs/PosBD).
<Collection("SqlServer")>
Public Class InstVenta2Tests
    Implements IDisposable
    ReadOnly fx As SqlServerFixture
    Shared cs, csSeg As String
    ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "instv2" & Guid.NewGuid.ToString("N"))
    ReadOnly dia As Date = Today.AddDays(-1), menu As SyteRia.frmAvt_MenuPrincipal

    ' Lo que deja el arranque del menú (conexiones, usuario, AvtPrm), con el servidor de prueba y la carpeta de trabajo.
    Sub New(f As SqlServerFixture)
        fx = f
        Directory.CreateDirectory(dir)
        If cs Is Nothing Then
            cs = fx.ConnectionString(fx.NewCatalog(ActualizaBDAvtTests.Esquema("BDAvt.sql")))
            csSeg = fx.ConnectionString(fx.NewCatalog(ActualizaBDAvtTests.Esquema("BDSeg.sql")))
        End If
        menu = MenuPrueba.Menu(cs, csSeg)
        SyteRia.modSvrSql = "127.0.0.1," & fx.Port : SyteRia.mSvrOpe = SyteRia.modSvrSql : SyteRia.modPswSql = "x"
        SyteRia.mstrPathAvt = dir
    End Sub

    Sub Dispose() Implements IDisposable.Dispose
        menu.Dispose()
        Directory.Delete(dir, True)
    End Sub

    Function Valor(sql As String, Optional cat As String = Nothing) As Object
        Using c As New SqlConnection(If(cat Is Nothing, cs, fx.ConnectionString(cat)))
            c.Open()
            Return New SqlCommand(sql, c).ExecuteScalar()
        End Using
    End Function

    ' Abre la forma desde Altas › Instalar ventas, elige el día y oprime Iniciar; devuelve los mensajes que mostró
    ' (título y texto), ya contestados.
    Function Instalar() As List(Of String)
        Dim msgs As List(Of String) = Nothing, cwd = Environment.CurrentDirectory
        MenuPrueba.Abrir(Of SyteRia.frmAvt_InstVenta2)(menu, "InstalarVentasToolStripMenuItem",
            Sub(frm)
                CType(frm.Controls.Find("dtpFecha", True)(0), DateTimePicker).Value = dia
                msgs = MenuPrueba.Mensajes(Sub() CType(frm.Controls.Find("ToolStrip1", True)(0), ToolStrip).Items("IniciarToolStripButton").PerformClick())
            End Sub)
        Environment.CurrentDirectory = cwd
        Return msgs
    End Function

    ' El POS de prueba deja en la carpeta de trabajo el respaldo del día.
    Sub Respaldo()
        Dim d = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While Not Directory.Exists(Path.Combine(d.FullName, "stubs", "PosBD"))
            d = d.Parent
        End While
        ' Dos cuentas: la 1 con tacos, un refresco y otro cancelado, pagada en efectivo; la 2 pagada con tarjeta y transferida.
        Dim txt = Path.Combine(dir, "..", Path.GetFileName(dir) & ".txt")
        File.WriteAllLines(txt, {
            "FEC|" & Format(dia, "yyyyMMdd") & "|17.25", "TIP|0001|1|COMEDOR|1",
            "PLU|10101|TACOS AL PASTOR ORDEN|TACOS|40|42|45", "PLU|20201|REFRESCO DE COLA|REFRESCO|20|20|20",
            "EMP|0001|JUAN PEREZ|JUAN", "EMP|0002|ANA LOPEZ|ANA", "CLI|00000001|CLIENTE UNO|CALLE 1|CENTRO|MONTERREY",
            "CTA|1|000011|1300|01|1|2|0001|0002|1|00000001|F00001|1", "CTA|2|000012|1400|01|1|3|0002|0002|1||F00002|1",
            "LIN|1|10101|2|1305", "LIN|1|20201|1|1306", "LIN|1|20201|1|1310|V|0002", "PAG|1|91101|EFECTIVO|120|10|1350",
            "LIN|2|10101|3|1405", "PAG|2|92101|VISA|130|10|1450", "EFE|91101|EntEfe|500|0900|0002|01|1",
            "TRF|2|000013|1420|0002", "TRF|1|000012|1320|0001|20201|1", "EYS|0001|0001|0800|1630|1"})
        Dim p = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("dotnet", """" & Path.Combine(d.FullName, "stubs", "PosBD", "bin", "Debug", "PosBD.dll") & """ """ & txt & """ """ & dir & """") With {.UseShellExecute = False})
        Assert.True(p.WaitForExit(60000) AndAlso p.ExitCode = 0)
        File.Delete(txt)
        Assert.True(File.Exists(Path.Combine(dir, "BK" & Format(dia, "yyyyMMdd") & ".zip")))

    End Sub

    <Fact>
    Public Sub InstalaElDiaDelRespaldoDelPos()
        Respaldo()
        Dim msgs = Instalar()
        Assert.Equal({"Satus: Venta del dia " & dia.ToShortDateString & " instalada"}, msgs)
        Assert.Equal(dia, CDate(Valor("SELECT AvtPrm_UltFec FROM AvtPrm")))
        Assert.Equal(17.25D, CDec(Valor("SELECT AvtPrm_Tc FROM AvtPrm")))
        ' Cuentas con su cargo y cambio; partidas (la cancelada no va a AvtPlu), pagos y la entrada de efectivo.
        Assert.Equal(220D, CDec(Valor("SELECT SUM(AvtCta_Car) FROM AvtCta")))
        Assert.Equal(10D, CDec(Valor("SELECT SUM(AvtCta_Cam) FROM AvtCta")))
        Assert.Equal("000011", CStr(Valor("SELECT AvtCta_Cta FROM AvtCta WHERE AvtCta_Ptr = '00001'")).Trim)
        Assert.Equal(7, CInt(Valor("SELECT COUNT(*) FROM AvtPlus")))
        Assert.Equal(220D, CDec(Valor("SELECT SUM(aImp) FROM vwCtaTem")))
        Assert.Equal(250D, CDec(Valor("SELECT SUM(aImp) FROM vwPagos WHERE NOT aNoc = 'EntEfe'")))
        Assert.Equal(20D, CDec(Valor("SELECT SUM(aPro) FROM vwPagos")))
        Assert.Equal(500D, CDec(Valor("SELECT SUM(aImp) FROM vwPlus WHERE aNoc = 'EntEfe'")))
        ' El refresco cancelado, con su mesero, gerente e importe, en AvtVod para los reportes de cancelaciones.
        Assert.Equal(1, CInt(Valor("SELECT COUNT(*) FROM AvtVod")))
        Assert.Equal(1, CInt(Valor("SELECT COUNT(*) FROM AvtVod WHERE AvtVod_Plu = '20201' AND AvtVod_Mea = '0001' AND AvtVod_Ger = '0002' AND AvtVod_Imp = 20")))
        ' Catálogo, empleados, clientes, transferencias, entradas y salidas del personal y tipos de venta.
        For Each t In {"AvtCat 2", "AvtCpc 2", "AvtEmp 2", "AvtCli 1", "AvtTrf 1", "AvtPlt 1", "AvtEys 1"}
            Assert.Equal(t, t.Split(" "c)(0) & " " & CInt(Valor("SELECT COUNT(*) FROM " & t.Split(" "c)(0))))
        Next
        Assert.Equal(120D, CDec(Valor("SELECT AvtTrf_Imp FROM AvtTrf WHERE AvtTrf_Ct2 = '000013'")))
        Assert.Equal("0830", CStr(Valor("SELECT AvtEys_Htr FROM AvtEys")).Trim)
        Assert.Equal("COMEDOR", CStr(Valor("SELECT AvtTip_Des FROM AvtTip WHERE AvtTip_Loc = '1'")).Trim)
        ' BDPdv quedó separada y la carpeta limpia.
        Assert.Throws(Of SqlException)(Function() Valor("SELECT COUNT(*) FROM vwCta", "BDPdv" & Format(dia, "yyyyMMdd") & ";ConnectRetryCount=0"))
        Assert.Empty(Directory.GetFileSystemEntries(dir))
    End Sub

    <Fact>
    Public Sub SinRespaldo_AvisaYNoInstala()
        Dim fec = Valor("SELECT AvtPrm_UltFec FROM AvtPrm"), ctas = Valor("SELECT COUNT(*) FROM AvtCta")
        Assert.Equal({"Venta no instalada...: Error al instalar día " & dia.ToShortDateString & "." & vbCr & "No existe la venta, o " & vbCr & "El servidor está apagado, o " & vbCr & "No hay internet."}, Instalar())
        Assert.Equal(fec, Valor("SELECT AvtPrm_UltFec FROM AvtPrm"))
        Assert.Equal(ctas, Valor("SELECT COUNT(*) FROM AvtCta"))
    End Sub
End Class
