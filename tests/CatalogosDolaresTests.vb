Imports System.Data.SqlClient
Imports System.Windows.Forms

' Catálogos de plus, empleados y clientes, y la exportación de los cobros en dólares por correo.
<Collection("SqlServer")>
Public Class CatalogosDolaresTests
    ReadOnly fx As SqlServerFixture
    ''' <summary>
    ''' Shared, so the catalogs are seeded once per class; the constructor returns early once csAvt
    ''' is set.
    ''' </summary>
    Shared csAvt, csSeg As String

    ''' <summary>
    ''' Seeds the plu, employee and client catalogs plus one account with two payment lines: 300
    ''' under 91102 named DOLARES and 80 under 91101. The export test expects one record from them.
    ''' </summary>
    Sub New(f As SqlServerFixture)
        fx = f
        If csAvt IsNot Nothing Then Return
        csAvt = fx.ConnectionString(fx.NewCatalog(ActualizaBDAvtTests.Esquema("BDAvt.sql")))
        csSeg = fx.ConnectionString(fx.NewCatalog(ActualizaBDAvtTests.Esquema("BDSeg.sql")))
        ' Called on the sales catalog before the seed rows are inserted.
        Call New dllActualizaBDAvt.claActBDAvt().AutVerAvt(csAvt)
        SqlServerFixture.Ejecutar(csAvt,
            "INSERT INTO AvtCpc (AvtCpc_Plu, AvtCpc_Nol, AvtCpc_Noc, AvtCpc_Pr1) VALUES ('10101', 'TACOS AL PASTOR', 'TACOS', 45)",
            "INSERT INTO AvtCpc (AvtCpc_Plu, AvtCpc_Nol, AvtCpc_Noc, AvtCpc_Pr1) VALUES ('20101', 'AGUA FRESCA', 'AGUA', 20)",
            "INSERT INTO AvtEmp (AvtEmp_Cve, AvtEmp_Nol, AvtEmp_Noc) VALUES ('0001', 'JUAN PEREZ', 'JUAN')",
            "INSERT INTO AvtCli (AvtCli_Cve, AvtCli_Nol, AvtCli_Dom) VALUES ('00000001', 'HOTEL CENTRAL', 'AV. JUAREZ 1')",
            "INSERT INTO AvtCta (AvtCta_Cta, AvtCta_Not, AvtCta_Per, AvtCta_Cam, AvtCta_Fol, AvtCta_Loc, AvtCta_Ptr) VALUES ('000011', 1, 2, 0, 'F00001', '1', 'P0001')",
            "INSERT INTO AvtPlu (AvtPlu_Plu, AvtPlu_Hor, AvtPlu_Cta, AvtPlu_Noc, AvtPlu_Imp, AvtPlu_Pro, AvtPlu_Mea, AvtPlu_Meo, AvtPlu_Loc, AvtPlu_Ptr) VALUES ('91102', '1400', '000011', 'DOLARES', 300, 0, '0001', '0001', '1', 'P0001')",
            "INSERT INTO AvtPlu (AvtPlu_Plu, AvtPlu_Hor, AvtPlu_Cta, AvtPlu_Noc, AvtPlu_Imp, AvtPlu_Pro, AvtPlu_Mea, AvtPlu_Meo, AvtPlu_Loc, AvtPlu_Ptr) VALUES ('91101', '1400', '000011', 'EFECTIVO', 80, 0, '0001', '0001', '1', 'P0001')")
    End Sub

    Shared Function Renglones(frm As Form, strGrid As String) As String()
        Dim dav = CType(CType(frm.Controls.Find(strGrid, True)(0), DataGrid).DataSource, DataView)
        ' Reads only the first column of each visible row, trimmed, so each catalog is compared by
        ' its keys.
        Return dav.Cast(Of DataRowView).Select(Function(r) CStr(r(0)).Trim()).ToArray()
    End Function

    Shared Sub Imprime(frm As Form, strReporte As String, intRenglones As Integer)
        ' Clicks the print button through MenuPrueba.Imprimir and checks that the first line is
        ' the report class.
        Dim lineas = MenuPrueba.Imprimir(Sub() CType(frm.Controls.Find("ToolStrip1", True)(0), ToolStrip).Items("ImprimirToolStripButton").PerformClick())
        Assert.Equal(strReporte, lineas(0))
    End Sub

    <Fact>
    Public Sub Catalogos_ListanEImprimen()
        Dim menu = MenuPrueba.Menu(csAvt, csSeg)
        MenuPrueba.Abrir(Of SyteRia.frmAvt_ConsultarCatPlus)(menu, "CatálogosDePlusToolStripMenuItem", Sub(frm)
                                                                                                         Assert.Equal({"10101", "20101"}, Renglones(frm, "grdIns"))
                                                                                                         Imprime(frm, "cyrCatPlus", 2)
                                                                                                     End Sub)
        MenuPrueba.Abrir(Of SyteRia.frmAVt_ConsultarEmpleados)(menu, "CatálogoDeEmpleadosToolStripMenuItem", Sub(frm)
                                                                                                                 Assert.Equal({"0001"}, Renglones(frm, "grdGpo"))
                                                                                                                 Imprime(frm, "cyrEmpleados2", 1)
                                                                                                             End Sub)
        MenuPrueba.Abrir(Of SyteRia.frmAvt_ConsultarClientes)(menu, "CatálogoDeClientesToolStripMenuItem", Sub(frm)
                                                                                                               Assert.Equal({"00000001"}, Renglones(frm, "grdGpo"))
                                                                                                               Imprime(frm, "cyrClientes", 1)
                                                                                                           End Sub)
    End Sub

    ' Exporta los cobros en dólares con el servidor SMTP de los parámetros apuntando al receptor local.
    Shared Function Exportar(strCorreo As String) As List(Of String)
        ' Mid(CurDir(), 1, 2) keeps the drive part of the working directory, such as "C:", so the
        ' folder is created at that drive's root.
        Dim strDocs = Mid(CurDir(), 1, 2) & "/SierraDocs"
        Directory.CreateDirectory(strDocs)
        ' The recipients file is rewritten on every call, so each test sees only the addresses it
        ' passed.
        File.WriteAllText(strDocs & "/Correo.txt", strCorreo)
        ' The sink is disposed only after its messages are copied, so the returned list outlives
        ' it.
        Using sink As New SmtpSink
            ' Points the sending parameters at the local sink; its port goes in as a query
            ' parameter and the other values as literals.
            Using c As New SqlConnection(csAvt), cmd As New SqlCommand("UPDATE AvtPrm SET AvtPrm_SvrSmtp = '127.0.0.1', AvtPrm_SegSmtp = '1', AvtPrm_PtoSmtp = @Pto, AvtPrm_DeEmi = 'ventas@local.test', AvtPrm_PswEmi = 'x', AvtPrm_AsuEmi = 'Sucursal', AvtPrm_MsgEmi = 'Anexo'", c)
                cmd.Parameters.AddWithValue("@Pto", sink.Puerto.ToString)
                c.Open()
                cmd.ExecuteNonQuery()
            End Using
            Dim menu = MenuPrueba.Menu(csAvt, csSeg)
            MenuPrueba.Abrir(Of SyteRia.frmAvt_ConsultarPagos)(menu, "ExportarPagosEnDólaresToolStripMenuItem", Sub(frm)
                                                                                                                     Assert.Equal("1", frm.Controls.Find("lblReg", True)(0).Text)
                                                                                                                     Assert.Equal("cyrPagos", MenuPrueba.Imprimir(Sub() CType(frm.Controls.Find("ToolStrip1", True)(0), ToolStrip).Items("ImprimirToolStripButton").PerformClick())(0))
                                                                                                                 End Sub)
            ' The pause gives the sink time to take the message, which may arrive on another
            ' thread after the form has run.
            Threading.Thread.Sleep(300)
            ' Copies the messages while holding the lock on the same list the sink fills.
            SyncLock sink.Mensajes
                Return sink.Mensajes.ToList()
            End SyncLock
        End Using
    End Function

    <Fact>
    Public Sub Dolares_EnviaElPdfAlPrimerCorreo()
        ' Two addresses separated by " | ", but the assertions expect exactly one message, sent to
        ' the first address and carrying Dolares.pdf.
        Dim mensajes = Exportar("gerente@local.test | otro@local.test")
        Dim strMsg = Assert.Single(mensajes)
        Assert.Contains("To: gerente@local.test", strMsg)
        Assert.Contains("Dolares.pdf", strMsg)
    End Sub

    <Fact>
    Public Sub Dolares_SinDestinatarioNoEnvia()
        ' An empty recipients file sends nothing, even though the export form still shows one
        ' record and prints.
        Assert.Empty(Exportar(""))
    End Sub
End Class
