' Computes the form's audit totals and writes them to its labels and text boxes. The totals cover
' income, movements between accounts, payments, deposits, documents, net and verified amounts,
' sales with tax, client and account averages, cancellations, discounts and five service
' classifications. Exhibe_Totales does all the work on one open connection. Each block sets strTot
' to a query (limited to the location in txtLoc when that box is not empty), calls Exhibe_Total,
' then sums a column of datTot with DataTable.Compute. Later blocks reuse sums kept in form and
' module fields from earlier blocks, so the blocks must keep this order. Characters 21, 23 and 26
' of modVecAvt switch how discounts, transfers and cash movements are counted.
Imports dllActualizaSsDat.cActualizaSsDat
Imports dllInstServSierra.cInstServSierra
Imports dllActualizaSsKey.cActualizaSsKey
Imports System.Data.SqlClient
Imports System.Diagnostics.Process
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared

Namespace RepVtaEmp
Partial Public Class frmAvt_ConsultarVtasEmp
    Inherits System.Windows.Forms.Form

#Region " SECCION MDI "

    ''' <summary>
    ''' Runs every total query in a fixed order and formats each result with "#,##0.00", or "#,##0"
    ''' for counts. Several results feed later sums, so moving a block can change figures shown
    ''' further down.
    ''' </summary>
    Private Sub Exhibe_Totales()

        '*******************************************************************************    

        cnnBDTot.ConnectionString = modstrcnnBDAvt

        ' The connection stays open through every query below and is closed at the end of
        ' this method, also when an error occurs.
        cnnBDTot.Open()
        ' The Try has only a Finally: an exception still reaches the caller, but the connection is
        ' released first.
        Try

        '*******************************************************************************

        strFiltro = ""


        'LOCALES******************************************************************************

        If txtLoc.Text = "" Then
            ' With txtLoc empty the query covers all locations; otherwise the WHERE clause keeps
            ' only rows whose aLoc matches the typed location.
            strTot = "SELECT * FROM vwPag "
        Else : strTot = "SELECT * FROM vwPag WHERE aLoc = " & PreparaStr(Me.txtLoc.Text)
        End If

        ' After Exhibe_Total returns, datTot is read as the result of the strTot just set. This
        ' set-query, call, Compute pattern repeats for every block below.
        Exhibe_Total()

        '*******************************************************************************

        'INGRESOS Y EGRESOS EXCEPTO PASIVO

        Try
            ' SUM over a table with no rows returns DBNull, and assigning it to a Decimal throws.
            ' The Catch then turns an empty result into 0 instead of stopping the whole method.
            decTotCob = datTot.Compute("SUM(aImp)", strFiltro)
        Catch ex As Exception
            decTotCob = 0
        End Try

        lblCob.Text = Format(decTotCob, "#,##0.00")


        'MOVIMIENTOS DE UNA CUENTA A OTRA CUENTA*****************************************

        If txtLoc.Text = "" Then
            strTot = "SELECT * FROM vwAudCta "
        Else : strTot = "SELECT * FROM vwAudCta WHERE aLoc = " & PreparaStr(Me.txtLoc.Text)
        End If

        Exhibe_Total()

        '*******************************************************************************

        Try
            ' aCam from vwAudCta is summed the same way. The raw decTotCamb is kept for the later
            ' cash and deposit formulas whatever option 23 says.
            decTotCamb = datTot.Compute("SUM(aCam)", strFiltro)
        Catch ex As Exception
            decTotCamb = 0
        End Try

        lblCamb.Text = Format(decTotCamb, "#,##0.00")


        ' When character 23 of modVecAvt is "1", the transfers are folded into the income label
        ' and the transfer label shows zero. For example, 1,000 income and 200 transfers display
        ' as 1,200.00 and 0.00.
        If Mid(modVecAvt, 23, 1) = "1" Then

            lblCob.Text = Format(decTotCob + decTotCamb, "#,##0.00")

            lblCamb.Text = Format(0, "#,##0.00")

        End If

        'PAGOS****************************************************************************************

        If txtLoc.Text = "" Then
            strTot = "SELECT * FROM vwPagos "
        Else : strTot = "SELECT * FROM vwPagos WHERE aLoc = " & PreparaStr(Me.txtLoc.Text)
        End If

        Exhibe_Total()

        '*******************************************************************************

        'GASTOS QUE AFECTAN EL EFECTIVO

        Try
            decTotProp = datTot.Compute("SUM(aPro)", strFiltro)
        Catch ex As Exception
            decTotProp = 0
        End Try

        ' Payments are shown negated because they are subtracted from cash just below. A sum of
        ' 300 displays as -300.00.
        lblProp.Text = Format(-decTotProp, "#,##0.00")


        'EFECTIVO TOTAL
        decCobNeto = decTotCob + decTotCamb - decTotProp
        'EFECTIVO NETO
        lblCobNet.Text = Format(decCobNeto, "#,##0.00")
        'EFECTIVO TOTAL
        lblCobradoNeto.Text = Format(decCobNeto, "#,##0.00")
        'CORTESIAS Y AJUSTES
        lblCortesias.Text = Format(decTotAju, "#,##0.00")
        'TOTAL DEL COMPROBACION
        decTotComp = decCobNeto + decTotAju
        ' decTotComp is the net cash plus decTotAju, which is not assigned in this method.
        lblComp.Text = Format(decTotComp, "#,##0.00")
        'TOTAL VENTAS
        decVtaTot = decTotVta + decTotIva
        lblVentas.Text = Format(decVentaTotal, "#,##0.00")
        lblComprobado.Text = Format(decTotComp, "#,##0.00")
        'ABIERTO (TOTAL VENTAS MENOS TOTAL COMPROBADO)
        decAbi = decVentaTotal - decTotComp
        lblAbierto.Text = Format(decAbi, "#,##0.00")
        ' The colour is set in both branches, so a label that turned red on an earlier run goes
        ' back to black.
        If decAbi < 0 Then
            lblAbierto.ForeColor = Color.Red
        Else
            lblAbierto.ForeColor = Color.Black
        End If

        'DEPOSITOS**************************************************************************************************

        '91----------------------------------------------------------------------------------------------------

        If (txtLoc.Text = "") Then
            ' Rows from AvtPlus are grouped by code, name and (per location) location, and HAVING
            ' keeps codes whose first two characters match the category. The following blocks
            ' repeat this query shape with other prefixes.
            strTot = "SELECT AvtPlus_Plu AS aPlu, SUBSTRING(AvtPlus_Plu, 1, 2) AS aCat, AvtPlus_Noc AS aNoc, SUM(AvtPlus_Can) AS aCan, " & _
                     "SUM(AvtPlus_Imp) AS aImp FROM AvtPlus GROUP BY AvtPlus_Plu, SUBSTRING(AvtPlus_Plu, 1, 2), AvtPlus_Noc HAVING (SUBSTRING(AvtPlus_Plu, 1, 2) = " & PreparaStr("91") & ") ORDER BY AvtPlus_Plu"
        Else : strTot = "SELECT AvtPlus_Plu AS aPlu, SUBSTRING(AvtPlus_Plu, 1, 2) AS aCat, AvtPlus_Noc AS aNoc, SUM(AvtPlus_Can) AS aCan, " & _
                     "SUM(AvtPlus_Imp) AS aImp, AvtPlus_Loc AS aLoc FROM AvtPlus GROUP BY AvtPlus_Plu, SUBSTRING(AvtPlus_Plu, 1, 2), AvtPlus_Noc, AvtPlus_Loc HAVING " & _
                     "(SUBSTRING(AvtPlus_Plu, 1, 2) = " & PreparaStr("91") & ") AND (AvtPlus_Loc = " & PreparaStr(Me.txtLoc.Text) & ") ORDER BY AvtPlus_Plu"
        End If

        Exhibe_Total()

        '********************************************************************************************************

        Try
            dec91 = datTot.Compute("SUM(aImp)", strFiltro)
        Catch ex As Exception
            dec91 = 0
        End Try

        ' Category 91 also takes the transfers and subtracts the payments. For example, 5,000 +
        ' 200 - 300 gives 4,900.
        dec91 = dec91 + decTotCamb - decTotProp

        lbl91.Text = Format(dec91, "#,##0.00")


        '92----------------------------------------------------------------------------------------------------

        If txtLoc.Text = "" Then
            strTot = "SELECT AvtPlus_Plu AS aPlu, SUBSTRING(AvtPlus_Plu, 1, 2) AS aCat, AvtPlus_Noc AS aNoc, SUM(AvtPlus_Can) AS aCan, " & _
                     "SUM(AvtPlus_Imp) AS aImp FROM AvtPlus GROUP BY AvtPlus_Plu, SUBSTRING(AvtPlus_Plu, 1, 2), AvtPlus_Noc HAVING (SUBSTRING(AvtPlus_Plu, 1, 2) = '92') ORDER BY AvtPlus_Plu"
        Else : strTot = "SELECT AvtPlus_Plu AS aPlu, SUBSTRING(AvtPlus_Plu, 1, 2) AS aCat, AvtPlus_Noc AS aNoc, SUM(AvtPlus_Can) AS aCan, " & _
                         "SUM(AvtPlus_Imp) AS aImp, AvtPlus_Loc AS aLoc FROM AvtPlus GROUP BY AvtPlus_Plu, SUBSTRING(AvtPlus_Plu, 1, 2), AvtPlus_Noc, AvtPlus_Loc HAVING " & _
                         "(SUBSTRING(AvtPlus_Plu, 1, 2) = '92')  AND (AvtPlus_Loc = " & PreparaStr(Me.txtLoc.Text) & ") ORDER BY AvtPlus_Plu"
        End If

        Exhibe_Total()

        '********************************************************************************************************

        Try
            dec92 = datTot.Compute("SUM(aImp)", strFiltro)
        Catch ex As Exception
            dec92 = 0
        End Try

        lbl92.Text = Format(dec92, "#,##0.00")

        '-------------------------------------------------------------------------------------------------------

        'DEPOSITOS****************************

        decDep = dec91 + dec92

        lblDep.Text = Format(decDep, "#,##0.00")

        'DOCUMENTOS**************************************************************************************************

        '93----------------------------------------------------------------------------------------------------

        If txtLoc.Text = "" Then
            strTot = "SELECT AvtPlus_Plu AS aPlu, SUBSTRING(AvtPlus_Plu, 1, 2) AS aCat, AvtPlus_Noc AS aNoc, SUM(AvtPlus_Can) AS aCan, " & _
                     "SUM(AvtPlus_Imp) AS aImp FROM AvtPlus GROUP BY AvtPlus_Plu, SUBSTRING(AvtPlus_Plu, 1, 2), AvtPlus_Noc HAVING (SUBSTRING(AvtPlus_Plu, 1, 2) = '93') ORDER BY AvtPlus_Plu"
        Else : strTot = "SELECT AvtPlus_Plu AS aPlu, SUBSTRING(AvtPlus_Plu, 1, 2) AS aCat, AvtPlus_Noc AS aNoc, SUM(AvtPlus_Can) AS aCan, " & _
                         "SUM(AvtPlus_Imp) AS aImp, AvtPlus_Loc AS aLoc FROM AvtPlus GROUP BY AvtPlus_Plu, SUBSTRING(AvtPlus_Plu, 1, 2), AvtPlus_Noc, AvtPlus_Loc HAVING " & _
                         "(SUBSTRING(AvtPlus_Plu, 1, 2) = '93')  AND (AvtPlus_Loc = " & PreparaStr(Me.txtLoc.Text) & ") ORDER BY AvtPlus_Plu"
        End If

        Exhibe_Total()

        '********************************************************************************************************

        Try
            dec93 = datTot.Compute("SUM(aImp)", strFiltro)
        Catch ex As Exception
            dec93 = 0
        End Try

        lbl93.Text = Format(dec93, "#,##0.00")

        '---------------------------------------------------------------------------------------------------------

        '97191-------------------------------------------------------------------------------------------------

        If txtLoc.Text = "" Then
            ' This filter tests a five-character prefix, while the selected aCat column still
            ' holds only the first two characters.
            strTot = "SELECT AvtPlus_Plu AS aPlu, SUBSTRING(AvtPlus_Plu, 1, 2) AS aCat, AvtPlus_Noc AS aNoc, SUM(AvtPlus_Can) AS aCan, " & _
                     "SUM(AvtPlus_Imp) AS aImp FROM AvtPlus GROUP BY AvtPlus_Plu, SUBSTRING(AvtPlus_Plu, 1, 2), AvtPlus_Noc HAVING (SUBSTRING(AvtPlus_Plu, 1, 5) = '97191') ORDER BY AvtPlus_Plu"
        Else : strTot = "SELECT AvtPlus_Plu AS aPlu, SUBSTRING(AvtPlus_Plu, 1, 2) AS aCat, AvtPlus_Noc AS aNoc, SUM(AvtPlus_Can) AS aCan, " & _
                         "SUM(AvtPlus_Imp) AS aImp, AvtPlus_Loc AS aLoc FROM AvtPlus GROUP BY AvtPlus_Plu, SUBSTRING(AvtPlus_Plu, 1, 2), AvtPlus_Noc, AvtPlus_Loc HAVING " & _
                         "(SUBSTRING(AvtPlus_Plu, 1, 5) = '97191')  AND (AvtPlus_Loc = " & PreparaStr(Me.txtLoc.Text) & ") ORDER BY AvtPlus_Plu"
        End If

        Exhibe_Total()

        '********************************************************************************************************

        Try
            dec97191 = datTot.Compute("SUM(aImp)", strFiltro)
        Catch ex As Exception
            dec97191 = 0
        End Try

        '-------------------------------------------------------------------------------------------------------

        '97391-------------------------------------------------------------------------------------------------

        If txtLoc.Text = "" Then
            ' The 97391 sum is added to the 97191 sum below to give the single category-97 figure.
            strTot = "SELECT AvtPlus_Plu AS aPlu, SUBSTRING(AvtPlus_Plu, 1, 2) AS aCat, AvtPlus_Noc AS aNoc, SUM(AvtPlus_Can) AS aCan, " & _
                     "SUM(AvtPlus_Imp) AS aImp FROM AvtPlus GROUP BY AvtPlus_Plu, SUBSTRING(AvtPlus_Plu, 1, 2), AvtPlus_Noc HAVING (SUBSTRING(AvtPlus_Plu, 1, 5) = '97391') ORDER BY AvtPlus_Plu"
        Else : strTot = "SELECT AvtPlus_Plu AS aPlu, SUBSTRING(AvtPlus_Plu, 1, 2) AS aCat, AvtPlus_Noc AS aNoc, SUM(AvtPlus_Can) AS aCan, " & _
                         "SUM(AvtPlus_Imp) AS aImp, AvtPlus_Loc AS aLoc FROM AvtPlus GROUP BY AvtPlus_Plu, SUBSTRING(AvtPlus_Plu, 1, 2), AvtPlus_Noc, AvtPlus_Loc HAVING " & _
                         "(SUBSTRING(AvtPlus_Plu, 1, 5) = '97391')  AND (AvtPlus_Loc = " & PreparaStr(Me.txtLoc.Text) & ") ORDER BY AvtPlus_Plu"
        End If

        Exhibe_Total()

        '********************************************************************************************************

        Try
            dec97391 = datTot.Compute("SUM(aImp)", strFiltro)
        Catch ex As Exception
            dec97391 = 0
        End Try

        '-------------------------------------------------------------------------------------------------------

        dec97 = dec97191 + dec97391
        lbl97.Text = Format(dec97, "#,##0.00")

        '9710----------------------------------------------------------------------------------------------------

        If txtLoc.Text = "" Then
            ' Only the four-character prefix 9710 is matched here.
            strTot = "SELECT AvtPlus_Plu AS aPlu, SUBSTRING(AvtPlus_Plu, 1, 2) AS aCat, AvtPlus_Noc AS aNoc, SUM(AvtPlus_Can) AS aCan, " & _
                     "SUM(AvtPlus_Imp) AS aImp FROM AvtPlus GROUP BY AvtPlus_Plu, SUBSTRING(AvtPlus_Plu, 1, 2), AvtPlus_Noc HAVING (SUBSTRING(AvtPlus_Plu, 1, 4) = '9710') ORDER BY AvtPlus_Plu"
        Else : strTot = "SELECT AvtPlus_Plu AS aPlu, SUBSTRING(AvtPlus_Plu, 1, 2) AS aCat, AvtPlus_Noc AS aNoc, SUM(AvtPlus_Can) AS aCan, " & _
                        "SUM(AvtPlus_Imp) AS aImp, AvtPlus_Loc AS aLoc FROM AvtPlus GROUP BY AvtPlus_Plu, SUBSTRING(AvtPlus_Plu, 1, 2), AvtPlus_Noc, AvtPlus_Loc HAVING " & _
                        "(SUBSTRING(AvtPlus_Plu, 1, 4) = '9710')  AND (AvtPlus_Loc = " & PreparaStr(Me.txtLoc.Text) & ") ORDER BY AvtPlus_Plu"
        End If

        ' No Compute follows this call, so the 9710 rows are still in datTot when
        ' Calcular_ESefectivo runs.
        Exhibe_Total()

        '-------------------------------------------------------------------------------------------------------

        'Calcula el efectivo
        Calcular_ESefectivo()

        ' With character 26 of modVecAvt not "1", modDecEntEfe and modDecSalEfe are added to the
        ' displayed category 91 and deposit totals. These labels come after Calcular_ESefectivo so
        ' they use the values from this run.
        If Mid(modVecAvt, 26, 1) = "1" Then
            lbl91.Text = Format(dec91, "#,##0.00")
            lblDep.Text = Format(decDep, "#,##0.00")
        Else
            lbl91.Text = Format(dec91 + modDecEntEfe + modDecSalEfe, "#,##0.00")
            lblDep.Text = Format(decDep + modDecEntEfe + modDecSalEfe, "#,##0.00")
        End If


        '98----------------------------------------------------------------------------------------------------

        If txtLoc.Text = "" Then
            strTot = "SELECT AvtPlus_Plu AS aPlu, SUBSTRING(AvtPlus_Plu, 1, 2) AS aCat, AvtPlus_Noc AS aNoc, SUM(AvtPlus_Can) AS aCan, " & _
                     "SUM(AvtPlus_Imp) AS aImp FROM AvtPlus GROUP BY AvtPlus_Plu, SUBSTRING(AvtPlus_Plu, 1, 2), AvtPlus_Noc HAVING (SUBSTRING(AvtPlus_Plu, 1, 2) = '98') ORDER BY AvtPlus_Plu"
        Else : strTot = "SELECT AvtPlus_Plu AS aPlu, SUBSTRING(AvtPlus_Plu, 1, 2) AS aCat, AvtPlus_Noc AS aNoc, SUM(AvtPlus_Can) AS aCan, " & _
                         "SUM(AvtPlus_Imp) AS aImp, AvtPlus_Loc AS aLoc FROM AvtPlus GROUP BY AvtPlus_Plu, SUBSTRING(AvtPlus_Plu, 1, 2), AvtPlus_Noc, AvtPlus_Loc HAVING " & _
                         "(SUBSTRING(AvtPlus_Plu, 1, 2) = '98')  AND (AvtPlus_Loc = " & PreparaStr(Me.txtLoc.Text) & ") ORDER BY AvtPlus_Plu"
        End If

        Exhibe_Total()

        '********************************************************************************************************

        Try
            ' Categories 98 and 99 go through the same empty-result-to-zero handling as the
            ' earlier categories.
            dec98 = datTot.Compute("SUM(aImp)", strFiltro)
        Catch ex As Exception
            dec98 = 0
        End Try
        lbl98.Text = Format(dec98, "#,##0.00")
        '-------------------------------------------------------------------------------------------------------

        '99----------------------------------------------------------------------------------------------------

        If txtLoc.Text = "" Then
            strTot = "SELECT AvtPlus_Plu AS aPlu, SUBSTRING(AvtPlus_Plu, 1, 2) AS aCat, AvtPlus_Noc AS aNoc, SUM(AvtPlus_Can) AS aCan, " & _
                     "SUM(AvtPlus_Imp) AS aImp FROM AvtPlus GROUP BY AvtPlus_Plu, SUBSTRING(AvtPlus_Plu, 1, 2), AvtPlus_Noc HAVING (SUBSTRING(AvtPlus_Plu, 1, 2) = '99') ORDER BY AvtPlus_Plu"
        Else : strTot = "SELECT AvtPlus_Plu AS aPlu, SUBSTRING(AvtPlus_Plu, 1, 2) AS aCat, AvtPlus_Noc AS aNoc, SUM(AvtPlus_Can) AS aCan, " & _
                         "SUM(AvtPlus_Imp) AS aImp, AvtPlus_Loc AS aLoc FROM AvtPlus GROUP BY AvtPlus_Plu, SUBSTRING(AvtPlus_Plu, 1, 2), AvtPlus_Noc, AvtPlus_Loc HAVING " & _
                         "(SUBSTRING(AvtPlus_Plu, 1, 2) = '99')  AND (AvtPlus_Loc = " & PreparaStr(Me.txtLoc.Text) & ") ORDER BY AvtPlus_Plu"
        End If

        Exhibe_Total()

        '********************************************************************************************************

        Try
            dec99 = datTot.Compute("SUM(aImp)", strFiltro)
        Catch ex As Exception
            dec99 = 0
        End Try
        lbl99.Text = Format(dec99, "#,##0.00")
        '-------------------------------------------------------------------------------------------------------

        'DOCUMENTOS**************************************************************************

        decTotDoc = dec93 + dec97 + dec98 + dec99
        lblDoc.Text = Format(decTotDoc, "#,##0.00")

        'COBRADO NETO (DEPOSITOS - DOCUMENTOS)***********************************************

        If Mid(modVecAvt, 26, 1) = "1" Then
            decCobNet = decDep + decTotDoc
        Else
            decCobNet = decDep + modDecEntEfe + modDecSalEfe + decTotDoc
        End If

        lblCobNeto.Text = Format(decCobNet, "#,##0.00")

        '******COMPROBACION******
        Calcular_decPropInc()
        ' The value is copied to mdecPropInc, so it stays available after this method ends.
        mdecPropInc = decPropInc

        ' Total verified equals net collected plus the amount from Calcular_decPropInc.
        decTotComprobado = decCobNet + decPropInc
        lblTotComp.Text = Format(decTotComprobado, "#,##0.00")
        '*************************

        decVtaNeta = decTotVta - decTotAju
        lblVentaNeta.Text = Format(decVtaNeta, "#,##0.00")

        '-------------------------------------------------------------------------------------------------
        'IVA Y VENTA TOTAL********************************************************************************
        If modIva = "1" Then
            'VENTA NETA AVT ES CON IVA Y FACTURADO ES NETO
            'realiza separacion
            decTotVenta = decVtaNeta
            decSubVenta = decTotVenta / (1 + (modDecIva / 100))
            decIvaVenta = decTotVenta - decSubVenta
        Else
            decSubVenta = decVtaNeta
            decIvaVenta = decTotIva
            decTotVenta = decSubVenta + decIvaVenta
        End If
        ' This replaces the value written to lblVentaNeta a few lines above, so the label ends up
        ' showing the pre-tax subtotal.
        lblVentaNeta.Text = Format(decSubVenta, "#,##0.00")

        lblIvaTotal.Text = Format(decIvaVenta, "#,##0.00")
        lblVentaTotal.Text = Format(decTotVenta, "#,##0.00")

        '-------------------------------------------------------------------------------

        'NUMERO DE CLIENTES Y PROMEDIO CLIENTE*******************************************************************************************************************************************

        If txtLoc.Text = "" Then
            strTot = "SELECT * FROM vwAudCta "
        Else : strTot = "SELECT * FROM vwAudCta WHERE aLoc = " & PreparaStr(Me.txtLoc.Text)
        End If

        Exhibe_Total()

        Try
            ' The client count is the sum of aPer over the vwAudCta rows. No rows gives 0 through
            ' the Catch.
            intCli = datTot.Compute("SUM(aPer)", strFiltro)
        Catch ex As Exception
            intCli = 0
        End Try

        lblCli.Text = Format(intCli, "#,##0")

        ' The zero check prevents a division by zero. For example, 5,000 over 40 clients gives an
        ' average of 125.00.
        If intCli = 0 Then
            decPrmCli = 0
        Else
            decPrmCli = decTotalVenta / intCli
        End If
        lblPrmCli.Text = Format(decPrmCli, "#,##0.00")

        '***************************************************************************************************************************************************************************************

        'NUMERO DE CUENTAS Y PROMEDIO POR CUENTA*************************************************************************************************************************************************

        If txtLoc.Text = "" Then
            ' The same view is loaded again before counting accounts, so datTot holds fresh
            ' vwAudCta rows for this block.
            strTot = "SELECT * FROM vwAudCta "
        Else : strTot = "SELECT * FROM vwAudCta WHERE aLoc = " & PreparaStr(txtLoc.Text)
        End If

        Exhibe_Total()

        Try
            ' COUNT(aCta) counts the rows of datTot that have a value in aCta, and each one counts
            ' as one account.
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

        '***************************************************************************************************************************************************************************************


        'CANCELACIONES

        If txtLoc.Text = "" Then
            strTot = "SELECT * FROM vwVod "
        Else : strTot = "SELECT * FROM vwVod WHERE aLoc = " & PreparaStr(Me.txtLoc.Text)
        End If

        Exhibe_Total()

        Try
            ' Cancellations are summed from aImp of vwVod and only displayed. They do not enter
            ' any other total here.
            decCanc = datTot.Compute("SUM(aImp)", strFiltro)
        Catch ex As Exception
            decCanc = 0
        End Try

        lblCanc.Text = Format(decCanc, "#,##0.00")


        'INFORMACION DE DESCUENTOS--------------------------------------------------

        'Porcentaje de Iva 
        lblPorcIva.Text = Format(modDecIva, "#0.00")
        'Descuentos
        Leer_Dsc()
        ' mDsc is reset before the loop so discounts are summed from zero on each run. Leer_Dsc
        ' comes first because the loop reads davIns.
        mDsc = 0
        For intI = 0 To davIns.Count - 1
            'Ventas
            Try
                ' Each column is read in its own Try, so a missing or null value becomes 0 without
                ' skipping the rest of the row.
                decPre = davIns(intI).Item("aPre")
            Catch ex As Exception

                decPre = 0

            End Try


            'Cobrado
            Try
                decCob = davIns(intI).Item("aCob")
            Catch ex As Exception

                decCob = 0

            End Try
            'Diferencia
            Try

                decDsc = davIns(intI).Item("aDif")

            Catch ex As Exception

                decDsc = 0

            End Try

            ' When character 21 of modVecAvt is "1" and the collected amount is negative, aDif in
            ' the view row is overwritten with that amount and that amount is added to the
            ' discounts. For example, aCob -50 and aDif 30 add -50. In every other case aDif is
            ' added.
            If Mid(modVecAvt, 21, 1) = "1" Then
                If decCob < 0 Then

                    davIns(intI).Item("aDif") = decCob

                    'Descuentos

                    mDsc = mDsc + decCob

                Else

                    'Descuentos

                    mDsc = mDsc + decDsc

                End If
            Else

                'Descuentos

                mDsc = mDsc + decDsc

            End If
        Next

        '---------------------------------------------------------------------------

        'Clasificaciones de servicios
        If txtLoc.Text = "" Then
            ' The location view is a different view name and is filtered by aLoc. modTotPlu holds
            ' the total quantity aCan across its rows.
            strTot = "SELECT * FROM vwVtaTotSup "
        Else : strTot = "SELECT * FROM vwVtaTotSupLoc WHERE aLoc = " & PreparaStr(Me.txtLoc.Text)
        End If

        Exhibe_Total()

        Try
            modTotPlu = datTot.Compute("SUM(aCan)", strFiltro)
        Catch ex As Exception
            modTotPlu = 0
        End Try

        ' strVecSup is the string the classification loop reads. With no modNumLoc it comes from
        ' modVecSup; otherwise Leer_Loc is called first, before Ventas_Por_Sup and the loop.
        If modNumLoc = "" Then
            strVecSup = modVecSup
        Else
            Leer_Loc()
        End If

        Ventas_Por_Sup()

        'Inicializa los flags, las clasificaciones 1 a 5 y las correcciones 1 a 5********************************************************
        Inicializa_Tipos()

        ' Rows are taken by position from table tabPlu of dasPlu, using davPlu.Count as the number
        ' of rows.
        If davPlu.Count > 0 Then

            'Construye la matriz de Pluses
            For intI = 0 To davPlu.Count - 1

                Try

                    dr1 = dasPlu.Tables("tabPlu").Rows(intI)

                    Try

                        'Extrayendo la informacion del vector respectivo
                        Try
                            ' Trim drops padding from the key before it is turned into a position
                            ' with Val below.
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
                            ' If aAju cannot be read, only the correction is zeroed; the amount
                            ' already read from aTot still counts in its class.
                            decCort = 0

                        End Try

                        ' The key's numeric value is a 1-based position in strVecSup, and the
                        ' character there ("0" to "4") picks classes 1 to 5. With key "3" and
                        ' strVecSup "0120", the character is "2", so the row goes to class 3. A
                        ' position past the end gives an empty string and matches no case. An
                        ' empty key gives position 0, which makes Mid throw.
                        Select Case Mid(strVecSup, Val(strClave), 1)

                            Case "0"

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
                        ' Errors are shown per row and the loop goes on with the next row, so one
                        ' bad row costs only its own amounts.
                        MessageBox.Show(ex.Message.ToString)
                    End Try

                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try
            Next

        End If

        ' Totals are written even when davPlu is empty; the classes then show whatever
        ' Inicializa_Tipos left in them.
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

        ' Each percentage is correction / (class + correction) × 100. Class 900 with correction
        ' 100 gives 10.0. Only the class amount is tested for zero, and a zero class shows 0.
        If modDecCla1 = 0 Then
            modDecPco1 = 0
        Else
            modDecPco1 = (modDecCor1 / (modDecCla1 + modDecCor1)) * 100
        End If

        If modDecCla2 = 0 Then
            modDecPco2 = 0
        Else
            modDecPco2 = (modDecCor2 / (modDecCla2 + modDecCor2)) * 100
        End If

        If modDecCla3 = 0 Then
            modDecPco3 = 0
        Else
            modDecPco3 = (modDecCor3 / (modDecCla3 + modDecCor3)) * 100
        End If

        If modDecCla4 = 0 Then
            modDecPco4 = 0
        Else
            modDecPco4 = (modDecCor4 / (modDecCla4 + modDecCor4)) * 100
        End If

        If modDecCla5 = 0 Then
            modDecPco5 = 0
        Else
            modDecPco5 = (modDecCor5 / (modDecCla5 + modDecCor5)) * 100
        End If

        lblPco1.Text = Format(modDecPco1, "#,##0.0")
        lblPco2.Text = Format(modDecPco2, "#,##0.0")
        lblPco3.Text = Format(modDecPco3, "#,##0.0")
        lblPco4.Text = Format(modDecPco4, "#,##0.0")
        lblPco5.Text = Format(modDecPco5, "#,##0.0")

        ' The grand totals add up all five classes and all five corrections.
        decTotClaCon = modDecCla1 + modDecCla2 + modDecCla3 + modDecCla4 + modDecCla5

        decTotCor = modDecCor1 + modDecCor2 + modDecCor3 + modDecCor4 + modDecCor5

        lblTotClaCon.Text = Format(decTotClaCon, "#,##0.00")
        lblTotCor.Text = Format(decTotCor, "#,##0.00")

        Finally
            ' Dispose follows Close, so the next run of this method works on the connection's
            ' reset state.
            cnnBDTot.Close()
            cnnBDTot.Dispose()
        End Try

        ' This call sits outside the Try. It is skipped when any step above throws, and it runs
        ' only after cnnBDTot has been closed and disposed.
        Exhibe_TotTipo()

    End Sub

#End Region

End Class
End Namespace
