' Loads a payments view into a grid and fills extra columns on each row with names, a folio and
' totals looked up in other tables. It then filters the rows by name, location and non-zero tip,
' and shows the totals in labels. On load and on every location or card-switch change, Exhibe_grid
' fills dasPlu and binds its default view davPlu. Cargar_Grid then walks the rows and calls
' Leer_Emp, Leer_Plu and Leer_Cta. These helpers pass data through shared fields: strCve goes in,
' and strNol, strNoc, strFol, intPer, intNot, decSub and decIva come out. Printing hands the
' filtered view and the header fields to a report form, then logs the action.
Imports System.Data.SqlClient
Public Class frmAvt_ConsultarPropDet

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    ''' <summary>
    ''' One connection object per lookup, so each helper opens and closes only its own. Leer_Plu
    ''' never opens cnnBDPlu2; it relies on Cargar_Grid having opened it.
    ''' </summary>
    Private claExhibeLogo As New claseExhibeLogo(),
    cnnBDAvt As New SqlConnection(), cnnBDEmp As SqlConnection = New SqlConnection(),
    cnnBDPlu2 As SqlConnection = New SqlConnection(), cnnBDCta As SqlConnection = New SqlConnection(),
    cnnBDAvtCdx As SqlConnection = New SqlConnection(), cnnBDAvtAju As SqlConnection = New SqlConnection(),
    cnnBDAvtCta As SqlConnection = New SqlConnection(), cnnBDAvtMro As SqlConnection = New SqlConnection(),
    cnnBDAvtHor As SqlConnection = New SqlConnection(), cnnBDAvtHrs As SqlConnection = New SqlConnection()
    Private dapPlu As New SqlDataAdapter(), dasPlu As New DataSet(), cmdPlu As New SqlCommand(),
    strPlu As String,
    davPlu As New DataView(), datPlu As New DataTable()
    Private dapEmp As New SqlDataAdapter(), darEmp As SqlDataReader, dasEmp As New DataSet(),
    cmdEmp As New SqlCommand(),
    strEmp As String,
    davEmp As New DataView(), datEmp As New DataTable()
    Private dapPlu2 As New SqlDataAdapter(), darPlu2 As SqlDataReader, dasPlu2 As New DataSet(),
    cmdPlu2 As New SqlCommand(),
    strPlu2 As String,
    davPlu2 As New DataView(), datPlu2 As New DataTable()
    Private dapAvt As New SqlDataAdapter(), dasAvt As New DataSet(), darAvt As SqlDataReader,
    cmdAvt As New SqlCommand(),
    davAvt As New DataView(), strAvt As String
    Private dapCdx As New SqlDataAdapter(), dasCdx As New DataSet(), cmdCdx As New SqlCommand(),
    strCdx As String,
    davCdx As New DataView(), datCdx As New DataTable()
    Private dapAju As New SqlDataAdapter(), dasAju As New DataSet(), cmdAju As New SqlCommand(),
    strAju As String,
    davAju As New DataView(), datAju As New DataTable()
    Private dapCta As New SqlDataAdapter(), darCta As SqlDataReader, dasCta As New DataSet(),
    cmdCta As New SqlCommand(),
    strCta As String,
    davCta As New DataView(), datCta As New DataTable()
    Private dapMro As New SqlDataAdapter(), darMro As SqlDataReader, dasMro As New DataSet(),
    cmdMro As New SqlCommand(),
    strMro As String,
    davMro As New DataView(), datMro As New DataTable()
    Private dapHor As New SqlDataAdapter(), darHor As SqlDataReader, dasHor As New DataSet(),
    cmdHor As New SqlCommand(),
    strHor As String,
    davHor As New DataView(), datHor As New DataTable()
    Private dapHrs As New SqlDataAdapter(), darHrs As SqlDataReader, dasHrs As New DataSet(),
    cmdHrs As New SqlCommand(),
    strHrs As String,
    davHrs As New DataView(), datHrs As New DataTable()
    ''' <summary>
    ''' strClavePrm is the AvtPrm key read by Leer_Parametros.
    ''' </summary>
    Dim claRegSeg As New claseRegistraSeguridad
    Dim strClavePrm As String = "0001"
    Dim strPluToCsv As String = "PLUtoCSV.csv"
    Dim strOrder1 As String = "ORDER1.QUE"
    ''' <summary>
    ''' Scratch fields shared across methods: the lookup helpers return their results here instead
    ''' of as return values, so each result must be copied before the next helper overwrites it.
    ''' </summary>
    Dim dr1, dr2, dr3, dr4 As DataRow
    Dim bolExisteRegistro, bolExisteEmp, bolExisteCta As Boolean
    Dim intI, intJ, intR, intMax, intReg, intK, intLinea, intPer, intNot As Integer
    Dim strFiltro, strFilNombre, strFilLoc, _
    strClave, strClaveX, strLinea, strNombre, strPlu94, _
    strPtr, strCve, strNomMro, strNomHor, strPrm, strNol, strNoc, strFol, strPer, _
    strCvePlu, strCveFol, strCveFolAnt As String
    Dim decTotVta, decTot, decPorc, decImpCat, decImpCta, decAjuCta, decTotAju, _
    decAju, decPorAju, decTotCta, decPor, decSub, decIva, decCam, decProp As Decimal
    Private strFilZro As String
    Private Dg As DataGridTableStyle
    ''' <summary>
    ''' bLoad stays True until Inicializar_filtros has run, so the change handlers fired while the
    ''' filter controls are cleared do no database work.
    ''' </summary>
    Dim bLoad As Boolean = True
    ''' <summary>
    ''' Order matters: filters are cleared under the bLoad guard, then data is loaded and enriched
    ''' once. No RowFilter is set at this point, since every filter is empty.
    ''' </summary>
    Private Sub frmCnt_ConsultaLoc_Load(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles MyBase.Load
        modClaveDep = ""
        Inicializar_filtros()
        bLoad = False
        Exhibe_grid()
        Cargar_Grid()
        Tool_tips()
        modStrSort = ""
        ' Takes the grid's first table style, so the grid must have at least one defined or this
        ' line throws.
        Dg = grdPlu.TableStyles(0)
        ' Only report 59 sets a title and turns off column sorting; Exhibe_grid likewise picks a
        ' source view only for 59.
        Select Case modRep
            Case 59
                Me.Text = "Sistema Auditoría de Ventas - Consultar Propinas por Empleado Detalle" & "   " & modNumLoc.Trim & " " & modNomLoc.Trim
                Dg.AllowSorting = False
        End Select
        lblVta.Text = modDatVenta.ToShortDateString
        Dim contGrid As New claseResizeForm
        contGrid.ResizeForm(Me, mWidht, mHeight)
        ' ResizeGrid takes no arguments, so the grid is placed in the module variable mGrd before
        ' it is called.
        mGrd = grdPlu
        contGrid.ResizeGrid()
        CenterToScreen()
        ' ----------------------------------------------Logo-----------------------------------
        ' Exhibe el logo correspondiente
        '-------------------------------------------------------------------------------------
        Dim claLogoSie As New claseLogoSierra
        claLogoSie.clase_ExhibeLogo()
        ' logo
        Try
            PicLogo.Image = claLogoSie.clase_picLogo1c
        Catch eReport As Exception
        End Try
        ' Icono
        Try
            Me.Icon = claLogoSie.clase_icon
        Catch eIcoReport As Exception
        End Try
        txtNombre.Focus()
    End Sub
    ''' <summary>
    ''' A location change reloads and re-enriches every row rather than only filtering.
    ''' Calcular_Totales runs last, so its location-only totals replace the labels that
    ''' Calcular_Grid wrote.
    ''' </summary>
    Private Sub txtLoc_TextChanged(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles txtLoc.TextChanged
        ' Ejecuta consulta al haber escrito algún caracter en el TextBox
        If Not bLoad Then
            Cursor.Current = Cursors.WaitCursor
            strFilLoc = "(aLoc = " & PreparaStr(txtLoc.Text) & ")"
            Exhibe_grid()
            Cargar_Grid()
            Procesa_grid()
            Calcular_Totales()
            Cursor.Current = Cursors.Default
        End If
    End Sub
    ''' <summary>
    ''' Name filtering only changes the RowFilter on the already-enriched view; aNoc was filled by
    ''' Cargar_Grid, so no query runs.
    ''' </summary>
    Private Sub txtNombre_TextChanged(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles txtNombre.TextChanged
        ' Ejecuta consulta al haber escrito algún caracter en el TextBox
        If Not bLoad Then
            Procesa_grid()
        End If
    End Sub
    Private Sub chkZro_CheckedChanged(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles chkZro.CheckedChanged
        ' Ejecuta consulta al cambiar la casilla
        If Not bLoad Then
            Procesa_grid()
        End If
    End Sub
    ''' <summary>
    ''' The card switch changes the source view (vwPagEmp92 vs vwPagEmp9), so the full reload and
    ''' enrichment must run again.
    ''' </summary>
    Private Sub chkTar_CheckedChanged(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles chkTar.CheckedChanged
        ' Ejecuta consulta al cambiar la casilla
        If Not bLoad Then
            Cursor.Current = Cursors.WaitCursor
            strFilLoc = "(aLoc = " & PreparaStr(txtLoc.Text) & ")"
            Exhibe_grid()
            Cargar_Grid()
            Procesa_grid()
            Calcular_Totales()
            Cursor.Current = Cursors.Default
        End If
    End Sub
    ''' <summary>
    ''' Single and double clicks both select the whole current row; -1 means the grid has no current
    ''' row.
    ''' </summary>
    Private Sub grdPlu_Click(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles grdPlu.DoubleClick, grdPlu.Click
        If grdPlu.CurrentRowIndex <> -1 Then
            grdPlu.Select(grdPlu.CurrentRowIndex)
        End If
    End Sub
    ''' <summary>
    ''' Rebinds the grid because Exhibe_grid may have replaced davPlu with a new table's view.
    ''' </summary>
    Private Sub Procesa_grid()
        Ejecuta_Proceso()
        grdPlu.DataSource = davPlu
        Calcular_Grid()
    End Sub
    ''' <summary>
    ''' Builds the RowFilter from the name, location and non-zero-tip parts, adding each only when
    ''' its control has a value and joining them with AND. Example: name empty, location 5, chkZro
    ''' checked gives "(aLoc = '5') AND (aPro &lt;&gt; '0')"; with all three empty the filter is ""
    ''' and every row shows.
    ''' </summary>
    Private Sub Ejecuta_Proceso()
        strFilNombre = "(aNoc LIKE '*" & EscapaLike(txtNombre.Text) & "*')"
        strFilLoc = "(aLoc = " & PreparaStr(txtLoc.Text) & ")"
        ' PreparaStr receives 0 converted to the string "0", which is not blank, so the part
        ' becomes "(aPro <> '0')".
        strFilZro = "(aPro <> " & PreparaStr(0) & ")"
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
        ' Agrega filtrado de pagos con propina
        If chkZro.Checked = True Then
            If strFiltro = "" Then
                strFiltro = strFilZro
            Else
                strFiltro = strFiltro & " AND " & strFilZro
            End If
        End If
        davPlu.RowFilter = strFiltro
        ' The filter is also kept in modStrFiltro at module level.
        modStrFiltro = strFiltro
    End Sub
    Private Sub Inactivar_campos()
        grdPlu.Enabled = False
    End Sub
    ''' <summary>
    ''' Reads aCve, aDes and aUrl of the current row into module fields; CurrentRowIndex must not be
    ''' -1.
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
    ''' Runs one query chosen by modRep and chkTar, fills a fresh DataSet as table tabPlu, and binds
    ''' its default view. Any error is shown in a message box, and the grid keeps its previous
    ''' source.
    ''' </summary>
    Private Sub Exhibe_grid()
        Try
            ' ****************************PLU**************************
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()
            Select Case modRep
                Case 59
                    If chkTar.Checked = True Then
                        strPlu = "SELECT * FROM vwPagEmp92 "
                    Else
                        strPlu = "SELECT * FROM vwPagEmp9 "
                    End If
            End Select
            dapPlu.SelectCommand = New SqlCommand(strPlu, cnnBDAvt)
            dasPlu = New DataSet()
            ' Rellena dasPlu
            dapPlu.Fill(dasPlu, "tabPlu")
            ' Obtiene una referencia a la tabla existente
            datPlu = dasPlu.Tables("tabPlu")
            If Not (dasPlu Is Nothing) Then
                ' Crea un dateview 
                davPlu = New DataView()
                ' The table's DefaultView replaces the DataView created above; that default view
                ' is what RowFilter and the row totals later act on.
                davPlu = dasPlu.Tables("tabPlu").DefaultView
                grdPlu.DataSource = davPlu
            End If
        Catch eSql As Exception
            MessageBox.Show(eSql.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapPlu.Dispose()
            dasPlu.Dispose()
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' For each loaded row, looks up employee, cashier and item names and the account's folio,
    ''' people, notes and subtotal plus tax. It writes them into the row and derives aPor. It
    ''' indexes table Rows by the view's Count, which matches because the view was just created
    ''' without a filter. Example: aPro 15, subtotal 86.21 and tax 13.79 give aTot 100 and aPor 15.
    ''' </summary>
    Private Sub Cargar_Grid()
        If davPlu.Count > 0 Then
            ' Both connections stay open for the whole loop so the per-row lookups that use them
            ' avoid reopening; they are closed after the last row.
            cnnBDAvtMro.ConnectionString = modstrcnnBDAvt
            cnnBDAvtMro.Open()
            cnnBDPlu2.ConnectionString = modstrcnnBDAvt
            cnnBDPlu2.Open()
            Calcular_Totales()
            For intI = 0 To davPlu.Count - 1
                Try
                    dr1 = dasPlu.Tables("tabPlu").Rows(intI)
                    Try
                        ' Empleado
                        Try
                            ' A missing or null key becomes "", which PreparaPrm sends as DBNull,
                            ' so the lookup finds no row and the names stay empty.
                            strCve = dr1.Item("aMea")
                        Catch eCve As Exception
                            strCve = ""
                        End Try
                        Leer_Emp()
                        ' Copied at once because the cashier and item lookups below reset strNol
                        ' and strNoc.
                        dr1.Item("aNma") = strNol
                        dr1.Item("aNco") = strNoc
                        ' Cajero
                        Try
                            strCve = dr1.Item("aCaj")
                        Catch eCve As Exception
                            strCve = ""
                        End Try
                        Leer_Emp()
                        dr1.Item("aNca") = strNoc
                        ' PLU2
                        Try
                            strCve = dr1.Item("aPlu")
                        Catch eCve As Exception
                            strCve = ""
                        End Try
                        Leer_Plu()
                        dr1.Item("aNol") = strNol
                        dr1.Item("aNoc") = strNoc
                        ' N Folio de la cta
                        Try
                            strCve = dr1.Item("aPtr")
                        Catch eCve As Exception
                            strCve = ""
                        End Try
                        ' With no matching account, the row gets folio "", aPer 1, aNot 1 and aTot
                        ' 0.
                        Leer_Cta()
                        dr1.Item("aFol") = strFol
                        dr1.Item("aPer") = intPer
                        dr1.Item("aNot") = intNot
                        decTot = decSub + decIva
                        dr1.Item("aTot") = decTot
                        ' A zero total would divide by zero, so the tip percentage is forced to 0.
                        If dr1.Item("aTot") = 0 Then
                            decPor = 0
                        Else
                            decPor = (dr1.Item("aPro") / dr1.Item("aTot")) * 100
                        End If
                        dr1.Item("aPor") = decPor
                    Catch eCargaGrid As Exception
                        MessageBox.Show(eCargaGrid.Message.ToString)
                    End Try
                Catch eCargaGrid As Exception
                    MessageBox.Show(eCargaGrid.Message.ToString)
                End Try
            Next
            ' Recomputes the totals over the now-filled aTot column; the resulting tip sum is kept
            ' in modDecProp.
            Calcular_Totales()
            modDecProp = decProp
            cnnBDAvtMro.Close()
            cnnBDAvtMro.Dispose()
            cnnBDPlu2.Close()
            cnnBDPlu2.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Defaults are set first so a missing account leaves folio "", 1 person, 1 note and zero
    ''' amounts. Only the first matching row is read.
    ''' </summary>
    Private Sub Leer_Cta()
        Try
            strFol = ""
            intPer = 1
            intNot = 1
            decSub = 0
            decIva = 0
            bolExisteCta = False
            cnnBDCta.ConnectionString = modstrcnnBDAvt
            cnnBDCta.Open()
            ' Position 22 of the settings string chooses whether the key is matched against
            ' AvtCta_Ptr or AvtCta_Reg.
            If Mid(modVecAvt, 22, 1) = "1" Then
                strCta = "SELECT * FROM AvtCta WHERE AvtCta_Ptr = @Cve"
            Else
                strCta = "SELECT * FROM AvtCta WHERE AvtCta_Reg = @Cve"
            End If
            ' sin orden
            cmdCta = New SqlCommand(strCta, cnnBDCta)
            cmdCta.Parameters.AddWithValue("@Cve", PreparaPrm(strCve))
            dapCta.SelectCommand = New SqlCommand(strCta, cnnBDCta)
            darCta = cmdCta.ExecuteReader()
            If darCta.HasRows Then
                If darCta.Read Then
                    ' Columns are read by ordinal from SELECT *, so the result depends on the
                    ' table's column order. Each read has its own Try so one null or mistyped
                    ' column only falls back to its own default.
                    Try
                        strFol = darCta.GetString(17)
                    Catch e1 As Exception
                        strFol = ""
                    End Try
                    Try
                        intNot = darCta.GetInt32(4)
                    Catch eNot As Exception
                        intNot = 1
                    End Try
                    Try
                        intPer = darCta.GetInt32(5)
                    Catch eNot As Exception
                        intPer = 1
                    End Try
                    Try
                        decSub = darCta.GetDecimal(10)
                    Catch eNot As Exception
                        decSub = 0
                    End Try
                    Try
                        decIva = darCta.GetDecimal(11)
                    Catch eNot As Exception
                        decIva = 0
                    End Try
                    ' Camarera
                    Try
                        decCam = darCta.GetDecimal(13)
                    Catch eNot As Exception
                        decCam = 0
                    End Try
                    bolExisteCta = True
                End If
                bolExisteCta = True
            End If
        Catch eCarga As Exception
            MessageBox.Show(eCarga.Message.ToString)
        Finally
            cmdCta.Dispose()
            dapCta.Dispose()
            If darCta IsNot Nothing Then darCta.Close()
            cnnBDCta.Close()
            cnnBDCta.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Position 1 is the long name, 2 the short name. Both are reset before the query.
    ''' </summary>
    Private Sub Leer_Emp()
        ' Opens and closes its own connection on every call, so the grid load makes two employee
        ' round trips per row.
        Try
            strNol = ""
            strNoc = ""
            bolExisteEmp = False
            cnnBDEmp.ConnectionString = modstrcnnBDAvt
            cnnBDEmp.Open()
            strEmp = "SELECT * FROM AvtEmp WHERE AvtEmp_Cve = @Cve"
            cmdEmp = New SqlCommand(strEmp, cnnBDEmp)
            cmdEmp.Parameters.AddWithValue("@Cve", PreparaPrm(strCve))
            dapEmp.SelectCommand = New SqlCommand(strEmp, cnnBDEmp)
            darEmp = cmdEmp.ExecuteReader()
            If darEmp.HasRows Then
                If darEmp.Read Then
                    Try
                        strNol = darEmp.GetString(1)
                    Catch e1 As Exception
                        strNol = ""
                    End Try
                    Try
                        strNoc = darEmp.GetString(2)
                    Catch e1 As Exception
                        strNoc = ""
                    End Try
                    bolExisteEmp = True
                End If
                bolExisteEmp = True
            End If
        Catch eCarga As Exception
            MessageBox.Show(eCarga.Message.ToString)
        Finally
            cmdEmp.Dispose()
            dapEmp.Dispose()
            If darEmp IsNot Nothing Then darEmp.Close()
            cnnBDEmp.Close()
            cnnBDEmp.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Loads vwPagos rows with non-zero aPro and sums aPro into decProp.
    ''' </summary>
    Private Sub Exhibe_Cta()
        Try
            cnnBDAvtCta.ConnectionString = modstrcnnBDAvt
            cnnBDAvtCta.Open()
            ' Carga Cta
            strCta = "SELECT * FROM vwPagos WHERE aPro <> " & PreparaStr(0)
            dapCta.SelectCommand = New SqlCommand(strCta, cnnBDAvtCta)
            dasCta = New DataSet()
            ' Rellena dasCta
            dapCta.Fill(dasCta, "tabCta")
            ' Obtiene una referencia a la tabla existente
            datCta = dasCta.Tables("tabCta")
            If Not (dasCta Is Nothing) Then
                ' Crea un dateview 
                davCta = New DataView()
                davCta = dasCta.Tables("tabCta").DefaultView
            End If
        Catch eSql As Exception
            MessageBox.Show(eSql.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCta.Dispose()
            dasCta.Dispose()
            cnnBDAvtCta.Close()
            cnnBDAvtCta.Dispose()
        End Try
        strFiltro = ""
        Try
            ' With no rows SUM yields DBNull, the conversion throws, and decProp falls back to 0.
            decProp = datCta.Compute("SUM(aPro)", strFiltro)
        Catch eCargaGrid As Exception
            decProp = 0
        End Try
    End Sub
    ''' <summary>
    ''' Sums aPro and aTot over the whole table, filtered only by location and not by name or the
    ''' zero-tip box, while the record count comes from the filtered view.
    ''' </summary>
    Private Sub Calcular_Totales()
        If txtLoc.Text = "" Then
            strFiltro = ""
        Else
            strFiltro = strFilLoc
        End If
        Try
            ' SUM over no matching rows returns DBNull; the conversion throws and the total falls
            ' back to 0.
            decProp = datPlu.Compute("SUM(aPro)", strFiltro)
        Catch eCargaGrid As Exception
            decProp = 0
        End Try
        Try
            decTotVta = datPlu.Compute("SUM(aTot)", strFiltro)
        Catch eCargaGrid As Exception
            decTotVta = 0
        End Try

        lblReg.Text = davPlu.Count.ToString
        lblImp.Text = Format(decTotVta, "#,##0.00").ToString
        lblCan.Text = Format(decProp, "#,##0.00").ToString

        ' Example: tips 150 over sales 1000 display as "15.0"; zero sales display "0.0" instead of
        ' dividing.
        If decTotVta = 0 Then
            lblPorc.Text = Format(0, "##0.0").ToString
        Else
            lblPorc.Text = Format((decProp / decTotVta) * 100, "##0.0").ToString
        End If
    End Sub
    ''' <summary>
    ''' Sums aPro and aTot over only the rows the current filter shows, so labels match what is
    ''' visible. It moves the grid's current row through every row, leaving it on the last one.
    ''' Cells that fail to convert, such as nulls, are skipped.
    ''' </summary>
    Private Sub Calcular_Grid()
        If txtLoc.Text = "" Then
            strFiltro = ""
        Else
            strFiltro = strFilLoc
        End If
        decProp = 0
        decTotVta = 0
        For intK = 0 To davPlu.Count - 1
            grdPlu.CurrentRowIndex = intK
            grdPlu.UnSelect(intK)
            Try
                decProp = decProp + davPlu.Item(grdPlu.CurrentRowIndex)("aPro")
            Catch eCargaGrid As Exception
            End Try
            Try
                decTotVta = decTotVta + davPlu.Item(grdPlu.CurrentRowIndex)("aTot")
            Catch eCargaGrid As Exception
            End Try

        Next
        lblReg.Text = davPlu.Count.ToString
        lblCan.Text = Format(decProp, "#,##0.00").ToString
        lblImp.Text = Format(decTotVta, "#,##0.00").ToString
        If decTotVta = 0 Then
            lblPorc.Text = Format(0, "##0.0").ToString
        Else
            lblPorc.Text = Format((decProp / decTotVta) * 100, "##0.0").ToString
        End If
    End Sub
    ''' <summary>
    ''' Uses cnnBDPlu2 without opening or closing it, so it works only while Cargar_Grid holds that
    ''' connection open. Names come back trimmed and stay "" when no row matches.
    ''' </summary>
    Private Sub Leer_Plu()
        Try
            strNol = ""
            strNoc = ""
            strPlu2 = "SELECT * FROM AvtCpc WHERE AvtCpc_Plu = @Plu"
            cmdPlu2 = New SqlCommand(strPlu2, cnnBDPlu2)
            cmdPlu2.Parameters.AddWithValue("@Plu", PreparaPrm(strCve))
            dapPlu2.SelectCommand = New SqlCommand(strPlu2, cnnBDPlu2)
            darPlu2 = cmdPlu2.ExecuteReader()
            If darPlu2.HasRows Then
                If darPlu2.Read Then
                    Try
                        strNol = darPlu2.GetString(1).Trim
                    Catch e1 As Exception
                        strNol = ""
                    End Try
                    Try
                        strNoc = darPlu2.GetString(2).Trim
                    Catch e1 As Exception
                        strNoc = ""
                    End Try
                End If
            End If
        Catch eCarga As Exception
            MessageBox.Show(eCarga.Message.ToString)
        Finally
            cmdPlu2.Dispose()
            dapPlu2.Dispose()
            If darPlu2 IsNot Nothing Then darPlu2.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Scans the CSV line by line for the first line whose first five characters, trimmed, equal
    ''' strClave. It takes characters 20 to 43 as the name, and leaves strNombre "" when none
    ''' matches. strClave must not be Nothing. File number 1 is fixed, and the Finally closes it
    ''' even after the early Exit Sub.
    ''' </summary>
    Private Sub LeerNombre_Plu()
        strNombre = ""
        Try
            FileOpen(1, mstrPathAvt & "\" & strPluToCsv, OpenMode.Input)
            Do While Not EOF(1)
                strLinea = LineInput(1)
                intK = Val(Mid(strLinea, 1, 1))
                ' obtiene clave
                strClaveX = (Mid(strLinea, 1, 5))
                ' obtiene nombre
                If strClave.Trim = strClaveX.Trim Then
                    strNombre = Mid(strLinea, 20, 24).Trim
                    FileClose(1)
                    Exit Sub
                End If
                intLinea = intLinea + 1
            Loop
        Catch eCarga As Exception
            MessageBox.Show(eCarga.Message)
        Finally
            FileClose(1)
        End Try
    End Sub
    ''' <summary>
    ''' Uses cnnBDAvtMro without opening it, so the caller must have it open. strNomMro is not
    ''' cleared first, so with no match it keeps its previous value.
    ''' </summary>
    Private Sub LeerNombre_Mesero()
        Try
            strMro = "SELECT * FROM AvtEmp WHERE AvtEmp_Cve = @Cve"
            cmdMro = New SqlCommand(strMro, cnnBDAvtMro)
            cmdMro.Parameters.AddWithValue("@Cve", PreparaPrm(strClave))
            dapMro.SelectCommand = New SqlCommand(strMro, cnnBDAvtMro)
            darMro = cmdMro.ExecuteReader()
            If darMro.HasRows Then
                If darMro.Read Then
                    Try
                        strNomMro = darMro.GetString(1).Trim
                    Catch e1 As Exception
                        strNomMro = ""
                    End Try
                End If
            End If
        Catch eCargaGrid As Exception
            MessageBox.Show(eCargaGrid.Message.ToString)
        Finally

            cmdMro.Dispose()
            dapMro.Dispose()
            If darMro IsNot Nothing Then darMro.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Same pattern as the waiter lookup: the caller must open cnnBDAvtHor first, and strNomHor
    ''' keeps its prior value when no row matches.
    ''' </summary>
    Private Sub LeerNombre_Hora()
        Try
            strHor = "SELECT * FROM AvtHor WHERE AvtHor_Cve = @Cve"
            cmdHor = New SqlCommand(strHor, cnnBDAvtHor)
            cmdHor.Parameters.AddWithValue("@Cve", PreparaPrm(strClave))
            dapHor.SelectCommand = New SqlCommand(strHor, cnnBDAvtHor)
            darHor = cmdHor.ExecuteReader()
            If darHor.HasRows Then
                If darHor.Read Then
                    Try
                        strNomHor = darHor.GetString(1).Trim
                    Catch e1 As Exception
                        strNomHor = ""
                    End Try
                End If
            End If
        Catch eCargaGrid As Exception
            MessageBox.Show(eCargaGrid.Message.ToString)
        Finally
            cmdHor.Dispose()
            dapHor.Dispose()
            If darHor IsNot Nothing Then darHor.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Setting these controls fires their change handlers, so callers must keep bLoad True while
    ''' this runs.
    ''' </summary>
    Private Sub Inicializar_filtros()
        txtNombre.Text = ""
        txtLoc.Text = ""


        chkZro.Checked = False
        chkTar.Checked = False

    End Sub
    ''' <summary>
    ''' Turns text into a quoted literal for RowFilter and Compute expressions. Blank text gives
    ''' NULL; otherwise quotes are doubled and the value is trimmed and wrapped, so O'Hara becomes
    ''' 'O''Hara'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            PreparaStr = "NULL"
        Else
            strValor = Replace(strValor, "'", "''")
            PreparaStr = "'" & strValor.Trim & "'"
        End If
    End Function
    ''' <summary>
    ''' Prepares a value for a SqlCommand parameter: Nothing or blank becomes DBNull, and anything
    ''' else is trimmed.
    ''' </summary>
    Private Function PreparaPrm(ByVal strValor As String) As Object
        If strValor Is Nothing OrElse strValor.Trim = "" Then
            PreparaPrm = DBNull.Value
        Else
            PreparaPrm = strValor.Trim
        End If
    End Function
    ''' <summary>
    ''' Reads the AvtPrm row keyed "0001" into module settings. A failed read falls back to
    ''' defaults, such as 30 zeros for modVecAvt so position checks see "0", and "000" for the
    ''' location number.
    ''' </summary>
    Private Sub Leer_Parametros()
        Try
            bolExisteRegistro = False
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()
            strPrm = "SELECT * FROM AvtPrm WHERE AvtPrm_Cve = @Cve"
            cmdAvt = New SqlCommand(strPrm, cnnBDAvt)
            cmdAvt.Parameters.AddWithValue("@Cve", PreparaPrm(strClavePrm))
            dapAvt.SelectCommand = New SqlCommand(strPrm, cnnBDAvt)
            darAvt = cmdAvt.ExecuteReader()
            If darAvt.HasRows Then
                If darAvt.Read Then
                    Try
                        modVecAvt = darAvt.GetString(7)
                    Catch eCveAnt As Exception
                        modVecAvt = StrDup(30, "0")
                    End Try
                    Try
                        modNumLoc = darAvt.GetString(8)
                    Catch eLoc As Exception
                        modNumLoc = "000"
                    End Try
                    Try
                        modNomLoc = darAvt.GetString(9)
                    Catch eUrl As Exception
                        modNomLoc = ""
                    End Try
                    Try
                        modPathUrl = darAvt.GetString(10)
                    Catch eUrl As Exception
                        modPathUrl = ""
                    End Try
                    Try
                        modVecSup = darAvt.GetString(11).Trim
                    Catch eCom As Exception
                        ' A failure here shows a message, and modVecSup keeps its earlier value.
                        MessageBox.Show(eCom.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                    bolExisteRegistro = True
                End If
            End If
        Catch eSql As Exception
            MessageBox.Show(eSql.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdAvt.Dispose()
            dapAvt.Dispose()
            If darAvt IsNot Nothing Then darAvt.Close()
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Picks the report header set from the settings string: position 22 set to "1" forces set 0.
    ''' Otherwise position 5 set to "1" picks set 1, and anything else picks set 0. Example: "1" at
    ''' 5 and "0" at 22 picks set 1.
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
        Catch eSql As Exception
        End Try
    End Sub

    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles ImprimirToolStripButton.Click

        Cursor.Current = Cursors.WaitCursor
        ' Any exception is shown and ends the handler, skipping every later step including the log
        ' entry.
        Try
            ' Es necesario Asignar_Encabezado porque el Click no pasa por activate
            Asignar_Encabezado()
            ' Example: location 5 becomes "Loc: 5"; an empty location stays empty in both the
            ' report and the log text.
            modLoca = txtLoc.Text
            If modLoca <> "" Then
                modLoca = "Loc: " & modLoca
            End If
            ' *************
            If chkTar.Checked = True Then
                modTarjeta = "SOLO TARJETAS DE CREDITO"
            Else
                modTarjeta = ""
            End If
            ' The report gets the filtered view itself, so it prints the rows the grid currently
            ' shows.
            modDataView = davPlu
            modFecha = modDatVenta.ToShortDateString
            Dim frmI As New frmAvt_ImpReportes
            frmI.ShowDialog()
            frmI.Dispose()

            ' Registra seguridad
            strTipo = "R"
            Select Case modRep
                Case 59
                    strActividad = "Reporte: Propinas por Empleado Detalle " & modDatVenta.ToShortDateString & _
                    "   " & modLoca
            End Select
            Registra_seguridad()

        Catch eCargaGrid As Exception
            MessageBox.Show(eCargaGrid.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Cursor.Current = Cursors.Default
    End Sub

End Class
