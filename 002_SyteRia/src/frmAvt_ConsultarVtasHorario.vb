' Shows a location's sales split into up to five time slots and keeps their totals. At load or
' when the location box changes, it runs Exhibe_Horario, Exhibe_grid and Cargar_Horario in that
' order. Exhibe_Horario binds the slot rows of vwVtaHro to the grid, Exhibe_grid loads the sales
' lines of vwPlus18, and Cargar_Horario adds each line and each adjustment of vwPlu94 into every
' slot whose window holds its HHMM time, then writes the results back into the slot rows. The
' labels show sums taken by DataTable.Compute, and the name box filters the grid through a
' RowFilter. The toolbar buttons put the grid view and the totals into module fields, open the
' shared report form and log the action. Methods share form fields (strFiltro, intI, intK, davPlu)
' and module fields (modHr1, modHr2, modRep), so the order of calls matters.
Imports System.Data.SqlClient
Partial Public Class frmAvt_ConsultarVtasHorario
    Inherits System.Windows.Forms.Form

    Private claExhibeLogo As New claseExhibeLogo
    ''' <summary>
    ''' Each query gets its own connection. The loaders set ConnectionString again before every Open
    ''' because they dispose the connection in their Finally blocks.
    ''' </summary>
    Private cnnBDAvt As New SqlClient.SqlConnection
    Private cnnBDCt2 As New SqlClient.SqlConnection
    Private cnnBDTve As New SqlClient.SqlConnection
    Private cnnBDPl2 As New SqlClient.SqlConnection
    Private cnnBDCla As New SqlClient.SqlConnection
    Private cnnBDLoc As New SqlClient.SqlConnection
    Private cnnBDAvtCdx As New SqlClient.SqlConnection
    Private cnnBDAvtAju As New SqlClient.SqlConnection
    Private cnnBDAvtCta As New SqlClient.SqlConnection
    Private cnnBDAvtMro As New SqlClient.SqlConnection
    Private cnnBDAvtHor As New SqlClient.SqlConnection
    Private cnnBDAvtHrs As New SqlClient.SqlConnection

    Private cmdLoc As New SqlClient.SqlCommand
    Private dasLoc As New Data.DataSet
    Private dapLoc As New SqlClient.SqlDataAdapter
    Private davLoc As New DataView
    Private DarLoc As SqlDataReader
    Private strLoc As String

    Private dapPlu As New SqlClient.SqlDataAdapter
    Private dasPlu As New Data.DataSet
    Private cmdPlu As New SqlClient.SqlCommand
    Private strPlu As String
    Private davPlu As New DataView
    Private datPlu As New DataTable

    Private dapPl2 As New SqlClient.SqlDataAdapter
    Private dasPl2 As New Data.DataSet
    Private cmdPl2 As New SqlClient.SqlCommand
    Private strPl2 As String
    Private davPl2 As New DataView
    Private darPl2 As SqlClient.SqlDataReader
    Private datPl2 As New DataTable

    Private dapCla As New SqlDataAdapter
    Private dasCla As New DataSet
    Private cmdCla As New SqlClient.SqlCommand
    Private strCla As String
    Private davCla As New DataView
    Private datCla As New DataTable

    Private dapTve As New SqlClient.SqlDataAdapter
    Private dasTve As New Data.DataSet
    Private cmdTve As New SqlClient.SqlCommand
    Private strTve As String
    Private davTve As New DataView
    Private datTve As New DataTable

    Private dapAvt As New SqlDataAdapter
    Private dasAvt As New DataSet
    Private darAvt As SqlDataReader
    Private cmdAvt As New SqlCommand
    Private davAvt As New DataView
    Private strAvt As String

    Private dapCdx As New SqlClient.SqlDataAdapter
    Private dasCdx As New Data.DataSet
    Private cmdCdx As New SqlClient.SqlCommand
    Private strCdx As String
    Private davCdx As New DataView
    Private datCdx As New DataTable

    Private dapAju As New SqlClient.SqlDataAdapter
    Private dasAju As New Data.DataSet
    Private cmdAju As New SqlClient.SqlCommand
    Private strAju As String
    Private davAju As New DataView
    Private datAju As New DataTable

    Private dapCta As New SqlClient.SqlDataAdapter
    Private dasCta As New Data.DataSet
    Private cmdCta As New SqlClient.SqlCommand
    Private strCta As String
    Private davCta As New DataView
    Private datCta As New DataTable

    Private dapCt2 As New SqlClient.SqlDataAdapter
    Private dasCt2 As New Data.DataSet
    Private cmdCt2 As New SqlClient.SqlCommand
    Private strCt2 As String
    Private davCt2 As New DataView
    Private datCt2 As New DataTable

    Private dapMro As New SqlClient.SqlDataAdapter
    Private darMro As SqlClient.SqlDataReader
    Private dasMro As New Data.DataSet
    Private cmdMro As New SqlClient.SqlCommand
    Private strMro As String
    Private davMro As New DataView
    Private datMro As New DataTable

    Private dapHor As New SqlClient.SqlDataAdapter
    Private darHor As SqlClient.SqlDataReader
    Private dasHor As New Data.DataSet
    Private cmdHor As New SqlClient.SqlCommand
    Private strHor As String
    Private davHor As New DataView
    Private datHor As New DataTable

    Private dapHrs As New SqlClient.SqlDataAdapter
    Private darHrs As SqlClient.SqlDataReader
    Private dasHrs As New Data.DataSet
    Private cmdHrs As New SqlClient.SqlCommand
    Private strHrs As String
    Private davHrs As New DataView
    Private datHrs As New DataTable

    Private claRegSeg As New claseRegistraSeguridad
    Private strClavePrm As String = "0001"
    Private strPluToCsv As String = "PLUtoCSV.csv"
    Private strOrder1 As String = "ORDER1.QUE"
    ''' <summary>
    ''' Shared scratch fields. intI and intK serve as loop counters in several methods, so a method
    ''' that calls another must not be inside a loop over the same counter.
    ''' </summary>
    Private dr1, dr2, dr3, dr4, dr5 As DataRow
    Private bolExisteRegistro, bolHor, bolBan As Boolean
    Private intI, intJ, intR, intMax, intReg, intK, intLinea, intPlu As Integer
    Private strFiltro, strFilNombre, strClave, strClaveX, strLinea, strNombre, strPlu94, strPtr, strCve, strNomMro, strNomHor, strPrm, _
    strFilLoc, StrTem, strVecSup, strCvePlu, strHora As String
    Private decTotVta, decTot, decPorc, decImpCat, decImpCta, decAjuCta, decTotAju, decAju, decPorAju, decTotCta, _
    decPor, decCort, decTota, decCan, decHor, decHor1, decHor2 As Decimal
    Private Dg As DataGridTableStyle
    ''' <summary>
    ''' Starts True so that neither TextChanged handler does anything until Load has cleared both
    ''' filter boxes.
    ''' </summary>
    Private bLoad As Boolean = True
    ''' <summary>
    ''' Upper bound 5 gives indices 0 to 5. Slots use 1 to 5, one per slot row, and the shown code
    ''' never writes index 0.
    ''' </summary>
    Private decVt(5), decTo(5), decAj(5), decCa(5), decPo(5), decPa(5) As Decimal

    ''' <summary>
    ''' Clearing the filter boxes while bLoad is True keeps their TextChanged handlers from running
    ''' a second load. The full load sequence then runs once with an empty location.
    ''' </summary>
    Private Sub frmCnt_ConsultaLoc_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        modClaveDep = ""

        bLoad = True

        Inicializar_filtros()

        bLoad = False

        Exhibe_Horario()

        Exhibe_grid()

        Cargar_Horario()

        Tool_tips()

        modStrSort = ""
        ' Needs at least one table style on grdPlu, otherwise indexing TableStyles(0) throws
        ' before the form is shown.
        Dg = grdPlu.TableStyles(0)

        ' Only report 30 sets the title and enables column sorting. Any other modRep value keeps
        ' the designer title.
        Select Case modRep
            Case 30
                Text = "Sistema Auditoría de Ventas - Consultar Ventas por Horario    " + modNumLoc.Trim + " " + modNomLoc.Trim

                Dg.AllowSorting = True
        End Select

        lblVta.Text = modDatVenta.ToShortDateString

        Dim frm As New claseResizeForm

        Call frm.ResizeForm(Me, mWidht, mHeight)

        mGrd = grdPlu

        Call frm.ResizeGrid()

        Me.CenterToScreen()

        Dim cla As New claseLogoSierra

        cla.clase_ExhibeLogo()

        Try

            PicLogo.Image = cla.clase_picLogo1c

        Catch ex As Exception

        End Try

        Try

            Me.Icon = cla.clase_icon

        Catch ex As Exception

        End Try

        txtNombre.Focus()

    End Sub

    Private Sub txtNombre_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged

        ' Skips filtering while Load is still setting the boxes.
        If bLoad = True Then Exit Sub

        Procesa_grid()

    End Sub
    Private Sub txtLoc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLoc.TextChanged

        If bLoad = True Then Exit Sub

        Cursor.Current = Cursors.WaitCursor

        ' Labels are zeroed first so stale totals never stay visible while the three loads run
        ' again for the new location.
        Inicializar_Campos()

        ' Builds a DataColumn expression, for example "(aLoc = '12')", that the Compute calls in
        ' Exhibe_Ajustes, Calcular_AjustesSup and Calcular_TotalesSup use to limit their sums.
        strFilLoc = "(aLoc = " + PreparaStr(txtLoc.Text) + ")"

        Exhibe_Horario()

        Exhibe_grid()

        Cargar_Horario()

        ' By this point Exhibe_Totales has replaced davPlu with the summary view, so this tests
        ' whether the summary view returned rows, not the sales lines.
        If davPlu.Count = 0 Then

            Inicializar_Campos()

        End If

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub grdPlu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdPlu.Click, grdPlu.DoubleClick

        ' CurrentRowIndex is -1 when the grid has no current row. Otherwise the whole row is
        ' highlighted on click or double-click.
        If grdPlu.CurrentRowIndex <> -1 Then grdPlu.Select(grdPlu.CurrentRowIndex)

    End Sub
    ''' <summary>
    ''' A True bolBan skips exactly one filter pass, because the flag is reset right after. Totals
    ''' and labels are recomputed on every call either way.
    ''' </summary>
    Private Sub Procesa_grid()

        If bolBan = False Then

            Ejecuta_Proceso()

        End If

        bolBan = False

        Calcular_Totales()

        Exhibe_Totales()

        ' Rebinds the grid to the filtered view so the row filter just applied is shown.
        grdPlu.DataSource = davCla

    End Sub

    Private Sub Ejecuta_Proceso()

        ' The * wildcards make the filter match the text anywhere inside aDes. An empty box clears
        ' strFiltro, and with it the RowFilter.
        strFilNombre = "(aDes LIKE '*" + EscapaLike(txtNombre.Text) + "*')"

        strFiltro = ""

        If txtNombre.Text <> "" Then
            If strFiltro = "" Then
                strFiltro = strFilNombre
            Else
                strFiltro = strFiltro + " AND " + strFilNombre
            End If
        End If

        ' The filter only hides grid rows. Calcular_Totales sums datCla with an empty filter, so
        ' the label totals still cover every slot.
        davCla.RowFilter = strFiltro

        modStrFiltro = strFiltro

    End Sub

    Private Sub Inactivar_campos()

        grdPlu.Enabled = False

    End Sub

    Private Sub Asigna_campos()

        ' Reads the davPlu row at the grid's current row index and puts its key, name and aUrl
        ' into module fields.
        modClavePlu = davPlu(grdPlu.CurrentRowIndex)("aCve").ToString.Trim

        modNombrePlu = davPlu(grdPlu.CurrentRowIndex)("aDes").ToString.Trim

        modUrl = davPlu(grdPlu.CurrentRowIndex)("aUrl").ToString.Trim

    End Sub

    Private Sub Tool_tips()
        Me.ToolTip1.SetToolTip(Me.grdPlu, "Doble click en registro para insertar" + Chr(13) + "Click en columna para ordenar")
    End Sub
    ''' <summary>
    ''' Loads the slot rows of vwVtaHro for the location in modNumLoc into dasCla and binds their
    ''' default view to the grid. Cargar_Horario later writes amounts into these same rows in place.
    ''' Only report 30 builds a query here.
    ''' </summary>
    Private Sub Exhibe_Horario()
        Try
            cnnBDCla.ConnectionString = modstrcnnBDAvt
            cnnBDCla.Open()

            Select Case modRep
                Case 30
                    strCla = "SELECT * FROM vwVtaHro WHERE aLoc = " + PreparaStr(modNumLoc)
                Case Else

            End Select

            dapCla.SelectCommand = New SqlClient.SqlCommand(strCla, cnnBDCla)
            dasCla = New Data.DataSet
            dapCla.Fill(dasCla, "tabCla")
            datCla = dasCla.Tables("tabCla")
            If Not dasCla Is Nothing Then
                davCla = New DataView
                davCla = dasCla.Tables("tabCla").DefaultView
                grdPlu.DataSource = davCla
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCla.Dispose()
            dasCla.Dispose()
            cnnBDCla.Close()
            cnnBDCla.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Loads the sales lines of vwPlus18 into dasPlu and davPlu: every location when txtLoc is
    ''' empty, otherwise only the location in the box. The grid is not rebound here.
    ''' </summary>
    Private Sub Exhibe_grid()
        Try
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()

            Select Case modRep
                Case 30
                    If txtLoc.Text = "" Then
                        strPlu = "SELECT * FROM vwPlus18 "
                    Else
                        strPlu = "SELECT * FROM vwPlus18 WHERE aLoc = " + PreparaStr(txtLoc.Text)
                    End If
                Case Else

            End Select

            dapPlu.SelectCommand = New SqlClient.SqlCommand(strPlu, cnnBDAvt)
            dasPlu = New Data.DataSet
            dapPlu.Fill(dasPlu, "tabPlu")
            datPlu = dasPlu.Tables("tabPlu")
            If Not dasPlu Is Nothing Then
                davPlu = New DataView
                davPlu = dasPlu.Tables("tabPlu").DefaultView
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapPlu.Dispose()
            dasPlu.Dispose()
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Reloads the adjustment lines of vwPlu94 into davAju, which the second loop of Cargar_Horario
    ''' reads. It also sets decTotAju to their amount sum, limited to strFilLoc when a location is
    ''' typed.
    ''' </summary>
    Private Sub Exhibe_Ajustes()
        Try
            cnnBDAvtAju.ConnectionString = modstrcnnBDAvt
            cnnBDAvtAju.Open()

            If txtLoc.Text = "" Then
                strAju = "SELECT * FROM vwPlu94 "
            Else
                strAju = "SELECT * FROM vwPlu94 WHERE aLoc = " + PreparaStr(txtLoc.Text)
            End If

            dapAju.SelectCommand = New SqlClient.SqlCommand(strAju, cnnBDAvtAju)
            dasAju = New Data.DataSet
            dapAju.Fill(dasAju, "tabAju")
            datAju = dasAju.Tables("tabAju")
            If Not dasAju Is Nothing Then
                davAju = New DataView
                davAju = dasAju.Tables("tabAju").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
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
            ' SUM over no matching rows returns DBNull, and converting that to Decimal throws, so
            ' an empty result gives a total of 0.
            decTotAju = datAju.Compute("SUM(aImp)", strFiltro)
        Catch ex As Exception
            decTotAju = 0
        End Try

    End Sub
    ''' <summary>
    ''' Fills the slot rows in four passes: sales lines are added per slot, adjustment lines are
    ''' added per slot, quantity, amount, adjustment and net are written per slot row, and then
    ''' percentages and slot times are written after the totals are recomputed.
    ''' </summary>
    Private Sub Cargar_Horario()

        ' The accumulators must start at zero each time, because Cargar_Horario runs again on
        ' every location change.
        For intI = 1 To 5
            decVt(intI) = 0
            decTo(intI) = 0
            decAj(intI) = 0
            decCa(intI) = 0
            decPo(intI) = 0
            decPa(intI) = 0
        Next

        ' Slot times have to be in modHr1 and modHr2 before any line is classified, because
        ' Asigna_DecHor reads them for each slot.
        Ventas_Por_Horario()

        Inicializa_Tipos()

        strFiltro = ""

        If davPlu.Count > 0 Then

            ' These Open calls sit outside any Try, so a connection failure leaves this method and
            ' reaches the caller.
            cnnBDPl2.ConnectionString = modstrcnnBDAvt
            cnnBDPl2.Open()

            cnnBDCt2.ConnectionString = modstrcnnBDAvt
            cnnBDCt2.Open()

            For intI = 0 To davPlu.Count - 1

                Try
                    ' Indexes the table rows by the view's position. This works because davPlu has
                    ' no filter or sort, so its Count matches the table's row count.
                    dr1 = dasPlu.Tables("tabPlu").Rows(intI)
                    Try
                        strClave = dr1("aPlu").Trim
                    Catch ex As Exception
                        strClave = ""
                    End Try
                    Try
                        decImpCat = dr1("aImp")
                    Catch ex As Exception
                        decImpCat = 0
                    End Try
                    Try
                        decCan = dr1("aCan")
                    Catch ex As Exception
                        decCan = 0
                    End Try
                    Try
                        strHora = dr1("aHor")
                    Catch ex As Exception
                        strHora = ""
                    End Try

                    ' aHor is read as HHMM and turned into decimal hours, for example "1430" gives
                    ' 14 + 30/60 = 14.5. An empty or non-numeric time makes CDec throw, so the
                    ' catch below shows a message and the line is skipped in every slot.
                    decHor = CDec(Mid(strHora, 1, 2)) + CDec(Mid(strHora, 3, 2)) / 60

                    ' Each of the five slots is tested on its own, and both ends are inclusive.
                    ' With slots 0800-1200 and 1200-1600, a line at "1200" is added to both.
                    intK = 1
                    Asigna_DecHor()
                    Define_Horario()
                    If bolHor = True Then Acumula_Horario()

                    intK = 2
                    Asigna_DecHor()
                    Define_Horario()
                    If bolHor = True Then Acumula_Horario()

                    intK = 3
                    Asigna_DecHor()
                    Define_Horario()
                    If bolHor = True Then Acumula_Horario()

                    intK = 4
                    Asigna_DecHor()
                    Define_Horario()
                    If bolHor = True Then Acumula_Horario()

                    intK = 5
                    Asigna_DecHor()
                    Define_Horario()
                    If bolHor = True Then Acumula_Horario()

                Catch ex As Exception

                    MessageBox.Show(ex.Message.ToString)
                End Try

            Next

            cnnBDCt2.Close()

            cnnBDCt2.Dispose()

            cnnBDPl2.Close()

            cnnBDPl2.Dispose()

        End If

        ' Adjustments are placed in slots the same way as sales, but only their amount is added,
        ' into decAj.
        Exhibe_Ajustes()

        If davAju.Count > 0 Then

            For intI = 0 To davAju.Count - 1

                Try

                    dr1 = dasAju.Tables("tabAju").Rows(intI)
                    Try
                        strClave = dr1("aPlu").Trim
                    Catch ex As Exception
                        strClave = ""
                    End Try
                    Try
                        decCort = dr1("aImp")
                    Catch ex As Exception
                        decCort = 0
                    End Try
                    Try
                        strHora = dr1("aHor")
                    Catch ex As Exception
                        strHora = ""
                    End Try

                    decHor = CDec(Mid(strHora, 1, 2)) + CDec(Mid(strHora, 3, 2)) / 60

                    intK = 1
                    Asigna_DecHor()
                    Define_Horario()
                    If bolHor = True Then Acumula_Horario2()

                    intK = 2
                    Asigna_DecHor()
                    Define_Horario()
                    If bolHor = True Then Acumula_Horario2()

                    intK = 3
                    Asigna_DecHor()
                    Define_Horario()
                    If bolHor = True Then Acumula_Horario2()

                    intK = 4
                    Asigna_DecHor()
                    Define_Horario()
                    If bolHor = True Then Acumula_Horario2()

                    intK = 5
                    Asigna_DecHor()
                    Define_Horario()
                    If bolHor = True Then Acumula_Horario2()

                Catch ex As Exception

                    MessageBox.Show(ex.Message.ToString)

                End Try

            Next

        End If

        If davCla.Count > 0 Then

            For intI = 0 To davCla.Count - 1

                Try
                    dr5 = dasCla.Tables("tabCla").Rows(intI)
                    Try


                        Try
                            strClave = dr5("aCve").Trim
                        Catch ex As Exception
                            strClave = ""
                        End Try
                        Try
                            ' Slot row intI takes accumulator intI + 1. A sixth or later slot row
                            ' asks for index 6 or more, which throws, and the catch writes 0
                            ' instead.
                            dr5("aCan") = decCa(intI + 1)
                        Catch ex As Exception
                            dr5("aCan") = 0
                        End Try
                        Try
                            dr5("aImp") = decVt(intI + 1)
                        Catch ex As Exception
                            dr5("aImp") = 0
                        End Try
                        Try
                            dr5("aAju") = decAj(intI + 1)
                        Catch ex As Exception
                            dr5("aAju") = 0
                        End Try
                        Try
                            ' Net for the slot is its sales amount minus its adjustments, for
                            ' example 2500 - 50 = 2450.
                            dr5("aTot") = dr5("aImp") - dr5("aAju")
                        Catch ex As Exception
                            dr5("aTot") = 0
                        End Try


                    Catch ex As Exception
                        MessageBox.Show(ex.Message.ToString)
                    End Try

                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try

            Next

        End If

        If davCla.Count > 0 Then

            ' Totals must come before this loop because aPor divides by decTotVta. Exhibe_Totales
            ' also has to run outside the loop, since Cargar_GridSup uses the intI field as its
            ' own counter.
            Calcular_Totales()

            Exhibe_Totales()

            For intI = 0 To davCla.Count - 1

                Try
                    dr5 = dasCla.Tables("tabCla").Rows(intI)
                    Try


                        Try
                            strClave = dr5("aCve").Trim
                        Catch ex As Exception
                            strClave = ""
                        End Try
                        If decTotVta <> 0 Then
                            ' decTotVta is the value Exhibe_Totales left, which is the summary
                            ' view's SUM(aImp) when that view has rows. With aImp 2500 and
                            ' decTotVta 10000, aPor is 25.
                            dr5("aPor") = dr5("aImp") / decTotVta * 100
                        Else
                            dr5("aPor") = 0
                        End If
                        ' The adjustment share is taken over the slot's own sales, for example 50
                        ' / 2500 * 100 = 2. A slot with no sales gets 0 instead of a division by
                        ' zero.
                        If dr5("aImp") = 0 Then
                            dr5("aPaj") = 0
                        Else
                            dr5("aPaj") = dr5("aAju") / dr5("aImp") * 100
                        End If
                        Try
                            ' Slot times are copied onto the row so the grid and the reports show
                            ' each slot's window.
                            dr5("aHr1") = modHr1(intI + 1)
                        Catch ex As Exception
                            dr5("aHr1") = ""
                        End Try
                        Try
                            dr5("aHr2") = modHr2(intI + 1)
                        Catch ex As Exception
                            dr5("aHr2") = ""
                        End Try

                    Catch ex As Exception
                        MessageBox.Show(ex.Message.ToString)
                    End Try

                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try

            Next

        End If

    End Sub

    ''' <summary>
    ''' Sets bolHor when decHor lies inside the current slot window. If the start is later than the
    ''' end, the window crosses midnight: for 2200-0200 (22 to 2), 23.5 matches the first branch and
    ''' 1.5 matches the second.
    ''' </summary>
    Private Sub Define_Horario()

        bolHor = False

        If decHor1 > decHor2 Then
            If decHor >= decHor1 And decHor <= 2359 Then
                bolHor = True
            ElseIf decHor >= 0 And decHor <= decHor2 Then
                bolHor = True
            End If
        Else
            If decHor >= decHor1 And decHor <= decHor2 Then
                bolHor = True
            End If

        End If

    End Sub
    ''' <summary>
    ''' Adds the current line's amount and quantity to slot intK. If the addition fails, for example
    ''' on a Decimal overflow, the slot is reset to 0 rather than left half updated.
    ''' </summary>
    Private Sub Acumula_Horario()

        Try
            decVt(intK) += decImpCat
            decCa(intK) += decCan

        Catch ex As Exception

            decVt(intK) = 0
            decCa(intK) = 0

        End Try

    End Sub
    ''' <summary>
    ''' Adds the current adjustment amount to slot intK, with the same reset to 0 on failure.
    ''' </summary>
    Private Sub Acumula_Horario2()

        Try
            decAj(intK) += decCort
        Catch ex As Exception
            decAj(intK) = 0
        End Try

    End Sub

    ''' <summary>
    ''' Turns the HHMM start and end of slot intK into decimal hours, for example "2230" gives 22.5.
    ''' All five slots need parseable times, because an empty one makes CDec throw for every line
    ''' that is classified.
    ''' </summary>
    Private Sub Asigna_DecHor()

        decHor1 = CDec(Mid(modHr1(intK), 1, 2)) + CDec(Mid(modHr1(intK), 3, 2)) / 60
        decHor2 = CDec(Mid(modHr2(intK), 1, 2)) + CDec(Mid(modHr2(intK), 3, 2)) / 60

    End Sub
    ''' <summary>
    ''' Tries modPlu(1) to modPlu(5) in order and sets intPlu to the first index whose code exists
    ''' in vwPlus18 with aPtr equal to strClave. An empty code ends the search early. If nothing
    ''' matches, intPlu defaults to 1 when position 30 of modVecAvt is "1" and to 5 otherwise.
    ''' </summary>
    Private Sub Buscar_Plu()

        For intJ = 1 To 5

            strCvePlu = modPlu(intJ)

            If strCvePlu = "" Then

                If Mid(modVecAvt, 30, 1) = "1" Then

                    intPlu = 1

                Else

                    intPlu = 5

                End If

                Exit Sub

            End If

            strPl2 = "SELECT * FROM vwPlus18 WHERE aPlu = " + PreparaStr(strCvePlu) + _
                    " AND aPtr = " + PreparaStr(strClave)

            ' Leer_Plu runs on cnnBDPl2 without opening it, so that connection must already be
            ' open, as it is inside the first loop of Cargar_Horario.
            Leer_Plu()

            If bolExisteRegistro = True Then

                intPlu = intJ

                Exit Sub

            End If

        Next

        If Mid(modVecAvt, 30, 1) = "1" Then

            intPlu = 1

        Else

            intPlu = 5
        End If

    End Sub
    ''' <summary>
    ''' Sets bolExisteRegistro when the query in strPl2 returns at least one row. It is reset to
    ''' False first, so a failed query reads as not found.
    ''' </summary>
    Private Sub Leer_Plu()

        Try
            bolExisteRegistro = False

            cmdPl2 = New SqlClient.SqlCommand(strPl2, cnnBDPl2)
            dapPl2.SelectCommand = New SqlClient.SqlCommand(strPl2, cnnBDPl2)

            darPl2 = cmdPl2.ExecuteReader()

            If darPl2.HasRows Then
                If darPl2.Read() Then
                    bolExisteRegistro = True
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdPl2.Dispose()
            dapPl2.Dispose()
            ' The reader has to be closed before the next command can run on the same connection.
            If darPl2 IsNot Nothing Then darPl2.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Fills davCt2 from the query in strCt2 on cnnBDCt2. The caller sets strCt2 and owns the
    ''' connection, which is not closed here.
    ''' </summary>
    Private Sub Leer_Cuenta()
        Try
            dapCt2.SelectCommand = New SqlClient.SqlCommand(strCt2, cnnBDCt2)
            dasCt2 = New Data.DataSet
            dapCt2.Fill(dasCt2, "tabCt2")
            datCt2 = dasCt2.Tables("tabCt2")
            If Not dasCt2 Is Nothing Then
                davCt2 = New DataView
                davCt2 = dasCt2.Tables("tabCt2").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCt2.Dispose()
            dasCt2.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Copies each slot row's aHr1 and aHr2 into modHr1 and modHr2 at position row + 1, so slot k
    ''' takes its window from row k - 1. A row that fails is skipped silently and keeps its earlier
    ''' values.
    ''' </summary>
    Private Sub Ventas_Por_Horario()

        Exhibe_VtaHorario()

        For intK = 0 To davTve.Count - 1

            Try
                dr2 = dasTve.Tables("tabTve").Rows(intK)
                modHr1(intK + 1) = dr2("aHr1")
                modHr2(intK + 1) = dr2("aHr2")
            Catch ex As Exception

            End Try

        Next

    End Sub
    ''' <summary>
    ''' Zeroes the five module totals before each reload.
    ''' </summary>
    Private Sub Inicializa_Tipos()
        modDecTip1 = 0
        modDecTip2 = 0
        modDecTip3 = 0
        modDecTip4 = 0
        modDecTip5 = 0
    End Sub
    Private Sub Exhibe_Totales()

        ' Exhibe_VtasSup and Cargar_GridSup replace davPlu, decTotVta, decTot and decTotAju with
        ' figures from the summary views, so the labels below show those values, not the ones from
        ' Calcular_Totales.
        Exhibe_VtasSup()

        Cargar_GridSup()

        If decTotVta = 0 Then
            decPor = 0
        Else
            ' Adjustments as a percentage of sales, for example 150 / 10000 * 100 shows as 1.5.
            decPor = decTotAju / decTotVta * 100
        End If

        lblReg.Text = davCla.Count.ToString
        lblCan.Text = Format(decTot, "#,##0").ToString
        lblImp.Text = Format(decTotVta, "#,##0.00").ToString
        lblAju.Text = Format(decTotAju, "#,##0.00").ToString
        lblPor.Text = Format(decPor, "##0.0").ToString
        lblTot.Text = Format(decTotVta - decTotAju, "#,##0.00").ToString

    End Sub
    ''' <summary>
    ''' Loads the sales summary into dasPlu and davPlu, replacing the sales lines loaded earlier.
    ''' The per-location view has no WHERE here, because Calcular_TotalesSup narrows its sums with
    ''' strFilLoc.
    ''' </summary>
    Private Sub Exhibe_VtasSup()
        Try
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()

            If txtLoc.Text = "" Then
                strPlu = "SELECT * FROM vwVtaTotSup "
            Else
                strPlu = "SELECT * FROM vwVtaTotSupLoc "
            End If

            dapPlu.SelectCommand = New SqlClient.SqlCommand(strPlu, cnnBDAvt)
            dasPlu = New Data.DataSet
            dapPlu.Fill(dasPlu, "tabPlu")
            datPlu = dasPlu.Tables("tabPlu")
            If Not dasPlu Is Nothing Then
                davPlu = New DataView
                davPlu = dasPlu.Tables("tabPlu").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapPlu.Dispose()
            dasPlu.Dispose()
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Totals must be computed first because each summary row's aPor divides by decTotVta.
    ''' Adjustment totals are only refreshed when the summary has rows.
    ''' </summary>
    Private Sub Cargar_GridSup()

        If davPlu.Count > 0 Then

            Calcular_TotalesSup()

            cnnBDAvtMro.ConnectionString = modstrcnnBDAvt
            cnnBDAvtMro.Open()

            cnnBDAvtHor.ConnectionString = modstrcnnBDAvt
            cnnBDAvtHor.Open()

            StrTem = davPlu.Count.ToString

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

                    If decTotVta <> 0 Then
                        ' Share of the summary row in total sales, for example 3000 / 12000 * 100
                        ' = 25.
                        dr1("aPor") = (decImpCat / decTotVta) * 100
                    Else
                        dr1("aPor") = 0
                    End If
                    dr1("aTot") = decImpCat
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try

            Next

            cnnBDAvtMro.Close()
            cnnBDAvtMro.Dispose()
            cnnBDAvtHor.Close()
            cnnBDAvtHor.Dispose()

            Calcular_AjustesSup()

        End If
    End Sub
    ''' <summary>
    ''' Reloads the adjustment lines and sets decTotAju in the same way as Exhibe_Ajustes.
    ''' </summary>
    Private Sub Calcular_AjustesSup()
        Try
            cnnBDAvtAju.ConnectionString = modstrcnnBDAvt
            cnnBDAvtAju.Open()

            If txtLoc.Text = "" Then
                strAju = "SELECT * FROM vwPlu94 "
            Else
                strAju = "SELECT * FROM vwPlu94 WHERE aLoc = " + PreparaStr(txtLoc.Text)
            End If

            dapAju.SelectCommand = New SqlClient.SqlCommand(strAju, cnnBDAvtAju)
            dasAju = New Data.DataSet
            dapAju.Fill(dasAju, "tabAju")
            datAju = dasAju.Tables("tabAju")
            If Not dasAju Is Nothing Then
                davAju = New DataView
                davAju = dasAju.Tables("tabAju").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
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
    ''' Sums the amount and quantity of the summary table, limited to strFilLoc when a location is
    ''' typed. An empty result becomes 0 through the catch.
    ''' </summary>
    Private Sub Calcular_TotalesSup()

        If txtLoc.Text = "" Then
            strFiltro = ""
        Else
            strFiltro = strFilLoc
        End If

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

    End Sub
    ''' <summary>
    ''' Loads the vwCtaTem rows for strPtr and sums their amounts. Fill opens and closes cnnBDAvtCta
    ''' by itself when it is closed. The sum uses whatever strFiltro the last caller left.
    ''' </summary>
    Private Sub Exhibe_Cta()
        Try
            strCta = "SELECT * FROM vwCtaTem WHERE aPtr = " + PreparaStr(strPtr)
            dapCta.SelectCommand = New SqlClient.SqlCommand(strCta, cnnBDAvtCta)
            dasCta = New Data.DataSet
            dapCta.Fill(dasCta, "tabCta")
            datCta = dasCta.Tables("tabCta")
            If Not dasCta Is Nothing Then
                davCta = New DataView
                davCta = dasCta.Tables("tabCta").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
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
    ''' Sums the slot rows of datCla after Cargar_Horario has written into them. An empty filter is
    ''' passed on purpose, so the name filter on davCla does not change these totals.
    ''' </summary>
    Private Sub Calcular_Totales()

        strFiltro = ""

        Try
            decTotVta = datCla.Compute("SUM(aImp)", strFiltro)
        Catch ex As Exception
            decTotVta = 0
        End Try

        Try
            decTot = datCla.Compute("SUM(aCan)", strFiltro)
        Catch ex As Exception
            decTot = 0
        End Try

        Try
            decTotAju = datCla.Compute("SUM(aAju)", strFiltro)
        Catch ex As Exception
            decTotAju = 0
        End Try

        ' decPor is 0 when there are no courtesies or no sales.
        If decTotAju = 0 Or decTotVta = 0 Then
            decPor = 0
        Else
            decPor = decTotAju / decTotVta * 100
        End If

    End Sub

    Private Sub Inicializar_filtros()

        txtNombre.Text = ""

        txtLoc.Text = ""

    End Sub

    ''' <summary>
    ''' Turns a value into a SQL literal for the concatenated queries. A blank value gives an
    ''' unquoted NULL. Otherwise single quotes are doubled and the trimmed text is quoted, so "12'A
    ''' " becomes '12''A'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String

        If strValor.Trim = "" Then

            Return "NULL"

        End If

        strValor = Replace(strValor, "'", "''")

        Return "'" + strValor.Trim + "'"

    End Function
    ''' <summary>
    ''' Runs the same slot query as Exhibe_Horario but into its own DataSet. Slot times are
    ''' therefore read from rows that Cargar_Horario never writes into.
    ''' </summary>
    Private Sub Exhibe_VtaHorario()
        Try
            cnnBDTve.ConnectionString = modstrcnnBDAvt
            cnnBDTve.Open()

            Select Case modRep
                Case 30
                    strTve = "SELECT * FROM vwVtaHro WHERE aLoc = " + PreparaStr(modNumLoc)
                Case Else

            End Select

            dapTve.SelectCommand = New SqlClient.SqlCommand(strTve, cnnBDTve)
            dasTve = New Data.DataSet
            dapTve.Fill(dasTve, "tabTve")
            datTve = dasTve.Tables("tabTve")
            If Not dasTve Is Nothing Then
                davTve = New DataView
                davTve = dasTve.Tables("tabTve").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapTve.Dispose()
            dasTve.Dispose()
            cnnBDTve.Close()
            cnnBDTve.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Resets every total label to zero in the same formats Exhibe_Totales uses.
    ''' </summary>
    Private Sub Inicializar_Campos()

        lblReg.Text = Format(0, "##0").ToString
        lblCan.Text = Format(0, "##0").ToString
        lblImp.Text = Format(0, "#,##0.00").ToString
        lblAju.Text = Format(0, "#,##0.00").ToString
        lblPor.Text = Format(0, "##0.0").ToString
        lblTot.Text = Format(0, "#,##0.00").ToString

    End Sub
    ''' <summary>
    ''' Chooses the company header for reports. Header set 0 is used when position 22 of modVecAvt
    ''' is "1", set 1 when only position 5 is "1", and set 0 otherwise. Any exception is swallowed,
    ''' so some fields may keep earlier values.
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
    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click

        Cursor.Current = Cursors.WaitCursor

        Try

            Asignar_Encabezado()

            modLoca = txtLoc.Text

            If modLoca <> "" Then

                modLoca = "Loc: " + modLoca

            End If

            lblReg.Text = davCla.Count.ToString

            ' Publishes the current totals for the report form. Net is sales minus adjustments.
            modDecTotCan = decTot
            modDecTotVta = decTotVta
            modDecTotAju = decTotAju
            modDecTotPor = decPor
            modDecTotNet = decTotVta - decTotAju

            Select Case modRep
                Case 30

                    ' The report gets the grid's view, so any name filter on it also limits the
                    ' printed rows.
                    modDataView = davCla

            End Select

            modFecha = modDatVenta.ToShortDateString

            Dim frm1 As New frmAvt_ImpReportes

            frm1.ShowDialog()

            frm1.Dispose()

            strTipo = "R"

            Select Case modRep
                Case 30
                    strActividad = "Reporte: Ventas por Horario del " + modDatVenta.ToShortDateString + "   " + modLoca
            End Select

            ' The print is logged only after the report dialog closes without an exception. Any
            ' exception in this block is shown and leaves no log entry.
            Call Registra_seguridad()

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub BarrasToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BarrasToolStripButton.Click

        Asignar_Encabezado()

        modLoca = txtLoc.Text

        If modLoca <> "" Then

            modLoca = "Loc: " + modLoca

        End If

        Try

            ' modRep is switched to 33 while the report form is open and set back to 30 after the
            ' Try. Exceptions are swallowed silently, so a failure shows nothing and logs nothing,
            ' but the report number is still restored.
            modRep = 33
            modDataView = davCla
            modFecha = modDatVenta.ToShortDateString

            Dim frm1 As New frmAvt_ImpReportes

            frm1.ShowDialog()

            frm1.Dispose()

            strTipo = "R"

            strActividad = "Reporte: Gráfica de Barras de Ventas por Horario del " + modDatVenta.ToShortDateString + "   " + modLoca

            Call Registra_seguridad()


        Catch ex As Exception

        End Try

        modRep = 30

    End Sub

    Private Sub PastelToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PastelToolStripButton.Click

        Asignar_Encabezado()

        modLoca = txtLoc.Text

        If modLoca <> "" Then

            modLoca = "Loc: " + modLoca

        End If

        Try

            ' Same pattern as the bar chart, with report 34. modRep is restored to 30 below even
            ' when the Try fails.
            modRep = 34
            modDataView = davCla
            modFecha = modDatVenta.ToShortDateString

            Dim frm1 As New frmAvt_ImpReportes

            frm1.ShowDialog()

            frm1.Dispose()

            strTipo = "R"

            strActividad = "Reporte: Gráfica de Pastel de Ventas por Horario del " + modDatVenta.ToShortDateString + "   " + modLoca

            Call Registra_seguridad()

        Catch ex As Exception

        End Try

        modRep = 30


    End Sub

End Class
