Imports System.Data.SqlClient
Imports System.Windows.Forms

' Ventas por empresa de 001 (RepVtaEmp.frmAvt_ConsultarVtasEmp) como la muestra su corrida sin operador: sobre la venta
' que instala ConsultarVtasEmpTests, imprime a la ventana de reportes, que exporta el PDF, y se cierra.
<Collection("SqlServer")>
Public Class RepVtaEmpTests
    ReadOnly fx As SqlServerFixture

    Sub New(f As SqlServerFixture)
        fx = f
        Dim datos As New ConsultarVtasEmpTests(f)
    End Sub

    ' Muestra la forma como el arranque de 001 (mMet 1, modRep 27, mEng) y devuelve el texto del PDF exportado.
    Shared Function Pdf(intEng As Integer) As String
        Dim dir = Path.Combine(Path.GetTempPath(), "repvtaemp" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        MenuPrueba.Menu(ConsultarVtasEmpTests.cs, ConsultarVtasEmpTests.csSeg).Dispose()
        SyteRia.mMet = 1 : SyteRia.mPathPdf = dir & "/" : SyteRia.mEng = intEng : SyteRia.modRep = 27
        SyteRia.mFecVtaOrd = SyteRia.modDatVenta.ToShortDateString : SyteRia.mArchPdf = ""
        Try
            Using frm As New RepVtaEmp.frmAvt_ConsultarVtasEmp
                frm.ShowDialog()
            End Using
            Return File.ReadAllText(SyteRia.mArchPdf, Text.Encoding.GetEncoding(1252))
        Finally
            SyteRia.mMet = 0 : SyteRia.mEng = 0
            Directory.Delete(dir, True)
        End Try
    End Function

    ' La venta de 001 sin el formato Pdv: las entradas y salidas (EntEfe 50, SalEfe -30) cuentan en el cobrado y el 91,
    ' la cortesía de 50 se reparte entre las supercategorías.
    <Fact>
    Public Sub SinOperador_ExportaVentasPorEmpresaAPdf()
        Dim texto = Pdf(0)
        For Each s In {"\(cyrVtasEmp\)", "\(p91: 405\.00\)", "\(Depositos: 620\.00\)", "\(TotVta: 650\.0+\)", "\(TotAju: 50\.0+\)",
                       "\(Cobrado: 665\.0+\)", "\(Comprobado: 670\.0+\)", "\(Abierto: -20\.0+\)", "\(1 \| +\| 3\.0000 \| 470\.0000 \| 33\.33"}
            Assert.Matches(s, texto)
        Next
    End Sub

    <Fact>
    Public Sub EnIngles_ExportaElReporte87()
        Dim texto = Pdf(1)
        Assert.Matches("\(cyrVtasEmp_E\)", texto)
        Assert.Matches("\(Fecha: 12/14/2026\)", texto)
        Assert.Matches("\(TotVta: 650\.0+\)", texto)
    End Sub
End Class

' La corrida sin operador de RepVtaEmp detrás de la licencia (Iniciar_Sesion, lo que sigue a sus validaciones): instala
' ayer del respaldo del POS, exporta ventas por empresa y entradas y salidas a PDF, los envía y se cierra.
<Collection("SqlServer")>
Public Class RepVtaEmpCorridaTests
    ReadOnly fx As SqlServerFixture, inst As InstVentaTests
    Shared csAvt As String

    Sub New(f As SqlServerFixture)
        fx = f
        inst = New InstVentaTests(f)
        If csAvt Is Nothing Then
            csAvt = fx.ConnectionString(fx.NewCatalog(ActualizaBDAvtTests.Esquema("BDAvt.sql"), "BDAvt"))
            Call New dllActualizaBDAvt.claActBDAvt().AutVerAvt(csAvt)
        End If
    End Sub

    Shared Function Valor(strSql As String, ParamArray valores() As Object) As Object
        Using c As New SqlConnection(csAvt), cmd As New SqlCommand(strSql, c)
            For i = 0 To valores.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, valores(i))
            Next
            c.Open()
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ' Corre lo que sigue a la licencia; devuelve los correos que llegan al receptor SMTP de los parámetros.
    Function Corrida() As List(Of String)
        ' POS Argus (bandera 22 en 0) con correo de ventas por empresa (12) y de entradas y salidas (20).
        Valor("UPDATE AvtPrm SET AvtPrm_VecAvt = '0000000100000000000000000000000000000000', AvtPrm_UltFec = '20261201'")
        Valor("UPDATE AvtLoc SET AvtLoc_Url = NULL, AvtLoc_Ema = 'gerente@local.test'")
        ' Las utilerías del POS donde la corrida las busca (Archivos de programa\Sistemas Sierra\Auditoria de Ventas).
        Dim strPF = Path.Combine(Path.GetTempPath(), "pf" & Guid.NewGuid().ToString("N")), strAud = strPF & "/Sistemas Sierra/Auditoria de Ventas"
        Directory.CreateDirectory(strAud)
        File.Copy(InstVentaTests.Stub("SNC_Export"), strAud & "/SNC_Export.exe")
        File.WriteAllText(strAud & "/POSB_CSV", "")
        Using sink As New SmtpSink
            Valor("UPDATE AvtPrm SET AvtPrm_SvrSmtp = '127.0.0.1', AvtPrm_SegSmtp = '1', AvtPrm_PtoSmtp = @p0, AvtPrm_DeEmi = 'ventas@local.test', AvtPrm_PswEmi = 'x'", sink.Puerto.ToString)
            SyteRia.modSvrSql = "127.0.0.1," & fx.Port : SyteRia.modPswSql = "x" : SyteRia.modstrCnnBDSEG = InstVentaTests.csSeg
            SyteRia.modAccesoAutorizado = False : SyteRia.mFechaReporte = Nothing
            Dim frm As New RepVtaEmp.frmAvt_MenuPrincipal
            MenuPrueba.Privado(frm, "Leer_Opc")
            ' Lo que el arranque fija antes de las validaciones: Archivos de programa y la clave del vector de años.
            For Each campo In {({"strPF", strPF}), ({"strClaveAnos", "0001"})}
                frm.GetType().GetField(campo(0), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(frm, campo(1))
            Next
            Assert.Empty(MenuPrueba.Mensajes(Sub() MenuPrueba.Privado(frm, "Iniciar_Sesion")))
            Assert.True(frm.IsDisposed OrElse Not frm.Visible)
            Threading.Thread.Sleep(300)
            SyncLock sink.Mensajes
                Return sink.Mensajes.ToList()
            End SyncLock
        End Using
    End Function

    <Fact>
    Public Sub Corrida_InstalaAyerYEnviaSusReportes()
        InstVentaTests.Respaldo(Today.AddDays(-1))
        Dim correos = Corrida()
        Assert.Equal(Today.AddDays(-1), CDate(Valor("SELECT AvtPrm_UltFec FROM AvtPrm")))
        Assert.Equal(2, CInt(Valor("SELECT COUNT(*) FROM AvtCta")))
        Assert.Equal(2, correos.Count)
        Assert.All(correos, Sub(c) Assert.Contains("To: gerente@local.test", c))
        Assert.Contains("cyrVtasEmp_" & Format(Today.AddDays(-1), "yyyyMMdd") & ".pdf", correos(0))
        Assert.Contains("cyrLista_" & Format(Today.AddDays(-1), "yyyyMMdd") & ".pdf", correos(1))
        Assert.True(SyteRia.modAccesoAutorizado)
    End Sub

    <Fact>
    Public Sub SinRespaldo_NoInstalaNiEnvia()
        Valor("DELETE FROM AvtCta")
        Assert.Empty(Corrida())
        Assert.Equal(0, CInt(Valor("SELECT COUNT(*) FROM AvtCta")))
    End Sub
End Class
