' Shows transfer rows from the vwTrf view in a read-only grid for the current sales date, lets the
' user filter them by name and location, and prints the filtered list. On load it fills a DataSet
' from the view. It then walks each row and replaces the codes in aMea, aMet and aGte with name
' text read from AvtEmp, over one connection kept open for the whole loop. Typing in either text
' box rebuilds a DataView row filter, rebinds the grid and re-sums aTot. Lookups share form fields
' (strCve in, strNoc out), so the caller must set strCve and open the matching connection first.
' Printing copies the current view and a header into module globals, opens the report dialog and
' then logs the action.
Imports System.Data.SqlClient

Partial Public Class frmAvt_ConsultarTransf

    Dim claExhibeLogo As New claseExhibeLogo

    ''' <summary>
    ''' Every routine that uses one of these connections sets it to modstrcnnBDAvt, opens it, and
    ''' closes and disposes it when finished, so a lookup only works while its caller holds the
    ''' connection open.
    ''' </summary>
    Dim cnnBDAvt As SqlConnection = New SqlConnection
    Dim cnnBDEmp As SqlConnection = New SqlConnection
    Dim cnnBDCta As SqlConnection = New SqlConnection
    Dim cnnBDCta2 As SqlConnection = New SqlConnection
    Dim cnnBDAvtCdx As SqlConnection = New SqlConnection
    Dim cnnBDAvtAju As SqlConnection = New SqlConnection
    Dim cnnBDAvtCta As SqlConnection = New SqlConnection
    Dim cnnBDAvtMro As SqlConnection = New SqlConnection
    Dim cnnBDAvtHor As SqlConnection = New SqlConnection
    Dim cnnBDAvtHrs As SqlConnection = New SqlConnection

    ''' <summary>
    ''' Each field group matches a connection above by suffix; the Plu group holds the rows bound to
    ''' grdPlu and the Emp group serves Leer_Emp.
    ''' </summary>
    Private dapPlu As New SqlDataAdapter
    Private dasPlu As New DataSet
    Private cmdPlu As New SqlCommand
    Private strPlu As String
    Private davPlu As New DataView
    Private datPlu As New DataTable

    Private dapEmp As New SqlDataAdapter
    Private darEmp As SqlDataReader
    Private dasEmp As New DataSet
    Private cmdEmp As New SqlCommand
    Private strEmp As String
    Private davEmp As New DataView
    Private datEmp As New DataTable

    Private dapAvt As New SqlDataAdapter
    Private dasAvt As New DataSet
    Private darAvt As SqlDataReader
    Private cmdAvt As New SqlCommand
    Private davAvt As New DataView
    Private strAvt As String

    Private dapCdx As New SqlDataAdapter
    Private dasCdx As New DataSet
    Private cmdCdx As New SqlCommand
    Private strCdx As String
    Private davCdx As New DataView
    Private datCdx As New DataTable

    Private dapAju As New SqlDataAdapter
    Private dasAju As New DataSet
    Private cmdAju As New SqlCommand
    Private strAju As String
    Private davAju As New DataView
    Private datAju As New DataTable

    Private dapCta As New SqlDataAdapter
    Private darCta As SqlDataReader
    Private dasCta As New DataSet
    Private cmdCta As New SqlCommand
    Private strCta As String
    Private davCta As New DataView
    Private datCta As New DataTable

    Private dapCta2 As New SqlDataAdapter
    Private darCta2 As SqlDataReader
    Private dasCta2 As New DataSet
    Private cmdCta2 As New SqlCommand
    Private strCta2 As String
    Private davCta2 As New DataView
    Private datCta2 As New DataTable

    Private dapMro As New SqlDataAdapter
    Private darMro As SqlDataReader
    Private dasMro As New DataSet
    Private cmdMro As New SqlCommand
    Private strMro As String
    Private davMro As New DataView
    Private datMro As New DataTable

    Private dapHor As New SqlDataAdapter
    Private darHor As SqlDataReader
    Private dasHor As New DataSet
    Private cmdHor As New SqlCommand
    Private strHor As String
    Private davHor As New DataView
    Private datHor As New DataTable

    Private dapHrs As New SqlDataAdapter
    Private darHrs As SqlDataReader
    Private dasHrs As New DataSet
    Private cmdHrs As New SqlCommand
    Private strHrs As String
    Private davHrs As New DataView
    Private datHrs As New DataTable

    Dim claRegSeg As New claseRegistraSeguridad

    Private strClavePrm As String = "0001"

    Private strPluToCsv As String = "PLUtoCSV.csv"

    Private strOrder1 As String = "ORDER1.QUE"

    ''' <summary>
    ''' dr1 is the table row Cargar_Grid is filling in; it is written in place, so the bound grid
    ''' shows the new names without rebinding.
    ''' </summary>
    Private dr1 As DataRow
    Private dr2 As DataRow
    Private dr3 As DataRow
    Private dr4 As DataRow
    Private bolExisteRegistro As Boolean
    Private bolExisteEmp As Boolean
    Private bolExisteCta As Boolean
    Private intI As Integer
    Private intJ As Integer
    Private intR As Integer
    Private intMax As Integer
    Private intReg As Integer
    Private intK As Integer
    Private intLinea As Integer
    Private intPer As Integer
    Private strFiltro, strFilNombre, strClave, strClaveX, strLinea, strNombre, strPlu94, strPtr As String
    Private strCve As String
    Private strFilLoc As String
    Private strNomMro, strNomHor As String
    Private strPrm, strNol, strNoc As String
    Private strFol, strPer As String
    Private strCvePlu As String
    Private strCveFol, strCveFolAnt As String
    Private strNumCaj As String
    Private decTotVta, decTot, decPorc, decImpCat, decImpCta, decAjuCta As Decimal
    Private decTotAju, decAju, decPorAju, decTotCta, decPor, decSub, decIva, decCam, decProp As Decimal

    Private strFilZro As String
    Private strNumMro As String

    ''' <summary>
    ''' Set in Load from TableStyles(0), so grdPlu must already have a table style by then or the
    ''' index fails.
    ''' </summary>
    Private Dg As System.Windows.Forms.DataGridTableStyle

    Private bLoad As Boolean = True  'Para no ejecutar Procesar_Grid

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Order matters: the boxes are cleared while bLoad is still True, so their TextChanged
    ''' handlers skip filtering; data loading, name filling and totals run only after bLoad turns
    ''' False.
    ''' </summary>
    Private Sub frmCnt_ConsultaLoc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        modClaveDep = ""

        Inicializar_filtros()
        bLoad = False
        Exhibe_grid()
        Cargar_Grid()
        Tool_tips()

        modStrSort = ""
        Dg = grdPlu.TableStyles(0)
        ' The title and column sorting are set only for report mode 60; other modRep values leave
        ' both as they were.
        Select Case modRep
            Case 60
                Me.Text = "Sistema Auditoría de Ventas - Consultar Transferencias   " & modNumLoc.Trim & " " & modNomLoc.Trim
                Dg.AllowSorting = True
        End Select

        lblVta.Text = modDatVenta.ToShortDateString

        Dim lclResizeForm As New claseResizeForm
        lclResizeForm.ResizeForm(Me, mWidht, mHeight)
        ' ResizeGrid takes no argument and works on the grid placed in mGrd, so this assignment
        ' must come first.
        mGrd = grdPlu
        lclResizeForm.ResizeGrid()

        Me.CenterToScreen()
        Dim claLogoSierra As New claseLogoSierra
        claLogoSierra.clase_ExhibeLogo()
        ' Logo and icon errors are swallowed so a missing image never stops the form from opening.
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

    Private Sub txtLoc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLoc.TextChanged

        ' Skipped during Load, when no data is bound yet.
        If Not bLoad Then
            Procesa_grid()
        End If

    End Sub

    Private Sub txtNombre_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged

        If Not bLoad Then
            Procesa_grid()
        End If

    End Sub

    Private Sub chkZro_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If Not bLoad Then
            Procesa_grid()
        End If

    End Sub

    Private Sub chkTar_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Unlike the other handlers, this reloads the rows from the database, fills in the names
        ' again, reapplies the filter and recomputes totals. strFilLoc is set first because
        ' Calcular_Totales, which Cargar_Grid calls, reads it.
        If Not bLoad Then

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            strFilLoc = "(aLoc = " & PreparaStr(txtLoc.Text) & ")"

            Exhibe_grid()
            Cargar_Grid()
            Procesa_grid()
            Calcular_Totales()

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        End If

    End Sub

    Private Sub grdPlu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
                grdPlu.Click, grdPlu.DoubleClick, grdPlu.DoubleClick

        'Esta es la forma de seleccionar un row en modo read only
        If grdPlu.CurrentRowIndex = -1 Then Exit Sub

        ' CurrentRowIndex is -1 when there is no current row, so the guard above keeps Select from
        ' getting an invalid index.
        grdPlu.Select(grdPlu.CurrentRowIndex)

    End Sub

    Private Sub Procesa_grid()

        ' Ejecuta_Proceso only changes davPlu.RowFilter; the rebinding and Calcular_Grid below
        ' then refresh the rows and the total for what stays visible.
        Ejecuta_Proceso()

        ' A new binding rebuilds the grid's rows; a refiltered view keeps the old row count under Mono.
        grdPlu.DataSource = Nothing
        grdPlu.DataSource = davPlu
        Calcular_Grid()

    End Sub

    Private Sub Ejecuta_Proceso()

        ' The escaped name text is wrapped in * wildcards, so it matches anywhere inside aNma.
        strFilNombre = "(aNma LIKE '*" & EscapaLike(txtNombre.Text) & "*')"

        strFilLoc = "(aLoc = " & PreparaStr(txtLoc.Text) & ")"

        strFilZro = "(aPro <> " & PreparaStr(CStr(0)) & ")"

        ' Only non-empty boxes add a clause, joined with AND; with txtLoc "12" alone the filter is
        ' "(aLoc = '12')", and with both boxes empty it is "" and every row shows.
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

        ' The same expression is published to modStrFiltro at module level.
        modStrFiltro = strFiltro

    End Sub

    Private Sub Inactivar_campos()

        grdPlu.Enabled = False

    End Sub

    Private Sub Asigna_campos()
    End Sub

    Private Sub Tool_tips()

        ToolTip1.SetToolTip(grdPlu, "Doble click en registro para insertar" & Chr(13) & _
                            "Click en columna para ordenar")

    End Sub

    Private Sub Exhibe_grid()

        Try

            ' Loads the whole result into memory once; later filtering and totals work on this
            ' DataSet and make no new queries.
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()

            Select Case modRep
                Case 60
                    ' Mid is 1-based, so this tests the 22nd character of modVecAvt: "1" loads
                    ' every transfer, anything else only those whose aTrf is 'A'.
                    If Mid(modVecAvt, 22, 1) = "1" Then
                        strPlu = "SELECT * FROM vwTrf "
                    Else
                        strPlu = "SELECT * FROM vwTrf WHERE aTrf = " & PreparaStr("A")
                    End If
            End Select

            dapPlu.SelectCommand = New SqlCommand(strPlu, cnnBDAvt)
            dasPlu = New DataSet()
            dapPlu.Fill(dasPlu, "tabPlu")
            datPlu = dasPlu.Tables("tabPlu")

            ' The DefaultView of a new table has no filter or sort, so the grid starts by showing
            ' all loaded rows.
            If Not dasPlu Is Nothing Then
                davPlu = New DataView
                davPlu = dasPlu.Tables("tabPlu").DefaultView
                grdPlu.DataSource = davPlu
            End If

        Catch ex As Exception
            ' A load error is shown and the form stays open; the connection is still closed in
            ' Finally.
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapPlu.Dispose()
            dasPlu.Dispose()
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()
        End Try

    End Sub

    Private Sub Cargar_Grid()

        ' With no rows this returns before opening connections or calling Calcular_Totales, so
        ' lblReg keeps its earlier text.
        If davPlu.Count = 0 Then Exit Sub

        cnnBDAvtMro.ConnectionString = modstrcnnBDAvt
        cnnBDAvtMro.Open()

        cnnBDCta.ConnectionString = modstrcnnBDAvt
        cnnBDCta.Open()
        cnnBDCta2.ConnectionString = modstrcnnBDAvt
        cnnBDCta2.Open()

        ' cnnBDEmp is the connection Leer_Emp queries; it stays open through the loop so all three
        ' lookups per row reuse it.
        cnnBDEmp.ConnectionString = modstrcnnBDAvt
        cnnBDEmp.Open()

        ' Each row is read by index from the table itself, and errors are caught per row so one
        ' bad row does not stop the rest.
        For intI = 0 To davPlu.Count - 1
            Try
                dr1 = dasPlu.Tables("tabPlu").Rows(intI)

                Try
                    ' A DBNull code cannot convert to String, so the cast throws and the code
                    ' becomes "", which Leer_Emp then sends as NULL.
                    Try   '**
                        strCve = dr1("aMea")
                    Catch ex As Exception
                        strCve = ""
                    End Try

                    Leer_Emp()

                    ' Leer_Emp clears strNoc first, so a code with no match empties aNma rather
                    ' than copying the previous row's name.
                    dr1("aNma") = strNoc

                    Try   '**
                        strCve = dr1("aMet")
                    Catch ex As Exception
                        strCve = ""
                    End Try

                    Leer_Emp()

                    dr1("aNre") = strNoc

                    Try   '**
                        strCve = dr1("aGte")
                    Catch ex As Exception
                        strCve = ""
                    End Try

                    Leer_Emp()

                    dr1("aNge") = strNoc

                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try

            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString)
            End Try

        Next

        ' Totals are computed once, after every row has its names.
        Calcular_Totales()

        cnnBDAvtMro.Close()
        cnnBDAvtMro.Dispose()

        cnnBDCta.Close()
        cnnBDCta.Dispose()
        cnnBDCta2.Close()
        cnnBDCta2.Dispose()

        cnnBDEmp.Close()
        cnnBDEmp.Dispose()


    End Sub

    ''' <summary>
    ''' Reads the first AvtCta row whose AvtCta_Reg equals strCve and copies several columns into
    ''' form fields, each with its own fallback. It needs cnnBDCta open.
    ''' </summary>
    Private Sub Leer_Cta()

        Try
            strFol = ""
            intPer = 1
            bolExisteCta = False

            strCta = "SELECT * FROM AvtCta WHERE AvtCta_Reg = @Reg"
            cmdCta = New SqlCommand(strCta, cnnBDCta)
            cmdCta.Parameters.AddWithValue("@Reg", ValorSql(strCve))
            dapCta.SelectCommand = New SqlCommand(strCta, cnnBDCta)

            darCta = cmdCta.ExecuteReader()
            If darCta.HasRows Then
                If darCta.Read Then

                    Try
                        ' Columns are read by position from SELECT *, so the mapping depends on
                        ' the column order of AvtCta; a NULL or wrong type gives the default in
                        ' the Catch.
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
                        ' When no row matches, decSub, decIva, decCam, strNumMro and strNumCaj
                        ' keep the values from the previous call; only strFol, intPer and
                        ' bolExisteCta are reset at the top.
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
                ' The flag becomes True whenever the query returns rows, even if Read fails.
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
    ''' Same pattern against AvtPlu, reading column 18 into strPtr on cnnBDCta2; strPtr is not
    ''' reset, so with no match it keeps its earlier value.
    ''' </summary>
    Private Sub Leer_Cta2()

        Try
            strFol = ""
            intPer = 1
            bolExisteCta = False

            strCta2 = "SELECT * FROM AvtPlu WHERE AvtPlu_Reg = @Reg"
            cmdCta2 = New SqlCommand(strCta2, cnnBDCta2)
            cmdCta2.Parameters.AddWithValue("@Reg", ValorSql(strCve))
            dapCta2.SelectCommand = New SqlCommand(strCta2, cnnBDCta2)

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
    ''' Looks up strCve in AvtEmp over cnnBDEmp and leaves the result in strNoc, which is "" when
    ''' nothing matches or the query fails.
    ''' </summary>
    Private Sub Leer_Emp()

        Try
            strNoc = ""
            bolExisteEmp = False

            strEmp = "SELECT * FROM AvtEmp WHERE AvtEmp_Cve = @Cve"
            cmdEmp = New SqlCommand(strEmp, cnnBDEmp)
            cmdEmp.Parameters.AddWithValue("@Cve", ValorSql(strCve))
            dapEmp.SelectCommand = New SqlCommand(strEmp, cnnBDEmp)

            darEmp = cmdEmp.ExecuteReader()
            If darEmp.HasRows Then
                If darEmp.Read Then
                    Try
                        ' Column 1 goes to strNol and column 2 to strNoc, by position from SELECT
                        ' *; only strNoc is used by Cargar_Grid.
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

    Private Sub Calcular_Totales()

        ' Only the location filter applies here, not the name filter, so with a name typed this
        ' total still covers every row at that location.
        If txtLoc.Text = "" Then
            strFiltro = ""
        Else
            strFiltro = strFilLoc
        End If

        'Manejo de excepciones porque en los vacíos marca error
        Try
            ' SUM over no matching rows yields DBNull, which CDec cannot convert, so the Catch
            ' sets 0; rows with aTot 10 and 5.5 give 15.5.
            decTotVta = CDec(datPlu.Compute("SUM(aTot)", strFiltro))
        Catch ex As Exception
            decTotVta = 0
        End Try

        ' lblReg counts the rows visible in the view, which do reflect the name filter.
        lblReg.Text = (davPlu.Count).ToString

    End Sub

    Private Sub Calcular_Grid()

        If txtLoc.Text = "" Then
            strFiltro = ""
        Else
            strFiltro = strFilLoc
        End If

        decProp = 0
        ' Sums aTot over the visible view rows only. Moving CurrentRowIndex and then UnSelect
        ' leaves each row current but not highlighted.
        For intK = 0 To davPlu.Count - 1
            grdPlu.CurrentRowIndex = intK
            grdPlu.UnSelect(intK)

            'Manejo de excepciones porque en los vacíos marca error
            Try
                ' A row whose aTot is null or not numeric is skipped; visible values 10, null and
                ' 5.5 give 15.5.
                decProp = decProp + CDec(davPlu(grdPlu.CurrentRowIndex).Item("aTot"))
            Catch ex As Exception
            End Try
            ' With no visible rows the loop never runs, so decTotVta keeps its previous value
            ' rather than becoming 0.
            decTotVta = decProp
        Next

        lblReg.Text = (davPlu.Count).ToString

    End Sub

    Private Sub Inicializar_filtros()

        txtNombre.Text = ""
        txtLoc.Text = ""

    End Sub

    ''' <summary>
    ''' Builds a quoted literal for a filter expression: blank text gives the bare word NULL, and
    ''' "a'b" gives 'a''b' with its quote doubled and the value trimmed.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String

        'Esta función le pone apóstrofes a un String para insertarlo o actualizarlo en SQL

        If strValor.Trim = "" Then Return "NULL"

        strValor = Replace(strValor, "'", "''")
        PreparaStr = "'" & strValor.Trim & "'"

    End Function

    ''' <summary>
    ''' Used for command parameters: blank or Nothing is sent as SQL NULL rather than an empty
    ''' string, and other text is trimmed.
    ''' </summary>
    Private Function ValorSql(ByVal strValor As String) As Object

        'Valor de un parámetro SQL: NULL si viene vacío
        If strValor Is Nothing OrElse strValor.Trim = "" Then Return DBNull.Value

        Return strValor.Trim

    End Function

    ''' <summary>
    ''' Chooses which set of company header fields goes into the report globals ending in 2. The
    ''' 22nd character of modVecAvt equal to "1" always picks set 0. Otherwise the 5th character
    ''' picks set 1 when it is "1" and set 0 when not. For example, "1" at position 5 and "0" at 22
    ''' gives set 1.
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


    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Try

            Asignar_Encabezado()

            ' The report shows "Loc: " plus the typed location, or nothing when the box is empty.
            modLoca = txtLoc.Text
            If modLoca <> "" Then modLoca = "Loc: " & modLoca

            ' The report gets the live filtered and sorted view, so it prints exactly the rows on
            ' screen.
            modDataView = davPlu
            modFecha = modDatVenta.ToShortDateString

            ' ShowDialog blocks until the report window closes; the logging below runs only after
            ' that.
            Dim ConPrint As New frmAvt_ImpReportes()
            ConPrint.ShowDialog()
            ConPrint.Dispose()

            ' The print is logged only after the report dialog closes. If anything earlier throws,
            ' the Catch shows it and skips the log entry. For any modRep other than 60, strActividad
            ' keeps whatever value it held before.
            strTipo = "R"
            Select Case modRep
                Case 60
                    strActividad = "Reporte: Transferencias " & modDatVenta.ToShortDateString & "   " & modLoca
            End Select
            Registra_seguridad()

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

End Class
