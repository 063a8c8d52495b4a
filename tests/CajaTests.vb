Imports System.Windows.Forms

' Reportes de caja sobre la venta del día: propinas (58, 59), transferencias (60, 64), entradas y salidas (62),
' anticipos y salidas de efectivo (69) y cuentas por cobrar (61).
<Collection("SqlServer")>
Public Class CajaTests
    ''' <summary>
    ''' The shared fixture that each test hands to MenuDia to build its menu.
    ''' </summary>
    ReadOnly fx As SqlServerFixture

    Sub New(f As SqlServerFixture)
        fx = f
    End Sub

    ''' <summary>
    ''' Returns the label texts in the order the names are given, so each assertion lists its
    ''' expected values in that same order.
    ''' </summary>
    Shared Function Totales(frm As Form, ParamArray nombres As String()) As String()
        Return nombres.Select(Function(n) Texto(frm, n)).ToArray()
    End Function

    <Fact>
    Public Sub Propinas_ResumenYDetalle()
        MenuPrueba.Abrir(Of SyteRia.frmAvt_ConsultarPropEmp)(MenuDia(fx), "PropinasResumenToolStripMenuItem", Sub(frm)
            Dim dav = Vista(frm)
            Assert.Equal({"0001", "0004"}, Columna(dav, "aMea"))
            Assert.Equal({"JUAN PEREZ", "EVA RUIZ"}, Columna(dav, "aNma"))
            ' Two waiters whose tips sum to 14.00. Location 2 keeps one record with 0.00, and
            ' location 3 has none.
            Assert.Equal({"14.00", "2"}, Totales(frm, "lblCan", "lblReg"))
            Localizacion(frm, "2")
            Assert.Equal({"0.00", "1"}, Totales(frm, "lblCan", "lblReg"))
            Localizacion(frm, "3")
            Assert.Equal({"0.00", "0"}, Totales(frm, "lblCan", "lblReg"))
            Localizacion(frm, "")
            ' Sólo tarjetas: las propinas de los pagos 92.
            CType(frm.Controls.Find("chkTar", True)(0), CheckBox).Checked = True
            Assert.Equal({"0001"}, Columna(Vista(frm), "aMea"))
            Assert.Equal({"14.00", "1"}, Totales(frm, "lblCan", "lblReg"))
            Dim n As Integer
            Dim lineas = Reporte(frm, n)
            ' The first report line is the class name, and exactly one line starts with Tarjeta
            ' and carries the card filter.
            Assert.Equal({"cyrCxc2e", "Tarjeta: SOLO TARJETAS DE CREDITO"}, {lineas(0), lineas.Single(Function(l) l.StartsWith("Tarjeta"))})
            Assert.Equal(1, n)
        End Sub)
        MenuPrueba.Abrir(Of SyteRia.frmAvt_ConsultarPropDet)(MenuDia(fx), "PropinasDetalleToolStripMenuItem", Sub(frm)
            ' One row per payment line, ordered by plu, each with its account folio.
            Assert.Equal({"91101", "92101", "93101"}, Columna(Vista(frm), "aPlu"))
            Assert.Equal({"000101", "000101", "000102"}, Columna(Vista(frm), "aFol"))
            Assert.Equal({"14.00", "464.00", "3"}, Totales(frm, "lblCan", "lblImp", "lblReg"))
            Localizacion(frm, "3")
            Assert.Equal({"0.00", "0.00", "0"}, Totales(frm, "lblCan", "lblImp", "lblReg"))
            Localizacion(frm, "")
            Dim n As Integer
            Assert.Equal("cyrCxc2", Reporte(frm, n)(0))
            Assert.Equal(3, n)
        End Sub)
    End Sub

    <Fact>
    Public Sub Transferencias_DeCuentasYDePlus()
        MenuPrueba.Abrir(Of SyteRia.frmAvt_ConsultarTransf)(MenuDia(fx), "TransferenciasDeCuentasToolStripMenuItem", Sub(frm)
            Dim dav = Vista(frm)
            ' Both transfers are listed with two short-name columns per row. Location 2 shows only
            ' the transfer of account 000012.
            Assert.Equal({"000099", "000098"}, Columna(dav, "aCt2"))
            Assert.Equal({"JUAN", "EVA"}, Columna(dav, "aNma"))
            Assert.Equal({"ANA", "JUAN"}, Columna(dav, "aNre"))
            Localizacion(frm, "2")
            Assert.Equal({"000012"}, Columna(Vista(frm), "aCta"))
            Localizacion(frm, "3")
            Assert.Equal("0", Texto(frm, "lblReg"))
            Localizacion(frm, "")
            ' Clearing the location brings back both transfers before printing.
            Assert.Equal("2", Texto(frm, "lblReg"))
            Dim n As Integer
            Assert.Equal("cyrLista", Reporte(frm, n)(0))
            Assert.Equal(2, n)
        End Sub)
        MenuPrueba.Abrir(Of SyteRia.frmAvt_ConsultarPlusTransf)(MenuDia(fx), "PlusTransferidosToolStripMenuItem", Sub(frm)
            ' Only one transferred plu; location 2 has none, so it shows 0.00 and no record.
            Assert.Equal({"TACOS AL PASTOR"}, Columna(Vista(frm), "aNol"))
            Assert.Equal({"50.00", "1"}, Totales(frm, "lblCan", "lblReg"))
            Localizacion(frm, "2")
            Assert.Equal({"0.00", "0"}, Totales(frm, "lblCan", "lblReg"))
            Localizacion(frm, "")
            Dim n As Integer
            Assert.Equal("cyrLista", Reporte(frm, n)(0))
            Assert.Equal(1, n)
        End Sub)
    End Sub

    <Fact>
    Public Sub EntradasYSalidas_HorasPorLocalizacion()
        MenuPrueba.Abrir(Of SyteRia.frmAvt_ConsultarEys)(MenuDia(fx), "EntradasYSalidasToolStripMenuItem", Sub(frm)
            Dim dav = Vista(frm)
            Assert.Equal({"JUAN PEREZ", "EVA RUIZ"}, Columna(dav, "aNol"))
            ' Hours are decimals: 8 + 4.5 = 12.5 across both people, and location 2 keeps only the
            ' 4.5.
            Assert.Equal({8D, 4.5D}, dav.Cast(Of DataRowView).Select(Function(r) CDec(r("aHrs"))))
            Assert.Equal({"12.50", "2"}, Totales(frm, "lblCan", "lblReg"))
            Localizacion(frm, "2")
            Assert.Equal({"4.50", "1"}, Totales(frm, "lblCan", "lblReg"))
            Localizacion(frm, "3")
            Assert.Equal({"0.00", "0"}, Totales(frm, "lblCan", "lblReg"))
            Localizacion(frm, "")
            Dim n As Integer
            Assert.Equal("cyrLista", Reporte(frm, n)(0))
            Assert.Equal(2, n)
        End Sub)
    End Sub

    <Fact>
    Public Sub AnticiposYSalidasDeEfectivo()
        MenuPrueba.Abrir(Of SyteRia.frmAvt_ConsultarAnticipos)(MenuDia(fx), "AnticiposToolStripMenuItem", Sub(frm)
            Dim dav = Vista(frm)
            ' El anticipo se muestra en positivo, con su memo y cómo se pagó.
            Assert.Equal({"BODA SABADO"}, Columna(dav, "aDe1"))
            ' The 300 advance splits into 200 in cash and 100 by card, and location 2 shows all
            ' zeros.
            Assert.Equal({"300.00", "200.00", "100.00", "1"}, Totales(frm, "lblAnt", "lblEfe", "lblTar", "lblReg"))
            Localizacion(frm, "2")
            Assert.Equal({"0.00", "0.00", "0.00", "0"}, Totales(frm, "lblAnt", "lblEfe", "lblTar", "lblReg"))
            Localizacion(frm, "")
            ' After clearing the location, only the advance and record labels are checked again.
            Assert.Equal({"300.00", "1"}, Totales(frm, "lblAnt", "lblReg"))
            Dim n As Integer
            Assert.Equal("cyrAnticipos", Reporte(frm, n)(0))
            Assert.Equal(1, n)
            ' La bitácora anota el reporte que se imprimió.
            Assert.StartsWith("Reporte: Anticipos", SyteRia.strActividad)
        End Sub)
        MenuPrueba.Abrir(Of SyteRia.frmAvt_ConsultarSalidas)(MenuDia(fx), "SalidasDeEfectivoToolStripMenuItem", Sub(frm)
            Assert.Equal({"PROVEEDOR"}, Columna(Vista(frm), "aNoc"))
            ' The cash-out is 80. Filtering to location 1 empties the list, so the cash-out
            ' belongs to another location.
            Assert.Equal({"80.00", "1"}, Totales(frm, "lblAnt", "lblReg"))
            Localizacion(frm, "1")
            Assert.Equal({"0.00", "0"}, Totales(frm, "lblAnt", "lblReg"))
            Localizacion(frm, "")
            Dim n As Integer
            Assert.Equal("cyrAnticipos", Reporte(frm, n)(0))
            Assert.Equal(1, n)
            Assert.StartsWith("Reporte: Salidas de Efectivo", SyteRia.strActividad)
        End Sub)
    End Sub

    <Fact>
    Public Sub CuentasPorCobrar_LasCuentasACredito()
        MenuPrueba.Abrir(Of SyteRia.frmAvt_ConsultarAnticipos)(MenuDia(fx), "CuentasPorCobrarToolStripMenuItem", Sub(frm)
            ' The advances form also serves receivables; this menu item sets modRep 61 and the
            ' window title.
            Assert.Equal(61, SyteRia.modRep)
            Assert.StartsWith("Sistema Auditoría de Ventas - Consultar Cuentas por Cobrar", frm.Text)
            Dim dav = Vista(frm)
            Assert.Equal({"000012"}, Columna(dav, "aCta"))
            Assert.Equal({"93101"}, Columna(dav, "aPlu"))
            ' The single credit account, 000012, carries 232.00 under 93101, and none of it is in
            ' location 1.
            Assert.Equal({"232.00", "1"}, Totales(frm, "lblAnt", "lblReg"))
            Localizacion(frm, "1")
            Assert.Equal({"0.00", "0"}, Totales(frm, "lblAnt", "lblReg"))
            Localizacion(frm, "")
            Dim n As Integer
            Assert.Equal("cyrCxc2", Reporte(frm, n)(0))
            Assert.Equal(1, n)
        End Sub)
    End Sub
End Class
