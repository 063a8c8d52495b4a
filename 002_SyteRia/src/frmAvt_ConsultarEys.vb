' Lists entry and exit records from the vwEys view, fills in each record's names and hours, and
' lets the user filter, total and print them. On load, Exhibe_grid fills a DataSet and binds the
' table's default view davPlu to grdPlu. Cargar_Grid then looks up employee and position names row
' by row and turns the HHMM time strings into display text and decimal hours. Typing in the name
' or location box sends the filter through Ejecuta_Proceso into davPlu.RowFilter, and
' Calcular_Grid re-sums the visible hours into decTotHrs. Imprimir_Reporte formats decTotHrs as
' hours:minutes, hands the filtered view and header data to the report form through module
' variables, and records the activity.
Imports System.Math
Imports System.Data.SqlClient
Imports System.Diagnostics.FileVersionInfo


Public Class frmAvt_ConsultarEys
    Inherits System.Windows.Forms.Form

    Dim claExhibeLogo As New claseExhibeLogo
    Dim cnnBDAvt As New SqlConnection
    Dim cnnBDEmp As New SqlConnection
    Dim cnnBDPue As New SqlConnection
    Dim cnnBDCli As New SqlConnection
    Dim cnnBDCta As New SqlConnection
    Dim cnnBDCta2 As New SqlConnection
    Dim cnnBDAvtCdx As New SqlConnection
    Dim cnnBDAvtAju As New SqlConnection
    Dim cnnBDAvtCta As New SqlConnection
    Dim cnnBDAvtMro As New SqlConnection
    Dim cnnBDAvtHor As New SqlConnection
    Dim cnnBDAvtHrs As New SqlConnection
    Dim dapPlu As New SqlDataAdapter
    Dim dasPlu As New DataSet
    Dim cmdPlu As New SqlCommand
    Dim strPlu As String
    Dim davPlu As New DataView
    Dim datPlu As New DataTable
    Dim dapEmp As New SqlDataAdapter
    Dim darEmp As SqlDataReader
    Dim dasEmp As New DataSet
    Dim cmdEmp As New SqlCommand
    Dim strEmp As String
    Dim davEmp As New DataView
    Dim datEmp As New DataTable
    Dim dapPue As New SqlDataAdapter
    Dim darPue As SqlDataReader
    Dim dasPue As New DataSet
    Dim cmdPue As New SqlCommand
    Dim strPue As String
    Dim davPue As New DataView
    Dim datPue As New DataTable
    Dim dapCli As New SqlDataAdapter
    Dim darCli As SqlDataReader
    Dim dasCli As New DataSet
    Dim cmdCli As New SqlCommand
    Dim strCli As String
    Dim davCli As New DataView
    Dim datCli As New DataTable
    Dim dapAvt As New SqlDataAdapter
    Dim dasAvt As New DataSet
    Dim darAvt As SqlClient.SqlDataReader
    Dim cmdAvt As New SqlClient.SqlCommand
    Dim davAvt As New DataView
    Dim strAvt As String
    Dim dapCdx As New SqlDataAdapter
    Dim dasCdx As New DataSet
    Dim cmdCdx As New SqlCommand
    Dim strCdx As String
    Dim davCdx As New DataView
    Dim datCdx As New DataTable
    Dim dapAju As New SqlDataAdapter
    Dim dasAju As New DataSet
    Dim cmdAju As New SqlCommand
    Dim strAju As String
    Dim davAju As New DataView
    Dim datAju As New DataTable
    Dim dapCta As New SqlDataAdapter
    Dim darCta As SqlDataReader
    Dim dasCta As New DataSet
    Dim cmdCta As New SqlCommand
    Dim strCta As String
    Dim davCta As New DataView
    Dim datCta As New DataTable
    Dim dapCta2 As New SqlDataAdapter
    Dim darCta2 As SqlDataReader
    Dim dasCta2 As New DataSet
    Dim cmdCta2 As New SqlCommand
    Dim strCta2 As String
    Dim davCta2 As New DataView
    Dim datCta2 As New DataTable
    Dim dapMro As New SqlDataAdapter
    Dim darMro As SqlDataReader
    Dim dasMro As New DataSet
    Dim cmdMro As New SqlCommand
    Dim strMro As String
    Dim davMro As New DataView
    Dim datMro As New DataTable
    Dim dapHor As New SqlDataAdapter
    Dim darHor As SqlDataReader
    Dim dasHor As New DataSet
    Dim cmdHor As New SqlCommand
    Dim strHor As String
    Dim davHor As New DataView
    Dim datHor As New DataTable
    Dim dapHrs As New SqlDataAdapter
    Dim darHrs As SqlDataReader
    Dim dasHrs As New DataSet
    Dim cmdHrs As New SqlCommand
    Dim strHrs As String
    Dim davHrs As New DataView
    Dim datHrs As New DataTable
    Dim claRegSeg As New claseRegistraSeguridad
    Dim strClavePrm As String = "0001"
    Dim strPluToCsv As String = "PLUtoCSV.csv"
    Dim strOrder1 As String = "ORDER1.QUE"
    Dim dr1, dr2, dr3, dr4 As DataRow
    Dim bolExisteRegistro As Boolean
    Dim bolExisteEmp As Boolean
    Dim bolExisteCta As Boolean
    Dim bolExisteCli As Boolean
    Dim bolExistePue As Boolean
    Dim intI, intJ, intR As Integer
    Dim intMax As Integer
    Dim intReg As Integer
    Dim intK As Integer
    Dim intLinea As Integer
    Dim intPer As Integer
    Dim strFiltro As String
    Dim strFilNombre As String
    Dim strClave As String
    Dim strClaveX As String
    Dim strLinea As String
    Dim strNombre As String
    Dim strPlu94 As String
    Dim strPtr As String
    Dim strCve As String
    Dim strFilLoc As String
    Dim strNomMro As String
    Dim strNomHor As String
    Dim strPrm As String
    Dim strNol As String
    Dim strNoc As String
    Dim strFol As String
    Dim strPer As String
    Dim strCvePlu As String
    Dim strCveFol As String
    Dim strCveFolAnt As String
    Dim decTotVta As Decimal
    Dim decTot As Decimal
    Dim decPorc As Decimal
    Dim decImpCat As Decimal
    Dim decImpCta As Decimal
    Dim decAjuCta As Decimal
    Dim decTotAju As Decimal
    Dim decAju As Decimal
    Dim decPorAju As Decimal
    Dim decTotCta As Decimal
    Dim decPor As Decimal
    Dim decSub As Decimal
    Dim decIva As Decimal
    Dim decCam As Decimal
    Dim decProp As Decimal
    Dim decHor As Decimal
    Dim decMin As Decimal
    Dim decHrs As Decimal
    ''' <summary>
    ''' Hours total shared by Calcular_Totales, Calcular_Grid and Imprimir_Reporte; whichever of the
    ''' first two ran last decides what the report prints.
    ''' </summary>
    Dim decTotHrs As Decimal
    Dim strFilZro As String
    Dim strNumMro As String
    Dim strMin As String
    Dim Dg As DataGridTableStyle
    ''' <summary>
    ''' Starts True so the TextChanged events raised while the load clears the filter boxes do not
    ''' refilter a grid that has no data yet; the load sets it False before filling the grid.
    ''' </summary>
    Dim bLoad As Boolean = True

    ''' <summary>
    ''' Order matters: the filters are cleared while bLoad blocks the handlers, then the data is
    ''' loaded and its names and hours are filled in, and only then are titles, printing and layout
    ''' handled.
    ''' </summary>
    Private Sub frmCnt_ConsultaLoc_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        modClaveDep = ""
        Inicializar_filtros()
        bLoad = False
        Exhibe_grid()
        Cargar_Grid()
        Tool_tips()
        modStrSort = ""

        ' Column-header sorting is enabled only for report 62; the sort reorders davPlu, the same
        ' object later passed to the report.
        Dg = grdPlu.TableStyles(0)
        Select Case modRep
            Case 62
                Me.Text = "Sistema Auditoría de Ventas - Consultar Entradas y Salidas   " + modNumLoc.Trim + " " + modNomLoc.Trim
                Dg.AllowSorting = True
        End Select

        lblVta.Text = modDatVenta.ToShortDateString

        ' mMet 1 prints the report straight away and then closes the form, while 0 leaves it open
        ' for the user.
        Select Case mMet
            Case 0
            Case 1
                Imprimir_Reporte()
                Me.Close()
        End Select


        ' mGrd is assigned just before ResizeGrid, which takes no argument, so the grid to scale
        ' is passed through that module variable.
        Dim myResizeForm As New claseResizeForm
        myResizeForm.ResizeForm(Me, mWidht, mHeight)
        mGrd = grdPlu
        myResizeForm.ResizeGrid()
        Me.CenterToScreen()

        Dim myLogo As New claseLogoSierra
        myLogo.clase_ExhibeLogo()
        ' Logo and icon failures are swallowed, so the form still opens with its default image and
        ' icon.
        Try
            Me.PicLogo.Image = myLogo.clase_picLogo1c
        Catch ex As Exception
        End Try
        Try
            Me.Icon = myLogo.clase_icon
        Catch ex As Exception
        End Try

        txtNombre.Focus()
    End Sub

    Private Sub Imprimir_Reporte()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Try

            Asignar_Encabezado()

            ' The location filter text becomes the report's location caption, prefixed with "Loc:
            ' " only when one was entered; for example 12 gives "Loc: 12".
            modLoca = txtLoc.Text
            If modLoca <> "" Then
                modLoca = "Loc: " + modLoca
            End If

            Try
                ' The total is split into whole hours and minutes, e.g. 7.75 gives "07:45". Hours
                ' are padded to at least two digits, and longer totals keep all their digits.
                decHor = Fix(Round(decTotHrs * 60) / 60)
                strHor = decHor.ToString.Trim.PadLeft(2, "0"c)
                decMin = Round(decTotHrs * 60) - decHor * 60
                ' Minutes fall between 0 and 59, so StrDup adds at most one leading zero; for
                ' example 5 becomes "05".
                strMin = StrDup(2 - Len(decMin.ToString.Trim), "0") + decMin.ToString.Trim
                modHrs = strHor + ":" + strMin
            Catch ex As Exception
                ' A failing conversion leaves the hours caption blank instead of stopping the
                ' print.
                modHrs = ""
            End Try

            ' The report receives the same view the grid shows, so the current name and location
            ' filter and any column sort carry into the printout.
            modDataView = davPlu
            modFecha = modDatVenta.ToShortDateString

            Dim frmImpReportes As New frmAvt_ImpReportes
            Select Case mMet
                Case 0
                Case 1
                    frmImpReportes.WindowState = FormWindowState.Minimized
            End Select
            ' ShowDialog blocks until the report form closes, so the activity is recorded only
            ' after printing finishes; in mode 1 the dialog runs minimized.
            frmImpReportes.ShowDialog()
            frmImpReportes.Dispose()

            ' Only report 62 sets strActividad here; for any other modRep it keeps its previous
            ' value when Registra_seguridad runs.
            strTipo = "R"
            Select Case modRep
                Case 62
                    strActividad = "Reporte: Entradas y salidas " + modDatVenta.ToShortDateString + "   " + modLoca
            End Select
            Registra_seguridad()

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' This runs even when an exception was shown above, so the wait cursor is always
        ' restored.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Each keystroke reapplies the filter and re-sums the hours, but only once loading has
    ''' finished.
    ''' </summary>
    Private Sub txtLoc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLoc.TextChanged
        If bLoad = False Then
            Procesa_grid()
        End If
    End Sub

    Private Sub txtNombre_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged
        If bLoad = False Then
            Procesa_grid()
        End If
    End Sub

    Private Sub chkZro_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bLoad = False Then
            Procesa_grid()
        End If
    End Sub

    ''' <summary>
    ''' Unlike the text boxes, this reloads everything from the database: a new DataSet, fresh name
    ''' lookups and time conversion, the filter reapplied and both totals recomputed.
    ''' Calcular_Totales runs last, so the labels end with its location-only sum over the whole
    ''' table.
    ''' </summary>
    Private Sub chkTar_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bLoad = False Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            ' strFilLoc is rebuilt before Cargar_Grid, whose Calcular_Totales reads it; otherwise
            ' it would still hold whatever Ejecuta_Proceso last built.
            strFilLoc = "(aLoc = " + PreparaStr(txtLoc.Text) + ")"
            Exhibe_grid()
            Cargar_Grid()
            Procesa_grid()
            Calcular_Totales()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Clicking or double-clicking highlights the whole current row; CurrentRowIndex is -1 when the
    ''' grid has no current row, and that case is skipped.
    ''' </summary>
    Private Sub grdPlu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdPlu.Click, grdPlu.DoubleClick
        If grdPlu.CurrentRowIndex <> -1 Then
            grdPlu.Select(grdPlu.CurrentRowIndex)
        End If

    End Sub

    Private Sub Procesa_grid()
        Ejecuta_Proceso()
        ' A new binding rebuilds the grid's rows; a refiltered view keeps the old row count under Mono.
        grdPlu.DataSource = Nothing
        grdPlu.DataSource = davPlu
        Calcular_Grid()
    End Sub

    ''' <summary>
    ''' Builds a DataView RowFilter from the two boxes, joining only the non-empty ones with AND.
    ''' With both boxes empty the filter is an empty string, which shows every row. The name test
    ''' uses LIKE with * on both sides, so it matches the text anywhere in aNol. The same string is
    ''' published as modStrFiltro for use outside this form.
    ''' </summary>
    Private Sub Ejecuta_Proceso()
        strFilNombre = "(aNol LIKE " & "'" & "*" & EscapaLike(txtNombre.Text) & "*" & "'" & ")"
        ' PreparaStr trims and quotes the location and doubles any apostrophe; for example " 12 "
        ' gives (aLoc = '12').
        strFilLoc = "(aLoc = " + PreparaStr(txtLoc.Text) + ")"
        strFilZro = "(aPro <> " + PreparaStr(0) + ")"

        strFiltro = ""
        If txtNombre.Text <> "" Then
            If strFiltro = "" Then
                strFiltro = strFilNombre
            Else
                strFiltro = strFiltro & " AND " & strFilNombre
            End If
        End If
        If txtLoc.Text <> "" Then
            If strFiltro = "" Then
                strFiltro = strFilLoc
            Else
                strFiltro = strFiltro & " AND " & strFilLoc
            End If
        End If

        davPlu.RowFilter = strFiltro
        modStrFiltro = strFiltro
    End Sub

    Private Sub Inactivar_campos()
        grdPlu.Enabled = False
    End Sub

    ''' <summary>
    ''' Reads the key, description and URL of the row under the grid cursor through the view, so the
    ''' index follows the displayed, filtered and sorted order rather than the table's.
    ''' </summary>
    Private Sub Asigna_campos()
        modClavePlu = davPlu.Item(grdPlu.CurrentRowIndex())("aCve").ToString.Trim
        modNombrePlu = davPlu.Item(grdPlu.CurrentRowIndex())("aDes").ToString.Trim
        modUrl = davPlu.Item(grdPlu.CurrentRowIndex())("aUrl").ToString.Trim
    End Sub

    Private Sub Tool_tips()
        ToolTip1.SetToolTip(grdPlu, "Doble click en registro para insertar" + Chr(13) + "Click en columna para ordenar")
    End Sub

    ''' <summary>
    ''' Queries vwEys, ordered by key and entry time, into table tabPlu. The table is kept in datPlu
    ''' for Compute, and its DefaultView is bound as davPlu, so the RowFilter and the grid share one
    ''' row set. The adapter fills an in-memory table, so the rows stay available after the
    ''' connection is closed in Finally. A failing query is shown in a message box and leaves davPlu
    ''' as it was.
    ''' </summary>
    Private Sub Exhibe_grid()
        Try
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()
            Select Case modRep
                Case 62
                    strPlu = "SELECT * FROM vwEys ORDER BY aCve, aHen"
            End Select

            dapPlu.SelectCommand = New SqlClient.SqlCommand(strPlu, cnnBDAvt)
            dasPlu = New DataSet
            dapPlu.Fill(dasPlu, "tabPlu")
            datPlu = dasPlu.Tables("tabPlu")
            If Not dasPlu Is Nothing Then
                davPlu = New DataView
                davPlu = dasPlu.Tables("tabPlu").DefaultView
                grdPlu.DataSource = davPlu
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
    ''' Enriches every loaded row in place. The employee key aCve gives aNol and aNoc through
    ''' Leer_Emp, the position key aPue gives aNpu through Leer_Puesto, and the four-character time
    ''' fields become HH:MM text plus decimal hours in aHrs. With no rows it opens nothing and
    ''' leaves the totals labels unchanged.
    ''' </summary>
    Private Sub Cargar_Grid()
        If davPlu.Count > 0 Then

            ' All six connections are opened once, before the loop, so each per-row lookup runs on
            ' an already open connection of its own and never shares one with another lookup's
            ' reader.
            cnnBDAvtMro.ConnectionString = modstrcnnBDAvt
            cnnBDAvtMro.Open()
            cnnBDCta.ConnectionString = modstrcnnBDAvt
            cnnBDCta.Open()
            cnnBDCta2.ConnectionString = modstrcnnBDAvt
            cnnBDCta2.Open()
            cnnBDEmp.ConnectionString = modstrcnnBDAvt
            cnnBDEmp.Open()
            cnnBDCli.ConnectionString = modstrcnnBDAvt
            cnnBDCli.Open()
            cnnBDPue.ConnectionString = modstrcnnBDAvt
            cnnBDPue.Open()

            ' The loop counts through davPlu but indexes the table rows; right after Exhibe_grid
            ' the view has no filter or sort, so both hold the same rows in the same order.
            For intI = 0 To davPlu.Count - 1
                Try
                    dr1 = dasPlu.Tables("tabPlu").Rows(intI)
                    ' Each field has its own Try that falls back to a blank or zero; the outer
                    ' handlers only report other failures and then move on to the next row.
                    Try
                        Try
                            strCve = dr1.Item("aCve")
                        Catch ex As Exception
                            strCve = ""
                        End Try
                        Leer_Emp()
                        Try
                            dr1.Item("aNol") = strNol
                        Catch ex As Exception
                            dr1.Item("aNol") = ""
                        End Try
                        Try
                            dr1.Item("aNoc") = strNoc
                        Catch ex As Exception
                            dr1.Item("aNoc") = ""
                        End Try
                        ' aNoc must be written before Leer_Puesto runs, because that call clears
                        ' strNoc and refills it with the position name used for aNpu.
                        Try
                            strCve = dr1.Item("aPue")
                        Catch ex As Exception
                            strCve = ""
                        End Try
                        Leer_Puesto()
                        Try
                            dr1.Item("aNpu") = strNoc
                        Catch ex As Exception
                            dr1.Item("aNpu") = ""
                        End Try
                        ' aHtr arrives as four digits HHMM. For example "0830" gives 8 hours and
                        ' 30 minutes, so aHrs = 8 + 30/60 = 8.5. A missing or non-numeric part
                        ' becomes 0.
                        Try
                            decHor = Mid(dr1.Item("aHtr"), 1, 2)
                        Catch ex As Exception
                            decHor = 0
                        End Try
                        Try
                            decMin = Mid(dr1.Item("aHtr"), 3, 2)
                        Catch ex As Exception
                            decMin = 0
                        End Try
                        decHrs = decHor + (decMin / 60)
                        Try
                            dr1.Item("aHrs") = decHrs
                        Catch ex As Exception
                            dr1.Item("aHrs") = 0
                        End Try
                        ' Entry and exit times get the same HHMM to HH:MM change; for example
                        ' "1745" becomes "17:45".
                        Try
                            dr1.Item("aHen") = Mid(dr1.Item("aHen"), 1, 2) + ":" + Mid(dr1.Item("aHen"), 3, 2)
                        Catch ex As Exception
                            dr1.Item("aHen") = ""
                        End Try
                        Try
                            dr1.Item("aHsa") = Mid(dr1.Item("aHsa"), 1, 2) + ":" + Mid(dr1.Item("aHsa"), 3, 2)
                        Catch ex As Exception
                            dr1.Item("aHsa") = ""
                        End Try
                        ' aHtr is reformatted only after aHrs has been computed, because reading
                        ' the minutes from "08:30" at position 3 would give ":3".
                        Try
                            dr1.Item("aHtr") = Mid(dr1.Item("aHtr"), 1, 2) + ":" + Mid(dr1.Item("aHtr"), 3, 2)
                        Catch ex As Exception
                            dr1.Item("aHtr") = ""
                        End Try
                    Catch ex As Exception
                        MessageBox.Show(ex.Message.ToString)
                    End Try
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try
            Next intI
            ' Totals are taken only after every row has its aHrs value.
            Calcular_Totales()

            cnnBDAvtMro.Close()
            cnnBDAvtMro.Dispose()
            cnnBDCta.Close()
            cnnBDCta.Dispose()
            cnnBDCta2.Close()
            cnnBDCta2.Dispose()
            cnnBDEmp.Close()
            cnnBDEmp.Dispose()
            cnnBDCli.Close()
            cnnBDCli.Dispose()
            cnnBDPue.Close()
            cnnBDPue.Dispose()

        End If
    End Sub

    ''' <summary>
    ''' Looks up the AvtCta row whose AvtCta_Reg equals strCve on cnnBDCta, which the caller must
    ''' already have opened, and reads fields by column position. Column 17 goes into strFol and 5
    ''' into intPer; 10, 11 and 13 go into decSub, decIva and decCam; 7 goes, trimmed, into
    ''' strNumMro. strFol and intPer are reset to blank and 1 first, but the decimals and strNumMro
    ''' keep their earlier values when no row matches. bolExisteCta ends True whenever the reader
    ''' reports rows.
    ''' </summary>
    Private Sub Leer_Cta()
        Try
            strFol = ""
            intPer = 1
            bolExisteCta = False
            strCta = "SELECT * FROM AvtCta WHERE AvtCta_Reg = " + PreparaStr(strCve)
            cmdCta = New SqlClient.SqlCommand(strCta, cnnBDCta)
            dapCta.SelectCommand = New SqlClient.SqlCommand(strCta, cnnBDCta)
            darCta = cmdCta.ExecuteReader()
            If darCta.HasRows Then
                If darCta.Read Then
                    Try
                        strFol = darCta.GetString(17)
                    Catch ex As Exception
                        strFol = ""
                    End Try

                    Try
                        intPer = darCta.GetInt32(5)
                    Catch ex As Exception
                        intPer = 1
                    End Try

                    Try
                        decSub = darCta.GetDecimal(10)
                    Catch ex As Exception
                        decSub = 0
                    End Try

                    Try
                        decIva = darCta.GetDecimal(11)
                    Catch ex As Exception
                        decIva = 0
                    End Try

                    Try
                        decCam = darCta.GetDecimal(13)
                    Catch ex As Exception
                        decCam = 0
                    End Try

                    Try
                        strNumMro = darCta.GetString(7).Trim
                    Catch ex As Exception
                        strNumMro = ""
                    End Try

                    bolExisteCta = True
                End If
                bolExisteCta = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdCta.Dispose()
            dapCta.Dispose()
            If darCta IsNot Nothing Then darCta.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same pattern against AvtPlu by AvtPlu_Reg on cnnBDCta2, reading column 18 into
    ''' strPtr. It also clears strFol, resets intPer to 1 and sets bolExisteCta, the flag Leer_Cta
    ''' uses.
    ''' </summary>
    Private Sub Leer_Cta2()
        Try
            strFol = ""
            intPer = 1
            bolExisteCta = False
            strCta2 = "SELECT * FROM AvtPlu WHERE AvtPlu_Reg = " + PreparaStr(strCve)
            cmdCta2 = New SqlClient.SqlCommand(strCta2, cnnBDCta2)
            dapCta2.SelectCommand = New SqlClient.SqlCommand(strCta2, cnnBDCta2)
            darCta2 = cmdCta2.ExecuteReader()
            If darCta2.HasRows Then
                If darCta2.Read Then
                    Try
                        strPtr = darCta2.GetString(18)
                    Catch ex As Exception
                        strPtr = ""
                    End Try
                    bolExisteCta = True
                End If
                bolExisteCta = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdCta2.Dispose()
            dapCta2.Dispose()
            If darCta2 IsNot Nothing Then darCta2.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Reads the AvtEmp row keyed by strCve on the already open cnnBDEmp: column 1 into strNol, 2
    ''' into strNoc and 3 into strPue. strNol and strNoc are cleared first, so an employee with no
    ''' row leaves blanks in the grid rather than the previous row's names.
    ''' </summary>
    Private Sub Leer_Emp()
        Try
            strNol = ""
            strNoc = ""
            bolExisteEmp = False
            strEmp = "SELECT * FROM AvtEmp WHERE AvtEmp_Cve = " + PreparaStr(strCve)
            cmdEmp = New SqlClient.SqlCommand(strEmp, cnnBDEmp)
            dapEmp.SelectCommand = New SqlClient.SqlCommand(strEmp, cnnBDEmp)
            darEmp = cmdEmp.ExecuteReader()
            If darEmp.HasRows Then
                If darEmp.Read Then
                    Try
                        strNol = darEmp.GetString(1)
                    Catch ex As Exception
                        strNol = ""
                    End Try
                    Try
                        strNoc = darEmp.GetString(2)
                    Catch ex As Exception
                        strNoc = ""
                    End Try
                    Try
                        strPue = darEmp.GetString(3)
                    Catch ex As Exception
                        strPue = ""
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
            ' The reader is closed in Finally so that cnnBDEmp is free for the next row's query.
            If darEmp IsNot Nothing Then darEmp.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Reads the name in column 1 of the AvtCla row keyed by strCve into strNoc, on the already
    ''' open cnnBDPue. strPue is reused to hold the query text, which replaces the position code
    ''' Leer_Emp stored there.
    ''' </summary>
    Private Sub Leer_Puesto()
        Try
            strNoc = ""
            bolExistePue = False
            strPue = "SELECT * FROM AvtCla WHERE AvtCla_Cve = " + PreparaStr(strCve)
            cmdPue = New SqlClient.SqlCommand(strPue, cnnBDPue)
            dapPue.SelectCommand = New SqlClient.SqlCommand(strPue, cnnBDPue)
            darPue = cmdPue.ExecuteReader()
            If darPue.HasRows Then
                If darPue.Read Then
                    Try
                        strNoc = darPue.GetString(1)
                    Catch ex As Exception
                        strNoc = ""
                    End Try
                    bolExistePue = True
                End If
                bolExistePue = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdPue.Dispose()
            dapPue.Dispose()
            If darPue IsNot Nothing Then darPue.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same lookup against AvtCli by AvtCli_Cve on cnnBDCli, writing the column 1 name
    ''' into strNoc.
    ''' </summary>
    Private Sub Leer_Cli()
        Try
            strNoc = ""
            bolExisteCli = False
            strCli = "SELECT * FROM AvtCli WHERE AvtCli_Cve = " + PreparaStr(strCve)
            cmdCli = New SqlClient.SqlCommand(strCli, cnnBDCli)
            dapCli.SelectCommand = New SqlClient.SqlCommand(strCli, cnnBDCli)
            darCli = cmdCli.ExecuteReader()
            If darCli.HasRows Then
                If darCli.Read Then
                    Try
                        strNoc = darCli.GetString(1)
                    Catch ex As Exception
                        strNoc = ""
                    End Try
                    bolExisteCli = True
                End If
                bolExisteCli = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdCli.Dispose()
            dapCli.Dispose()
            If darCli IsNot Nothing Then darCli.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Sums aHrs over datPlu itself, not the view, with only the last-built location condition as
    ''' the filter. The name filter therefore does not enter this sum, while lblReg counts the
    ''' filtered view. When no row matches, Compute returns DBNull, the conversion to Decimal throws
    ''' and the total becomes 0.
    ''' </summary>
    Private Sub Calcular_Totales()
        If txtLoc.Text = "" Then
            strFiltro = ""
        Else
            strFiltro = strFilLoc
        End If

        Try
            decTotHrs = datPlu.Compute("SUM(aHrs)", strFiltro)
        Catch ex As Exception
            decTotHrs = 0
        End Try

        lblReg.Text = davPlu.Count.ToString
        lblCan.Text = Format(decTotHrs, "#,##0.00").ToString

    End Sub

    ''' <summary>
    ''' Adds aHrs over the rows of davPlu in view order, so both filters apply. decProp carries the
    ''' running sum; a failing row sets decTotHrs to 0 but leaves decProp, so the next good row
    ''' resumes from it. For example 1.5, a failing row, then 2 ends at 3.5, while a failing last
    ''' row leaves 0 shown.
    ''' </summary>
    Private Sub Calcular_Grid()
        If txtLoc.Text = "" Then
            strFiltro = ""
        Else
            strFiltro = strFilLoc
        End If

        decProp = 0
        decTotHrs = 0
        For intK = 0 To davPlu.Count - 1
            ' Stepping CurrentRowIndex through every row and unselecting each one clears any
            ' highlight and leaves the grid's cursor on the last row.
            grdPlu.CurrentRowIndex = intK
            grdPlu.UnSelect(intK)
            Try
                decTotHrs = decProp + davPlu.Item(grdPlu.CurrentRowIndex())("aHrs")
                decProp = decTotHrs
            Catch ex As Exception
                decTotHrs = 0
            End Try
        Next intK

        lblReg.Text = davPlu.Count.ToString
        lblCan.Text = Format(decTotHrs, "#,##0.00").ToString

    End Sub

    Private Sub Inicializar_filtros()
        txtNombre.Text = ""
        txtLoc.Text = ""
    End Sub

    ''' <summary>
    ''' Turns a value into a quoted literal for SQL or RowFilter text. Blank or all-space input
    ''' becomes the bare word NULL, so an empty key produces "= NULL", which under SQL Server's
    ''' default ANSI_NULLS setting matches no row. Otherwise apostrophes are doubled and the trimmed
    ''' value is wrapped in quotes; for example "O'Neil " gives 'O''Neil'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            Return "NULL"
        End If
        strValor = Replace(strValor, "'", "''")
        Return "'" & strValor.Trim & "'"
    End Function

    ''' <summary>
    ''' Picks which company header the report prints from flag characters in modVecAvt. A "1" at
    ''' position 22 selects set 0; otherwise a "1" at position 5 selects set 1, and anything else
    ''' falls back to set 0. Mid returns an empty string past the end of a short modVecAvt, which
    ''' counts as an unset flag. Any exception is ignored and leaves the previous header values.
    ''' </summary>
    Private Sub Asignar_Encabezado()
        Try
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
    ''' Prints with the current filters and sort; mMet decides whether the report form appears
    ''' minimized.
    ''' </summary>
    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click
        Imprimir_Reporte()
    End Sub

End Class
