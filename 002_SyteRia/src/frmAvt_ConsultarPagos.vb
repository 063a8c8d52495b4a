' Lists the payment lines of one sales day for the report type held in modRep, lets the user
' narrow them by description and location, and prints them. On load the filters are cleared,
' Exhibe_grid fills datPlu and its view davPlu from a query chosen by modRep, and Cargar_Grid
' walks the visible rows to fill names and account data and to add up the collected amount.
' Calcular_Totales then writes the count and money labels. Module-level values such as modRep,
' mMet, mTipRep, modVecAvt, modDatVenta and the connection string steer every step. Printing
' passes davPlu to frmAvt_ImpReportes through modDataView and logs the activity with
' Registra_seguridad.
Imports System.Data.SqlClient
Public Class frmAvt_ConsultarPagos
    Inherits System.Windows.Forms.Form
    Private claExhibeLogo As New claseExhibeLogo

    ''' <summary>
    ''' Each lookup routine opens its own connection from modstrcnnBDAvt and closes and disposes it
    ''' in its Finally block. The exceptions are cnnBDAvtMro and cnnBDAvtHor: Cargar_Grid opens them
    ''' around its row loop, and LeerNombre_Mesero and LeerNombre_Hora use them without opening
    ''' them.
    ''' </summary>
    Private cnnBDAvt As New SqlConnection
    Private cnnBDEmp As New SqlConnection
    Private cnnBDCta As New SqlConnection
    Private cnnBDAvtCdx As New SqlConnection
    Private cnnBDAvtAju As New SqlConnection
    Private cnnBDAvtCta As New SqlConnection
    Private cnnBDAvtMro As New SqlConnection
    Private cnnBDAvtHor As New SqlConnection
    Private cnnBDAvtHrs As New SqlConnection

    ''' <summary>
    ''' Used only by Calcular_Totales, and only when character 22 of modVecAvt is "1", to run three
    ''' scalar SUM queries over one open connection.
    ''' </summary>
    Private cnnBDSum As New SqlConnection
    Private strSum As String
    Private cmdSum As New SqlCommand    'Selecciona un registro
    '------------------------------------------------------------
    Private dapPlu As New SqlDataAdapter
    ''' <summary>
    ''' datPlu is the filled table and davPlu is its DefaultView. A RowFilter on davPlu hides rows
    ''' from the grid and the report, but datPlu.Compute still sees every row, so the totals have to
    ''' supply their own filter.
    ''' </summary>
    Private dasPlu As New DataSet
    Private cmdPlu As New SqlCommand    'Selecciona un registro
    Private strPlu As String
    Private davPlu As New DataView
    Private datPlu As New DataTable
    '------------------------------------------------------------
    Private dapEmp As New SqlDataAdapter
    Private darEmp As SqlDataReader
    Private dasEmp As New DataSet
    Private cmdEmp As New SqlCommand    'Selecciona un registro
    Private strEmp As String
    Private davEmp As New DataView
    Private datEmp As New DataTable
    '------------------------------------------------------------
    Private dapAvt As New SqlDataAdapter
    Private dasAvt As New DataSet
    Private darAvt As SqlDataReader
    Private cmdAvt As New SqlCommand    'Selecciona un registro
    Private davAvt As New DataView
    Private strAvt As String
    '------------------------------------------------------------
    Private dapCdx As New SqlDataAdapter
    Private dasCdx As New DataSet
    Private cmdCdx As New SqlCommand    'Selecciona un registro
    Private strCdx As String
    Private davCdx As New DataView
    Private datCdx As New DataTable
    '------------------------------------------------------------
    Private dapAju As New SqlDataAdapter
    Private dasAju As New DataSet
    Private cmdAju As New SqlCommand    'Selecciona un registro
    Private strAju As String
    Private davAju As New DataView
    Private datAju As New DataTable
    '------------------------------------------------------------
    Private dapCta As New SqlDataAdapter
    Private darCta As SqlDataReader
    Private dasCta As New DataSet
    Private cmdCta As New SqlCommand    'Selecciona un registro
    Private strCta As String
    Private davCta As New DataView
    Private datCta As New DataTable
    '------------------------------------------------------------
    Private dapMro As New SqlDataAdapter
    Private darMro As SqlDataReader
    Private dasMro As New DataSet
    Private cmdMro As New SqlCommand    'Selecciona un registro
    Private strMro As String
    Private davMro As New DataView
    Private datMro As New DataTable
    '------------------------------------------------------------
    Private dapHor As New SqlDataAdapter
    Private darHor As SqlDataReader
    Private dasHor As New DataSet
    Private cmdHor As New SqlCommand    'Selecciona un registro
    Private strHor As String
    Private davHor As New DataView
    Private datHor As New DataTable
    '------------------------------------------------------------
    Private dapHrs As New SqlDataAdapter
    Private darHrs As SqlDataReader
    Private dasHrs As New DataSet
    Private cmdHrs As New SqlCommand    'Selecciona un registro
    Private strHrs As String
    Private davHrs As New DataView
    Private datHrs As New DataTable
    '------------------------------------------------------------
    Private claRegSeg As New claseRegistraSeguridad
    ''' <summary>
    ''' Key of the single AvtPrm row that Leer_Parametros reads.
    ''' </summary>
    Private strClavePrm As String = "0001"
    ''' <summary>
    ''' File name that LeerNombre_Plu joins to the mstrPathAvt folder.
    ''' </summary>
    Private strPluToCsv As String = "PLUtoCSV.csv"
    Private strOrder1 As String = "ORDER1.QUE"
    '------------------------------------------------------------
    Private dr1, dr2, dr3, dr4 As DataRow
    Private bolExisteRegistro As Boolean
    Private bolExisteEmp As Boolean
    Private bolExisteCta As Boolean
    '------------------------------------------------------------
    Private intI, intJ, intR, intMax, intReg, intK, intLinea, intPer, intNot As Integer
    Private strFiltro, strFilNombre, strClave, strClaveX, strLinea, strNombre, strPlu94, strPtr, strCve, strFilLoc, strNomMro, strNomHor As String
    Private strPrm, strNol, strNoc, strFol, strPer, strCvePlu, strCveFol, strCveFolAnt As String
    '------------------------------------------------------------
    Private decTotVta, decTot, decPorc, decImpCat, decImpCta, decAjuCta, decTotAju, decAju, decPorAju, decTotCta, decPor, decSub, decIva, decCam, decProp, decDsc As Decimal
    Private Dg As System.Windows.Forms.DataGridTableStyle
    ''' <summary>
    ''' Stays True until Load clears it, so txtLoc_TextChanged ignores the change raised when
    ''' Inicializar_filtros empties the location box, before any data is loaded.
    ''' </summary>
    Private bLoad As Boolean = True


    ''' <summary>
    ''' The order matters. Filters are cleared while bLoad is still True, then the rows are loaded
    ''' and enriched, and only after that is the title chosen and the optional automatic print run,
    ''' so a print started from here sees a filled davPlu.
    ''' </summary>
    Private Sub frmCnt_ConsultaLoc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        modClaveDep = ""
        Inicializar_filtros()
        bLoad = False
        Exhibe_grid()
        Cargar_Grid()
        Tool_tips()

        modStrSort = ""
        ' Assumes the grid has at least one table style. Column sorting is turned off for every
        ' listed report, so the grid and the printout keep the query's ORDER BY aPlu, aFol, aHor
        ' sequence. Only report 15 also shows GroupBox5.
        Dg = grdPlu.TableStyles(0)
        Select Case modRep
            Case 15
                Me.Text = "Sistema Auditoría de Ventas - Consultar Formas de Pago    " & modNumLoc.Trim() & " " & modNomLoc.Trim()
                Dg.AllowSorting = False
                GroupBox5.Visible = True
            Case 16
                Me.Text = "Sistema Auditoría de Ventas - Consultar Pagos en Efectivo    " & modNumLoc.Trim() & " " & modNomLoc.Trim()
                Dg.AllowSorting = False
            Case 17
                Me.Text = "Sistema Auditoría de Ventas - Consultar Pagos en Tarjetas de Crédito    " & modNumLoc.Trim() & " " & modNomLoc.Trim()
                Dg.AllowSorting = False
            Case 18
                Me.Text = "Sistema Auditoría de Ventas - Consultar Créditos    " & modNumLoc.Trim() & " " & modNomLoc.Trim()
                Dg.AllowSorting = False
            Case 19
                Me.Text = "Sistema Auditoría de Ventas - Consultar Cortesías y Descuentos    " & modNumLoc.Trim() & " " & modNomLoc.Trim()
                Dg.AllowSorting = False
            Case 20
                Me.Text = "Sistema Auditoría de Ventas - Consultar Pagos Plu 95    " & modNumLoc.Trim() & " " & modNomLoc.Trim()
                Dg.AllowSorting = False
                ' When character 22 of modVecAvt is "1", reports 20, 21 and 22 get a different
                ' title that carries no location number or name.
                If Mid(modVecAvt, 22, 1) = "1" Then
                    Me.Text = "Sistema Auditoría de Ventas - Consultar Pagos Certificados    "
                End If
            Case 21
                Me.Text = "Sistema Auditoría de Ventas - Consultar Pagos Plu96    " & modNumLoc.Trim() & " " & modNomLoc.Trim()
                Dg.AllowSorting = False
                If Mid(modVecAvt, 22, 1) = "1" Then
                    Me.Text = "Sistema Auditoría de Ventas - Consultar Pagos Puntos    "
                End If
            Case 22
                Me.Text = "Sistema Auditoría de Ventas - Consultar Certificados    " & modNumLoc.Trim() & " " & modNomLoc.Trim()
                Dg.AllowSorting = False
                If Mid(modVecAvt, 22, 1) = "1" Then
                    Me.Text = "Sistema Auditoría de Ventas - Consultar Pagos Ent/Sal efectivo    "
                End If
            Case 23
                Me.Text = "Sistema Auditoría de Ventas - Consultar Cargo a Cuartos    " & modNumLoc.Trim() & " " & modNomLoc.Trim()
                Dg.AllowSorting = False
            Case 24
                Me.Text = "Sistema Auditoría de Ventas - Consultar Vales y Cupones    " & modNumLoc.Trim() & " " & modNomLoc.Trim()
                Dg.AllowSorting = False
        End Select
        lblVta.Text = modDatVenta.ToShortDateString

        Select Case mMet
            ' mMet 0 leaves the form open for browsing. mMet 1 prints straight away and closes.
            ' mMet 2 first narrows the view to aPlu "91102", then prints and closes. Both closing
            ' modes run inside Load.
            Case 0
                'Forma despachada normalmente
            Case 1
                Imprimir_Reporte()
                Me.Close()
            Case 2
                ' This replaces any RowFilter set earlier. Because the report reads the same
                ' davPlu through modDataView, it prints only the matching rows.
                davPlu.RowFilter = "aPlu = " & "'" & "91102" & "'"
                Imp_Reporte()
                Me.Close()
        End Select
        '--------------------------------------------------
        'Ajusta ventana a resolución de pantalla
        Dim objResize As New claseResizeForm
        objResize.ResizeForm(Me, mWidht, mHeight)
        ' The grid is handed over through mGrd just before ResizeGrid is called with no arguments.
        mGrd = grdPlu
        objResize.ResizeGrid()
        CenterToScreen()

        Dim objLogo As New claseLogoSierra
        objLogo.clase_ExhibeLogo()

        ' Errors while setting the logo or the icon are swallowed, so the form still opens without
        ' them.
        Try
            PicLogo.Image = objLogo.clase_picLogo1c
        Catch ex As Exception
        End Try

        Try
            Me.Icon = objLogo.clase_icon
        Catch ex As Exception
        End Try

        txtNombre.Focus()
    End Sub
    Private Sub Imprimir_Reporte()
        Imp_Reporte()
    End Sub
    ''' <summary>
    ''' Builds the report context in module variables, shows frmAvt_ImpReportes modally over the
    ''' current davPlu, and then records a security entry describing the report. Any exception is
    ''' swallowed, and the wait cursor is reset afterwards in every case.
    ''' </summary>
    Private Sub Imp_Reporte()
        Dim bolCerrar As Boolean = True
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim frmImp As frmAvt_ImpReportes
        Try
            ' Copies one of the two company header sets into the *2 header fields before the
            ' report form reads them.
            Asignar_Encabezado()
            modLoca = txtLoc.Text
            If modLoca <> "" Then
                modLoca = "Loc: " & modLoca
            End If

            ' The summary checkbox becomes mRep "1" when checked and "0" when not.
            Select Case chkRepRes.Checked
                Case False
                    mRep = "0"
                Case True
                    mRep = "1"
            End Select

            ' When character 22 of modVecAvt is "1" and this is report 22, SalEfe lines are turned
            ' negative in place. The edit writes into datPlu's rows, so the grid and any later
            ' Compute over aTot also see it.
            If Mid(modVecAvt, 22, 1) = "1" Then
                If modRep = 22 Then
                    Try
                        For intI = 0 To davPlu.Count - 1
                            Try
                                strTipo = davPlu.Item(intI).Item("aNpl").Trim()
                            Catch ex As Exception
                                strTipo = ""
                            End Try
                            If strTipo = "SalEfe" Then
                                ' Only positive values are flipped, so printing twice does not
                                ' undo the sign. For example, aTot 150 becomes -150 on the first
                                ' print and stays -150 on the second.
                                If davPlu.Item(intI).Item("aTot") > 0 Then
                                    davPlu.Item(intI).Item("aTot") = -1 * davPlu.Item(intI).Item("aTot")
                                End If
                            End If
                        Next
                    Catch ex As Exception
                    End Try
                End If
            End If

            ' The report form receives this very view, so it prints exactly the rows and order
            ' visible in the grid.
            modDataView = davPlu
            modFecha = modDatVenta.ToShortDateString
            ' modRep is saved because mTipRep 1 switches it to 88 only while the report form runs.
            ' It is restored right after, so the activity text below matches the real report.
            Dim intRepAnt As Integer = modRep
            If mTipRep = 1 Then
                modRep = 88
            End If
            frmImp = New frmAvt_ImpReportes
            ' Prints started automatically from Load (mMet 1 or 2) show the report window
            ' minimized.
            Select Case mMet
                Case 0
                Case 1, 2
                    frmImp.WindowState = FormWindowState.Minimized
            End Select
            ' ShowDialog blocks until the report form closes, and only then is it disposed and
            ' modRep restored.
            frmImp.ShowDialog()
            frmImp.Dispose()
            modRep = intRepAnt
            ' strTipo and strActividad are shared module variables that Registra_seguridad
            ' consumes. Both must be set before the call.
            strTipo = "R"
            Select Case modRep
                Case 15
                    strActividad = "Reporte: Auditoría de pagos del " & modDatVenta.ToShortDateString & "   " & modLoca
                Case 16
                    strActividad = "Reporte: Auditoría de pagos en efectivo del " & modDatVenta.ToShortDateString & "   " & modLoca
                Case 17
                    strActividad = "Reporte: Auditoría de pagos con tarjetas de crédito del " & modDatVenta.ToShortDateString & "   " & modLoca
                Case 18
                    strActividad = "Reporte: Auditoría de pagos a crédito del " & modDatVenta.ToShortDateString & "   " & modLoca
                Case 19
                    strActividad = "Reporte: Auditoría de cortesías y descuentos del " & modDatVenta.ToShortDateString & "   " & modLoca
                Case 20
                    strActividad = "Reporte: Auditoría de Pagos Plu95 del " & modDatVenta.ToShortDateString & "   " & modLoca
                    If Mid(modVecAvt, 22, 1) = "1" Then
                        Me.Text = "Reporte: Auditoría de Pagos con certificados del "
                    End If
                Case 21
                    strActividad = "Reporte: Auditoría de Pagos Plu96 del " & modDatVenta.ToShortDateString & "   " & modLoca
                    If Mid(modVecAvt, 22, 1) = "1" Then
                        Me.Text = "Reporte: Auditoría de Pagos con puntos del "
                    End If
                Case 22
                    strActividad = "Reporte: Auditoría de certificados del " & modDatVenta.ToShortDateString & "   " & modLoca
                    If Mid(modVecAvt, 22, 1) = "1" Then
                        Me.Text = "Reporte: Auditoría de Pagos de entradas y salidas del "
                    End If
                Case 23
                    strActividad = "Reporte: Auditoría de cargo a cuartos del " & modDatVenta.ToShortDateString & "   " & modLoca
                Case 24
                    strActividad = "Reporte: Auditoría de vales y cupones del " & modDatVenta.ToShortDateString & "   " & modLoca
            End Select
            ' Logs one entry per print, with the sales date and the "Loc: " prefix built above
            ' when a location was typed.
            Registra_seguridad()
        Catch ex As Exception
        End Try
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    Private Sub txtLoc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLoc.TextChanged
        ' Skipped while the form is still loading. See bLoad.
        If bLoad Then
            Exit Sub
        End If
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' Location changes reload and refilter the rows and recompute the totals, so Total Pagos
        ' covers only that location's folios. Name changes only refilter.
        strFilLoc = "(aLoc = " & PreparaStr(txtLoc.Text) & ")"
        ' strFilLoc is rebuilt first because Calcular_Totales reads it. Exhibe_grid replaces
        ' davPlu with a fresh unfiltered view, so Procesa_grid must run next to reapply both
        ' filters before Cargar_Grid walks only the visible rows.
        Exhibe_grid()
        Procesa_grid()
        ' Cargar_Grid recomputes the totals itself when the location has rows.
        Cargar_Grid()
        If davPlu.Count = 0 Then
            Calcular_Totales()
        End If
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    Private Sub txtNombre_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged
        Procesa_grid()
    End Sub
    Private Sub grdPlu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdPlu.Click, grdPlu.DoubleClick
        ' CurrentRowIndex is -1 when the grid has no current row. Otherwise the whole row is
        ' highlighted on a single or double click.
        If grdPlu.CurrentRowIndex <> -1 Then
            grdPlu.Select(grdPlu.CurrentRowIndex)
        End If
    End Sub
    Private Sub Procesa_grid()
        ' Rebinding after filtering keeps the grid pointed at davPlu itself, not at the view it
        ' held before.
        Ejecuta_Proceso()
        grdPlu.DataSource = davPlu
    End Sub
    Private Sub Ejecuta_Proceso()
        ' The description filter is a contains match: aNpl LIKE '*text*', with the typed text
        ' first passed through EscapaLike. The location filter is an exact match on aLoc, quoted
        ' by PreparaStr. Both strings are always built, but only clauses for non-empty boxes are
        ' used.
        strFilNombre = "(aNpl LIKE '*" & EscapaLike(txtNombre.Text) & "*')"
        strFilLoc = "(aLoc = " & PreparaStr(txtLoc.Text) & ")"

        ' Clauses are joined with AND. Location "3" alone gives "(aLoc = '3')". With both boxes
        ' empty the filter is "", which shows every row.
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
        ' The same filter text is published in modStrFiltro for use outside this form.
        modStrFiltro = strFiltro
    End Sub
    Private Sub Inactivar_campos()
        grdPlu.Enabled = False
    End Sub
    Private Sub Asigna_campos()
        ' Copies the code, description and URL of the grid's current row into module variables.
        ' The row index matches davPlu because the grid is bound to that view, and there must be a
        ' current row.
        modClavePlu = davPlu.Item(grdPlu.CurrentRowIndex).Item("aCve").ToString.Trim()
        modNombrePlu = davPlu.Item(grdPlu.CurrentRowIndex).Item("aDes").ToString.Trim()
        modUrl = davPlu.Item(grdPlu.CurrentRowIndex).Item("aUrl").ToString.Trim()
    End Sub
    Private Sub Tool_tips()
        ToolTip1.SetToolTip(Me.grdPlu, "Doble click en registro para insertar" & Chr(13) & "Click en columna para ordenar")
    End Sub
    Private Sub Exhibe_grid()
        Try
            ' Chooses the source query from modRep; every view query is ordered by aPlu, aFol,
            ' aHor. The result is loaded into a fresh DataSet as table "tabPlu", which becomes
            ' datPlu and whose DefaultView becomes davPlu.
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()
            Select Case modRep
                Case 15
                    strPlu = "SELECT * FROM vwPagos ORDER BY aPlu, aFol, aHor"
                Case 16
                    ' Report 16 with mTipRep 1 limits the cash view to aPlu "91102". With mTipRep
                    ' 0 every row of that view is loaded.
                    Select Case mTipRep
                        Case 0
                            strPlu = "SELECT * FROM vw91 ORDER BY aPlu, aFol, aHor"
                        Case 1
                            strPlu = "SELECT * FROM vw91 WHERE aPlu = " + PreparaStr("91102") + " ORDER BY aPlu, aFol, aHor"
                    End Select
                Case 17
                    strPlu = "SELECT * FROM vw92 ORDER BY aPlu, aFol, aHor"
                Case 18
                    strPlu = "SELECT * FROM vw93 ORDER BY aPlu, aFol, aHor"
                Case 19
                    strPlu = "SELECT * FROM vwCortDesc ORDER BY aPlu, aFol, aHor"
                Case 20
                    strPlu = "SELECT * FROM vw95 ORDER BY aPlu, aFol, aHor"
                Case 21
                    strPlu = "SELECT * FROM vw96 ORDER BY aPlu, aFol, aHor"
                Case 22
                    If Mid(modVecAvt, 22, 1) = "1" Then
                        ' This branch reads AvtPlu directly for the SalEfe, EntEfe, Antici and
                        ' Certif lines. It renames columns to the view layout and adds placeholder
                        ' columns ('-' or 0.0000) for aPer, aFol, aNme, aNca, aTot and aCam, so
                        ' Cargar_Grid has columns to write into.
                        strPlu = "SELECT AvtPlu_Plu AS aPlu, AvtPlu_Noc AS aNpl, SUBSTRING(AvtPlu_Plu, 1, 1) AS aSup, SUBSTRING(AvtPlu_Plu, 1, 2) AS aCat, AvtPlu_Cta AS aCta, AvtPlu_Hor AS aHor, AvtPlu_Loc AS aLoc, AvtPlu_Pos AS aPos, AvtPlu_Not AS aNot, '-' AS aPer, '-' AS aFol, AvtPlu_Mea AS aMea, '-' AS aNme, AvtPlu_Meo AS aCaj, '-' AS aNca, AvtPlu_Can AS aCan, AvtPlu_Ptr AS aPtr, 0.0000 AS aTot, AvtPlu_Ger AS aGte, 0.0000 AS aCam, AvtPlu_Pro AS aPro, AvtPlu_Reg AS aRcd, AvtPlu_Imp AS aImp, AvtPlu_Nol AS aNol FROM AvtPlu WHERE (AvtPlu_Noc = 'SalEfe') OR (AvtPlu_Noc = 'EntEfe') OR (AvtPlu_Noc = 'Antici') OR (AvtPlu_Noc = 'Certif')"
                    Else
                        strPlu = "SELECT * FROM vw97 ORDER BY aPlu, aFol, aHor"
                    End If
                Case 23
                    strPlu = "SELECT * FROM vw98 ORDER BY aPlu, aFol, aHor"
                Case 24
                    strPlu = "SELECT * FROM vw99 ORDER BY aPlu, aFol, aHor"
            End Select
            dapPlu.SelectCommand = New SqlCommand(strPlu, cnnBDAvt)

            ' A new DataSet is used on each load, so a location change starts from fresh rows and
            ' not from amounts already adjusted by an earlier pass.
            dasPlu = New DataSet
            dapPlu.Fill(dasPlu, "tabPlu")
            datPlu = dasPlu.Tables("tabPlu")
            If Not dasPlu Is Nothing Then
                davPlu = New DataView
                davPlu = dasPlu.Tables("tabPlu").DefaultView
                grdPlu.DataSource = davPlu
            End If
        Catch Exc As Exception
            ' On failure the message is shown, and davPlu keeps whatever view it held before.
            MessageBox.Show(Exc.Message.ToString, "Error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        Finally
            dapPlu.Dispose()
            dasPlu.Dispose()
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()
        End Try
    End Sub
    Private Sub Cargar_Grid()
        ' mdecTotCob is reset even when the method exits early, so a location with no rows later
        ' shows a collected total of 0.
        mdecTotCob = 0
        ' With no rows the totals are not computed here.
        If davPlu.Count <= 0 Then
            Exit Sub
        End If
        cnnBDAvtMro.ConnectionString = modstrcnnBDAvt
        cnnBDAvtMro.Open()

        cnnBDAvtHor.ConnectionString = modstrcnnBDAvt
        cnnBDAvtHor.Open()
        '-----------------------------------------------
        strCveFolAnt = ""

        ' Visits only the rows left visible by the current filter. Each row triggers up to three
        ' database lookups, each on a newly opened connection.
        For intI = 0 To davPlu.Count - 1
            Try
                Try
                    strCve = davPlu.Item(intI).Item("aMea")
                Catch Exc As Exception
                    strCve = ""
                End Try
                Try
                    strCvePlu = davPlu.Item(intI).Item("aPlu")
                Catch Exc As Exception
                    strCvePlu = ""
                End Try
                ' The aMea code fills aNme, and the aCaj code below fills aNca. Leer_Emp clears
                ' strNoc first, so an unknown code leaves a blank name instead of the previous
                ' row's name.
                Leer_Emp()
                davPlu.Item(intI).Item("aNme") = strNoc
                '-----------------------------------------------
                Try
                    strCve = davPlu.Item(intI).Item("aCaj")
                Catch Exc As Exception
                    strCve = ""
                End Try
                Leer_Emp()
                davPlu.Item(intI).Item("aNca") = strNoc

                Try
                    strCve = davPlu.Item(intI).Item("aPtr")
                Catch Exc As Exception
                    strCve = ""
                End Try
                ' The aPtr code is looked up in AvtCta. The folio, the two counts and the change
                ' amount found there, or their defaults, are written back into the row.
                Leer_Cta()

                davPlu.Item(intI).Item("aFol") = strFol
                davPlu.Item(intI).Item("aNot") = intNot
                davPlu.Item(intI).Item("aPer") = intPer
                davPlu.Item(intI).Item("aCam") = decCam

                ' For PLUs starting with "91", only the first row of each new folio whose aImp
                ' exceeds |decCam| is counted. Its aImp is added to mdecTotCob and then has decCam
                ' folded in: aImp 500 with decCam -50 adds 500 and leaves 450. Later rows of the
                ' same folio are skipped because they sit next to each other in aFol order.
                If Mid(strCvePlu, 1, 2) = "91" Then
                    If strCveFolAnt <> davPlu.Item(intI).Item("aFol") Then
                        If davPlu.Item(intI).Item("aImp") > Math.Abs(decCam) Then
                            mdecTotCob = mdecTotCob + davPlu.Item(intI).Item("aImp")
                            davPlu.Item(intI).Item("aImp") = davPlu.Item(intI).Item("aImp") + decCam
                            Try
                                strCveFolAnt = davPlu.Item(intI).Item("aFol")
                            Catch Exc As Exception
                                strCveFolAnt = ""
                            End Try
                        End If
                    End If
                End If

                ' aTot is set for every row from aImp after any adjustment, so sums over aTot are
                ' net of change.
                davPlu.Item(intI).Item("aTot") = davPlu.Item(intI).Item("aImp")
            Catch Exc As Exception
                ' A failing row shows its message, and the loop goes on with the next row.
                MessageBox.Show(Exc.Message.ToString)
            End Try
        Next
        ' Exhibe_Cta runs after the labels are written. Its unfiltered sum of aPro replaces
        ' decProp and is what reaches modDecProp, while lblCan keeps the value computed by
        ' Calcular_Totales.
        Calcular_Totales()
        Exhibe_Cta()
        modDecProp = decProp
        cnnBDAvtMro.Close()
        cnnBDAvtMro.Dispose()
        cnnBDAvtHor.Close()
        cnnBDAvtHor.Dispose()
    End Sub
    Private Sub Leer_Cta()
        Try
            ' The outputs are reset first, so a code with no AvtCta row yields an empty folio,
            ' counts of 1 and zero amounts.
            strFol = ""
            intPer = 1
            intNot = 1
            decSub = 0
            decIva = 0
            decCam = 0
            bolExisteCta = False
            cnnBDCta.ConnectionString = modstrcnnBDAvt
            cnnBDCta.Open()
            ' The match column depends on character 22 of modVecAvt: AvtCta_Ptr when it is "1",
            ' AvtCta_Reg otherwise.
            If Mid(modVecAvt, 22, 1) = "1" Then
                strCta = "SELECT * FROM AvtCta WHERE AvtCta_Ptr = " + PreparaStr(strCve)
            Else
                strCta = "SELECT * FROM AvtCta WHERE AvtCta_Reg = " + PreparaStr(strCve)
            End If
            cmdCta = New SqlCommand(strCta, cnnBDCta)
            dapCta.SelectCommand = New SqlCommand(strCta, cnnBDCta)
            ' Only the first matching row is read.
            darCta = cmdCta.ExecuteReader
            If darCta.HasRows Then
                If darCta.Read Then
                    Try
                        ' Columns are read by position: 17 folio, 4 and 5 the two counts, 10 and
                        ' 11 the two amounts, 13 the change. Each read has its own Try, so a NULL
                        ' or a type mismatch resets just that field to its default.
                        strFol = darCta.GetString(17)
                    Catch Exc As Exception
                        strFol = ""
                    End Try
                    Try
                        intNot = darCta.GetInt32(4)
                    Catch Exc As Exception
                        intNot = 1
                    End Try
                    Try
                        intPer = darCta.GetInt32(5)
                    Catch Exc As Exception
                        intPer = 1
                    End Try
                    Try
                        decSub = darCta.GetDecimal(10)
                    Catch Exc As Exception
                        decSub = 0
                    End Try
                    Try
                        decIva = darCta.GetDecimal(11)
                    Catch Exc As Exception
                        decIva = 0
                    End Try
                    Try
                        decCam = darCta.GetDecimal(13)
                    Catch Exc As Exception
                        decCam = 0
                    End Try

                    bolExisteCta = True
                End If
                bolExisteCta = True
            End If
        Catch Exc As Exception
            MessageBox.Show(Exc.Message.ToString)
        Finally
            cmdCta.Dispose()
            dapCta.Dispose()
            If darCta IsNot Nothing Then darCta.Close()
            cnnBDCta.Close()
            cnnBDCta.Dispose()
        End Try
    End Sub
    Private Sub Leer_Emp()
        Try
            ' The name and the found flag are reset before the query so that results never carry
            ' over from the previous code.
            strNoc = ""
            bolExisteEmp = False

            cnnBDEmp.ConnectionString = modstrcnnBDAvt
            cnnBDEmp.Open()
            ' Matches AvtEmp_Cve and takes column 2 of the first row as the name.
            strEmp = "SELECT * FROM AvtEmp WHERE AvtEmp_Cve = " + PreparaStr(strCve)
            cmdEmp = New SqlCommand(strEmp, cnnBDEmp)
            dapEmp.SelectCommand = New SqlCommand(strEmp, cnnBDEmp)
            darEmp = cmdEmp.ExecuteReader

            If darEmp.HasRows Then
                If darEmp.Read Then
                    Try
                        strNoc = darEmp.GetString(2)
                    Catch Exc As Exception
                        strNoc = ""
                    End Try
                    bolExisteEmp = True
                End If
                bolExisteEmp = True
            End If
        Catch Exc As Exception
            MessageBox.Show(Exc.Message.ToString)
        Finally
            cmdEmp.Dispose()
            dapEmp.Dispose()
            If darEmp IsNot Nothing Then darEmp.Close()
            cnnBDEmp.Close()
            cnnBDEmp.Dispose()
        End Try
    End Sub
    Private Sub Exhibe_Cta()
        Try
            cnnBDAvtCta.ConnectionString = modstrcnnBDAvt
            cnnBDAvtCta.Open()
            ' Loads every vwPagos row whose aPro is not '0'. PreparaStr receives the number 0
            ' converted to the text "0", which makes the literal '0'.
            strCta = "SELECT * FROM vwPagos WHERE aPro <> " & PreparaStr(0)
            dapCta.SelectCommand = New SqlCommand(strCta, cnnBDAvtCta)

            dasCta = New DataSet
            dapCta.Fill(dasCta, "tabCta")
            datCta = dasCta.Tables("tabCta")
            If Not dasCta Is Nothing Then
                davCta = New DataView
                davCta = dasCta.Tables("tabCta").DefaultView
            End If
        Catch Exc As Exception
            MessageBox.Show(Exc.Message.ToString, "Error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        Finally
            dapCta.Dispose()
            dasCta.Dispose()
            cnnBDAvtCta.Close()
            cnnBDAvtCta.Dispose()
        End Try

        strFiltro = ""
        Try
            ' An empty filter sums every loaded row. With no rows Compute returns DBNull, the
            ' Decimal conversion throws, and decProp becomes 0.
            decProp = datCta.Compute("SUM(aPro)", strFiltro)
        Catch Exc As Exception
            decProp = 0
        End Try
    End Sub
    Private Sub Calcular_Totales()
        'Filtro
        If txtLoc.Text = "" Then
            ' Totals go directly to datPlu, not to the view, so only the location filter applies
            ' here. A description typed in txtNombre does not change them.
            strFiltro = ""
        Else
            strFiltro = strFilLoc
        End If
        Try
            ' Each sum falls back to 0 when Compute fails, for example when no rows match and the
            ' result is DBNull.
            decTotVta = datPlu.Compute("SUM(aImp)", strFiltro)
        Catch Exc As Exception
            decTotVta = 0
        End Try
        Try
            decTot = datPlu.Compute("SUM(aTot)", strFiltro)
        Catch Exc As Exception
            decTot = 0
        End Try
        Try
            decProp = datPlu.Compute("SUM(aPro)", strFiltro)
        Catch Exc As Exception
            decProp = 0
        End Try

        ' Guards against dividing by zero. With decTotVta 200 and decTot 800, decPor is 25.
        If decTot = 0 Then
            decPor = 0
        Else
            decPor = decTotVta / decTot * 100
        End If

        mdecCam = 0
        mdecEysEfe = 0
        ' Only when character 22 of modVecAvt is "1" are the extra sums read from the database.
        ' Otherwise mdecCam and mdecEysEfe stay 0.
        If Mid(modVecAvt, 22, 1) = "1" Then
            cnnBDSum.ConnectionString = modstrcnnBDAvt
            cnnBDSum.Open()
            If txtLoc.Text = "" Then
                ' Adds up aImp of PLUs starting with "94" in vwPagos, limited to the typed
                ' location when one is given. A NULL result, meaning no rows, or an error gives
                ' decDsc 0.
                strSum = "SELECT SUM(aImp) FROM vwPagos WHERE SUBSTRING(aPlu,1,2) = '94'"
            Else
                strSum = "SELECT SUM(aImp) FROM vwPagos WHERE SUBSTRING(aPlu,1,2) = '94' AND aLoc = " + PreparaStr(txtLoc.Text)
            End If
            cmdSum = New SqlCommand(strSum, cnnBDSum)
            Try
                Dim objDescuento As Object = cmdSum.ExecuteScalar
                If IsDBNull(objDescuento) Then
                    decDsc = 0
                Else
                    decDsc = objDescuento
                End If
            Catch Exc As Exception
                decDsc = 0
            End Try

            If txtLoc.Text = "" Then
                ' The change total comes from vwCta with the same optional location limit, and
                ' goes to lblCam.
                strSum = "SELECT SUM(aCam) FROM vwCta"
            Else
                strSum = "SELECT SUM(aCam) FROM vwCta WHERE aLoc = " + PreparaStr(txtLoc.Text)
            End If
            cmdSum = New SqlCommand(strSum, cnnBDSum)
            Try
                Dim objCambio As Object = cmdSum.ExecuteScalar
                If IsDBNull(objCambio) Then
                    mdecCam = 0
                Else
                    mdecCam = objCambio
                End If
            Catch Exc As Exception
                mdecCam = 0
            End Try

            ' Cash in and out are the EntEfe and SalEfe lines that report 22 lists.
            If txtLoc.Text = "" Then
                ' The result lands in mdecEysEfe, which this form only resets and assigns. Like
                ' the other sums, NULL or an error gives 0.
                strSum = "SELECT SUM(AvtPlu_Imp) FROM AvtPlu WHERE (AvtPlu_Noc = 'SalEfe' OR AvtPlu_Noc = 'EntEfe')"
            Else
                strSum = "SELECT SUM(AvtPlu_Imp) FROM AvtPlu WHERE (AvtPlu_Noc = 'SalEfe' OR AvtPlu_Noc = 'EntEfe') AND AvtPlu_Loc = " + PreparaStr(txtLoc.Text)
            End If
            cmdSum = New SqlCommand(strSum, cnnBDSum)
            Try
                Dim objEysEfe As Object = cmdSum.ExecuteScalar
                If IsDBNull(objEysEfe) Then
                    mdecEysEfe = 0
                Else
                    mdecEysEfe = objEysEfe
                End If
            Catch Exc As Exception
                mdecEysEfe = 0
            End Try


            ' Report 16 keeps decTotVta as is. Every other report subtracts the "94" sum from it.
            If modRep <> 16 Then
                decTotVta = decTotVta - decDsc
            End If
            cnnBDSum.Close()
            cnnBDSum.Dispose()
        End If

        ' lblReg counts the rows visible now, so it respects both filters, unlike the sums.
        lblReg.Text = davPlu.Count.ToString
        lblImp.Text = Format$(mdecTotCob, "#,##0.00").ToString
        lblCan.Text = Format$(decProp, "#,##0.00").ToString
        lblCam.Text = Format$(mdecCam, "#,##0.00").ToString
        ' The net equals collected minus change minus aPro. For example, 1,000.00 − 30.00 − 20.00
        ' shows 950.00.
        lblNeta.Text = Format$(mdecTotCob - mdecCam - decProp, "#,##0.00").ToString
    End Sub
    Private Sub LeerNombre_Plu()
        ' Reads the file line by line. Each line's key is its first five characters and its name
        ' is characters 20 to 43, trimmed. The first line whose key matches strClave wins, and
        ' strNombre stays "" when none matches.
        strNombre = ""
        Try
            FileOpen(1, mstrPathAvt & "\" & strPluToCsv, OpenMode.Input)
            Do While Not EOF(1)
                strLinea = LineInput(1)
                intK = Val(Mid(strLinea, 1, 1))
                strClaveX = Mid(strLinea, 1, 5)
                If strClave.Trim() = strClaveX.Trim() Then
                    ' The file is closed and the routine left on the first match, so later
                    ' duplicate keys are never seen.
                    strNombre = Mid(strLinea, 20, 24).Trim()
                    FileClose(1)
                    Exit Sub
                End If
                intLinea = intLinea + 1
            Loop
        Catch Exc As Exception
            MessageBox.Show(Exc.Message)
        Finally
            FileClose(1)
        End Try
    End Sub
    Private Sub LeerNombre_Mesero()
        Try
            ' Uses the already open cnnBDAvtMro and takes column 1 of the first AvtEmp row.
            ' strNomMro is not cleared first, so when no row matches it keeps the previous value.
            strMro = "SELECT * FROM AvtEmp WHERE AvtEmp_Cve = " + PreparaStr(strClave)
            cmdMro = New SqlCommand(strMro, cnnBDAvtMro)
            dapMro.SelectCommand = New SqlCommand(strMro, cnnBDAvtMro)
            darMro = cmdMro.ExecuteReader
            If darMro.HasRows Then
                If darMro.Read Then
                    Try
                        strNomMro = darMro.GetString(1).Trim()
                    Catch Exc As Exception
                        strNomMro = ""
                    End Try
                End If
            End If
        Catch Exc As Exception
            MessageBox.Show(Exc.Message.ToString)
        Finally
            cmdMro.Dispose()
            dapMro.Dispose()
            If darMro IsNot Nothing Then darMro.Close()
        End Try
    End Sub
    Private Sub LeerNombre_Hora()
        Try
            ' Same pattern against AvtHor on cnnBDAvtHor. strNomHor also keeps the previous value
            ' when no row matches.
            strHor = "SELECT * FROM AvtHor WHERE AvtHor_Cve = " + PreparaStr(strClave)
            cmdHor = New SqlCommand(strHor, cnnBDAvtHor)
            dapHor.SelectCommand = New SqlCommand(strHor, cnnBDAvtHor)
            darHor = cmdHor.ExecuteReader
            If darHor.HasRows Then
                If darHor.Read Then
                    Try
                        strNomHor = darHor.GetString(1).Trim()
                    Catch Exc As Exception
                        strNomHor = ""
                    End Try
                End If
            End If
        Catch Exc As Exception
            MessageBox.Show(Exc.Message.ToString)
        Finally
            cmdHor.Dispose()
            dapHor.Dispose()
            If darHor IsNot Nothing Then darHor.Close()
        End Try
    End Sub
    Private Sub Inicializar_filtros()
        ' Runs while bLoad is True, so clearing txtLoc here does not trigger a reload.
        txtNombre.Text = ""
        txtLoc.Text = ""
    End Sub
    Private Function PreparaStr(ByVal strValor As String) As String
        Dim strAux As String
        ' A blank or whitespace-only value becomes the unquoted word NULL.
        If strValor.Trim() = "" Then
            Return "NULL"
        Else
            ' Single quotes are doubled and the value is trimmed inside new quotes: "3'A " becomes
            ' '3''A'.
            strAux = Replace(strValor, "'", "''")
            Return "'" & strAux.Trim & "'"
        End If
    End Function
    Private Sub Leer_Parametros()
        Try
            ' bolExisteRegistro becomes True only when a row is actually read.
            bolExisteRegistro = False
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()
            strPrm = "SELECT * FROM AvtPrm WHERE AvtPrm_Cve = " + PreparaStr(strClavePrm)
            cmdAvt = New SqlCommand(strPrm, cnnBDAvt)
            dapAvt.SelectCommand = New SqlCommand(strPrm, cnnBDAvt)
            darAvt = cmdAvt.ExecuteReader
            If darAvt.HasRows Then
                If darAvt.Read Then
                    Try
                        ' Fields are read by position 7 to 11. A failed read falls back to a
                        ' default: thirty "0" characters for modVecAvt, "000" for the location
                        ' number, and empty strings otherwise.
                        modVecAvt = darAvt.GetString(7)
                    Catch Exc As Exception
                        modVecAvt = StrDup(30, "0")
                    End Try
                    Try
                        modNumLoc = darAvt.GetString(8)
                    Catch Exc As Exception
                        modNumLoc = "000"
                    End Try

                    Try
                        modNomLoc = darAvt.GetString(9)
                    Catch Exc As Exception
                        modNomLoc = ""
                    End Try
                    Try
                        modPathUrl = darAvt.GetString(10)
                    Catch Exc As Exception
                        modPathUrl = ""
                    End Try

                    Try
                        modVecSup = darAvt.GetString(11).Trim()
                    Catch Exc As Exception
                        ' modVecSup has no default; a failed read shows the error and leaves the
                        ' previous value.
                        MessageBox.Show(Exc.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                    bolExisteRegistro = True
                End If
            End If
        Catch Exc As Exception
            MessageBox.Show(Exc.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdAvt.Dispose()
            dapAvt.Dispose()
            If darAvt IsNot Nothing Then darAvt.Close()
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()
        End Try
    End Sub
    Private Sub Asignar_Encabezado()
        Try
            ' Picks the header set: set 0 when character 22 of modVecAvt is "1", set 1 when
            ' character 5 is "1", and set 0 otherwise. The chosen values are trimmed into the *2
            ' fields.
            If Mid(modVecAvt, 22, 1) = "1" Then
                modEmp2 = modEmp0.Trim()
                modDom2 = modDom0.Trim()
                modCol2 = modCol0.Trim()
                modCiu2 = modCiu0.Trim()
                modRfc2 = modRfc0.Trim()
            Else
                If Mid(modVecAvt, 5, 1) = "1" Then
                    modEmp2 = modEmp1.Trim()
                    modDom2 = modDom1.Trim()
                    modCol2 = modCol1.Trim()
                    modCiu2 = modCiu1.Trim()
                    modRfc2 = modRfc1.Trim()
                Else
                    modEmp2 = modEmp0.Trim()
                    modDom2 = modDom0.Trim()
                    modCol2 = modCol0.Trim()
                    modCiu2 = modCiu0.Trim()
                    modRfc2 = modRfc0.Trim()
                End If
            End If
        Catch Exc As Exception
        End Try
    End Sub

    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click
        ' Prints whatever the grid shows now, with the current filters.
        Imprimir_Reporte()
    End Sub
End Class
