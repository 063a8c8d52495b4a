Imports System.Data.SqlClient
Imports System.Windows.Forms

' El arranque de SyteRia (licencia, entrada del usuario) y las opciones del menú que abren sus consultas.
<Collection("SqlServer")>
Public Class MenuPrincipalTests
    ReadOnly fx As SqlServerFixture
    ''' <summary>
    ''' Shared, and the constructor returns early once they are set, so the catalogs and the seed
    ''' rows below are created once for the class.
    ''' </summary>
    Shared csAvt, csSeg As String

    Sub New(f As SqlServerFixture)
        fx = f
        If csAvt IsNot Nothing Then Return
        csAvt = fx.ConnectionString(fx.NewCatalog(ActualizaBDAvtTests.Esquema("BDAvt.sql")))
        csSeg = fx.ConnectionString(fx.NewCatalog(ActualizaBDAvtTests.Esquema("BDSeg.sql")))
        ' One employee, one account of location 1 and one payment row; the Efectivo consultation
        ' shows this single row.
        SqlServerFixture.Ejecutar(csAvt,
            "INSERT INTO AvtEmp (AvtEmp_Cve, AvtEmp_Nol, AvtEmp_Noc) VALUES ('0001', 'JUAN PEREZ', 'JUAN')",
            "INSERT INTO AvtCta (AvtCta_Cta, AvtCta_Not, AvtCta_Per, AvtCta_Cam, AvtCta_Fol, AvtCta_Loc, AvtCta_Ptr) VALUES ('000011', 2, 3, 0, 'F00001', '1', 'P0001')",
            "INSERT INTO AvtPlu (AvtPlu_Plu, AvtPlu_Hor, AvtPlu_Cta, AvtPlu_Noc, AvtPlu_Imp, AvtPlu_Pro, AvtPlu_Mea, AvtPlu_Meo, AvtPlu_Loc, AvtPlu_Ptr) VALUES ('91101', '1400', '000011', 'EFECTIVO', 120, 10, '0001', '0001', '1', 'P0001')")
    End Sub

    ''' <summary>
    ''' The type is passed as a parameter instead of concatenated into the SQL.
    ''' </summary>
    Shared Function Bitacora(strTipo As String) As Integer
        Using c As New SqlConnection(csSeg), cmd As New SqlCommand("SELECT COUNT(*) FROM SegBitacora WHERE SegBitacora_Tipo = @Tip", c)
            cmd.Parameters.AddWithValue("@Tip", strTipo)
            c.Open()
            Return CInt(cmd.ExecuteScalar())
        End Using
    End Function

    <Fact>
    Public Sub Arranque_LaLicenciaNoPasaYSeCierraSinEntrada()
        ' The login is not authorised, so at startup the license check fails.
        SyteRia.modstrCnnBDSEG = csSeg : SyteRia.modAccesoAutorizado = False
        Dim frm As New SyteRia.frmAvt_MenuPrincipal, dialogos As New List(Of String)
        ' Closes every visible form other than the menu and records its type and text, so the
        ' startup sequence can run without blocking.
        Dim tmr As New Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub()
                                 For Each dlg In Application.OpenForms.Cast(Of Form).Where(Function(d) d IsNot frm AndAlso d.Visible).ToList()
                                     dialogos.Add(dlg.GetType().Name & ": " & MenuPrueba.TextoMensaje(dlg))
                                     dlg.Close()
                                 Next
                             End Sub
        tmr.Start()
        frm.Show()
        ' Fifty passes of DoEvents give the timer time to close the dialogs.
        For i = 1 To 50
            Application.DoEvents()
        Next
        tmr.Dispose()
        Assert.True(frm.IsDisposed OrElse Not frm.Visible)
        ' The license message comes first, then the close-session form.
        Assert.Contains("Debe instalar Utilerias de Base de datos SQL", dialogos(0))
        Assert.StartsWith("frmAvt_CerrarSesion", dialogos(1))
        Assert.False(SyteRia.modAccesoAutorizado)
        ' A failed startup logs no entry.
        Assert.Equal(0, Bitacora("E"))
    End Sub

    <Fact>
    Public Sub Entrada_UsuarioConOpcionesAbreElMenu_SinOpcionesSeCierra()
        Dim menu = MenuPrueba.Menu(csAvt, csSeg)
        Assert.True(SyteRia.modAccesoAutorizado)
        Assert.Equal("SISTEMA", SyteRia.modNombreUsuarioAcceso)
        Assert.Equal("LOCAL 1", menu.Controls.Find("lblNomLoc", True)(0).Text)
        Assert.True(MenuPrueba.Opcion(menu, "InstalarVentasToolStripMenuItem").Enabled)
        ' The single entry is this login.
        Assert.Equal(1, Bitacora("E"))

        Dim strMsg = ""
        ' The message titled Status is picked out from the other forms.
        MenuPrueba.Esperar(Of Form)(Sub(m) strMsg = MenuPrueba.TextoMensaje(m),
                                    Sub() MenuPrueba.Menu(csAvt, csSeg, "1234"), Function(m) m.Text = "Status")
        Assert.Contains("No tiene opciones asignadas", strMsg)
        ' The user without options adds no entry.
        Assert.Equal(1, Bitacora("E"))
    End Sub

    <Fact>
    Public Sub Opciones_AbrenSuConsultaConSuReporte()
        Dim menu = MenuPrueba.Menu(csAvt, csSeg)
        MenuPrueba.Abrir(Of SyteRia.frmAvt_ConsultarPagos)(menu, "EfectivoToolStripMenuItem",
            Sub(frm)
                Assert.Equal(16, SyteRia.modRep)
                ' The single seeded payment row.
                Assert.Equal("1", frm.Controls.Find("lblReg", True)(0).Text)
            End Sub)
        ' Instalar ventas abre la instalación del punto de venta que dice la bandera 22 (1: SiePdv, frmAvt_InstVenta2).
        MenuPrueba.Abrir(Of SyteRia.frmAvt_InstVenta2)(menu, "InstalarVentaToolStripMenuItem1", Sub(frm) Assert.Equal("1", Mid(SyteRia.modVecAvt, 22, 1)))
        ' Each row gives the menu item, the form type it opens and the report number it sets in
        ' modRep.
        For Each opc In {({"PlusCanceladosToolStripMenuItem", "frmAvt_ConsultarPluCanc", "14"}),
                         ({"PropinasDetalleToolStripMenuItem", "frmAvt_ConsultarPropDet", "59"}),
                         ({"PlusTransferidosToolStripMenuItem", "frmAvt_ConsultarPlusTransf", "64"}),
                         ({"EntradasYSalidasToolStripMenuItem", "frmAvt_ConsultarEys", "62"}),
                         ({"SalidasDeEfectivoToolStripMenuItem", "frmAvt_ConsultarSalidas", "69"})}
            MenuPrueba.Esperar(Of Form)(Sub(frm)
                                                        Assert.Equal(opc(1), frm.GetType().Name)
                                                        Assert.Equal(CInt(opc(2)), SyteRia.modRep)
                                                    End Sub, Sub() MenuPrueba.Opcion(menu, opc(0)).PerformClick(), Function(f) f.Name.StartsWith("frmA"))
        Next
    End Sub
End Class
