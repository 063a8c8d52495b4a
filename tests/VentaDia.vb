Imports System.Data.SqlClient
Imports System.Windows.Forms

' Una venta del día instalada en BDAvt para las auditorías y los reportes de caja: tres cuentas (folios 000100 a
' 000102) en dos localizaciones, sus plus, pagos y propinas, cancelaciones, transferencias, entradas y salidas,
' anticipos y salidas de efectivo.
Public Module VentaDia
    ''' <summary>
    ''' Cached for the rest of the run: the first Catalogo or MenuDia call builds each catalog and
    ''' later calls return the same one, so every test reads the same sales data.
    ''' </summary>
    Private cs, csSeg As String

    Function Catalogo(fx As SqlServerFixture) As String
        ' Returns the catalog already built, without reloading the data.
        If cs IsNot Nothing Then Return cs
        ' AutVerAvt runs on the new catalog before any insert, so the rows go into the schema as
        ' it leaves it.
        cs = fx.ConnectionString(fx.NewCatalog(ActualizaBDAvtTests.Esquema("BDAvt.sql")))
        Call New dllActualizaBDAvt.claActBDAvt().AutVerAvt(cs)
        ' Statements collected here run together at the end, in list order.
        Dim sql As New List(Of String) From {
            "INSERT INTO AvtEmp VALUES ('0001', 'JUAN PEREZ', 'JUAN', '')",
            "INSERT INTO AvtEmp VALUES ('0002', 'ANA LOPEZ', 'ANA', '')",
            "INSERT INTO AvtEmp VALUES ('0003', 'LUIS GOMEZ', 'LUIS', '')",
            "INSERT INTO AvtEmp VALUES ('0004', 'EVA RUIZ', 'EVA', '')",
            "INSERT INTO AvtCpc (AvtCpc_Plu, AvtCpc_Nol, AvtCpc_Noc) VALUES ('10101', 'TACOS AL PASTOR', 'TACOS')",
            "INSERT INTO AvtCpc (AvtCpc_Plu, AvtCpc_Nol, AvtCpc_Noc) VALUES ('10102', 'REFRESCO DE COLA', 'REFRESCO')",
            "INSERT INTO AvtCpc (AvtCpc_Plu, AvtCpc_Nol, AvtCpc_Noc) VALUES ('20101', 'CERVEZA CLARA', 'CERVEZA')"}
        ' Cuentas: folio, cuenta, hora, loc, mesero, cajero, subtotal, iva, cobrado, cambio, registro.
        For Each c In {"000101,000011,1300,1,0001,0002,100,16,130,0,00001", "000102,000012,1400,2,0004,0001,200,32,232,0,00002",
                       "000100,000013,1500,1,0002,0003,50,8,0,0,00003"}
            ' Eleven fields. Index 10, the registro, fills both AvtCta_Reg and AvtCta_Ptr, and the
            ' remaining columns get constants. For example, folio 000100 has subtotal 50, iva 8
            ' and cobrado 0.
            Dim v = c.Split(","c)
            sql.Add("INSERT INTO AvtCta (AvtCta_Fol, AvtCta_Cta, AvtCta_Hor, AvtCta_Loc, AvtCta_Mea, AvtCta_Caj, AvtCta_Car, AvtCta_Iva, AvtCta_Cob, AvtCta_Cam, AvtCta_Reg, AvtCta_Ptr, AvtCta_Not, AvtCta_Per, AvtCta_Cla, AvtCta_Pos) VALUES " &
                    String.Format("('{0}', '{1}', '{2}', '{3}', '{4}', '{5}', {6}, {7}, {8}, {9}, '{10}', '{10}', 1, 2, '1', '01')", v))
        Next
        ' Plus y pagos de cada cuenta: plu, hora, cuenta, nombre, cantidad, importe, propina, mesero, cajero, loc, cuenta, cancelado.
        For Each p In {"10101,1305,000011,TACOS,2,100,0,0001,0001,1,00001,", "10102,1310,000011,REFRESCO,1,20,0,0001,0001,1,00001,V",
                       "91101,1350,000011,EFECTIVO,1,100,0,0001,0002,1,00001,", "92101,1355,000011,VISA,1,30,14,0001,0002,1,00001,",
                       "20101,1405,000012,CERVEZA,4,200,0,0004,0004,2,00002,", "93101,1450,000012,CREDITO,1,232,0,0004,0001,2,00002,",
                       "10101,1505,000013,TACOS,1,50,0,0002,0002,1,00003,"}
            ' Twelve fields, the last empty or V for a cancelled line. Appending the table name as
            ' index 12 lets one format serve both tables. Index 3 fills both Noc and Nol, and
            ' index 10 fills both Ptr and Reg.
            Dim v = p.Split(","c)
            ' Each plu or payment row is written identically to AvtPlu and AvtPlus.
            For Each t In {"AvtPlu", "AvtPlus"}
                sql.Add(String.Format("INSERT INTO {12} ({12}_Plu, {12}_Hor, {12}_Cta, {12}_Noc, {12}_Nol, {12}_Can, {12}_Imp, {12}_Pro, {12}_Mea, {12}_Meo, {12}_Loc, {12}_Ptr, {12}_Reg, {12}_Vod, {12}_Pos) " &
                                      "VALUES ('{0}', '{1}', '{2}', '{3}', '{3}', {4}, {5}, {6}, '{7}', '{8}', '{9}', '{10}', '{10}', '{11}', '01')", v.Concat({t}).ToArray()))
            Next
        Next
        ' Cancelaciones y correcciones: plu, hora, cuenta, nombre, cantidad, importe, mesero, gerente, loc, registro, cuenta.
        For Each v In {"AvtVod,10102,1310,000011,REFRESCO,1,20,0001,0003,1,00010,00001", "AvtVod,20101,1410,000012,CERVEZA,2,100,0004,0003,2,00011,00002",
                       "AvtVod,10101,1320,000013,TACOS,1,50,0002,0001,1,00012,00003", "AvtVcr,10101,1330,000011,TACOS,1,50,0001,0003,1,00013,00001"}
            ' Index 0 names the table, AvtVod or AvtVcr. The mesero at index 7 fills both Mea and
            ' Meo, and every row is marked Vod 'V'.
            sql.Add(String.Format("INSERT INTO {0} ({0}_Plu, {0}_Hor, {0}_Cta, {0}_Noc, {0}_Can, {0}_Imp, {0}_Mea, {0}_Meo, {0}_Ger, {0}_Loc, {0}_Rcd, {0}_Ptr, {0}_Vod) " &
                                  "VALUES ('{1}', '{2}', '{3}', '{4}', {5}, {6}, '{7}', '{7}', '{8}', '{9}', '{10}', '{11}', 'V')", v.Split(","c)))
        Next
        ' Fixed rows with explicit values: two account transfers, one plate transfer from 000011
        ' to 000013, two entradas y salidas, an anticipo of -300 with two payments (200 cash, 100
        ' VISA), and a cash out of -80 on account 000012.
        sql.AddRange({
            "INSERT INTO AvtTrf (AvtTrf_Hor, AvtTrf_Cta, AvtTrf_Ct2, AvtTrf_Mea, AvtTrf_Meo, AvtTrf_Pos, AvtTrf_Not, AvtTrf_Car, AvtTrf_Imp, AvtTrf_Trf, AvtTrf_Ptr, AvtTrf_Reg, AvtTrf_Loc) VALUES ('1330', '000011', '000099', '0001', '0002', '01', 1, 100, 100, 'A', '00001', '00001', '1')",
            "INSERT INTO AvtTrf (AvtTrf_Hor, AvtTrf_Cta, AvtTrf_Ct2, AvtTrf_Mea, AvtTrf_Meo, AvtTrf_Pos, AvtTrf_Not, AvtTrf_Car, AvtTrf_Imp, AvtTrf_Trf, AvtTrf_Ptr, AvtTrf_Reg, AvtTrf_Loc) VALUES ('1420', '000012', '000098', '0004', '0001', '01', 1, 200, 150, 'A', '00002', '00002', '2')",
            "INSERT INTO AvtPlt (AvtPlt_Hor, AvtPlt_Cta, AvtPlt_Ct2, AvtPlt_Men, AvtPlt_Mre, AvtPlt_Plu, AvtPlt_Pos, AvtPlt_Not, AvtPlt_Can, AvtPlt_Imp, AvtPlt_Ptr, AvtPlt_Rcd, AvtPlt_Loc) VALUES ('1340', '000011', '000013', '0001', '0002', '10101', '01', '1', 1, 50, '00001', '00001', '1')",
            "INSERT INTO AvtEys VALUES ('0001', '348', '0001', '0800', '1600', '0800', '1')",
            "INSERT INTO AvtEys VALUES ('0004', '348', '0001', '0900', '1330', '0430', '2')",
            "INSERT INTO AvtAnt VALUES ('000011', '1301', '97101', 'ANTICIPO BODA', -300, '0001', '0002', '00001', '00020', '1')",
            "INSERT INTO AvtAn1 VALUES ('00001', '00021', 'BODA SABADO', '1')",
            "INSERT INTO AvtAn9 (AvtAn9_Cta, AvtAn9_Hor, AvtAn9_Plu, AvtAn9_Noc, AvtAn9_Imp, AvtAn9_Mea, AvtAn9_Meo, AvtAn9_Ptr, AvtAn9_Rcd, AvtAn9_Loc) VALUES ('000011', '1302', '91101', 'EFECTIVO', 200, '0001', '0002', '00001', '00022', '1')",
            "INSERT INTO AvtAn9 (AvtAn9_Cta, AvtAn9_Hor, AvtAn9_Plu, AvtAn9_Noc, AvtAn9_Imp, AvtAn9_Mea, AvtAn9_Meo, AvtAn9_Ptr, AvtAn9_Rcd, AvtAn9_Loc) VALUES ('000011', '1303', '92101', 'VISA', 100, '0001', '0002', '00001', '00023', '1')",
            "INSERT INTO AvtSa0 VALUES ('000012', '1415', '96101', 'PROVEEDOR', -80, '0004', '0001', '00002', '00030', '2')"})
        ' All statements run on one connection in the order added; the first failing one throws.
        SqlServerFixture.Ejecutar(cs, sql.ToArray())
        Return cs
    End Function

    ' El menú principal detrás de la licencia, sobre la venta del día y una BDSeg con el usuario de todas las opciones.
    Function MenuDia(fx As SqlServerFixture) As SyteRia.frmAvt_MenuPrincipal
        ' The BDSeg catalog is created once and reused, like cs.
        If csSeg Is Nothing Then csSeg = fx.ConnectionString(fx.NewCatalog(ActualizaBDAvtTests.Esquema("BDSeg.sql")))
        Return MenuPrueba.Menu(Catalogo(fx), csSeg)
    End Function

    Function Vista(frm As Form, Optional grid As String = "grdPlu") As DataView
        ' Find searches nested controls and takes the first match. The call throws if no control
        ' has that name or if the grid's DataSource is not a DataView.
        Return CType(CType(frm.Controls.Find(grid, True)(0), DataGrid).DataSource, DataView)
    End Function

    Function Texto(frm As Form, nombre As String) As String
        ' Returns the Text of the first control with that name, searching nested containers.
        Return frm.Controls.Find(nombre, True)(0).Text
    End Function

    ' Escribe la localización en su caja, como el usuario.
    Sub Localizacion(frm As Form, strLoc As String)
        frm.Controls.Find("txtLoc", True)(0).Text = strLoc
        ' Processes pending window messages, so whatever the form queues in response to the change
        ' runs before the caller checks the grids.
        Application.DoEvents()
    End Sub

    Function Columna(dav As DataView, col As String) As String()
        ' Returns one trimmed string per row in view order; CStr throws on a DBNull value, so the
        ' column must have no nulls.
        Return dav.Cast(Of DataRowView).Select(Function(r) CStr(r(col)).Trim()).ToArray()
    End Function

    ' Pulsa Imprimir y devuelve las líneas de la ventana de reportes (clase, parámetros) y sus renglones.
    Function Reporte(frm As Form, ByRef intRenglones As Integer) As String()
        ' Locals that the lambda fills; a ByRef parameter such as intRenglones cannot be used
        ' inside a lambda in VB.
        Dim lineas As String() = Nothing, n As Integer
        ' The second delegate presses Imprimir on the form's toolbar. The first receives the
        ' frmAvt_ImpReportes window and copies out the viewer's text lines and the row count of
        ' the grid on its first tab.
        MenuPrueba.Esperar(Of SyteRia.frmAvt_ImpReportes)(
            Sub(imp)
                ' Single throws unless the report window holds exactly one viewer, and likewise
                ' for the text box and tab control below.
                Dim crv = imp.Controls.OfType(Of CrystalDecisions.Windows.Forms.CrystalReportViewer).Single()
                lineas = crv.Controls.OfType(Of TextBox).Single().Lines
                n = crv.Controls.OfType(Of TabControl).Single().TabPages(0).Controls.OfType(Of DataGridView).Single().Rows.Count
            End Sub, Sub() CType(frm.Controls.Find("ToolStrip1", True)(0), ToolStrip).Items("ImprimirToolStripButton").PerformClick())
        ' Copied out only after Esperar returns, since the lambda could not assign the ByRef
        ' parameter directly.
        intRenglones = n
        Return lineas
    End Function
End Module
