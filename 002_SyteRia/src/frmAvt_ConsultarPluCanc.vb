' Lists the sales day's cancelled PLUs with their summed cancelled quantity and amount, read from
' the view vwPluCanc, and lets the user filter them by name and location and print them. On load,
' Exhibe_grid fills datPlu and its DefaultView davPlu, then Cargar_Grid overwrites each row's long
' and short names from either the AvtCpc table or a fixed-width CSV file, chosen by character 22
' of modVecAvt. A location change reruns the whole query, rename and totals chain, because the
' query's grouping depends on whether a location is given; a name change only refilters davPlu.
' Form fields such as strFiltro, davPlu and datPlu are shared across these steps, and module-level
' mod* variables carry settings in and report data out.
Imports ClaseBasD

Imports ClassSqlDb.claseSqlDb
Imports ClassRegSeg.claseSeguridad
Imports ClassLogoSierra.claseLogoSierra
Imports ClassResizeForm.claseResizeForm
Imports ClassExhibeLogo.claseExhibeLogo

Imports System.Data.SqlClient
Imports System.Data.DataRow

Imports System.Management
Imports System.Security.Cryptography

Imports System.Math

Public Class frmAvt_ConsultarPluCanc
    Private claExhibeLogo As New claseExhibeLogo

    ''' <summary>
    ''' Separate connections per lookup kind let a per-row reader run on its own connection while
    ''' another connection is in use.
    ''' </summary>
    Private cnnBDAvt As New SqlClient.SqlConnection
    Private cnnBDAvtCdx As New SqlClient.SqlConnection
    Private cnnBDAvtAju As New SqlClient.SqlConnection
    Private cnnBDAvtCta As New SqlClient.SqlConnection
    Private cnnBDAvtMro As New SqlClient.SqlConnection
    Private cnnBDAvtHor As New SqlClient.SqlConnection
    Private cnnBDAvtHrs As New SqlClient.SqlConnection
    Private cnnBDAvtPlu As New SqlClient.SqlConnection

    Private dapPlu As New SqlClient.SqlDataAdapter
    Private dasPlu As New DataSet
    Private darPlu As SqlClient.SqlDataReader
    Private cmdPlu As New SqlClient.SqlCommand
    Private strPlu As String
    Private davPlu As New DataView
    Private datPlu As New DataTable

    Private dapAvt As New SqlClient.SqlDataAdapter
    Private dasAvt As New DataSet
    Private darAvt As SqlClient.SqlDataReader
    Private cmdAvt As New SqlClient.SqlCommand
    Private davAvt As New DataView
    Private strAvt As String

    Private dapCdx As New SqlClient.SqlDataAdapter
    Private dasCdx As New DataSet
    Private cmdCdx As New SqlClient.SqlCommand
    Private strCdx As String
    Private davCdx As New DataView
    Private datCdx As New DataTable

    Private dapAju As New SqlClient.SqlDataAdapter
    Private dasAju As New DataSet
    Private cmdAju As New SqlClient.SqlCommand
    Private strAju As String
    Private davAju As New DataView
    Private datAju As New DataTable

    Private dapCta As New SqlClient.SqlDataAdapter
    Private dasCta As New DataSet
    Private cmdCta As New SqlClient.SqlCommand
    Private strCta As String
    Private davCta As New DataView
    Private datCta As New DataTable

    Private dapMro As New SqlClient.SqlDataAdapter
    Private darMro As SqlClient.SqlDataReader
    Private dasMro As New DataSet
    Private cmdMro As New SqlClient.SqlCommand
    Private strMro As String
    Private davMro As New DataView
    Private datMro As New DataTable

    Private dapHor As New SqlClient.SqlDataAdapter
    Private darHor As SqlClient.SqlDataReader
    Private dasHor As New DataSet
    Private cmdHor As New SqlClient.SqlCommand
    Private strHor As String
    Private davHor As New DataView
    Private datHor As New DataTable

    Private dapHrs As New SqlClient.SqlDataAdapter
    Private darHrs As SqlClient.SqlDataReader
    Private dasHrs As New DataSet
    Private cmdHrs As New SqlClient.SqlCommand
    Private strHrs As String
    Private davHrs As New DataView
    Private datHrs As New DataTable

    Private claRegSeg As New claseRegistraSeguridad

    ''' <summary>
    ''' Key of the AvtPrm row that Leer_Parametros reads.
    ''' </summary>
    Private strClavePrm As String = "0001"
    ''' <summary>
    ''' File name under mstrPathAvt holding fixed-width PLU names, used when the database name
    ''' lookup is off.
    ''' </summary>
    Private strPluToCsv As String = "PLUtoCSV.csv"
    Private strOrder1 As String = "ORDER1.QUE"

    Private dr1 As DataRow
    Private dr2 As DataRow
    Private dr3 As DataRow
    Private dr4 As DataRow

    ''' <summary>
    ''' Set true by Leer_Parametros only when an AvtPrm row was actually read.
    ''' </summary>
    Private bolExisteRegistro As Boolean

    Private intI As Integer
    Private intJ As Integer
    Private intR As Integer
    Private intMax As Integer
    Private intReg As Integer
    Private intK As Integer
    Private intLinea As Integer

    ''' <summary>
    ''' Overwritten by Ejecuta_Proceso (name and location) and by Calcular_Totales (location only),
    ''' and read by Exhibe_Cta, so its value depends on which of these ran last.
    ''' </summary>
    Private strFiltro As String
    Private strFilNombre As String
    Private strClave As String
    Private strClaveX As String
    Private strLinea As String
    Private strNombre As String
    Private strPlu94 As String
    Private strPtr As String
    Private strCve As String
    Private strNomMro As String
    Private strNomHor As String

    Private strPrm As String
    Private strNombreCor As String

    Private strFilLoc As String
    Private decTotVta As Decimal
    Private decTot As Decimal
    Private decPorc As Decimal

    Private decImpCat As Decimal
    Private decImpCta As Decimal
    Private decAjuCta As Decimal
    Private decTotAju As Decimal
    Private decAju As Decimal
    Private decPorAju As Decimal

    Private decTotCta As Decimal
    Private decPor As Decimal
    Private Dg As DataGridTableStyle
    ''' <summary>
    ''' True while the form loads, so clearing txtLoc in Inicializar_filtros does not set off a
    ''' database reload before the first one.
    ''' </summary>
    Private bLoad As Boolean = True


    Private Sub frmCnt_ConsultaLoc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        modClaveDep = ""
        ' Runs before bLoad is cleared: emptying txtNombre refilters the still-empty view, and
        ' emptying txtLoc is ignored by its handler.
        Inicializar_filtros()
        bLoad = False
        ' Query first, then renaming and totals; Cargar_Grid works on the rows Exhibe_grid just
        ' loaded.
        Exhibe_grid()
        Cargar_Grid()
        Tool_tips()
        modStrSort = ""

        ' Assumes the grid has at least one table style; report 14 turns on column sorting through
        ' it.
        Dg = grdPlu.TableStyles(0)

        Select Case modRep
            Case 14
                Me.Text = "Sistema Auditoría de Ventas - Consultar Plus Cancelados    " & modNumLoc.Trim & " " & modNomLoc.Trim
                Dg.AllowSorting = True
        End Select

        lblVta.Text = modDatVenta.ToShortDateString
        Dim oBj As New claseResizeForm
        oBj.ResizeForm(Me, mWidht, mHeight)
        ' mGrd is assigned before ResizeGrid is called on the same resize object.
        mGrd = grdPlu
        oBj.ResizeGrid()


        CenterToScreen()

        Dim oSis As New claseLogoSierra
        oSis.clase_ExhibeLogo()

        ' A missing logo or icon is ignored and the form keeps its designer image and icon.
        Try
            PicLogo.Image = oSis.clase_picLogo1c
        Catch ex As Exception

        End Try

        Try
            Icon = oSis.clase_icon
        Catch ex As Exception

        End Try
        txtNombre.Focus()
    End Sub

    ''' <summary>
    ''' Each keystroke re-queries the database, because with a location the query also groups by
    ''' aLoc and returns one row per PLU and location.
    ''' </summary>
    Private Sub txtLoc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLoc.TextChanged
        If Not bLoad Then
            Cursor.Current = Cursors.WaitCursor
            strFilLoc = "(aLoc = " & PreparaStr(txtLoc.Text) & ")"
            Exhibe_grid()
            Cargar_Grid()
            Procesa_grid()
            ' Called again after Procesa_grid because the Calcular_Totales inside Cargar_Grid ran
            ' before the filter was applied, so lblReg would show the unfiltered count.
            Calcular_Totales()
            Cursor.Current = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Only refilters the loaded rows; the totals labels are not recomputed here.
    ''' </summary>
    Private Sub txtNombre_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged
        Procesa_grid()
    End Sub

    ''' <summary>
    ''' CurrentRowIndex is -1 when the grid has no current row; otherwise the whole row is
    ''' highlighted.
    ''' </summary>
    Private Sub grdPlu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdPlu.Click, grdPlu.DoubleClick
        If grdPlu.CurrentRowIndex <> -1 Then
            grdPlu.Select(grdPlu.CurrentRowIndex)
        End If
    End Sub

    Private Sub Procesa_grid()
        Ejecuta_Proceso()
        grdPlu.DataSource = davPlu
    End Sub
    ''' <summary>
    ''' Builds a DataView RowFilter from the two text boxes and joins the non-empty parts with AND.
    ''' For example, name "POLLO" and location "3" give "(aNol LIKE '*…*') AND (aLoc = '3')", with
    ''' the typed name first passed through EscapaLike.
    ''' </summary>
    Private Sub Ejecuta_Proceso()
        strFilNombre = "(aNol LIKE '*" & EscapaLike(txtNombre.Text) & "*')"
        strFilLoc = "(aLoc = " & PreparaStr(txtLoc.Text) & ")"
        strFiltro = ""
        If txtNombre.Text <> "" Then
            If strFiltro = "" Then
                strFiltro = strFilNombre
            Else
                strFiltro = strFiltro & " AND " & strFilNombre
            End If
        End If

        ' The aLoc condition is added only when a location is typed, which is also the only case
        ' in which Exhibe_grid returns an aLoc column.
        If txtLoc.Text <> "" Then
            If strFiltro = "" Then
                strFiltro = strFilLoc
            Else
                strFiltro = strFiltro & " AND " & strFilLoc
            End If
        End If

        ' Setting RowFilter updates the bound grid at once; the same text is kept in modStrFiltro
        ' for use outside this form.
        davPlu.RowFilter = strFiltro
        modStrFiltro = strFiltro
    End Sub
    Private Sub Inactivar_campos()
        grdPlu.Enabled = False
    End Sub
    ''' <summary>
    ''' The index is the grid's current row, which matches the position in davPlu because the grid
    ''' is bound to that filtered view.
    ''' </summary>
    Private Sub Asigna_campos()
        modClavePlu = davPlu.Item(grdPlu.CurrentRowIndex()).Item("aCve").ToString.Trim
        modNombrePlu = davPlu.Item(grdPlu.CurrentRowIndex()).Item("aDes").ToString.Trim
        modUrl = davPlu.Item(grdPlu.CurrentRowIndex()).Item("aUrl").ToString.Trim
    End Sub
    Private Sub Tool_tips()
        ToolTip1.SetToolTip(grdPlu, "Doble click en registro para insertar" & Chr(13) & "Click en columna para ordenar")
    End Sub
    ''' <summary>
    ''' Runs a grouped query on vwPluCanc and binds its default view to the grid; any failure is
    ''' shown and the grid keeps its previous source.
    ''' </summary>
    Private Sub Exhibe_grid()
        Try
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()

            Select Case modRep
                Case 14
                    ' Without a location, all locations are summed into one row per PLU and names;
                    ' with one, aLoc is kept as a grouping column so the RowFilter on aLoc can
                    ' work.
                    If txtLoc.Text = "" Then
                        strPlu = "SELECT aPlu, aNoc, aNol, SUM(aCan) AS aCan, SUM(aImp) AS aImp FROM vwPluCanc GROUP BY aPlu, aNoc, aNol ORDER BY aPlu"
                    Else
                        strPlu = "SELECT aPlu, aNoc, aNol, SUM(aCan) AS aCan, SUM(aImp) AS aImp, aLoc FROM vwPluCanc GROUP BY aPlu, aNoc, aNol, aLoc ORDER BY aPlu"
                    End If
            End Select

            dapPlu.SelectCommand = New SqlClient.SqlCommand(strPlu, cnnBDAvt)
            dasPlu = New DataSet
            dapPlu.Fill(dasPlu, "tabPlu")
            datPlu = dasPlu.Tables("tabPlu")
            ' davPlu is the table's DefaultView, so RowFilter and sorting act on the same rows
            ' that datPlu.Compute later sums.
            If Not dasPlu Is Nothing Then
                davPlu = New DataView
                davPlu = dasPlu.Tables("tabPlu").DefaultView
                grdPlu.DataSource = davPlu
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The rows stay in memory after the fill, so the connection is closed and disposed
            ' here.
            dapPlu.Dispose()
            dasPlu.Dispose()
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the names that came from the view with names from the PLU catalogue or CSV file,
    ''' one lookup per row, after first computing totals.
    ''' </summary>
    Private Sub Cargar_Grid()
        If davPlu.Count > 0 Then
            Calcular_Totales()

            ' These connections are opened once for the whole loop and closed after it, so each
            ' per-row reader runs on an already open connection.
            cnnBDAvtMro.ConnectionString = modstrcnnBDAvt
            cnnBDAvtMro.Open()

            cnnBDAvtHor.ConnectionString = modstrcnnBDAvt
            cnnBDAvtHor.Open()

            cnnBDAvtPlu.ConnectionString = modstrcnnBDAvt
            cnnBDAvtPlu.Open()

            ' The row index runs over davPlu.Count but rows are read from the table by position.
            For intI = 0 To davPlu.Count - 1
                Try
                    dr1 = dasPlu.Tables("tabPlu").Rows(intI)
                    Try
                        ' A null aPlu makes Trim fail, which leaves an empty key and so empty
                        ' names.
                        strClave = dr1("aPlu").Trim
                    Catch ex As Exception
                        strClave = ""
                    End Try

                    ' Lookup results come back through the strNombre and strNombreCor fields; when
                    ' nothing is found both are empty and the row's names are blanked.
                    LeerNombre_Plu()
                    dr1("aNol") = strNombre
                    dr1("aNoc") = strNombreCor
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try
            Next

            cnnBDAvtMro.Close()
            cnnBDAvtMro.Dispose()

            cnnBDAvtHor.Close()
            cnnBDAvtHor.Dispose()

            cnnBDAvtPlu.Close()
            cnnBDAvtPlu.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Loads vwCtaTem rows for strPtr and sums their aImp under the current strFiltro; the Fill
    ''' uses cnnBDAvtCta, which the adapter opens and closes itself when it is closed.
    ''' </summary>
    Private Sub Exhibe_Cta()
        Try
            strCta = "SELECT * FROM vwCtaTem WHERE aPtr = @Ptr"
            dapCta.SelectCommand = New SqlClient.SqlCommand(strCta, cnnBDAvtCta)
            dapCta.SelectCommand.Parameters.AddWithValue("@Ptr", ParametroStr(strPtr))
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
            ' Compute returns DBNull when no rows match, and converting that to Decimal throws, so
            ' the total falls back to 0.
            decTotCta = datCta.Compute("SUM(aImp)", strFiltro)
        Catch ex As Exception
            decTotCta = 0
        End Try
    End Sub

    ''' <summary>
    ''' Totals use the location filter only and ignore the name filter, while lblReg shows the count
    ''' of the fully filtered view.
    ''' </summary>
    Private Sub Calcular_Totales()
        If txtLoc.Text = "" Then
            strFiltro = ""
        Else
            strFiltro = strFilLoc
        End If

        Try
            ' With no matching rows, the SUM result cannot be converted and the total becomes 0.
            decTotVta = datPlu.Compute("SUM(aImp)", strFiltro)
        Catch ex As Exception
            decTotVta = 0
        End Try

        Try
            decTot = datPlu.Compute("SUM(aCan)", strFiltro)
        Catch ex As Exception
            decTot = 0
        End Try

        lblReg.Text = davPlu.Count.ToString
        ' For example, 1234 cancelled units show as "1,234", and an amount of 1234.5 shows as
        ' "1,234.50".
        lblCan.Text = Format(decTot, "#,##0").ToString
        lblImp.Text = Format(decTotVta, "#,##0.00").ToString

    End Sub

    ''' <summary>
    ''' Resolves the long and short names for strClave. Flag character 22 of modVecAvt selects the
    ''' database or the CSV file; database names are cut to 24 and 12 characters, the same widths as
    ''' the file fields.
    ''' </summary>
    Private Sub LeerNombre_Plu()
        strNombre = ""
        strNombreCor = ""
        If Mid(modVecAvt, 22, 1) = "1" Then
            Leer_Plu()
            If Len(strNombre) > 24 Then
                strNombre = Mid(strNombre, 1, 24)
            End If
            If Len(strNombreCor) > 12 Then
                strNombreCor = Mid(strNombreCor, 1, 12)
            End If
        Else
            Try
                ' The file is reopened and scanned from its start for every row, and the first
                ' line whose key matches wins.
                FileOpen(1, mstrPathAvt & "\" & strPluToCsv, OpenMode.Input)

                Do While Not EOF(1)

                    strLinea = LineInput(1)
                    intK = Val(Mid(strLinea, 1, 1))
                    ' The key is the first five characters of the line, compared after trimming
                    ' both sides, so PLU "123" matches a line starting "123  ".
                    strClaveX = Mid(strLinea, 1, 5)

                    If strClave.Trim = strClaveX.Trim Then
                        ' Fixed layout: the short name is at characters 7–18 and the long name at
                        ' 20–43 (Mid is 1-based).
                        strNombre = Mid(strLinea, 20, 24).Trim
                        strNombreCor = Mid(strLinea, 7, 12).Trim
                        ' The file is closed before the early exit; if no line matches, the names
                        ' stay empty and the Finally block closes the file.
                        FileClose(1)
                        Exit Sub
                    End If
                    intLinea = intLinea + 1
                Loop

            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
                FileClose(1)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Reads the PLU catalogue row for strClave on the already open cnnBDAvtPlu connection and
    ''' takes the second and third columns as the long and short names.
    ''' </summary>
    Private Sub Leer_Plu()
        Try
            strPlu = "SELECT * FROM AvtCpc WHERE AvtCpc_Plu = @Plu"
            cmdPlu = New SqlClient.SqlCommand(strPlu, cnnBDAvtPlu)
            ' A blank key becomes DBNull, and "= NULL" matches no row, so the names stay empty.
            cmdPlu.Parameters.AddWithValue("@Plu", ParametroStr(strClave))
            dapPlu.SelectCommand = New SqlClient.SqlCommand(strPlu, cnnBDAvtPlu)
            darPlu = cmdPlu.ExecuteReader()

            If darPlu.HasRows Then
                If darPlu.Read Then
                    Try
                        ' Columns are read by position from SELECT *, so this depends on the
                        ' table's column order; a null or non-string value gives an empty name.
                        strNombre = darPlu.GetString(1).Trim
                    Catch ex As Exception
                        strNombre = ""
                    End Try

                    Try
                        strNombreCor = darPlu.GetString(2).Trim
                    Catch ex As Exception
                        strNombreCor = ""
                    End Try
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdPlu.Dispose()
            dapPlu.Dispose()
            If darPlu IsNot Nothing Then darPlu.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as Leer_Plu: the second column of the AvtEmp row for strClave goes into
    ''' strNomMro, which keeps its earlier value when no row is found.
    ''' </summary>
    Private Sub LeerNombre_Mesero()
        Try
            strMro = "SELECT * FROM AvtEmp WHERE AvtEmp_Cve = @Cve"
            cmdMro = New SqlClient.SqlCommand(strMro, cnnBDAvtMro)
            cmdMro.Parameters.AddWithValue("@Cve", ParametroStr(strClave))
            dapMro.SelectCommand = New SqlClient.SqlCommand(strMro, cnnBDAvtMro)
            darMro = cmdMro.ExecuteReader()

            If darMro.HasRows Then
                If darMro.Read Then
                    Try
                        strNomMro = darMro.GetString(1).Trim
                    Catch ex As Exception
                        strNomMro = ""
                    End Try
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdMro.Dispose()
            dapMro.Dispose()
            If darMro IsNot Nothing Then darMro.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for AvtHor: the second column goes into strNomHor, which keeps its earlier
    ''' value when no row is found.
    ''' </summary>
    Private Sub LeerNombre_Hora()
        Try
            strHor = "SELECT * FROM AvtHor WHERE AvtHor_Cve = @Cve"
            cmdHor = New SqlClient.SqlCommand(strHor, cnnBDAvtHor)
            cmdHor.Parameters.AddWithValue("@Cve", ParametroStr(strClave))
            dapHor.SelectCommand = New SqlClient.SqlCommand(strHor, cnnBDAvtHor)
            darHor = cmdHor.ExecuteReader()

            If darHor.HasRows Then
                If darHor.Read Then
                    Try
                        strNomHor = darHor.GetString(1).Trim
                    Catch ex As Exception
                        strNomHor = ""
                    End Try
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdHor.Dispose()
            dapHor.Dispose()
            If darHor IsNot Nothing Then darHor.Close()
        End Try
    End Sub

    Private Sub Inicializar_filtros()
        txtNombre.Text = ""
        txtLoc.Text = ""
    End Sub

    ''' <summary>
    ''' Builds a quoted literal for a RowFilter expression. Blank input gives the bare word NULL,
    ''' and inner single quotes are doubled, so O'Neil becomes 'O''Neil'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            Return "NULL"
        End If
        strValor = Replace(strValor, "'", "''")
        Return "'" & strValor.Trim & "'"
    End Function

    ''' <summary>
    ''' Turns blank input into DBNull.Value so a command parameter is sent as SQL NULL, and
    ''' otherwise sends the trimmed text.
    ''' </summary>
    Private Function ParametroStr(ByVal strValor As String) As Object
        If strValor.Trim = "" Then
            Return DBNull.Value
        End If
        Return strValor.Trim
    End Function

    ''' <summary>
    ''' Loads general settings from the AvtPrm row keyed by strClavePrm into module-level variables,
    ''' using its own connection, which is closed and disposed in the Finally block.
    ''' </summary>
    Private Sub Leer_Parametros()
        Try
            bolExisteRegistro = False
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()

            strPrm = "SELECT * FROM AvtPrm WHERE AvtPrm_Cve = @Cve"
            cmdAvt = New SqlClient.SqlCommand(strPrm, cnnBDAvt)
            cmdAvt.Parameters.AddWithValue("@Cve", ParametroStr(strClavePrm))
            dapAvt.SelectCommand = New SqlClient.SqlCommand(strPrm, cnnBDAvt)
            darAvt = cmdAvt.ExecuteReader()

            If darAvt.HasRows Then
                If darAvt.Read Then
                    Try
                        ' The settings flag string; several checks in this form test single
                        ' characters of it, such as position 22.
                        modVecAvt = darAvt.GetString(7)
                    Catch ex As Exception
                        ' When the column cannot be read, thirty "0" characters make every flag
                        ' test false.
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
                        ' Unlike the other fields, a failure here is shown to the user and
                        ' modVecSup keeps its earlier value.
                        modVecSup = darAvt.GetString(11).Trim
                    Catch ex As Exception
                        MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                    bolExisteRegistro = True
                End If
            End If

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
    ''' Picks which of two header sets (suffix 0 or 1) is copied into the suffix-2 variables before
    ''' the report dialog opens. The database-name flag (character 22) forces set 0; otherwise flag
    ''' character 5 set to "1" selects set 1.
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
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Hands the current filtered view and the report header values to frmAvt_ImpReportes through
    ''' module variables, shows it modally, and then logs the activity.
    ''' </summary>
    Private Sub ImprimirToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click
        Cursor.Current = Cursors.WaitCursor
        Try
            Asignar_Encabezado()

            ' A location "05" is passed on as "Loc: 05"; with no location the text stays empty.
            modLoca = txtLoc.Text
            If modLoca <> "" Then
                modLoca = "Loc: " & modLoca
            End If
            ' The report receives davPlu with its current RowFilter and sort, so it prints exactly
            ' what the grid shows.
            modDataView = davPlu
            modFecha = modDatVenta.ToShortDateString
            Dim ofrmImp As New frmAvt_ImpReportes
            ofrmImp.ShowDialog()
            ofrmImp.Dispose()

            ' strTipo and strActividad are the values Registra_seguridad records for this action.
            strTipo = "R"

            Select Case modRep
                Case 14
                    strActividad = "Reporte: Auditoría de Plus cancelados " & modDatVenta.ToShortDateString & "   " & modLoca
            End Select
            ' Logging follows the report dialog. An exception anywhere above skips it and is shown,
            ' and the cursor is still reset below.
            Registra_seguridad()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Cursor.Current = Cursors.Default
    End Sub
End Class
