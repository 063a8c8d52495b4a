' Shows cancellation rows, or correction rows when chkVcr is checked, from a database view in
' grdPlu through the shared DataView davPlu, and can print them. Each load method replaces dasPlu,
' datPlu and davPlu. After a load, Cargar_Grid writes waiter and manager names into each row
' through Leer_Emp, using a connection it keeps open for the whole loop. Filtering happens in
' memory: Ejecuta_Proceso builds a RowFilter from txtNombre, txtLoc and chkSpl, and
' Calcular_Totales sums the table with its own filter string. Printing passes davPlu and the
' module-level header values to frmAvt_ImpReportes and then logs the activity.
#Region "IMPORTS"
Imports System.Data.SqlClient
#End Region

Public Class frmAvt_ConsultarCanc
#Region "DMBC"
    Private claExhibeLogo As New claseExhibeLogo
    ''' <summary>
    ''' The load methods and Leer_Parametros share cnnBDAvt. Each one assigns ConnectionString
    ''' before Open, so the object can be opened again after the previous method closed and disposed
    ''' it.
    ''' </summary>
    Dim cnnBDAvt As New SqlConnection
    Dim cnnBDEmp As New SqlConnection
    Dim cnnBDAvtCdx As New SqlConnection
    Dim cnnBDAvtAju As New SqlConnection
    Dim cnnBDAvtCta As New SqlConnection
    Dim cnnBDAvtMro As New SqlConnection
    Dim cnnBDAvtHor As New SqlConnection
    Dim cnnBDAvtHrs As New SqlConnection
    '
    Dim dapPlu As New SqlDataAdapter
    ''' <summary>
    ''' The load methods replace dasPlu, datPlu and davPlu together. davPlu is the table's
    ''' DefaultView, so a fresh load drops any RowFilter until Procesa_grid applies it again.
    ''' </summary>
    Dim dasPlu As New DataSet
    Dim cmdPlu As New SqlCommand
    Dim strPlu As String
    Dim davPlu As New DataView
    Dim datPlu As New DataTable
    '
    Dim dapEmp As New SqlDataAdapter
    Dim darEmp As SqlDataReader
    Dim dasEmp As New DataSet
    Dim cmdEmp As New SqlCommand
    Dim strEmp As String
    Dim davEmp As New DataView
    Dim datEmp As New DataTable
    '
    Dim dapAvt As New SqlDataAdapter
    Dim dasAvt As New DataSet
    Dim darAvt As SqlDataReader
    Dim cmdAvt As New SqlCommand
    Dim davAvt As New DataView
    Dim strAvt As String
    '
    Dim dapCdx As New SqlDataAdapter
    Dim dasCdx As New DataSet
    Dim cmdCdx As New SqlCommand
    Dim strCdx As String
    Dim davCdx As New DataView
    Dim datCdx As New DataTable
    '
    Dim dapAju As New SqlDataAdapter
    Dim dasAju As New DataSet
    Dim cmdAju As New SqlCommand
    Dim strAju As String
    Dim davAju As New DataView
    Dim datAju As New DataTable
    '
    Dim dapCta As New SqlDataAdapter
    Dim dasCta As New DataSet
    Dim cmdCta As New SqlCommand
    Dim strCta As String
    Dim davCta As New DataView
    Dim datCta As New DataTable
    '
    Dim dapMro As New SqlDataAdapter
    Dim darMro As SqlDataReader
    Dim dasMro As New DataSet
    Dim cmdMro As New SqlCommand
    Dim strMro As String
    Dim davMro As New DataView
    Dim datMro As New DataTable
    '
    Dim dapHor As New SqlDataAdapter
    Dim darHor As SqlDataReader
    Dim dasHor As New DataSet
    Dim cmdHor As New SqlCommand
    Dim strHor As String
    Dim davHor As New DataView
    Dim datHor As New DataTable
    '
    Dim dapHrs As New SqlDataAdapter
    Dim darHrs As SqlDataReader
    Dim dasHrs As New DataSet
    Dim cmdHrs As New SqlCommand
    Dim strHrs As String
    Dim davHrs As New DataView
    Dim datHrs As New DataTable
    '
    Dim claRegSeg As New claseRegistraSeguridad
    ''' <summary>
    ''' Key of the single AvtPrm row that Leer_Parametros reads.
    ''' </summary>
    Dim strClavePrm As String = "0001"
    ''' <summary>
    ''' File name that LeerNombre_Plu opens under mstrPathAvt.
    ''' </summary>
    Dim strPluToCsv As String = "PLUtoCSV.csv"
    Dim strOrder1 As String = "ORDER1.QUE"
    Dim dr1, dr2, dr3, dr4 As DataRow
    Dim bolExisteRegistro As Boolean
    Dim bolExisteEmp As Boolean
    Dim intI, intJ, intR, intMax, intReg, intK, intLinea As Integer
    Dim strFiltro, strFilNombre, strClave, strClaveX, strLinea, strNombre, strPlu94, strPtr As String
    Dim strCve, strNomMro, strNomHor, strPrm, strNoc, strNol As String
    Dim strFilLoc, strFilSpl As String
    Dim decTotVta, decTot, decPorc, decImpCat, decImpCta, decAjuCta, decTotAju, decAju, decPorAju, decTotCta, decPor As Decimal
    ''' <summary>
    ''' First table style of grdPlu, taken at load. The chkVcr handler toggles its AllowSorting.
    ''' </summary>
    Dim Dg As DataGridTableStyle
#End Region

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Stays True while Inicializar_filtros clears txtLoc, so the TextChanged event raised by that
    ''' clearing does not reload the grid before Load does.
    ''' </summary>
    Dim bLoad As Boolean = True
    ''' <summary>
    ''' Order matters here: clear the filters first, then read the rows, then fill in names and
    ''' totals. TableStyles.Item(0) requires grdPlu to have at least one table style.
    ''' </summary>
    Private Sub frmCnt_ConsultaLoc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        modClaveDep = ""
        Inicializar_filtros()
        bLoad = False
        Exhibe_grid()
        Cargar_Grid()
        Tool_tips()
        modStrSort = ""
        Dg = grdPlu.TableStyles.Item(0)
        ' modRep 12 and 13 pick the per-waiter or per-manager title. Any other value leaves the
        ' designer title and the sorting setting unchanged.
        Select Case modRep
            Case 12
                Me.Text = "Sistema Auditoría de Ventas - Consultar Cancelaciones por Mesero    " & modNumLoc.Trim & " " & modNomLoc.Trim
                Dg.AllowSorting = False
            Case 13
                Me.Text = "Sistema Auditoría de Ventas - Consultar Cancelaciones por Gerente    " & modNumLoc.Trim & " " & modNomLoc.Trim
                Dg.AllowSorting = False
        End Select
        lblVta.Text = modDatVenta.ToShortDateString
        ' With mMet = 1 the form prints without user input, because Imprimir_Reporte minimizes the
        ' report window, and then closes itself.
        Select Case mMet
            Case 0
            Case 1
                Imprimir_Reporte()
                Me.Close()
        End Select
        ' grdPlu is placed in mGrd just before ResizeGrid, which takes no grid argument.
        Dim claResizeForm As New claseResizeForm
        claResizeForm.ResizeForm(Me, mWidht, mHeight)
        mGrd = grdPlu
        claResizeForm.ResizeGrid()
        Me.CenterToScreen()
        Dim claLogoSierra As New claseLogoSierra
        claLogoSierra.clase_ExhibeLogo()
        ' Logo and icon failures are swallowed, so the form still opens without them.
        Try
            PicLogo.Image = claLogoSierra.clase_picLogo1c
        Catch ex As Exception
        End Try
        Try
            Me.Icon = claLogoSierra.clase_icon
        Catch ex As Exception
        End Try
        txtNombre.Focus()
    End Sub
    ''' <summary>
    ''' Sets mRep to 0 for cancellations or 1 for corrections. chkCons overrides this to 2 and swaps
    ''' davPlu for the grouped query for the length of the report. The report shows modally and the
    ''' activity is logged afterwards. Finally the detail rows are reloaded if the grouped view was
    ''' used.
    ''' </summary>
    Private Sub Imprimir_Reporte()
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Try
            Asignar_Encabezado()
            modLoca = txtLoc.Text
            ' The "Loc: " prefix is added only when a location is typed, so the header and the log
            ' text get nothing for an empty box.
            If modLoca <> "" Then
                modLoca = "Loc: " & modLoca
            End If
            modFecha = modDatVenta.ToShortDateString
            ' Select Case True runs the first Case whose expression is True, so exactly one mRep
            ' value is chosen from the check box.
            Select Case True
                Case chkVcr.Checked = False
                    mRep = 0
                Case chkVcr.Checked = True
                    mRep = 1
            End Select
            If chkCons.Checked = True Then
                mRep = 2
                Exhibe_gridC()
            End If
            ' The report reads whatever davPlu holds at this point. The grouped view from
            ' Exhibe_gridC is a fresh DefaultView with no RowFilter, sorted by aGte, aPlu and
            ' aNomC.
            modDataView = davPlu
            Dim frmAvt_ImpReportes As New frmAvt_ImpReportes
            Select Case mMet
                Case 0
                Case 1
                    frmAvt_ImpReportes.WindowState = FormWindowState.Minimized
            End Select
            frmAvt_ImpReportes.ShowDialog()
            frmAvt_ImpReportes.Dispose()
            ' strTipo and strActividad are set just before Registra_seguridad is called. The
            ' wording depends on both chkVcr and modRep.
            strTipo = "R"
            Select Case True
                Case chkVcr.Checked = False
                    Select Case modRep
                        Case 12
                            strActividad = "Reporte: Auditoría de cancelaciones por mesero del " & modDatVenta.ToShortDateString & "   " & modLoca
                        Case 13
                            strActividad = "Reporte: Auditoría de cancelaciones por gerente del " & modDatVenta.ToShortDateString & "   " & modLoca
                    End Select
                Case chkVcr.Checked = True
                    Select Case modRep
                        Case 12
                            strActividad = "Reporte: Auditoría de correcciones por mesero del " & modDatVenta.ToShortDateString & "   " & modLoca
                        Case 13
                            strActividad = "Reporte: Auditoría de correcciones por gerente del " & modDatVenta.ToShortDateString & "   " & modLoca
                    End Select
            End Select
            ' The log entry is written only after the report dialog closes. It is skipped if any
            ' earlier step throws, and the error is shown instead.
            Registra_seguridad()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' Restores the detail grid after a grouped report. Exhibe_grid is used whatever the state
        ' of chkVcr.
        If chkCons.Checked = True Then
            Exhibe_grid()
            Cargar_Grid()
        End If
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Every keystroke reloads from Exhibe_grid, refills the names and filters again. For example,
    ''' typing "5" gives strFilLoc "(aLoc = '5')".
    ''' </summary>
    Private Sub txtLoc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLoc.TextChanged
        If Not bLoad Then
            Cursor.Current = Cursors.WaitCursor
            strFilLoc = "(aLoc = " & PreparaStr(txtLoc.Text) & ")"
            Exhibe_grid()
            Cargar_Grid()
            Procesa_grid()
            Cursor.Current = Cursors.Default
        End If
    End Sub
    ''' <summary>
    ''' Name changes only filter the rows already in memory; the database is not read again.
    ''' </summary>
    Private Sub txtNombre_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged
        Procesa_grid()
    End Sub
    Private Sub chkSpl_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSpl.CheckedChanged
        Procesa_grid()
    End Sub
    ''' <summary>
    ''' Highlights the whole current row. CurrentRowIndex is -1 when the grid has no rows, so
    ''' nothing is selected then.
    ''' </summary>
    Private Sub grdPlu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdPlu.Click, grdPlu.DoubleClick
        If grdPlu.CurrentRowIndex <> -1 Then
            grdPlu.Select(grdPlu.CurrentRowIndex)
        End If
    End Sub

    ''' <summary>
    ''' Applies the filter, rebinds the grid and recomputes the labels.
    ''' </summary>
    Private Sub Procesa_grid()
        Ejecuta_Proceso()
        grdPlu.DataSource = davPlu
        Calcular_Totales()
        ' An empty view has no row to select.
        If davPlu.Count > 0 Then
            grdPlu.Select(0)
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the filter from the current control values each time, joining the active parts with
    ''' AND in the order name, location, chkSpl. For example, txtLoc "5" with chkSpl checked gives
    ''' "(aLoc = '5') AND (aSpl = 's')". A blank box adds no part, and an empty result shows every
    ''' row.
    ''' </summary>
    Private Sub Ejecuta_Proceso()
        strFilNombre = "(aNoc LIKE " & "'*" & EscapaLike(txtNombre.Text) & "*')"
        strFilLoc = "(aLoc = " & PreparaStr(txtLoc.Text) & ")"
        strFilSpl = "(aSpl = " & PreparaStr("s") & ")"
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
        If chkSpl.Checked = True Then
            If strFiltro = "" Then
                strFiltro = strFilSpl
            Else
                strFiltro = strFiltro & " AND " & strFilSpl
            End If
        End If
        ' The filter is also copied to the module-level modStrFiltro.
        davPlu.RowFilter = strFiltro
        modStrFiltro = strFiltro
    End Sub
    Private Sub Inactivar_campos()
        grdPlu.Enabled = False
    End Sub
    ''' <summary>
    ''' Copies the current row's aCve, aDes and aUrl. It needs a valid CurrentRowIndex, which is not
    ''' the case when the grid is empty.
    ''' </summary>
    Private Sub Asigna_campos()
        modClavePlu = davPlu.Item(grdPlu.CurrentRowIndex)("aCve").ToString.Trim
        modNombrePlu = davPlu.Item(grdPlu.CurrentRowIndex)("aDes").ToString.Trim
        modUrl = davPlu.Item(grdPlu.CurrentRowIndex)("aUrl").ToString.Trim
    End Sub
    Private Sub Tool_tips()
        ToolTip1.SetToolTip(grdPlu, "Doble click en registro para insertar" & Chr(13) & "Click en columna para ordenar")
    End Sub
    ''' <summary>
    ''' modRep 12 sorts by aMea first; 13 and 80 sort by aGer first. For any other value strPlu
    ''' keeps its previous text. The table stays reachable through datPlu and davPlu after
    ''' dasPlu.Dispose, and Cargar_Grid still reads it through dasPlu.Tables.
    ''' </summary>
    Private Sub Exhibe_grid()
        Try
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()
            Select Case modRep
                Case 12
                    strPlu = "SELECT * FROM vwVod ORDER BY aMea, aGer, aHor"
                Case 13, 80
                    strPlu = "SELECT * FROM vwVod ORDER BY aGer, aMea, aHor"
            End Select
            dapPlu.SelectCommand = New SqlCommand(strPlu, cnnBDAvt)
            dasPlu = New DataSet
            dapPlu.Fill(dasPlu, "tabPlu")
            datPlu = dasPlu.Tables("tabPlu")
            If Not dasPlu Is Nothing Then
                davPlu = New DataView
                davPlu = dasPlu.Tables("tabPlu").DefaultView
                grdPlu.DataSource = davPlu
                If davPlu.Count > 0 Then
                    grdPlu.Select(0)
                End If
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
    ''' Groups the rows by aGer, PLU and aNoc and sums quantity and amount. Because both joins are
    ''' INNER, rows with no matching AvtEmp or AvtCat row are dropped. Unlike Exhibe_grid it does
    ''' not rebind grdPlu; only the report uses it.
    ''' </summary>
    Private Sub Exhibe_gridC()
        Try
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()
            strPlu = "SELECT AvtVod.AvtVod_Ger AS aGte, AvtEmp.AvtEmp_Nol AS aNomG, " & _
                     "AvtVod.AvtVod_Plu AS aPlu, AvtCat.AvtCat_Nol AS aNomL, AvtVod.AvtVod_Noc AS aNomC, " & _
                     "SUM(AvtVod.AvtVod_Can) AS aCan, SUM(AvtVod.AvtVod_Imp) AS aImp " & _
                     "FROM   AvtVod INNER JOIN AvtEmp ON AvtVod.AvtVod_Ger = AvtEmp.AvtEmp_Cve " & _
                      "INNER JOIN AvtCat ON AvtVod.AvtVod_Plu = AvtCat.AvtCat_Plu " & _
                     "GROUP BY AvtVod.AvtVod_Ger, AvtEmp.AvtEmp_Nol, AvtVod.AvtVod_Plu, " & _
                     "AvtVod.AvtVod_Noc, AvtCat.AvtCat_Nol "
            dapPlu.SelectCommand = New SqlCommand(strPlu, cnnBDAvt)
            dasPlu = New DataSet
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
        ' The sort is set after Finally, so it applies to whichever davPlu is current at that
        ' point.
        davPlu.Sort = "aGte, aPlu, aNomC"
    End Sub
    ''' <summary>
    ''' Fills aNomMro and aNomGte with the waiter and manager names, running one Leer_Emp query per
    ''' key. With an empty view no names are read; the totals are recalculated either way.
    ''' </summary>
    Private Sub Cargar_Grid()
        ' Totals come first and do not depend on the names filled in below.
        Calcular_Totales()
        If davPlu.Count > 0 Then
            cnnBDAvtMro.ConnectionString = modstrcnnBDAvt
            cnnBDAvtMro.Open()
            cnnBDAvtHor.ConnectionString = modstrcnnBDAvt
            cnnBDAvtHor.Open()
            cnnBDEmp.ConnectionString = modstrcnnBDAvt
            cnnBDEmp.Open()
            ' Table rows are indexed by view position. This lines up only because every caller
            ' runs Cargar_Grid straight after a load, while davPlu is unfiltered and its count
            ' equals the table's row count.
            For intI = 0 To davPlu.Count - 1
                Try
                    dr1 = dasPlu.Tables("tabPlu").Rows(intI)
                    Try
                        strClave = dr1("aPlu").Trim
                    Catch ex As Exception
                        strClave = ""
                    End Try
                    Try
                        ' A DBNull aMea fails the String conversion, leaving strCve "". Leer_Emp
                        ' then passes DBNull, finds no row and stores "".
                        strCve = dr1("aMea")
                    Catch ex As Exception
                        strCve = ""
                    End Try
                    Leer_Emp()
                    dr1("aNomMro") = strNol
                    Try
                        strCve = dr1("aGer")
                    Catch ex As Exception
                        strCve = ""
                    End Try
                    Leer_Emp()
                    dr1("aNomGte") = strNol
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try
            Next intI
            cnnBDAvtMro.Close()
            cnnBDAvtMro.Dispose()
            cnnBDAvtHor.Close()
            cnnBDAvtHor.Dispose()
            cnnBDEmp.Close()
            cnnBDEmp.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Reads the vwCtaTem rows for strPtr and sums aImp under the current strFiltro. When no row
    ''' matches, Compute returns DBNull, the Decimal conversion throws, and the total becomes 0.
    ''' </summary>
    Private Sub Exhibe_Cta()
        Try
            strCta = "SELECT * FROM vwCtaTem WHERE aPtr = @Ptr"
            dapCta.SelectCommand = New SqlCommand(strCta, cnnBDAvtCta)
            dapCta.SelectCommand.Parameters.AddWithValue("@Ptr", ValorParam(strPtr))
            dasCta = New DataSet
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
    ''' strFiltro is rebuilt here from location and chkSpl only. The sums therefore leave out the
    ''' name filter, while lblReg counts davPlu rows, which do honour it. An empty match makes
    ''' Compute return DBNull, and the Catch turns that into 0.
    ''' </summary>
    Private Sub Calcular_Totales()
        If txtLoc.Text = "" Then
            strFiltro = ""
        Else
            strFiltro = strFilLoc
        End If
        If chkSpl.Checked = True Then
            If strFiltro = "" Then
                strFiltro = strFilSpl
            Else
                strFiltro = strFiltro & " AND " & strFilSpl
            End If
        End If
        Try
            decTot = datPlu.Compute("SUM(aCan)", strFiltro)
        Catch ex As Exception
            decTot = 0
        End Try
        Try
            decTotVta = datPlu.Compute("SUM(aImp)", strFiltro)
        Catch ex As Exception
            decTotVta = 0
        End Try
        lblReg.Text = davPlu.Count.ToString
        lblCan.Text = Format(decTot, "#,##0").ToString
        ' The format groups thousands with two decimals, for example 1234.5 becomes "1,234.50"
        ' under a culture that groups with commas.
        lblImp.Text = Format(decTotVta, "#,##0.00").ToString
    End Sub
    ''' <summary>
    ''' Scans the file line by line. It compares columns 1 to 5, trimmed, with strClave, and on the
    ''' first match takes columns 20 to 43, trimmed, as strNombre. When nothing matches, strNombre
    ''' stays "". Finally closes file 1 on every exit path.
    ''' </summary>
    Private Sub LeerNombre_Plu()
        strNombre = ""
        Try
            FileOpen(1, mstrPathAvt & "\" & strPluToCsv, OpenMode.Input, OpenAccess.Default, OpenShare.Default, -1)
            While Not EOF(1)
                strLinea = LineInput(1)
                intK = CInt(Val(Mid(strLinea, 1, 1)))
                strClaveX = Mid(strLinea, 1, 5)
                If strClave.Trim = strClaveX.Trim Then
                    strNombre = Mid(strLinea, 20, 24).Trim
                    FileClose(1)
                    Exit Sub
                End If
                intLinea = intLinea + 1
            End While
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Exit Sub
        Finally
            FileClose(1)
        End Try
    End Sub
    ''' <summary>
    ''' Looks up strClave in AvtEmp on cnnBDAvtMro, which the caller must have opened, and takes the
    ''' second column trimmed. With no row, strNomMro keeps its previous value because it is not
    ''' reset. The reader is closed in Finally even after Exit Sub.
    ''' </summary>
    Private Sub LeerNombre_Mesero()
        Try
            strMro = "SELECT * FROM AvtEmp WHERE AvtEmp_Cve = @Cve"
            cmdMro = New SqlCommand(strMro, cnnBDAvtMro)
            cmdMro.Parameters.AddWithValue("@Cve", ValorParam(strClave))
            dapMro.SelectCommand = New SqlCommand(strMro, cnnBDAvtMro)
            darMro = cmdMro.ExecuteReader
            If darMro.HasRows Then
                If darMro.Read Then
                    Try
                        strNomMro = darMro.GetString(1).Trim
                    Catch ex As Exception
                        strNomMro = ""
                    End Try
                End If
            End If
            Exit Sub
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdMro.Dispose()
            dapMro.Dispose()
            If darMro IsNot Nothing Then darMro.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern against AvtHor on cnnBDAvtHor. With no row, strNomHor keeps its previous value.
    ''' </summary>
    Private Sub LeerNombre_Hora()
        Try
            strHor = "SELECT * FROM AvtHor WHERE AvtHor_Cve = @Cve"
            cmdHor = New SqlCommand(strHor, cnnBDAvtHor)
            cmdHor.Parameters.AddWithValue("@Cve", ValorParam(strClave))
            dapHor.SelectCommand = New SqlCommand(strHor, cnnBDAvtHor)
            darHor = cmdHor.ExecuteReader
            If darHor.HasRows Then
                If darHor.Read Then
                    Try
                        strNomHor = darHor.GetString(1).Trim
                    Catch ex As Exception
                        strNomHor = ""
                    End Try
                End If
            End If
            Exit Sub
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdHor.Dispose()
            dapHor.Dispose()
            If darHor IsNot Nothing Then darHor.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Load runs this while bLoad is still True, so clearing txtLoc does not trigger a reload.
    ''' </summary>
    Private Sub Inicializar_filtros()
        txtNombre.Text = ""
        txtLoc.Text = ""
        chkSpl.Checked = False
    End Sub
    ''' <summary>
    ''' Builds a literal for a DataView filter. Single quotes are doubled, so O'Hara becomes
    ''' 'O''Hara'. A blank value gives the unquoted word NULL.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            Return "NULL"
        End If
        strValor = Replace(strValor, Chr(39), Chr(39) & Chr(39))
        Return Chr(39) & strValor.Trim & Chr(39)
    End Function
    Private Function ValorParam(ByVal strValor As String) As Object
        If strValor Is Nothing OrElse strValor.Trim = "" Then
            Return DBNull.Value
        End If
        Return strValor.Trim
    End Function
    ''' <summary>
    ''' The AvtPrm columns are read by position (7 to 11) from SELECT *, so they depend on the
    ''' table's column order. A failed read falls back to a default, for example modVecAvt becomes
    ''' thirty "0" characters and modNumLoc becomes "000". bolExisteRegistro turns True only after a
    ''' row is read.
    ''' </summary>
    Private Sub Leer_Parametros()
        Try
            bolExisteRegistro = False
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()
            strPrm = "SELECT * FROM AvtPrm WHERE AvtPrm_Cve = @Cve"
            cmdAvt = New SqlCommand(strPrm, cnnBDAvt)
            cmdAvt.Parameters.AddWithValue("@Cve", ValorParam(strClavePrm))
            dapAvt.SelectCommand = New SqlCommand(strPrm, cnnBDAvt)
            darAvt = cmdAvt.ExecuteReader
            If darAvt.HasRows Then
                If darAvt.Read Then
                    Try
                        modVecAvt = darAvt.GetString(7)
                    Catch ex As Exception
                        modVecAvt = StrDup(30, "0")
                    End Try
                    Try
                        modNumLoc = darAvt.GetString(8)
                    Catch ex As Exception
                        modNumLoc = "000"
                    End Try
                    Try
                        modNomLoc = darAvt.GetString(9)
                    Catch ex As Exception
                        modNomLoc = ""
                    End Try
                    Try
                        modPathUrl = darAvt.GetString(10)
                    Catch ex As Exception
                        modPathUrl = ""
                    End Try
                    Try
                        modVecSup = darAvt.GetString(11).Trim
                    Catch ex As Exception
                        MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                    bolExisteRegistro = True
                End If
            End If
            Exit Sub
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
    ''' Resets strNol on every call, so a missing key yields "" rather than the previous name. It
    ''' needs cnnBDEmp to be open already; Cargar_Grid opens it once for the whole loop.
    ''' </summary>
    Private Sub Leer_Emp()
        Try
            strNol = ""
            bolExisteEmp = False
            strEmp = "SELECT * FROM AvtEmp WHERE AvtEmp_Cve = @Cve"
            cmdEmp = New SqlCommand(strEmp, cnnBDEmp)
            cmdEmp.Parameters.AddWithValue("@Cve", ValorParam(strCve))
            dapEmp.SelectCommand = New SqlCommand(strEmp, cnnBDEmp)
            darEmp = cmdEmp.ExecuteReader
            If darEmp.HasRows Then
                If darEmp.Read Then
                    Try
                        ' A DBNull in the second column makes GetString throw, so strNol becomes
                        ' "".
                        strNol = darEmp.GetString(1)
                    Catch ex As Exception
                        strNol = ""
                    End Try
                    bolExisteEmp = True
                End If
                bolExisteEmp = True
            End If
            Exit Sub
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdEmp.Dispose()
            dapEmp.Dispose()
            If darEmp IsNot Nothing Then darEmp.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Switches the source view, with Exhibe_grid for unchecked and Exhibe_gridVcr for checked, and
    ''' sets the matching title. It then refills the names and applies the current filters again.
    ''' </summary>
    Private Sub chkVcr_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkVcr.CheckedChanged
        Select Case True
            Case chkVcr.Checked = False
                Exhibe_grid()
                Select Case modRep
                    Case 12
                        Me.Text = "Sistema Auditoría de Ventas - Consultar Cancelaciones por Mesero    " & modNumLoc.Trim & " " & modNomLoc.Trim
                        Dg.AllowSorting = False
                    Case 13
                        Me.Text = "Sistema Auditoría de Ventas - Consultar Cancelaciones por Gerente    " & modNumLoc.Trim & " " & modNomLoc.Trim
                        Dg.AllowSorting = False
                End Select
            Case chkVcr.Checked = True
                Exhibe_gridVcr()
                Select Case modRep
                    Case 12
                        Me.Text = "Sistema Auditoría de Ventas - Consultar Correciones por Mesero    " & modNumLoc.Trim & " " & modNomLoc.Trim
                        Dg.AllowSorting = False
                    Case 13
                        Me.Text = "Sistema Auditoría de Ventas - Consultar Correcciones por Gerente    " & modNumLoc.Trim & " " & modNomLoc.Trim
                        Dg.AllowSorting = False
                End Select
        End Select
        Cargar_Grid()
        Procesa_grid()
    End Sub

    ''' <summary>
    ''' Same as Exhibe_grid but reads vwVcr, with the same ordering rule by modRep.
    ''' </summary>
    Private Sub Exhibe_gridVcr()
        Try
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()
            Select Case modRep
                Case 12
                    strPlu = "SELECT * FROM vwVcr ORDER BY aMea, aGer, aHor"
                Case 13, 80
                    strPlu = "SELECT * FROM vwVcr ORDER BY aGer, aMea, aHor"
            End Select
            dapPlu.SelectCommand = New SqlCommand(strPlu, cnnBDAvt)
            dasPlu = New DataSet
            dapPlu.Fill(dasPlu, "tabPlu")
            datPlu = dasPlu.Tables("tabPlu")
            If Not dasPlu Is Nothing Then
                davPlu = New DataView
                davPlu = dasPlu.Tables("tabPlu").DefaultView
                grdPlu.DataSource = davPlu
                If davPlu.Count > 0 Then
                    grdPlu.Select(0)
                End If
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
    ''' Picks a header set from flags in modVecAvt. Position 22 = "1" selects set 0; otherwise
    ''' position 5 = "1" selects set 1; otherwise set 0 is used. For example, a value with "1" only
    ''' at position 5 gives set 1. Mid returns "" past the end of the string, so a short value falls
    ''' through to set 0. Errors are swallowed and leave the previous values.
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
    ''' Same path as the automatic print on load. The report window is minimized only when mMet is
    ''' 1.
    ''' </summary>
    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click
        Imprimir_Reporte()
    End Sub

    ''' <summary>
    ''' Clearing the box raises TextChanged, which filters the grid again without the name part.
    ''' </summary>
    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click
        txtNombre.Text = ""
    End Sub

End Class
