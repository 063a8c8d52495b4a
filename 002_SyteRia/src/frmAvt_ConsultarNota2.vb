' Shows a sales-audit list of accounts and, for the selected account, its item lines, payment
' lines, totals and stay time, and can print the list. On load, Exhibe_grid fills davCta from
' vwAudCta in an order set by modRep. Cargar_Grid then fills in each row in memory with
' last-payment data, employee names, per-prefix payment sums and an open balance. Exhibe_NotaVenta
' shows the detail of the current row by running Leer_decProp, Leer_Nota and Leer_Pagos in that
' order. Much state sits in shared fields that each step overwrites (davPag, decTot, strCve,
' strPtr), and module globals such as modRep, modstrcnnBDAvt and mGrd carry input and output
' between forms.
Imports System.Data.SqlClient

Public Class frmAvt_ConsultarNota2
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Supplies the first logo image on load; later in the load it is replaced by the
    ''' claseLogoSierra image when that getter succeeds.
    ''' </summary>
    Dim claExhibeLogo As New claseExhibeLogo

    ''' <summary>
    ''' Each query area has its own connection. Cargar_Grid opens cnnBDAvtCta2, cnnBDEmp and
    ''' cnnBDAvtPag once, and Exhibe_Cta, Leer_Emp, Carga_Pago and Leer_Pago use them without
    ''' opening them, so those helpers work only while Cargar_Grid holds them open. The other
    ''' connections in use are opened and closed inside the method that uses them.
    ''' </summary>
    Private cnnBDAvt As New SqlConnection
    Private cnnBDEmp As New SqlConnection
    Private cnnBDPlu As New SqlConnection
    Private cnnBDPag As New SqlConnection
    Private cnnBDAvtCdx As New SqlConnection
    Private cnnBDAvtPag As New SqlConnection
    Private cnnBDAvtAju As New SqlConnection
    Private cnnBDAvtCta As New SqlConnection
    Private cnnBDAvtCta2 As New SqlConnection
    Private cnnBDAvtMro As New SqlConnection
    Private cnnBDAvtHor As New SqlConnection
    Private cnnBDAvtHrs As New SqlConnection

    ''' <summary>
    ''' Each area keeps an adapter, dataset, optional reader, command, view and query string. Every
    ''' fill replaces the view with the new table's DefaultView, so a reference taken from an
    ''' earlier fill still sees the old rows.
    ''' </summary>
    Private dapAvt As New SqlDataAdapter
    Private dasAvt As New DataSet
    Private darAvt As SqlDataReader
    Private cmdAvt As New SqlCommand
    Private davAvt As New DataView
    Private strAvt As String

    Private dapEmp As New SqlDataAdapter
    Private darEmp As SqlDataReader
    Private dasEmp As New DataSet
    Private cmdEmp As New SqlCommand
    Private strEmp As String
    Private davEmp As New DataView
    Private datEmp As New DataTable

    ''' <summary>
    ''' Carga_Pago, Leer_decProp and Leer_Pagos all replace davPag and datPag. After the detail
    ''' loads, they hold the aSup = 9 lines of the selected note from Leer_Pagos, which is what
    ''' report 26 prints.
    ''' </summary>
    Private dapPag As New SqlDataAdapter
    Private darPag As SqlDataReader
    Private dasPag As New DataSet
    Private cmdPag As New SqlCommand
    Private strPag As String
    Private davPag As New DataView
    Private datPag As New DataTable

    Private dapPlu As New SqlDataAdapter
    Private dasPlu As New DataSet
    Private cmdPlu As New SqlCommand
    Private strPlu As String
    Private davPlu As New DataView
    Private datPlu As New DataTable

    Private dapCdx As New SqlDataAdapter
    Private dasCdx As New DataSet
    Private cmdCdx As New SqlCommand
    Private strCdx As String
    Private davCdx As New DataView
    Private datCdx As New DataTable

    Private dapAju As New SqlDataAdapter
    Private dasAju As New DataSet
    Private cmdAju As New SqlCommand
    Private strAju As String
    Private davAju As New DataView
    Private datAju As New DataTable

    ''' <summary>
    ''' davCta is the account list bound to grdCta and read by the grid's current row index. davCta2
    ''' holds the vwCtaTem9 lines of one account at a time during Cargar_Grid.
    ''' </summary>
    Private dapCta As New SqlDataAdapter
    Private dasCta As New DataSet
    Private cmdCta As New SqlCommand
    Private strCta As String
    Private davCta As New DataView
    Private datCta As New DataTable
    Private dapCta2 As New SqlDataAdapter
    Private dasCta2 As New DataSet
    Private cmdCta2 As New SqlCommand
    Private strCta2 As String
    Private davCta2 As New DataView
    Private datCta2 As New DataTable

    Private dapMro As New SqlDataAdapter
    Private darMro As SqlDataReader
    Private dasMro As New DataSet
    Private cmdMro As New SqlCommand
    Private strMro As String
    Private davMro As New DataView
    Private datMro As New DataTable

    Private dapHor As New SqlDataAdapter
    Private darHor As SqlDataReader
    Private dasHor As New DataSet
    Private cmdHor As New SqlCommand
    Private strHor As String
    Private davHor As New DataView
    Private datHor As New DataTable

    Private dapHrs As New SqlDataAdapter
    Private darHrs As SqlDataReader
    Private dasHrs As New DataSet
    Private cmdHrs As New SqlCommand
    Private strHrs As String
    Private davHrs As New DataView
    Private datHrs As New DataTable

    Private claRegSeg As New claseRegistraSeguridad

    ''' <summary>
    ''' Key of the AvtPrm row read by Leer_Parametros.
    ''' </summary>
    Private strClavePrm As String = "0001"
    Private strPluToCsv As String = "PLUtoCSV.csv"
    Private strOrder1 As String = "ORDER1.QUE"
    ''' <summary>
    ''' dr1 is the account row being filled in by Cargar_Grid; dr2 is the payment or detail row
    ''' being read for it.
    ''' </summary>
    Private dr1 As DataRow
    Private dr2 As DataRow
    Private dr3 As DataRow
    Private dr4 As DataRow

    Private bolExisteRegistro As Boolean
    Private bolExisteEmp As Boolean

    Private intI As Int32
    Private intJ As Int32
    Private intR As Int32
    Private intMax As Int32
    Private intReg As Int32
    Private intK As Int32
    Private intLinea As Int32
    Private intPlus As Int32

    Private strFiltro As String
    Private strFilNombre As String
    Private strClave As String
    Private strClaveX As String
    Private strLinea As String
    Private strNombre As String
    Private strPlu94 As String
    Private strPtr As String
    Private strCve As String
    Private strNomMro As String
    Private strNomHor As String
    Private strPrm As String
    Private strNol As String
    Private strPosCob As String
    Private strHorCob As String
    Private strNomPag As String
    Private strVoid As String
    ''' <summary>
    ''' strHor1 and strHor2 hold HHMM text from the first item line and the last payment line.
    ''' Exhibe_NotaVenta turns them into decHor1 and decHor2 hours and then into the stay length.
    ''' </summary>
    Private strHor1 As String
    Private strHor2 As String
    Private strHor3 As String

    Private decTotVta As Decimal
    ''' <summary>
    ''' decTot is scratch. Leer_Nota, Leer_Pagos, Exhibe_Totales and Calcular_Totales each overwrite
    ''' it, so it only holds the value from whichever of them ran last.
    ''' </summary>
    Private decTot As Decimal
    Private decPorc As Decimal
    Private decImpCat As Decimal
    Private decImpCta As Decimal
    Private decAjuCta As Decimal
    Private decTotAju As Decimal
    Private decAju As Decimal
    Private decPorAju As Decimal
    Private decTotCta As Decimal
    Private decPor As Decimal
    Private decImp As Decimal
    Private decPag As Decimal
    Private decIva As Decimal
    Private decCamb As Decimal
    Private decProp As Decimal
    Private decVoid As Decimal
    Private decHor1 As Decimal
    Private decHor2 As Decimal
    Private decMin1 As Decimal
    Private decMin2 As Decimal
    Private decHor3 As Decimal
    Private decMin3 As Decimal
    ''' <summary>
    ''' Stay length in fractional hours, split into whole hours decHtr and minutes decMtr, then
    ''' shown as the zero-padded strings strHtr and strMtr.
    ''' </summary>
    Private decHrsTra As Decimal
    Private decHtr As Decimal
    Private decMtr As Decimal
    Private strHtr As String
    Private strMtr As String
    Private strHrsTra As String
    ''' <summary>
    ''' First table style of grdCta, used to switch on column sorting.
    ''' </summary>
    Private Dg As DataGridTableStyle

    ''' <summary>
    ''' The order here matters. Exhibe_grid must fill davCta and dasCta before Cargar_Grid fills in
    ''' the rows, and Exhibe_NotaVenta then reads the grid's current row, which is the first row
    ''' when the list has rows. With an empty list the detail read fails inside its own handler and
    ''' leaves the detail labels unchanged.
    ''' </summary>
    Private Sub frmCnt_ConsultaLoc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Recuperar la imagen del logo
        claExhibeLogo.clase_ExhibeLogo()
        PicLogo.Image = claExhibeLogo.clase_imgLogo
        modClaveDep = ""
        Exhibe_grid()
        Cargar_Grid()
        Exhibe_NotaVenta()
        Tool_tips()
        modStrSort = ""

        ' Needs at least one table style on grdCta. The Select below turns sorting on for report
        ' types 26, 8, 9 and 11 and leaves it as designed for any other modRep.
        Dg = grdCta.TableStyles.Item(0)

        Select Case modRep
            Case 26
                Me.Text = "Sistema Auditoría de Ventas - Consultar Auditoría de Notas"
                Dg.AllowSorting = True
            Case 8
                Me.Text = "Sistema Auditoría de Ventas - Consultar Auditoría de Cuentas"
                Dg.AllowSorting = True
            Case 9
                Me.Text = "Sistema Auditoría de Ventas - Consultar Auditoría por Mesero"
                Dg.AllowSorting = True
            Case 11
                Me.Text = "Sistema Auditoría de Ventas - Consultar Auditoría por Cajero"
                Dg.AllowSorting = True
        End Select
        lblVta.Text = modDatVenta.ToShortDateString

        ' ResizeGrid works on the global mGrd, so mGrd must point at each grid before its call.
        Dim claFrm92 As New claseResizeForm
        claFrm92.ResizeForm(Me, mWidht, mHeight)
        mGrd = grdCta
        claFrm92.ResizeGrid()
        mGrd = grdPlu
        claFrm92.ResizeGrid()
        mGrd = grdPag
        claFrm92.ResizeGrid()

        Me.CenterToScreen()
        ' Replaces the earlier logo and sets the form icon; if either getter throws, the earlier
        ' image or icon is kept.
        Dim claExhibeLogoSier As New claseLogoSierra
        claExhibeLogoSier.clase_ExhibeLogo()
        Try
            PicLogo.Image = claExhibeLogoSier.clase_picLogo1c
        Catch ex As Exception
        End Try
        Try
            Me.Icon = claExhibeLogoSier.clase_icon
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Rebinding grdCta to davCta refreshes what it shows from the current view.
    ''' </summary>
    Private Sub txtNombre_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call Procesa_grid()
    End Sub

    ''' <summary>
    ''' Handles both click and double-click, so a double-click also reloads the detail alongside
    ''' grdCta_DoubleClick, which closes the form. Selecting the current row keeps it highlighted
    ''' after the detail grids rebind.
    ''' </summary>
    Private Sub grdCta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdCta.DoubleClick, grdCta.Click
        If grdCta.CurrentRowIndex <> -1 Then
            Exhibe_NotaVenta()
            grdCta.Select(grdCta.CurrentRowIndex)
        End If
    End Sub

    ''' <summary>
    ''' Only highlights the clicked item line; item lines trigger nothing else.
    ''' </summary>
    Private Sub grdPlu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdPlu.DoubleClick, grdPlu.DoubleClick, grdPlu.Click
        If grdPlu.CurrentRowIndex <> -1 Then
            grdPlu.Select(grdPlu.CurrentRowIndex)
        End If
    End Sub

    ''' <summary>
    ''' Same as for item lines: only highlights the clicked payment line.
    ''' </summary>
    Private Sub grdPag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdPag.DoubleClick, grdPag.DoubleClick, grdPag.Click
        If grdPag.CurrentRowIndex <> -1 Then
            grdPag.Select(grdPag.CurrentRowIndex)
        End If
    End Sub

    ''' <summary>
    ''' Reads the key aRcd and the change aCam of the current account, then loads the aPro sum, the
    ''' item lines and the payment lines. Any exception is swallowed, such as a current index of -1
    ''' or an aCam that isn't numeric, and labels not yet set stay unchanged.
    ''' </summary>
    Private Sub Exhibe_NotaVenta()
        Try
            strClave = davCta(grdCta.CurrentRowIndex).Item("aRcd").ToString.Trim
            decCamb = CDec(davCta(grdCta.CurrentRowIndex).Item("aCam").ToString.Trim)
            Call Leer_decProp()
            Call Leer_Nota()
            Call Leer_Pagos()
            strHor3 = ""
            lblHor.Text = ""
            ' Both hours must be present, so a note with no item lines or no payment lines shows
            ' no stay time. Example: strHor1 2330 and strHor2 0115 give decHor1 23.5 and decHor2
            ' 1.25; the start is later, so the stay crosses midnight: 24 - 23.5 + 1.25 = 1.75.
            If strHor1 <> "" AndAlso strHor2 <> "" Then
                decHor1 = CDec(Mid(strHor1, 1, 2)) + CDec(Mid(strHor1, 3, 2)) / 60
                decHor2 = CDec(Mid(strHor2, 1, 2)) + CDec(Mid(strHor2, 3, 2)) / 60
                ' A start later than the end is read as crossing midnight. Equal times give zero,
                ' so a stay of 24 hours or more can't be represented.
                If decHor1 > decHor2 Then
                    decHrsTra = 24 - decHor1 + decHor2
                Else
                    decHrsTra = decHor2 - decHor1
                End If
                ' Continuing the example: 1.75 hours is 105 minutes, so decHtr = Int(105 / 60) = 1
                ' and decMtr = 105 Mod 60 = 45.
                decHtr = Int(Math.Round(decHrsTra * 60) / 60)
                ' The times hold whole minutes, so the stay is rounded to whole minutes.
                decMtr = Math.Round(decHrsTra * 60) Mod 60
                ' Left-pads to two digits: 1 becomes 01 and 45 stays 45, so lblHor shows 01:45 and
                ' strHrsTra holds 0145.
                strHtr = StrDup(2 - Len(decHtr.ToString), "0") & decHtr.ToString
                strMtr = StrDup(2 - Len(decMtr.ToString), "0") & decMtr.ToString
                strHrsTra = strHtr & strMtr
                lblHor.Text = strHtr & ":" & strMtr
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Item lines are the vwPlus rows of the note whose aSup is not 9; Leer_Pagos loads the aSup =
    ''' 9 rows as payments. Under SQL NULL comparison, a row whose aSup is NULL matches neither
    ''' query. The line count, the quantity sum and the subtotal all come from the filled table.
    ''' </summary>
    Private Sub Leer_Nota()
        Try
            cnnBDPlu.ConnectionString = modstrcnnBDAvt
            cnnBDPlu.Open()

            strPlu = "SELECT * FROM vwPlus WHERE aPtr = @aPtr AND aSup <> @aSup"
            dapPlu.SelectCommand = New SqlCommand(strPlu, cnnBDPlu)
            dapPlu.SelectCommand.Parameters.AddWithValue("@aPtr", ParametroStr(strClave))
            dapPlu.SelectCommand.Parameters.AddWithValue("@aSup", ParametroStr("9"))
            dasPlu = New DataSet
            dapPlu.Fill(dasPlu, "tblPlu")
            datPlu = dasPlu.Tables("tblPlu")
            If Not dasPlu Is Nothing Then
                davPlu = New DataView
                davPlu = dasPlu.Tables("tblPlu").DefaultView
                grdPlu.DataSource = davPlu
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            dapPlu.Dispose()
            dasPlu.Dispose()
            cnnBDPlu.Close()
            cnnBDPlu.Dispose()
        End Try
        ' If the fill failed, davPlu still holds the view from the previous fill, so these counts
        ' describe that view.
        lblRegNot.Text = (davPlu.Count).ToString

        strFiltro = ""

        ' Compute returns DBNull when there are no lines, which fails the conversion and falls
        ' back to zero; every Compute below uses the same pattern.
        Try
            intPlus = datPlu.Compute("SUM(aCan)", strFiltro)
        Catch ex As Exception
            intPlus = 0
        End Try
        lblPluNot.Text = Format(intPlus, "##0").ToString

        Try
            decTot = datPlu.Compute("SUM(aImp)", strFiltro)
        Catch ex As Exception
            decTot = 0.0
        End Try
        ' SUM(aImp) includes voided lines, so their amount is taken back out. Example: lines of
        ' 100 and 40 with the 40 marked V give 140 - 40 = 100.
        Call Calcular_Voids()
        decTot = decTot - decVoid
        lblSubNot.Text = Format(decTot, "#,##0.00").ToString
        ' IVA is shown as zero here. The note total is subtotal plus decProp, which Leer_decProp
        ' has to set beforehand.
        decIva = 0.0
        lblIvaNot.Text = Format(decIva, "#,##0.00").ToString
        lblProp.Text = Format(decProp, "#,##0.00").ToString
        lblTotNot.Text = Format(decTot + decIva + decProp, "#,##0.00").ToString
        strHor1 = ""
        ' When the grid has a current row, row 0 is made current so the first line's aHor becomes
        ' the start time.
        If grdPlu.CurrentRowIndex <> -1 Then
            grdPlu.CurrentRowIndex = 0
            strHor1 = davPlu(grdPlu.CurrentRowIndex).Item("aHor").ToString.Trim

        End If
    End Sub

    ''' <summary>
    ''' Walks the item lines by moving grdPlu's current row rather than indexing directly, so it
    ''' relies on grdPlu being bound to davPlu in the same order. Each pass reads the current row,
    ''' adds its aImp when aVod is V, then advances. With no lines the loop body never runs and
    ''' decVoid stays zero.
    ''' </summary>
    Private Sub Calcular_Voids()
        decVoid = 0.0
        intReg = (davPlu.Count).ToString
        grdPlu.CurrentRowIndex = 0
        For intI = 1 To intReg
            strVoid = davPlu(grdPlu.CurrentRowIndex).Item("aVod").ToString.Trim
            If strVoid = "V" Then
                decVoid = decVoid + CDec(davPlu(grdPlu.CurrentRowIndex).Item("aImp").ToString.Trim)
            End If
            grdPlu.CurrentRowIndex = intI
            grdPlu.UnSelect(grdPlu.CurrentRowIndex)
        Next
    End Sub


    ''' <summary>
    ''' Loads the note's aSup = 9 lines as payments into grdPag and shows their sum, the change
    ''' decCamb, and the sum plus change as the amount paid. Example: payments summing 250 with 20
    ''' change show 270 paid. The end time comes from the last payment line.
    ''' </summary>
    Private Sub Leer_Pagos()
        Try
            cnnBDPag.ConnectionString = modstrcnnBDAvt
            cnnBDPag.Open()

            strPag = "SELECT * FROM vwPlus WHERE aPtr = @aPtr AND aSup = @aSup"
            dapPag.SelectCommand = New SqlCommand(strPag, cnnBDPag)
            dapPag.SelectCommand.Parameters.AddWithValue("@aPtr", ParametroStr(strClave))
            dapPag.SelectCommand.Parameters.AddWithValue("@aSup", ParametroStr("9"))
            dasPag = New DataSet
            dapPag.Fill(dasPag, "tblPag")
            datPag = dasPag.Tables("tblPag")
            If Not dasPag Is Nothing Then
                davPag = New DataView
                davPag = dasPag.Tables("tblPag").DefaultView
                grdPag.DataSource = davPag
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            dapPag.Dispose()
            dasPag.Dispose()
            cnnBDPag.Close()
            cnnBDPag.Dispose()
        End Try

        strFiltro = ""

        Try
            decTot = datPag.Compute("SUM(aImp)", strFiltro)
        Catch ex As Exception
            decTot = 0.0
        End Try
        lblRegPag.Text = (davPag.Count).ToString

        lblPag.Text = Format(decTot, "#,##0.00").ToString
        lblCam.Text = Format(decCamb, "#,##0.00").ToString
        lblPagado.Text = Format(decTot + decCamb, "#,##0.00").ToString
        strHor2 = ""
        intReg = davPag.Count
        ' The last line is taken as the closing payment; with no payment lines strHor2 stays empty
        ' and no stay time is shown.
        If intReg > 0 Then
            grdPag.CurrentRowIndex = intReg - 1
            strHor2 = davPag(grdPag.CurrentRowIndex).Item("aHor").ToString.Trim
            grdPag.UnSelect(grdPag.CurrentRowIndex)
        End If
    End Sub

    ''' <summary>
    ''' Copies the chosen account into module fields for the calling form, then closes this form.
    ''' </summary>
    Private Sub grdCta_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdCta.DoubleClick
        If Me.grdCta.CurrentRowIndex <> -1 Then
            Call Asigna_campos()
            Me.Close()
        End If
    End Sub
    Private Sub Procesa_grid()
        grdCta.DataSource = davCta
    End Sub

    Private Sub Inactivar_campos()
        grdCta.Enabled = False
    End Sub

    ''' <summary>
    ''' Publishes aCve, aDes and aUrl of the current account through modClaveCta, modNombreCta and
    ''' modUrl; the current row index must be valid.
    ''' </summary>
    Private Sub Asigna_campos()
        modClaveCta = davCta(grdCta.CurrentRowIndex).Item("aCve").ToString.Trim
        modNombreCta = davCta(grdCta.CurrentRowIndex).Item("aDes").ToString.Trim
        modUrl = davCta(grdCta.CurrentRowIndex).Item("aUrl").ToString.Trim
    End Sub

    ''' <summary>
    ''' Chr(13) splits the tooltip into two lines.
    ''' </summary>
    Private Sub Tool_tips()
        Me.ToolTip1.SetToolTip(grdCta, "Doble click en registro para insertar" & Chr(13) & "Click en columna para ordenar")
    End Sub

    ''' <summary>
    ''' Loads the full audit list from vwAudCta, with modRep choosing the order: 8 and 26 by aFol, 9
    ''' by aMea then aFol, and 11 by aCaj then aFol. Any other value leaves strCta as it already
    ''' was.
    ''' </summary>
    Private Sub Exhibe_grid()
        Try
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()
            Select Case modRep
                Case 8, 26
                    strCta = "SELECT * FROM vwAudCta ORDER BY aFol"
                Case 9
                    strCta = "SELECT * FROM vwAudCta ORDER BY aMea, aFol"
                Case 11
                    strCta = "SELECT * FROM vwAudCta ORDER BY aCaj, aFol"
            End Select
            dapCta.SelectCommand = New SqlCommand(strCta, cnnBDAvt)
            dasCta = New DataSet
            dapCta.Fill(dasCta, "tabCta")
            datCta = dasCta.Tables("tabCta")
            If Not dasCta Is Nothing Then
                davCta = New DataView
                davCta = dasCta.Tables("tabCta").DefaultView
                grdCta.DataSource = davCta
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCta.Dispose()
            dasCta.Dispose()
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Fills computed columns of each account row in the in-memory table. These are aPosCob and
    ''' aHorCob from the last payment, aNom from the employee table for reports 9 and 11, the
    ''' per-prefix sums, and the open balance aAbi. The three shared connections are opened once
    ''' here for the helpers and closed after Exhibe_Totales. With an empty list nothing runs, so
    ''' the footer totals aren't set either.
    ''' </summary>
    Private Sub Cargar_Grid()
        If davCta.Count > 0 Then
            cnnBDAvtCta2.ConnectionString = modstrcnnBDAvt
            cnnBDAvtCta2.Open()
            cnnBDEmp.ConnectionString = modstrcnnBDAvt
            cnnBDEmp.Open()
            cnnBDAvtPag.ConnectionString = modstrcnnBDAvt
            cnnBDAvtPag.Open()
            ' Rows are taken from the table by position while the count comes from davCta. The two
            ' agree because the default view has no sort or filter at this point.
            For intI = 0 To davCta.Count - 1
                Try
                    dr1 = dasCta.Tables("tabCta").Rows(intI)
                    Try
                        strCve = dr1.Item("aPtr")
                    Catch ex As Exception
                        strCve = ""
                    End Try
                    ' Carga_Pago overwrites davPag with this account's vwPagos lines.
                    Call Carga_Pago()
                    ' The inner loop stops when intK reaches intR, so the last payment line wins.
                    ' For example, with three payments, aPos and aHor come from the row at index
                    ' 2. Errors in this block are ignored and leave the earlier values.
                    If davPag.Count > 0 Then
                        intR = davPag.Count
                        intK = 0
                        Try
                            For intJ = 0 To davPag.Count - 1
                                intK = intK + 1
                                If intK = intR Then
                                    dr2 = dasPag.Tables("tabPag").Rows(intJ)
                                    dr1.Item("aPosCob") = dr2.Item("aPos")
                                    dr1.Item("aHorCob") = dr2.Item("aHor")
                                    Exit For
                                End If
                            Next

                        Catch ex As Exception
                        End Try
                    Else
                        dr1.Item("aPosCob") = ""
                        dr1.Item("aHorCob") = ""
                    End If

                    ' Only reports 9 and 11 fill aNom, from the AvtEmp name keyed by aMea or aCaj.
                    ' A missing key becomes DBNull, which matches no row, so the name is empty.
                    Select Case modRep
                        Case 9
                            Try
                                strCve = dr1.Item("aMea")
                            Catch ex As Exception
                                strCve = ""
                            End Try
                            Call Leer_Emp()
                            dr1.Item("aNom") = strNol
                        Case 11
                            Try
                                strCve = dr1.Item("aCaj")
                            Catch ex As Exception
                                strCve = ""
                            End Try
                            Call Leer_Emp()
                            dr1.Item("aNom") = strNol
                    End Select

                    Try

                        Try
                            strPtr = dr1.Item("aPtr").Trim
                        Catch ex As Exception
                            strPtr = ""
                        End Try
                        Call Exhibe_Cta()
                        If davCta2.Count > 0 Then
                            For intJ = 0 To davCta2.Count - 1
                                Try
                                    dr2 = dasCta2.Tables("tabCta2").Rows(intJ)
                                    Try
                                        strPlu = dr2.Item("aPlu")
                                    Catch ex As Exception
                                        strPlu = ""
                                    End Try
                                    Try
                                        decImp = CDec(dr2.Item("aImp"))
                                    Catch ex As Exception
                                        decImp = 0.0
                                    End Try

                                    ' aPro accumulates over every line whatever its prefix; a
                                    ' DBNull on either side throws, and the inner handler skips
                                    ' that line.
                                    dr1.Item("aPro") = dr1.Item("aPro") + dr2.Item("aPro")
                                    ' Only the first two characters of aPlu pick the column. Codes
                                    ' starting 91 to 99 add aImp to the matching column, and any
                                    ' other code adds nothing to them.
                                    Select Case Mid(strPlu, 1, 2)
                                        Case "91"
                                            dr1.Item("a91") = dr1.Item("a91") + decImp
                                        Case "92"
                                            dr1.Item("a92") = dr1.Item("a92") + decImp
                                        Case "93"
                                            dr1.Item("a93") = dr1.Item("a93") + decImp
                                        Case "94"
                                            dr1.Item("a94") = dr1.Item("a94") + decImp
                                        Case "95"
                                            dr1.Item("a95") = dr1.Item("a95") + decImp
                                        Case "96"
                                            dr1.Item("a96") = dr1.Item("a96") + decImp
                                        Case "97"
                                            dr1.Item("a97") = dr1.Item("a97") + decImp
                                        Case "98"
                                            dr1.Item("a98") = dr1.Item("a98") + decImp
                                        Case "99"
                                            dr1.Item("a99") = dr1.Item("a99") + decImp
                                    End Select
                                Catch ex As Exception
                                End Try
                            Next
                            ' Open balance: aAbi = aCar + aIva - (a91..a99 + aCam - aPro).
                            ' Example: a91 100, a94 50, aCam 20 and aPro 10 give 160 paid; with
                            ' aCar 200 and aIva 32 the balance is 72. The sums add onto whatever
                            ' values the view already held, and aAbi is only set when the account
                            ' has vwCtaTem9 lines.
                            decPag = dr1.Item("a91") + dr1.Item("a92") + dr1.Item("a93") + dr1.Item("a94") + dr1.Item("a95") + dr1.Item("a96") + dr1.Item("a97") + dr1.Item("a98") + dr1.Item("a99")
                            decPag = decPag + dr1.Item("aCam") - dr1.Item("aPro")
                            dr1.Item("aAbi") = dr1.Item("aCar") + dr1.Item("aIva") - decPag
                        End If
                    Catch ex As Exception
                        MessageBox.Show(ex.Message.ToString)
                    End Try

                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try
            Next intI
            Call Exhibe_Totales()
            cnnBDAvtCta2.Close()
            cnnBDAvtCta2.Dispose()
            cnnBDEmp.Close()
            cnnBDEmp.Dispose()
            cnnBDAvtPag.Close()
            cnnBDAvtPag.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Footer totals come from the whole account table, not the view: subtotal SUM(aCar), IVA
    ''' SUM(aIva), and their sum. Example: 1,000.00 and 160.00 show a total of 1,160.00.
    ''' </summary>
    Private Sub Exhibe_Totales()
        'Si hay datos asigna datos a pantalla
        lblReg.Text = (davCta.Count).ToString
        strFiltro = ""
        Try
            decTot = datCta.Compute("SUM(aCar)", strFiltro)
        Catch ex As Exception
            decTot = 0.0
        End Try
        lblSub.Text = Format(decTot, "#,##0.00").ToString
        Try
            decIva = datCta.Compute("SUM(aIva)", strFiltro)
        Catch ex As Exception
            decIva = 0.0
        End Try
        lblIva.Text = Format(decIva, "#,##0.00").ToString
        lblTot.Text = Format(decTot + decIva, "#,##0.00").ToString
    End Sub

    ''' <summary>
    ''' Reads the vwCtaTem9 lines for strPtr over cnnBDAvtCta2, which Cargar_Grid keeps open; this
    ''' method neither opens nor closes it. On failure the error is shown and davCta2 is not
    ''' replaced.
    ''' </summary>
    Private Sub Exhibe_Cta()
        Try
            strCta2 = "SELECT * FROM vwCtaTem9 WHERE aPtr = @aPtr"
            dapCta2.SelectCommand = New SqlCommand(strCta2, cnnBDAvtCta2)
            dapCta2.SelectCommand.Parameters.AddWithValue("@aPtr", ParametroStr(strPtr))
            dasCta2 = New DataSet
            dapCta2.Fill(dasCta2, "tabCta2")
            datCta2 = dasCta2.Tables("tabCta2")
            If Not dasCta2 Is Nothing Then
                davCta2 = New DataView
                davCta2 = dasCta2.Tables("tabCta2").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCta2.Dispose()
            dasCta2.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Sums aImp and aCan of the account table into decTotVta and decTot without updating any
    ''' label; a failed Compute leaves zero.
    ''' </summary>
    Private Sub Calcular_Totales()
        strFiltro = ""
        Try
            decTotVta = datCta.Compute("SUM(aImp)", strFiltro)
        Catch ex As Exception
            decTotVta = 0.0
        End Try
        Try
            decTot = datCta.Compute("SUM(aCan)", strFiltro)
        Catch ex As Exception
            decTot = 0.0
        End Try
    End Sub

    ''' <summary>
    ''' Builds a SQL literal. Blank or whitespace-only text becomes the keyword NULL; otherwise
    ''' quotes are doubled and the trimmed value is wrapped in quotes, so a'b becomes 'a''b'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            Return ("NULL")
        Else
            strValor = Replace(strValor, "'", "''")
            Return (("'" & strValor.Trim & "'"))
        End If
    End Function

    ''' <summary>
    ''' Parameter value for every query here: blank or whitespace-only text becomes DBNull, and
    ''' anything else is trimmed. Under SQL NULL comparison an equality test against DBNull matches
    ''' no row, so a blank key returns nothing.
    ''' </summary>
    Private Function ParametroStr(ByVal strValor As String) As Object
        If strValor.Trim = "" Then
            Return DBNull.Value
        Else
            Return strValor.Trim
        End If
    End Function

    ''' <summary>
    ''' Reads the AvtPrm row keyed by strClavePrm with a data reader and copies columns 7 to 11 by
    ''' position into module globals. Each column has its own fallback: modVecAvt becomes thirty
    ''' zeros, modNumLoc becomes 000, and modNomLoc and modPathUrl become empty. A failure on
    ''' modVecSup only shows the error and keeps its earlier value. bolExisteRegistro tells whether
    ''' a row was read.
    ''' </summary>
    Private Sub Leer_Parametros()
        Try
            bolExisteRegistro = False
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()

            strPrm = "SELECT * FROM AvtPrm WHERE AvtPrm_Cve = @Cve"
            cmdAvt = New SqlCommand(strPrm, cnnBDAvt)
            cmdAvt.Parameters.AddWithValue("@Cve", ParametroStr(strClavePrm))
            dapAvt.SelectCommand = New SqlCommand(strPrm, cnnBDAvt)
            dapAvt.SelectCommand.Parameters.AddWithValue("@Cve", ParametroStr(strClavePrm))
            darAvt = cmdAvt.ExecuteReader
            If darAvt.HasRows Then
                If darAvt.Read Then
                    Try
                        modVecAvt = CStr(darAvt.GetString(7))
                    Catch ex As Exception
                        modVecAvt = (StrDup(30, "0"))
                    End Try
                    Try
                        modNumLoc = CStr(darAvt.GetString(8))
                    Catch ex As Exception
                        modNumLoc = "000"
                    End Try
                    Try
                        modNomLoc = CStr(darAvt.GetString(9))
                    Catch ex As Exception
                        modNomLoc = ""
                    End Try
                    Try
                        modPathUrl = CStr(darAvt.GetString(10))
                    Catch ex As Exception
                        modPathUrl = ""
                    End Try
                    Try
                        modVecSup = CStr(darAvt.GetString(11)).Trim
                    Catch ex As Exception
                        MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                    bolExisteRegistro = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdAvt.Dispose()
            dapAvt.Dispose()
            If darAvt IsNot Nothing Then darAvt.Close()

            cnnBDAvt.Close()
            cnnBDAvt.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' Looks up the employee row keyed by strCve on cnnBDEmp, which must already be open, and
    ''' returns column 1 in strNol. strNol is empty when no row matches or the value can't be read
    ''' as a string. bolExisteEmp is set whenever the query returns rows.
    ''' </summary>
    Private Sub Leer_Emp()
        Try
            strNol = ""
            bolExisteEmp = False
            strEmp = "SELECT * FROM AvtEmp WHERE AvtEmp_Cve = @Cve"
            cmdEmp = New SqlCommand(strEmp, cnnBDEmp)
            cmdEmp.Parameters.AddWithValue("@Cve", ParametroStr(strCve))
            dapEmp.SelectCommand = New SqlCommand(strEmp, cnnBDEmp)
            dapEmp.SelectCommand.Parameters.AddWithValue("@Cve", ParametroStr(strCve))
            darEmp = cmdEmp.ExecuteReader
            If darEmp.HasRows Then
                If darEmp.Read Then
                    Try
                        strNol = CStr(darEmp.GetString(1))
                    Catch ex As Exception
                        strNol = ""
                    End Try
                    bolExisteEmp = True
                End If
                bolExisteEmp = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdEmp.Dispose()
            dapEmp.Dispose()
            ' The reader must be closed before the shared connection can run the next account's
            ' command, unless the connection string enables multiple active result sets.
            If darEmp IsNot Nothing Then darEmp.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Reads the first AvtPlu row for strCve over cnnBDAvtPag, which must be open. Column 1 goes
    ''' into strHorCob and column 3 into strPosCob; both stay empty when there is no row.
    ''' </summary>
    Private Sub Leer_Pago()
        Try
            strHorCob = ""
            strPosCob = ""

            strPag = "SELECT * FROM AvtPlu WHERE AvtPlu_Ptr = @Ptr"
            cmdPag = New SqlCommand(strPag, cnnBDAvtPag)
            cmdPag.Parameters.AddWithValue("@Ptr", ParametroStr(strCve))
            dapPag.SelectCommand = New SqlCommand(strPag, cnnBDAvtPag)
            dapPag.SelectCommand.Parameters.AddWithValue("@Ptr", ParametroStr(strCve))
            darPag = cmdPag.ExecuteReader
            If darPag.HasRows Then
                If darPag.Read Then
                    Try
                        strHorCob = CStr(darPag.GetString(1)).Trim
                    Catch ex As Exception
                        strHorCob = ""
                    End Try
                    Try
                        strPosCob = CStr(darPag.GetString(3)).Trim
                    Catch ex As Exception
                        strPosCob = ""
                    End Try
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdPag.Dispose()
            dapPag.Dispose()
            If darPag IsNot Nothing Then darPag.Close()

        End Try
    End Sub

    ''' <summary>
    ''' Fills davPag and datPag with the vwPagos lines for strCve over the already open cnnBDAvtPag.
    ''' Cargar_Grid calls it once per account, so after that loop davPag holds the last account's
    ''' lines.
    ''' </summary>
    Private Sub Carga_Pago()
        Try
            strPag = "SELECT * FROM vwPagos WHERE aPtr = @aPtr"
            dapPag.SelectCommand = New SqlCommand(strPag, cnnBDAvtPag)
            dapPag.SelectCommand.Parameters.AddWithValue("@aPtr", ParametroStr(strCve))
            dasPag = New DataSet
            dapPag.Fill(dasPag, "tabPag")
            datPag = dasPag.Tables("tabPag")
            If Not dasPag Is Nothing Then
                davPag = New DataView
                davPag = dasPag.Tables("tabPag").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapPag.Dispose()
            dasPag.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Unlike Carga_Pago, it opens and closes cnnBDAvtPag itself and uses strClave as the key. The
    ''' aPro sum goes into decProp, which Leer_Nota adds to the note total. It runs before
    ''' Leer_Pagos, which then replaces davPag and datPag.
    ''' </summary>
    Private Sub Leer_decProp()
        Try
            cnnBDAvtPag.ConnectionString = modstrcnnBDAvt
            cnnBDAvtPag.Open()
            strPag = "SELECT * FROM vwPagos WHERE aPtr = @aPtr"
            dapPag.SelectCommand = New SqlCommand(strPag, cnnBDAvtPag)
            dapPag.SelectCommand.Parameters.AddWithValue("@aPtr", ParametroStr(strClave))
            dasPag = New DataSet
            dapPag.Fill(dasPag, "tabPag")
            datPag = dasPag.Tables("tabPag")
            If Not dasPag Is Nothing Then
                davPag = New DataView
                davPag = dasPag.Tables("tabPag").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapPag.Dispose()
            dasPag.Dispose()
            cnnBDAvtPag.Close()
            cnnBDAvtPag.Dispose()
        End Try
        strFiltro = ""
        Try
            decProp = datPag.Compute("SUM(aPro)", strFiltro)
        Catch ex As Exception
            decProp = 0.0
        End Try
    End Sub

    ''' <summary>
    ''' Picks which header set is copied into modEmp2, modDom2, modCol2, modCiu2 and modRfc2, using
    ''' 1-based flags in modVecAvt. A 1 at position 22 picks set 0 even when position 5 is also 1. A
    ''' 1 at position 5 alone picks set 1, and anything else picks set 0. A modVecAvt shorter than
    ''' 22 characters yields an empty flag there.
    ''' </summary>
    Private Sub Asignar_Encabezado()
        Try
            If Mid(modVecAvt, 22, 1) = "1" Then
                modEmp2 = modEmp0.Trim
                modDom2 = modDom0.Trim
                modCol2 = modCol0.Trim
                modCiu2 = modCiu0.Trim
                modRfc2 = modRfc0.Trim
            ElseIf Mid(modVecAvt, 5, 1) = "1" Then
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

        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Fills the header, hands the rows to print through modDataView, shows the report form
    ''' modally, then logs the action through Registra_seguridad with strTipo R and a description
    ''' for the report type. Report 26 prints davPag, the payment lines last loaded for the selected
    ''' note. For a modRep outside 26, 8, 9 and 11, modDataView keeps its earlier value. Errors are
    ''' shown, and the cursor is restored either way.
    ''' </summary>
    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click
        Cursor.Current = Cursors.WaitCursor
        Try
            Call Asignar_Encabezado()
            Select Case modRep
                Case 26
                    modDataView = davPag
                Case 8, 9, 11
                    ' The account audits print the accounts as listed.
                    modDataView = davCta
            End Select

            ' modFecha passes the sales date to the report form as short-date text.
            modFecha = modDatVenta.ToShortDateString
            Dim frm As New frmAvt_ImpReportes()
            frm.ShowDialog()
            frm.Dispose()
            strTipo = "R"

            Select Case modRep
                Case 26
                    strActividad = "Reporte: Auditoría Nota de Venta del " & modDatVenta.ToShortDateString
                Case 8
                    strActividad = "Reporte: Auditoría de Cuentas del " & modDatVenta.ToShortDateString
                Case 9
                    strActividad = "Reporte: Auditoría por Mesero del " & modDatVenta.ToShortDateString
                Case 11
                    strActividad = "Reporte: Auditoría por Cajero del " & modDatVenta.ToShortDateString
            End Select
            Call Registra_seguridad()

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Cursor.Current = Cursors.Default
    End Sub
End Class
