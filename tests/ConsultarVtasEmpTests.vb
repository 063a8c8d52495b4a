Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports CrystalDecisions.Windows.Forms

' Ventas por empresa (modRep 27) sobre una venta instalada con dos localizaciones, en formato Pdv (AvtPrm).
<Collection("SqlServer")>
Public Class ConsultarVtasEmpTests
    ReadOnly fx As SqlServerFixture
    Shared cs As String

    Sub New(f As SqlServerFixture)
        fx = f
        If cs IsNot Nothing Then Return
        cs = fx.ConnectionString(fx.NewCatalog(ActualizaBDAvtTests.Esquema("BDAvt.sql")))
        Call New dllActualizaBDAvt.claActBDAvt().AutVerAvt(cs)
        ' Cuentas: P0001 (tipo 1) y P0002 (tipo 2) en la localización 1, P0003 (tipo 1) en la 2. Cada renglón va a
        ' AvtPlu y a AvtPlus, como los graba la instalación de la venta.
        Dim renglones = {"'10101', 'TACOS', 200, 0, '1', 'P0001'", "'20101', 'REFRESCO', 100, 0, '1', 'P0001'",
                         "'91101', 'EFECTIVO', 210, 10, '1', 'P0001'", "'92101', 'VISA', 65, 15, '1', 'P0001'",
                         "'94101', 'CORTESIA', 50, 0, '1', 'P0001'",
                         "'10102', 'TORTA', 150, 0, '1', 'P0002'", "'92101', 'VISA', 150, 0, '1', 'P0002'",
                         "'10101', 'TACOS', 120, 0, '2', 'P0003'", "'20101', 'REFRESCO', 80, 0, '2', 'P0003'",
                         "'91101', 'EFECTIVO', 220, 20, '2', 'P0003'",
                         "'91101', 'EntEfe', 50, 0, '1', 'P0004'", "'91101', 'SalEfe', -30, 0, '2', 'P0005'"}
        Using c As New SqlConnection(cs)
            c.Open()
            Dim sqls As New List(Of String) From {
                "UPDATE AvtLoc SET AvtLoc_VecSup = '01000000'",
                "INSERT INTO AvtLocPos VALUES ('1', 'CENTRO')", "INSERT INTO AvtLocPos VALUES ('2', 'NORTE')",
                "INSERT INTO AvtCta (AvtCta_Cta, AvtCta_Fec, AvtCta_Per, AvtCta_Car, AvtCta_Iva, AvtCta_Cam, AvtCta_Fol, AvtCta_Loc, AvtCta_Ptr, AvtCta_Tip) VALUES ('000011', '20261214', 3, 300, 0, 0, 'F00001', '1', 'P0001', 1)",
                "INSERT INTO AvtCta (AvtCta_Cta, AvtCta_Fec, AvtCta_Per, AvtCta_Car, AvtCta_Iva, AvtCta_Cam, AvtCta_Fol, AvtCta_Loc, AvtCta_Ptr, AvtCta_Tip) VALUES ('000012', '20261214', 2, 150, 0, 0, 'F00002', '1', 'P0002', 2)",
                "INSERT INTO AvtCta (AvtCta_Cta, AvtCta_Fec, AvtCta_Per, AvtCta_Car, AvtCta_Iva, AvtCta_Cam, AvtCta_Fol, AvtCta_Loc, AvtCta_Ptr, AvtCta_Tip) VALUES ('000021', '20261214', 4, 200, 0, 0, 'F00003', '2', 'P0003', 1)"}
            For Each t In {"AvtPlu", "AvtPlus"}
                For Each r In renglones
                    sqls.Add($"INSERT INTO {t} ({t}_Plu, {t}_Noc, {t}_Imp, {t}_Pro, {t}_Loc, {t}_Ptr, {t}_Can, {t}_Fec) VALUES ({r}, 1, '20261214')")
                Next
            Next
            For Each strSql In sqls
                Call New SqlCommand(strSql, c).ExecuteNonQuery()
            Next
        End Using
    End Sub

    ' Abre la forma como la abre el menú, con los parámetros de AvtPrm ya leídos.
    Shared Function Abrir() As SyteRia.frmAvt_ConsultarVtasEmp
        SyteRia.modstrcnnBDAvt = cs : SyteRia.modstrCnnBDSEG = cs
        SyteRia.mMet = 0 : SyteRia.modRep = 27
        Using c As New SqlConnection(cs)
            c.Open()
            Using r = New SqlCommand("SELECT * FROM AvtPrm", c).ExecuteReader()
                r.Read()
                SyteRia.modVecAvt = r.GetString(7) : SyteRia.modNumLoc = r.GetString(8) : SyteRia.modNomLoc = r.GetString(9)
                SyteRia.modVecSup = r.GetString(11).Trim : SyteRia.modDecIvaLoc = r.GetDecimal(14) : SyteRia.modIvaLoc = r.GetString(15)
            End Using
        End Using
        SyteRia.modDatVenta = New Date(2026, 12, 14)
        SyteRia.modEmp0 = "EMPRESA" : SyteRia.modDom0 = "" : SyteRia.modCol0 = "" : SyteRia.modCiu0 = "" : SyteRia.modRfc0 = ""
        Dim frm As New SyteRia.frmAvt_ConsultarVtasEmp
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    <Fact>
    Public Sub Diagnostico()
        Dim msgs As New List(Of String)
        Dim tmr As New Timer With {.Interval = 200}
        AddHandler tmr.Tick, Sub()
                                 For Each f In Application.OpenForms.Cast(Of Form).ToList()
                                     If f.GetType().Name.Contains("MessageBox") Then
                                         msgs.Add(String.Join("/", f.Controls.Cast(Of Control).Select(Function(x) x.Text)))
                                         f.Close()
                                     End If
                                 Next
                             End Sub
        tmr.Start()
        Using frm = Abrir()
            For Each strL In {"", "1", "3"}
                frm.Controls.Find("txtLoc", True)(0).Text = strL
                Console.WriteLine("=== loc " & strL)
                For Each n In {"lblImp", "lblIva", "lblTotVta", "lblAju", "lblPor", "lblTot", "lblImpAnt", "LblTotVenta", "lblCob", "lblCamb", "lblProp", "lblCobNet",
                               "lbl91", "lbl92", "lblDep", "lbl93", "lbl94", "lbl96", "lbl97", "lbl98", "lbl99", "lblDoc", "lblCobNeto", "lblEntEfe", "lblSalEfe", "lblTotEntSal",
                               "lblPropInc", "lblTotComp", "lblVentaNeta", "lblIvaTotal", "lblVentaTotal", "lblCli", "lblPrmCli", "lblCta", "lblPrmCta", "lblCanc", "lblDsc",
                               "txtCla1", "txtCla2", "lblCor1", "lblCor2", "lblTotClaCon", "txtTip1", "txtTip2", "lblPor1", "lblTotTipCon", "lblVentas", "lblComprobado", "lblAbierto", "lblCobradoNeto"}
                    Console.WriteLine(n & " = " & frm.Controls.Find(n, True)(0).Text)
                Next
                For Each g In {"grdPlu", "grdPag", "grdCdx2"}
                    Dim dav = TryCast(CType(frm.Controls.Find(g, True)(0), DataGrid).DataSource, DataView)
                    If dav Is Nothing Then Console.WriteLine(g & " nothing") : Continue For
                    For Each r As DataRowView In dav
                        Console.WriteLine(g & ": " & String.Join(" | ", r.Row.ItemArray))
                    Next
                Next
            Next
        End Using
        tmr.Stop()
        Console.WriteLine("MSGS: " & String.Join(vbLf, msgs))
    End Sub
End Class
