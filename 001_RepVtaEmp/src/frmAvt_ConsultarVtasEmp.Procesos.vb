' Constructor, Load, Imprimir_Reporte y procedimientos como los de la copia de 002
' (SyteRia.frmAvt_ConsultarVtasEmp), con los campos de esta copia.
Namespace RepVtaEmp
Partial Public Class frmAvt_ConsultarVtasEmp
    Inherits System.Windows.Forms.Form

    Private cnnBDAvtPlu As New SqlClient.SqlConnection
    Private darPlu As SqlClient.SqlDataReader

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Runs once when the form opens, and the order of calls matters. Inicializar_filtros clears
    ''' txtLoc first, so every query below runs without a location filter. Exhibe_Plu2 must fill
    ''' datPlu2 before Calcular_TotalesPlu2 sums it. Exhibe_grid must fill datPlu and davPlu before
    ''' Cargar_Grid computes percentages and adjustments on them. Exhibe_grid2 has to run before
    ''' Imprimir_Reporte, which walks davCdx2.
    ''' </summary>
    Private Sub frmAvt_ConsultarVtasEmp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Inicializar_filtros()
        Exhibe_Plu2()
        Calcular_TotalesPlu2()
        Exhibe_grid()
        Cargar_Grid()
        Exhibe_Pagos()
        Exhibe_Totales()
        lblVta.Text = modDatVenta.ToShortDateString
        ' Character 16 of modVecAvt picks the caption for both labels and stores it in modMsgInt.
        ' The Else branch sets only modMsgInt and leaves the label texts as they were.
        If Mid$(modVecAvt, 16, 1) = "1" Then
            lblCort.Text = "Internos"
            lblCort2.Text = "Internos"
            modMsgInt = "Internos"
        Else
            modMsgInt = "Cortesías"
        End If
        Exhibe_grid2()
        ' When mMet is 1, the form prints its report and closes itself straight from Load.
        ' Imprimir_Reporte also minimizes the print dialog in that case, so the run needs no user
        ' input.
        Select Case mMet
            Case 1
                Imprimir_Reporte()
                Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' Copies the totals already computed on this form into module-level variables. It then
    ''' enriches every location row of davCdx2 with sums queried from the database, optionally
    ''' gathers extra payment and cancellation sums, and opens frmAvt_ImpReportes modally. The outer
    ''' Catch swallows every error, so a failure anywhere only stops the report silently and
    ''' restores the cursor.
    ''' </summary>
    Private Sub Imprimir_Reporte()
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Dim frmImprimir As frmAvt_ImpReportes
        Try
            ' The header fields are blanked before Asignar_Encabezado runs. If it throws, the
            ' report prints an empty header instead of whatever an earlier call left in these
            ' variables.
            modEmp2 = ""
            modDom2 = ""
            modCol2 = ""
            modCiu2 = ""
            modRfc2 = ""
            Try
                Call Asignar_Encabezado()
            Catch ex As Exception
            End Try
            modDecTotVta = decTotVta
            modDecTotIva = decTotIva
            modDecTotVenta = decTotVtaIva
            modDecTotAju = decTotAju
            modDecPorAju = decPor
            ' The net sale is the sales total less the distributed adjustments. For example,
            ' decTotVta 1000 and decTotAju 50 give 950.
            modDecVtaNet = decTotVta - decTotAju
            modDecCobrado = decTotCob
            modDecCambio = decTotCamb
            modDecPropina = decTotProp
            modDecCobradoNeto = decCobNeto
            modDecComprobado = decTotComp
            ' When character 22 of modVecAvt is "1", these four amounts are read back from the
            ' label texts. A label whose text cannot convert to a number falls into its Catch and
            ' gives 0.
            If Mid(modVecAvt, 22, 1) = "1" Then
                Try
                    mod91 = lbl91.Text
                Catch ex As Exception
                    mod91 = 0
                End Try
                Try
                    modDepositos = lblDep.Text
                Catch ex As Exception
                    modDepositos = 0
                End Try
                Try
                    modDecVentaTotal = lblVentaTotal.Text
                Catch ex As Exception
                    modDecVentaTotal = 0
                End Try
                Try
                    modDecVtaTotal = lblVentas.Text
                Catch ex As Exception
                    modDecVtaTotal = 0
                End Try
            Else
                ' Character 26 decides whether cash entries and exits are folded in. Unless it is
                ' "1", both values get modDecEntEfe and modDecSalEfe added, and exits are
                ' negative. For example, dec91 500, entries 50 and exits -20 give 530.
                Select Case Mid(modVecAvt, 26, 1)
                    Case "1"
                        mod91 = dec91
                        modDepositos = decDep
                    Case Else
                        mod91 = dec91 + modDecEntEfe + modDecSalEfe
                        modDepositos = decDep + modDecEntEfe + modDecSalEfe
                End Select
                modDecVentaTotal = decTotVenta
            End If
            mod92 = dec92
            mod93 = dec93
            mod96 = dec96
            mod97 = dec97
            mod98 = dec98
            mod99 = dec99
            modDocumentos = decTotDoc
            modDecVentaNeta = decSubVenta
            modDecVentaIva = decIvaVenta
            modDecVentas = decVtaTot
            modDecAbierto = decAbi
            modCli = intCli
            modPrmCli = decPrmCli
            mCta = intCta
            mPrmCta = decPrmCta
            modCanc = decCanc
            ' The report receives the views through module variables: davPag here, and davCdx2 and
            ' davPlu after the loop.
            modDataView = davPag
            cnnBDSum.ConnectionString = modstrcnnBDAvt
            cnnBDSum.Open()
            ' For each location row, this stores its share of sales and the vw94 sum as aAju. It
            ' also queries its people total from vwAudCta and its account count, then derives
            ' averages and percentages from them. Rows are addressed through CurrentRowIndex,
            ' which the loop sets to intI, so both index the same row.
            For intI = 0 To davCdx2.Count - 1
                grdCdx2.CurrentRowIndex = intI
                Try
                    decImp = davCdx2(grdCdx2.CurrentRowIndex)("aImp")
                Catch ex As Exception
                    decImp = 0
                End Try
                Try
                    strLoc = davCdx2(grdCdx2.CurrentRowIndex)("aLoc")
                Catch ex As Exception
                    strLoc = ""
                End Try
                ' Location share of sales, for example an aImp of 250 over decVtaTot 1000 gives
                ' 25. A zero or negative total stores 0 instead of dividing.
                If decVtaTot > 0 Then
                    davCdx2(grdCdx2.CurrentRowIndex)("aPorLoc") = ((decImp / decVtaTot)) * 100
                Else
                    davCdx2(grdCdx2.CurrentRowIndex)("aPorLoc") = 0
                End If
                ' PreparaStr quotes the location into the SQL text. An empty location becomes the
                ' literal NULL.
                strSum = "SELECT SUM(aImp) FROM vw94 WHERE aLoc = " & PreparaStr(strLoc)
                cmdSum = New SqlClient.SqlCommand(strSum, cnnBDSum)
                Try
                    Dim varSum As Object = cmdSum.ExecuteScalar
                    ' A SUM over no rows returns DBNull, which is mapped to 0. Any query error
                    ' also yields 0 through the Catch.
                    If IsDBNull(varSum) Then
                        decCort = 0
                    Else
                        decCort = CType(varSum, Decimal)
                    End If
                Catch ex As Exception
                    decCort = 0
                End Try
                davCdx2(grdCdx2.CurrentRowIndex)("aAju") = decCort
                strSum = "SELECT SUM(aPer) FROM vwAudCta WHERE aLoc = " & PreparaStr(strLoc)
                cmdSum = New SqlClient.SqlCommand(strSum, cnnBDSum)
                Try
                    Dim varSum As Object = cmdSum.ExecuteScalar
                    If IsDBNull(varSum) Then
                        intCli = 0
                    Else
                        intCli = CType(varSum, Integer)
                    End If
                Catch ex As Exception
                    intCli = 0
                End Try
                davCdx2(grdCdx2.CurrentRowIndex)("aCli") = intCli
                ' Average per person, for example aImp 250 with intCli 10 gives 25. The average is
                ' only computed when the count is positive.
                If intCli > 0 Then
                    davCdx2(grdCdx2.CurrentRowIndex)("aPrmCli") = decImp / intCli
                Else
                    davCdx2(grdCdx2.CurrentRowIndex)("aPrmCli") = 0
                End If
                If modCli > 0 Then
                    davCdx2(grdCdx2.CurrentRowIndex)("aPorCli") = intCli / modCli * 100
                Else
                    davCdx2(grdCdx2.CurrentRowIndex)("aPorCli") = 0
                End If
                ' With character 22 set, accounts whose aFol equals "000000" are left out of the
                ' count.
                If Mid(modVecAvt, 22, 1) = "1" Then
                    strSum = "SELECT COUNT(aCta) FROM vwAudCta WHERE aLoc = " & PreparaStr(strLoc) & " AND NOT aFol = " & PreparaStr("000000")
                Else
                    strSum = "SELECT COUNT(aCta) FROM vwAudCta WHERE aLoc = " & PreparaStr(strLoc)
                End If
                cmdSum = New SqlClient.SqlCommand(strSum, cnnBDSum)
                Try
                    Dim varSum As Object = cmdSum.ExecuteScalar
                    If IsDBNull(varSum) Then
                        intCta = 0
                    Else
                        intCta = CType(varSum, Integer)
                    End If
                Catch ex As Exception
                    intCta = 0
                End Try
                davCdx2(grdCdx2.CurrentRowIndex)("aCta") = intCta
                ' Average per account and share of all accounts follow the same pattern as the
                ' people figures, for example 250 over 5 accounts gives 50, and 5 of mCta 20 gives
                ' 25 percent.
                If intCta > 0 Then
                    davCdx2(grdCdx2.CurrentRowIndex)("aPrmCta") = decImp / intCta
                Else
                    davCdx2(grdCdx2.CurrentRowIndex)("aPrmCta") = 0
                End If
                If mCta > 0 Then
                    davCdx2(grdCdx2.CurrentRowIndex)("aPorCta") = intCta / mCta * 100
                Else
                    davCdx2(grdCdx2.CurrentRowIndex)("aPorCta") = 0
                End If
            Next
            cnnBDSum.Close()
            cnnBDSum.Dispose()
            For intI = 0 To davCdx2.Count - 1
                grdCdx2.CurrentRowIndex = intI
            Next
            modDataView2 = davCdx2
            modDataView3 = davPlu
            modFecha = modDatVenta.ToShortDateString
            ' The location filter is passed as "Loc: " plus the text, or left empty when no
            ' location is set.
            modLoca = txtLoc.Text
            If modLoca <> "" Then
                modLoca = "Loc: " & modLoca
            End If
            ' Character 17 of modVecAvt chooses report 77, which needs the extra payment and
            ' cancellation sums below. Otherwise the report is 27, or 87 when mEng is 1.
            If Mid(modVecAvt, 17, 1) = "1" Then
                cnnBDSum.ConnectionString = modstrcnnBDAvt
                cnnBDSum.Open()
                modRep = 77
                ' The first two sums add aPro over payment rows whose aPlu starts with "92" and
                ' with "93". The prefix is compared with SUBSTRING on the first two characters.
                strSum = "SELECT SUM(aPro) FROM vwPagos WHERE SUBSTRING(aPlu,1,2) = " & PreparaStr("92")
                cmdSum = New SqlClient.SqlCommand(strSum, cnnBDSum)
                Try
                    Dim varSum As Object = cmdSum.ExecuteScalar
                    If IsDBNull(varSum) Then
                        mdecProTar = 0
                    Else
                        mdecProTar = CType(varSum, Decimal)
                    End If
                Catch ex As Exception
                    mdecProTar = 0
                End Try
                strSum = "SELECT SUM(aPro) FROM vwPagos WHERE SUBSTRING(aPlu,1,2) = " & PreparaStr("93")
                cmdSum = New SqlClient.SqlCommand(strSum, cnnBDSum)
                Try
                    Dim varSum As Object = cmdSum.ExecuteScalar
                    If IsDBNull(varSum) Then
                        mdecProCxc = 0
                    Else
                        mdecProCxc = CType(varSum, Decimal)
                    End If
                Catch ex As Exception
                    mdecProCxc = 0
                End Try
                strSum = "SELECT SUM(aImp) FROM vwPagos WHERE aPlu = " & PreparaStr("95103") & " OR aPlu = " & PreparaStr("95104")
                cmdSum = New SqlClient.SqlCommand(strSum, cnnBDSum)
                Try
                    Dim varSum As Object = cmdSum.ExecuteScalar
                    If IsDBNull(varSum) Then
                        mdecComBan = 0
                    Else
                        mdecComBan = CType(varSum, Decimal)
                    End If
                Catch ex As Exception
                    mdecComBan = 0
                End Try
                mdecComBan = Math.Abs(mdecComBan)
                strSum = "SELECT SUM(aImp) FROM vwPagos WHERE aPlu = " & PreparaStr("95105")
                cmdSum = New SqlClient.SqlCommand(strSum, cnnBDSum)
                Try
                    Dim varSum As Object = cmdSum.ExecuteScalar
                    If IsDBNull(varSum) Then
                        mdecCarAdm = 0
                    Else
                        mdecCarAdm = CType(varSum, Decimal)
                    End If
                Catch ex As Exception
                    mdecCarAdm = 0
                End Try
                mdecCarAdm = Math.Abs(mdecCarAdm)
                strSum = "SELECT SUM(aImp) FROM vwPagos WHERE SUBSTRING(aPlu,1,2) = " & PreparaStr("91")
                cmdSum = New SqlClient.SqlCommand(strSum, cnnBDSum)
                Try
                    Dim varSum As Object = cmdSum.ExecuteScalar
                    If IsDBNull(varSum) Then
                        mdecTotEfe = 0
                    Else
                        mdecTotEfe = CType(varSum, Decimal)
                    End If
                Catch ex As Exception
                    mdecTotEfe = 0
                End Try
                strSum = "SELECT SUM(aImp) FROM vwPagos WHERE SUBSTRING(aPlu,1,2) = " & PreparaStr("92")
                cmdSum = New SqlClient.SqlCommand(strSum, cnnBDSum)
                Try
                    Dim varSum As Object = cmdSum.ExecuteScalar
                    If IsDBNull(varSum) Then
                        mdecTotTar = 0
                    Else
                        mdecTotTar = CType(varSum, Decimal)
                    End If
                Catch ex As Exception
                    mdecTotTar = 0
                End Try
                strSum = "SELECT SUM(aImp) FROM vwPagos WHERE SUBSTRING(aPlu,1,2) = " & PreparaStr("99")
                cmdSum = New SqlClient.SqlCommand(strSum, cnnBDSum)
                Try
                    Dim varSum As Object = cmdSum.ExecuteScalar
                    If IsDBNull(varSum) Then
                        mdecTotVal = 0
                    Else
                        mdecTotVal = CType(varSum, Decimal)
                    End If
                Catch ex As Exception
                    mdecTotVal = 0
                End Try
                ' Builds three OR filters from the eight characters of strVecSup, where position i
                ' stands for aSup i. A "0" goes to strFilAli, a "1" to strFilBeb, and "2" to "4"
                ' go to strFilOtr; any other character is ignored. For example, "01200000" gives
                ' strFilBeb "aSup = '2'", strFilOtr "aSup = '3'", and the other six positions in
                ' strFilAli.
                strFilAli = ""
                strFilBeb = ""
                strFilOtr = ""
                For intI = 1 To 8
                    strSupX = Mid(strVecSup, intI, 1)
                    Select Case strSupX
                        Case "0"
                            If strFilAli = "" Then
                                strFilAli = "aSup = " & PreparaStr(intI.ToString)
                            Else
                                strFilAli = strFilAli & " OR aSup = " & PreparaStr(intI.ToString)
                            End If
                        Case "1"
                            If strFilBeb = "" Then
                                strFilBeb = "aSup = " & PreparaStr(intI.ToString)
                            Else
                                strFilBeb = strFilBeb & " OR aSup = " & PreparaStr(intI.ToString)
                            End If
                        Case "2", "3", "4"
                            If strFilOtr = "" Then
                                strFilOtr = "aSup = " & PreparaStr(intI.ToString)
                            Else
                                strFilOtr = strFilOtr & " OR aSup = " & PreparaStr(intI.ToString)
                            End If
                    End Select
                Next
                ' If a filter stayed empty, the statement ends in "WHERE " and fails. Its Catch
                ' then sets that sum to 0.
                strSum = "SELECT SUM(aImp) FROM vwVod WHERE " & strFilAli
                cmdSum = New SqlClient.SqlCommand(strSum, cnnBDSum)
                Try
                    Dim varSum As Object = cmdSum.ExecuteScalar
                    If IsDBNull(varSum) Then
                        mdecCanAli = 0
                    Else
                        mdecCanAli = CType(varSum, Decimal)
                    End If
                Catch ex As Exception
                    mdecCanAli = 0
                End Try
                strSum = "SELECT SUM(aImp) FROM vwVod WHERE " & strFilBeb
                cmdSum = New SqlClient.SqlCommand(strSum, cnnBDSum)
                Try
                    Dim varSum As Object = cmdSum.ExecuteScalar
                    If IsDBNull(varSum) Then
                        mdecCanBeb = 0
                    Else
                        mdecCanBeb = CType(varSum, Decimal)
                    End If
                Catch ex As Exception
                    mdecCanBeb = 0
                End Try
                strSum = "SELECT SUM(aImp) FROM vwVod WHERE " & strFilOtr
                cmdSum = New SqlClient.SqlCommand(strSum, cnnBDSum)
                Try
                    Dim varSum As Object = cmdSum.ExecuteScalar
                    If IsDBNull(varSum) Then
                        mdecCanOtr = 0
                    Else
                        mdecCanOtr = CType(varSum, Decimal)
                    End If
                Catch ex As Exception
                    mdecCanOtr = 0
                End Try
                ' mdecTotCar adds the four payment-related sums. mdecVtaCar is the sales total
                ' plus that amount.
                mdecTotCar = mdecProTar + mdecProCxc + mdecComBan + mdecCarAdm
                mdecVtaCar = modDecTotVta + mdecTotCar
                cnnBDSum.Close()
                cnnBDSum.Dispose()
            Else
                modRep = 27
                If mEng = 1 Then
                    modFecha = Format(modDatVenta, "MM/dd/yyyy").ToString
                    modRep = 87
                End If
            End If
            ' mMet 0 shows the dialog normally, and mMet 1 shows it minimized. ShowDialog blocks
            ' until the report form closes, then it is disposed here.
            frmImprimir = New frmAvt_ImpReportes
            Select Case mMet
                Case 0
                Case 1
                    frmImprimir.WindowState = FormWindowState.Minimized
            End Select
            frmImprimir.ShowDialog()
            frmImprimir.Dispose()
            ' modRep is set back to 27 after the dialog, so the Select below always builds the
            ' activity text. That text is logged by Registra_seguridad with type "R".
            modRep = 27
            strTipo = "R"
            Select Case modRep
                Case 27, 77, 87
                    strActividad = "Reporte: Ventas por Empresa del " & modDatVenta.ToShortDateString
            End Select
            Registra_seguridad()
        Catch ex As Exception
        End Try
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub
    Private Sub Asignar_Encabezado()
        Try
            ' Character 22 of modVecAvt forces the set ending in 0. Otherwise character 5 chooses
            ' between the set ending in 1 and the set ending in 0. Every value is trimmed before
            ' it is stored.
            If Mid(modVecAvt, 22, 1) = "1" Then
                modEmp2 = modEmp0.Trim
                modDom2 = modDom0.Trim
                modCol2 = modCol0.Trim
                modCiu2 = modCiu0.Trim
                modRfc2 = modRfc0.Trim
            Else
                If Mid(modVecAvt, 5, 1) = "1" Then
                    modEmp2 = modEmp1.Trim
                    modDom2 = modDom1.Trim
                    modCol2 = modCol1.Trim
                    modCiu2 = modCiu1.Trim
                    modRfc2 = modRfc1.Trim
                Else
                    modEmp2 = modEmp0.Trim
                    modDom2 = modDom0.Trim
                    modCol2 = modCol0.Trim
                    modCiu2 = modCiu0.Trim
                    modRfc2 = modRfc0.Trim
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Spreads each adjustment row from vwPlu94 over the account lines sharing its aPtr, in
    ''' proportion to each line's aImp. Each portion is added to the aAju of the tabPlu row whose
    ''' aCve matches. It then refreshes aPaj and aTot for that row and fills the totals labels. It
    ''' relies on Exhibe_grid and Cargar_Grid having filled dasPlu first.
    ''' </summary>
    Private Sub Calcular_Ajustes()
        Exhibe_Ajustes()
        If davAju.Count > 0 Then
            ' cnnBDAvtCta stays open across the loop because Exhibe_Cta builds its adapter on it
            ' for every adjustment row.
            cnnBDAvtCta.ConnectionString = modstrcnnBDAvt
            cnnBDAvtCta.Open()
            For intJ = 0 To davAju.Count - 1
                Try
                    dr2 = dasAju.Tables("tabAju").Rows(intJ)
                    Try
                        Try
                            strPlu94 = dr2.Item("aPlu").Trim()
                        Catch ex As Exception
                            strPlu94 = ""
                        End Try
                        Try
                            strPtr = dr2.Item("aPtr").Trim()
                        Catch ex As Exception
                            strPtr = ""
                        End Try
                        Try
                            decAju = dr2.Item("aImp")
                        Catch ex As Exception
                            decAju = 0
                        End Try
                        Exhibe_Cta()
                        If davCta.Count > 0 Then
                            For intR = 0 To davCta.Count - 1
                                Try
                                    dr3 = dasCta.Tables("tabCta").Rows(intR)
                                    ' strCve is only re-read when modRep is 27. In any other case
                                    ' it keeps the value from the previous pass.
                                    Select Case modRep
                                        Case 27
                                            Try
                                                strCve = dr3.Item("aCve").Trim()
                                            Catch ex As Exception
                                                strCve = ""
                                            End Try
                                    End Select
                                    Try
                                        Try
                                            decImpCta = dr3.Item("aImp")
                                        Catch ex As Exception
                                            decImpCta = 0
                                        End Try
                                        ' Proportional share, for example decAju 30 over lines of
                                        ' 100 and 200 (decTotCta 300) gives 10 and 20. If
                                        ' decTotCta is 0, the division throws and the inner Catch
                                        ' skips the line.
                                        decAjuCta = (decImpCta / decTotCta) * decAju
                                        For intI = 0 To davPlu.Count - 1
                                            dr1 = dasPlu.Tables("tabPlu").Rows(intI)
                                            If dr1.Item("aCve") = strCve Then
                                                dr1.Item("aAju") = dr1.Item("aAju") + decAjuCta
                                                davPlu = davPlu
                                                Exit For
                                            End If
                                        Next intI
                                        ' aPaj is the adjustment as a percent of the row's sale,
                                        ' for example 20 over 400 gives 5, and 0 when aImp is 0.
                                        ' aTot becomes aImp less aAju, replacing the value
                                        ' Cargar_Grid set.
                                        If dr1.Item("aImp") = 0 Then
                                            dr1.Item("aPaj") = 0
                                        Else
                                            dr1.Item("aPaj") = dr1.Item("aAju") / dr1.Item("aImp") * 100
                                        End If
                                        dr1.Item("aTot") = dr1.Item("aImp") - dr1.Item("aAju")
                                    Catch ex As Exception
                                    End Try
                                Catch ex As Exception
                                End Try
                            Next intR
                        End If
                    Catch ex As Exception
                        MessageBox.Show(ex.Message.ToString)
                    End Try
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try
            Next intJ
            cnnBDAvtCta.Close()
            cnnBDAvtCta.Dispose()
        End If
        ' The overall adjustment percent, for example decTotAju 50 over decTotVta 1000 gives 5.0.
        ' A zero sale gives 0.
        If decTotVta = 0 Then
            decPor = 0
        Else
            decPor = decTotAju / decTotVta * 100
        End If
        lblAju.Text = Format(decTotAju, "#,##0.00").ToString
        lblPor.Text = Format(decPor, "##0.0").ToString
        ' The sale plus IVA is stored twice, in decTotVtaIva and decTotalVenta. Adding the earlier
        ' days' amount decTotVtaAnt gives decVentaTotal, which is also passed on as
        ' modDecVtaTotal.
        decTotVtaIva = decTotVta + decTotIva
        lblTot.Text = Format(decTotVta - decTotAju, "#,##0.00").ToString
        lblImp.Text = Format(decTotVta, "#,##0.00").ToString
        lblIva.Text = Format(decTotIva, "#,##0.00").ToString
        decTotalVenta = decTotVta + decTotIva
        lblTotVta.Text = Format(decTotalVenta, "#,##0.00").ToString
        lblImpAnt.Text = Format(decTotVtaAnt, "#,##0.00").ToString
        modDecTotVtaAnt = decTotVtaAnt
        decVentaTotal = decTotalVenta + decTotVtaAnt
        modDecVtaTotal = decVentaTotal
        LblTotVenta.Text = Format(decVentaTotal, "#,##0.00").ToString
    End Sub
    ''' <summary>
    ''' Loads the account lines sharing the current strPtr into davCta and sums their aImp into
    ''' decTotCta. The filter is whatever strFiltro Exhibe_Ajustes left, and the connection must
    ''' already be open from Calcular_Ajustes. Any failure leaves decTotCta at 0.
    ''' </summary>
    Private Sub Exhibe_Cta()
        Try
            strCta = "SELECT * FROM vwCtaTem WHERE aPtr = @Ptr"
            dapCta.SelectCommand = New SqlClient.SqlCommand(strCta, cnnBDAvtCta)
            dapCta.SelectCommand.Parameters.AddWithValue("@Ptr", ValorParametro(strPtr))
            dasCta = New DataSet
            dapCta.Fill(dasCta, "tabCta")
            datCta = dasCta.Tables("tabCta")
            If dasCta IsNot Nothing Then
                davCta = New DataView
                davCta = dasCta.Tables("tabCta").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCta.Dispose()
            dasCta.Dispose()
        End Try
        Try
            decTotCta = datCta.Compute("SUM(aImp)", strFiltro)
        Catch ex As Exception
            decTotCta = 0
        End Try
    End Sub
    ''' <summary>
    ''' Sums aImp and aCan from datPlu, so Exhibe_grid must have run. IVA is only queried from
    ''' AvtCta when modDecIva is not "1". Otherwise decTotIva keeps the 0 set by
    ''' Inicializar_filtros.
    ''' </summary>
    Private Sub Calcular_Totales()
        strFiltro = ""
        Try
            decTotVta = datPlu.Compute("SUM(aImp)", strFiltro)
        Catch ex As Exception
            decTotVta = 0
        End Try
        Try
            decTot = datPlu.Compute("SUM(aCan)", strFiltro)
        Catch ex As Exception
            decTot = 0
        End Try
        If modDecIva <> "1" Then
            strIva = "SELECT SUM(AvtCta_Iva) FROM AvtCta "
            cnnBDIva.ConnectionString = modstrcnnBDAvt
            cnnBDIva.Open()
            cmdIva = New SqlClient.SqlCommand(strIva, cnnBDIva)
            Try
                Dim objIva As Object = cmdIva.ExecuteScalar()
                If IsDBNull(objIva) Then
                    decTotIva = 0
                Else
                    decTotIva = objIva
                End If
            Catch ex As Exception
                decTotIva = 0
            End Try
            cnnBDIva.Close()
            cnnBDIva.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Sums the earlier days' sales filled by Exhibe_Plu2, limited to the location in txtLoc when
    ''' one is set. An error or missing table gives 0.
    ''' </summary>
    Private Sub Calcular_TotalesPlu2()
        strFiltro = ""
        If txtLoc.Text <> "" Then
            strFiltro = "(aLoc = " + PreparaStr(txtLoc.Text) + ")"
        End If
        Try
            decTotVtaAnt = datPlu2.Compute("SUM(aImp)", strFiltro)
        Catch ex As Exception
            decTotVtaAnt = 0
        End Try
    End Sub
    ''' <summary>
    ''' Looks up the name for strClave. With character 22 set it reads it from the database through
    ''' Leer_Plu and cuts it to 24 characters. Otherwise it scans the text file in mstrPathAvt for
    ''' the first line whose first five characters match, and takes 24 characters from position 20.
    ''' No match leaves strNombre empty.
    ''' </summary>
    Private Sub LeerNombre_Plu()
        strNombre = ""
        If Mid(modVecAvt, 22, 1) = "1" Then
            Leer_Plu()
            If Len(strNombre) > 24 Then
                strNombre = Mid(strNombre, 1, 24)
            End If
        Else
            Try
                ' File number 1 is closed both on a match and in Finally, so a scan that ends
                ' without a match still releases it.
                FileOpen(1, mstrPathAvt & "\" & strPluToCsv, OpenMode.Input)
                Do Until EOF(1)
                    strLinea = LineInput(1)
                    intK = Val(Mid(strLinea, 1, 1))
                    strClaveX = Mid(strLinea, 1, 5)
                    If strClave.Trim = strClaveX.Trim Then
                        strNombre = Mid(strLinea, 20, 24).Trim()
                        FileClose(1)
                        Exit Sub
                    End If
                    intLinea = intLinea + 1
                Loop
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
                FileClose(1)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Clears the location and IVA total, then takes the eight-character supercategory vector from
    ''' modVecSup. When a location number is set, it comes from Leer_Loc instead. The IVA settings
    ''' come from the location or from the PC depending on modNumLoc.
    ''' </summary>
    Private Sub Inicializar_filtros()
        txtLoc.Text = ""
        decTotIva = 0
        If modNumLoc = "" Then
            strVecSup = modVecSup
        Else
            Leer_Loc()
        End If
        If modNumLoc <> "" Then
            modDecIva = modDecIvaLoc
            modIva = modIvaLoc
        Else
            modDecIva = modDecIvaPc
            modIva = modIvaPc
        End If
    End Sub 'Inicializar_filtros
    ''' <summary>
    ''' Turns a value into a SQL string literal. Quotes are doubled and the result is trimmed, for
    ''' example " a'b " becomes 'a''b'. Blank input becomes the unquoted word NULL.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            PreparaStr = "NULL"
            Exit Function
        End If
        strValor = Replace(strValor, "'", "''")
        PreparaStr = "'" & strValor.Trim & "'"
    End Function
    ''' <summary>
    ''' Blank or whitespace-only input becomes DBNull.Value, so a parameter is sent as SQL NULL.
    ''' Otherwise the trimmed text is sent.
    ''' </summary>
    Private Function ValorParametro(ByVal strValor As String) As Object
        If strValor.Trim = "" Then
            ValorParametro = DBNull.Value
            Exit Function
        End If
        ValorParametro = strValor.Trim
    End Function
    Private Sub Inicializa_Tipos()
        modDecCla1 = 0
        modDecCla2 = 0
        modDecCla3 = 0
        modDecCla4 = 0
        modDecCla5 = 0
        modDecCor1 = 0
        modDecCor2 = 0
        modDecCor3 = 0
        modDecCor4 = 0
        modDecCor5 = 0
    End Sub
    ''' <summary>
    ''' Zeroes slots 1 to 8, then copies aImp, aTot and aAju of each tabPlu row into slot row index
    ''' plus one. A field that cannot be read stores Nothing, the default value of the array's type.
    ''' </summary>
    Private Sub Ventas_Por_Sup()
        For intI = 1 To 8
            modDecVta(intI) = 0
            modDecVtaNeta(intI) = 0
            modDecCort(intI) = 0
        Next
        For intI = 0 To davPlu.Count - 1
            Try
                dr1 = dasPlu.Tables("tabPlu").Rows(intI)
                Try
                    modDecVta(intI + 1) = dr1.Item("aImp")
                Catch ex As Exception
                    modDecVta(intI + 1) = Nothing
                End Try
                Try
                    modDecVtaNeta(intI + 1) = dr1.Item("aTot")
                Catch ex As Exception
                    modDecVtaNeta(intI + 1) = Nothing
                End Try
                Try
                    modDecCort(intI + 1) = dr1.Item("aAju")
                Catch ex As Exception
                    modDecCort(intI + 1) = Nothing
                End Try
            Catch ex As Exception
            End Try
        Next
    End Sub
    ''' <summary>
    ''' Fills datTot and davTot from strTot on cnnBDTot. Both must be set by the caller, and the
    ''' adapter opens and closes the connection itself when it is closed.
    ''' </summary>
    Private Sub Exhibe_Total()
        Try
            dapTot.SelectCommand = New SqlClient.SqlCommand(strTot, cnnBDTot)
            dasTot = New DataSet
            dapTot.Fill(dasTot, "tabTot")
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
        ' Picks the all-locations view or the per-location view depending on txtLoc. It binds the
        ' result to grdPlu, and Cargar_Grid and Calcular_Ajustes later edit the same rows.
        Try
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()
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
        ' Loads sales per location into davCdx2 and binds grdCdx2. Imprimir_Reporte later adds the
        ' percentage, average and count columns to these rows.
        Try
            cnnBDAvtCdx.ConnectionString = modstrcnnBDAvt
            cnnBDAvtCdx.Open()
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
        ' Loads vwPlus18 rows dated before the sale date's midnight, meaning days earlier than
        ' modDatVenta. Calcular_TotalesPlu2 sums them.
        Try
            cnnBDPlu2.ConnectionString = modstrcnnBDAvt
            cnnBDPlu2.Open()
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
        ' Groups rows with aSup '9' by aPlu and aNoc, summing quantity and amount and ordered by
        ' aPlu. The result, davPag, is also handed to the report.
        Try
            cnnBDPag.ConnectionString = modstrcnnBDAvt
            cnnBDPag.Open()
            If txtLoc.Text = "" Then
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
    ''' Loads the adjustment rows into davAju and totals their aImp into decTotAju. It also leaves
    ''' strFiltro set, either empty or strFilLoc, and Exhibe_Cta reuses that filter.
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
        If txtLoc.Text = "" Then
            strFiltro = ""
        Else
            strFiltro = strFilLoc
        End If
        Try
            decTotAju = datAju.Compute("SUM(aImp)", strFiltro)
        Catch ex As Exception
            decTotAju = 0
        End Try
    End Sub
    ''' <summary>
    ''' Reads the name for strClave from the second column of the first matching AvtCpc row. It
    ''' needs cnnBDAvtPlu already open, which Cargar_Grid provides. The reader is closed in Finally
    ''' so the next call can run on the same connection.
    ''' </summary>
    Private Sub Leer_Plu()
        Try
            strNombre = ""
            strPlu = "SELECT * FROM AvtCpc WHERE AvtCpc_Plu = @Plu"
            cmdPlu = New SqlClient.SqlCommand(strPlu, cnnBDAvtPlu)
            cmdPlu.Parameters.AddWithValue("@Plu", ValorParametro(strClave))
            dapPlu.SelectCommand = New SqlClient.SqlCommand(strPlu, cnnBDAvtPlu)
            darPlu = cmdPlu.ExecuteReader
            If darPlu.HasRows Then
                If darPlu.Read Then
                    Try
                        strNombre = darPlu.GetString(1).Trim()
                    Catch ex As Exception
                        strNombre = ""
                    End Try
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdPlu.Dispose()
            dapPlu.Dispose()
            If darPlu IsNot Nothing Then darPlu.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Computes the totals, then opens the connection Leer_Plu needs and fills aPor, aTot and aNom
    ''' in each tabPlu row. Finally it calls Calcular_Ajustes, which lowers aTot by the distributed
    ''' adjustments.
    ''' </summary>
    Private Sub Cargar_Grid()
        Calcular_Totales()
        cnnBDAvtPlu.ConnectionString = modstrcnnBDAvt
        cnnBDAvtPlu.Open()
        For intI = 0 To davPlu.Count - 1
            Try
                dr1 = dasPlu.Tables("tabPlu").Rows(intI)
                Try
                    strClave = dr1("aCve").Trim
                Catch ex As Exception
                    strClave = ""
                End Try
                Try
                    decImpCat = dr1("aImp")
                Catch ex As Exception
                    decImpCat = 0
                End Try
                ' Row share of the sale, for example decImpCat 200 over decTotVta 800 gives 25.
                ' When the total is 0, the share is 0.
                If decTotVta <> 0 Then
                    dr1("aPor") = (decImpCat / decTotVta) * 100
                Else
                    dr1("aPor") = 0
                End If
                dr1("aTot") = decImpCat
                LeerNombre_Plu()
                dr1("aNom") = strNombre
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString)
            End Try
        Next
        cnnBDAvtPlu.Close()
        cnnBDAvtPlu.Dispose()
        Calcular_Ajustes()
    End Sub

    Private Sub Leer_Loc()
        Try
            strVecSup = StrDup(8, "0")
            bolExisteRegistro = False
            cnnBDLoc.ConnectionString = modstrcnnBDAvt
            cnnBDLoc.Open()
            strLoc = "SELECT * FROM AvtLoc WHERE AvtLoc_Cve = @Cve"
            cmdLoc = New SqlClient.SqlCommand(strLoc, cnnBDLoc)
            cmdLoc.Parameters.AddWithValue("@Cve", ValorParametro(modNumLoc))
            dapLoc.SelectCommand = New SqlClient.SqlCommand(strLoc, cnnBDLoc)
            DarLoc = cmdLoc.ExecuteReader
            If DarLoc.HasRows Then
                If DarLoc.Read Then
                    Try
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
        ' Loads discount rows into davIns, limited to txtLoc when one is set. It follows the same
        ' open, fill and dispose pattern as Exhibe_grid.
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
        ' strSql must already contain a WHERE clause with @Val, because this only appends an AND
        ' for the location. The caller must have cnnBDSum open. A NULL sum or any error returns 0.
        If txtLoc.Text <> "" Then strSql = strSql & " AND aLoc = @aLoc"
        cmdSum = New SqlClient.SqlCommand(strSql, cnnBDSum)
        cmdSum.Parameters.AddWithValue("@Val", objVal)
        If txtLoc.Text <> "" Then cmdSum.Parameters.AddWithValue("@aLoc", ValorParametro(txtLoc.Text))
        Try
            Dim varSum As Object = cmdSum.ExecuteScalar
            If IsDBNull(varSum) Then Return 0
            Return CType(varSum, Decimal)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    'Entradas y salidas de efectivo: los plus 9710 que Exhibe_Totales dejó en datTot (positivos entran, negativos salen)
    Private Sub Calcular_ESefectivo()
        ' Compute filters on aImp's sign, for example rows 50, 30 and -20 give entries 80 and
        ' exits -20. A missing table or no matching rows falls to 0.
        Try
            modDecEntEfe = datTot.Compute("SUM(aImp)", "aImp > 0")
        Catch ex As Exception
            modDecEntEfe = 0
        End Try
        Try
            modDecSalEfe = datTot.Compute("SUM(aImp)", "aImp < 0")
        Catch ex As Exception
            modDecSalEfe = 0
        End Try
        Exhibe_ESefectivo()
    End Sub
    Private Sub Exhibe_ESefectivo()
        ' The net of entries and exits, exits being negative, for example 80 + (-20) gives 60.
        decTotEntSalEfe = modDecEntEfe + modDecSalEfe
        lblEntEfe.Text = Format(modDecEntEfe, "#,##0.00")
        lblSalEfe.Text = Format(modDecSalEfe, "#,##0.00")
        lblTotEntSal.Text = Format(decTotEntSalEfe, "#,##0.00")
    End Sub

    'Propina incluida: venta del plu de propina incluida de la localización (mPropInc)
    Private Sub Calcular_decPropInc()
        cnnBDSum.ConnectionString = modstrcnnBDAvt
        cnnBDSum.Open()
        ' Concatenating with "" turns a Nothing mPropInc into an empty string before it becomes
        ' @Val.
        decPropInc = Sumar("SELECT SUM(aImp) FROM vwCtaTem WHERE aPlu = @Val", "" & mPropInc)
        cnnBDSum.Close()
        cnnBDSum.Dispose()
    End Sub
    'Venta neta por tipo de venta: las cuentas que llevan el plu del tipo (AvtTve)
    Private Sub Exhibe_TotTipo()
        ' The condition keeps accounts having any aPlu listed in vwVtaTve for the type key passed
        ' as @Val.
        Exhibe_VtaTipos("aPtr IN (SELECT aPtr FROM vwCtaTem WHERE aPlu IN (SELECT aPlu FROM vwVtaTve WHERE aCve = @Val))")
    End Sub

    'Cargo de las cuentas de cada tipo (1 a 5) menos sus cortesías, en txtTip1-5, su porcentaje y el total
    Private Sub Exhibe_VtaTipos(ByVal strCtaTip As String)
        ' decTip is declared with upper bound 5 so types 1 to 5 index it directly. Slot 0 is
        ' unused.
        Dim decTip(5) As Decimal
        decTotTip = 0
        cnnBDSum.ConnectionString = modstrcnnBDAvt
        cnnBDSum.Open()
        For intK = 1 To 5
            ' Each type's value is its accounts' aCar less the vw94 amounts of those accounts, for
            ' example 500 less 40 gives 460. With a location set, Sumar appends its AND to the
            ' outer WHERE of each query.
            decTip(intK) = Sumar("SELECT SUM(aCar) FROM vwAudCta WHERE " & strCtaTip, CStr(intK)) - _
                Sumar("SELECT SUM(aImp) FROM vw94 WHERE aPtr IN (SELECT aPtr FROM vwAudCta WHERE " & strCtaTip & ")", CStr(intK))
            decTotTip = decTotTip + decTip(intK)
        Next
        cnnBDSum.Close()
        cnnBDSum.Dispose()
        modDecTip1 = decTip(1)
        modDecTip2 = decTip(2)
        modDecTip3 = decTip(3)
        modDecTip4 = decTip(4)
        modDecTip5 = decTip(5)
        ' Nothing sits in slot 0 so the labels line up with intK 1 to 5.
        Dim txtTip() As Label = {Nothing, txtTip1, txtTip2, txtTip3, txtTip4, txtTip5}
        Dim lblPorTip() As Label = {Nothing, lblPor1, lblPor2, lblPor3, lblPor4, lblPor5}
        For intK = 1 To 5
            txtTip(intK).Text = Format(decTip(intK), "#,##0.00")
            ' Each type's percent of the total, for example 100 and 300 out of 400 give 25.0 and
            ' 75.0. A zero total shows 0.0 everywhere.
            If decTotTip = 0 Then
                lblPorTip(intK).Text = Format(0, "##0.0")
            Else
                lblPorTip(intK).Text = Format(decTip(intK) / decTotTip * 100, "##0.0")
            End If
        Next
        lblTotTipCon.Text = Format(decTotTip, "#,##0.00")
    End Sub
End Class

''' <summary>
''' Adds no members. It makes SyteRia.DataGridTextBoxColumnNoActiveCell available under this
''' namespace's name.
''' </summary>
Public Class DataGridTextBoxColumnNoActiveCell
    Inherits SyteRia.DataGridTextBoxColumnNoActiveCell
End Class
End Namespace
