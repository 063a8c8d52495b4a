' Shows, for one sales date, the quantity and amount each PLU sold inside a chosen hour range,
' optionally for one location and one classification. On load, Exhibe_grid reads the PLU rows from
' vwPlusRangoHrs into table tabPlu, which grdPlu shows through davPlu. Calcular_Grid checks both
' HHMM boxes, zeroes every row and reads the sale rows again from vwPlus18. It adds each sale
' whose hour falls in the range into the tabPlu row with the same PLU, then works out percentages
' and hides rows with zero quantity. The print and chart buttons pass davPlu and header strings to
' frmAvt_ImpReportes through module-level variables, then log the action.
Imports ControlTextBoxEntero
Imports System.Data.SqlClient

Public Class frmAvt_ConsultarVtasRangoHrs
    Dim claExhibeLogo As New claseExhibeLogo
    Dim cnnBDAvt As New SqlConnection
    Dim cnnBDPlu2 As New SqlConnection
    Dim cnnBDAvtCdx As New SqlConnection
    Dim cnnBDAvtAju As New SqlConnection
    Dim cnnBDAvtCta As New SqlConnection
    Dim cnnBDAvtMro As New SqlConnection
    Dim cnnBDAvtHor As New SqlConnection
    Dim cnnBDAvtHrs As New SqlConnection

    ''' <summary>
    ''' Grid data: dasPlu holds table tabPlu, one row per PLU. davPlu is its DefaultView, so filters
    ''' set on davPlu change what grdPlu shows, while the rows in datPlu stay the same.
    ''' </summary>
    Dim dapPlu As New SqlDataAdapter
    Dim dasPlu As New DataSet
    Dim cmdPlu As New SqlCommand
    Dim strPlu As String
    Dim davPlu As New DataView
    Dim datPlu As New DataTable

    ''' <summary>
    ''' Sale rows read again from vwPlus18 on each calculation. Cargar_RangoHoras walks them and
    ''' adds their amounts into tabPlu.
    ''' </summary>
    Dim dapPlu2 As New SqlDataAdapter
    Dim dasPlu2 As New DataSet
    Dim cmdPlu2 As New SqlCommand
    Dim strPlu2 As String
    Dim davPlu2 As New DataView
    Dim datPlu2 As New DataTable

    Dim dapAvt As New SqlDataAdapter
    Dim dasAvt As New DataSet
    Dim darAvt As SqlDataReader
    Dim cmdAvt As New SqlCommand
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
    Dim dasCta As New DataSet
    Dim cmdCta As New SqlCommand
    Dim strCta As String
    Dim davCta As New DataView
    Dim datCta As New DataTable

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
    Dim dr1 As DataRow
    Dim dr2 As DataRow
    Dim dr3 As DataRow
    Dim dr4 As DataRow
    Dim dr5 As DataRow

    Dim bolExisteRegistro As Boolean
    Dim bolHor As Boolean
    Dim bolTip As Boolean
    ''' <summary>
    ''' Procesa_grid rebuilds the name/PLU filter only while this is False, and sets it back to
    ''' False after each pass.
    ''' </summary>
    Dim bolBan As Boolean = False
    Dim intI, intJ, intR As Integer
    Dim intMax As Integer
    Dim intReg As Integer
    Dim intK As Integer
    Dim intLinea As Integer
    Dim strFiltro As String
    Dim strFilNombre As String
    Dim strClave, strClaveX As String
    Dim strLinea As String
    Dim strNombre As String
    Dim strPlu94 As String
    Dim strPtr As String
    Dim strCve As String
    Dim strClave2, strNomMro, strNomHor, strPrm As String
    Dim strFilLoc, StrTem, strLoc As String
    Dim strNombreCorto, strNomMroCto As String
    Dim strHora As String
    Dim strFilZro As String
    Dim decTotVta, decTot, decPorc As Decimal
    Dim decImpCat, decImpCta, decAjuCta, decTotAju, decAju, decPorAju, decTotCta, decPor As Decimal
    Dim strFilPlu, strFilTip As String
    Dim strSup As String
    Dim decCan, decImp As Decimal
    Dim decHor, decCort As Decimal
    Dim decHor1, decHor2 As Decimal
    Dim Dg As DataGridTableStyle
    ''' <summary>
    ''' True while Load sets the filter controls, so their change handlers return at once instead of
    ''' filtering or recalculating a grid that does not exist yet.
    ''' </summary>
    Dim bLoad As Boolean = True
    Dim strClaCnt, strVecSup As String
    Dim intClaCnt, intSup As Int32

    Private Sub frmCnt_ConsultaLoc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        modClaveDep = ""
        ' Setting cmbTipo.SelectedIndex inside Inicializar_filtros raises its change event, and
        ' bLoad stops that from starting a recalculation.
        bLoad = True
        Inicializar_filtros()
        bLoad = False
        ' Exhibe_grid must run first: Cargar_Grid, Procesa_grid and the Dg lookup below all rely
        ' on davPlu and the grid's table style that it sets up.
        Exhibe_grid()
        Cargar_Grid()
        Tool_tips()
        modStrSort = ""
        Dg = grdPlu.TableStyles.Item(0)
        Select Case modRep
            Case 51
                Me.Text = "Sistema Auditoría de Ventas - Consultar Venta de Plus por Rango de Horas    " + modNumLoc.Trim + " " + modNomLoc.Trim
                Dg.AllowSorting = True
        End Select
        lblVta.Text = modDatVenta.ToShortDateString
        ImprimirToolStripButton.Enabled = True
        BarrasToolStripButton.Enabled = True
        PastelToolStripButton.Enabled = True
        ' Calculate stays off until an hour box is edited, and the hour handlers turn it on.
        CalcularToolStripButton1.Enabled = False
        Dim claResize As New claseResizeForm
        claResize.ResizeForm(Me, mWidht, mHeight)
        mGrd = grdPlu
        claResize.ResizeGrid()
        Me.CenterToScreen()
        Dim ClaLogo As New claseLogoSierra
        ClaLogo.clase_ExhibeLogo()
        Try
            PicLogo.Image = ClaLogo.clase_picLogo1c
        Catch ex As Exception
        End Try
        Try
            Me.Icon = ClaLogo.clase_icon
        Catch ex As Exception
        End Try
        txtNombre.Focus()
    End Sub

    Private Sub txtNombre_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged
        ' A name change only refilters the loaded rows. It does not run the hour calculation
        ' again.
        If bLoad = True Then Exit Sub
        Procesa_grid()
    End Sub

    Private Sub txtPlu_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPlu.TextChanged
        If bLoad = True Then Exit Sub
        Procesa_grid()
    End Sub

    Private Sub txtLoc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLoc.TextChanged
        If bLoad = True Then Exit Sub
        ' A location or classification change recalculates at once, because both change which sale
        ' rows get added up.
        Calcular_Grid()
    End Sub

    Private Sub cmbTipo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTipo.SelectedIndexChanged
        If bLoad = True Then Exit Sub
        Calcular_Grid()
    End Sub

    Private Sub grdPlu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdPlu.DoubleClick, grdPlu.DoubleClick, grdPlu.Click
        ' CurrentRowIndex is -1 when the grid has no current row, so there is nothing to select.
        If grdPlu.CurrentRowIndex = -1 Then
            Exit Sub
        End If
        grdPlu.Select(grdPlu.CurrentRowIndex)
    End Sub

    ''' <summary>
    ''' Recomputes the grid for the current hour range, location and classification. Both hours must
    ''' be valid before the sale rows are read again.
    ''' </summary>
    Private Sub Calcular_Grid()
        'validar hora
        bolHor = False
        ' A time must be exactly four characters, HHMM. The parts are compared as text, so "2400"
        ' is rejected because "24" > "23", and "1260" is rejected because "60" > "59".
        If Len(txtHorI.Text) <> 4 Then
            bolHor = True
        End If
        If Mid(txtHorI.Text, 1, 2) < "00" Or Mid(txtHorI.Text, 1, 2) > "23" Then
            bolHor = True
        End If
        If Mid(txtHorI.Text, 3, 2) < "00" Or Mid(txtHorI.Text, 3, 2) > "59" Then
            bolHor = True
        End If
        If bolHor = True Then
            Beep()
            Me.ErrorProv.SetError(txtHorI, "Hora inválida")
            Exit Sub
        End If

        bolHor = False
        If Len(txtHorF.Text) <> 4 Then
            bolHor = True
        End If
        If Mid(txtHorF.Text, 1, 2) < "00" Or Mid(txtHorF.Text, 1, 2) > "23" Then
            bolHor = True
        End If
        If Mid(txtHorF.Text, 3, 2) < "00" Or Mid(txtHorF.Text, 3, 2) > "59" Then
            bolHor = True
        End If
        If bolHor = True Then
            Beep()
            Me.ErrorProv.SetError(txtHorF, "Hora inválida")
            Exit Sub
        End If

        ErrorProv.SetError(txtHorI, "")
        ErrorProv.SetError(txtHorF, "")
        Cursor.Current = Cursors.WaitCursor
        ' The filter is cleared first so that davPlu.Count covers every row of tabPlu while
        ' Borrar_Grid and Cargar_Grid walk it by index.
        strFilZro = ""
        davPlu.RowFilter = strFilZro
        Borrar_Grid()
        ' Order matters: zero the totals, add up the sales in range, then work out percentages
        ' from the new totals.
        Cargar_RangoHoras()
        Cargar_Grid()
        ' PreparaStr(0) gives '0', so only PLUs that sold something in the range stay visible.
        ' This filter replaces any name/PLU filter until the next change to those boxes.
        strFilZro = "(" & "aCan <> " & PreparaStr(0) & ")"
        davPlu.RowFilter = strFilZro
        lblReg.Text = davPlu.Count.ToString
        ImprimirToolStripButton.Enabled = True
        BarrasToolStripButton.Enabled = True
        PastelToolStripButton.Enabled = True
        CalcularToolStripButton1.Enabled = False
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Runs when the name or PLU box changes. It filters the rows, then refreshes the totals labels
    ''' and binds the grid to davPlu again.
    ''' </summary>
    Private Sub Procesa_grid()
        If bolBan = False Then
            Ejecuta_Proceso()
        End If
        bolBan = False
        Calcular_Totales()
        Exhibe_Totales()
        grdPlu.DataSource = davPlu
    End Sub

    ''' <summary>
    ''' Builds the DataView filter from the name and PLU boxes. An empty box adds no condition; the
    ''' location is already applied by Calcular_Grid, which reloads the rows of that location. Quotes are doubled so the text stays inside its literal.
    ''' </summary>
    Private Sub Ejecuta_Proceso()
        ' The name test matches the text anywhere in aNol. The PLU test in the next line is a
        ' prefix match: "12" becomes aPlu LIKE '12*'.
        strFilNombre = "(" & "aNol LIKE " & "'*" + EscapaLike(txtNombre.Text) & "*'" & ")"
        strFilPlu = "(" & "aPlu LIKE " & PreparaStr(txtPlu.Text & "*") & ")"
        strFiltro = ""
        If txtNombre.Text <> "" Then
            If strFiltro = "" Then
                strFiltro = strFilNombre
            Else
                strFiltro = strFiltro + " AND " & strFilNombre
            End If
        End If
        If txtPlu.Text <> "" Then
            If strFiltro = "" Then
                strFiltro = strFilPlu
            Else
                strFiltro = strFiltro + " AND " & strFilPlu
            End If
        End If
        davPlu.RowFilter = strFiltro
        ' The filter is also copied to modStrFiltro, a module-level variable outside this form.
        modStrFiltro = strFiltro
    End Sub

    Private Sub Inactivar_campos()
        grdPlu.Enabled = False
        ImprimirToolStripButton.Enabled = False
        BarrasToolStripButton.Enabled = False
    End Sub

    Private Sub Asigna_campos()
        ' Reads the current grid row through davPlu, so the row index follows the view's filter
        ' and sort order, not the table's order.
        modClavePlu = davPlu.Item(grdPlu.CurrentRowIndex).Item("aPlu").ToString.Trim
        modNombrePlu = davPlu.Item(grdPlu.CurrentRowIndex).Item("aDes").ToString.Trim
        modUrl = davPlu.Item(grdPlu.CurrentRowIndex).Item("aUrl").ToString.Trim
    End Sub

    Private Sub Tool_tips()
        Me.ToolTip1.SetToolTip(grdPlu, "Doble click en registro para insertar" + Chr(13) + "Click en columna para ordenar")
    End Sub

    Private Sub Exhibe_grid()
        Try
            ' Loads the PLU list once. The connection is closed and disposed in Finally, whether
            ' the fill succeeds or not.
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()
            Select Case modRep
                Case 51
                    strPlu = "SELECT * FROM vwPlusRangoHrs "
            End Select
            dapPlu.SelectCommand = New SqlCommand(strPlu, cnnBDAvt)
            dasPlu = New DataSet()
            dapPlu.Fill(dasPlu, "tabPlu")
            datPlu = dasPlu.Tables("tabPlu")
            If Not dasPlu Is Nothing Then
                davPlu = New DataView()
                ' The grid binds to the table's DefaultView, so RowFilter changes and column sorts
                ' on davPlu show up directly in grdPlu.
                davPlu = dasPlu.Tables("tabPlu").DefaultView
                grdPlu.DataSource = davPlu
            End If
        Catch SqlEx As Exception
            MessageBox.Show(SqlEx.Message.ToString, "Error", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapPlu.Dispose()
            dasPlu.Dispose()
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Sets aPor for each row as its share of the total amount. For example, aImp 250 out of a
    ''' decTotVta of 1000 gives 25. The step is skipped when the total is zero, so nothing divides
    ''' by zero.
    ''' </summary>
    Private Sub Cargar_Grid()
        If davPlu.Count = 0 Then
            Exit Sub
        End If
        Calcular_Totales()
        Exhibe_Totales()
        If decTotVta <> 0 Then
            For intI = 0 To davPlu.Count - 1
                Try
                    dr1 = dasPlu.Tables.Item("tabPlu").Rows(intI)
                    Try
                        dr1.Item("aPor") = dr1.Item("aImp") / decTotVta * 100
                    Catch ex As Exception
                        MessageBox.Show(ex.Message.ToString)
                    End Try
                Catch Excep As Exception
                    MessageBox.Show(Excep.Message.ToString)
                End Try
            Next
        End If
    End Sub

    ''' <summary>
    ''' Sets aCan, aImp and aPor to zero on every row so the next calculation starts from empty
    ''' totals.
    ''' </summary>
    Private Sub Borrar_Grid()
        If davPlu.Count = 0 Then
            Exit Sub
        End If
        For intI = 0 To davPlu.Count - 1
            Try
                dr1 = dasPlu.Tables.Item("tabPlu").Rows(intI)
                Try
                    dr1.Item("aCan") = 0
                    dr1.Item("aImp") = 0
                    dr1.Item("aPor") = 0
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try
            Catch Excep As Exception
                MessageBox.Show(Excep.Message.ToString)
            End Try
        Next
    End Sub

    Private Sub Exhibe_Totales()
        lblReg.Text = davPlu.Count.ToString
        ' decTot is shown with no decimals and decTotVta with two, both with thousands separators.
        lblCan.Text = Format(decTot, "#,##0").ToString
        lblImp.Text = Format(decTotVta, "#,##0.00").ToString
    End Sub

    ''' <summary>
    ''' Totals sum the whole table, which holds the sales of the location last calculated. Name and
    ''' PLU filters do not change them, so percentages stay shares of all sales at that location.
    ''' </summary>
    Private Sub Calcular_Totales()
        strFiltro = ""
        Try
            ' SUM over an empty table returns DBNull, which cannot convert to Decimal. The Catch
            ' then sets the total to 0.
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

    Private Sub Inicializar_filtros()
        txtNombre.Text = ""
        txtLoc.Text = ""
        txtPlu.Text = ""
        ' The defaults 0000 to 2359 cover the whole day, and index 5 of cmbTipo means no
        ' classification filter.
        txtHorI.Text = "0000"
        txtHorF.Text = "2359"
        cmbTipo.SelectedIndex = 5
    End Sub

    ''' <summary>
    ''' Builds a quoted literal for a DataView filter, doubling single quotes. A blank or all-space
    ''' value becomes NULL. Otherwise the value is trimmed inside the quotes, so " 12 " gives '12'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            Return "NULL"
        End If
        strValor = Replace(strValor, "'", "''")
        PreparaStr = "'" + strValor.Trim + "'"
    End Function

    ''' <summary>
    ''' Turns both HHMM boxes into decimal hours, for example "0830" → 8 + 30/60 = 8.5. Each sale
    ''' row goes through Define_Horario, and a row that qualifies goes through Acumula_Horario.
    ''' </summary>
    Private Sub Cargar_RangoHoras()
        Carga_Plus()
        strFiltro = ""
        If davPlu2.Count > 0 Then
            decHor1 = CType(Mid(txtHorI.Text, 1, 2), Decimal) + CType(Mid(txtHorI.Text, 3, 2), Decimal) / 60
            decHor2 = CType(Mid(txtHorF.Text, 1, 2), Decimal) + CType(Mid(txtHorF.Text, 3, 2), Decimal) / 60
            ' The selected index, as text, is compared with one character of mVecSup chosen by the
            ' row's aSup number.
            intClaCnt = cmbTipo.SelectedIndex
            strClaCnt = intClaCnt.ToString
            For intI = 0 To davPlu2.Count - 1
                Try
                    dr2 = dasPlu2.Tables.Item("tabPlu2").Rows(intI)
                    ' Each field is read in its own Try, so a null or missing value becomes "" or
                    ' 0 instead of dropping the whole row.
                    Try
                        strClave2 = dr2.Item("aPlu").Trim
                    Catch ex As Exception
                        strClave2 = ""
                    End Try
                    Try
                        decImp = dr2.Item("aImp")
                    Catch ex As Exception
                        decImp = 0
                    End Try
                    Try
                        decCan = dr2.Item("aCan")
                    Catch ex As Exception
                        decCan = 0
                    End Try
                    Try
                        strHora = dr2.Item("aHor")
                    Catch ex As Exception
                        strHora = ""
                    End Try
                    Try
                        strSup = dr2.Item("aSup").Trim
                    Catch ex As Exception
                        strSup = ""
                    End Try
                    Try
                        intSup = CType(strSup, Int32)
                    Catch ex As Exception
                        intSup = 0
                    End Try

                    ' A sale hour such as "1345" becomes 13.75. If aHor cannot be parsed, the
                    ' outer Catch shows a message and the row is not added.
                    decHor = CType(Mid(strHora, 1, 2), Decimal) + CType(Mid(strHora, 3, 2), Decimal) / 60
                    Define_Horario()

                    If bolHor = True Then
                        ' With a classification chosen, the row counts only if the character at
                        ' position aSup of mVecSup equals the index. For example, aSup 3 with a
                        ' third character "2" counts when index 2 is chosen.
                        If cmbTipo.SelectedIndex <> 5 Then
                            strVecSup = Mid(mVecSup, intSup, 1)
                            If strVecSup = strClaCnt Then
                                Acumula_Horario()
                            End If
                        Else
                            Acumula_Horario()
                        End If
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try
            Next
        End If
    End Sub

    ''' <summary>
    ''' Sets bolHor when decHor lies inside the range, with both ends included. When the start is
    ''' later than the end, the range wraps past midnight: 2200–0200 gives 22 and 2, so 23.5 and 1.5
    ''' count but 12 does not.
    ''' </summary>
    Private Sub Define_Horario()
        bolHor = False
        If decHor1 > decHor2 Then
            If decHor >= decHor1 And decHor <= CType(2359, Decimal) Then
                bolHor = True
            ElseIf decHor >= CType(0, Decimal) And decHor <= decHor2 Then
                bolHor = True
            End If
        Else
            If decHor >= decHor1 And decHor <= decHor2 Then
                bolHor = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Finds the first tabPlu row whose trimmed aPlu equals strClave2 and adds the sale's quantity
    ''' and amount to it. A sale whose PLU has no row in tabPlu is not counted.
    ''' </summary>
    Private Sub Acumula_Horario()
        If davPlu.Count = 0 Then
            Exit Sub
        End If
        For intJ = 0 To davPlu.Count - 1
            Try
                dr1 = dasPlu.Tables.Item("tabPlu").Rows(intJ)
                Try
                    strClave = dr1.Item("aPlu").Trim
                Catch ex As Exception
                    strClave = ""
                End Try
                If strClave = strClave2 Then
                    dr1.Item("aCan") = dr1.Item("aCan") + decCan
                    dr1.Item("aImp") = dr1.Item("aImp") + decImp
                    Exit For
                End If
            Catch Excep As Exception
                MessageBox.Show(Excep.Message.ToString)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Reads the sale rows for all locations when txtLoc is blank, or for one location otherwise.
    ''' </summary>
    Private Sub Carga_Plus()
        Try
            cnnBDPlu2.ConnectionString = modstrcnnBDAvt
            cnnBDPlu2.Open()
            Select Case modRep
                Case 51
                    If txtLoc.Text = "" Then
                        strPlu2 = "SELECT * FROM vwPlus18 "
                    Else
                        strPlu2 = "SELECT * FROM vwPlus18 " & "WHERE aLoc = @aLoc"
                    End If
            End Select
            dapPlu2.SelectCommand = New SqlCommand(strPlu2, cnnBDPlu2)
            ' @aLoc is added in both cases, but it only filters rows when the WHERE clause is in
            ' the query.
            dapPlu2.SelectCommand.Parameters.AddWithValue("@aLoc", txtLoc.Text.Trim)
            dasPlu2 = New DataSet()
            dapPlu2.Fill(dasPlu2, "tabPlu2")
            datPlu2 = dasPlu2.Tables("tabPlu2")
            If Not dasPlu2 Is Nothing Then
                davPlu2 = New DataView()
                davPlu2 = dasPlu2.Tables("tabPlu2").DefaultView
            End If
        Catch SqlEx As Exception
            MessageBox.Show(SqlEx.Message.ToString, "Error", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapPlu2.Dispose()
            dasPlu2.Dispose()
            cnnBDPlu2.Close()
            cnnBDPlu2.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Editing an hour makes the shown results out of date, so printing and charts stay off until
    ''' Calculate is pressed again.
    ''' </summary>
    Private Sub txtHorI_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHorI.TextChanged
        ImprimirToolStripButton.Enabled = False
        BarrasToolStripButton.Enabled = False
        PastelToolStripButton.Enabled = False
        CalcularToolStripButton1.Enabled = True
    End Sub

    Private Sub txtHorF_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHorF.TextChanged
        ImprimirToolStripButton.Enabled = False
        BarrasToolStripButton.Enabled = False
        PastelToolStripButton.Enabled = False
        CalcularToolStripButton1.Enabled = True
    End Sub

    Private Sub Asignar_Encabezado()
        Try
            ' The report header comes from set 0 when character 22 of modVecAvt is "1". Otherwise
            ' it comes from set 1 when character 5 is "1", and from set 0 if neither is "1".
            If Mid(modVecAvt, 22, 1) = "1" Then
                modEmp2 = modEmp0.Trim : modDom2 = modDom0.Trim : modCol2 = modCol0.Trim
                modCiu2 = modCiu0.Trim : modRfc2 = modRfc0.Trim
            Else
                If Mid(modVecAvt, 5, 1) = "1" Then
                    modEmp2 = modEmp1.Trim : modDom2 = modDom1.Trim : modCol2 = modCol1.Trim
                    modCiu2 = modCiu1.Trim : modRfc2 = modRfc1.Trim
                Else
                    modEmp2 = modEmp0.Trim : modDom2 = modDom0.Trim : modCol2 = modCol0.Trim
                    modCiu2 = modCiu0.Trim : modRfc2 = modRfc0.Trim
                End If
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
                modLoca = "Loc: " & modLoca
            End If
            modRango = "Horas: " & txtHorI.Text & " - " & txtHorF.Text
            ' Index 5 means all classifications, so the report leaves the classification caption
            ' blank.
            If cmbTipo.SelectedIndex = 5 Then
                mClasifCnt = ""
            Else
                mClasifCnt = cmbTipo.SelectedItem
            End If
            Select Case modRep
                Case 51
                    ' The report gets the live davPlu, so it prints the rows as currently filtered
                    ' and sorted.
                    modDataView = davPlu
            End Select
            modFecha = modDatVenta.ToShortDateString
            Dim Rep As New frmAvt_ImpReportes
            Rep.ShowDialog()
            Rep.Dispose()
            strTipo = "R"
            Select Case modRep
                Case 51
                    strActividad = "Reporte: Ventas de Plus por Rango de Horas " & txtHorI.Text & "-" & txtHorF.Text & " del " & modDatVenta.ToShortDateString & "   " & modLoca
            End Select
            ' The security log gets type "R" and a description with the hour range, the date and
            ' the location.
            Registra_seguridad()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub BarrasToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BarrasToolStripButton.Click
        Asignar_Encabezado()
        modLoca = txtLoc.Text
        If modLoca <> "" Then
            modLoca = "Loc: " & modLoca
        End If
        modRango = "Horas: " & txtHorI.Text & " - " & txtHorF.Text
        Select Case modRep
            Case 51
                Try
                    ' modRep is switched to 52 so that frmAvt_ImpReportes builds the bar chart.
                    ' Errors are ignored, and modRep goes back to 51 afterwards so the form's own
                    ' Select Case branches still match.
                    modRep = 52
                    modDataView = davPlu
                    modFecha = modDatVenta.ToShortDateString
                    Dim Rep As New frmAvt_ImpReportes
                    Rep.ShowDialog()
                    Rep.Dispose()
                    strTipo = "R"
                    strActividad = "Reporte: Gráfica de Barras de Ventas por Rango de Horas " & txtHorI.Text & "-" & txtHorF.Text & " del " & modDatVenta.ToShortDateString & "   " & modLoca
                    Registra_seguridad()
                Catch ex As Exception
                End Try
                modRep = 51
        End Select
    End Sub

    Private Sub PastelToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PastelToolStripButton.Click
        Asignar_Encabezado()
        modLoca = txtLoc.Text
        If modLoca <> "" Then
            modLoca = "Loc: " & modLoca
        End If
        modRango = "Horas: " & txtHorI.Text & " - " & txtHorF.Text
        Select Case modRep
            Case 51
                Try
                    ' Same pattern as the bar chart: 53 selects the pie chart while the dialog is
                    ' open, and modRep goes back to 51 afterwards.
                    modRep = 53
                    modDataView = davPlu
                    modFecha = modDatVenta.ToShortDateString
                    Dim Rep As New frmAvt_ImpReportes
                    Rep.ShowDialog()
                    Rep.Dispose()
                    strTipo = "R"
                    strActividad = "Reporte: Gráfica de Pastel de Ventas por Rango de Horas " & txtHorI.Text & "-" & txtHorF.Text & " del " & modDatVenta.ToShortDateString & "   " & modLoca
                    Registra_seguridad()
                Catch ex As Exception
                End Try
                modRep = 51
        End Select
    End Sub

    Private Sub CalcularToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalcularToolStripButton1.Click
        Calcular_Grid()
    End Sub

    ''' <summary>
    ''' Opens frmAvt_ConsultarVtasRangoCtas as a modal dialog and disposes it once it closes.
    ''' </summary>
    Private Sub RangoToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RangoToolStripButton1.Click
        Cursor.Current = Cursors.WaitCursor
        Dim gVta As New frmAvt_ConsultarVtasRangoCtas
        gVta.ShowDialog()
        gVta.Dispose()
        Cursor.Current = Cursors.Default
    End Sub
End Class
