Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class frmAvt_ConsultarVtasEmp
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Computes the liquidity, deposit, document, sales, customer, discount and supervisor totals
    ''' and writes each one to its label. Each section sets strTot to a query and then calls
    ''' Exhibe_Total. The Compute that follows reads datTot, so each sum covers only the rows loaded
    ''' by the latest call. Several values come from fields this method does not set, such as
    ''' decTotAju, decTotVta, decTotIva, decTotalVenta and dec95. Those fields must already hold
    ''' their values when this method is called.
    ''' </summary>
    Private Sub Exhibe_Totales()
        'Liquidez
        cnnBDTot.ConnectionString = modstrcnnBDAvt
        ' The connection stays open through every Exhibe_Total call below and is closed only near
        ' the end, after the supervisor totals are written.
        cnnBDTot.Open()
        ' An empty filter string makes DataTable.Compute aggregate every row of datTot, so each
        ' SUM below covers the whole result of its query.
        strFiltro = ""
        If txtLoc.Text = "" Then
            ' SQL evaluates AND before OR. Here the prefix '929' test is paired only with aNoc =
            ' 'VtaCer', and every row whose aNoc is not 'EntEfe' passes on the first condition.
            strTot = "SELECT aPlu, aCat, aNoc, aCan, aImp, aLoc, aCamb " & _
                     "FROM   vwPag " & _
                     "WHERE  (NOT (aNoc = 'EntEfe')) OR " & _
                             "(aNoc = 'Antici') OR " & _
                             "(aNoc = 'VtaCer') AND " & _
                             "(NOT (SUBSTRING(aPlu, 1, 3) = '929'))"
        Else
            ' The outer parentheses group the whole OR chain, so the store filter applies to every
            ' row. The WHERE clause without a store has no such grouping.
            strTot = "SELECT * " & _
                     "FROM vwPag " & _
                     "WHERE  ((NOT (aNoc = 'EntEfe')) OR " & _
                              "(aNoc = 'Antici') OR " & _
                              "(aNoc = 'VtaCer') AND " & _
                              "(NOT (SUBSTRING(aPlu, 1, 3) = '929')))  AND aLoc = " & _
                                    PreparaStr(txtLoc.Text)

        End If
        ' Exhibe_Total runs the query just placed in strTot. The Compute that follows reads
        ' datTot, so strTot must always be set before each call.
        Exhibe_Total()
        Try
            ' Sorting can fail, for example when the result has no aPlu column. The error is
            ' ignored, so the totals below still run.
            davTot.Sort = "aPlu"
        Catch ex As Exception

        End Try

        Try
            ' When no rows are loaded, SUM gives DBNull. That value cannot be stored as a number,
            ' so control falls to the Catch and the total becomes 0. The same pattern guards every
            ' Compute below.
            decTotCob = datTot.Compute("SUM(aImp)", strFiltro)
        Catch ex As Exception
            decTotCob = 0
        End Try
        lblCob.Text = Format(decTotCob, "#,##0.00")

        If txtLoc.Text = "" Then
            strTot = "SELECT * FROM vwAudCta "
        Else
            strTot = "SELECT * FROM vwAudCta WHERE aLoc = " & PreparaStr(txtLoc.Text)
        End If
        Exhibe_Total()
        Try
            ' vwAudCta carries the change amount in aCam. It is summed over every account row, or
            ' over one store's rows when txtLoc is filled.
            decTotCamb = datTot.Compute("SUM(aCam)", strFiltro)
        Catch ex As Exception
            decTotCamb = 0
        End Try
        lblCamb.Text = Format(decTotCamb, "#,##0.00")

        ' El total de cobrado es = Cobrado + Cambio

        If Mid(modVecAvt, 23, 1) = "1" Then
            ' With the 23rd flag set, change is shown inside the collected amount and the change
            ' label shows zero. For example, 1000 collected and 50 change show as 1,050.00 and
            ' 0.00. decTotCamb itself is not changed, so the net amount below still adds it.
            lblCob.Text = Format(decTotCob + decTotCamb, "#,##0.00")
            lblCamb.Text = Format(0, "#,##0.00")
        End If

        If txtLoc.Text = "" Then
            strTot = "SELECT * FROM vwPagos WHERE NOT SUBSTRING(aPlu,1,3) = '929'"
        Else
            strTot = "SELECT * FROM vwPagos WHERE aLoc = " & PreparaStr(txtLoc.Text) & " AND NOT SUBSTRING(aPlu,1,3) = '929'"
        End If
        Exhibe_Total()
        If Mid(modVecAvt, 22, 1) = "1" Then 'Tiene formato Pdv
            ' In POS format the tip total comes from Calcular_DecTotProp. Otherwise it is the aPro
            ' sum of the vwPagos rows just loaded.
            Calcular_DecTotProp()
        Else
            Try
                decTotProp = datTot.Compute("SUM(aPro)", strFiltro)
            Catch ex As Exception
                decTotProp = 0
            End Try
        End If

        ' Tips are shown negated because they are subtracted from collections. A tip total of 120
        ' shows as -120.00.
        lblProp.Text = Format(-decTotProp, "#,##0.00")

        ' Net collected = collected + change - tips. For example, 1000 + 50 - 120 = 930.
        decCobNeto = decTotCob + decTotCamb - decTotProp

        lblCobNet.Text = Format(decCobNeto, "#,##0.00")
        lblCobradoNeto.Text = Format(decCobNeto, "#,##0.00")

        lblCortesias.Text = Format(decTotAju, "#,##0.00")
        ' The verified amount adds courtesies back to net collections. For example, 930 + 70 =
        ' 1000.
        decTotComp = decCobNeto + decTotAju
        lblComp.Text = Format(decTotComp, "#,##0.00")


        decVtaTot = decTotVta + decTotIva
        If Mid(modVecAvt, 22, 1) = "1" Then 'Tiene formato Pdv
            ' Calcular_ESefectivoPdv runs here while datTot still holds the vwPagos rows. The POS
            ' total sales are then taken as decTotalVenta plus decTotVtaAnt.
            Calcular_ESefectivoPdv()
            decVentaTotal = decTotalVenta + decTotVtaAnt
            lblVentas.Text = Format(decVentaTotal, "#,##0.00")
        Else
            ' Outside POS format decVentaTotal is not assigned in this method, so the label shows
            ' the value it already held.
            lblVentas.Text = Format(decVentaTotal, "#,##0.00")
        End If

        lblComprobado.Text = Format(decTotComp, "#,##0.00")

        ' The open amount is sales not yet verified. For example, 1200 - 1000 = 200 shows in
        ' black, and 1000 - 1200 = -200 shows in red.
        decAbi = decVentaTotal - decTotComp

        lblAbierto.Text = Format(decAbi, "#,##0.00")
        If decAbi < 0 Then
            lblAbierto.ForeColor = Color.Red
        Else
            lblAbierto.ForeColor = Color.Black
        End If
        ' Depósitos
        ' -91
        If txtLoc.Text = "" Then
            ' This query picks the prefix '91' deposit codes, one row per code and name. Rows
            ' named EntEfe, Antici, Certif and Cancel are left out, so cash entries and exits are
            ' not counted in this sum.
            strTot = "SELECT AvtPlus_Plu AS aPlu, SUBSTRING(AvtPlus_Plu, 1, 2) AS aCat, " & _
                    "AvtPlus_Noc AS aNoc, SUM(AvtPlus_Can) AS aCan, SUM(AvtPlus_Imp) AS aImp " & _
                "FROM AvtPlus " & _
                "WHERE  (NOT (AvtPlus_Noc = 'EntEfe' OR " & _
                        "AvtPlus_Noc = 'Antici' OR " & _
                        "AvtPlus_Noc = 'Certif' OR " & _
                        "AvtPlus_Noc = 'Cancel')) " & _
                "GROUP BY AvtPlus_Plu, SUBSTRING(AvtPlus_Plu, 1, 2), AvtPlus_Noc " & _
                "HAVING (SUBSTRING(AvtPlus_Plu, 1, 2) = " & PreparaStr("91") & ") " & _
                "ORDER BY AvtPlus_Plu"
        Else
            strTot = "SELECT AvtPlus_Plu AS aPlu, SUBSTRING(AvtPlus_Plu, 1, 2) AS aCat, " & _
                       "AvtPlus_Noc AS aNoc, SUM(AvtPlus_Can) AS aCan, SUM(AvtPlus_Imp) AS aImp, AvtPlus_Loc AS aLoc " & _
                     "FROM AvtPlus " & _
                     "WHERE  (NOT (AvtPlus_Noc = 'EntEfe' OR " & _
                                  "AvtPlus_Noc = 'Antici' OR " & _
                                  "AvtPlus_Noc = 'Certif' OR " & _
                                  "AvtPlus_Noc = 'Cancel')) " & _
                     "GROUP BY AvtPlus_Plu, SUBSTRING(AvtPlus_Plu, 1, 2), AvtPlus_Noc, AvtPlus_Loc " & _
                     "HAVING (SUBSTRING(AvtPlus_Plu, 1, 2) = " & PreparaStr("91") & ") AND " & _
                            "(AvtPlus_Loc = " & PreparaStr(txtLoc.Text) & ") " & _
                     "ORDER BY AvtPlus_Plu"
        End If
        Exhibe_Total()
        Try
            dec91 = datTot.Compute("SUM(aImp)", strFiltro)
        Catch ex As Exception
            dec91 = 0
        End Try
        ' Change is added to the 91 deposit and tips are subtracted. For example, 800 + 50 - 120 =
        ' 730. The result feeds decDep and every net figure built from it.
        dec91 = dec91 + decTotCamb - decTotProp

        lbl91.Text = Format(dec91, "#,##0.00")
        ' -92
        If txtLoc.Text = "" Then
            ' TOP (100) PERCENT returns every grouped row. The '929' codes are excluded from the
            ' '92' deposits, matching the exclusion used for vwPagos above.
            strTot = "SELECT TOP (100) PERCENT AvtPlus_Plu AS aPlu, SUBSTRING(AvtPlus_Plu, 1, 2) AS aCat, " & _
                              "AvtPlus_Noc AS aNoc, SUM(AvtPlus_Can) AS aCan, SUM(AvtPlus_Imp) AS aImp, " & _
                              "SUBSTRING(AvtPlus_Plu, 1, 3) AS Expr1 " & _
                    "FROM  AvtPlus " & _
                    "GROUP BY AvtPlus_Plu, SUBSTRING(AvtPlus_Plu, 1, 2), AvtPlus_Noc, SUBSTRING(AvtPlus_Plu, 1, 3) " & _
                    "HAVING (SUBSTRING(AvtPlus_Plu, 1, 2) = '92') AND " & _
                           "(NOT (SUBSTRING(AvtPlus_Plu, 1, 3) = '929')) " & _
                    "ORDER BY aPlu"
        Else
            strTot = "SELECT AvtPlus_Plu AS aPlu, SUBSTRING(AvtPlus_Plu, 1, 2) AS aCat, " & _
                              "AvtPlus_Noc AS aNoc, SUM(AvtPlus_Can) AS aCan, SUM(AvtPlus_Imp) AS aImp, AvtPlus_Loc AS aLoc, " & _
                              "SUBSTRING(AvtPlus_Plu, 1, 3) AS Expr1 " & _
                     "FROM AvtPlus " & _
                     "GROUP BY AvtPlus_Plu, SUBSTRING(AvtPlus_Plu, 1, 2), AvtPlus_Noc, AvtPlus_Loc " & _
                     "HAVING (SUBSTRING(AvtPlus_Plu, 1, 2) = '92') AND " & _
                     "(NOT (SUBSTRING(AvtPlus_Plu, 1, 3) = '929')) " & _
                     " AND (AvtPlus_Loc = " & PreparaStr(txtLoc.Text) & ") " & _
                     "ORDER BY AvtPlus_Plu"
        End If
        Exhibe_Total()
        Try
            dec92 = datTot.Compute("SUM(aImp)", strFiltro)
        Catch ex As Exception
            dec92 = 0
        End Try
        lbl92.Text = Format(dec92, "#,##0.00")

        ' decDep uses the adjusted dec91, so change and tips are already inside the total
        ' deposits.
        decDep = dec91 + dec92

        lblDep.Text = Format(decDep, "#,##0.00")
        ' -93
        If txtLoc.Text = "" Then
            strTot = "SELECT AvtPlus_Plu AS aPlu, SUBSTRING(AvtPlus_Plu, 1, 2) AS aCat, " & _
                              "AvtPlus_Noc AS aNoc, SUM(AvtPlus_Can) AS aCan, SUM(AvtPlus_Imp) AS aImp " & _
                     "FROM AvtPlus " & _
                     "GROUP BY AvtPlus_Plu, SUBSTRING(AvtPlus_Plu, 1, 2), AvtPlus_Noc " & _
                     "HAVING (SUBSTRING(AvtPlus_Plu, 1, 2) = '93') " & _
                     "ORDER BY AvtPlus_Plu"

        Else
            strTot = "SELECT AvtPlus_Plu AS aPlu, SUBSTRING(AvtPlus_Plu, 1, 2) AS aCat, " & _
                              "AvtPlus_Noc AS aNoc, SUM(AvtPlus_Can) AS aCan, SUM(AvtPlus_Imp) AS aImp, AvtPlus_Loc AS aLoc " & _
                     "FROM AvtPlus " & _
                     "GROUP BY AvtPlus_Plu, SUBSTRING(AvtPlus_Plu, 1, 2), AvtPlus_Noc, AvtPlus_Loc " & _
                     "HAVING (SUBSTRING(AvtPlus_Plu, 1, 2) = '93') " & _
                     " AND (AvtPlus_Loc = " & PreparaStr(txtLoc.Text) & ") " & _
                     "ORDER BY AvtPlus_Plu"
        End If

        Exhibe_Total()
        Try
            dec93 = datTot.Compute("SUM(aImp)", strFiltro)
        Catch ex As Exception
            dec93 = 0
        End Try
        lbl93.Text = Format(dec93, "#,##0.00")
        ' -94
        If txtLoc.Text = "" Then
            strTot = "SELECT AvtPlus_Plu AS aPlu, SUBSTRING(AvtPlus_Plu, 1, 2) AS aCat, " & _
                     "AvtPlus_Noc AS aNoc, SUM(AvtPlus_Can) AS aCan, SUM(AvtPlus_Imp) AS aImp " & _
                     "FROM AvtPlus " & _
                     "GROUP BY AvtPlus_Plu, SUBSTRING(AvtPlus_Plu, 1, 2), AvtPlus_Noc " & _
                     "HAVING (SUBSTRING(AvtPlus_Plu, 1, 2) = '94') " & _
                     "ORDER BY AvtPlus_Plu"
        Else
            strTot = "SELECT AvtPlus_Plu AS aPlu, SUBSTRING(AvtPlus_Plu, 1, 2) AS aCat, " & _
                          "AvtPlus_Noc AS aNoc, SUM(AvtPlus_Can) AS aCan, SUM(AvtPlus_Imp) AS aImp, AvtPlus_Loc AS aLoc " & _
                     "FROM AvtPlus " & _
                     "GROUP BY AvtPlus_Plu, SUBSTRING(AvtPlus_Plu, 1, 2), AvtPlus_Noc, AvtPlus_Loc " & _
                     "HAVING (SUBSTRING(AvtPlus_Plu, 1, 2) = '94') " & _
                     " AND (AvtPlus_Loc = " & PreparaStr(txtLoc.Text) & ") " & _
                     "ORDER BY AvtPlus_Plu"
        End If

        Exhibe_Total()
        Try
            dec94 = datTot.Compute("SUM(aImp)", strFiltro)
        Catch ex As Exception
            dec94 = 0
        End Try
        ' mod94 keeps the '94' total after this method ends, apart from the local label value.
        mod94 = dec94
        lbl94.Text = Format(dec94, "#,##0.00")

        decCobNeto = decTotCob + decTotCamb - decTotProp
        lblCobNet.Text = Format(decCobNeto, "#,##0.00")
        ' The '95' and '96' codes are read only in POS format, where they stand for certificates
        ' sold and returned. Other formats read the five-character codes '97191' and '97391' into
        ' the same two variables.
        If Mid(modVecAvt, 22, 1) = "1" Then 'Tiene formato Pdv

            If txtLoc.Text = "" Then
                strTot = "SELECT AvtPlus_Plu AS aPlu, SUBSTRING(AvtPlus_Plu, 1, 2) AS aCat, " & _
                         "AvtPlus_Noc AS aNoc, SUM(AvtPlus_Can) AS aCan, SUM(AvtPlus_Imp) AS aImp " & _
                         "FROM AvtPlus " & _
                         "GROUP BY AvtPlus_Plu, SUBSTRING(AvtPlus_Plu, 1, 2), AvtPlus_Noc " & _
                         "HAVING (SUBSTRING(AvtPlus_Plu, 1, 2) = '95') " & _
                         "ORDER BY AvtPlus_Plu"
            Else
                strTot = "SELECT AvtPlus_Plu AS aPlu, SUBSTRING(AvtPlus_Plu, 1, 2) AS aCat, " & _
                              "AvtPlus_Noc AS aNoc, SUM(AvtPlus_Can) AS aCan, SUM(AvtPlus_Imp) AS aImp, AvtPlus_Loc AS aLoc " & _
                         "FROM AvtPlus " & _
                         "GROUP BY AvtPlus_Plu, SUBSTRING(AvtPlus_Plu, 1, 2), AvtPlus_Noc, AvtPlus_Loc " & _
                         "HAVING (SUBSTRING(AvtPlus_Plu, 1, 2) = '95') " & _
                         " AND (AvtPlus_Loc = " & PreparaStr(txtLoc.Text) & ") " & _
                         "ORDER BY AvtPlus_Plu"
            End If
            Exhibe_Total()
            Try
                ' In POS format this sum holds certificates sold, so it ends up in dec97 and
                ' lbl97.
                dec97191 = datTot.Compute("SUM(aImp)", strFiltro) ' En formato Pdv el 95 son certificados vendidos
            Catch ex As Exception
                dec97191 = 0
            End Try
            If txtLoc.Text = "" Then
                strTot = "SELECT AvtPlus_Plu AS aPlu, SUBSTRING(AvtPlus_Plu, 1, 2) AS aCat, " & _
                         "AvtPlus_Noc AS aNoc, SUM(AvtPlus_Can) AS aCan, SUM(AvtPlus_Imp) AS aImp " & _
                         "FROM AvtPlus " & _
                         "GROUP BY AvtPlus_Plu, SUBSTRING(AvtPlus_Plu, 1, 2), AvtPlus_Noc " & _
                         "HAVING (SUBSTRING(AvtPlus_Plu, 1, 2) = '96') " & _
                         "ORDER BY AvtPlus_Plu"
            Else
                strTot = "SELECT AvtPlus_Plu AS aPlu, SUBSTRING(AvtPlus_Plu, 1, 2) AS aCat, " & _
                              "AvtPlus_Noc AS aNoc, SUM(AvtPlus_Can) AS aCan, SUM(AvtPlus_Imp) AS aImp, AvtPlus_Loc AS aLoc " & _
                         "FROM AvtPlus " & _
                         "GROUP BY AvtPlus_Plu, SUBSTRING(AvtPlus_Plu, 1, 2), AvtPlus_Noc, AvtPlus_Loc " & _
                         "HAVING (SUBSTRING(AvtPlus_Plu, 1, 2) = '96') " & _
                         " AND (AvtPlus_Loc = " & PreparaStr(txtLoc.Text) & ") " & _
                         "ORDER BY AvtPlus_Plu"
            End If
            Exhibe_Total()
            Try
                ' In POS format this sum holds certificates returned, so it ends up in dec96 and
                ' lbl96.
                dec97391 = datTot.Compute("SUM(aImp)", strFiltro) ' En formato Pdv el 96 son certificados devueltos
            Catch ex As Exception
                dec97391 = 0
            End Try


        Else 'No es formato Pdv
            If txtLoc.Text = "" Then
                strTot = "SELECT AvtPlus_Plu AS aPlu, SUBSTRING(AvtPlus_Plu, 1, 2) AS aCat, " & _
                         "AvtPlus_Noc AS aNoc, SUM(AvtPlus_Can) AS aCan, SUM(AvtPlus_Imp) AS aImp " & _
                         "FROM AvtPlus " & _
                         "GROUP BY AvtPlus_Plu, SUBSTRING(AvtPlus_Plu, 1, 2), AvtPlus_Noc " & _
                         "HAVING (SUBSTRING(AvtPlus_Plu, 1, 5) = '97191') " & _
                         "ORDER BY AvtPlus_Plu"
            Else
                strTot = "SELECT AvtPlus_Plu AS aPlu, SUBSTRING(AvtPlus_Plu, 1, 2) AS aCat, " & _
                              "AvtPlus_Noc AS aNoc, SUM(AvtPlus_Can) AS aCan, SUM(AvtPlus_Imp) AS aImp, AvtPlus_Loc AS aLoc " & _
                         "FROM AvtPlus " & _
                         "GROUP BY AvtPlus_Plu, SUBSTRING(AvtPlus_Plu, 1, 2), AvtPlus_Noc, AvtPlus_Loc " & _
                         "HAVING (SUBSTRING(AvtPlus_Plu, 1, 5) = '97191') " & _
                         " AND (AvtPlus_Loc = " & PreparaStr(txtLoc.Text) & ") " & _
                         "ORDER BY AvtPlus_Plu"
            End If
            Exhibe_Total()
            Try
                dec97191 = datTot.Compute("SUM(aImp)", strFiltro)
            Catch ex As Exception
                dec97191 = 0
            End Try
            If txtLoc.Text = "" Then
                strTot = "SELECT AvtPlus_Plu AS aPlu, SUBSTRING(AvtPlus_Plu, 1, 2) AS aCat, " & _
                         "AvtPlus_Noc AS aNoc, SUM(AvtPlus_Can) AS aCan, SUM(AvtPlus_Imp) AS aImp " & _
                         "FROM AvtPlus " & _
                         "GROUP BY AvtPlus_Plu, SUBSTRING(AvtPlus_Plu, 1, 2), AvtPlus_Noc " & _
                         "HAVING (SUBSTRING(AvtPlus_Plu, 1, 5) = '97391') " & _
                         "ORDER BY AvtPlus_Plu"
            Else
                strTot = "SELECT AvtPlus_Plu AS aPlu, SUBSTRING(AvtPlus_Plu, 1, 2) AS aCat, " & _
                              "AvtPlus_Noc AS aNoc, SUM(AvtPlus_Can) AS aCan, SUM(AvtPlus_Imp) AS aImp, AvtPlus_Loc AS aLoc " & _
                         "FROM AvtPlus " & _
                         "GROUP BY AvtPlus_Plu, SUBSTRING(AvtPlus_Plu, 1, 2), AvtPlus_Noc, AvtPlus_Loc " & _
                         "HAVING (SUBSTRING(AvtPlus_Plu, 1, 5) = '97391') " & _
                         " AND (AvtPlus_Loc = " & PreparaStr(txtLoc.Text) & ") " & _
                         "ORDER BY AvtPlus_Plu"
            End If
            Exhibe_Total()
            Try
                dec97391 = datTot.Compute("SUM(aImp)", strFiltro)
            Catch ex As Exception
                dec97391 = 0
            End Try
        End If
        ' Both paths end in the same pair: dec96 takes the '96'/'97391' amount and dec97 takes the
        ' '95'/'97191' amount.
        dec96 = dec97391
        dec97 = dec97191
        lbl96.Text = Format(dec96, "#,##0.00")
        lbl97.Text = Format(dec97, "#,##0.00")

        If txtLoc.Text = "" Then
            strTot = "SELECT AvtPlus_Plu AS aPlu, SUBSTRING(AvtPlus_Plu, 1, 2) AS aCat, " & _
                              "AvtPlus_Noc AS aNoc, SUM(AvtPlus_Can) AS aCan, SUM(AvtPlus_Imp) AS aImp " & _
                     "FROM AvtPlus " & _
                     "GROUP BY AvtPlus_Plu, SUBSTRING(AvtPlus_Plu, 1, 2), AvtPlus_Noc " & _
                     "HAVING (SUBSTRING(AvtPlus_Plu, 1, 4) = '9710') " & _
                     "ORDER BY AvtPlus_Plu"
        Else
            strTot = "SELECT AvtPlus_Plu AS aPlu, SUBSTRING(AvtPlus_Plu, 1, 2) AS aCat, " & _
                              "AvtPlus_Noc AS aNoc, SUM(AvtPlus_Can) AS aCan, SUM(AvtPlus_Imp) AS aImp, AvtPlus_Loc AS aLoc " & _
                     "FROM AvtPlus " & _
                     "GROUP BY AvtPlus_Plu, SUBSTRING(AvtPlus_Plu, 1, 2), AvtPlus_Noc, AvtPlus_Loc " & _
                     "HAVING (SUBSTRING(AvtPlus_Plu, 1, 4) = '9710') " & _
                     " AND (AvtPlus_Loc = " & PreparaStr(txtLoc.Text) & ") " & _
                     "ORDER BY AvtPlus_Plu"
        End If
        ' No sum is taken from these '9710' rows here. They are what datTot holds when
        ' Calcular_ESefectivoPdv or Calcular_ESefectivo runs next.
        Exhibe_Total()

        If Mid(modVecAvt, 22, 1) = "1" Then 'Tiene formato Pdv

            Calcular_ESefectivoPdv()
            lbl91.Text = Format(dec91, "#,##0.00")
            lblDep.Text = Format(decDep, "#,##0.00")
        Else

            Calcular_ESefectivo()
            ' The 26th flag decides whether cash entries and exits are shown inside the deposits.
            ' Only the labels change; dec91 and decDep keep their values. For example, with dec91
            ' 730, entries 100 and exits 20, the label shows 850.00 unless the flag is "1".
            Select Case Mid(modVecAvt, 26, 1)
                Case "1" 'No suma entradas ni salidas a los depósitos
                    lbl91.Text = Format(dec91, "#,##0.00")
                    lblDep.Text = Format(decDep, "#,##0.00")

                Case Else 'Es null ó 0 Suma entradas y salidas a los depósitos
                    ' Cash entries and exits are added to the displayed '91' total only.
                    lbl91.Text = Format(dec91 + modDecEntEfe + modDecSalEfe, "#,##0.00")      'entradas y salidas de efectivo a total 91
                    lblDep.Text = Format(decDep + modDecEntEfe + modDecSalEfe, "#,##0.00")    'entradas y salidas de efectivo a total depósitos

            End Select
        End If

        ' Documentos
        ' -98
        If txtLoc.Text = "" Then
            strTot = "SELECT AvtPlus_Plu AS aPlu, SUBSTRING(AvtPlus_Plu, 1, 2) AS aCat, " & _
                              "AvtPlus_Noc AS aNoc, SUM(AvtPlus_Can) AS aCan, SUM(AvtPlus_Imp) AS aImp " & _
                     "FROM AvtPlus " & _
                     "GROUP BY AvtPlus_Plu, SUBSTRING(AvtPlus_Plu, 1, 2), AvtPlus_Noc " & _
                     "HAVING (SUBSTRING(AvtPlus_Plu, 1, 2) = '98') " & _
                     "ORDER BY AvtPlus_Plu"
        Else
            strTot = "SELECT AvtPlus_Plu AS aPlu, SUBSTRING(AvtPlus_Plu, 1, 2) AS aCat, " & _
                              "AvtPlus_Noc AS aNoc, SUM(AvtPlus_Can) AS aCan, SUM(AvtPlus_Imp) AS aImp, AvtPlus_Loc AS aLoc " & _
                        "FROM AvtPlus " & _
                        "GROUP BY AvtPlus_Plu, SUBSTRING(AvtPlus_Plu, 1, 2), AvtPlus_Noc, AvtPlus_Loc " & _
                        "HAVING (SUBSTRING(AvtPlus_Plu, 1, 2) = '98') " & _
                        " AND (AvtPlus_Loc = " & PreparaStr(txtLoc.Text) & ") " & _
                        "ORDER BY AvtPlus_Plu"
        End If
        Exhibe_Total()
        Try
            dec98 = datTot.Compute("SUM(aImp)", strFiltro)
        Catch ex As Exception
            dec98 = 0
        End Try
        lbl98.Text = Format(dec98, "#,##0.00")
        ' -99
        If txtLoc.Text = "" Then
            strTot = "SELECT AvtPlus_Plu AS aPlu, SUBSTRING(AvtPlus_Plu, 1, 2) AS aCat, " & _
                              "AvtPlus_Noc AS aNoc, SUM(AvtPlus_Can) AS aCan, SUM(AvtPlus_Imp) AS aImp " & _
                     "FROM AvtPlus " & _
                     "GROUP BY AvtPlus_Plu, SUBSTRING(AvtPlus_Plu, 1, 2), AvtPlus_Noc " & _
                     "HAVING (SUBSTRING(AvtPlus_Plu, 1, 2) = '99') " & _
                     "ORDER BY AvtPlus_Plu"
        Else
            strTot = "SELECT AvtPlus_Plu AS aPlu, SUBSTRING(AvtPlus_Plu, 1, 2) AS aCat, " & _
                              "AvtPlus_Noc AS aNoc, SUM(AvtPlus_Can) AS aCan, SUM(AvtPlus_Imp) AS aImp, AvtPlus_Loc AS aLoc " & _
                        "FROM AvtPlus " & _
                        "GROUP BY AvtPlus_Plu, SUBSTRING(AvtPlus_Plu, 1, 2), AvtPlus_Noc, AvtPlus_Loc " & _
                        "HAVING (SUBSTRING(AvtPlus_Plu, 1, 2) = '99') " & _
                        " AND (AvtPlus_Loc = " & PreparaStr(txtLoc.Text) & ") " & _
                        "ORDER BY AvtPlus_Plu"
        End If
        Exhibe_Total()
        Try
            dec99 = datTot.Compute("SUM(aImp)", strFiltro)
        Catch ex As Exception
            dec99 = 0
        End Try
        lbl99.Text = Format(dec99, "#,##0.00")

        ' dec97 is not part of the documents total. dec95 is not assigned in this method, so it
        ' adds whatever value it already held.
        decTotDoc = dec93 + dec94 + dec95 + dec96 + dec98 + dec99 'no debe sumar cancelados
        lblDoc.Text = Format(decTotDoc, "#,##0.00")
        ' Cobro neto
        If Mid(modVecAvt, 22, 1) = "1" Then 'Tiene formato Pdv
            ' In POS format net collections are deposits plus documents, without cash entries and
            ' exits.
            decCobNet = decDep + decTotDoc
        Else
            Select Case Mid(modVecAvt, 26, 1)
                Case "1" 'No suma entradas ni salidas a los depósitos

                    decCobNet = decDep + decTotDoc

                Case Else 'Es null ó 0 Suma entradas y salidas a los depósitos
                    ' This matches the deposit labels above. For example, deposits 1000, entries
                    ' 100, exits 20 and documents 300 give 1,420.00.
                    decCobNet = decDep + modDecEntEfe + modDecSalEfe + decTotDoc

            End Select
        End If

        lblCobNeto.Text = Format(decCobNet, "#,##0.00")

        ' Propinas incluidas
        If Mid(modVecAvt, 22, 1) = "1" Then
            Calcular_decPropIncPdv()
        Else
            Calcular_decPropInc()
        End If

        mdecPropInc = decPropInc
        ' Total verified = net collections + included tips. The tip figure comes from the POS or
        ' non-POS calculation just run.
        decTotComprobado = decCobNet + decPropInc

        lblPropInc.Text = Format(decPropInc, "#,##0.00")
        lblTotComp.Text = Format(decTotComprobado, "#,##0.00")
        ' Venta neta
        decVtaNeta = decTotVta - decTotAju

        ' This label is overwritten below with the subtotal, so the value shown here does not
        ' last.
        lblVentaNeta.Text = Format(decVtaNeta, "#,##0.00")
        ' venta total, subventa, iva y ieps
        If mdecIepsCalc = 0 Then


            ' Prices include tax, so the tax is taken out of the net sale. For example, 1160 at
            ' 16% gives a subtotal of 1160 / 1.16 = 1000 and tax of 160.
            If modIva = "1" Then 'Precios con impuestos incluidos
                decTotVenta = decVtaNeta
                decSubVenta = decTotVenta / (1 + (modDecIva / 100))
                decIvaVenta = decTotVenta - decSubVenta
            Else
                ' Prices exclude tax, so the subtotal is the net sale and the tax is the stored
                ' IVA total. For example, 1000 + 160 = 1160.
                decSubVenta = decVtaNeta
                decIvaVenta = decTotIva
                decTotVenta = decSubVenta + decIvaVenta
            End If

        Else 'Considera que el sistema actual es capaz de calcular el ieps
            ' With an IEPS amount present, the precomputed subtotal and IVA are used directly. The
            ' total then adds IEPS on top of them.
            decSubVenta = mdecSubCalc
            decIvaVenta = mdecIvaCalc
            decTotVenta = mdecSubCalc + mdecIvaCalc + mdecIepsCalc
        End If

        lblVentaNeta.Text = Format(decSubVenta, "#,##0.00") 'la meto de una vez para que exhiba el campo lblVentaneta pues arriba lo ocupó el Aju y Div
        ' IEPS is folded into the tax shown. When mdecIepsCalc is 0, this is the IVA alone.
        lblIvaTotal.Text = Format(decIvaVenta + mdecIepsCalc, "#,##0.00") 'si no hay ieps mdecIepsCalc = 0
        lblIeps.Text = Format(mdecIepsCalc, "#,##0.00")
        lblVentaTotal.Text = Format(decTotVenta, "#,##0.00")

        ' Clientes
        If txtLoc.Text = "" Then
            strTot = "SELECT * FROM vwAudCta "
        Else
            strTot = "SELECT * FROM vwAudCta WHERE aLoc = " & PreparaStr(txtLoc.Text)
        End If
        Exhibe_Total()
        Try
            ' Customers are the sum of aPer across the account rows, not the row count.
            intCli = datTot.Compute("SUM(aPer)", strFiltro)

        Catch ex As Exception
            intCli = 0
        End Try
        lblCli.Text = Format(intCli, "#,##0")
        ' A zero count gives an average of 0 instead of dividing by zero. For example, 5000 over
        ' 40 customers averages 125.00.
        If intCli = 0 Then
            decPrmCli = 0
        Else
            decPrmCli = decTotalVenta / intCli
        End If
        lblPrmCli.Text = Format(decPrmCli, "#,##0.00")
        ' Cuentas
        If Mid(modVecAvt, 22, 1) = "1" Then
            If txtLoc.Text = "" Then
                ' In POS format, accounts with folio "000000" are left out of the account count.
                ' Other formats count every account row.
                strTot = "SELECT * FROM vwAudCta WHERE NOT aFol = " & PreparaStr("000000")
            Else
                strTot = "SELECT * FROM vwAudCta WHERE NOT aFol = " & PreparaStr("000000") & " AND aLoc = " & PreparaStr(txtLoc.Text)
            End If
        Else
            If txtLoc.Text = "" Then
                strTot = "SELECT * FROM vwAudCta "
            Else
                strTot = "SELECT * FROM vwAudCta WHERE aLoc = " & PreparaStr(txtLoc.Text)
            End If
        End If
        Exhibe_Total()
        Try
            ' COUNT(aCta) counts the aCta values in the loaded rows. The average below divides the
            ' same decTotalVenta by this count.
            intCta = datTot.Compute("COUNT(aCta)", strFiltro)

        Catch ex As Exception
            intCta = 0
        End Try
        lblCta.Text = Format(intCta, "#,##0")
        If intCta = 0 Then
            decPrmCta = 0
        Else
            decPrmCta = decTotalVenta / intCta
        End If
        lblPrmCta.Text = Format(decPrmCta, "#,##0.00")
        ' Cancelados
        If txtLoc.Text = "" Then
            strTot = "SELECT * FROM vwVod "
        Else
            strTot = "SELECT * FROM vwVod WHERE aLoc = " & PreparaStr(txtLoc.Text)
        End If
        Exhibe_Total()
        Try
            ' Cancelled amounts are shown separately and are not added to the documents total.
            decCanc = datTot.Compute("SUM(aImp)", strFiltro)
        Catch ex As Exception
            decCanc = 0
        End Try
        lblCanc.Text = Format(decCanc, "#,##0.00")
        ' Porc Iva
        lblPorcIva.Text = Format(modDecIva, "#0.00")
        ' Descuentos
        Leer_Dsc()

        ' The discount total starts at 0 and is summed from the davIns rows loaded by Leer_Dsc.
        mDsc = 0
        For intI = 0 To davIns.Count - 1
            Try
                decPre = davIns(intI)("aPre")
            Catch ex As Exception
                decPre = 0
            End Try
            Try
                decCob = davIns(intI)("aCob")
            Catch ex As Exception
                decCob = 0
            End Try
            Try
                decDsc = davIns(intI)("aDif")
            Catch ex As Exception
                decDsc = 0
            End Try
            ' With the 21st flag set, a negative collected amount replaces the row's discount. For
            ' example, aDif 30 and aCob -12 give -12 in both the row and the total. Writing aDif
            ' through the view also changes the underlying row.
            If Mid(modVecAvt, 21, 1) = "1" Then 'Traer faltantes por clave de promoción
                If decCob < 0 Then 'sólo si era un faltante
                    davIns(intI)("aDif") = decCob 'se substituye el descuento por el faltante
                    mDsc = mDsc + decCob 'se resta del total
                Else
                    mDsc = mDsc + decDsc
                End If
            Else
                mDsc = mDsc + decDsc
            End If
        Next

        ' In POS format the loop's total is replaced by the aDscPLu sum from vwPlus. The @aLoc
        ' parameter is always added, but it is referenced only when a store is given.
        If Mid(modVecAvt, 22, 1) = "1" Then 'Formato Pdv: el descuento de cada plu viene en AvtPlus
            cnnBDSum.ConnectionString = modstrcnnBDAvt
            cnnBDSum.Open()
            strSum = "SELECT SUM(aDscPLu) FROM vwPlus "
            If txtLoc.Text <> "" Then strSum = strSum & "WHERE aLoc = @aLoc"
            cmdSum = New System.Data.SqlClient.SqlCommand(strSum, cnnBDSum)
            cmdSum.Parameters.AddWithValue("@aLoc", ValorParametro(txtLoc.Text))
            Dim objTotDsc As Object

            Try
                objTotDsc = cmdSum.ExecuteScalar
                ' SUM over no rows gives DBNull, which is stored as 0. The GoTo skips the
                ' assignment that would otherwise convert it.
                If IsDBNull(objTotDsc) Then
                    mDsc = 0
                    GoTo sal
                End If
                mDsc = objTotDsc
sal:
            Catch ex As Exception
                ' A failed query also leaves the discount at 0. The connection is closed after the
                ' Try, so it is closed on both paths.
                mDsc = 0
            End Try

            cnnBDSum.Close()
            cnnBDSum.Dispose()
        End If

        lblDsc.Text = Format(mDsc, "#,##0.00")
        ' Tabla de venta total por super
        If txtLoc.Text = "" Then
            strTot = "SELECT * FROM vwVtaTotSup "
        Else
            ' A store filter switches to the per-store view, which has an aLoc column.
            strTot = "SELECT * FROM vwVtaTotSupLoc WHERE aLoc = " & PreparaStr(txtLoc.Text)
        End If

        Exhibe_Total()

        Try
            ' modTotPlu keeps the aCan sum of the supervisor view for use after this method.
            modTotPlu = datTot.Compute("SUM(aCan)", strFiltro)
        Catch ex As Exception
            modTotPlu = 0
        End Try
        ' The supervisor key string comes from the full modVecSup when no store number is set.
        ' Otherwise it is whatever Leer_Loc leaves in strVecSup.
        If modNumLoc = "" Then

            strVecSup = modVecSup 'Por clave completa
        Else


            Leer_Loc() 'Traer la cadena de supervisión por sucursal
        End If

        ' Ventas_Por_Sup fills the per-supervisor arrays from tabPlu. The loop below reads the
        ' same tabPlu rows, not datTot.
        Ventas_Por_Sup()

        Inicializa_Tipos()

        If davPlu.Count > 0 Then
            For intI = 0 To davPlu.Count - 1
                Try

                    dr1 = dasPlu.Tables("tabPlu").Rows(intI)
                    Try

                        Try
                            ' A null or missing aCve becomes "", which the lookup below cannot
                            ' use.
                            strClave = dr1("aCve").Trim
                        Catch ex As Exception
                            strClave = ""
                        End Try

                        Try
                            decImpCat = dr1("aTot")
                        Catch ex As Exception
                            decImpCat = 0
                        End Try
                        Try
                            decCort = dr1("aAju")
                        Catch ex As Exception
                            decCort = 0
                        End Try
                        'strVecSup contiene las claves de superv.
                        Select Case Mid(strVecSup, Val(strClave), 1)
                            Case "0"
                                ' The group totals add onto the values the fields already hold.
                                ' This method does not zero them.
                                modDecCla1 = modDecCla1 + decImpCat
                                modDecCor1 = modDecCor1 + decCort
                            Case "1"
                                modDecCla2 = modDecCla2 + decImpCat
                                modDecCor2 = modDecCor2 + decCort
                            Case "2"
                                modDecCla3 = modDecCla3 + decImpCat
                                modDecCor3 = modDecCor3 + decCort
                            Case "3"
                                modDecCla4 = modDecCla4 + decImpCat
                                modDecCor4 = modDecCor4 + decCort
                            Case "4"
                                modDecCla5 = modDecCla5 + decImpCat
                                modDecCor5 = modDecCor5 + decCort
                        End Select
                    Catch ex As Exception
                        MessageBox.Show(ex.Message.ToString)

                    End Try
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try
            Next
        End If
        txtCla1.Text = Format(modDecCla1, "#,##0.00")
        txtCla2.Text = Format(modDecCla2, "#,##0.00")
        txtCla3.Text = Format(modDecCla3, "#,##0.00")
        txtCla4.Text = Format(modDecCla4, "#,##0.00")
        txtCla5.Text = Format(modDecCla5, "#,##0.00")
        lblCor1.Text = Format(modDecCor1, "#,##0.00")
        lblCor2.Text = Format(modDecCor2, "#,##0.00")
        lblCor3.Text = Format(modDecCor3, "#,##0.00")
        lblCor4.Text = Format(modDecCor4, "#,##0.00")
        lblCor5.Text = Format(modDecCor5, "#,##0.00")
        If modDecCla1 = 0 Then
            modDecPco1 = 0
        Else
            ' The courtesy share is measured against sales plus courtesies. For example, 900 and
            ' 100 give 100 / 1000 * 100 = 10.0. A group with no sales shows 0.
            modDecPco1 = modDecCor1 / (modDecCla1 + modDecCor1) * 100
        End If
        If modDecCla2 = 0 Then
            modDecPco2 = 0
        Else
            modDecPco2 = modDecCor2 / (modDecCla2 + modDecCor2) * 100
        End If
        If modDecCla3 = 0 Then
            modDecPco3 = 0
        Else
            modDecPco3 = modDecCor3 / (modDecCla3 + modDecCor3) * 100
        End If
        If modDecCla4 = 0 Then
            modDecPco4 = 0
        Else
            modDecPco4 = modDecCor4 / (modDecCla4 + modDecCor4) * 100
        End If
        If modDecCla5 = 0 Then
            modDecPco5 = 0
        Else
            modDecPco5 = modDecCor5 / (modDecCla5 + modDecCor5) * 100
        End If

        lblPco1.Text = Format(modDecPco1, "#,##0.0")
        lblPco2.Text = Format(modDecPco2, "#,##0.0")
        lblPco3.Text = Format(modDecPco3, "#,##0.0")
        lblPco4.Text = Format(modDecPco4, "#,##0.0")
        lblPco5.Text = Format(modDecPco5, "#,##0.0")

        ' The two totals sum the five groups, so rows whose key maps to no group are not counted.
        decTotClaCon = modDecCla1 + modDecCla2 + modDecCla3 + modDecCla4 + modDecCla5
        decTotCor = modDecCor1 + modDecCor2 + modDecCor3 + modDecCor4 + modDecCor5
        lblTotClaCon.Text = Format(decTotClaCon, "#,##0.00")
        lblTotCor.Text = Format(decTotCor, "#,##0.00")

        ' This closes the connection opened at the start, after the last Exhibe_Total call in this
        ' method.
        cnnBDTot.Close()
        cnnBDTot.Dispose()
        ' The per-type totals use the POS routine when the 22nd flag is "1". The same flag selects
        ' the POS paths above.
        If Mid(modVecAvt, 22, 1) = "1" Then 'Tiene formato Pdv

            Exhibe_TotTipoPdv()
        Else
            Exhibe_TotTipo()
        End If

    End Sub

End Class
