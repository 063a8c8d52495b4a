Imports System.Windows.Forms

' Auditorías sobre la venta del día: por nota (26), de cuentas (8), por mesero (9), por cajero (11),
' cancelaciones por mesero (12) y por gerente (13), plus cancelados (14).
<Collection("SqlServer")>
Public Class AuditoriaTests
    ''' <summary>
    ''' The shared fixture that each test hands to MenuDia to build its menu.
    ''' </summary>
    ReadOnly fx As SqlServerFixture

    Sub New(f As SqlServerFixture)
        fx = f
    End Sub

    <Fact>
    Public Sub PorNota_PlusPagosYCuentaSinPagos()
        ' The day's three accounts are listed by folio, and the detail grids start on the first
        ' one.
        MenuPrueba.Abrir(Of SyteRia.frmAvt_ConsultarNota2)(MenuDia(fx), "AuditoríaPorNotaToolStripMenuItem", Sub(frm)
            Dim cta = Vista(frm, "grdCta")
            Assert.Equal({"000100", "000101", "000102"}, Columna(cta, "aFol"))
            ' Cada cuenta suma sus pagos por forma y su propina; la pagada no queda abierta.
            Assert.Equal({100D, 30D, 14D, 0D}, {"a91", "a92", "aPro", "aAbi"}.Select(Function(c) CDec(cta(1)(c))))
            ' Folio 000102 is paid entirely under 93.
            Assert.Equal(232D, CDec(cta(2)("a93")))
            Assert.Equal("406.00", Texto(frm, "lblTot"))
            ' La primera cuenta no tiene pagos: su lista de pagos queda vacía y sin tiempo de estancia.
            Assert.Equal(0, Vista(frm, "grdPag").Count)
            Assert.Equal({"0.00", ""}, {Texto(frm, "lblPag"), Texto(frm, "lblHor")})
            Dim grd = CType(frm.Controls.Find("grdCta", True)(0), DataGrid)
            ' The test relies on the grid's click to load the selected account's plus and
            ' payments. So the row is set first, and then the protected OnClick is raised through
            ' reflection, since no public member raises it.
            grd.CurrentRowIndex = 1
            GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grd, {EventArgs.Empty})
            Assert.Equal({"10101", "10102"}, Columna(Vista(frm, "grdPlu"), "aPlu"))
            ' El refresco cancelado no cuenta en el subtotal; la propina sí en el total.
            Assert.Equal({"100.00", "14.00", "114.00", "130.00", "00:50"},
                         {"lblSubNot", "lblProp", "lblTotNot", "lblPag", "lblHor"}.Select(Function(l) Texto(frm, l)))
            Dim n As Integer
            Assert.Equal("cyrNotaVenta", Reporte(frm, n)(0))
            Assert.Equal(2, n)
        End Sub)
    End Sub

    <Fact>
    Public Sub CuentasMeseroYCajero_OrdenNombresEImpresion()
        ' Each tuple holds the modRep value the menu item must set, the folio order, the report
        ' class, the names expected in aNom and the menu item. The same form sorts the accounts
        ' differently for each report.
        For Each c In {(8, {"000100", "000101", "000102"}, "cyrAudCtac", {"-", "-", "-"}, "AUditoríaDeCuentasToolStripMenuItem"),
                       (9, {"000101", "000100", "000102"}, "cyrAudCtaMro", {"JUAN PEREZ", "ANA LOPEZ", "EVA RUIZ"}, "AuditoríaPorMeseroToolStripMenuItem"),
                       (11, {"000102", "000101", "000100"}, "cyrAudCtaCajc", {"JUAN PEREZ", "ANA LOPEZ", "LUIS GOMEZ"}, "AuditoríaPorCajeroToolStripMenuItem")}
            MenuPrueba.Abrir(Of SyteRia.frmAvt_ConsultarNota2)(MenuDia(fx), c.Item5, Sub(frm)
                ' Read inside the form callback, after the menu item has set it.
                Assert.Equal(c.Item1, SyteRia.modRep)
                Assert.Equal(c.Item2, Columna(Vista(frm, "grdCta"), "aFol"))
                Assert.Equal(c.Item4, Columna(Vista(frm, "grdCta"), "aNom"))
                Dim n As Integer
                Assert.Equal(c.Item3, Reporte(frm, n)(0))
                Assert.Equal(3, n)
            End Sub)
        Next
    End Sub

    <Fact>
    Public Sub Cancelaciones_PorMeseroYPorGerente()
        ' Report 12 is checked on the waiter column and 13 on the manager column, and the title
        ' must end with the matching word.
        For Each c In {(12, {"0001", "0002", "0004"}, "Mesero", {"JUAN PEREZ", "LUIS GOMEZ"}, "CancelacionesPorMeseroToolStripMenuItem"),
                       (13, {"0001", "0003", "0003"}, "Gerente", {"ANA LOPEZ", "JUAN PEREZ"}, "CancelacionesPorCajeroToolStripMenuItem")}
            MenuPrueba.Abrir(Of SyteRia.frmAvt_ConsultarCanc)(MenuDia(fx), c.Item5, Sub(frm)
                Dim dav = Vista(frm)
                Assert.Equal(c.Item2, Columna(dav, If(c.Item1 = 12, "aMea", "aGer")))
                ' Los nombres del mesero y del gerente salen de AvtEmp.
                Assert.Equal(c.Item4, {CStr(dav(0)("aNomMro")).Trim(), CStr(dav(0)("aNomGte")).Trim()})
                ' Three cancelled lines with 4 items and 170 across all locations. Location 2
                ' keeps one line with 2 items for 100, and location 3 has none.
                Assert.Equal({"3", "4", "170.00"}, {Texto(frm, "lblReg"), Texto(frm, "lblCan"), Texto(frm, "lblImp")})
                Localizacion(frm, "2")
                Assert.Equal({"1", "2", "100.00"}, {Texto(frm, "lblReg"), Texto(frm, "lblCan"), Texto(frm, "lblImp")})
                Localizacion(frm, "3")
                Assert.Equal({"0", "0", "0.00"}, {Texto(frm, "lblReg"), Texto(frm, "lblCan"), Texto(frm, "lblImp")})
                ' Clearing the location restores the full list before printing.
                Localizacion(frm, "")
                Dim n As Integer
                Assert.Equal("cyrCorrGte", Reporte(frm, n)(0))
                Assert.Equal(3, n)
                ' La casilla cambia a las correcciones.
                CType(frm.Controls.Find("chkVcr", True)(0), CheckBox).Checked = True
                Assert.Equal(1, Vista(frm).Count)
                Assert.Contains("Corre", frm.Text)
                Assert.EndsWith(c.Item3 & "    1 LOCAL 1", frm.Text)
            End Sub)
        Next
    End Sub

    <Fact>
    Public Sub PlusCancelados_NombresTotalesYLocalizacion()
        MenuPrueba.Abrir(Of SyteRia.frmAvt_ConsultarPluCanc)(MenuDia(fx), "PlusCanceladosToolStripMenuItem", Sub(frm)
            Dim dav = Vista(frm)
            Assert.Equal({"10101", "10102", "20101"}, Columna(dav, "aPlu"))
            Assert.Equal({"TACOS AL PASTOR", "REFRESCO DE COLA", "CERVEZA CLARA"}, Columna(dav, "aNol"))
            Assert.Equal({"3", "4", "170.00"}, {Texto(frm, "lblReg"), Texto(frm, "lblCan"), Texto(frm, "lblImp")})
            Localizacion(frm, "2")
            Assert.Equal({"1", "2", "100.00"}, {Texto(frm, "lblReg"), Texto(frm, "lblCan"), Texto(frm, "lblImp")})
            Localizacion(frm, "3")
            Assert.Equal({"0", "0", "0.00"}, {Texto(frm, "lblReg"), Texto(frm, "lblCan"), Texto(frm, "lblImp")})
            Localizacion(frm, "")
            ' Un comodín escrito en el nombre se busca tal cual.
            Dim txtNombre = frm.Controls.Find("txtNombre", True)(0)
            ' The asterisk is matched literally, so "CO*LA" does not find REFRESCO DE COLA.
            ' Emptying the name brings back all three rows before printing.
            txtNombre.Text = "CO*LA"
            Assert.Equal(0, Vista(frm).Count)
            txtNombre.Text = ""
            Dim n As Integer
            Assert.Equal("cyrLista", Reporte(frm, n)(0))
            Assert.Equal(3, n)
        End Sub)
    End Sub
End Class
