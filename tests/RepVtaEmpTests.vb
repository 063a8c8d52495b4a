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
