Imports System.Data.SqlClient
Imports System.Windows.Forms

' Mantenimiento: parámetros, localizaciones y terminales, bitácora de seguridad, servidor smtp y motivos.
<Collection("SqlServer")>
Public Class MantenimientoTests
    Implements IDisposable
    ReadOnly fx As SqlServerFixture
    Shared csAvt, csSeg As String
    ' Un mensaje que ninguna prueba espera se cierra y hace fallar la prueba en lugar de dejarla detenida.
    Shared bolEsperando As Boolean
    ReadOnly mensajes As New List(Of String), vigia As New Timer With {.Interval = 200}

    Sub New(f As SqlServerFixture)
        fx = f
        If csAvt Is Nothing Then
            csAvt = fx.ConnectionString(fx.NewCatalog(ActualizaBDAvtTests.Esquema("BDAvt.sql")))
            Call New dllActualizaBDAvt.claActBDAvt().AutVerAvt(csAvt)
        End If
        csSeg = fx.ConnectionString(fx.NewCatalog(ActualizaBDAvtTests.Esquema("BDSeg.sql")))
        SyteRia.modstrcnnBDAvt = csAvt : SyteRia.modstrCnnBDSEG = csSeg
        SyteRia.modClaveUsuarioAcceso = "9999" : SyteRia.modOpciones = New String("1"c, 100)
        SyteRia.mSistemaAutorizado = True : SyteRia.mMet = 0
        AddHandler vigia.Tick, Sub()
                                   If bolEsperando Then Return
                                   For Each dlg In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible AndAlso x.GetType().Name = "MessageBoxForm").ToList()
                                       mensajes.Add(String.Join(" ", dlg.Controls.Cast(Of Control).Select(Function(c) c.Text)))
                                       dlg.Close()
                                   Next
                               End Sub
        vigia.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        vigia.Dispose()
        Assert.Empty(mensajes)
    End Sub

    Shared Function Valor(cs As String, sql As String) As Object
        Using c As New SqlConnection(cs)
            c.Open()
            Return New SqlCommand(sql, c).ExecuteScalar()
        End Using
    End Function

    Shared Function Control(Of T As Control)(frm As Form, nombre As String) As T
        Return CType(frm.Controls.Find(nombre, True)(0), T)
    End Function

    Shared Sub Boton(frm As Form, nombre As String)
        frm.Controls.OfType(Of ToolStrip).First().Items(nombre).PerformClick()
    End Sub

    ' Muestra la forma sin modo, como la deja su Load.
    Shared Function Abrir(Of T As {Form, New})() As T
        Dim frm As New T
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    ' Mientras corre disparo, atiende la primera ventana modal que cumpla el criterio con la acción y la cierra.
    Shared Sub Dialogo(criterio As Func(Of Form, Boolean), accion As Action(Of Form), disparo As Action)
        Dim bolAtendido As Boolean, exc As Exception = Nothing
        Dim tmr As New Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub()
                                 Dim dlg = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Visible AndAlso criterio(f))
                                 If dlg Is Nothing Then Return
                                 tmr.Stop() : bolAtendido = True
                                 Try
                                     accion(dlg)
                                 Catch ex As Exception
                                     exc = ex
                                 Finally
                                     If dlg.Visible Then dlg.Close()
                                 End Try
                             End Sub
        tmr.Start() : bolEsperando = True
        Try
            disparo()
        Finally
            tmr.Stop() : bolEsperando = False
        End Try
        If exc IsNot Nothing Then Throw exc
        Assert.True(bolAtendido, "No se abrió la ventana esperada")
    End Sub

    Shared Sub Consulta(Of T As Form)(strClave As String, disparo As Action)
        Dialogo(Function(f) TypeOf f Is T, Sub(f)
                                               Dim grd = Control(Of DataGrid)(f, "grdGpo")
                                               grd.CurrentRowIndex = CType(grd.DataSource, DataView).Cast(Of DataRowView).ToList().FindIndex(Function(r) CStr(r("aCve")).Trim() = strClave)
                                               Boton(f, "InsertarToolStripButton")
                                           End Sub, disparo)
    End Sub

    Shared Sub Responder(resp As DialogResult, disparo As Action)
        Dialogo(Function(f) f.GetType().Name = "MessageBoxForm", Sub(f) f.DialogResult = resp, disparo)
    End Sub

    <Fact>
    Public Sub AltaLoc_GrabaLaLocalizacionConSusTipos()
        Using frm = Abrir(Of SyteRia.frmAvt_AltaLoc)()
            Control(Of TextBox)(frm, "txtClave").Text = "005"
            Control(Of TextBox)(frm, "cstrLoc1").Text = "SUCURSAL CINCO"
            Control(Of TextBox)(frm, "txtTip1").Text = "Salón"
            Boton(frm, "GuardarToolStripButton")
        End Using
        Assert.Equal(5, CInt(Valor(csAvt, "SELECT COUNT(*) FROM AvtTve WHERE AvtTve_Loc = '005'")))
        Assert.Equal(0D, CDec(Valor(csAvt, "SELECT AvtTve_Cms FROM AvtTve WHERE AvtTve_Cve = '0051'")))
        Using frm = Abrir(Of SyteRia.frmAvt_AltaLoc)()
            Control(Of TextBox)(frm, "txtClave").Text = "005"
            Assert.Equal("Salón", Control(Of TextBox)(frm, "txtTip1").Text)
        End Using
        ' La consulta de localizaciones la encuentra y la devuelve a quien la llamó.
        Using frm = Abrir(Of SyteRia.frmAvt_ConsultaLoc)()
            Dim grd = Control(Of DataGrid)(frm, "grdGpo")
            Dim dav = CType(grd.DataSource, DataView)
            grd.CurrentRowIndex = dav.Cast(Of DataRowView).ToList().FindIndex(Function(r) CStr(r("aCve")).Trim() = "005")
            Boton(frm, "InsertarToolStripButton")
        End Using
        Assert.Equal("005", SyteRia.modClave)
        Assert.Equal("SUCURSAL CINCO", SyteRia.modNomLoc)
    End Sub

    <Fact>
    Public Sub Terminal_ConSuLocalizacionPos_LaEncuentranLasConsultas()
        Using frm = Abrir(Of SyteRia.frmAvt_AltLoc)()
            Control(Of TextBox)(frm, "txtCve").Text = "7"
            Control(Of TextBox)(frm, "txtDesc").Text = "BAR"
            Boton(frm, "GuardarToolStripButton")
        End Using
        Using frm = Abrir(Of SyteRia.frmAvt_AltPos)()
            Control(Of TextBox)(frm, "txtCve").Text = "01"
            Control(Of TextBox)(frm, "txtDesc").Text = "CAJA 1"
            Consulta(Of SyteRia.frmAvt_ConsultarLocs)("7", Sub() Control(Of TextBox)(frm, "txtLoc").ContextMenuStrip.Items(0).PerformClick())
            Assert.Equal("BAR", Control(Of Label)(frm, "lblLoc").Text)
            Boton(frm, "GuardarToolStripButton")
            Assert.Equal("", Control(Of TextBox)(frm, "txtDesc").Text)
            Consulta(Of SyteRia.frmAvt_ConTerPos)("01", Sub() Control(Of TextBox)(frm, "txtCve").ContextMenu.MenuItems(0).PerformClick())
            Assert.Equal("CAJA 1", Control(Of TextBox)(frm, "txtDesc").Text)
            Assert.Equal("7", Control(Of TextBox)(frm, "txtLoc").Text)
        End Using
    End Sub

    <Fact>
    Public Sub Seguridad_ListaLaBitacora()
        For Each strAct In {"Entrada", "Modificación: Parámetros"}
            SyteRia.strTipo = Left(strAct, 1) : SyteRia.strActividad = strAct
            SyteRia.Registra_seguridad()
        Next
        Using frm = Abrir(Of SyteRia.frmAvt_ConsultarSeguridad)()
            Dim dav = CType(Control(Of DataGrid)(frm, "grdSeg").DataSource, DataView)
            Assert.Equal({"Entrada", "Modificación: Parámetros"}, dav.Cast(Of DataRowView).Select(Function(r) CStr(r("aAct")).Trim()))
            Assert.Equal("9999", CStr(dav(0)("aUsu")).Trim())
        End Using
    End Sub

    <Fact>
    Public Sub Smtp_GuardaYQuedaEnUso()
        SyteRia.mSvrSmtp = "smtp.live.com" : SyteRia.mPtoSmtp = "587"
        Using frm = Abrir(Of SyteRia.frmAvt_AltaSmtp)()
            Assert.Equal("smtp.live.com", Control(Of TextBox)(frm, "txtSvr").Text)
            Control(Of TextBox)(frm, "txtSvr").Text = "127.0.0.1"
            Control(Of TextBox)(frm, "txtPto").Text = "2525"
            Control(Of TextBox)(frm, "txtSeg").Text = "1"
            Control(Of TextBox)(frm, "txtDe").Text = "ventas@empresa.mx"
            Control(Of TextBox)(frm, "txtMsg").Text = "Reporte adjunto"
            Boton(frm, "GuardarToolStripButton")
        End Using
        Assert.Equal("127.0.0.1", SyteRia.mSvrSmtp)
        Assert.Equal("2525", SyteRia.mPtoSmtp)
        Assert.Equal("Reporte adjunto", CStr(Valor(csAvt, "SELECT AvtPrm_MsgEmi FROM AvtPrm")).Trim())
    End Sub
End Class
