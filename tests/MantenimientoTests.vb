Imports System.Data.SqlClient
Imports System.Windows.Forms

' Mantenimiento por el menú: parámetros, localizaciones y terminales, bitácora de seguridad, servidor smtp y
' motivos de cancelación.
<Collection("SqlServer")>
Public Class MantenimientoTests
    ReadOnly fx As SqlServerFixture
    ''' <summary>
    ''' Shared, so BDAvt is created and updated once for the class.
    ''' </summary>
    Shared csAvt As String
    ''' <summary>
    ''' A new BDSeg catalog for each test, so its security log holds only the login entry of that
    ''' test when it starts.
    ''' </summary>
    ReadOnly csSeg As String

    Sub New(f As SqlServerFixture)
        fx = f
        If csAvt Is Nothing Then
            csAvt = fx.ConnectionString(fx.NewCatalog(ActualizaBDAvtTests.Esquema("BDAvt.sql")))
            ' The update loads the nine cancellation reasons that Motivos_SeDanDeAltaUnaVez finds
            ' at first.
            Call New dllActualizaBDAvt.claActBDAvt().AutVerAvt(csAvt)
        End If
        csSeg = fx.ConnectionString(fx.NewCatalog(ActualizaBDAvtTests.Esquema("BDSeg.sql")))
    End Sub

    ' El menú tras el arranque, con sus catálogos.
    Function Menu(Optional strUsuario As String = "9999") As SyteRia.frmAvt_MenuPrincipal
        Return MenuPrueba.Menu(csAvt, csSeg, strUsuario)
    End Function

    Shared Function Valor(cs As String, sql As String) As Object
        Using c As New SqlConnection(cs)
            c.Open()
            Return New SqlCommand(sql, c).ExecuteScalar()
        End Using
    End Function

    ''' <summary>
    ''' Searches nested containers and takes the first match; with no match, indexing the empty
    ''' result throws.
    ''' </summary>
    Shared Function Control(Of T As Control)(frm As Form, nombre As String) As T
        Return CType(frm.Controls.Find(nombre, True)(0), T)
    End Function

    ''' <summary>
    ''' Looks only at ToolStrips placed directly on the form and takes the first one; an unknown
    ''' item name gives Nothing.
    ''' </summary>
    Shared Function Boton(frm As Form, nombre As String) As ToolStripItem
        Return frm.Controls.OfType(Of ToolStrip).First().Items(nombre)
    End Function

    ' Corre accion y elige strClave en la consulta T que abre.
    Shared Sub Consulta(Of T As Form)(strClave As String, accion As Action)
        MenuPrueba.Esperar(Of T)(Sub(c)
                                     Dim grd = Control(Of DataGrid)(c, "grdGpo")
                                     ' Selects the grid row whose trimmed aCve equals strClave
                                     ' (FindIndex gives -1 if none), and Insertar then accepts
                                     ' that row.
                                     grd.CurrentRowIndex = CType(grd.DataSource, DataView).Cast(Of DataRowView).ToList().FindIndex(Function(r) CStr(r("aCve")).Trim() = strClave)
                                     Boton(c, "InsertarToolStripButton").PerformClick()
                                 End Sub, accion)
    End Sub

    ' Corre accion y contesta resp al mensaje que muestra; devuelve su texto.
    Shared Function Responder(resp As DialogResult, accion As Action) As String
        Dim strTexto As String = Nothing
        MenuPrueba.Esperar(Of Form)(Sub(m)
                                        strTexto = MenuPrueba.TextoMensaje(m)
                                        m.DialogResult = resp
                                    End Sub, accion, Function(m) m.GetType().Name = "MessageBoxForm")
        Return strTexto
    End Function

    <Fact>
    Public Sub Parametros_GuardaYReabre()
        Dim menu = Me.Menu()
        MenuPrueba.Abrir(Of SyteRia.frmAvt_ManParametros)(menu, "ParámetrosToolStripMenuItem", Sub(frm)
            ' Location 1 is chosen through the consultation that btnLoc opens.
            Consulta(Of SyteRia.frmAvt_ConsultaLoc)("1", Sub() Control(Of Button)(frm, "btnLoc").PerformClick())
            Assert.Equal("LOCAL 1", Control(Of Label)(frm, "lblNombreLoc").Text)
            Control(Of CheckBox)(frm, "chkHp").Checked = True
            Control(Of TextBox)(frm, "txt91").Text = "CONTADO"
            Boton(frm, "GuardarToolStripButton").PerformClick()
            ' Saving hides the form instead of leaving it open.
            Assert.False(frm.Visible)
        End Sub)
        ' Checking chkHp sets the seventh character of the AvtPrm_VecAvt flags to 1.
        Assert.Equal("1", Mid(CStr(Valor(csAvt, "SELECT AvtPrm_VecAvt FROM AvtPrm")), 7, 1))
        ' La ciudad y el RFC de la localización elegida se guardan cada uno en su columna.
        Assert.Equal({"-", "XAXX010101000"}, {CStr(Valor(csAvt, "SELECT AvtPrm_Ciu FROM AvtPrm")).Trim(), CStr(Valor(csAvt, "SELECT AvtPrm_Rfc FROM AvtPrm")).Trim()})
        MenuPrueba.Abrir(Of SyteRia.frmAvt_ManParametros)(menu, "ParámetrosToolStripMenuItem", Sub(frm)
            Assert.True(Control(Of CheckBox)(frm, "chkHp").Checked)
            Assert.Equal("CONTADO", Control(Of TextBox)(frm, "txt91").Text)
            Assert.Equal("1", Control(Of Label)(frm, "lblNumLoc").Text.Trim())
        End Sub)
        ' One log entry for the change, counted only from this test because BDSeg is new for each
        ' test.
        Assert.Equal(1, CInt(Valor(csSeg, "SELECT COUNT(*) FROM SegBitacora WHERE SegBitacora_Actividad = 'Modificación: Parámetros'")))
    End Sub

    <Fact>
    Public Sub Parametros_BotonesSegunOpcionesYAutorizacion()
        Using c As New SqlConnection(csSeg)
            c.Open()
            ' The options row holds 80 '1' characters followed by '01'; the menu is then started
            ' as user 7777.
            Call New SqlCommand("INSERT INTO SegOpciones VALUES ('77771', 'SIN SUCURSAL', '" & New String("1"c, 80) & "01')", c).ExecuteNonQuery()
        End Using
        Dim menu = Me.Menu("7777")
        MenuPrueba.Abrir(Of SyteRia.frmAvt_ManParametros)(menu, "ParámetrosToolStripMenuItem", Sub(frm)
            Assert.False(Boton(frm, "AltaLocToolStripButton1").Enabled)
            ' Transferir trae la venta de una fecha con la forma de instalar que elige la bandera 22 (SiePdv).
            MenuPrueba.Esperar(Of SyteRia.frmAvt_InstVenta2)(Sub(inst) Return, Sub() Boton(frm, "TransferirToolStripButton").PerformClick())
        End Sub)
        ' Menu sets mSistemaAutorizado back to True on each call, so this change affects only the
        ' forms opened after it.
        SyteRia.mSistemaAutorizado = False
        MenuPrueba.Abrir(Of SyteRia.frmAvt_ManParametros)(menu, "ParámetrosToolStripMenuItem", Sub(frm) Assert.False(Boton(frm, "TransferirToolStripButton").Enabled))
    End Sub

    <Fact>
    Public Sub Sucursal_SeGrabaConSusTiposYLaEncuentraLaConsulta()
        Dim menu = Me.Menu()
        MenuPrueba.Abrir(Of SyteRia.frmAvt_ManParametros)(menu, "ParámetrosToolStripMenuItem", Sub(par)
            MenuPrueba.Esperar(Of SyteRia.frmAvt_AltaLoc)(Sub(frm)
                Control(Of TextBox)(frm, "txtClave").Text = "005"
                Control(Of TextBox)(frm, "cstrLoc1").Text = "SUCURSAL CINCO"
                Control(Of TextBox)(frm, "txtTip1").Text = "Salón"
                Boton(frm, "GuardarToolStripButton").PerformClick()
                ' Typing the key again reloads the saved record, which shows its type again.
                Control(Of TextBox)(frm, "txtClave").Text = "005"
                Assert.Equal("Salón", Control(Of TextBox)(frm, "txtTip1").Text)
                ' Al modificarla, el plu del tipo de venta también se graba.
                Control(Of TextBox)(frm, "txtPlu1").Text = "11109"
                Boton(frm, "GuardarToolStripButton").PerformClick()
            End Sub, Sub() Boton(par, "AltaLocToolStripButton1").PerformClick())
        End Sub)
        ' The type key is the location key followed by the type number: 005 and 1 give 0051.
        Assert.Equal("11109", CStr(Valor(csAvt, "SELECT AvtTve_Plu FROM AvtTve WHERE AvtTve_Cve = '0051'")).Trim())
        ' Five type rows are written for the location, although only the first one was filled in.
        Assert.Equal(5, CInt(Valor(csAvt, "SELECT COUNT(*) FROM AvtTve WHERE AvtTve_Loc = '005'")))
        Assert.Equal(0D, CDec(Valor(csAvt, "SELECT AvtTve_Cms FROM AvtTve WHERE AvtTve_Cve = '0051'")))
        ' Choosing 005 in the consultation sets modClave and modNomLoc.
        Consulta(Of SyteRia.frmAvt_ConsultaLoc)("005", Sub() MenuPrueba.Opcion(menu, "ConsultarLocalizacionesToolStripMenuItem").PerformClick())
        Assert.Equal("005", SyteRia.modClave)
        Assert.Equal("SUCURSAL CINCO", SyteRia.modNomLoc)
    End Sub

    <Fact>
    Public Sub Terminal_ConSuLocalizacionPos_LaEncuentranLasConsultas()
        Dim menu = Me.Menu()
        MenuPrueba.Abrir(Of SyteRia.frmAvt_ManParametros)(menu, "ParámetrosToolStripMenuItem", Sub(par)
            ' Las terminales y sus localizaciones se habilitan con la localización de la tabla pos.
            Responder(DialogResult.OK, Sub() Control(Of CheckBox)(par, "chkLocPos").Checked = True)
            MenuPrueba.Esperar(Of SyteRia.frmAvt_AltLoc)(Sub(frm)
                Control(Of TextBox)(frm, "txtCve").Text = "7"
                Control(Of TextBox)(frm, "txtDesc").Text = "BAR"
                Boton(frm, "GuardarToolStripButton").PerformClick()
            End Sub, Sub() Boton(par, "AltaLocPosToolStripButton").PerformClick())
            MenuPrueba.Esperar(Of SyteRia.frmAvt_AltPos)(Sub(frm)
                Control(Of TextBox)(frm, "txtCve").Text = "01"
                Control(Of TextBox)(frm, "txtDesc").Text = "CAJA 1"
                ' The first item of the txtLoc context menu opens the location consultation;
                ' choosing 7 fills lblLoc with its description.
                Consulta(Of SyteRia.frmAvt_ConsultarLocs)("7", Sub() Control(Of TextBox)(frm, "txtLoc").ContextMenuStrip.Items(0).PerformClick())
                Assert.Equal("BAR", Control(Of Label)(frm, "lblLoc").Text)
                Boton(frm, "GuardarToolStripButton").PerformClick()
                ' After saving, the fields are cleared for the next terminal.
                Assert.Equal("", Control(Of TextBox)(frm, "txtDesc").Text)
                ' txtCve uses an older ContextMenu, not a ContextMenuStrip; choosing 01 reloads
                ' the saved terminal with its location 7.
                Consulta(Of SyteRia.frmAvt_ConTerPos)("01", Sub() Control(Of TextBox)(frm, "txtCve").ContextMenu.MenuItems(0).PerformClick())
                Assert.Equal("CAJA 1", Control(Of TextBox)(frm, "txtDesc").Text)
                Assert.Equal("7", Control(Of TextBox)(frm, "txtLoc").Text)
            End Sub, Sub() Boton(par, "AltaTerminalToolStripButton").PerformClick())
        End Sub)
    End Sub

    <Fact>
    Public Sub Seguridad_ListaYBorraLaBitacora()
        Dim menu = Me.Menu()
        MenuPrueba.Abrir(Of SyteRia.frmAvt_ConsultarSeguridad)(menu, "ConsultarSeguridadToolStripMenuItem", Sub(frm)
            Dim dav = CType(Control(Of DataGrid)(frm, "grdSeg").DataSource, DataView)
            ' The only entry is the login of user 9999 that Menu performs.
            Assert.Equal("E", CStr(Assert.Single(dav.Cast(Of DataRowView))("aTip")).Trim())
            Assert.Equal("9999", CStr(dav(0)("aUsu")).Trim())
        End Sub)
        ' Answering No leaves the log as it was.
        Responder(DialogResult.No, Sub() MenuPrueba.Opcion(menu, "BorrarSeguridadToolStripMenuItem").PerformClick())
        Assert.Equal(1, CInt(Valor(csSeg, "SELECT COUNT(*) FROM SegBitacora")))
        ' Answering Yes clears the log and leaves a single entry of type B for the deletion.
        Responder(DialogResult.Yes, Sub() MenuPrueba.Opcion(menu, "BorrarSeguridadToolStripMenuItem").PerformClick())
        Assert.Equal("B", CStr(Valor(csSeg, "SELECT SegBitacora_Tipo FROM SegBitacora")).Trim())
        Assert.Equal(1, CInt(Valor(csSeg, "SELECT COUNT(*) FROM SegBitacora")))
    End Sub

    <Fact>
    Public Sub Smtp_SeGuardaYLoLeeLeerParametros()
        Dim menu = Me.Menu()
        MenuPrueba.Abrir(Of SyteRia.frmAvt_AltaSmtp)(menu, "AltaDeServidorSmtpEmisorYMToolStripMenuItem", Sub(frm)
            Control(Of TextBox)(frm, "txtSvr").Text = "127.0.0.1"
            Control(Of TextBox)(frm, "txtPto").Text = "2525"
            Control(Of TextBox)(frm, "txtSeg").Text = "1"
            Control(Of TextBox)(frm, "txtDe").Text = "ventas@empresa.mx"
            Control(Of TextBox)(frm, "txtMsg").Text = "Reporte adjunto"
            Boton(frm, "GuardarToolStripButton").PerformClick()
        End Sub)
        ' El correo del sistema los usa desde ya, y el siguiente arranque los vuelve a leer de AvtPrm.
        Assert.Equal("127.0.0.1", SyteRia.mSvrSmtp)
        ' Cleared so Leer_Parametros has to read the saved values back from AvtPrm.
        SyteRia.mSvrSmtp = "" : SyteRia.mPtoSmtp = "" : SyteRia.mMsgEmi = ""
        MenuPrueba.Privado(menu, "Leer_Parametros")
        Assert.Equal({"127.0.0.1", "2525", "1", "ventas@empresa.mx", "Reporte adjunto"}, {SyteRia.mSvrSmtp, SyteRia.mPtoSmtp, SyteRia.mSegSmtp, SyteRia.mDeEmi, SyteRia.mMsgEmi})
    End Sub

    <Fact>
    Public Sub Motivos_SeDanDeAltaUnaVez()
        Dim itm = MenuPrueba.Opcion(Me.Menu(), "EnsajeToolStripMenuItem")
        ' La actualización de BDAvt ya los dio de alta: no se repiten.
        Assert.Contains("ya están", Responder(DialogResult.OK, Sub() itm.PerformClick()))
        Assert.Equal(9, CInt(Valor(csAvt, "SELECT COUNT(*) FROM AvtMoc")))
        ' A DELETE run through ExecuteScalar, whose result is ignored.
        Valor(csAvt, "DELETE FROM AvtMoc")
        Assert.Equal("Motivos de cancelación dados de alta.", Responder(DialogResult.OK, Sub() itm.PerformClick()))
        ' The distinct count equals the row count, so the nine reasons are added once each.
        Assert.Equal(9, CInt(Valor(csAvt, "SELECT COUNT(DISTINCT AvtMoc_Cve) FROM AvtMoc")))
        Assert.Equal(9, CInt(Valor(csAvt, "SELECT COUNT(*) FROM AvtMoc")))
        Assert.Equal("NO GUSTO", CStr(Valor(csAvt, "SELECT AvtMoc_Des FROM AvtMoc WHERE AvtMoc_Cve = '9'")).Trim())
    End Sub
End Class
