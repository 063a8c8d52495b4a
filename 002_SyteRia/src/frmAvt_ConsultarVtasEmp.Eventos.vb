' Builds the daily sales-by-company report and refreshes the form's grids when the location filter
' changes. Imprimir_Reporte copies the form's computed totals into module-level fields. It then
' fills extra columns in each row of davCdx2 from per-location database sums, and adds card,
' charge and cancellation totals when flag 17 of modVecAvt is set. Next it opens
' frmAvt_ImpReportes modally and writes a security log entry. txtLoc_TextChanged rebuilds the
' location filter and reruns the display routines in a fixed order. Calcular_VtaCert sums the rows
' tagged 'Certif' from AvtPlus into mdecVtaCert.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Partial Public Class frmAvt_ConsultarVtasEmp
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies the day's totals into module fields, computes per-location shares and averages, adds
    ''' card charges and cancellations when enabled, opens the report form and logs the action.
    ''' Errors are shown to the user, and the cursor is always restored.
    ''' </summary>
    Private Sub Imprimir_Reporte()

        ' The wait cursor is set outside the Try, so the Catch and the final line must both
        ' restore it.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Dim frmImprimir As frmAvt_ImpReportes
        Try
            ' The header fields are blanked first. If Asignar_Encabezado throws, its exception is
            ' swallowed and the report prints with empty header fields instead of stale ones.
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
            ' Net sales are total sales minus adjustments; for example, 1000 in sales and 50 in
            ' adjustments give 950.
            modDecVtaNet = decTotVta - decTotAju
            modDecCobrado = decTotCob
            modDecCambio = decTotCamb
            modDecPropina = decTotProp
            modDecCobradoNeto = decCobNeto
            modDecComprobado = decTotComp

            ' Character 22 of modVecAvt picks the source: when it is "1", the values are read from
            ' the label texts, which Option Strict Off converts implicitly. Text that cannot be
            ' converted raises an exception, and that value becomes 0.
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

                ' Character 26 of modVecAvt decides whether modDecEntEfe and modDecSalEfe are
                ' added in. With dec91 = 500, EntEfe = 100 and SalEfe = 20, any character other
                ' than "1" gives mod91 = 620, while "1" keeps 500.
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
            ' modCli and mCta take the grand totals here, before the loop below reuses intCli and
            ' intCta for per-row counts. After the loop, those two variables hold the last row's
            ' values.
            modCli = intCli
            modPrmCli = decPrmCli
            mCta = intCta
            mPrmCta = decPrmCta
            modCanc = decCanc
            modDataView = davPag

            ' This connection is shared by every per-location query in the loop and stays open
            ' until the loop ends.
            cnnBDSum.ConnectionString = modstrcnnBDAvt
            cnnBDSum.Open()

            ' Each row is addressed through grdCdx2.CurrentRowIndex after it is set to intI, so
            ' the grid row index must line up with the position in davCdx2.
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
                If decVtaTot > 0 Then
                    ' Location share of total sales: a row with aImp 250 out of decVtaTot 1000
                    ' gets 25. A zero or negative total yields 0, which avoids dividing by zero.
                    davCdx2(grdCdx2.CurrentRowIndex)("aPorLoc") = ((decImp / decVtaTot)) * 100
                Else
                    davCdx2(grdCdx2.CurrentRowIndex)("aPorLoc") = 0
                End If
                ' The location code goes through PreparaStr before being appended to the SQL text.
                ' A failed query or a NULL sum stores 0 in aAju.
                strSum = "SELECT SUM(aImp) FROM vw94 WHERE aLoc = " & PreparaStr(strLoc)
                cmdSum = New SqlClient.SqlCommand(strSum, cnnBDSum)

                Try
                    Dim varSum As Object = cmdSum.ExecuteScalar
                    If IsDBNull(varSum) Then
                        decCort = 0
                    Else
                        decCort = CType(varSum, Decimal)
                    End If
                Catch ex As Exception
                    decCort = 0
                End Try
                davCdx2(grdCdx2.CurrentRowIndex)("aAju") = decCort

                ' The sum of aPer for the location becomes the row's aCli count, and the average
                ' and percentage below are derived from it.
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
                If intCli > 0 Then
                    ' With aImp 250 and 10 in aCli, the average per unit is 25; with modCli at 40,
                    ' aPorCli is 10 / 40 * 100 = 25.
                    davCdx2(grdCdx2.CurrentRowIndex)("aPrmCli") = decImp / intCli
                Else
                    davCdx2(grdCdx2.CurrentRowIndex)("aPrmCli") = 0
                End If
                If modCli > 0 Then
                    davCdx2(grdCdx2.CurrentRowIndex)("aPorCli") = intCli / modCli * 100
                Else
                    davCdx2(grdCdx2.CurrentRowIndex)("aPorCli") = 0
                End If

                ' When flag 22 is "1", rows whose aFol equals "000000" are left out of the count.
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
                If intCta > 0 Then
                    ' Same pattern as aCli: aImp 300 over 15 counted rows gives 20, and with mCta
                    ' at 60 the share is 25.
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

            ' Closed and disposed here. The card section below assigns the connection string again
            ' before it reopens this same object.
            cnnBDSum.Close()
            cnnBDSum.Dispose()

            ' This second pass only moves the grid's current row through every row, leaving it on
            ' the last one.
            For intI = 0 To davCdx2.Count - 1
                grdCdx2.CurrentRowIndex = intI
            Next
            ' The report receives the views with the columns just filled in.
            modDataView2 = davCdx2
            modDataView3 = davPlu

            modFecha = modDatVenta.ToShortDateString
            modLoca = txtLoc.Text
            ' The "Loc: " prefix is added only when a location was typed; otherwise the label
            ' stays empty.
            If modLoca <> "" Then
                modLoca = "Loc: " & modLoca
            End If


            'xxxxxxx Inicia Tarjetas
            If Mid(modVecAvt, 17, 1) = "1" Then

                cnnBDSum.ConnectionString = modstrcnnBDAvt
                cnnBDSum.Open()


                modRep = 77

                ' Each sum below follows the same pattern: ExecuteScalar, NULL or any exception
                ' becomes 0, so one failing query does not stop the report.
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

                ' The two codes are summed together and then made positive, so −35.50 becomes
                ' 35.50.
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
                ' Same as above: this charge is always stored as a positive amount.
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

                ' The first eight characters of strVecSup are sorted into three OR filters by aSup
                ' position. "0" goes to the first group, "1" to the second, and "2" to "4" to the
                ' third; any other character is skipped. For example, "01022000" gives positions
                ' 1, 3, 6, 7 and 8, then 2, then 4 and 5.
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

                ' When a group got no positions, its filter is empty and the WHERE clause has
                ' nothing after it. The query then fails, and the Catch sets that cancellation
                ' total to 0.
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

                ' With 12, 3, 35.50 and 4.50 the charges total 55, and with modDecTotVta at 1000,
                ' mdecVtaCar is 1055.
                mdecTotCar = mdecProTar + mdecProCxc + mdecComBan + mdecCarAdm

                mdecVtaCar = modDecTotVta + mdecTotCar
                cnnBDSum.Close()
                cnnBDSum.Dispose()
            Else

                ' Without flag 17 the report is 27, or 87 when mEng is 1; in that case the date is
                ' also reformatted as MM/dd/yyyy.
                modRep = 27
                If mEng = 1 Then
                    modFecha = Format(modDatVenta, "MM/dd/yyyy").ToString
                    modRep = 87
                End If

            End If
            frmImprimir = New frmAvt_ImpReportes
            ' mMet 1 opens the report minimized; 0 and any other value leave the default window
            ' state.
            Select Case mMet
                Case 0
                Case 1
                    frmImprimir.WindowState = FormWindowState.Minimized
            End Select
            ' ShowDialog is modal, so the code continues only after the report form closes, and
            ' then it is disposed.
            frmImprimir.ShowDialog()
            frmImprimir.Dispose()

            ' modRep is reset to 27 after the dialog, so the Select below always matches and
            ' strActividad is always set before logging.
            modRep = 27

            strTipo = "R"
            Select Case modRep
                Case 27, 77, 87

                    strActividad = "Reporte: Ventas por Empresa del " & modDatVenta.ToShortDateString
            End Select
            ' The security log entry is written only when every step before it succeeds. Any
            ' exception jumps to the Catch, which shows the error, and no activity is recorded.
            Registra_seguridad()
        Catch ex As Exception
            ' The cursor is restored before the message box so the user does not see a wait cursor
            ' while reading the error.
            System.Windows.Forms.Cursor.Current = Cursors.Default
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub


    ''' <summary>
    ''' bLoad keeps these reloads from running while the form is still loading. The location filter
    ''' must be set before the display routines run, and they run in this fixed order. If davPlu
    ''' comes back empty, the fields are reset again.
    ''' </summary>
    Private Sub txtLoc_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLoc.TextChanged
        If Not bLoad Then
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            Call Inicializar_Campos()
            strFilLoc = "(aLoc = " & PreparaStr(txtLoc.Text) & ")"
            Call Exhibe_Plu2()
            Calcular_TotalesPlu2()
            Call Exhibe_grid()
            Call Cargar_Grid()
            Call Exhibe_Pagos()
            Call Exhibe_Totales()
            Call Exhibe_grid2()
            If davPlu.Count = 0 Then
                Call Inicializar_Campos()
            End If
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' This handler has no Handles clause, so it runs only when attached elsewhere, and then only
    ''' outside loading.
    ''' </summary>
    Private Sub txtNombre_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If Not bLoad Then
            Call Procesa_grid()
        End If
    End Sub

    Private Sub grdPlu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles grdPlu.Click, grdPlu.DoubleClick
        ' A CurrentRowIndex of −1 means there is no current row, so nothing is selected.
        If grdPlu.CurrentRowIndex <> -1 Then
            grdPlu.Select(grdPlu.CurrentRowIndex)
        End If
    End Sub

    ''' <summary>
    ''' Re-sorts davPlu by aCve and binds it to grdPlu again after Ejecuta_Proceso.
    ''' </summary>
    Private Sub Procesa_grid()
        Call Ejecuta_Proceso()
        davPlu.Sort = "aCve"

        grdPlu.DataSource = davPlu
    End Sub

    Private Sub Ejecuta_Proceso()

    End Sub

    Private Sub Inactivar_campos()
        grdPlu.Enabled = False
    End Sub

    ''' <summary>
    ''' Copies the trimmed key, description and URL of the current grdPlu row into module fields. A
    ''' valid current row is required, because −1 would fail the index.
    ''' </summary>
    Private Sub Asigna_campos()
        modClavePlu = davPlu(grdPlu.CurrentRowIndex)("aCve").ToString.Trim
        modNombrePlu = davPlu(grdPlu.CurrentRowIndex)("aDes").ToString.Trim
        modUrl = davPlu(grdPlu.CurrentRowIndex)("aUrl").ToString.Trim

    End Sub

    Private Sub Tool_tips()
        ' Chr(13) splits the tooltip into two lines.
        ToolTip1.SetToolTip(grdPlu, "Doble click en registro para insertar" & Chr(13) & "Click en columna para ordenar")
    End Sub

    ''' <summary>
    ''' Builds a query over AvtPlus rows whose aNoc is 'Certif', grouped per PLU and, when a
    ''' location is typed, also filtered by it. It sets strTot before calling Exhibe_Total and then
    ''' sums the resulting datTot into mdecVtaCert.
    ''' </summary>
    Private Sub Calcular_VtaCert()

        cnnBDTot.ConnectionString = modstrcnnBDAvt
        cnnBDTot.Open()

        'Obtiene total principal
        strFiltro = ""
        If txtLoc.Text = "" Then
            strTot = "SELECT AvtPlus_Plu AS aPlu, SUBSTRING(AvtPlus_Plu, 1, 2) AS aCat, AvtPlus_Noc AS aNoc, SUM(AvtPlus_Can) AS aCan, SUM(AvtPlus_Imp) AS aImp, SUM(AvtPlus_Camb) AS aCamb  FROM AvtPlus GROUP BY AvtPlus_Plu, SUBSTRING(AvtPlus_Plu, 1, 2), AvtPlus_Noc HAVING (AvtPlus_Noc = 'Certif') ORDER BY AvtPlus_Plu"
        Else
            strTot = "SELECT AvtPlus_Plu AS aPlu, SUBSTRING(AvtPlus_Plu, 1, 2) AS aCat, AvtPlus_Noc AS aNoc, SUM(AvtPlus_Can) AS aCan, SUM(AvtPlus_Imp) AS aImp, AvtPlus_Loc AS aLoc, SUM(AvtPlus_Camb) AS aCamb FROM AvtPlus GROUP BY AvtPlus_Plu, SUBSTRING(AvtPlus_Plu, 1, 2), AvtPlus_Noc, AvtPlus_Loc HAVING (AvtPlus_Noc = 'Certif')  AND (AvtPlus_Loc = " & PreparaStr(txtLoc.Text) & ") ORDER BY AvtPlus_Plu"
        End If
        Exhibe_Total()

        Try
            ' strFiltro is empty, so Compute sums every row. On an empty table Compute returns
            ' DBNull, the conversion throws, and the value becomes 0.
            decVtaCert = datTot.Compute("SUM(aImp)", strFiltro)
        Catch ex As Exception
            decVtaCert = 0
        End Try
        Try
            decCamb = datTot.Compute("SUM(aCamb)", strFiltro)
        Catch ex As Exception
            decCamb = 0
        End Try
        ' The change column is added to the certificate sales, so a sum of 800 with 20 in change
        ' gives 820.
        decVtaCert = decVtaCert + decCamb

        mdecVtaCert = decVtaCert

        cnnBDTot.Close()
        cnnBDTot.Dispose()
    End Sub

End Class
