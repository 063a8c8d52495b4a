Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

''' <summary>
''' Ventas del día agrupadas según modRep: 1 supercategoría, 2 categoría, 3 subcategoría, 4 plu, 5 empleado que
''' abre, 6 empleado que ordena, 7 hora. Las cortesías (plus 94) se reparten entre los renglones de su cuenta.
''' </summary>
Public Class frmAvt_ConsultarVtas
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Each query path opens its own connection. The name lookups in Cargar_Grid keep cnnBDAvtMro
	''' and cnnBDAvtHor open for the whole row loop, and Calcular_Ajustes keeps cnnBDAvtCta open
	''' across every account query.
	''' </summary>
	Dim cnnBDAvt As New SqlConnection
	Dim cnnBDAvtAju As New SqlConnection
	Dim cnnBDAvtCta As New SqlConnection
	Dim cnnBDAvtMro As New SqlConnection
	Dim cnnBDAvtHor As New SqlConnection

	Dim dapPlu As New SqlDataAdapter
	Dim dasPlu As New DataSet
	Dim strPlu As String
	Dim davPlu As New DataView
	Dim datPlu As New DataTable

	Dim dapAju As New SqlDataAdapter
	Dim dasAju As New DataSet
	Dim strAju As String
	Dim davAju As New DataView
	Dim datAju As New DataTable

	Dim dapCta As New SqlDataAdapter
	Dim dasCta As New DataSet
	Dim strCta As String
	Dim davCta As New DataView
	Dim datCta As New DataTable

	Dim darMro As SqlDataReader
	Dim cmdMro As New SqlCommand
	Dim darHor As SqlDataReader
	Dim cmdHor As New SqlCommand

	''' <summary>
	''' Plain-text PLU catalogue read from the folder in mstrPathAvt by LeerNombre_Plu.
	''' </summary>
	Dim strPluToCsv As String = "PLUtoCSV.csv"
	Dim dr1, dr2, dr3 As DataRow
	''' <summary>
	''' intI is shared by the row loops of Cargar_Grid and Calcular_Ajustes. Calcular_Ajustes is
	''' only called after the Cargar_Grid loop has ended, so the two uses do not overlap.
	''' </summary>
	Dim intI, intJ, intR, intRep As Integer
	Dim strFiltro, strClave, strClaveX, strLinea, strNombre, strPtr, strCve, strNomMro, strNomHor, strTitulo As String
	Dim decTotVta, decTot, decImpCat, decImpCta, decAjuCta, decTotAju, decAju, decTotCta, decPor As Decimal
	''' <summary>
	''' Blocks the TextChanged handlers while the load clears the filter boxes, so clearing them
	''' does not start a reload of its own.
	''' </summary>
	Dim bLoad As Boolean = True

    Private Sub frmAvt_ConsultarVtas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The graph button changes modRep while its report is open; the form keeps its own.
        intRep = modRep
        Select Case intRep
            Case 1 : strTitulo = "Ventas por Supercategoría"
            Case 2 : strTitulo = "Ventas por Categoría"
            Case 3 : strTitulo = "Ventas por Subcategoría"
            Case 4 : strTitulo = "Ventas por Plu"
            Case 5 : strTitulo = "Ventas por Empleado que Abre"
            Case 6 : strTitulo = "Ventas por Empleado que Ordena"
            Case 7 : strTitulo = "Ventas por Hora"
        End Select
        ' The title uses the report kind chosen from intRep plus the trimmed location number and
        ' name.
        Text = "Sistema Auditoría de Ventas - Consultar " & strTitulo & "    " & modNumLoc.Trim & " " & modNomLoc.Trim
        bLoad = True
        Inicializar_filtros()
        bLoad = False
        ' Order matters: fetch rows, then fill percentages, names and courtesy shares, then apply
        ' the filter and show totals.
        Exhibe_grid()
        Cargar_Grid()
        Procesa_grid()
        ' On an empty result Cargar_Grid returns before computing totals, so the labels are zeroed
        ' here instead of showing earlier values.
        If davPlu.Count = 0 Then Inicializar_Campos()
        grdPlu.TableStyles(0).AllowSorting = True
        lblVta.Text = modDatVenta.ToShortDateString
        ' mGrd is pointed at this form's grid before ResizeGrid is called.
        Dim rsz As New claseResizeForm
        rsz.ResizeForm(Me, mWidht, mHeight)
        mGrd = grdPlu
        rsz.ResizeGrid()
        CenterToScreen()
        Dim LOgoTipo_SK As New claseLogoSierra
        LOgoTipo_SK.clase_ExhibeLogo()
        ' Failures loading the logo or icon are ignored and the form opens without them.
        Try
            PicLogo.Image = LOgoTipo_SK.clase_picLogo1c
        Catch ex As Exception
        End Try
        Try
            Icon = LOgoTipo_SK.clase_icon
        Catch ex As Exception
        End Try
        txtNombre.Focus()
    End Sub

    Private Sub txtNombre_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged
        ' Filtering only re-filters rows already loaded; nothing is read from the database.
        If bLoad Then Exit Sub
        Procesa_grid()
    End Sub

    Private Sub txtLoc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLoc.TextChanged
        If bLoad Then Exit Sub
        ' A location change reloads everything from the database, because sums, names and courtesy
        ' shares all depend on the location.
        Cursor.Current = Cursors.WaitCursor
        Inicializar_Campos()
        Exhibe_grid()
        Cargar_Grid()
        Procesa_grid()
        If davPlu.Count = 0 Then Inicializar_Campos()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub grdPlu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdPlu.Click, grdPlu.DoubleClick
        ' CurrentRowIndex is -1 when the grid has no rows, so nothing is selected.
        If grdPlu.CurrentRowIndex = -1 Then Exit Sub
        grdPlu.Select(grdPlu.CurrentRowIndex)
    End Sub

    Private Sub Procesa_grid()
        ' The name filter limits the rows shown, not the totals.
        strFiltro = ""
        ' Example: typing "pollo" gives aNom LIKE '*pollo*' after EscapaLike has processed the
        ' text. The same filter is published in modStrFiltro.
        If txtNombre.Text <> "" Then strFiltro = "(aNom LIKE '*" & EscapaLike(txtNombre.Text) & "*')"
        davPlu.RowFilter = strFiltro
        modStrFiltro = strFiltro
        Exhibe_Totales()
        grdPlu.DataSource = davPlu
    End Sub

    Private Sub Exhibe_grid()
        Try
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()
            ' Supercategory, PLU and employee reports read ready-made views. Only the
            ' location-filtered views take @aLoc in a WHERE clause.
            Select Case intRep
                Case 1
                    strPlu = "SELECT * FROM vwVtaTotSup"
                    If txtLoc.Text <> "" Then strPlu = "SELECT * FROM vwVtaTotSupLoc WHERE aLoc = @aLoc"
                Case 4
                    strPlu = "SELECT * FROM vwVtaTotPlu"
                    If txtLoc.Text <> "" Then strPlu = "SELECT * FROM vwVtaTotPluLoc WHERE aLoc = @aLoc"
                Case 5, 6
                    strPlu = "SELECT * FROM vwVtaMeaLoc"
                    If intRep = 6 Then strPlu = "SELECT * FROM vwVtaMeoLoc"
                    If txtLoc.Text <> "" Then strPlu = strPlu & " WHERE aLoc = @aLoc"
                Case Else
                    ' No view groups the sales by category, subcategory or hour: the query groups them.
                    Dim strGpo As String = "SUBSTRING(AvtPlu_Hor, 1, 2)"
                    ' For category the key is the first 2 characters of the PLU, and for
                    ' subcategory the first 3, because intRep itself is the length. Example: PLU
                    ' 12345 goes to category 12 and subcategory 123. For the hour report the key
                    ' is the first two characters of the hour field.
                    If intRep = 2 Or intRep = 3 Then strGpo = "SUBSTRING(AvtPlu_Plu, 1, " & intRep & ")"
                    ' PLUs starting with 9, including the 94 courtesies, are left out of sales.
                    ' aNom, aAju, aTot, aPor and aPaj are placeholders filled in later by
                    ' Cargar_Grid and Calcular_Ajustes.
                    strPlu = "SELECT " & strGpo & " AS aCve, '-' AS aNom, SUM(AvtPlu_Can) AS aCan, SUM(AvtPlu_Imp) AS aImp, " &
                        "0.0000 AS aAju, 0.0000 AS aTot, 0.0000 AS aPor, 0.0000 AS aPaj FROM AvtPlu WHERE SUBSTRING(AvtPlu_Plu, 1, 1) <> '9' " &
                        "AND (@aLoc IS NULL OR AvtPlu_Loc = @aLoc) GROUP BY " & strGpo
            End Select
            dapPlu.SelectCommand = New SqlCommand(strPlu & " ORDER BY aCve", cnnBDAvt)
            ' Always added, even when the query does not use it. A blank location becomes NULL, so
            ' "@aLoc IS NULL" makes the grouped query cover every location.
            dapPlu.SelectCommand.Parameters.Add("@aLoc", SqlDbType.VarChar).Value = ParametroStr(txtLoc.Text)
            dasPlu = New DataSet
            dapPlu.Fill(dasPlu, "tabPlu")
            datPlu = dasPlu.Tables("tabPlu")
            ' davPlu is the table's default view, so later edits to datPlu rows show up in the
            ' grid.
            davPlu = datPlu.DefaultView
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapPlu.Dispose()
            dasPlu.Dispose()
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()
        End Try
    End Sub

    Private Sub Cargar_Grid()
        ' Nothing to compute when the query returned no rows.
        If davPlu.Count <= 0 Then Exit Sub
        Calcular_Totales()
        cnnBDAvtMro.ConnectionString = modstrcnnBDAvt
        cnnBDAvtMro.Open()
        cnnBDAvtHor.ConnectionString = modstrcnnBDAvt
        cnnBDAvtHor.Open()
        For intI = 0 To davPlu.Count - 1
            Try
                dr1 = datPlu.Rows(intI)
                Try
                    ' Keys are trimmed so they match the trimmed keys used for name lookups and
                    ' courtesy matching.
                    strClave = dr1("aCve").Trim
                Catch ex As Exception
                    strClave = ""
                End Try
                Try
                    decImpCat = dr1("aImp")
                Catch ex As Exception
                    decImpCat = 0
                End Try
                ' aPor is the row's share of the day's sales. Example: 250 out of a total of 1000
                ' gives 25.
                If decTotVta <> 0 Then
                    dr1("aPor") = (decImpCat / decTotVta) * 100
                Else
                    dr1("aPor") = 0
                End If
                ' aTot starts as the gross amount and becomes net once Calcular_Ajustes subtracts
                ' courtesy shares.
                dr1("aTot") = decImpCat
                ' Employee reports take names from AvtEmp, the hour report from AvtHor, and the
                ' other reports from the PLU file.
                Select Case intRep
                    Case 5, 6
                        LeerNombre_Mesero()
                        dr1("aNom") = strNomMro
                    Case 7
                        LeerNombre_Hora()
                        dr1("aNom") = strNomHor
                    Case Else
                        LeerNombre_Plu()
                        dr1("aNom") = strNombre
                End Select
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString)
            End Try
        Next
        cnnBDAvtMro.Close()
        cnnBDAvtMro.Dispose()
        cnnBDAvtHor.Close()
        cnnBDAvtHor.Dispose()
        ' Must run after the loop, because it matches courtesy items against the aCve keys of the
        ' rows just filled.
        Calcular_Ajustes()
    End Sub

    Private Sub Exhibe_Ajustes()
        Try
            cnnBDAvtAju.ConnectionString = modstrcnnBDAvt
            cnnBDAvtAju.Open()
            ' Courtesies follow the same location filter as the sales rows.
            If txtLoc.Text = "" Then
                strAju = "SELECT * FROM vwPlu94 "
            Else
                strAju = "SELECT * FROM vwPlu94 WHERE aLoc = @aLoc"
            End If
            dapAju.SelectCommand = New SqlCommand(strAju, cnnBDAvtAju)
            dapAju.SelectCommand.Parameters.Add("@aLoc", SqlDbType.VarChar).Value = ParametroStr(txtLoc.Text)
            dasAju = New DataSet
            dapAju.Fill(dasAju, "tabAju")
            datAju = dasAju.Tables("tabAju")
            davAju = datAju.DefaultView
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cnnBDAvtAju.Close()
            cnnBDAvtAju.Dispose()
        End Try
        Try
            ' decTotAju is the sum of every courtesy amount. It feeds lblAju and lblTot whether or
            ' not each item found a matching row.
            decTotAju = datAju.Compute("SUM(aImp)", "")
        Catch ex As Exception
            decTotAju = 0
        End Try
    End Sub

    ''' <summary>
    ''' Each courtesy is split among the items of its account in proportion to their amounts, and each share
    ''' goes to the row of the item's group. Example: 25 on an account of 200 and 50 gives 20 and 5.
    ''' </summary>
    Private Sub Calcular_Ajustes()
        ' Loads the courtesies and their total before they are split.
        Exhibe_Ajustes()
        If davAju.Count > 0 Then
            cnnBDAvtCta.ConnectionString = modstrcnnBDAvt
            cnnBDAvtCta.Open()
            For intJ = 0 To davAju.Count - 1
                Try
                    dr2 = datAju.Rows(intJ)
                    Try
                        ' aPtr identifies the account whose items share this courtesy.
                        strPtr = dr2("aPtr").Trim
                    Catch ex As Exception
                        strPtr = ""
                    End Try
                    Try
                        decAju = dr2("aImp")
                    Catch ex As Exception
                        decAju = 0
                    End Try
                    ' Fills datCta with the items of account strPtr and their sum in decTotCta.
                    Exhibe_Cta()
                    For intR = 0 To davCta.Count - 1
                        dr3 = datCta.Rows(intR)
                        Try
                            Select Case intRep
                                ' The key column of the account item is chosen to match how the
                                ' report groups its rows.
                                Case 1 : strCve = dr3("aSup").Trim
                                Case 2 : strCve = dr3("aCat").Trim
                                Case 3 : strCve = dr3("aSub").Trim
                                Case 4 : strCve = dr3("aPlu").Trim
                                Case 5 : strCve = dr3("aMea").Trim
                                Case 6 : strCve = dr3("aMeo").Trim
                                ' Takes the first two characters of the hour, the same key the
                                ' grouped hour query produces.
                                Case 7 : strCve = Mid(dr3("aHor"), 1, 2)
                            End Select
                            decImpCta = dr3("aImp")
                            ' A zero account total makes this division throw. The empty Catch
                            ' below then skips the item, and it gets no share.
                            decAjuCta = (decImpCta / decTotCta) * decAju
                            ' Linear search for the report row with the same key. Only the first
                            ' match is updated, and an item whose key has no row receives nothing.
                            For intI = 0 To davPlu.Count - 1
                                dr1 = datPlu.Rows(intI)
                                If dr1("aCve").Trim = strCve Then
                                    dr1("aAju") = dr1("aAju") + decAjuCta
                                    ' aPaj is the courtesy share as a percentage of the row's
                                    ' sales. Example: 5 on 50 gives 10. A zero amount gives 0
                                    ' instead of a division error.
                                    If dr1("aImp") = 0 Then
                                        dr1("aPaj") = 0
                                    Else
                                        dr1("aPaj") = (dr1("aAju") / dr1("aImp")) * 100
                                    End If
                                    ' Recomputed after each added share, so after the last
                                    ' courtesy it holds the row's net sales.
                                    dr1("aTot") = dr1("aImp") - dr1("aAju")
                                    Exit For
                                End If
                            Next
                        Catch ex As Exception
                        End Try
                    Next intR
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try
            Next intJ
            cnnBDAvtCta.Close()
            cnnBDAvtCta.Dispose()
        End If
    End Sub

    Private Sub Exhibe_Cta()
        Try
            ' Runs on cnnBDAvtCta, which Calcular_Ajustes must already have opened.
            strCta = "SELECT * FROM vwCtaTem WHERE aPtr = @aPtr"
            dapCta.SelectCommand = New SqlCommand(strCta, cnnBDAvtCta)
            dapCta.SelectCommand.Parameters.Add("@aPtr", SqlDbType.VarChar).Value = ParametroStr(strPtr)
            dasCta = New DataSet
            dapCta.Fill(dasCta, "tabCta")
            datCta = dasCta.Tables("tabCta")
            davCta = datCta.DefaultView
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCta.Dispose()
            dasCta.Dispose()
        End Try
        Try
            ' When the query fails or the account has no items, the total falls back to 0.
            decTotCta = datCta.Compute("SUM(aImp)", "")
        Catch ex As Exception
            decTotCta = 0
        End Try
    End Sub

    Private Sub Calcular_Totales()
        Try
            ' Sums cover every loaded row, whatever the name filter is. decTot holds quantities
            ' and decTotVta holds amounts.
            decTotVta = datPlu.Compute("SUM(aImp)", "")
        Catch ex As Exception
            decTotVta = 0
        End Try
        Try
            decTot = datPlu.Compute("SUM(aCan)", "")
        Catch ex As Exception
            decTot = 0
        End Try
    End Sub

    Private Sub Exhibe_Totales()
        If decTotVta = 0 Then
            decPor = 0
        Else
            ' Courtesies as a percentage of gross sales. Example: 50 in courtesies on 1000 in
            ' sales shows 5.0.
            decPor = (decTotAju / decTotVta) * 100
        End If
        ' This is the only label that changes with the name filter. The other labels show totals
        ' for all rows.
        lblReg.Text = davPlu.Count.ToString
        lblCan.Text = Format(decTot, "#,##0").ToString
        lblImp.Text = Format(decTotVta, "#,##0.00").ToString
        lblAju.Text = Format(decTotAju, "#,##0.00").ToString
        lblPor.Text = Format(decPor, "##0.0").ToString
        lblTot.Text = Format(decTotVta - decTotAju, "#,##0.00").ToString
    End Sub

    Private Sub LeerNombre_Plu()
        strNombre = ""
        ' When position 22 of modVecAvt is "1", PLU names are not looked up and stay blank.
        If Mid(modVecAvt, 22, 1) = "1" Then
            Exit Sub
        End If
        Try
            ' The file is reopened and scanned from the top for every row. The first 5 characters
            ' of a line are the key, and the 24 characters starting at column 20 are the name.
            FileOpen(1, mstrPathAvt & "\" & strPluToCsv, OpenMode.Input)
            Do While Not EOF(1)
                strLinea = LineInput(1)
                strClaveX = Mid(strLinea, 1, 5)
                If strClave.Trim = strClaveX.Trim Then
                    strNombre = Mid(strLinea, 20, 24).Trim
                    FileClose(1)
                    Exit Sub
                End If
            Loop
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            FileClose(1)
        End Try
    End Sub

    Private Sub LeerNombre_Mesero()
        strNomMro = ""
        Try
            ' Column 1 of the AvtEmp row found is taken as the employee's name. A missing row
            ' leaves the name blank.
            cmdMro = New SqlCommand("SELECT * FROM AvtEmp WHERE AvtEmp_Cve = @Cve", cnnBDAvtMro)
            cmdMro.Parameters.Add("@Cve", SqlDbType.VarChar).Value = ParametroStr(strClave)
            darMro = cmdMro.ExecuteReader
            If darMro.Read Then
                Try
                    strNomMro = darMro.GetString(1).Trim
                Catch ex As Exception
                    strNomMro = ""
                End Try
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdMro.Dispose()
            ' The reader is closed each time so the shared connection is free for the next row's
            ' query.
            If darMro IsNot Nothing Then darMro.Close()
        End Try
    End Sub

    Private Sub LeerNombre_Hora()
        strNomHor = ""
        Try
            ' Same lookup as for employees, run against AvtHor with the hour key.
            cmdHor = New SqlCommand("SELECT * FROM AvtHor WHERE AvtHor_Cve = @Cve", cnnBDAvtHor)
            cmdHor.Parameters.Add("@Cve", SqlDbType.VarChar).Value = ParametroStr(strClave)
            darHor = cmdHor.ExecuteReader
            If darHor.Read Then
                Try
                    strNomHor = darHor.GetString(1).Trim
                Catch ex As Exception
                    strNomHor = ""
                End Try
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdHor.Dispose()
            If darHor IsNot Nothing Then darHor.Close()
        End Try
    End Sub

    Private Sub Inicializar_filtros()
        txtNombre.Text = ""
        txtLoc.Text = ""
    End Sub

    ''' <summary>
    ''' Blank or spaces-only text becomes DBNull, so an empty filter is sent as SQL NULL. Other text
    ''' is sent trimmed.
    ''' </summary>
    Private Function ParametroStr(ByVal strValor As String) As Object
        If strValor.Trim = "" Then Return DBNull.Value
        Return strValor.Trim
    End Function

    Private Sub Inicializar_Campos()
        lblReg.Text = Format(0, "##0").ToString
        lblCan.Text = Format(0, "##0").ToString
        lblImp.Text = Format(0, "#,##0.00").ToString
        lblAju.Text = Format(0, "#,##0.00").ToString
        lblPor.Text = Format(0, "##0.0").ToString
        lblTot.Text = Format(0, "#,##0.00").ToString
    End Sub

    Private Sub Asignar_Encabezado()
        Try
            ' When position 22 is "1", header set 0 is used regardless of position 5. Otherwise
            ' position 5 chooses set 1 or set 0.
            If Mid(modVecAvt, 22, 1) = "1" Then
                modEmp2 = modEmp0.Trim : modDom2 = modDom0.Trim : modCol2 = modCol0.Trim : modCiu2 = modCiu0.Trim : modRfc2 = modRfc0.Trim
                Exit Sub
            End If
            If Mid(modVecAvt, 5, 1) = "1" Then
                modEmp2 = modEmp1.Trim : modDom2 = modDom1.Trim : modCol2 = modCol1.Trim : modCiu2 = modCiu1.Trim : modRfc2 = modRfc1.Trim
            Else
                modEmp2 = modEmp0.Trim : modDom2 = modDom0.Trim : modCol2 = modCol0.Trim : modCiu2 = modCiu0.Trim : modRfc2 = modRfc0.Trim
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click
        Imprimir_Reporte(intRep, "Reporte: ")
    End Sub

    Private Sub BarrasToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BarrasToolStripButton.Click
        ' 10 is the bar chart of these sales.
        Imprimir_Reporte(10, "Reporte: Gráfica de Barras de ")
    End Sub

    Private Sub Imprimir_Reporte(ByVal intRepImp As Integer, ByVal strRep As String)
        Cursor.Current = Cursors.WaitCursor
        Try
            Asignar_Encabezado()
            ' The report form reads its data, title values, location and date from these module
            ' variables, not from arguments.
            modLoca = txtLoc.Text
            If modLoca <> "" Then modLoca = "Loc: " & modLoca
            ' The report kind is put in modRep only while the report form is open.
            modRep = intRepImp
            modDataView = davPlu
            modFecha = modDatVenta.ToShortDateString
            Dim frm As New frmAvt_ImpReportes
            frm.ShowDialog()
            frm.Dispose()
            strTipo = "R"
            ' The activity is logged only after the report form closes without error.
            strActividad = strRep & strTitulo & " del " & modDatVenta.ToShortDateString & "   " & modLoca
            Registra_seguridad()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' Runs outside the Try, so modRep returns to this form's report kind even when the report
        ' failed.
        modRep = intRep
        Cursor.Current = Cursors.Default
    End Sub

End Class
