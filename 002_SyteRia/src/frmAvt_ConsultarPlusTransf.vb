' Shows a grid of transferred PLU records read from the vwPlt view, fills in product and employee
' names row by row, and lets the user filter by name and location, see a record count and an
' amount total, and print the filtered list. On load, Exhibe_grid fills the dataset and binds
' davPlu, and Cargar_Grid then writes looked-up names into the table rows through the Leer_
' routines. Those routines pass their results back through form fields such as strCve, strNol and
' strNoc, not through parameters and return values. Typing in either filter box rebuilds
' davPlu.RowFilter and re-sums the visible rows. Printing hands the current view and header data
' to another form through module-level variables and then logs the action.
Imports System.Data
Imports System.Data.SqlClient
Public Class frmAvt_ConsultarPlusTransf
    Private claExhibeLogo As New SyteRia.claseExhibeLogo
    '''''''''''''''''''''''''''''''
    'conexiones a bds requeridas
    '''''''''''''''''''''''''''''''
    Dim cnnBDAvt As New SqlConnection
    ''' <summary>
    ''' Each lookup routine runs its reader on its own connection. Cargar_Grid opens the ones it
    ''' needs before its loop and closes and disposes them after it, so a lookup called outside that
    ''' window finds its connection closed.
    ''' </summary>
    Dim cnnBDEmp As New SqlConnection
    Dim cnnBDPlu2 As New SqlConnection
    Dim cnnBDCta As New SqlConnection
    Dim cnnBDCta2 As New SqlConnection
    Dim cnnBDAvtCdx As New SqlConnection
    Dim cnnBDAvtAju As New SqlConnection
    Dim cnnBDAvtCta As New SqlConnection
    Dim cnnBDAvtMro As New SqlConnection
    Dim cnnBDAvtHor As New SqlConnection
    Dim cnnBDAvtHrs As New SqlConnection
    '''''''''''''''''''''''''''''''''''
    'estructura de datos para datagrid
    '''''''''''''''''''''''''''''''''''
    Dim dapPlu As New SqlDataAdapter
    ''' <summary>
    ''' dasPlu holds the filled "tabPlu" table. davPlu is that table's DefaultView and is the grid's
    ''' data source, so the row filter set on davPlu decides which rows are shown, counted and
    ''' printed.
    ''' </summary>
    Dim dasPlu As New DataSet
    Dim cmdPlu As New SqlCommand
    Dim strPlu As String
    Dim davPlu As New DataView
    Dim datPlu As New DataTable
    '''''''''''''''''''''''''''''''''''
    'estructura de datos para datagrid
    '''''''''''''''''''''''''''''''''''
    Dim dapPlu2 As New SqlDataAdapter
    Dim darPlu2 As SqlDataReader
    Dim dasPlu2 As New DataSet
    Dim cmdPlu2 As New SqlCommand
    Dim strPlu2 As String
    Dim davPlu2 As New DataView
    Dim datPlu2 As New DataTable
    '''''''''''''''''''''''''''''''''''
    'estructura de datos para datagrid
    '''''''''''''''''''''''''''''''''''
    Dim dapEmp As New SqlDataAdapter
    Dim darEmp As SqlDataReader
    Dim dasEmp As New DataSet
    Dim cmdEmp As New SqlCommand
    Dim strEmp As String
    Dim davEmp As New DataView
    Dim datEmp As New DataTable
    '''''''''''''''''''''''''''''''''''
    'estructura de datos para datagrid
    '''''''''''''''''''''''''''''''''''
    Dim dapAvt As New SqlDataAdapter
    Dim dasAvt As New DataSet
    Dim darAvt As SqlDataReader
    Dim cmdAvt As New SqlCommand
    Dim davAvt As New DataView
    Dim strAvt As String
    '''''''''''''''''''''''''
    'estructura para lectura de caídas
    '''''''''''''''''''''''''
    Dim dapCdx As New SqlDataAdapter
    Dim dasCdx As New DataSet
    Dim cmdCdx As New SqlCommand
    Dim strCdx As String
    Dim davCdx As New DataView
    Dim datCdx As New DataTable
    '''''''''''''''''''''''''
    'estructura para lectura de caídas
    '''''''''''''''''''''''''
    Dim dapAju As New SqlDataAdapter
    Dim dasAju As New DataSet
    Dim cmdAju As New SqlCommand
    Dim strAju As String
    Dim davAju As New DataView
    Dim datAju As New DataTable
    ''''''''''''''''''''''''''
    'estructura para Cta
    ''''''''''''''''''''''''''
    Dim dapCta As New SqlDataAdapter
    Dim darCta As SqlDataReader
    Dim dasCta As New DataSet
    Dim cmdCta As New SqlCommand
    Dim strCta As String
    Dim davCta As New DataView
    Dim datCta As New DataTable
    ''''''''''''''''''''''''''
    'estructura para Cta2
    ''''''''''''''''''''''''''
    Dim dapCta2 As New SqlDataAdapter
    Dim darCta2 As SqlDataReader
    Dim dasCta2 As New DataSet
    Dim cmdCta2 As New SqlCommand
    Dim strCta2 As String
    Dim davCta2 As New DataView
    Dim datCta2 As New DataTable
    ''''''''''''''''''''''''''
    'estructura para Mires
    ''''''''''''''''''''''''''
    Dim dapMro As New SqlDataAdapter
    Dim darMro As SqlDataReader
    Dim dasMro As New DataSet
    Dim cmdMro As New SqlCommand
    Dim strMro As String
    Dim davMro As New DataView
    Dim datMro As New DataTable
    ''''''''''''''''''''''''''
    'estructura para Hora
    ''''''''''''''''''''''''''
    Dim dapHor As New SqlDataAdapter
    Dim darHor As SqlDataReader
    Dim dasHor As New DataSet
    Dim cmdHor As New SqlCommand
    Dim strHor As String
    Dim davHor As New DataView
    Dim datHor As New DataTable
    ''''''''''''''''''''''''''
    'estructura para Hora
    ''''''''''''''''''''''''''
    Dim dapHrs As New SqlDataAdapter
    Dim darHrs As SqlDataReader
    Dim dasHrs As New DataSet
    Dim cmdHrs As New SqlCommand
    Dim strHrs As String
    Dim davHrs As New DataView
    Dim datHrs As New DataTable
    '''''''''''''''''''''''''
    'registro de acceso
    '''''''''''''''''''''''''
    Dim claRegSeg As New SyteRia.claseRegistraSeguridad
    Dim strClavePrm As String = "0001"
    Dim strPluToCsv As String = "PLUtoCSV.csv"
    Dim strOrder1 As String = "ORDER1.QUE"
    Dim dr1 As DataRow
    Dim dr2 As DataRow
    Dim dr3 As DataRow
    Dim dr4 As DataRow
    Dim bolExisteRegistro As Boolean
    Dim bolExisteEmp As Boolean
    Dim bolExisteCta As Boolean
    Dim bolExistePlu2 As Boolean
    Dim intI, intJ, intR, intMax, intReg, intK As Integer
    Dim intLinea, intPer As Integer
    Dim strFiltro, strFilNombre, strFilLoc As String
    Dim strClave As String
    Dim strClaveX As String
    Dim strLinea As String
    Dim strNombre As String
    Dim strPlu94 As String
    Dim strPtr As String
    Dim strCve As String
    Dim strNomMro, strNomHor As String
    Dim strPrm As String
    Dim strNol, strNoc, strFol, strPer As String
    Dim strCvePlu, strCveFol, strCveFolAnt, strNumCaj As String
    Dim decTotVta, decTot, decPorc As Decimal
    Dim decImpCat, decImpCta As Decimal
    Dim decAjuCta, decTotAju As Decimal
    Dim decAju, decPorAju As Decimal
    Dim decTotCta, decPor As Decimal
    Dim decSub, decIva, decCam As Decimal
    Dim decProp As Decimal
    Dim strFilZro, strNumMro As String
    '''''''''''''''''''''''''''''''''''''
    'configura estructura del datagrid
    '''''''''''''''''''''''''''''''''''''
    Dim Dg As DataGridTableStyle
    ''' <summary>
    ''' Stays True until the filter boxes have been cleared during load. This keeps the TextChanged
    ''' events fired by that clearing from filtering a grid that has not been filled yet.
    ''' </summary>
    Dim bLoad As Boolean = True
    '''''''''''''''''''
    'CARGA DE FORMA
    '''''''''''''''''''
    Private Sub frmCnt_ConsultaLoc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        modClaveDep = ""
        ' Order matters here. The boxes are cleared while bLoad still blocks filtering, and the
        ' data is filled and bound before Cargar_Grid walks davPlu.
        Inicializar_filtros()
        bLoad = False
        Exhibe_grid()
        Cargar_Grid()
        Tool_tips()
        modStrSort = ""
        '''''''''''''''''''''''''''''''
        'configura estructura del datagrid
        '''''''''''''''''''''''''''''''''
        Dg = grdPlu.TableStyles(0)
        ' Only report code 64 is handled. For any other modRep the title and sorting keep their
        ' designer values, and Exhibe_grid runs with no query text.
        Select Case modRep
            Case 64
                Me.Text = "Sistema Auditoría de Ventas - Consultar Plus Transferidos   " & modNumLoc.Trim & " " & modNomLoc.Trim
                Dg.AllowSorting = True
        End Select
        lblVta.Text = modDatVenta.ToShortDateString
        ''''''''''''''''''''''''''''''''''''
        Dim sonride As New claseResizeForm
        sonride.ResizeForm(Me, mWidht, mHeight)
        mGrd = grdPlu
        sonride.ResizeGrid()
        CenterToScreen()
        Dim Logo As New claseLogoSierra
        Logo.clase_ExhibeLogo()
        ' The logo and icon are optional; a failure loading either one is ignored so the form
        ' still opens.
        Try
            PicLogo.Image = Logo.clase_picLogo1c
        Catch ex As Exception
        End Try
        Try
            Me.Icon = Logo.clase_icon
        Catch ex As Exception
        End Try
        txtNombre.Focus()
    End Sub
    ''' <summary>
    ''' Once loading is done, every keystroke in either filter box rebuilds the filter and re-sums
    ''' the visible rows.
    ''' </summary>
    Private Sub txtLoc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLoc.TextChanged
        If Not bLoad Then
            Procesa_grid()
        End If
    End Sub
    Private Sub txtNombre_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged
        If Not bLoad Then
            Procesa_grid()
        End If
    End Sub
    Private Sub chkZro_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not bLoad Then
            Procesa_grid()
        End If
    End Sub
    ''' <summary>
    ''' Reloads from the database, redoes the name lookups, then reapplies filters and totals.
    ''' strFilLoc is rebuilt first because Cargar_Grid calls Calcular_Totales, which reads it,
    ''' before Procesa_grid rebuilds it.
    ''' </summary>
    Private Sub chkTar_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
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
    Private Sub grdPlu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdPlu.Click, grdPlu.DoubleClick
        ' Clicking or double-clicking highlights the whole current row. CurrentRowIndex is -1 when
        ' there is no current row, and that case is skipped.
        If grdPlu.CurrentRowIndex <> -1 Then grdPlu.Select(grdPlu.CurrentRowIndex)
    End Sub
    Private Sub Procesa_grid()
        Ejecuta_Proceso()
        ' A new binding rebuilds the grid's rows; a refiltered view keeps the old row count under Mono.
        grdPlu.DataSource = Nothing
        grdPlu.DataSource = davPlu
        ' Runs last because it walks the rows of the view just rebound to the grid.
        Calcular_Grid()
    End Sub
    Private Sub Ejecuta_Proceso()
        ' Each clause uses DataView expression syntax, where * is the LIKE wildcard, so the name
        ' clause is a contains-match on aNol.
        strFilNombre = "(aNol LIKE '*" & EscapaLike(txtNombre.Text) & "*')"
        strFilLoc = "(aLoc = " & PreparaStr(txtLoc.Text) & ")"
        strFilZro = "(aPro <> " & PreparaStr(0) & ")"
        ' Blank boxes add no clause, and two clauses are joined with AND. For example, location "
        ' 12 " alone gives (aLoc = '12'), while both boxes blank give an empty filter that shows
        ' every row.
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
    Private Sub Asigna_campos()
        ' The index is a position in the filtered view, not in the table. It fails when no row is
        ' current, because CurrentRowIndex is then -1.
        modClavePlu = davPlu(grdPlu.CurrentRowIndex)("aCve").ToString.Trim
        modNombrePlu = davPlu(grdPlu.CurrentRowIndex)("aDes").ToString.Trim
        modUrl = davPlu(grdPlu.CurrentRowIndex)("aUrl").ToString.Trim
    End Sub
    Private Sub Tool_tips()
        ToolTip1.SetToolTip(grdPlu, "Doble click en registro para insertar" & Chr(13) & "Click en columna para ordenar")
    End Sub
    '*******************************************
    'Inicia procedimiento de DESPLIEGUE DE GRID
    '*******************************************
    Private Sub Exhibe_grid()
        ' Replaces dasPlu and davPlu on each call, so earlier filters and name fills are lost and
        ' must be reapplied by the caller, as chkTar_CheckedChanged does. Finally closes the
        ' connection whether or not the fill succeeded.
        Try
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()
            Select Case modRep
                Case 64
                    strPlu = "SELECT * FROM vwPlt "
            End Select
            dapPlu.SelectCommand = New SqlCommand(strPlu, cnnBDAvt)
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
    Private Sub Cargar_Grid()
        ' Looked-up names are written straight into the DataTable rows so the grid and the aNol
        ' name filter can use them; no update is sent back to the database here.
        If Not davPlu.Count = 0 Then
            cnnBDAvtMro.ConnectionString = modstrcnnBDAvt
            cnnBDAvtMro.Open()
            cnnBDCta.ConnectionString = modstrcnnBDAvt
            cnnBDCta.Open()
            cnnBDCta2.ConnectionString = modstrcnnBDAvt
            cnnBDCta2.Open()
            cnnBDEmp.ConnectionString = modstrcnnBDAvt
            cnnBDEmp.Open()
            cnnBDPlu2.ConnectionString = modstrcnnBDAvt
            cnnBDPlu2.Open()
            ' Loops to davPlu.Count but reads table rows by position. These match only while the
            ' view has no filter, which holds right after Exhibe_grid installs a fresh default
            ' view.
            For intI = 0 To davPlu.Count - 1
                Try
                    dr1 = dasPlu.Tables("tabPlu").Rows(intI)
                    ' A null key cannot convert to String and falls back to "". ValorParametro
                    ' turns that into DBNull, so the lookup finds nothing and the names stay
                    ' blank.
                    Try
                        strCve = dr1.Item("aPlu")
                    Catch ex As Exception
                        strCve = ""
                    End Try
                    Leer_Plu()
                    dr1.Item("aNol") = strNol
                    dr1.Item("aNoc") = strNoc
                    Try
                        strCve = dr1.Item("aMen")
                    Catch ex As Exception
                        strCve = ""
                    End Try
                    ' Leer_Emp leaves the short name in strNoc, so one routine serves both the
                    ' aMen and aMre columns. Each result is copied out before the next lookup
                    ' overwrites it.
                    Leer_Emp()
                    dr1.Item("aNen") = strNoc
                    Try
                        strCve = dr1.Item("aMre")
                    Catch ex As Exception
                        strCve = ""
                    End Try
                    Leer_Emp()
                    dr1.Item("aNre") = strNoc
                Catch exP As Exception
                    MessageBox.Show(exP.Message.ToString)
                End Try
            Next
            Calcular_Totales()
            ''''''''''''
            cnnBDAvtMro.Close()
            cnnBDAvtMro.Dispose()
            cnnBDCta.Close()
            cnnBDCta.Dispose()
            cnnBDCta2.Close()
            cnnBDCta2.Dispose()
            cnnBDEmp.Close()
            cnnBDEmp.Dispose()
            cnnBDPlu2.Close()
            cnnBDPlu2.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Reads the first AvtCta row for strCve and spreads its columns by ordinal into form fields;
    ''' the ordinals depend on the table's column order because the query uses SELECT *. Each field
    ''' falls back to empty text, 0 or intPer 1 when its value is null or of another type. strFol
    ''' and intPer are reset first, but decSub, decIva, decCam, strNumMro and strNumCaj keep their
    ''' old values when no row matches.
    ''' </summary>
    Private Sub Leer_Cta()
        '''''''''''''''''''''''''''''''''
        'selecciona folio de cuenta
        '''''''''''''''''''''''''''''''''
        Try
            strFol = ""
            intPer = 1
            bolExisteCta = False
            strCta = "SELECT * FROM AvtCta WHERE AvtCta_Reg = @Cve"
            cmdCta = New SqlCommand(strCta, cnnBDCta)
            cmdCta.Parameters.AddWithValue("@Cve", ValorParametro(strCve))
            dapCta.SelectCommand = New SqlCommand(strCta, cnnBDCta)
            darCta = cmdCta.ExecuteReader
            ' bolExisteCta becomes True whenever the query returns rows, even if Read fails.
            If darCta.HasRows Then
                If darCta.Read Then
                    'se toma clave de cuenta original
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
                    Try
                        strNumCaj = darCta.GetString(16).Trim
                    Catch ex As Exception
                        strNumCaj = ""
                    End Try
                    bolExisteCta = True
                End If
                bolExisteCta = True
            End If
        Catch exp As Exception
            MessageBox.Show(exp.Message.ToString)
        Finally
            cmdCta.Dispose()
            dapCta.Dispose()
            ' Closing the reader frees cnnBDCta for the next command on that connection.
            If darCta IsNot Nothing Then darCta.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Looks up AvtPlu by register key and takes only column 18 into strPtr. It sets bolExisteCta,
    ''' the same flag Leer_Cta uses, and leaves strPtr unchanged when no row matches.
    ''' </summary>
    Private Sub Leer_Cta2()
        Try
            strFol = ""
            intPer = 1
            bolExisteCta = False
            strCta2 = "SELECT * FROM AvtPlu WHERE AvtPlu_Reg = @Cve"
            cmdCta2 = New SqlCommand(strCta2, cnnBDCta2)
            cmdCta2.Parameters.AddWithValue("@Cve", ValorParametro(strCve))
            dapCta2.SelectCommand = New SqlCommand(strCta2, cnnBDCta2)
            darCta2 = cmdCta2.ExecuteReader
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
        Catch exp As Exception
            MessageBox.Show(exp.Message.ToString)
        Finally
            cmdCta2.Dispose()
            dapCta2.Dispose()
            If darCta2 IsNot Nothing Then darCta2.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Returns columns 1 and 2 of the first matching AvtCpc row in strNol and strNoc. Both are
    ''' cleared first, so a missing product leaves blank names in the grid row.
    ''' </summary>
    Private Sub Leer_Plu()
        '''''''''''''''''''''''''''''''''
        'selecciona nombre del plu
        '''''''''''''''''''''''''''''''''
        Try
            strNol = ""
            strNoc = ""
            bolExistePlu2 = False
            strPlu2 = "SELECT * FROM AvtCpc WHERE AvtCpc_Plu = @Cve"
            cmdPlu2 = New SqlCommand(strPlu2, cnnBDPlu2)
            cmdPlu2.Parameters.AddWithValue("@Cve", ValorParametro(strCve))
            dapPlu2.SelectCommand = New SqlCommand(strPlu2, cnnBDPlu2)
            darPlu2 = cmdPlu2.ExecuteReader
            If darPlu2.HasRows Then
                If darPlu2.Read Then
                    Try
                        strNol = darPlu2.GetString(1)
                    Catch ex As Exception
                        strNol = ""
                    End Try
                    Try
                        strNoc = darPlu2.GetString(2)
                    Catch ex As Exception
                        strNoc = ""
                    End Try
                    bolExistePlu2 = True
                End If
                bolExistePlu2 = True
            End If
        Catch exp As Exception
            MessageBox.Show(exp.Message.ToString)
        Finally
            cmdPlu2.Dispose()
            dapPlu2.Dispose()
            If darPlu2 IsNot Nothing Then darPlu2.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Only strNoc is cleared up front. strNol is overwritten only when a row is found, so after a
    ''' miss it still holds the previous lookup's value.
    ''' </summary>
    Private Sub Leer_Emp()
        '''''''''''''''''''''''''''''''''
        'selecciona nombre del empleado
        '''''''''''''''''''''''''''''''''
        Try
            strNoc = ""
            bolExisteEmp = False
            strEmp = "SELECT * FROM AvtEmp WHERE AvtEmp_Cve = @Cve"
            cmdEmp = New SqlCommand(strEmp, cnnBDEmp)
            cmdEmp.Parameters.AddWithValue("@Cve", ValorParametro(strCve))
            dapEmp.SelectCommand = New SqlCommand(strEmp, cnnBDEmp)
            darEmp = cmdEmp.ExecuteReader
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
                    bolExisteEmp = True
                End If
                bolExisteEmp = True
            End If
        Catch exp As Exception
            MessageBox.Show(exp.Message.ToString)
        Finally
            cmdEmp.Dispose()
            dapEmp.Dispose()
            If darEmp IsNot Nothing Then darEmp.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Sums aImp over the whole table with DataTable.Compute, applying the location clause but not
    ''' the name clause. With no matching rows SUM yields DBNull, which fails the Decimal
    ''' conversion, so 0 is shown.
    ''' </summary>
    Private Sub Calcular_Totales()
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
        ' Counts rows of the view, so the count follows whatever RowFilter davPlu has at that
        ' moment.
        Me.lblReg.Text = davPlu.Count.ToString
        Me.lblCan.Text = Format(decTotVta, "#,##0.00").ToString
    End Sub
    Private Sub Calcular_Grid()
        If txtLoc.Text = "" Then
            strFiltro = ""
        Else
            strFiltro = strFilLoc
        End If
        ' Adds aImp row by row through the view, so unlike Calcular_Totales the total follows both
        ' the name and location filters.
        decProp = 0
        For intK = 0 To davPlu.Count - 1
            ' Moving the current row to each index and unselecting it clears any row highlight. A
            ' row whose aImp is null fails the addition and is skipped.
            grdPlu.CurrentRowIndex = intK
            grdPlu.UnSelect(intK)
            Try
                decProp = decProp + davPlu(grdPlu.CurrentRowIndex)("aImp")
            Catch ex As Exception
            End Try
        Next
        ' For example, visible amounts 10.50, null and 4.25 give 14.75, shown as "14.75"; 1234.5
        ' would show as "1,234.50".
        decTotVta = decProp
        Me.lblReg.Text = davPlu.Count.ToString
        Me.lblCan.Text = Format(decTotVta, "#,##0.00").ToString
    End Sub

    Private Sub Inicializar_filtros()
        txtNombre.Text = ""
        txtLoc.Text = ""
    End Sub
    ''' <summary>
    ''' Builds a quoted literal for filter text by doubling single quotes, trimming and wrapping the
    ''' value, so " A'B " becomes 'A''B'. A blank value returns the bare word NULL.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then Return "NULL"
        strValor = Replace(strValor, "'", "''")
        Return "'" & strValor.Trim & "'"
    End Function
    Private Function ValorParametro(ByVal strValor As String) As Object
        If strValor Is Nothing OrElse strValor.Trim = "" Then Return DBNull.Value
        Return strValor.Trim
    End Function
    ''' <summary>
    ''' Chooses which set of header values (0 or 1) the report uses from flag characters in
    ''' modVecAvt, counting positions from 1. A "1" at position 22 forces set 0 and wins over
    ''' position 5. Otherwise a "1" at position 5 picks set 1, and anything else picks set 0. Any
    ''' error leaves the header fields unchanged.
    ''' </summary>
    Private Sub Asignar_Encabezado()
        Try
            If Mid(modVecAvt, 22, 1) = "1" Then
                modEmp2 = modEmp0.Trim
                modDom2 = modDom0.Trim
                modCol2 = modCol0.Trim
                modCiu2 = modCiu0.Trim
                modRfc2 = modRfc0.Trim
                Exit Sub
            End If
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
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' The report form gets its input from module variables, so they are set before it opens.
    ''' modDataView is the live filtered davPlu, so the printout shows the same rows as the grid.
    ''' </summary>
    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click
        Cursor.Current = Cursors.WaitCursor
        Try
            Asignar_Encabezado()
            modLoca = txtLoc.Text
            If modLoca <> "" Then
                modLoca = "Loc: " & modLoca
            End If
            ''''''''''''''''''''
            modDataView = davPlu
            modFecha = modDatVenta.ToShortDateString
            Dim forma As New frmAvt_ImpReportes
            forma.ShowDialog()
            forma.Dispose()
            '''''''''''''''''''
            strTipo = "R"
            Select Case modRep
                Case 64
                    strActividad = "Reporte: Plus Transferidos " & modDatVenta.ToShortDateString & "   " & modLoca
            End Select
            Registra_seguridad()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Cursor.Current = Cursors.Default
    End Sub
End Class
