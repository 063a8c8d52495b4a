Imports System.Windows.Forms

' Reportes de caja sobre la venta del día: propinas (58, 59), transferencias (60, 64), entradas y salidas (62),
' anticipos y salidas de efectivo (69) y cuentas por cobrar (61).
<Collection("SqlServer")>
Public Class CajaTests
    ReadOnly fx As SqlServerFixture

    Sub New(f As SqlServerFixture)
        fx = f
    End Sub

    Shared Function Totales(frm As Form, ParamArray nombres As String()) As String()
        Return nombres.Select(Function(n) Texto(frm, n)).ToArray()
    End Function

    <Fact>
    Public Sub Propinas_ResumenYDetalle()
        Using frm = Abrir(Of SyteRia.frmAvt_ConsultarPropEmp)(fx, 58)
            Dim dav = Vista(frm)
            Assert.Equal({"0001", "0004"}, Columna(dav, "aMea"))
            Assert.Equal({"JUAN PEREZ", "EVA RUIZ"}, Columna(dav, "aNma"))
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
            Dim lineas = Imprimir(frm, n)
            Assert.Equal({"cyrCxc2e", "Tarjeta: SOLO TARJETAS DE CREDITO"}, {lineas(0), lineas.Single(Function(l) l.StartsWith("Tarjeta"))})
            Assert.Equal(1, n)
        End Using
        Using frm = Abrir(Of SyteRia.frmAvt_ConsultarPropDet)(fx, 59)
            Assert.Equal({"91101", "92101", "93101"}, Columna(Vista(frm), "aPlu"))
            Assert.Equal({"000101", "000101", "000102"}, Columna(Vista(frm), "aFol"))
            Assert.Equal({"14.00", "464.00", "3"}, Totales(frm, "lblCan", "lblImp", "lblReg"))
            Localizacion(frm, "3")
            Assert.Equal({"0.00", "0.00", "0"}, Totales(frm, "lblCan", "lblImp", "lblReg"))
            Localizacion(frm, "")
            Dim n As Integer
            Assert.Equal("cyrCxc2", Imprimir(frm, n)(0))
            Assert.Equal(3, n)
        End Using
    End Sub

    <Fact>
    Public Sub Transferencias_DeCuentasYDePlus()
        Using frm = Abrir(Of SyteRia.frmAvt_ConsultarTransf)(fx, 60)
            Dim dav = Vista(frm)
            Assert.Equal({"000099", "000098"}, Columna(dav, "aCt2"))
            Assert.Equal({"JUAN", "EVA"}, Columna(dav, "aNma"))
            Assert.Equal({"ANA", "JUAN"}, Columna(dav, "aNre"))
            Localizacion(frm, "2")
            Assert.Equal({"000012"}, Columna(Vista(frm), "aCta"))
            Localizacion(frm, "3")
            Assert.Equal("0", Texto(frm, "lblReg"))
            Localizacion(frm, "")
            Assert.Equal("2", Texto(frm, "lblReg"))
            Dim n As Integer
            Assert.Equal("cyrLista", Imprimir(frm, n)(0))
            Assert.Equal(2, n)
        End Using
        Using frm = Abrir(Of SyteRia.frmAvt_ConsultarPlusTransf)(fx, 64)
            Assert.Equal({"TACOS AL PASTOR"}, Columna(Vista(frm), "aNol"))
            Assert.Equal({"50.00", "1"}, Totales(frm, "lblCan", "lblReg"))
            Localizacion(frm, "2")
            Assert.Equal({"0.00", "0"}, Totales(frm, "lblCan", "lblReg"))
            Localizacion(frm, "")
            Dim n As Integer
            Assert.Equal("cyrLista", Imprimir(frm, n)(0))
            Assert.Equal(1, n)
        End Using
    End Sub

    <Fact>
    Public Sub EntradasYSalidas_HorasPorLocalizacion()
        Using frm = Abrir(Of SyteRia.frmAvt_ConsultarEys)(fx, 62)
            Dim dav = Vista(frm)
            Assert.Equal({"JUAN PEREZ", "EVA RUIZ"}, Columna(dav, "aNol"))
            Assert.Equal({8D, 4.5D}, dav.Cast(Of DataRowView).Select(Function(r) CDec(r("aHrs"))))
            Assert.Equal({"12.50", "2"}, Totales(frm, "lblCan", "lblReg"))
            Localizacion(frm, "2")
            Assert.Equal({"4.50", "1"}, Totales(frm, "lblCan", "lblReg"))
            Localizacion(frm, "3")
            Assert.Equal({"0.00", "0"}, Totales(frm, "lblCan", "lblReg"))
            Localizacion(frm, "")
            Dim n As Integer
            Assert.Equal("cyrLista", Imprimir(frm, n)(0))
            Assert.Equal(2, n)
        End Using
    End Sub

    <Fact>
    Public Sub AnticiposYSalidasDeEfectivo()
        Using frm = Abrir(Of SyteRia.frmAvt_ConsultarAnticipos)(fx, 69)
            Dim dav = Vista(frm)
            ' El anticipo se muestra en positivo, con su memo y cómo se pagó.
            Assert.Equal({"BODA SABADO"}, Columna(dav, "aDe1"))
            Assert.Equal({"300.00", "200.00", "100.00", "1"}, Totales(frm, "lblAnt", "lblEfe", "lblTar", "lblReg"))
            Localizacion(frm, "2")
            Assert.Equal({"0.00", "0.00", "0.00", "0"}, Totales(frm, "lblAnt", "lblEfe", "lblTar", "lblReg"))
            Localizacion(frm, "")
            Assert.Equal({"300.00", "1"}, Totales(frm, "lblAnt", "lblReg"))
            Dim n As Integer
            Assert.Equal("cyrAnticipos", Imprimir(frm, n)(0))
            Assert.Equal(1, n)
        End Using
        Using frm = Abrir(Of SyteRia.frmAvt_ConsultarSalidas)(fx, 69)
            Assert.Equal({"PROVEEDOR"}, Columna(Vista(frm), "aNoc"))
            Assert.Equal({"80.00", "1"}, Totales(frm, "lblAnt", "lblReg"))
            Localizacion(frm, "1")
            Assert.Equal({"0.00", "0"}, Totales(frm, "lblAnt", "lblReg"))
            Localizacion(frm, "")
            Dim n As Integer
            Assert.Equal("cyrAnticipos", Imprimir(frm, n)(0))
            Assert.Equal(1, n)
        End Using
    End Sub

    <Fact>
    Public Sub CuentasPorCobrar_LasCuentasACredito()
        Using frm = Abrir(Of SyteRia.frmAvt_ConsultarAnticipos)(fx, 61)
            Assert.StartsWith("Sistema Auditoría de Ventas - Consultar Cuentas por Cobrar", frm.Text)
            Dim dav = Vista(frm)
            Assert.Equal({"000012"}, Columna(dav, "aCta"))
            Assert.Equal({"93101"}, Columna(dav, "aPlu"))
            Assert.Equal({"232.00", "1"}, Totales(frm, "lblAnt", "lblReg"))
            Localizacion(frm, "1")
            Assert.Equal({"0.00", "0"}, Totales(frm, "lblAnt", "lblReg"))
            Localizacion(frm, "")
            Dim n As Integer
            Assert.Equal("cyrCxc2", Imprimir(frm, n)(0))
            Assert.Equal(1, n)
        End Using
    End Sub
End Class
