' Shows cash outflows from the vwSalidas view in a grid, adds memo descriptions and cash and card
' amounts to each row, filters the rows by name and location, and prints the filtered rows. On
' load, Exhibe_grid fills the shared dataset dasPlu and its view davPlu. Cargar_Grid then rewrites
' every row from two detail queries keyed by aPtr, and Calcular_Totales fills the total labels.
' Edits to the name and location boxes rebuild the view's RowFilter through Ejecuta_Proceso and
' rebind the grid, and the flag bLoad keeps those handlers idle while the form loads. Printing
' passes davPlu and the header fields to a report form through module-level variables, then logs
' the action.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Public Class frmAvt_ConsultarSalidas

    ' Refiere las Conexiones a las bases de datos
    Private claExhibeLogo As New claseExhibeLogo
    ''' <summary>
    ''' Each helper query has its own connection field. The Leer_Cta, Leer_Cta2, Leer_Emp and
    ''' Leer_Cli readers never open theirs, so their connection must already be open when they are
    ''' called.
    ''' </summary>
    Dim cnnBDAvt As New SqlClient.SqlConnection
    Dim cnnBDMem As New SqlClient.SqlConnection
    Dim cnnBDEmp As New SqlClient.SqlConnection
    Dim cnnBDCli As New SqlClient.SqlConnection
    Dim cnnBDCta As New SqlClient.SqlConnection
    Dim cnnBDCta2 As New SqlClient.SqlConnection
    Dim cnnBDAvtCdx As New SqlClient.SqlConnection
    Dim cnnBDAvtAju As New SqlClient.SqlConnection
    Dim cnnBDAvtCta As New SqlClient.SqlConnection
    Dim cnnBDAvtMro As New SqlClient.SqlConnection
    Dim cnnBDAvtHor As New SqlClient.SqlConnection
    Dim cnnBDAvtHrs As New SqlClient.SqlConnection

    ' Refiere los objetos Tabla con sus propiedades temporales
    Dim dapPlu As New SqlClient.SqlDataAdapter
    ''' <summary>
    ''' dasPlu and davPlu are shared by loading, enrichment, filtering, totals and printing.
    ''' Exhibe_grid replaces both, so every reference to them must be read again after a reload.
    ''' </summary>
    Dim dasPlu As New DataSet
    Dim cmdPlu As New SqlClient.SqlCommand
    Dim strPlu As String
    Dim davPlu As New DataView
    Dim datPlu As New DataTable
    Dim dapEmp As New SqlClient.SqlDataAdapter
    Dim darEmp As SqlClient.SqlDataReader
    Dim dasEmp As New DataSet
    Dim cmdEmp As New SqlClient.SqlCommand
    Dim strEmp As String
    Dim davEmp As New DataView
    Dim datEmp As New DataTable
    Dim dapMem As New SqlClient.SqlDataAdapter
    Dim darMem As SqlClient.SqlDataReader
    Dim dasMem As New DataSet
    Dim cmdMem As New SqlClient.SqlCommand
    Dim strMem As String
    Dim davMem As New DataView
    Dim datMem As New DataTable
    Dim dapCli As New SqlClient.SqlDataAdapter
    Dim darCli As SqlClient.SqlDataReader
    Dim dasCli As New DataSet
    Dim cmdCli As New SqlClient.SqlCommand
    Dim strCli As String
    Dim davCli As New DataView
    Dim datCli As New DataTable
    Dim dapAvt As New SqlClient.SqlDataAdapter
    Dim dasAvt As New DataSet
    Dim darAvt As SqlClient.SqlDataReader
    Dim cmdAvt As New SqlClient.SqlCommand
    Dim davAvt As New DataView
    Dim strAvt As String
    Dim dapCdx As New SqlClient.SqlDataAdapter
    Dim dasCdx As New DataSet
    Dim cmdCdx As New SqlClient.SqlCommand
    Dim strCdx As String
    Dim davCdx As New DataView
    Dim datCdx As New DataTable
    Dim dapAju As New SqlClient.SqlDataAdapter
    Dim dasAju As New DataSet
    Dim cmdAju As New SqlClient.SqlCommand
    Dim strAju As String
    Dim davAju As New DataView
    Dim datAju As New DataTable
    Dim dapCta As New SqlClient.SqlDataAdapter
    Dim darCta As SqlClient.SqlDataReader
    Dim dasCta As New DataSet
    Dim cmdCta As New SqlClient.SqlCommand
    Dim strCta As String
    Dim davCta As New DataView
    Dim datCta As New DataTable
    Dim dapCta2 As New SqlClient.SqlDataAdapter
    Dim darCta2 As SqlClient.SqlDataReader
    Dim dasCta2 As New DataSet
    Dim cmdCta2 As New SqlClient.SqlCommand
    Dim strCta2 As String
    Dim davCta2 As New DataView
    Dim datCta2 As New DataTable
    Dim dapMro As New SqlClient.SqlDataAdapter
    Dim darMro As SqlClient.SqlDataReader
    Dim dasMro As New DataSet
    Dim cmdMro As New SqlClient.SqlCommand
    Dim strMro As String
    Dim davMro As New DataView
    Dim datMro As New DataTable
    Dim dapHor As New SqlClient.SqlDataAdapter
    Dim darHor As SqlClient.SqlDataReader
    Dim dasHor As New DataSet
    Dim cmdHor As New SqlClient.SqlCommand
    Dim strHor As String
    Dim davHor As New DataView
    Dim datHor As New DataTable
    Dim dapHrs As New SqlClient.SqlDataAdapter
    Dim darHrs As SqlClient.SqlDataReader
    Dim dasHrs As New DataSet
    Dim cmdHrs As New SqlClient.SqlCommand
    Dim strHrs As String
    Dim davHrs As New DataView
    Dim datHrs As New DataTable
    Private claRegSeg As New claseRegistraSeguridad

    ' Refiere variables de uso general
    Private strClavePrm As String = "0001"               ' Clave de Parámetros
    Private strPluToCsv As String = "PLUtoCSV.csv"       ' Archivo de Plus a Web
    Private strOrder1 As String = "ORDER1.QUE"           ' Archivo de Clientes - Cuentas x Cobrar
    ''' <summary>
    ''' dr1 holds the grid row being enriched in Cargar_Grid, and dr2 holds the detail row read from
    ''' the memo query.
    ''' </summary>
    Dim dr1, dr2, dr3, dr4 As DataRow                    ' Para las transferencias
    Dim bolExisteRegistro As Boolean
    Dim bolExisteEmp As Boolean
    Dim bolExisteCta As Boolean
    Dim bolExisteCli As Boolean
    Dim intI As Integer
    Dim intJ As Integer
    Dim intR As Integer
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
    Dim decEfe As Decimal
    Dim decTar As Decimal
    Dim strFilZro As String
    Dim strNumMro As String
    Dim Dg As System.Windows.Forms.DataGridTableStyle
    ''' <summary>
    ''' Stays True until the load handler has cleared the filter boxes, so the TextChanged and
    ''' CheckedChanged handlers skip filtering while controls are still being set up.
    ''' </summary>
    Dim bLoad As Boolean = True

    '***************************************************************
    Public Sub New()
        MyBase.New()

        InitializeComponent()

    End Sub

    '***************************************************************
    Private Sub frmCnt_ConsultaLoc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Clears the module-level department key each time the form opens, so a key left by an
        ' earlier form does not carry over.
        modClaveDep = ""                                          ' Limpiar Clave de Departamento

        ' Inicializa los controles
        Inicializar_filtros()

        ' bLoad must be cleared only after Inicializar_filtros. Otherwise, clearing the text boxes
        ' would fire Procesa_grid against a view that has not been loaded yet.
        bLoad = False

        ' Cargar_Grid must run right after Exhibe_grid, while the new view has no RowFilter. It
        ' walks the view's count but writes to the table's rows by the same index.
        Exhibe_grid()
        Cargar_Grid()

        Tool_tips()

        ' Clears any sort expression kept at module level from an earlier use.
        modStrSort = ""

        '// Grid Style machine
        Dg = grdPlu.TableStyles.Item(0)
        ' Only report 61 changes the title and turns on column sorting. Every other report value,
        ' including 69 used by Exhibe_grid, keeps the designer title and sorting setting.
        Select Case MODrep
            Case 61
                Me.Text = "Sistema Auditoría de Ventas - Consultar Cuentas por Cobrar   " & modNumLoc.Trim & " " & modNomLoc.Trim
                Dg.AllowSorting = True                            ' Enable sorting in Data Grid.
            Case Else

        End Select

        ' Shows the sales date held in modDatVenta, which is the same date the print routine
        ' passes to the report.
        lblVta.Text = modDatVenta.ToShortDateString

        Dim clase_resizeForm As New claseResizeForm
        Dim clase_logoSierra As claseLogoSierra
        ' mGrd is assigned just before ResizeGrid, which is called without arguments, so the grid
        ' must be set first.
        clase_resizeForm.ResizeForm(Me, mWidht, mHeight)
        mGrd = grdPlu
        clase_resizeForm.ResizeGrid()

        CenterToScreen()

        ' Cargar logo Sierra
        clase_logoSierra = New claseLogoSierra
        clase_logoSierra.clase_ExhibeLogo()
        ' A missing logo image or icon is ignored, and the form keeps its default picture and
        ' icon.
        Try
            PicLogo.Image = clase_logoSierra.clase_picLogo1c    ' Logotipo
        Catch Exc As Exception
        End Try
        Try
            Icon = clase_logoSierra.clase_icon                  ' Muestra icono de la Ventana
        Catch Exc As Exception
        End Try
        txtNombre.Focus()

    End Sub

    '***************************************************************
    Private Sub txtLoc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLoc.TextChanged

        ' Location edits also refresh the totals because Calcular_Totales filters its sums by
        ' location. Procesa_grid runs first so that strFilLoc already holds the new location.
        If bLoad = True Then Exit Sub

        Procesa_grid()

        Calcular_Totales()

    End Sub

    '***************************************************************
    Private Sub txtNombre_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged

        ' Name edits change only the grid rows, not the totals, because the sums in
        ' Calcular_Totales ignore the name filter.
        If bLoad = True Then Exit Sub

        Procesa_grid()

    End Sub

    '***************************************************************
    Private Sub chkZro_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If bLoad = True Then Exit Sub

        Procesa_grid()

    End Sub

    '***************************************************************
    Private Sub chkTar_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Reloads from the database rather than only refiltering. Exhibe_grid and Cargar_Grid
        ' rebuild the table and redo the row enrichment, then the current filters and totals are
        ' applied again.
        If bLoad = True Then Exit Sub                             ' Desactivar evaluacion en tiempo de carga.

        ' Mostrar Cursor en modo Ocupado
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' strFilLoc is set before the reload so that the totals use the current location text.
        strFilLoc = "(aLoc = " & PreparaStr(txtLoc.Text) & ")"

        Exhibe_grid()
        Cargar_Grid()

        Procesa_grid()

        Calcular_Totales()

        ' Mostrar Cursor en modo Normal
        Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    '***************************************************************
    Private Sub grdPlu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdPlu.DoubleClick, grdPlu.Click
        '       Select All Record when click on any cell of DataGrid
        If grdPlu.CurrentRowIndex <> -1 Then
            ' Selecting by CurrentRowIndex highlights the whole row. The -1 check skips this when
            ' the grid has no current row, for example when the view is empty.
            grdPlu.Select(grdPlu.CurrentRowIndex)
        End If
    End Sub

    '***************************************************************
    Private Sub Procesa_grid()

        ' Ejecuta_Proceso only changes davPlu.RowFilter. The rebinding below is what makes the
        ' grid show the new row set.
        Ejecuta_Proceso()

        ' A new binding rebuilds the grid's rows; a refiltered view keeps the old row count under Mono.
        grdPlu.DataSource = Nothing
        grdPlu.DataSource = davPlu

        ' Runs after rebinding so that it walks the rows the grid now shows.
        Calcular_Grid()

    End Sub

    '***************************************************************
    Private Sub Ejecuta_Proceso()

        ' The '*' wildcards on both sides make this a contains match. Name "ana" gives (aNoc LIKE
        ' '*ana*'), which keeps any aNoc holding "ana".
        strFilNombre = "(aNoc LIKE '*" & EscapaLike(txtNombre.Text) & "*')"
        ' Location is an exact match against the quoted text. Location "12" gives (aLoc = '12').
        strFilLoc = "(aLoc = " & PreparaStr(txtLoc.Text) & ")"
        strFilZro = "(aPro <> " & PreparaStr(0) & ")"

        strFiltro = ""

        ' Only non-empty boxes add a clause, and clauses are joined with AND. Name "ana" with
        ' location "12" gives (aNoc LIKE '*ana*') AND (aLoc = '12'). With both boxes empty the
        ' filter is "" and every row shows.
        If txtNombre.Text <> "" Then
            If strFiltro = "" Then
                strFiltro = strFilNombre
            Else
                strFiltro = strFiltro + " AND " + strFilNombre
            End If
        End If

        If txtLoc.Text <> "" Then
            If strFiltro = "" Then
                strFiltro = strFilLoc
            Else
                strFiltro = strFiltro + " AND " + strFilLoc
            End If
        End If

        davPlu.RowFilter = strFiltro

        ' Copies the final filter to the module-level modStrFiltro, so the same expression can be
        ' read outside this form.
        modStrFiltro = strFiltro

    End Sub

    '***************************************************************
    Private Sub Inactivar_campos()

        grdPlu.Enabled = False

    End Sub

    '***************************************************************
    Private Sub Asigna_campos()

        ' Reads the grid's current row by index into davPlu, so it depends on the grid being bound
        ' to davPlu in the same order. With no current row, the index is -1 and the lookup fails.
        modClavePlu = davPlu.Item(grdPlu.CurrentRowIndex).Item("aCve").ToString.Trim
        modNombrePlu = davPlu.Item(grdPlu.CurrentRowIndex).Item("aDes").ToString.Trim
        modUrl = davPlu.Item(grdPlu.CurrentRowIndex).Item("aUrl").ToString.Trim

    End Sub

    '***************************************************************
    Private Sub Tool_tips()

        ToolTip1.SetToolTip(grdPlu, "Doble click en registro para insertar" & Chr(13) & "Click en columna para ordenar")

    End Sub

    '***************************************************************
    Private Sub Exhibe_grid()

        Try
            ' The connection string is set on every call because the Finally block closes and
            ' disposes this same connection field at the end of each call.
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()

            Select Case MODrep
                Case 69
                    ' strPlu gets a query only when MODrep is 69. With any other value, the
                    ' command is built from whatever strPlu already holds.
                    strPlu = "SELECT * FROM vwSalidas "
            End Select

            dapPlu.SelectCommand = New SqlClient.SqlCommand(strPlu, cnnBDAvt)
            dasPlu = New DataSet
            dapPlu.Fill(dasPlu, "tabPlu")
            datPlu = dasPlu.Tables("tabPlu")

            ' davPlu becomes the table's DefaultView rather than a separate view. Filters set on
            ' davPlu therefore act on that table's default view, and the grid is bound to it
            ' directly.
            If Not dasPlu Is Nothing Then
                davPlu = New DataView
                davPlu = dasPlu.Tables("tabPlu").DefaultView
                grdPlu.DataSource = davPlu
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Disposing the dataset does not empty it. datPlu and davPlu still hold the rows after
            ' the Finally block.
            dapPlu.Dispose()
            dasPlu.Dispose()
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()
        End Try

    End Sub

    '***************************************************************
    Private Sub Leer_Memo()

        Try
            ' The caller must set strMem and strPtr first. strMem is the SQL text and strPtr
            ' becomes the @Ptr value, which is sent as DBNull when blank. Results replace davMem
            ' and dasMem.
            cnnBDMem.ConnectionString = modstrcnnBDAvt
            cnnBDMem.Open()

            Select Case MODrep
                Case 69
            End Select

            dapMem.SelectCommand = New SqlClient.SqlCommand(strMem, cnnBDMem)
            dapMem.SelectCommand.Parameters.AddWithValue("@Ptr", ValorParam(strPtr))
            dasMem = New DataSet
            dapMem.Fill(dasMem, "tabMem")
            datMem = dasMem.Tables("tabMem")

            If Not dasMem Is Nothing Then
                davMem = New DataView
                davMem = dasMem.Tables("tabMem").DefaultView
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapMem.Dispose()
            dasMem.Dispose()
            cnnBDMem.Close()
            cnnBDMem.Dispose()
        End Try

    End Sub

    '***************************************************************
    Private Sub Cargar_Grid()

        ' With an empty view, nothing is enriched and the totals are not recalculated here.
        If davPlu.Count > 0 Then
            For intI = 0 To davPlu.Count - 1
                Try
                    ' Asigna referencia de renglón desde el objeto a la Fila del DataSource
                    dr1 = dasPlu.Tables("tabPlu").Rows(intI)

                    Try

                        ' Leer el renglón correspondiente del Memo General del Movimiento
                        Try
                            ' A row whose aPtr cannot be read as a string gets a blank pointer,
                            ' which ValorParam sends to Leer_Memo as DBNull.
                            strPtr = CStr(dr1("aPtr"))
                        Catch ex As Exception
                            strPtr = ""
                        End Try

                        ' Leer el renglón correspondiente del Memo de Plus
                        strMem = "SELECT * FROM vwAn1 WHERE aPtr = @Ptr"
                        Leer_Memo()
                        ' Only the first four vwAn1 rows are used, filling aDe1 to aDe4 in order.
                        ' With three rows, aDe1 to aDe3 are filled and aDe4 keeps its loaded
                        ' value, and a fifth row is ignored.
                        For intJ = 0 To davMem.Count - 1
                            dr2 = dasMem.Tables("tabMem").Rows(intJ)
                            Select Case intJ
                                Case 0
                                    dr1("aDe1") = dr2("aDes")
                                Case 1
                                    dr1("aDe2") = dr2("aDes")
                                Case 2
                                    dr1("aDe3") = dr2("aDes")
                                Case 3
                                    dr1("aDe4") = dr2("aDes")
                            End Select
                        Next intJ

                        ' Asignar Importe
                        dr1("aImp") = -1 * dr1("aImp")

                        ' Leer el renglón correspondiente de Efectivo y Tarjeta
                        strMem = "SELECT * FROM vwAn9 WHERE aPtr = @Ptr"
                        ' This query replaces davMem and dasMem, so the vwAn1 rows above are no
                        ' longer available past this point.
                        Leer_Memo()
                        intJ = 0
                        Do Until intJ > davMem.Count - 1
                            dr2 = dasMem.Tables("tabMem").Rows(intJ)
                            strPlu = CStr(dr2("aPlu"))                      ' Clave de la Información
                            ' The first two characters of aPlu choose the column. "9105" adds its
                            ' aImp to a91 and "9201" adds to a92, while any other prefix adds
                            ' nothing. Several matching rows add up in the same column.
                            Select Case Mid(strPlu, 1, 2)
                                Case "91"
                                    dr1("a91") = dr1("a91") + dr2("aImp")
                                Case "92"
                                    dr1("a92") = dr1("a92") + dr2("aImp")
                                Case Else
                            End Select
                            intJ = intJ + 1
                        Loop

                    Catch ex As Exception
                        ' An error in one row is shown and the loop moves on. That row keeps
                        ' whatever changes were made before the error.
                        MessageBox.Show(ex.Message.ToString)
                    End Try

                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try
            Next intI

            ' Runs once after every row is enriched, so the totals include the negated aImp and
            ' the summed a91 and a92 values.
            Calcular_Totales()

        End If

    End Sub

    '***************************************************************
    Private Sub Leer_Cta()

        Try
            ' These defaults are reset first, so a key with no match leaves them blank or 1 rather
            ' than keeping values from the previous lookup. decSub, decIva, decCam and strNumMro
            ' are not reset here.
            strFol = "" ' Folio de venta
            intPer = 1  ' Período
            bolExisteCta = False

            ' Fields are read by column position (17, 5, 10, 11, 13 and 7). A change in the column
            ' order of AvtCta would silently read other columns.
            strCta = "SELECT * FROM AvtCta WHERE AvtCta_Reg = @Reg"
            cmdCta = New SqlClient.SqlCommand(strCta, cnnBDCta)
            cmdCta.Parameters.AddWithValue("@Reg", ValorParam(strCve))
            dapCta.SelectCommand = New SqlClient.SqlCommand(strCta, cnnBDCta)
            darCta = cmdCta.ExecuteReader

            ' Only the first matching row is read. Each field has its own Try, so a null or
            ' wrongly typed column falls back to "", 1 or 0 without stopping the others.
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
            ' The reader is closed in Finally, so the caller's open connection can run its next
            ' command even after an error.
            If darCta IsNot Nothing Then darCta.Close()
        End Try

    End Sub

    '***************************************************************
    Private Sub Leer_Cta2()

        Try
            strFol = "" ' Folio de venta
            intPer = 1  ' Período
            bolExisteCta = False

            ' Looks up the record keyed by strCve in AvtPlu and takes column 18 as the pointer.
            ' This sets strPtr, the key that Leer_Memo sends as @Ptr.
            strCta2 = "SELECT * FROM AvtPlu WHERE AvtPlu_Reg = @Reg"
            cmdCta2 = New SqlClient.SqlCommand(strCta2, cnnBDCta2)
            cmdCta2.Parameters.AddWithValue("@Reg", ValorParam(strCve))
            dapCta2.SelectCommand = New SqlClient.SqlCommand(strCta2, cnnBDCta2)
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

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdCta2.Dispose()
            dapCta2.Dispose()
            If darCta2 IsNot Nothing Then darCta2.Close()
        End Try

    End Sub

    '***************************************************************
    Private Sub Leer_Emp()

        Try
            strNoc = ""
            bolExisteEmp = False

            ' Reads columns 1 and 2 of the first AvtEmp match into strNol and strNoc. strNol is
            ' not reset before the lookup, so a miss keeps its previous value.
            strEmp = "SELECT * FROM AvtEmp WHERE AvtEmp_Cve = @Cve"
            cmdEmp = New SqlClient.SqlCommand(strEmp, cnnBDEmp)
            cmdEmp.Parameters.AddWithValue("@Cve", ValorParam(strCve))
            dapEmp.SelectCommand = New SqlClient.SqlCommand(strEmp, cnnBDEmp)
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

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdEmp.Dispose()
            dapEmp.Dispose()
            If darEmp IsNot Nothing Then darEmp.Close()
        End Try

    End Sub

    '***************************************************************
    Private Sub Leer_Cli()

        Try
            strNoc = ""
            bolExisteCli = False

            ' Shares strNoc with Leer_Emp, so whichever of the two ran last decides its value.
            strCli = "SELECT * FROM AvtCli WHERE AvtCli_Cve = @Cve"
            cmdCli = New SqlClient.SqlCommand(strCli, cnnBDCli)
            cmdCli.Parameters.AddWithValue("@Cve", ValorParam(strCve))
            dapCli.SelectCommand = New SqlClient.SqlCommand(strCli, cnnBDCli)
            darCli = cmdCli.ExecuteReader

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

    '***************************************************************
    Private Sub Calcular_Totales()

        ' The sums use only the location filter, while the record count below uses davPlu, which
        ' also applies the name filter. With a name typed in, the count and the amounts can
        ' describe different row sets.
        If txtLoc.Text = "" Then
            strFiltro = ""
        Else
            strFiltro = strFilLoc
        End If

        ' Total de Ventas
        Try
            ' Compute runs on the whole table with strFilLoc, which Ejecuta_Proceso or the tar
            ' handler must have set beforehand. When no row matches, SUM returns DBNull, the
            ' conversion to Decimal throws, and the catch shows 0.
            decTotVta = datPlu.Compute("SUM(aImp)", strFiltro)
        Catch ex As Exception
            decTotVta = 0
        End Try

        ' Total de Efectivo
        Try
            decEfe = datPlu.Compute("SUM(a91)", strFiltro)
        Catch ex As Exception
            decEfe = 0
        End Try

        ' Total de Tarjeta
        Try
            decTar = datPlu.Compute("SUM(a92)", strFiltro)
        Catch ex As Exception
            decTar = 0
        End Try

        lblReg.Text = davPlu.Count.ToString
        ' Amounts are shown with thousands separators and two decimals, so 12345.5 shows as
        ' 12,345.50 under the current culture's separators.
        lblAnt.Text = Format(decTotVta, "#,##0.00").ToString
        lblEfe.Text = Format(decEfe, "#,##0.00").ToString
        lblTar.Text = Format(decTar, "#,##0.00").ToString

    End Sub

    '***************************************************************
    Private Sub Calcular_Grid()

        If txtLoc.Text = "" Then
            strFiltro = ""
        Else
            strFiltro = strFilLoc
        End If

        decProp = 0

        ' Each visible row is made current and then unselected in turn. Afterwards no row is
        ' highlighted by this loop and the last row is current. With an empty view the loop does
        ' not run.
        For intK = 0 To davPlu.Count - 1
            grdPlu.CurrentRowIndex = intK
            grdPlu.UnSelect(intK)

            ' Total de Ventas
            Try
                decTotVta = decProp + CDec(davPlu.Item(grdPlu.CurrentRowIndex).Item("aTot"))
            Catch ex As Exception
                decTotVta = 0
            End Try

        Next intK

        ' Shows the number of rows left by the current RowFilter.
        lblReg.Text = davPlu.Count.ToString

    End Sub

    '***************************************************************
    Private Sub Inicializar_filtros()

        ' Inicializar variables auxiliares de filtro
        txtNombre.Text = ""
        txtLoc.Text = ""

    End Sub

    '***************************************************************
    Private Function PreparaStr(ByVal strValor As String) As String

        ' Blank or all-space input becomes the bare word NULL, with no quotes. Text is otherwise
        ' trimmed and quoted with single quotes doubled, so O'Brien becomes 'O''Brien'.
        If strValor.Trim = "" Then
            Return "NULL"
        End If

        strValor = Replace(strValor, "'", "''")

        Return "'" & strValor.Trim & "'"

    End Function

    '***************************************************************
    Private Function ValorParam(ByVal strValor As String) As Object

        ' Nothing or blank text becomes DBNull.Value, so the SQL parameter is sent as NULL.
        ' Otherwise the trimmed text is used, so " 12 " becomes "12".
        If strValor Is Nothing OrElse strValor.Trim = "" Then
            Return DBNull.Value
        End If

        Return strValor.Trim

    End Function

    '***************************************************************
    Private Sub Asignar_Encabezado()

        Try
            ' Mid is 1-based, so this tests the 22nd character of modVecAvt. If it is "1", the
            ' header always comes from the 0 set and the 5th character is not checked.
            If Mid(modVecAvt, 22, 1) = "1" Then
                modEmp2 = modEmp0.Trim
                modDom2 = modDom0.Trim
                modCol2 = modCol0.Trim
                modCiu2 = modCiu0.Trim
                modRfc2 = modRfc0.Trim
                Exit Sub
            End If

            ' The 5th character picks the 1 set of header fields only when the 22nd did not. Any
            ' other value, including a string shorter than five characters, falls back to the 0
            ' set.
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

    '***************************************************************
    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Try

            ' Obtener emisor del comprobante
            Asignar_Encabezado()

            ' The location text is passed to the report with a "Loc: " prefix, and left empty when
            ' no location is filtered.
            modLoca = txtLoc.Text

            If modLoca <> "" Then
                modLoca = "Loc: " & modLoca
            End If

            ' Obtener dataview de vendedores
            modDataView = davPlu
            modFecha = modDatVenta.ToShortDateString

            ' Desplegar Refiere para Ventas
            Dim ImpReportes As New frmAvt_ImpReportes
            ' ShowDialog blocks until the report form closes, so the activity is logged only after
            ' the report window is dismissed.
            ImpReportes.ShowDialog()
            ImpReportes.Dispose()

            ' Registrar seguridad
            strTipo = "R"
            ' Only reports 61 and 69 set a description. With any other MODrep value, strActividad
            ' keeps its previous contents when logged.
            Select Case MODrep
                Case 61
                    strActividad = "Reporte: Cuentas por Cobrar " & modDatVenta.ToShortDateString & "   " & modLoca
                Case 69
                    strActividad = "Reporte: Salidas de Efectivo " & modDatVenta.ToShortDateString & "   " & modLoca
            End Select

            Registra_seguridad()

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' Errors while printing are shown, and the cursor is restored anyway.
        Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

End Class
