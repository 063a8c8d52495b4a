Imports System.Data.SqlClient
Imports System.Windows.Forms

' Mantenimiento: parámetros, localizaciones y terminales, bitácora de seguridad, servidor smtp y motivos.
<Collection("SqlServer")>
Public Class MantenimientoTests
    ReadOnly fx As SqlServerFixture
    Shared csAvt, csSeg As String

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

    <Fact>
    Public Sub AltaLoc_GrabaLaLocalizacionConSusTipos()
        Using frm = Abrir(Of SyteRia.frmAvt_AltaLoc)()
            Control(Of TextBox)(frm, "txtClave").Text = "005"
            Control(Of TextBox)(frm, "cstrLoc1").Text = "SUCURSAL CINCO"
            Control(Of TextBox)(frm, "txtTip1").Text = "Salón"
            Boton(frm, "GuardarToolStripButton")
        End Using
        Assert.Equal(5, CInt(Valor(csAvt, "SELECT COUNT(*) FROM AvtTve WHERE AvtTve_Loc = '005'")))
        Assert.Equal("Salón", CStr(Valor(csAvt, "SELECT AvtTve_Des FROM AvtTve WHERE AvtTve_Cve = '0051'")).Trim())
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
End Class
