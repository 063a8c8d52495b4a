' Shows a sales-contest ranking of employees for one sale date, either by the employee who opens
' or by the one who orders, as chosen by modConc. Exhibe_grid loads the contest view into tabPlu.
' Cargar_Grid then fills each row's share of the total amount, its rank position and the names
' looked up in AvtEmp. Choosing a PLU or location runs Calcular_Grid, which zeroes those rows,
' adds the matching sales lines from vwPlus18 and hides employees left with no quantity. The name
' box only filters the loaded view. The toolbar hands davPlu and header data to frmAvt_ImpReportes
' through shared module variables and logs each report through Registra_seguridad.
Option Explicit On
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Public Class frmAvt_ConsultarConcursoDeVentas
    Inherits System.Windows.Forms.Form

#Region "Declaraciones"

    Private claExhibeLogo As New claseExhibeLogo
    ''' <summary>
    ''' Each query sets the connection string from modstrcnnBDAvt and opens its own connection, then
    ''' closes and disposes it when it is done.
    ''' </summary>
    Private cnnBDAvt As New SqlClient.SqlConnection
    Private cnnBDCat As New SqlClient.SqlConnection
    Private cnnBDPlu2 As New SqlClient.SqlConnection
    Private cnnBDAvtCdx As New SqlClient.SqlConnection
    Private cnnBDAvtAju As New SqlClient.SqlConnection
    Private cnnBDAvtCta As New SqlClient.SqlConnection
    Private cnnBDAvtMro As New SqlClient.SqlConnection
    Private cnnBDAvtHor As New SqlClient.SqlConnection
    Private cnnBDAvtHrs As New SqlClient.SqlConnection

    Private dapPlu As New SqlClient.SqlDataAdapter
    ''' <summary>
    ''' The tabPlu table in this dataset holds one row per employee. Its DefaultView, davPlu, is
    ''' bound to the grid and is what the filters, totals and reports all read.
    ''' </summary>
    Private dasPlu As New DataSet
    Private cmdPlu As New SqlClient.SqlCommand
    Private strPlu As String
    Private davPlu As New DataView
    Private datPlu As New DataTable

    Dim dapCat As New SqlClient.SqlDataAdapter
    Dim dasCat As New DataSet
    Dim darCat As SqlClient.SqlDataReader
    Dim cmdCat As New SqlClient.SqlCommand
    Dim strCat As String
    Dim davCat As New DataView
    Dim datCat As New DataTable

    Private dapPlu2 As New SqlClient.SqlDataAdapter
    ''' <summary>
    ''' Holds the sales lines that Carga_Plus fetches for the current PLU and location.
    ''' Cargar_VtaPlus reads them and adds them into tabPlu.
    ''' </summary>
    Private dasPlu2 As New DataSet
    Private cmdPlu2 As New SqlClient.SqlCommand
    Private strPlu2 As String
    Private davPlu2 As New DataView
    Private datPlu2 As New DataTable

    Private dapAvt As New SqlClient.SqlDataAdapter
    Private dasAvt As New DataSet
    Dim darAvt As SqlClient.SqlDataReader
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
    Dim darMro As SqlClient.SqlDataReader
    Private dasMro As New DataSet
    Private cmdMro As New SqlClient.SqlCommand
    Private strMro As String
    Private davMro As New DataView
    Private datMro As New DataTable

    Private dapHor As New SqlClient.SqlDataAdapter
    Dim darHor As SqlClient.SqlDataReader
    Private dasHor As New DataSet
    Private cmdHor As New SqlClient.SqlCommand
    Private strHor As String
    Private davHor As New DataView
    Private datHor As New DataTable

    Private dapHrs As New SqlClient.SqlDataAdapter
    Dim darHrs As SqlClient.SqlDataReader
    Private dasHrs As New DataSet
    Private cmdHrs As New SqlClient.SqlCommand
    Private strHrs As String
    Private davHrs As New DataView
    Private datHrs As New DataTable

    Private claRegSeg As New claseRegistraSeguridad
    Private strClavePrm As String = "0001"
    Private strPluToCsv As String = "PLUtoCSV.csv"
    Private strOrder1 As String = "ORDER1.QUE"


    Private dr1 As DataRow
    Private dr2 As DataRow
    Private dr3 As DataRow
    Private dr4 As DataRow
    Private dr5 As DataRow
    Private bolExisteRegistro As Boolean
    Private bolHor As Boolean
    ''' <summary>
    ''' When this is False, Procesa_grid reapplies the name filter. Procesa_grid resets it to False
    ''' after every pass, so the filter is skipped only if it was set True just before.
    ''' </summary>
    Private bolBan As Boolean = False

    Private intI As Integer
    Private intJ As Integer
    Private intR As Integer
    Private intMax As Integer
    Private intReg As Integer
    Private intK As Integer

    Private intLinea As Integer

    Private strFiltro As String
    Private strFilNombre As String
    Private strClave As String
    Private strClaveX As String
    Private strLinea As String
    Private strNombre As String
    Private strPlu94 As String
    Private strPtr As String
    Private strCve As String
    Private strClave2 As String
    Private strNomMro As String
    Private strNomHor As String
    Private strPrm As String
    Private strFilLoc As String
    Private StrTem As String
    Private strLoc As String
    Private strNombreCorto As String
    Private strNomMroCto As String
    Private strHora As String
    Private strFilZro As String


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
    Private decCan As Decimal
    Private decImp As Decimal
    Private decHor As Decimal
    Private decCort As Decimal
    Private decHor1 As Decimal
    Private decHor2 As Decimal

    ''' <summary>
    ''' Holds the employee key of the sales line being added, read from aMea or aMeo. Acumula_Venta
    ''' compares it with each contest row's aCve.
    ''' </summary>
    Private strNum As Decimal

    Private Dg As DataGridTableStyle
    ''' <summary>
    ''' While this is True, clearing the text boxes fires their TextChanged handlers, but they
    ''' return at once without querying or recalculating.
    ''' </summary>
    Private bLoad As Boolean = True

#End Region

    Public Sub New()
        MyBase.New()

        'Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

#Region "Load"

    Private Sub frmCnt_ConsultaLoc_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        modClaveDep = ""
        bLoad = True
        ' The boxes are cleared while bLoad is still True, so this runs no lookups.
        Inicializar_filtros()
        bLoad = False
        ' Exhibe_grid must run first, because it builds the dasPlu and davPlu that Cargar_Grid
        ' fills with percentages, positions and names.
        Exhibe_grid()
        Cargar_Grid()
        Tool_tips()
        modStrSort = ""
        txtPlu.Focus()

        ' The grid's first table style is kept here so that column sorting is turned on only for
        ' report 54.
        Dg = grdPlu.TableStyles(0)

        ' The title names the employee role chosen by modConc plus the current location number and
        ' name.
        Select Case modRep
            Case 54
                Select Case modConc
                    Case 1
                        Me.Text = "Sistema Auditoría de Ventas - Consultar Concurso de Ventas Empleado que abre   " + modNumLoc.Trim + " " + modNomLoc.Trim
                    Case 2
                        Me.Text = "Sistema Auditoría de Ventas - Consultar Concurso de Ventas Empleado que ordena   " + modNumLoc.Trim + " " + modNomLoc.Trim
                End Select
                Dg.AllowSorting = True
        End Select


        lblVta.Text = modDatVenta.ToShortDateString

        ImprimirToolStripButton.Enabled = True
        BarrasToolStripButton.Enabled = True
        PastelToolStripButton.Enabled = True
        ' Calculate stays disabled until the PLU box changes. txtPlu_TextChanged switches these
        ' four buttons the other way round.
        CalcularToolStripButton.Enabled = False

        ' The role label is stored in a shared variable so that other forms can read it.
        Select Case modConc
            Case 1
                modEmpleado = "EMPLEADO QUE ABRE"
            Case 2
                modEmpleado = "EMPLEADO QUE ORDENA"
        End Select

        Dim objResize As New claseResizeForm
        objResize.ResizeForm(Me, mWidht, mHeight)

        ' The grid is handed over through the shared mGrd before ResizeGrid is called.
        mGrd = grdPlu
        objResize.ResizeGrid()

        Me.CenterToScreen()
        Dim objLogo As New claseLogoSierra
        objLogo.clase_ExhibeLogo()
        ' Failures to load the logo and the icon are swallowed, so a missing image does not stop
        ' the form from opening.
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

#End Region

#Region "Txt_change"

    ''' <summary>
    ''' Typing a name only refilters the rows already loaded. It never queries the database.
    ''' </summary>
    Private Sub txtNombre_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged
        If bLoad Then Exit Sub
        Procesa_grid()
    End Sub

    ''' <summary>
    ''' Each change to the location, keystroke by keystroke, runs the full recalculation, which
    ''' queries vwPlus18 again.
    ''' </summary>
    Private Sub txtLoc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLoc.TextChanged
        If bLoad Then Exit Sub
        Calcular_Grid()
    End Sub

#End Region

#Region "doble Click Grid"

    ''' <summary>
    ''' A single click or a double click selects the whole current row. Clicking when no row is
    ''' current (-1) does nothing.
    ''' </summary>
    Private Sub grdPlu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdPlu.DoubleClick, grdPlu.Click
        If grdPlu.CurrentRowIndex <> -1 Then
            grdPlu.Select(grdPlu.CurrentRowIndex)
        End If
    End Sub

#End Region

#Region "menu"

    ''' <summary>
    ''' The lookup dialog returns the chosen key in modClaveIns, and an empty key means nothing was
    ''' chosen. Writing the key into txtPlu fires txtPlu_TextChanged, which looks up the PLU name
    ''' and enables Calculate.
    ''' </summary>
    Private Sub mnuConPlus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuConPlus.Click
        modTip = 0
        Dim frm As New frmAvt_ConsultarPlus
        frm.ShowDialog()
        frm.Dispose()
        If modClaveIns = "" Then txtPlu.Focus() : Exit Sub
        txtPlu.Text = modClaveIns
        txtNombre.Focus()
    End Sub

#End Region

#Region "Rutinas"

    ''' <summary>
    ''' Rebuilds the contest figures for the current PLU and location. It clears the filter, zeroes
    ''' the accumulators, adds the fetched sales, recomputes shares and names, and then hides rows
    ''' with no quantity.
    ''' </summary>
    Private Sub Calcular_Grid()
        Cursor.Current = Cursors.WaitCursor

        strFilZro = ""

        ' The view must be unfiltered first. Borrar_Grid and Cargar_Grid loop up to davPlu.Count,
        ' so a filtered view would shorten their loops and leave rows out.
        davPlu.RowFilter = strFilZro
        Borrar_Grid()

        Cargar_VtaPlus()

        Cargar_Grid()

        ' PreparaStr turns 0 into '0', so the filter becomes (aCan <> '0'). It replaces any name
        ' filter that was on the view before.
        strFilZro = "(aCan <> " & PreparaStr(0) & ")"
        davPlu.RowFilter = strFilZro
        lblReg.Text = davPlu.Count.ToString

        ImprimirToolStripButton.Enabled = True
        BarrasToolStripButton.Enabled = True
        PastelToolStripButton.Enabled = True
        CalcularToolStripButton.Enabled = False

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Reapplies the name filter and refreshes the labels. lblReg shows the filtered row count,
    ''' while the quantity and amount totals come from the whole table.
    ''' </summary>
    Private Sub Procesa_grid()
        If bolBan = False Then Ejecuta_Proceso()
        bolBan = False
        Calcular_Totales()
        Exhibe_Totales()
        grdPlu.DataSource = davPlu
    End Sub

    Private Sub Ejecuta_Proceso()
        ' The asterisks on both sides make this a contains-match on aNol, the long name that
        ' Cargar_Grid writes into each row.
        strFilNombre = "(aNol LIKE '*" & EscapaLike(txtNombre.Text) & "*')"
        strFiltro = ""

        ' With an empty name box, strFiltro stays empty. That clears every filter on the view,
        ' including the zero-quantity filter that Calcular_Grid set.
        If Not txtNombre.Text = "" Then
            If strFiltro = "" Then
                strFiltro = strFilNombre
            Else
                strFiltro = strFiltro & " AND " & strFilNombre
            End If
        End If


        davPlu.RowFilter = strFiltro
        modStrFiltro = strFiltro

    End Sub

    Private Sub Inactivar_campos()
        grdPlu.Enabled = False
        ImprimirToolStripButton.Enabled = False
        BarrasToolStripButton.Enabled = False

    End Sub

    ''' <summary>
    ''' Reads the key, description and URL of the row selected in the grid into shared variables. It
    ''' goes through the view, so sorting and filtering are respected, and it needs a current row.
    ''' </summary>
    Private Sub Asigna_campos()
        modClavePlu = Trim(davPlu.Item(grdPlu.CurrentRowIndex)("aPlu").ToString)
        modNombrePlu = Trim(davPlu.Item(grdPlu.CurrentRowIndex)("aDes").ToString)
        modUrl = Trim(davPlu.Item(grdPlu.CurrentRowIndex)("aUrl").ToString)

    End Sub

    Private Sub Tool_tips()
        ToolTip1.SetToolTip(grdPlu, "Doble click en registro para insertar" & Chr(13) & "Click en columna para ordenar")
    End Sub

    ''' <summary>
    ''' Loads the whole contest view for the role in modConc. If character 6 of modVecAvt is "1",
    ''' rows are ranked by amount (aImp); otherwise they are ranked by quantity (aCan). That order
    ''' decides the aPos numbers that Cargar_Grid assigns.
    ''' </summary>
    Private Sub Exhibe_grid()
        Try
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()

            Select Case modConc
                Case 1
                    If Mid(modVecAvt, 6, 1) = "1" Then
                        strPlu = "SELECT * FROM vwConcVtaMea ORDER BY aImp DESC"
                    Else
                        strPlu = "SELECT * FROM vwConcVtaMea ORDER BY aCan DESC"
                    End If
                Case 2
                    If Mid(modVecAvt, 6, 1) = "1" Then
                        strPlu = "SELECT * FROM vwConcVtaMeo ORDER BY aImp DESC"
                    Else
                        strPlu = "SELECT * FROM vwConcVtaMeo ORDER BY aCan DESC"
                    End If
            End Select

            dapPlu.SelectCommand = New SqlClient.SqlCommand(strPlu, cnnBDAvt)
            ' A new dataset replaces the previous one, so any figures added by an earlier
            ' Calcular_Grid are dropped and the view's own figures come back.
            dasPlu = New DataSet
            dapPlu.Fill(dasPlu, "tabPlu")
            datPlu = dasPlu.Tables("tabPlu")

            If Not (dasPlu) Is Nothing Then
                davPlu = New DataView
                davPlu = dasPlu.Tables("tabPlu").DefaultView
                grdPlu.DataSource = davPlu

            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", _
            MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The connection is closed on every path, including a failed fill, in which case the
            ' message box has already shown the error.
            dapPlu.Dispose()
            dasPlu.Dispose()
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Fills the derived columns of every row. It exits early when there are no rows or the total
    ''' amount is zero, which also avoids dividing by zero. For example, aImp 250 against a total of
    ''' 1000 gives aPor 25.
    ''' </summary>
    Private Sub Cargar_Grid()
        If davPlu.Count <= 0 Then Exit Sub
        Calcular_Totales()
        Exhibe_Totales()
        If decTotVta = 0 Then Exit Sub
        ' intK counts rows in table order. The first row gets aPos 1 and the third gets aPos 3.
        ' After a recalculation the rows keep the order they were loaded in; they are not
        ' re-sorted by the new amounts.
        intK = 0

        ' One connection stays open for the whole loop, and LeerNombre_Mesero uses it for each
        ' row's lookup.
        cnnBDAvtMro.ConnectionString = modstrcnnBDAvt
        cnnBDAvtMro.Open()

        For intI = 0 To davPlu.Count - 1
            intK = intK + 1
            Try
                dr1 = dasPlu.Tables("tabPlu").Rows(intI)
                Try
                    ' A null aCve becomes an empty key. ValorParam turns that into DBNull, the
                    ' lookup matches no employee, and both names are set empty.
                    strClave = dr1("aCve")

                Catch ex As Exception
                    strClave = ""
                End Try
                Try
                    ' Each step has its own handler, so a null aImp leaves that row's old aPor in
                    ' place while the other columns are still filled.
                    dr1("aPor") = (dr1("aImp") / decTotVta) * 100

                Catch ex As Exception

                End Try
                Try
                    dr1("aPos") = intK
                Catch ex As Exception

                End Try
                LeerNombre_Mesero()
                dr1("aNol") = strNomMro
                dr1("aNoc") = strNomMroCto

            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString)
            End Try
        Next

        cnnBDAvtMro.Close()
        cnnBDAvtMro.Dispose()

    End Sub


    ''' <summary>
    ''' Looks up the employee whose key is in strClave, using the connection that Cargar_Grid
    ''' opened. It takes the long name from column 1 and the short name from column 2. Each name
    ''' stays empty when there is no match or the column cannot be read as text.
    ''' </summary>
    Private Sub LeerNombre_Mesero()
        strNomMro = ""
        strNomMroCto = ""

        Try
            strMro = "SELECT * FROM AvtEmp WHERE AvtEmp_Cve = @Cve"
            cmdMro = New SqlCommand(strMro, cnnBDAvtMro)
            cmdMro.Parameters.AddWithValue("@Cve", ValorParam(strClave))
            dapMro.SelectCommand = New System.Data.SqlClient.SqlCommand(strMro, cnnBDAvtMro)
            darMro = cmdMro.ExecuteReader
            If darMro.HasRows Then
                If darMro.Read Then
                    Try
                        strNomMro = (darMro.GetString(1)).Trim
                    Catch ex As Exception
                        strNomMro = ""
                    End Try

                    Try
                        strNomMroCto = (darMro.GetString(2)).Trim
                    Catch ex As Exception
                        strNomMroCto = ""
                    End Try
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdMro.Dispose()
            dapMro.Dispose()
            ' The reader must be closed before the next row's ExecuteReader on the same
            ' connection, because a SqlConnection allows only one open reader unless MARS is
            ' enabled.
            If darMro IsNot Nothing Then darMro.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Zeroes quantity, amount and share on each row so that Acumula_Venta adds from zero. Position
    ''' and names are kept until Cargar_Grid rewrites them.
    ''' </summary>
    Private Sub Borrar_Grid()
        If davPlu.Count <= 0 Then Exit Sub
        For intI = 0 To davPlu.Count - 1
            Try
                dr1 = dasPlu.Tables("tabPlu").Rows(intI)
                Try
                    dr1("aCan") = 0
                    dr1("aImp") = 0
                    dr1("aPor") = 0

                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString)
            End Try
        Next

    End Sub

    ''' <summary>
    ''' Formats with the current culture. For example, a total quantity of 1234.4 shows as 1,234,
    ''' and an amount of 98765.4 shows as 98,765.40 with US-style separators.
    ''' </summary>
    Private Sub Exhibe_Totales()
        lblReg.Text = davPlu.Count.ToString
        lblCan.Text = Format(decTot, "#,##0").ToString
        lblImp.Text = Format(decTotVta, "#,##0.00").ToString

    End Sub

    ''' <summary>
    ''' Totals sum the whole table, which holds the location last calculated, not the name filter. Percentages stay shares of the whole
    ''' location, even while the grid shows only matching names. SUM over no rows gives DBNull, the
    ''' conversion throws, and the total falls back to 0.
    ''' </summary>
    Private Sub Calcular_Totales()
        strFiltro = ""
        Try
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
        modNumPluX = ""
        modNomPluX = "TODOS LOS PLUS"

    End Sub

    ''' <summary>
    ''' A blank or all-space value becomes an unquoted NULL. Otherwise apostrophes are doubled and
    ''' the trimmed text is quoted, so O'Neil becomes 'O''Neil'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then Return "NULL"
        strValor = Replace(strValor, "'", "''")
        Return "'" & strValor.Trim & "'"
    End Function

    Private Function ValorParam(ByVal strValor As String) As Object
        If strValor.Trim = "" Then Return DBNull.Value
        Return strValor.Trim
    End Function

    ''' <summary>
    ''' For each fetched sales line, reads the employee key from aMea when modConc is 1 or from aMeo
    ''' when it is 2. It reads quantity and amount, using 0 when a value is null, and adds them into
    ''' that employee's contest row.
    ''' </summary>
    Private Sub Cargar_VtaPlus()
        Carga_Plus()   'Plus Vtas De AvtPlu

        strFiltro = ""

        ' An empty result adds nothing. Every contest row stays at zero, so the zero filter in
        ' Calcular_Grid then hides them all.
        If davPlu2.Count <= 0 Then Exit Sub

        For intI = 0 To davPlu2.Count - 1
            Try
                dr2 = dasPlu2.Tables("tabPlu2").Rows(intI)
                Try
                    Select Case modConc
                        Case 1
                            Try
                                strNum = dr2("aMea")
                            Catch ex As Exception
                                strNum = ""
                            End Try

                        Case 2
                            Try
                                strNum = dr2("aMeo")
                            Catch ex As Exception
                                strNum = ""
                            End Try
                    End Select

                Catch ex As Exception
                    strNum = ""
                End Try
                Try
                    decImp = dr2("aImp")

                Catch ex As Exception
                    decImp = 0
                End Try
                Try
                    decCan = dr2("aCan")

                Catch ex As Exception
                    decCan = 0

                End Try

                Acumula_Venta()

            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString)
            End Try

        Next

    End Sub

    ''' <summary>
    ''' Searches the table row by row for the first row whose aCve equals strNum, adds to it and
    ''' stops. A sales line with no matching employee is dropped. For example, a row at aCan 3 and
    ''' aImp 150 plus a line of 2 and 80 becomes 5 and 230.
    ''' </summary>
    Private Sub Acumula_Venta()
        If davPlu.Count <= 0 Then Exit Sub
        For intJ = 0 To davPlu.Count - 1
            Try
                dr1 = dasPlu.Tables("tabPlu").Rows(intJ)
                Try
                    strClave = dr1("aCve").Trim
                Catch ex As Exception
                    strClave = ""

                End Try
                ' The text key is compared as a number, so a key such as "007" matches 7.
                If strClave = CType(strNum, Double) Then
                    dr1("aCan") = dr1("aCan") + decCan
                    dr1("aImp") = dr1("aImp") + decImp
                    Exit For
                End If

            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString)
            End Try
        Next

    End Sub

    ''' <summary>
    ''' The length of the PLU text chooses the level to filter on. One character filters aSup, two
    ''' filter aCat, three filter aSub and five filter aPlu. Any other length, including empty or
    ''' four characters, adds no PLU condition. A non-empty location box adds aLoc. For example,
    ''' "12" with no location gives aCat = '12'.
    ''' </summary>
    Private Sub Carga_Plus()
        Try
            cnnBDPlu2.ConnectionString = modstrcnnBDAvt
            cnnBDPlu2.Open()

            Select Case modRep
                Case 54
                    ' For any modRep other than 54, strPlu2 keeps the text of the previous call.
                    Select Case Len(txtPlu.Text.Trim)
                        Case 1
                            If txtLoc.Text = "" Then
                                strPlu2 = "SELECT * FROM vwPlus18 WHERE aSup = @Plu"
                            Else
                                strPlu2 = "SELECT * FROM vwPlus18 WHERE aSup = @Plu AND aLoc = @Loc"
                            End If
                        Case 2
                            If txtLoc.Text = "" Then
                                strPlu2 = "SELECT * FROM vwPlus18 WHERE aCat = @Plu"
                            Else
                                strPlu2 = "SELECT * FROM vwPlus18 WHERE aCat = @Plu AND aLoc = @Loc"
                            End If
                        Case 3
                            If txtLoc.Text = "" Then
                                strPlu2 = "SELECT * FROM vwPlus18 WHERE aSub = @Plu"
                            Else
                                strPlu2 = "SELECT * FROM vwPlus18 WHERE aSub = @Plu AND aLoc = @Loc"
                            End If
                        Case 5
                            If txtLoc.Text = "" Then
                                strPlu2 = "SELECT * FROM vwPlus18 WHERE aPlu = @Plu"
                            Else
                                strPlu2 = "SELECT * FROM vwPlus18 WHERE aPlu = @Plu AND aLoc = @Loc"
                            End If

                        Case Else
                            If txtLoc.Text = "" Then
                                strPlu2 = "SELECT * FROM vwPlus18 "
                            Else
                                strPlu2 = "SELECT * FROM vwPlus18 WHERE aLoc = @Loc"
                            End If
                    End Select

            End Select

            dapPlu2.SelectCommand = New SqlClient.SqlCommand(strPlu2, cnnBDPlu2)
            ' Both parameters are added whatever the query text is. A query that does not mention
            ' one of them leaves it unused.
            dapPlu2.SelectCommand.Parameters.AddWithValue("@Plu", ValorParam(txtPlu.Text.Trim))
            dapPlu2.SelectCommand.Parameters.AddWithValue("@Loc", ValorParam(txtLoc.Text))
            dasPlu2 = New DataSet
            dapPlu2.Fill(dasPlu2, "tabPlu2")
            datPlu2 = dasPlu2.Tables("tabPlu2")

            If Not (dasPlu2) Is Nothing Then
                davPlu2 = New DataView
                davPlu2 = dasPlu2.Tables("tabPlu2").DefaultView
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", _
            MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapPlu2.Dispose()
            dasPlu2.Dispose()
            cnnBDPlu2.Close()
            cnnBDPlu2.Dispose()

        End Try

    End Sub

#End Region

#Region "Captura Clave Plu"

    ''' <summary>
    ''' Each keystroke looks up the PLU name and publishes the key and name in modNumPluX and
    ''' modNomPluX. Print and chart stay disabled until Calculate is pressed, so a report cannot
    ''' show figures that do not match the PLU typed.
    ''' </summary>
    Private Sub txtPlu_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPlu.TextChanged
        If bLoad = True Then Exit Sub
        ImprimirToolStripButton.Enabled = False
        BarrasToolStripButton.Enabled = False
        PastelToolStripButton.Enabled = False
        CalcularToolStripButton.Enabled = True

        strClave = txtPlu.Text

        LeerNombre_Plu()

        modNumPluX = strClave
        modNomPluX = strNombre.Trim

    End Sub

    ''' <summary>
    ''' Follows the same lookup pattern as LeerNombre_Mesero, but opens and closes its own
    ''' connection on every call. With no match the name stays empty, so modNomPluX becomes "".
    ''' </summary>
    Private Sub LeerNombre_Plu()
        strNombre = ""
        strNombreCorto = ""

        Try

            cnnBDCat.ConnectionString = modstrcnnBDAvt
            cnnBDCat.Open()

            strCat = "SELECT * FROM vwCat WHERE aPlu = @Plu"
            cmdCat = New SqlCommand(strCat, cnnBDCat)
            cmdCat.Parameters.AddWithValue("@Plu", ValorParam(strClave))
            dapCat.SelectCommand = New System.Data.SqlClient.SqlCommand(strCat, cnnBDCat)
            darCat = cmdCat.ExecuteReader
            If darCat.HasRows Then
                If darCat.Read Then
                    Try
                        strNombre = darCat.GetString(1).Trim
                    Catch ex As Exception
                        strNombre = ""
                    End Try
                    Try
                        strNombreCorto = darCat.GetString(2).Trim
                    Catch ex As Exception
                        strNombreCorto = ""
                    End Try

                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdCat.Dispose()
            dapCat.Dispose()
            If darCat IsNot Nothing Then darCat.Close()
            cnnBDCat.Close()
            cnnBDCat.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Picks the company header. If character 22 of modVecAvt is "1", header set 0 is used.
    ''' Otherwise set 1 is used when character 5 is "1", and set 0 when it is anything else. Any
    ''' failure leaves the header values as they were.
    ''' </summary>
    Private Sub Asignar_Encabezado()
        Try
            If Mid(modVecAvt, 22, 1) = "1" Then
                modEmp2 = modEmp0.Trim : modDom2 = modDom0.Trim : modCol2 = modCol0.Trim : modCiu2 = modCiu0.Trim : modRfc2 = modRfc0.Trim
            Else
                Select Case Mid(modVecAvt, 5, 1)
                    Case "1"
                        modEmp2 = modEmp1.Trim : modDom2 = modDom1.Trim : modCol2 = modCol1.Trim : modCiu2 = modCiu1.Trim : modRfc2 = modRfc1.Trim
                    Case Else
                        modEmp2 = modEmp0.Trim : modDom2 = modDom0.Trim : modCol2 = modCol0.Trim : modCiu2 = modCiu0.Trim : modRfc2 = modRfc0.Trim
                End Select
            End If

        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "Impresión"

    ''' <summary>
    ''' Passes the view, header, location and PLU to the report form through shared variables and
    ''' shows it modally. It then logs the report with type "R". For location 12, modLoca becomes
    ''' "Loc: 12".
    ''' </summary>
    Private Sub ImprimirToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click
        Cursor.Current = Cursors.WaitCursor

        Try
            Asignar_Encabezado()
            modLoca = txtLoc.Text
            If modLoca <> "" Then modLoca = "Loc: " & modLoca
            modRango = txtPlu.Text.Trim
            Select Case modRep
                Case 54
                    modDataView = davPlu
            End Select
            modFecha = modDatVenta.ToShortDateString
            Dim frm As New frmAvt_ImpReportes
            frm.ShowDialog()
            frm.Dispose()

            strTipo = "R"

            Select Case modRep
                Case 54
                    Select Case modConc
                        Case 1
                            strActividad = "Reporte: " & "Concurso de Ventas Empleado que abre.  PLU: " & txtPlu.Text.Trim & " del " & modDatVenta.ToShortDateString & "   " & modLoca
                        Case 2
                            strActividad = "Reporte: " & "Concurso de Ventas Empleado que ordena.  PLU: " & txtPlu.Text.Trim & " del " & modDatVenta.ToShortDateString & "   " & modLoca
                    End Select

            End Select

            Registra_seguridad()

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Cursor.Current = Cursors.Default
    End Sub


    ''' <summary>
    ''' Switches modRep for the length of the dialog, to 65 for the opening employee or 67 for the
    ''' ordering one. It is set back to 54 afterwards, even when the dialog throws, because those
    ''' errors are caught inside each branch without any message.
    ''' </summary>
    Private Sub BarrasToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BarrasToolStripButton.Click
        Asignar_Encabezado()
        modLoca = txtLoc.Text
        If modLoca <> "" Then modLoca = "Loc: " & modLoca
        modRango = txtPlu.Text.Trim

        Select Case modRep
            Case 54
                Select Case modConc
                    Case 1
                        Try

                            modRep = 65
                            modDataView = davPlu
                            modFecha = modDatVenta.ToShortDateString
                            Dim frm As New frmAvt_ImpReportes
                            frm.ShowDialog()
                            frm.Dispose()
                            strTipo = "R"

                            strActividad = "Reporte: " & "Gráfica de Barras Concurso de Ventas Empleado que abre.  PLU: " & txtPlu.Text.Trim & " del " & modDatVenta.ToShortDateString & "   " & modLoca
                            Registra_seguridad()

                        Catch ex As Exception

                        End Try
                    Case 2
                        Try

                            modRep = 67
                            modDataView = davPlu
                            modFecha = modDatVenta.ToShortDateString
                            Dim frm As New frmAvt_ImpReportes
                            frm.ShowDialog()
                            frm.Dispose()
                            strTipo = "R"

                            strActividad = "Reporte: " & "Gráfica de Barras de Concurso Ventas Empleado que ordena.  PLU: " & txtPlu.Text.Trim & " del " & modDatVenta.ToShortDateString & "   " & modLoca
                            Registra_seguridad()

                        Catch ex As Exception

                        End Try
                End Select
                modRep = 54 'pone el reporte para tomar el diseño en la impresion
        End Select


    End Sub

    ''' <summary>
    ''' Works like the bar-chart button, but uses 66 for the opening employee and 68 for the
    ''' ordering one, and then sets modRep back to 54.
    ''' </summary>
    Private Sub PastelToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PastelToolStripButton.Click

        Asignar_Encabezado()
        modLoca = txtLoc.Text
        If modLoca <> "" Then modLoca = "Loc: " & modLoca
        Select Case modRep
            Case 54
                Select Case modConc
                    Case 1

                        Try
                            modRep = 66
                            modDataView = davPlu
                            modFecha = modDatVenta.ToShortDateString
                            Dim frm As New frmAvt_ImpReportes
                            frm.ShowDialog()
                            frm.Dispose()
                            strTipo = "R"

                            strActividad = "Reporte: " & "Gráfica de Pastel de Concurso Ventas Empleado que abre.  PLU: " & txtPlu.Text.Trim & " del " & modDatVenta.ToShortDateString & "   " & modLoca
                            Registra_seguridad()

                        Catch ex As Exception

                        End Try

                    Case 2

                        Try
                            modRep = 68
                            modDataView = davPlu
                            modFecha = modDatVenta.ToShortDateString
                            Dim frm As New frmAvt_ImpReportes
                            frm.ShowDialog()
                            frm.Dispose()
                            strTipo = "R"

                            strActividad = "Reporte: " & "Gráfica de Pastel de Concurso Ventas Empleado que ordena.  PLU: " & txtPlu.Text.Trim & " del " & modDatVenta.ToShortDateString & "   " & modLoca
                            Registra_seguridad()

                        Catch ex As Exception

                        End Try
                End Select
                modRep = 54 'pone el reporte para tomar el diseño en la impresion

        End Select
    End Sub

#End Region

#Region "Recalcular o filtrar"

    ''' <summary>
    ''' With an empty PLU, reloads the contest view and recomputes its own figures, ignoring the
    ''' location box and without the zero filter. Otherwise it runs the full recalculation for the
    ''' PLU and location.
    ''' </summary>
    Private Sub CalcularToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CalcularToolStripButton.Click
        If txtPlu.Text.Trim = "" Then
            Exhibe_grid()
            Cargar_Grid()
        Else
            Calcular_Grid()
        End If

    End Sub

#End Region

End Class
