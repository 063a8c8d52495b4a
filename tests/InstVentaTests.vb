Imports System.Data.SqlClient
Imports System.Windows.Forms

' Instalar venta (frmAvt_InstVenta, POS Argus): el respaldo del día que deja el POS (stand-in stubs/Pos) se
' instala en BDAvt. La unidad C: de la máquina es /C: ahí quedan TrfAvt, POS, BDrive\ZBack y SierraDocs.
<Collection("SqlServer")>
Public Class InstVentaTests
    ReadOnly fx As SqlServerFixture
    ''' <summary>
    ''' Shared so the BDAvt and BDSeg catalogs are built once for the whole class: the constructor
    ''' runs for every test but fills them only while cs is still Nothing, and the shared helpers
    ''' Sql, Valor and Fila all read cs.
    ''' </summary>
    Friend Shared cs, csSeg As String
    ''' <summary>
    ''' Root that plays the machine's C: drive; every folder the tests create, delete or change into
    ''' is combined under it, so it has to exist before ChDir.
    ''' </summary>
    Friend Const Unidad As String = "/C"

    ''' <summary>
    ''' Respaldo puts a FECHA line in front of this text, which is why it starts with a line break.
    ''' Account 000011 charges 100.00 + 50.00 = 150 and cancels one 65.00 item, and account 000012
    ''' charges 65.00, which gives the 215 total, the 200 + 65 = 265 in payments, the 15 tip and the
    ''' single cancellation asserted below.
    ''' </summary>
    Const Dia As String = "
EMPRESA|TAQUERIA DEMO SA|AV. JUAREZ 100|CENTRO|MONTERREY NL
EMPLEADO|0001|JUAN PEREZ LOPEZ|JUAN
EMPLEADO|0002|ANA GARCIA RUIZ|ANA
PLU|11101|TACOS AL PASTOR ORDEN|TACOS PASTOR|50.00|0001
PLU|11102|GRINGA DE SIRLOIN|GRINGA|65.00|0001
PLU|12101|AGUA DE HORCHATA|HORCHATA|25.00|0002
PLU|91101|EFECTIVO|EFECTIVO|0|0009
PLU|92101|TARJETA VISA|VISA|0|0009
CUENTA|000011|1330|01|0001|2
LINEA|11101|2|100.00
LINEA|12101|2|50.00
CANCELA|11102|1|65.00|0002
PAGO|91101|200.00|15.00
ORDEN|0015|1|1335|1350|1352
CUENTA|000012|1405|01|0002|1
LINEA|11102|1|65.00
PAGO|92101|65.00"

    ''' <summary>
    ''' xUnit builds a new instance for each test, so the catalog setup runs only for the first one,
    ''' while the folder reset and the menu startup below run before every test.
    ''' </summary>
    Sub New(f As SqlServerFixture)
        fx = f
        If cs Is Nothing Then
            cs = fx.ConnectionString(fx.NewCatalog(ActualizaBDAvtTests.Esquema("BDAvt.sql")))
            csSeg = fx.ConnectionString(fx.NewCatalog(ActualizaBDAvtTests.Esquema("BDSeg.sql")))
            ' Runs the BDAvt update on the new catalog before the parameter rows it contains are
            ' changed.
            Call New dllActualizaBDAvt.claActBDAvt().AutVerAvt(cs)
            ' Parámetros de un POS Argus (bandera 22 en 0). Bandera 8: no valida SALES, porque con ella en 0 la
            ' instalación busca el PLUtoCSV.csv antes de que SNC_Export lo haga.
            Sql("UPDATE AvtPrm SET AvtPrm_VecAvt = '0000000100000000000000000000000000000000', AvtPrm_Sku = '127.0.0.1," & fx.Port & "'")
            ' With no location URL, a missing backup is reported instead of downloaded; only the
            ' download test sets one, and it puts NULL back in its Finally.
            Sql("UPDATE AvtLoc SET AvtLoc_Url = NULL")
        End If
        ' La forma deja la carpeta actual en TrfAvt; se vuelve a la unidad antes de rehacer sus carpetas.
        ChDir(Unidad)
        ' La máquina como la deja la instalación: carpetas, utilerías del POS en TrfAvt y su SNC_Export.
        For Each d In {"TrfAvt", "POS", "BDrive", "SierraDocs", "Servidor", "Archivos"}
            ' Each test starts from empty folders, so a backup left by an earlier test cannot make
            ' a later one pass; Servidor and Archivos are made only by the download test but are
            ' removed here as well.
            If Directory.Exists(Path.Combine(Unidad, d)) Then Directory.Delete(Path.Combine(Unidad, d), True)
        Next
        ' Servidor is not recreated, so the download test builds its own tree; BDrive/ZBack is
        ' where Respaldo writes by default.
        For Each d In {"TrfAvt", "POS", "BDrive/ZBack", "SierraDocs/Varios"}
            Directory.CreateDirectory(Path.Combine(Unidad, d))
        Next
        ' Empty files: only their presence in TrfAvt is set up, with no content.
        File.WriteAllText(Unidad & "/TrfAvt/Pos2Asc.exe", "") : File.WriteAllText(Unidad & "/TrfAvt/posb", "")
        File.Copy(Stub("SNC_Export"), Unidad & "/TrfAvt/SNC_Export.exe")
        ' El menú arranca en la unidad (lee AvtPrm y asigna las rutas de ventas); TrfAvt es la carpeta de trabajo.
        Sql("UPDATE AvtPrm SET AvtPrm_UltFec = '20261201'")
        ' The last installed day goes back to 1 Dec 2026 before startup, so SinRespaldo can check
        ' that a failed install leaves it there.
        MenuPrueba.Menu(cs, csSeg)
        ' The report date is cleared so one set by an earlier test does not carry into the form.
        SyteRia.mstrPathAvt = Unidad & "\TrfAvt" : SyteRia.mFechaReporte = Nothing
    End Sub

    ''' <summary>
    ''' Walks up from the test binary's folder until a stubs/&lt;nombre&gt; folder appears; if no
    ''' ancestor has it, d becomes Nothing and the loop throws.
    ''' </summary>
    Shared Function Stub(nombre As String) As String
        Dim d = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While Not Directory.Exists(Path.Combine(d.FullName, "stubs", nombre))
            d = d.Parent
        End While
        Return Path.Combine(d.FullName, "stubs", nombre, "bin", "Debug", nombre & ".exe")
    End Function

    ' El POS de prueba escribe el respaldo BK<MMdd><yyyy>.zip del día en la carpeta de ventas.
    Shared Sub Respaldo(fecha As Date, Optional carpeta As String = "/BDrive/ZBack")
        Dim txt = Path.Combine(Unidad, "venta.txt")
        File.WriteAllText(txt, "FECHA|" & fecha.ToString("yyyy-MM-dd") & Dia)
        ' The stub path is quoted, but txt and the destination are passed unquoted, so they depend
        ' on Unidad and carpeta having no spaces.
        Using p = Process.Start(New ProcessStartInfo("mono", """" & Stub("Pos") & """ " & txt & " " & Unidad & carpeta) With {.UseShellExecute = False})
            Assert.True(p.WaitForExit(60000))
            Assert.Equal(0, p.ExitCode)
        End Using
    End Sub

    Shared Sub Sql(strSql As String)
        SqlServerFixture.Ejecutar(cs, strSql)
    End Sub

    ''' <summary>
    ''' Returns the first column of the first row; callers convert it with CInt, CDec or CStr.
    ''' </summary>
    Shared Function Valor(strSql As String) As Object
        Using c As New SqlConnection(cs)
            c.Open()
            Return New SqlCommand(strSql, c).ExecuteScalar()
        End Using
    End Function

    ''' <summary>
    ''' Reads only the first row and returns each column as trimmed text; a NULL column makes CStr
    ''' throw, and with no rows reading the columns fails.
    ''' </summary>
    Shared Function Fila(strSql As String) As String()
        Using c As New SqlConnection(cs)
            c.Open()
            Using r = New SqlCommand(strSql, c).ExecuteReader()
                r.Read()
                Return Enumerable.Range(0, r.FieldCount).Select(Function(i) CStr(r(i)).Trim).ToArray
            End Using
        End Using
    End Function

    ' Abre la forma (mMet 0; la opción Instalar ventas del menú aún no la abre), escoge el día y oprime Iniciar;
    ' contesta y devuelve los mensajes que muestre.
    Shared Function Instalar(fecha As Date) As List(Of String)
        ' Mode 0 waits for the click; Desatendido sets 1 and expects the form to install and close
        ' by itself.
        SyteRia.mMet = 0
        Return MenuPrueba.Mensajes(Sub()
                                       Using frm As New SyteRia.frmAvt_InstVenta
                                           frm.Show()
                                           Application.DoEvents()
                                           CType(frm.Controls.Find("dtpFecha", True)(0), DateTimePicker).Value = fecha
                                           CType(frm.Controls.Find("ToolStrip1", True)(0), ToolStrip).Items("IniciarToolStripButton").PerformClick()
                                           ' The second DoEvents lets the click's work and its
                                           ' message boxes run before Using disposes the form.
                                           Application.DoEvents()
                                       End Using
                                   End Sub)
    End Function

    <Fact>
    Public Sub Iniciar_InstalaElDiaDelRespaldo()
        Respaldo(New Date(2026, 12, 14))
        Dim mensajes = Instalar(New Date(2026, 12, 14))
        ' The expected text is built with the current culture's short date, the same way the form
        ' writes it.
        Assert.Equal({"Satus: Venta del dia " & New Date(2026, 12, 14).ToShortDateString & " instalada"}, mensajes)
        ' Cuentas con su cargo (suma de lo no cancelado), renglones, pagos, cancelación, empleados y catálogo.
        Assert.Equal(2, CInt(Valor("SELECT COUNT(*) FROM AvtCta")))
        ' The cancelled 65.00 line of account 000011 is left out: 100 + 50 = 150.
        Assert.Equal(150D, CDec(Valor("SELECT AvtCta_Car FROM AvtCta WHERE AvtCta_Cta = '000011'")))
        Assert.Equal(215D, CDec(Valor("SELECT SUM(AvtCta_Car) FROM AvtCta")))
        ' Taken from the last field of the CUENTA line.
        Assert.Equal(2, CInt(Valor("SELECT AvtCta_Per FROM AvtCta WHERE AvtCta_Cta = '000011'")))
        Assert.Equal("000001", CStr(Valor("SELECT AvtCta_Fol FROM AvtCta WHERE AvtCta_Cta = '000011'")).Trim)
        Assert.Equal(5, CInt(Valor("SELECT COUNT(*) FROM AvtPlu")))
        Assert.Equal(6, CInt(Valor("SELECT COUNT(*) FROM AvtPlus")))
        ' 200.00 cash plus 65.00 card.
        Assert.Equal(265D, CDec(Valor("SELECT SUM(aImp) FROM vwPagos")))
        ' Only the first PAGO line carries a tip.
        Assert.Equal(15D, CDec(Valor("SELECT SUM(aPro) FROM vwPagos")))
        Assert.Equal("11102", CStr(Valor("SELECT AvtVod_Plu FROM AvtVod")).Trim)
        Assert.Equal("TACOS AL PASTOR ORDEN", CStr(Valor("SELECT AvtPlu_Nol FROM AvtPlu WHERE AvtPlu_Plu = '11101'")).Trim)
        Assert.Equal(2, CInt(Valor("SELECT COUNT(*) FROM AvtEmp")))
        Assert.Equal(3, CInt(Valor("SELECT COUNT(*) FROM AvtCat")))
        Assert.Equal(5, CInt(Valor("SELECT COUNT(*) FROM AvtCpc")))
        ' The price comes from the PLU line of 11102.
        Assert.Equal(65D, CDec(Valor("SELECT AvtCpc_Pr1 FROM AvtCpc WHERE AvtCpc_Plu = '11102'")))
        Assert.Equal(9, CInt(Valor("SELECT COUNT(*) FROM AvtOr1")))
        ' Compared column by column in table order; 348 matches the day of the year of 14 Dec 2026
        ' (334 + 14), and the times come from the ORDEN line.
        Assert.Equal({"0015", "348", "1", "1335", "1350", "1352", "1"}, Fila("SELECT * FROM AvtEys"))
        ' Parámetros y encabezado del POS-B.
        Assert.Equal(New Date(2026, 12, 14), CDate(Valor("SELECT AvtPrm_UltFec FROM AvtPrm")))
        ' The company name is the second field of the EMPRESA line.
        Assert.Equal("TAQUERIA DEMO SA", SyteRia.modEmp1)
        Assert.Equal(New Date(2026, 12, 14), SyteRia.modDatVenta)
    End Sub

    <Fact>
    Public Sub SinRespaldo_AvisaYNoInstalaNada()
        ' Counted first, because the shared catalog may still hold accounts from another test.
        Dim ctas = CInt(Valor("SELECT COUNT(*) FROM AvtCta"))
        Dim mensajes = Instalar(New Date(2026, 12, 10))
        Assert.Single(mensajes)
        ' Only the start is compared, since the message goes on after the date.
        Assert.StartsWith("Venta no instalada...: Error al instalar día " & New Date(2026, 12, 10).ToShortDateString, mensajes(0))
        Assert.Equal(ctas, CInt(Valor("SELECT COUNT(*) FROM AvtCta")))
        ' The day set in the constructor has not moved.
        Assert.Equal(New Date(2026, 12, 1), CDate(Valor("SELECT AvtPrm_UltFec FROM AvtPrm")))
    End Sub

    <Fact>
    Public Sub SinRespaldoEnLaCarpeta_LoDescargaDeLaUrlDeLaLocalizacion()
        ' Un servidor web en esta máquina sirve su carpeta de ventas; TrfHtp.exe queda donde lo instala la instalación.
        Respaldo(New Date(2026, 12, 12), "/Servidor/BDrive/ZBack")
        ' The form looks for TrfHtp.exe under the program files folder, which is then pointed at
        ' Archivos.
        Dim utilerias = Unidad & "/Archivos/Utilerias SIERRA/Utilerias de Base de Datos SQL"
        Directory.CreateDirectory(utilerias)
        File.Copy(Stub("TrfHtp"), utilerias & "/TrfHtp.exe", True)
        Environment.SetEnvironmentVariable("programfiles", Unidad & "/Archivos")
        ' Port 0 lets the system choose a free port; the listener is stopped at once and its
        ' number is reused by the HttpListener.
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start() : Dim puerto = CType(l.LocalEndpoint, Net.IPEndPoint).Port : l.Stop()
        Dim web As New Net.HttpListener
        web.Prefixes.Add("http://127.0.0.1:" & puerto & "/")
        web.Start()
        ' Serves one request by mapping the URL path onto /C/Servidor, so /BDrive/ZBack/...
        ' returns the backup written there and a missing file gets 404; the exception thrown when
        ' web.Close ends a pending GetContext is ignored.
        Dim t As New Threading.Thread(Sub()
                                          Try
                                              Dim ctx = web.GetContext()
                                              Dim f = Unidad & "/Servidor" & ctx.Request.Url.AbsolutePath
                                              If File.Exists(f) Then
                                                  Dim b = File.ReadAllBytes(f)
                                                  ctx.Response.OutputStream.Write(b, 0, b.Length)
                                              Else
                                                  ctx.Response.StatusCode = 404
                                              End If
                                              ctx.Response.Close()
                                          Catch ex As Exception
                                          End Try
                                      End Sub) With {.IsBackground = True}
        t.Start()
        Sql("UPDATE AvtLoc SET AvtLoc_Url = 'http://127.0.0.1:" & puerto & "'")
        Try
            Assert.Equal({"Satus: Venta del dia " & New Date(2026, 12, 12).ToShortDateString & " instalada"}, Instalar(New Date(2026, 12, 12)))
            Assert.Equal(New Date(2026, 12, 12), CDate(Valor("SELECT AvtPrm_UltFec FROM AvtPrm")))
            Assert.Equal(215D, CDec(Valor("SELECT SUM(AvtCta_Car) FROM AvtCta")))
        Finally
            ' The catalog is shared by the class, so the URL goes back to NULL for the other tests
            ' even when an assertion fails.
            Sql("UPDATE AvtLoc SET AvtLoc_Url = NULL")
            web.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Desatendido_InstalaAyerYCierra()
        ' Yesterday is taken from the clock, because the unattended run installs the day before
        ' today.
        Respaldo(Today.AddDays(-1))
        SyteRia.mMet = 1
        Using frm As New SyteRia.frmAvt_InstVenta
            frm.Show()
            Application.DoEvents()
            ' The form is already disposed after Show and one DoEvents, so the whole install and
            ' the close happened within them.
            Assert.True(frm.IsDisposed)
        End Using
        Assert.Equal(Today.AddDays(-1), CDate(Valor("SELECT AvtPrm_UltFec FROM AvtPrm")))
        Assert.Equal(2, CInt(Valor("SELECT COUNT(*) FROM AvtCta")))
    End Sub
End Class
