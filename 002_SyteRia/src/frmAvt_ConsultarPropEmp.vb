' Shows a per-employee tip summary for report 58, filtered by name, location, non-zero tips and
' card-only sales, and sends it to a print form. Exhibe_grid loads rows from one of four database
' views into datPlu and davPlu. Cargar_Grid then fills each row's two name columns from the
' employee table through Leer_Emp and computes its share of the total tips. Ejecuta_Proceso
' narrows the view with a RowFilter. A location or card-only change repeats the whole load, while
' name and zero-tip changes only refilter. State passes through class fields (davPlu, datPlu,
' decProp, strFilLoc) and module-level variables set just before the print form opens.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Public Class frmAvt_ConsultarPropEmp
#Region "Definición de variables y objetos"
    Dim claExhibeLogo As New claseExhibeLogo
    Dim cnnBDAvt As New SqlConnection 'Objeto de tipo conexión
    Dim cnnBDEmp As New SqlConnection
    Dim cnnBDCta As New SqlConnection
    Dim cnnBDAvtCdx As New SqlConnection
    Dim cnnBDAvtAju As New SqlConnection
    Dim cnnBDAvtCta As New SqlConnection
    Dim cnnBDAvtMro As New SqlConnection
    Dim cnnBDAvtHor As New SqlConnection
    Dim cnnBDAvtHrs As New SqlConnection

    Dim dapPlu As New SqlDataAdapter 'dataadapter
    Dim dasPlu As New DataSet
    Dim cmdPlu As New SqlCommand 'Objeto de tipo comando
    Dim strPlu As String 'SQL Select
    Dim davPlu As New DataView
    Dim datPlu As New DataTable

    Dim dapEmp As New SqlDataAdapter 'dataadapter
    Dim darEmp As SqlDataReader
    Dim dasEmp As New DataSet
    Dim cmdEmp As New SqlCommand 'Objeto de tipo comando
    Dim strEmp As String 'SQL Select
    Dim davEmp As New DataView
    Dim datEmp As New DataTable

    Dim dapAvt As New SqlDataAdapter 'dataadapter
    Dim dasAvt As New DataSet
    Dim darAvt As SqlDataReader
    Dim cmdAvt As New SqlCommand 'Objeto de tipo comando
    Dim davAvt As New DataView
    Dim strAvt As String 'SQL Select

    Dim dapCdx As New SqlDataAdapter 'dataadapter
    Dim dasCdx As New DataSet
    Dim cmdCdx As New SqlCommand 'Objeto de tipo comando
    Dim strCdx As String 'SQL Select
    Dim davCdx As New DataView
    Dim datCdx As New DataTable

    Dim dapAju As New SqlDataAdapter 'dataadapter
    Dim dasAju As New DataSet
    Dim cmdAju As New SqlCommand 'Objeto de tipo comando
    Dim strAju As String 'SQL Select
    Dim davAju As New DataView
    Dim datAju As New DataTable

    Dim dapCta As New SqlDataAdapter 'dataadapter
    Dim darCta As SqlDataReader
    Dim dasCta As New DataSet
    Dim cmdCta As New SqlCommand 'Objeto de tipo comando
    Dim strCta As String 'SQL Select
    Dim davCta As New DataView
    Dim datCta As New DataTable

    Dim dapMro As New SqlDataAdapter 'dataadapter
    Dim darMro As SqlDataReader
    Dim dasMro As New DataSet
    Dim cmdMro As New SqlCommand 'Objeto de tipo comando
    Dim strMro As String 'SQL Select
    Dim davMro As New DataView
    Dim datMro As New DataTable

    Dim dapHor As New SqlDataAdapter 'dataadapter
    Dim darHor As SqlDataReader
    Dim dasHor As New DataSet
    Dim cmdHor As New SqlCommand 'Objeto de tipo comando
    Dim strHor As String 'SQL Select
    Dim davHor As New DataView
    Dim datHor As New DataTable

    Dim dapHrs As New SqlDataAdapter 'dataadapter
    Dim darHrs As SqlDataReader
    Dim dasHrs As New DataSet
    Dim cmdHrs As New SqlCommand 'Objeto de tipo comando
    Dim strHrs As String 'SQL Select
    Dim davHrs As New DataView
    Dim datHrs As New DataTable

    Dim claRegSeg As New claseRegistraSeguridad
    Dim strClavePrm As String = "0001"
    Dim strPluToCsv As String = "PLUtoCSV.csv"
    Dim strOrder1 As String = "ORDER1.QUE"
    ''' <summary>
    ''' dr1 holds the table row that Cargar_Grid is currently updating.
    ''' </summary>
    Dim dr1, dr2, dr3, dr4 As DataRow

    Dim bolExisteRegistro As Boolean
    Dim bolExisteEmp As Boolean
    Dim bolExisteCta As Boolean
    Dim intI, intJ, intR, intMax, intReg, intK As Integer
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
    ''' <summary>
    ''' Total of aPro used as the denominator for each row's percentage. Calcular_Totales sets it to
    ''' the table sum for the location, and Calcular_Grid sets it to the sum of visible rows;
    ''' Cargar_Grid copies it to modDecProp.
    ''' </summary>
    Dim decProp As Decimal
    Dim strFilZro As String
    Dim Dg As DataGridTableStyle
    ''' <summary>
    ''' Stays True until the load handler has reset the filter controls, so the change handlers
    ''' fired by Inicializar_filtros return without querying.
    ''' </summary>
    Dim bLoad As Boolean = True
#End Region


    Private Sub frmCnt_ConsultaLoc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        modClaveDep = ""
        Inicializar_filtros()
        bLoad = False
        Exhibe_grid()
        Cargar_Grid()
        Tool_tips()
        modStrSort = ""
        ' Requires at least one table style on grdPlu. Column sorting is enabled only for report
        ' 58.
        Dg = grdPlu.TableStyles(0)
        Select Case modRep
            Case 58
                Me.Text = "Sistema Auditoría de Ventas - Consultar Propinas por Empleado Resumen   " + modNumLoc.Trim + " " + modNomLoc.Trim
                Dg.AllowSorting = True
        End Select
        lblVta.Text = modDatVenta.ToShortDateString
        Dim fm As New claseResizeForm
        fm.ResizeForm(Me, mWidht, mHeight)
        ' mGrd is assigned immediately before ResizeGrid, which takes no grid argument.
        mGrd = grdPlu
        fm.ResizeGrid()
        Me.CenterToScreen()
        Dim LSI As New claseLogoSierra
        LSI.clase_ExhibeLogo()
        ' Logo and icon failures are ignored, so the form keeps its default image and icon.
        Try
            PicLogo.Image = LSI.clase_picLogo1c
        Catch ex As Exception
        End Try
        Try
            Icon = LSI.clase_icon
        Catch ex As Exception
        End Try
        txtNombre.Focus()
    End Sub

    Private Sub txtLoc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLoc.TextChanged
        ' A location change must requery because the location chooses between the Loc and non-Loc
        ' views and is also a query parameter. Calcular_Totales runs last, so the labels end up
        ' showing the table total for the location, not the visible-row sum that Procesa_grid
        ' wrote.
        If bLoad = True Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        ' strFilLoc is set before loading because Cargar_Grid calls Calcular_Totales, which
        ' filters by it.
        strFilLoc = "(aLoc = " & PreparaStr(txtLoc.Text) & ")"
        Exhibe_grid()
        Cargar_Grid()
        Procesa_grid()
        Calcular_Totales()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub txtNombre_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged
        If bLoad = True Then Exit Sub
        ' A name change only refilters the rows already loaded; the database is not queried.
        Call Procesa_grid()
    End Sub

    Private Sub chkZro_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkZro.CheckedChanged
        If bLoad = True Then Exit Sub
        Call Procesa_grid()
    End Sub

    Private Sub chkTar_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTar.CheckedChanged
        If bLoad = True Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        ' The card-only option switches between the vwProp92 and vwProp views, so the data is
        ' reloaded.
        strFilLoc = "(aLoc = " & PreparaStr(txtLoc.Text) & ")"
        Exhibe_grid()
        Cargar_Grid()
        Procesa_grid()
        Calcular_Totales()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub grdPlu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdPlu.Click, grdPlu.DoubleClick
        ' CurrentRowIndex is -1 when the grid has no rows.
        If grdPlu.CurrentRowIndex <> -1 Then
            grdPlu.Select(grdPlu.CurrentRowIndex)
        End If
    End Sub

    ''' <summary>
    ''' Applies the filters, rebinds the grid and recomputes the labels from the visible rows only.
    ''' </summary>
    Private Sub Procesa_grid()
        Call Ejecuta_Proceso()
        grdPlu.DataSource = davPlu
        Call Calcular_Grid()
    End Sub

    Private Sub Ejecuta_Proceso()
        ' Example: name ANA and location 12 produce "(aNma LIKE '*ANA*') AND (aLoc = '12')".
        strFilNombre = "(aNma LIKE '*" & EscapaLike(txtNombre.Text) & "*')"
        strFilLoc = "(aLoc = " & PreparaStr(txtLoc.Text) & ")"
        ' PreparaStr turns "0" into '0', giving "(aPro <> '0')".
        strFilZro = "(aPro <> " & PreparaStr(CStr(0)) & ")"
        strFiltro = ""
        If Not txtNombre.Text = "" Then
            If strFiltro = "" Then
                strFiltro = strFilNombre
            Else
                strFiltro = strFiltro & " AND " & strFilNombre
            End If
        End If
        If Not txtLoc.Text = "" Then
            If strFiltro = "" Then
                strFiltro = strFilLoc
            Else
                strFiltro = strFiltro & " AND " & strFilLoc
            End If
        End If
        If chkZro.Checked Then
            If strFiltro = "" Then
                strFiltro = strFilZro
            Else
                strFiltro = strFiltro & " AND " & strFilZro
            End If
        End If
        ' An empty filter shows every loaded row. modStrFiltro shares the same expression outside
        ' this form.
        davPlu.RowFilter = strFiltro
        modStrFiltro = strFiltro
    End Sub

    Private Sub Inactivar_campos()
        grdPlu.Enabled = False
    End Sub

    ''' <summary>
    ''' Copies key, description and URL from the current row into module variables. It needs a
    ''' current row, because index -1 would fail.
    ''' </summary>
    Private Sub Asigna_campos()
        modClavePlu = davPlu.Item(grdPlu.CurrentRowIndex)("aCve").ToString.Trim
        modNombrePlu = davPlu.Item(grdPlu.CurrentRowIndex)("aDes").ToString.Trim
        modUrl = davPlu.Item(grdPlu.CurrentRowIndex)("aUrl").ToString.Trim
    End Sub

    Private Sub Tool_tips()
        ToolTip1.SetToolTip(grdPlu, "Doble click en registro para insertar" & Chr(13) &
           "Click en columna para ordenar")
    End Sub

    Private Sub Exhibe_grid()
        Try
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()
            Select Case modRep
                Case 58
                    If chkTar.Checked = True Then
                        If txtLoc.Text = "" Then
                            strPlu = "SELECT * FROM vwProp92Res "
                        Else
                            strPlu = "SELECT * FROM vwProp92ResLoc WHERE aLoc = @aLoc"
                        End If
                    Else
                        If txtLoc.Text = "" Then
                            strPlu = "SELECT * FROM vwPropRes "
                        Else
                            strPlu = "SELECT * FROM vwPropResLoc WHERE aLoc = @aLoc"
                        End If
                    End If
            End Select
            dapPlu.SelectCommand = New SqlCommand(strPlu, cnnBDAvt)
            ' The parameter is added in every case. A blank location becomes DBNull, but then the
            ' query chosen has no @aLoc.
            dapPlu.SelectCommand.Parameters.AddWithValue("@aLoc", ParametroStr(txtLoc.Text))
            ' A fresh DataSet on each call keeps earlier results out of the new load.
            dasPlu = New DataSet
            dapPlu.Fill(dasPlu, "tabPlu")
            datPlu = dasPlu.Tables("tabPlu")
            If Not dasPlu Is Nothing Then
                davPlu = New DataView
                davPlu = dasPlu.Tables("tabPlu").DefaultView
                grdPlu.DataSource = davPlu
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString,
                            "Error",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
        Finally
            dapPlu.Dispose()
            dasPlu.Dispose()
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing when the view is empty. Otherwise it rewrites the name and percentage columns
    ''' of each row in place.
    ''' </summary>
    Private Sub Cargar_Grid()
        If davPlu.Count > 0 Then
            cnnBDAvtMro.ConnectionString = modstrcnnBDAvt
            cnnBDAvtMro.Open()
            ' This first call sets decProp, the denominator used in the loop below.
            Call Calcular_Totales()
            For intI = 0 To davPlu.Count - 1
                Try
                    ' Rows are taken from the table by position, up to the view's count.
                    dr1 = dasPlu.Tables("tabPlu").Rows(intI)
                    Try
                        Try
                            ' A missing or null employee key becomes "", and Leer_Emp reads the
                            ' key from strCve.
                            strCve = (dr1.Item("aMea"))
                        Catch ex As Exception
                            strCve = ""
                        End Try
                        Call Leer_Emp()
                        dr1.Item("aNma") = strNol
                        dr1.Item("aNco") = strNoc
                        ' Example: aPro 150 with a total of 600 gives 25. A zero total gives 0
                        ' instead of a division by zero.
                        If decProp = 0 Then
                            decPor = 0
                        Else
                            decPor = (dr1.Item("aPro") / decProp) * 100
                        End If
                        dr1.Item("aPor") = decPor
                    Catch ex As Exception
                        MessageBox.Show(ex.Message.ToString)
                    End Try
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try
            Next
            ' Recomputed after the loop so the labels and modDecProp reflect the finished rows.
            Call Calcular_Totales()
            modDecProp = decProp
            cnnBDAvtMro.Close()
            cnnBDAvtMro.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Reads the key from strCve and writes the two names into strNol and strNoc. These are cleared
    ''' first so a key that is not found leaves blanks, not the previous row's names.
    ''' </summary>
    Private Sub Leer_Emp()
        Try
            strNoc = ""
            strNol = ""
            bolExisteEmp = False
            cnnBDEmp.ConnectionString = modstrcnnBDAvt
            cnnBDEmp.Open()
            strEmp = "SELECT * FROM AvtEmp WHERE AvtEmp_Cve = @AvtEmp_Cve"
            cmdEmp = New SqlCommand(strEmp, cnnBDEmp)
            ' A blank key is sent as DBNull. Under SQL Server's default null comparison it matches
            ' no row, so the names stay blank.
            cmdEmp.Parameters.AddWithValue("@AvtEmp_Cve", ParametroStr(strCve))
            dapEmp.SelectCommand = New SqlCommand(strEmp, cnnBDEmp)
            darEmp = cmdEmp.ExecuteReader
            If darEmp.HasRows Then
                If darEmp.Read Then
                    Try
                        ' Columns are read by position (1 and 2) from SELECT *, so this depends on
                        ' the column order of AvtEmp. A null or non-string value leaves the name
                        ' blank.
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
            ' The reader is closed before its connection.
            If darEmp IsNot Nothing Then darEmp.Close()
            cnnBDEmp.Close()
            cnnBDEmp.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Sums aPro over the whole loaded table, limited only by location; the name and zero-tip
    ''' filters do not apply.
    ''' </summary>
    Private Sub Calcular_Totales()
        If txtLoc.Text = "" Then
            strFiltro = ""
        Else
            strFiltro = strFilLoc
        End If

        Try
            ' Compute gives DBNull when no row matches. Converting that to Decimal throws, and the
            ' catch sets the total to 0.
            decProp = datPlu.Compute("SUM(aPro)", strFiltro)
        Catch ex As Exception
            decProp = 0
        End Try
        lblReg.Text = davPlu.Count.ToString
        ' Example: 1234.5 is shown as "1,234.50".
        lblCan.Text = Format(CDec(decProp), "#,##0.00").ToString
    End Sub

    Private Sub Calcular_Grid()
        If txtLoc.Text = "" Then
            strFiltro = ""
        Else
            strFiltro = strFilLoc
        End If

        ' Sums aPro over the visible rows only. Moving CurrentRowIndex through each row and
        ' unselecting it leaves the last visible row current. Null or non-numeric values are
        ' skipped.
        decProp = 0
        For intK = 0 To davPlu.Count - 1
            grdPlu.CurrentRowIndex = intK
            grdPlu.UnSelect(intK)
            Try
                decProp = decProp + CDec(davPlu.Item(grdPlu.CurrentRowIndex)("aPro"))
            Catch ex As Exception
            End Try
        Next
        lblReg.Text = davPlu.Count.ToString
        lblCan.Text = Format(CDec(decProp), "#,##0.00").ToString
    End Sub

    ''' <summary>
    ''' The change handlers fired by these assignments return early while bLoad is True.
    ''' </summary>
    Private Sub Inicializar_filtros()
        txtNombre.Text = ""
        txtLoc.Text = ""
        chkZro.Checked = False
        chkTar.Checked = False
    End Sub

    ''' <summary>
    ''' Builds a quoted literal for RowFilter expressions. Blank input gives the text NULL.
    ''' Otherwise apostrophes are doubled and the value trimmed, so O'Brien becomes 'O''Brien'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            PreparaStr = "NULL"
        Else
            strValor = Replace(strValor, "'", "''") 'Para validar apóstrofos
            PreparaStr = "'" & strValor.Trim & "'"
        End If
    End Function

    ''' <summary>
    ''' Builds a command parameter value: DBNull for Nothing or blank input, otherwise the trimmed
    ''' text.
    ''' </summary>
    Private Function ParametroStr(ByVal strValor As String) As Object
        If strValor Is Nothing OrElse strValor.Trim = "" Then
            ParametroStr = DBNull.Value
        Else
            ParametroStr = strValor.Trim
        End If
    End Function

    ''' <summary>
    ''' Chooses the report header set from flag characters in modVecAvt (Mid is 1-based). A "1" at
    ''' position 22 selects set 0; otherwise a "1" at position 5 selects set 1; any other case
    ''' selects set 0.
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
            Else 'Por default copiamos a los encabezados del reporte los valores de la tabla PVP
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
    ''' Sets the module variables the print form reads, opens it, then records the report in the
    ''' security log.
    ''' </summary>
    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click
        Cursor.Current = Cursors.WaitCursor
        Try
            Call Asignar_Encabezado()
            modLoca = txtLoc.Text
            If modLoca <> "" Then
                modLoca = "Loc: " & modLoca
            End If
            If chkTar.Checked Then
                modTarjeta = "SOLO TARJETAS DE CREDITO"
            Else
                modTarjeta = ""
            End If
            ' The print form gets the live filtered and sorted view, so it prints what the grid
            ' shows.
            modDataView = davPlu
            modFecha = modDatVenta.ToShortDateString
            Dim ObjForm As New frmAvt_ImpReportes
            ' The dialog is modal, so the security record is written only after it closes. Any
            ' exception before Registra_seguridad is shown and skips the record.
            ObjForm.ShowDialog()
            ObjForm.Dispose()
            strTipo = "R"
            Select Case modRep
                Case 58
                    ' The logged activity names the report, the sales date and the location text,
                    ' if any.
                    strActividad = "Reporte: Propinas por Empleado Resumen " & modDatVenta.ToShortDateString & "   " & modLoca
            End Select
            Call Registra_seguridad()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Cursor.Current = Cursors.Default
    End Sub

End Class
