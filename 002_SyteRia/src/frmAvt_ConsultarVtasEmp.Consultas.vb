' Exhibe_grid, Exhibe_Ajustes, Exhibe_Horario, Cargar_Grid y Leer_Loc siguen a los de frmAvt_ConsultarVtaClasif.
Partial Public Class frmAvt_ConsultarVtasEmp
    Inherits System.Windows.Forms.Form

    'Ejecuta strTot sobre cnnBDTot, que el llamador ya abrió
    Private Sub Exhibe_Total()
        ' Runs whatever query the caller put in strTot. The caller also closes cnnBDTot
        ' afterwards, so this method leaves the connection open and disposes only the adapter and
        ' the dataset.
        Try
            dapTot.SelectCommand = New SqlClient.SqlCommand(strTot, cnnBDTot)
            dasTot = New DataSet
            dapTot.Fill(dasTot, "tabTot")
            ' datTot and davTot are what callers read after this returns: Calcular_VtaCert sums
            ' aImp and aCamb over datTot, and Calcular_ESefectivo splits datTot's aImp by sign. If
            ' Fill throws, the error is shown and datTot keeps whatever it held before.
            datTot = dasTot.Tables("tabTot")
            If dasTot IsNot Nothing Then
                davTot = New DataView
                davTot = dasTot.Tables("tabTot").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapTot.Dispose()
            dasTot.Dispose()
        End Try
    End Sub

    'Ventas por supercategoría
    Private Sub Exhibe_grid()
        Try
            ' ConnectionString is set right before each Open because every loader ends by closing
            ' and disposing this same connection object.
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()
            ' An empty txtLoc reads the view for all locations. Any text selects the per-location
            ' view instead and binds it to @aLoc through ValorParametro.
            If txtLoc.Text = "" Then
                strPlu = "SELECT * FROM vwVtaTotSup "
            Else
                strPlu = "SELECT * FROM vwVtaTotSupLoc WHERE aLoc = @aLoc"
            End If
            dapPlu.SelectCommand = New SqlClient.SqlCommand(strPlu, cnnBDAvt)
            If txtLoc.Text <> "" Then dapPlu.SelectCommand.Parameters.AddWithValue("@aLoc", ValorParametro(txtLoc.Text))
            dasPlu = New DataSet
            dapPlu.Fill(dasPlu, "tabPlu")
            datPlu = dasPlu.Tables("tabPlu")
            If dasPlu IsNot Nothing Then
                davPlu = New DataView
                davPlu = dasPlu.Tables("tabPlu").DefaultView
                ' Once bound to grdPlu, davPlu is the view that Cargar_Grid counts, Procesa_grid
                ' sorts, and Imprimir_Reporte hands on as modDataView3.
                grdPlu.DataSource = davPlu
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapPlu.Dispose()
            dasPlu.Dispose()
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()
        End Try
    End Sub

    'Ventas por localización
    Private Sub Exhibe_grid2()
        Try
            cnnBDAvtCdx.ConnectionString = modstrcnnBDAvt
            cnnBDAvtCdx.Open()
            ' The view is the same either way. With a location typed, only its rows are kept, so
            ' Imprimir_Reporte computes shares and averages for just that location.
            If txtLoc.Text = "" Then
                strCdx2 = "SELECT * FROM vwVtaLoc "
            Else
                strCdx2 = "SELECT * FROM vwVtaLoc WHERE aLoc = @aLoc"
            End If
            dapCdx2.SelectCommand = New SqlClient.SqlCommand(strCdx2, cnnBDAvtCdx)
            If txtLoc.Text <> "" Then dapCdx2.SelectCommand.Parameters.AddWithValue("@aLoc", ValorParametro(txtLoc.Text))
            dasCdx2 = New DataSet
            dapCdx2.Fill(dasCdx2, "tabCdx2")
            datCdx2 = dasCdx2.Tables("tabCdx2")
            If dasCdx2 IsNot Nothing Then
                davCdx2 = New DataView
                davCdx2 = dasCdx2.Tables("tabCdx2").DefaultView
                grdCdx2.DataSource = davCdx2
                ' Imprimir_Reporte recorre este grid oculto con CurrentRowIndex, que Mono acepta sólo con su ventana creada.
                Dim hGrd As IntPtr = grdCdx2.Handle
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCdx2.Dispose()
            dasCdx2.Dispose()
            cnnBDAvtCdx.Close()
            cnnBDAvtCdx.Dispose()
        End Try
    End Sub

    'Ventas de días anteriores
    Private Sub Exhibe_Plu2()
        Try
            cnnBDPlu2.ConnectionString = modstrcnnBDAvt
            cnnBDPlu2.Open()
            ' Only earlier days are loaded. modDatVenta.Date drops the time part, so the sale date
            ' is compared at midnight and every row of that same day is excluded. The typed
            ' location is not applied here.
            strPlu2 = "SELECT * FROM vwPlus18 WHERE aFec < @Fec"
            dapPlu2.SelectCommand = New SqlClient.SqlCommand(strPlu2, cnnBDPlu2)
            dapPlu2.SelectCommand.Parameters.AddWithValue("@Fec", modDatVenta.Date)
            dasPlu2 = New DataSet
            dapPlu2.Fill(dasPlu2, "tabPlu2")
            datPlu2 = dasPlu2.Tables("tabPlu2")
            If dasPlu2 IsNot Nothing Then
                davPlu2 = New DataView
                davPlu2 = dasPlu2.Tables("tabPlu2").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapPlu2.Dispose()
            dasPlu2.Dispose()
            cnnBDPlu2.Close()
            cnnBDPlu2.Dispose()
        End Try
    End Sub

    'Formas de pago
    Private Sub Exhibe_Pagos()
        Try
            cnnBDPag.ConnectionString = modstrcnnBDAvt
            cnnBDPag.Open()
            If txtLoc.Text = "" Then
                ' Only supercategory '9' rows are taken. Amounts and counts are summed per plu and
                ' short name, so several rows of one plu become a single grid line; for example,
                ' rows of 100 and 50 give one line of 150, ordered by plu.
                strPag = "SELECT aPlu, aNoc, SUM(aCan) AS aCan, SUM(aImp) AS aImp FROM vwPlus WHERE aSup = '9' GROUP BY aPlu, aNoc ORDER BY aPlu"
            Else
                strPag = "SELECT aPlu, aNoc, SUM(aCan) AS aCan, SUM(aImp) AS aImp FROM vwPlus WHERE aSup = '9' AND aLoc = @aLoc GROUP BY aPlu, aNoc ORDER BY aPlu"
            End If
            dapPag.SelectCommand = New SqlClient.SqlCommand(strPag, cnnBDPag)
            If txtLoc.Text <> "" Then dapPag.SelectCommand.Parameters.AddWithValue("@aLoc", ValorParametro(txtLoc.Text))
            dasPag = New DataSet
            dapPag.Fill(dasPag, "tabPag")
            datPag = dasPag.Tables("tabPag")
            If dasPag IsNot Nothing Then
                davPag = New DataView
                davPag = dasPag.Tables("tabPag").DefaultView
                ' davPag is also passed to the report as modDataView in Imprimir_Reporte.
                grdPag.DataSource = davPag
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapPag.Dispose()
            dasPag.Dispose()
            cnnBDPag.Close()
            cnnBDPag.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Loads the adjustment rows from vwPlu94 into datAju and sums their aImp into decTotAju.
    ''' Imprimir_Reporte subtracts that total from total sales to get net sales.
    ''' </summary>
    Private Sub Exhibe_Ajustes()
        Try
            cnnBDAvtAju.ConnectionString = modstrcnnBDAvt
            cnnBDAvtAju.Open()
            If txtLoc.Text = "" Then
                strAju = "SELECT * FROM vwPlu94 "
            Else
                strAju = "SELECT * FROM vwPlu94 WHERE aLoc = @aLoc"
            End If
            dapAju.SelectCommand = New SqlClient.SqlCommand(strAju, cnnBDAvtAju)
            If txtLoc.Text <> "" Then dapAju.SelectCommand.Parameters.AddWithValue("@aLoc", ValorParametro(txtLoc.Text))
            dasAju = New DataSet
            dapAju.Fill(dasAju, "tabAju")
            datAju = dasAju.Tables("tabAju")
            If dasAju IsNot Nothing Then
                davAju = New DataView
                davAju = dasAju.Tables("tabAju").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cnnBDAvtAju.Close()
            cnnBDAvtAju.Dispose()
        End Try
        ' With a location typed, the sum is filtered again with strFilLoc, the "(aLoc = ...)" text
        ' that txtLoc_TextChanged builds before calling the loaders.
        If txtLoc.Text = "" Then
            strFiltro = ""
        Else
            strFiltro = strFilLoc
        End If
        Try
            ' When no rows match, Compute returns DBNull, the conversion to decTotAju throws, and
            ' the Catch sets 0. A datAju that is Nothing ends the same way.
            decTotAju = datAju.Compute("SUM(aImp)", strFiltro)
        Catch ex As Exception
            decTotAju = 0
        End Try
    End Sub

    ''' <summary>
    ''' Loads the hourly totals from vwVtaTotHor into datHrs and davHrs. No location filter is
    ''' applied, and nothing is bound to a grid.
    ''' </summary>
    Private Sub Exhibe_Horario()
        Try
            cnnBDAvtHrs.ConnectionString = modstrcnnBDAvt
            cnnBDAvtHrs.Open()
            strHrs = "SELECT * FROM vwVtaTotHor "
            dapHrs.SelectCommand = New SqlClient.SqlCommand(strHrs, cnnBDAvtHrs)
            dasHrs = New DataSet
            dapHrs.Fill(dasHrs, "tabHrs")
            datHrs = dasHrs.Tables("tabHrs")
            If dasHrs IsNot Nothing Then
                davHrs = New DataView
                davHrs = dasHrs.Tables("tabHrs").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cnnBDAvtHrs.Close()
            cnnBDAvtHrs.Dispose()
        End Try
    End Sub

    'Porcentaje, nombre y cortesías de cada supercategoría
    Private Sub Cargar_Grid()
        ' Calcular_Totales runs first because the loop divides each row's amount by decTotVta. The
        ' connection is opened once for the whole loop, outside any Try, so a failed Open leaves
        ' the method with an exception.
        Calcular_Totales()
        cnnBDAvtPlu.ConnectionString = modstrcnnBDAvt
        cnnBDAvtPlu.Open()
        ' The count comes from davPlu, but rows are taken from the table by position. Each row's
        ' aPor, aTot and aNom columns are written in place.
        For intI = 0 To davPlu.Count - 1
            Try
                dr1 = dasPlu.Tables("tabPlu").Rows(intI)
                Try
                    ' A null or missing key becomes an empty string.
                    strClave = dr1("aCve").Trim
                Catch ex As Exception
                    strClave = ""
                End Try
                Try
                    decImpCat = dr1("aImp")
                Catch ex As Exception
                    decImpCat = 0
                End Try
                ' This is the row's share of total sales. For example, aImp 250 with decTotVta
                ' 1000 stores 25 in aPor, and a zero total stores 0 instead of dividing.
                If decTotVta <> 0 Then
                    dr1("aPor") = (decImpCat / decTotVta) * 100
                Else
                    dr1("aPor") = 0
                End If
                dr1("aTot") = decImpCat
                ' LeerNombre_Plu's result comes back through strNombre, which is then written to
                ' aNom. An error in any step of a row shows a message, and the loop goes on with
                ' the next row.
                LeerNombre_Plu()
                dr1("aNom") = strNombre
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString)
            End Try
        Next
        cnnBDAvtPlu.Close()
        cnnBDAvtPlu.Dispose()
        ' Calcular_Ajustes runs only after every row has been updated and the connection is
        ' closed.
        Calcular_Ajustes()
    End Sub

    Private Sub Leer_Loc()
        Try
            ' The defaults are eight "0" characters and no record. In Imprimir_Reporte each "0"
            ' puts its group into the Ali cancellation filter, so a location that is not found
            ' sends all eight groups there.
            strVecSup = StrDup(8, "0")
            bolExisteRegistro = False
            cnnBDLoc.ConnectionString = modstrcnnBDAvt
            cnnBDLoc.Open()
            strLoc = "SELECT * FROM AvtLoc WHERE AvtLoc_Cve = @Cve"
            cmdLoc = New SqlClient.SqlCommand(strLoc, cnnBDLoc)
            ' The key is modNumLoc, not the text in txtLoc, and the reader comes from cmdLoc.
            cmdLoc.Parameters.AddWithValue("@Cve", ValorParametro(modNumLoc))
            dapLoc.SelectCommand = New SqlClient.SqlCommand(strLoc, cnnBDLoc)
            DarLoc = cmdLoc.ExecuteReader
            If DarLoc.HasRows Then
                If DarLoc.Read Then
                    Try
                        ' Columns 10 and 17 are read by ordinal, so they depend on the column
                        ' order of AvtLoc. A null value makes GetString throw, and the default
                        ' value is used.
                        strVecSup = DarLoc.GetString(10).Trim
                    Catch ex As Exception
                        strVecSup = StrDup(8, "0")
                    End Try
                    mVecSup = strVecSup
                    Try
                        mPropInc = DarLoc.GetString(17).Trim
                    Catch ex As Exception
                        mPropInc = ""
                    End Try
                    ' bolExisteRegistro becomes True only when a row was actually read.
                    bolExisteRegistro = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdLoc.Dispose()
            dapLoc.Dispose()
            If DarLoc IsNot Nothing Then DarLoc.Close()
            cnnBDLoc.Close()
            cnnBDLoc.Dispose()
        End Try
    End Sub

    'Descuentos por plu
    Private Sub Leer_Dsc()
        ' Fills datIns and davIns with discounts, either for all locations or for only the typed
        ' one. Nothing is bound to a grid here.
        Try
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()
            If txtLoc.Text = "" Then
                strIns = "SELECT * FROM vwDsc "
            Else
                strIns = "SELECT * FROM vwDsc WHERE aLoc = @aLoc"
            End If
            dapIns.SelectCommand = New SqlClient.SqlCommand(strIns, cnnBDAvt)
            If txtLoc.Text <> "" Then dapIns.SelectCommand.Parameters.AddWithValue("@aLoc", ValorParametro(txtLoc.Text))
            dasIns = New DataSet
            dapIns.Fill(dasIns, "tabIns")
            datIns = dasIns.Tables("tabIns")
            If dasIns IsNot Nothing Then
                davIns = New DataView
                davIns = dasIns.Tables("tabIns").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapIns.Dispose()
            dasIns.Dispose()
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()
        End Try
    End Sub

    'Suma de un renglón de cnnBDSum (abierta) para la localización de txtLoc; sin renglones da 0
    Private Function Sumar(ByVal strSql As String, ByVal objVal As Object) As Decimal
        ' strSql must already end in a WHERE condition, because the location test is appended with
        ' AND. In Exhibe_VtaTipos the second query ends with a closing parenthesis, so the
        ' location applies to the outer vw94 rows.
        If txtLoc.Text <> "" Then strSql = strSql & " AND aLoc = @aLoc"
        cmdSum = New SqlClient.SqlCommand(strSql, cnnBDSum)
        cmdSum.Parameters.AddWithValue("@Val", objVal)
        If txtLoc.Text <> "" Then cmdSum.Parameters.AddWithValue("@aLoc", ValorParametro(txtLoc.Text))
        Try
            Dim varSum As Object = cmdSum.ExecuteScalar
            ' A sum over no rows returns DBNull and gives 0. A failed query also gives 0, so
            ' callers cannot tell the two cases apart. cnnBDSum must already be open when this is
            ' called.
            If IsDBNull(varSum) Then Return 0
            Return CType(varSum, Decimal)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    'Entradas y salidas de efectivo: los plus 9710 que Exhibe_Totales dejó en datTot (positivos entran, negativos salen)
    Private Sub Calcular_ESefectivo()
        Try
            ' A filter that matches no rows makes Compute return DBNull, the assignment throws,
            ' and the value becomes 0. For example, rows of 100 and -30 give entries of 100 and
            ' exits of -30.
            modDecEntEfe = datTot.Compute("SUM(aImp)", "aImp > 0")
        Catch ex As Exception
            modDecEntEfe = 0
        End Try
        Try
            modDecSalEfe = datTot.Compute("SUM(aImp)", "aImp < 0")
        Catch ex As Exception
            modDecSalEfe = 0
        End Try
        ' Calcular_ESefectivo and Calcular_ESefectivoPdv both finish through Exhibe_ESefectivo, so
        ' the labels are filled the same way in both cases.
        Exhibe_ESefectivo()
    End Sub

    'Entradas y salidas de efectivo del formato Pdv: renglones EntEfe y SalEfe
    Private Sub Calcular_ESefectivoPdv()
        cnnBDSum.ConnectionString = modstrcnnBDAvt
        cnnBDSum.Open()
        ' Both sums go through Sumar while cnnBDSum is open, so each one is limited to the typed
        ' location.
        modDecEntEfe = Sumar("SELECT SUM(aImp) FROM vwPlus WHERE aNoc = @Val", "EntEfe")
        modDecSalEfe = Sumar("SELECT SUM(aImp) FROM vwPlus WHERE aNoc = @Val", "SalEfe")
        cnnBDSum.Close()
        cnnBDSum.Dispose()
        Exhibe_ESefectivo()
    End Sub

    Private Sub Exhibe_ESefectivo()
        ' Exits are added, not subtracted, so exits stored as negative amounts reduce the total.
        ' For example, 500 and -120 show 380.
        decTotEntSalEfe = modDecEntEfe + modDecSalEfe
        lblEntEfe.Text = Format(modDecEntEfe, "#,##0.00")
        lblSalEfe.Text = Format(modDecSalEfe, "#,##0.00")
        lblTotEntSal.Text = Format(decTotEntSalEfe, "#,##0.00")
    End Sub

    'Propinas del formato Pdv: las de sus formas de pago, sin las 929
    Private Sub Calcular_DecTotProp()
        cnnBDSum.ConnectionString = modstrcnnBDAvt
        cnnBDSum.Open()
        ' "9" binds to aSup, and plus whose first three characters are 929 are left out of the tip
        ' sum.
        decTotProp = Sumar("SELECT SUM(aPro) FROM vwPlus WHERE aSup = @Val AND NOT SUBSTRING(aPlu, 1, 3) = '929'", "9")
        cnnBDSum.Close()
        cnnBDSum.Dispose()
    End Sub

    'Propina incluida: venta del plu de propina incluida de la localización (mPropInc)
    Private Sub Calcular_decPropInc()
        cnnBDSum.ConnectionString = modstrcnnBDAvt
        cnnBDSum.Open()
        ' Concatenating with "" gives a String even when mPropInc is Nothing. Leer_Loc is what
        ' loads mPropInc, so it has to run first for the right plu to be used.
        decPropInc = Sumar("SELECT SUM(aImp) FROM vwCtaTem WHERE aPlu = @Val", "" & mPropInc)
        cnnBDSum.Close()
        cnnBDSum.Dispose()
    End Sub

    ''' <summary>
    ''' The Pdv format uses the same included-tip calculation.
    ''' </summary>
    Private Sub Calcular_decPropIncPdv()
        Calcular_decPropInc()
    End Sub

    'Venta neta por tipo de venta del formato Pdv: el tipo de la cuenta
    Private Sub Exhibe_TotTipoPdv()
        ' aTip is compared with the type number that Exhibe_VtaTipos binds to @Val.
        Exhibe_VtaTipos("aTip = @Val")
    End Sub

    'Venta neta por tipo de venta: las cuentas que llevan el plu del tipo (AvtTve)
    Private Sub Exhibe_TotTipo()
        ' Here an account gets a type when its vwCtaTem lines contain a plu that vwVtaTve lists
        ' under that type key.
        Exhibe_VtaTipos("aPtr IN (SELECT aPtr FROM vwCtaTem WHERE aPlu IN (SELECT aPlu FROM vwVtaTve WHERE aCve = @Val))")
    End Sub

    'Cargo de las cuentas de cada tipo (1 a 5) menos sus cortesías, en txtTip1-5, su porcentaje y el total
    Private Sub Exhibe_VtaTipos(ByVal strCtaTip As String)
        ' Only indexes 1 to 5 are used. Element 0 stays 0, which lines up with the Nothing
        ' placeholders in the label arrays below.
        Dim decTip(5) As Decimal
        decTotTip = 0
        cnnBDSum.ConnectionString = modstrcnnBDAvt
        cnnBDSum.Open()
        For intK = 1 To 5
            ' For each type, this is the accounts' charges minus the vw94 courtesies on those same
            ' accounts. For example, charges of 1200 and courtesies of 200 give 1000.
            decTip(intK) = Sumar("SELECT SUM(aCar) FROM vwAudCta WHERE " & strCtaTip, CStr(intK)) - _
                Sumar("SELECT SUM(aImp) FROM vw94 WHERE aPtr IN (SELECT aPtr FROM vwAudCta WHERE " & strCtaTip & ")", CStr(intK))
            decTotTip = decTotTip + decTip(intK)
        Next
        cnnBDSum.Close()
        cnnBDSum.Dispose()
        ' modDecTip1 to modDecTip5 keep the per-type values after the local array goes out of
        ' scope.
        modDecTip1 = decTip(1)
        modDecTip2 = decTip(2)
        modDecTip3 = decTip(3)
        modDecTip4 = decTip(4)
        modDecTip5 = decTip(5)
        Dim txtTip() As Label = {Nothing, txtTip1, txtTip2, txtTip3, txtTip4, txtTip5}
        Dim lblPorTip() As Label = {Nothing, lblPor1, lblPor2, lblPor3, lblPor4, lblPor5}
        For intK = 1 To 5
            txtTip(intK).Text = Format(decTip(intK), "#,##0.00")
            ' A zero total shows 0.0 for every type. Otherwise, for example, 1000 out of 4000
            ' shows 25.0.
            If decTotTip = 0 Then
                lblPorTip(intK).Text = Format(0, "##0.0")
            Else
                lblPorTip(intK).Text = Format(decTip(intK) / decTotTip * 100, "##0.0")
            End If
        Next
        lblTotTipCon.Text = Format(decTotTip, "#,##0.00")
    End Sub

End Class
