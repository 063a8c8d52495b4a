' Shows a grid of PLUs with the quantity, amount and percentage of sales restricted to a range of
' account numbers and, optionally, to one location. On load the PLU list is read once from
' vwPlusRangoHrs into tabPlu and bound to the grid through davPlu. Each recalculation zeroes that
' table, re-reads per-account rows from vwPlus18, adds every row whose aCta falls in the range to
' the matching PLU, and then derives percentages and totals. The name and code boxes only change
' davPlu's RowFilter, while the location box and the Calcular button rebuild the figures. The
' print and chart buttons pass davPlu and the header texts to frmAvt_ImpReportes through
' module-level variables and then log the activity.
Imports System.Data.SqlClient

Public Class frmAvt_ConsultarVtasRangoCtas
    Private claExhibeLogo As New claseExhibeLogo
    '------------------------------------------------------------------------------------------------------------------
    '                                       DECLARACIÓN DE OBJETOS INTERNOS
    '------------------------------------------------------------------------------------------------------------------
    Private cnnBDAvt, cnnBDPlu2, cnnBDAvtCdx, cnnBDAvtAju, cnnBDAvtCta, cnnBDAvtMro, cnnBDAvtHor, cnnBDAvtHrs As New SqlConnection

    '------------------------------------------------------------------------------------------------------------------
    '                                       PREPARACIÓN PLU GENERAL
    '------------------------------------------------------------------------------------------------------------------
    Private dapPlu As New SqlDataAdapter
    ''' <summary>
    ''' dasPlu holds tabPlu, whose aCan, aImp and aPor columns are overwritten in place by each
    ''' recalculation. davPlu is its default view and is what the grid, the filters and the reports
    ''' all read.
    ''' </summary>
    Private dasPlu As New DataSet
    Private cmdPlu As New SqlCommand
    Private strPlu As String
    Private davPlu As New DataView
    Private datPlu As New DataTable

    '------------------------------------------------------------------------------------------------------------------
    '                                       PLUS PARA RANGO DE CUENTAS
    '------------------------------------------------------------------------------------------------------------------
    Private dapPlu2 As New SqlDataAdapter
    ''' <summary>
    ''' Per-account sales rows from vwPlus18. They are re-read on every recalculation and are only
    ''' used as input to the accumulation into tabPlu.
    ''' </summary>
    Private dasPlu2 As New DataSet
    Private cmdPlu2 As New SqlCommand
    Private strPlu2 As String
    Private davPlu2 As New DataView
    Private datPlu2 As New DataTable

    '------------------------------------------------------------------------------------------------------------------
    '                                       AUDITORIA DE VTAS
    '------------------------------------------------------------------------------------------------------------------
    Private dapAvt As New SqlDataAdapter
    Private dasAvt As New DataSet
    Private darAvt As SqlDataReader
    Private cmdAvt As New SqlCommand
    Private davAvt As New DataView
    Private strAvt As String

    '------------------------------------------------------------------------------------------------------------------
    '                                       CADENAS DE VTAS
    '------------------------------------------------------------------------------------------------------------------
    Private dapCdx As New SqlDataAdapter
    Private dasCdx As New DataSet
    Private cmdCdx As New SqlCommand
    Private strCdx As String
    Private davCdx As New DataView
    Private datCdx As New DataTable

    '------------------------------------------------------------------------------------------------------------------
    '                                       ULTIMOS AJUSTES DE VTAS
    '------------------------------------------------------------------------------------------------------------------
    Private dapAju As New SqlDataAdapter
    Private dasAju As New DataSet
    Private cmdAju As New SqlCommand
    Private strAju As String
    Private davAju As New DataView
    Private datAju As New DataTable

    '------------------------------------------------------------------------------------------------------------------
    '                                       CUENTAS  Y AJUSTES 
    '------------------------------------------------------------------------------------------------------------------
    Private dapCta As New SqlDataAdapter
    Private dasCta As New DataSet
    Private cmdCta As New SqlCommand
    Private strCta As String
    Private davCta As New DataView
    Private datCta As New DataTable

    '------------------------------------------------------------------------------------------------------------------
    '                                       CUENTAS, AJUSTES POR PLUS Y HORAS 
    '------------------------------------------------------------------------------------------------------------------
    Private dapMro As New SqlDataAdapter
    Private darMro As SqlDataReader
    Private dasMro As New DataSet
    Private cmdMro As New SqlCommand
    Private strMro As String
    Private davMro As New DataView
    Private datMro As New DataTable

    '------------------------------------------------------------------------------------------------------------------
    '                                       VTAS POR PLUS Y HORAS 
    '------------------------------------------------------------------------------------------------------------------
    Private dapHor As New SqlDataAdapter
    Private darHor As SqlDataReader
    Private dasHor As New DataSet
    Private cmdHor As New SqlCommand
    Private strHor As String
    Private davHor As New DataView
    Private datHor As New DataTable

    '------------------------------------------------------------------------------------------------------------------
    '                                       CADENAS DE VTAS POR HORAS
    '------------------------------------------------------------------------------------------------------------------
    Private dapHrs As New SqlDataAdapter
    Private darHrs As SqlDataReader
    Private dasHrs As New DataSet
    Private cmdHrs As New SqlCommand
    Private strHrs As String
    Private davHrs As New DataView
    Private datHrs As New DataTable

    '------------------------------------------------------------------------------------------------------------------
    '                                       TABLA DE REGISTRO DE ACCESO (SEGURIDADES)
    '------------------------------------------------------------------------------------------------------------------
    Private claRegSeg As New claseRegistraSeguridad

    '------------------------------------------------------------------------------------------------------------------
    '                                       DECLARACIÓN DE VARIABLES INTERNAS
    '------------------------------------------------------------------------------------------------------------------
    Private strClavePrm As String = "0001"
    Private strPluToCsv As String = "PLUtoCSV.csv"
    Private strOrder1 As String = "ORDER1.QUE"

    Private dr1, dr2, dr3, dr4, dr5 As DataRow

    Private bolExisteRegistro, bolCta, bolBan As Boolean

    Private intI, intJ, intR, intMax, intReg As Integer
    Private intK, intLinea As Integer

    Private strFiltro, strFilNombre, strClave, strClaveX, strLinea, strNombre As String
    Private strPlu94, strPtr As String
    Private strCve, strClave2, strNomMro, strNomHor As String
    Private strPrm, strFilLoc, StrTem As String
    Private strLoc, strNombreCorto, strNomMroCto, strHora, strFilZro As String

    Private decTotVta, decTot As Decimal
    Private decPorc, decImpCat, decImpCta As Decimal
    Private decAjuCta, decTotAju, decAju, decPorAju, decTotCta, decPor As Decimal

    Private strFilPlu As String
    Private decCan, decImp As Decimal
    Private decCort As Decimal
    Private Dg As DataGridTableStyle
    ''' <summary>
    ''' While True, the TextChanged handlers of the name, code and location boxes do nothing. This
    ''' lets Load reset the boxes without filtering or recalculating before the grid exists.
    ''' </summary>
    Private bLoad As Boolean = True

    ''' <summary>
    ''' Bounds of the account range, copied from txtHorI and txtHorF and compared as strings against
    ''' each row's aCta.
    ''' </summary>
    Dim strCta1, strCta2, strCuenta As String

    '------------------------------------------------------------------------------------------------------------------
    '                                       INICIO
    '------------------------------------------------------------------------------------------------------------------
    Private Sub frmCnt_ConsultaLoc_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Clearing bLoad only after Inicializar_filtros means setting the boxes to their defaults
        ' triggers no filtering. The hour boxes' handlers are not guarded by bLoad, so they do run
        ' here, but the button states they set are overwritten further down in this method.
        modClaveDep = ""
        ' Inicialización de filtros.
        bLoad = True
        Inicializar_filtros()
        bLoad = False

        ' Exhibe el grid.
        Exhibe_grid()
        ' On first load every row starts with the amounts from vwPlusRangoHrs, so percentages are
        ' computed on those figures until the first recalculation.
        Cargar_Grid()

        ' Tool tips
        Tool_tips()

        modStrSort = ""
        ' Requires the grid to have a table style defined at index 0. Sorting is then switched on
        ' through it for report 51.
        Dg = grdPlu.TableStyles.Item(0)

        Select Case modRep
            Case 51
                Me.Text = "Sistema Auditoría de Ventas - Consultar Venta de Plus por Rango de Cuentas    " + (modNumLoc.Trim + " " + modNomLoc.Trim)
                Dg.AllowSorting = True

        End Select

        lblVta.Text = modDatVenta.ToShortDateString
        ImprimirToolStripButton.Enabled = True
        BarrasToolStripButton.Enabled = True
        PastelToolStripButton.Enabled = True
        ' Figures on screen match the default range, so printing and charts start enabled and
        ' Calcular starts disabled until a range box is edited.
        CalcularToolStripButton1.Enabled = False

        mClasifCnt = ""

        Dim clase As New claseResizeForm
        clase.ResizeForm(Me, mWidht, mHeight)

        mGrd = grdPlu
        clase.ResizeGrid()
        Me.CenterToScreen()
        'Exhibe logo.
        Dim claLogoSierra As New claseLogoSierra
        claLogoSierra.clase_ExhibeLogo()
        Try
            PicLogo.Image = claLogoSierra.clase_picLogo1c
        Catch emm As Exception
        End Try
        Try
            Me.Icon = claLogoSierra.clase_icon
        Catch emx As Exception
        End Try
        ' Load finishes with the focus on the name filter.
        txtNombre.Focus()
    End Sub
    Private Sub txtNombre_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged
        If bLoad = False Then
            Procesa_grid()
        End If
    End Sub
    Private Sub txtPlu_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPlu.TextChanged
        If bLoad = False Then
            Procesa_grid()
        End If
    End Sub
    Private Sub txtLoc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLoc.TextChanged
        If bLoad = False Then
            ' A location change rebuilds the figures straight away, unlike the range boxes, which
            ' wait for the Calcular button.
            Calcular_Grid()
        End If
    End Sub

    Private Sub grdPlu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdPlu.DoubleClick, grdPlu.DoubleClick, grdPlu.Click
        ' CurrentRowIndex is -1 when the grid has no current row, so selection is skipped in that
        ' case.
        If grdPlu.CurrentRowIndex <> -1 Then
            grdPlu.Select(grdPlu.CurrentRowIndex)
        End If
    End Sub

    Private Sub Calcular_Grid()
        bolCta = False
        ' A bound must be exactly six characters and must not sort below "000000" as a string.
        ' Otherwise the box is flagged and the method returns before any data is touched.
        If Len(txtHorI.Text) <> 6 Then
            bolCta = True
        End If
        If txtHorI.Text < "000000" Or Mid(txtHorI.Text, 1, 2) > "999999" Then
            bolCta = True
        End If
        If bolCta = True Then
            Beep()
            Me.ErrorProv.SetError(Me.txtHorI, "Cuenta inválida")
            Exit Sub
        End If
        bolCta = False
        If Len(txtHorF.Text) <> 6 Then
            bolCta = True
        End If
        If txtHorF.Text < "000000" Or Mid(txtHorF.Text, 1, 2) > "999999" Then
            bolCta = True
        End If
        If bolCta = True Then
            Beep()
            Me.ErrorProv.SetError(Me.txtHorF, "Cuenta inválida")
            Exit Sub
        End If
        ' Errors are cleared only after both bounds pass, so a flag on one box stays until the
        ' whole range is valid.
        Me.ErrorProv.SetError(Me.txtHorI, "")
        Me.ErrorProv.SetError(Me.txtHorF, "")
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        strFilZro = ""
        ' The filter is emptied so davPlu.Count equals the number of rows in tabPlu. The loops
        ' below index the table by that count, and with a filter active they would only reach the
        ' first rows.
        davPlu.RowFilter = strFilZro

        ' Zeroing must come before accumulation, because Acumula_Rango adds to the existing aCan
        ' and aImp values.
        Borrar_Grid()
        Cargar_RangoHoras()

        Cargar_Grid()

        ' PreparaStr(0) yields '0', giving "(aCan <> '0')". This hides PLUs with no sales in the
        ' range and replaces any name or code filter that was active.
        strFilZro = "(aCan <> " + (PreparaStr(0)) + ")"
        davPlu.RowFilter = strFilZro
        lblReg.Text = davPlu.Count.ToString
        ImprimirToolStripButton.Enabled = True
        BarrasToolStripButton.Enabled = True
        PastelToolStripButton.Enabled = True
        CalcularToolStripButton1.Enabled = False
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    '------------------------------------------------------------------------------------------------------------------
    '                           Comienza el procesamiento de los datos en el grid
    '------------------------------------------------------------------------------------------------------------------
    Private Sub Procesa_grid()
        ' Ejecuta_Proceso runs unless bolBan is True. The flag is then reset, so any skip applies
        ' to a single call only.
        If bolBan = False Then
            Ejecuta_Proceso()
        End If
        bolBan = False
        Calcular_Totales()
        Exhibe_Totales()
        ' Re-binding the grid to davPlu makes it show the view with the new RowFilter.
        grdPlu.DataSource = davPlu

    End Sub

    Private Sub Ejecuta_Proceso()
        ' Inicialización de filtros.
        strFilNombre = "(aNol LIKE '*" + EscapaLike(txtNombre.Text) + "*')"
        strFilPlu = "(aPlu LIKE " + (PreparaStr((txtPlu.Text) + "*")) + ")"
        strFiltro = ""

        ' Active filters are joined with AND. When both boxes are empty the filter is "", which
        ' shows every row, including ones hidden earlier by the zero-quantity filter.
        If txtNombre.Text <> "" Then
            If strFiltro = "" Then
                strFiltro = strFilNombre
            Else
                strFiltro = strFiltro + " AND " + strFilNombre
            End If
        End If
        If txtPlu.Text <> "" Then
            If strFiltro = "" Then
                strFiltro = strFilPlu
            Else
                strFiltro = strFiltro + " AND " + strFilPlu
            End If
        End If
        davPlu.RowFilter = strFiltro
        ' The filter text is also stored in modStrFiltro.
        modStrFiltro = strFiltro

    End Sub

    Private Sub Inactivar_campos()
        grdPlu.Enabled = False
        ImprimirToolStripButton.Enabled = False
        BarrasToolStripButton.Enabled = False
    End Sub

    Private Sub Asigna_campos()
        ' Rows are read through davPlu, so the index follows the grid's current filter and sort
        ' order rather than the table's row order.
        modClavePlu = davPlu(grdPlu.CurrentRowIndex).Item("aPlu").ToString.Trim
        modNombrePlu = davPlu(grdPlu.CurrentRowIndex).Item("aDes").ToString.Trim
        modUrl = davPlu(grdPlu.CurrentRowIndex).Item("aUrl").ToString.Trim
    End Sub

    Private Sub Tool_tips()
        ToolTip1.SetToolTip(grdPlu, "Doble click en registro para insertar" + Chr(13) + "Click en columna para ordenar")
    End Sub
    Private Sub Exhibe_grid()

        Try
            ' The connection is opened, used for one fill and then closed and disposed in Finally.
            ' This method reads the PLU list only once, at load.
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()

            Select Case modRep

                Case 51
                    strPlu = "SELECT * FROM vwPlusRangoHrs "

            End Select
            dapPlu.SelectCommand = New SqlCommand(strPlu, cnnBDAvt)
            dasPlu = New DataSet()
            dapPlu.Fill(dasPlu, "tabPlu")
            ' Later methods still read dasPlu.Tables("tabPlu") after the Finally block, so the
            ' filled table has to stay reachable through dasPlu, datPlu and davPlu.
            datPlu = dasPlu.Tables!tabPlu
            If dasPlu IsNot Nothing Then
                davPlu = New DataView
                davPlu = dasPlu.Tables("tabPlu").DefaultView
                grdPlu.DataSource = davPlu
            End If

        Catch exc As Exception
            ' On any failure the error is only shown. The grid is then left without tabPlu, and
            ' the later loops end up in their own exception handlers.
            MessageBox.Show(exc.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapPlu.Dispose()
            dasPlu.Dispose()
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()
        End Try

    End Sub
    '------------------------------------------------------------------------------------------------------------------
    '                           Cargar datos en el grid
    '------------------------------------------------------------------------------------------------------------------
    Private Sub Cargar_Grid()
        ' Totals come first because each percentage is a share of decTotVta. For example, aImp 250
        ' with a total of 1,000 gives aPor 25.
        If davPlu.Count > 0 Then
            Calcular_Totales()
            Exhibe_Totales()
            ' A zero total skips the loop, so no division by zero happens and aPor keeps its
            ' previous value. After Borrar_Grid that value is 0.
            If decTotVta <> 0 Then
                For intI = 0 To davPlu.Count - 1
                    Try
                        ' Rows are taken from the table by index while the loop is bounded by
                        ' davPlu.Count. This covers every row only when the view has no filter, as
                        ' Calcular_Grid ensures before calling.
                        dr1 = dasPlu.Tables("tabPlu").Rows(intI)
                        Try
                            dr1.Item("aPor") = dr1.Item("aImp") / decTotVta * 100
                        Catch exc As Exception ' Catches the exception
                            MessageBox.Show(exc.Message.ToString)
                        End Try
                    Catch exc As Exception ' Catches the exception
                        MessageBox.Show(exc.Message.ToString)
                    End Try
                Next
            End If
        End If
    End Sub
    Private Sub Borrar_Grid()
        If davPlu.Count > 0 Then
            For intI = 0 To davPlu.Count - 1
                Try
                    ' Same pairing of view count and table index as in Cargar_Grid. A failure on
                    ' one row is shown and the loop goes on to the next.
                    dr1 = dasPlu.Tables("tabPlu").Rows(intI)
                    Try
                        dr1.Item("aCan") = 0
                        dr1.Item("aImp") = 0
                        dr1.Item("aPor") = 0
                    Catch exc As Exception ' Catches the exception
                        MessageBox.Show(exc.Message.ToString)
                    End Try
                Catch exc As Exception ' Catches the exception
                    MessageBox.Show(exc.Message.ToString)
                End Try
            Next
        End If
    End Sub
    Private Sub Exhibe_Totales()
        lblReg.Text = davPlu.Count.ToString
        ' Quantity is shown with thousands separators and no decimals, and the amount with two
        ' decimals.
        lblCan.Text = Format(decTot, "#,##0").ToString
        lblImp.Text = Format(decTotVta, "#,##0.00").ToString
    End Sub
    Private Sub Calcular_Totales()
        ' Totals sum the whole table, which holds the location last calculated, not the name or code
        ' filters. Percentages are therefore shares of the whole location, or of everything when
        ' no location is given.
        strFiltro = ""
        Try
            ' Compute returns DBNull when the table has no rows or only null values. CDec then
            ' throws and the total falls back to 0.
            decTotVta = CDec(datPlu.Compute("SUM(aImp)", strFiltro))
        Catch exc As Exception ' Catches the exception 
            decTotVta = 0
        End Try
        Try
            decTot = CDec(datPlu.Compute("SUM(aCan)", strFiltro))
        Catch exc As Exception ' Catches the exception
            decTot = 0
        End Try
    End Sub
    Private Sub Inicializar_filtros()
        txtNombre.Text = ""
        txtLoc.Text = ""
        txtPlu.Text = ""
        ' The default range "000000"–"999999" covers every six-character account in string order.
        txtHorI.Text = "000000"
        txtHorF.Text = "999999"
    End Sub
    Private Function PreparaStr(ByVal strValor As String) As String
        ' Esta función prepara los valores string para insertarlos en el query.
        ' Duplica el caracter ' , y le anexa el apóstrofo antes y después.
        If strValor.Trim = "" Then
            ' Empty or blank input returns the bare word NULL, without quotes.
            Return "NULL"
        Else
            ' Duplica el apóstrofo
            strValor = Replace(strValor, "'", "''")
            Return ("'" + strValor.Trim + "'")
        End If
    End Function

    Private Sub Cargar_RangoHoras()
        Carga_Plus()
        strFiltro = ""
        ' davPlu2 is a fresh unfiltered default view, so its count matches the rows of tabPlu2
        ' that are indexed below.
        If davPlu2.Count > 0 Then
            strCta1 = txtHorI.Text
            strCta2 = txtHorF.Text
            For intI = 0 To davPlu2.Count - 1
                Try
                    dr2 = dasPlu2.Tables("tabPlu2").Rows(intI)
                    ' Each field has its own Try, so a null or missing value becomes "" or 0
                    ' instead of dropping the whole row. A row with an empty aPlu matches only a
                    ' tabPlu row whose own code reads as empty.
                    Try
                        strClave2 = dr2.Item("aPlu").Trim
                    Catch exc As Exception
                        strClave2 = ""
                    End Try
                    Try
                        decImp = CDec(dr2.Item("aImp"))
                    Catch exc As Exception
                        decImp = 0
                    End Try
                    Try
                        decCan = CDec(dr2.Item("aCan"))
                    Catch exc As Exception
                        decCan = 0
                    End Try
                    Try
                        strCuenta = dr2.Item("aCta")
                    Catch exc As Exception
                        strCuenta = ""
                    End Try
                    ' Valida_Cuenta reads strCuenta, strCta1 and strCta2 through fields and
                    ' reports through bolCta. Acumula_Rango in turn uses strClave2, decCan and
                    ' decImp set just above.
                    Valida_Cuenta()
                    If bolCta = True Then
                        Acumula_Rango()
                    End If
                Catch exc As Exception ' Catches the exception
                    MessageBox.Show(exc.Message.ToString)
                End Try
            Next
        End If
    End Sub

    Private Sub Valida_Cuenta()
        bolCta = False
        ' When the start bound sorts after the end bound, every row counts. With
        ' "000100"–"000200", an aCta of "000150" is accepted and "001000" is rejected, both by
        ' string comparison.
        If strCta1 > strCta2 Then
            bolCta = True
        Else
            If (strCuenta >= strCta1 And strCuenta <= strCta2) Then
                bolCta = True
            End If
        End If
    End Sub

    Private Sub Acumula_Rango()
        If davPlu.Count > 0 Then
            ' A linear search for the first tabPlu row with the same trimmed code. Rows whose code
            ' has no match are silently left out of the totals.
            For intJ = 0 To davPlu.Count - 1
                Try
                    dr1 = dasPlu.Tables("tabPlu").Rows(intJ)
                    Try
                        strClave = dr1.Item("aPlu").Trim
                    Catch exc As Exception
                        strClave = ""
                    End Try
                    If strClave = strClave2 Then
                        ' Adding to aCan and aImp relies on Borrar_Grid having set them to 0. A
                        ' null value there would make the addition throw and show a message.
                        dr1.Item("aCan") = dr1.Item("aCan") + decCan
                        dr1.Item("aImp") = dr1.Item("aImp") + decImp
                        Exit For
                    End If

                Catch ex As Exception ' Catches the exception
                    MessageBox.Show(ex.Message.ToString)
                End Try
            Next
        End If
    End Sub
    Private Sub Carga_Plus()    ' De la BD leemos los plus de la localización
        Try
            cnnBDPlu2.ConnectionString = modstrcnnBDAvt
            cnnBDPlu2.Open()
            Select Case modRep
                Case 51
                    ' Without a location every row of vwPlus18 is read. With one, the rows are
                    ' restricted by the @aLoc parameter.
                    If txtLoc.Text = "" Then
                        strPlu2 = "SELECT * FROM vwPlus18 "
                    Else
                        strPlu2 = "SELECT * FROM vwPlus18 WHERE aLoc = @aLoc"
                    End If

            End Select
            dapPlu2.SelectCommand = New SqlCommand(strPlu2, cnnBDPlu2)
            ' The parameter is only added when the query contains it. Text made only of spaces
            ' passes the outer check but is sent as DBNull, so aLoc is compared with NULL.
            If modRep = 51 AndAlso txtLoc.Text <> "" Then
                If txtLoc.Text.Trim = "" Then
                    dapPlu2.SelectCommand.Parameters.AddWithValue("@aLoc", DBNull.Value)
                Else
                    dapPlu2.SelectCommand.Parameters.AddWithValue("@aLoc", txtLoc.Text.Trim)
                End If
            End If
            dasPlu2 = New DataSet()
            dapPlu2.Fill(dasPlu2, "tabPlu2")
            datPlu2 = dasPlu2.Tables!tabPlu2
            If dasPlu2 IsNot Nothing Then
                davPlu2 = New DataView
                davPlu2 = dasPlu2.Tables("tabPlu2").DefaultView
            End If

        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The connection is opened and disposed on every recalculation. The filled tabPlu2
            ' stays reachable through davPlu2 and datPlu2 for Cargar_RangoHoras.
            dapPlu2.Dispose()
            dasPlu2.Dispose()
            cnnBDPlu2.Close()
            cnnBDPlu2.Dispose()
        End Try

    End Sub

    Private Sub txtHorI_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHorI.TextChanged
        ' Editing a bound makes the figures on screen stale, so printing and charts are blocked
        ' until Calcular rebuilds them.
        ImprimirToolStripButton.Enabled = False
        BarrasToolStripButton.Enabled = False
        PastelToolStripButton.Enabled = False
        CalcularToolStripButton1.Enabled = True
    End Sub

    Private Sub txtHorF_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHorF.TextChanged
        ImprimirToolStripButton.Enabled = False
        BarrasToolStripButton.Enabled = False
        PastelToolStripButton.Enabled = False
        CalcularToolStripButton1.Enabled = True
    End Sub

    Private Sub Asignar_Encabezado()
        Try
            ' Mid is 1-based. A "1" at position 22 of modVecAvt selects header set 0; otherwise a
            ' "1" at position 5 selects set 1, and any other case falls back to set 0.
            If Mid(modVecAvt, 22, 1) = "1" Then
                modEmp2 = (modEmp0.Trim)
                modDom2 = (modDom0.Trim)
                modCol2 = (modCol0.Trim)
                modCiu2 = (modCiu0.Trim)
                modRfc2 = (modRfc0.Trim)
            Else
                If Mid(modVecAvt, 5, 1) = "1" Then
                    modEmp2 = (modEmp1.Trim)
                    modDom2 = (modDom1.Trim)
                    modCol2 = (modCol1.Trim)
                    modCiu2 = (modCiu1.Trim)
                    modRfc2 = (modRfc1.Trim)
                Else
                    modEmp2 = (modEmp0.Trim)
                    modDom2 = (modDom0.Trim)
                    modCol2 = (modCol0.Trim)
                    modCiu2 = (modCiu0.Trim)
                    modRfc2 = (modRfc0.Trim)
                End If
            End If
        Catch exc As Exception
        End Try

    End Sub

    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Try
            Asignar_Encabezado()
            modLoca = txtLoc.Text
            If modLoca <> "" Then
                modLoca = "Loc: " + modLoca
            End If
            modRango = "Cuentas: " + (txtHorI.Text) + " - " + (txtHorF.Text)
            Select Case modRep
                Case 51
                    ' The report receives davPlu with its current filter and sort, so it prints
                    ' exactly the rows visible in the grid.
                    modDataView = davPlu
            End Select
            modFecha = modDatVenta.ToShortDateString
            Dim frmImprime As New frmAvt_ImpReportes
            frmImprime.ShowDialog()
            frmImprime.Dispose()
            ' The activity is logged only after the report dialog closes, and only if nothing
            ' before it threw.
            strTipo = "R"
            Select Case modRep
                Case 51
                    strActividad = "Reporte: Ventas de Plus por Rango de Cuentas " + (txtHorI.Text) + "-" + (txtHorF.Text) + " del " + modDatVenta.ToShortDateString + "   " + modLoca
            End Select
            Registra_seguridad()
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub BarrasToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BarrasToolStripButton.Click
        Asignar_Encabezado()
        modLoca = txtLoc.Text
        If modLoca <> "" Then
            modLoca = "Loc: " + modLoca
        End If
        modRango = "Cuentas: " + (txtHorI.Text) + " - " + (txtHorF.Text)
        Select Case modRep
            Case 51
                Try

                    ' modRep is switched to 52 only while the report form is open, which tells it
                    ' to draw bars. Any exception inside is swallowed without a message.
                    modRep = 52
                    modDataView = davPlu
                    modFecha = modDatVenta.ToShortDateString

                    Dim frmImprime As New frmAvt_ImpReportes
                    frmImprime.ShowDialog()
                    frmImprime.Dispose()
                    strTipo = "R"
                    strActividad = "Reporte: Gráfica de Barras de Ventas por Rango de Cuentas " + (txtHorI.Text) + "-" + (txtHorF.Text) + " del " + modDatVenta.ToShortDateString + "   " + modLoca
                    Registra_seguridad()
                Catch exc As Exception
                End Try
                ' This sits outside the Try, so modRep returns to 51 even after a failure, and the
                ' form's other modRep checks keep working.
                modRep = 51
        End Select
    End Sub

    Private Sub PastelToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PastelToolStripButton.Click
        Asignar_Encabezado()
        modLoca = txtLoc.Text
        If modLoca <> "" Then
            modLoca = "Loc: " + modLoca
        End If
        modRango = "Cuentas: " + (txtHorI.Text) + " - " + (txtHorF.Text)
        Select Case modRep
            Case 51
                Try
                    ' Same pattern as the bar chart, with 53 marking the pie chart. modRep is
                    ' restored to 51 after the Try.
                    modRep = 53
                    modDataView = davPlu
                    modFecha = modDatVenta.ToShortDateString
                    Dim frmImprime As New frmAvt_ImpReportes
                    frmImprime.ShowDialog()
                    frmImprime.Dispose()
                    strTipo = "R"
                    strActividad = "Reporte: Gráfica de Pastel de Ventas por Rango de Cuentas " + (txtHorI.Text) + "-" + (txtHorF.Text) + " del " + modDatVenta.ToShortDateString + "   " + modLoca
                    Registra_seguridad()
                Catch exc As Exception
                End Try
                modRep = 51
        End Select
    End Sub

    Private Sub CalcularToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalcularToolStripButton1.Click
        ' Runs the same validation and rebuild as a location change.
        Calcular_Grid()
    End Sub

End Class
