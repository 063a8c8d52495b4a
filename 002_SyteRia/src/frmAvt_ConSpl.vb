' Shows the split-account sales audit from the vwSpl view in a grid, lets the user narrow it by
' name text, location and a split flag, and prints it through a shared report form. On load the
' filters are cleared and the rows are fetched. The employee keys in aMea and aGer are then
' resolved through AvtEmp into aNomMro and aNomGte, and the totals are computed. A location change
' reloads everything from the database, while name and split changes only refilter the rows
' already in memory. State passes between methods through form fields such as strFiltro,
' strCve/strNol and strClave, and through module-level variables read outside this form.
Imports System.Windows.Forms
Imports System
Imports System.Data.SqlClient
Imports System.Drawing.Color
Imports Microsoft.VisualBasic

Public Class frmAvt_ConSpl

    Inherits System.Windows.Forms.Form

    Dim claExhibeLogo As New claseExhibeLogo
    ''' <summary>
    ''' Reused across calls: each user sets the connection string again before Open, then closes and
    ''' disposes it when done.
    ''' </summary>
    Dim cnnBDAvt As New SqlConnection
    ''' <summary>
    ''' Opened only for the length of the Cargar_Grid loop, so every Leer_Emp call there shares one
    ''' open connection instead of opening one per row.
    ''' </summary>
    Dim cnnBDEmp As New SqlConnection
    Dim cnnBDAvtCdx As New SqlConnection
    Dim cnnBDAvtAju As New SqlConnection
    Dim cnnBDAvtCta As New SqlConnection
    Dim cnnBDAvtMro As New SqlConnection
    Dim cnnBDAvtHor As New SqlConnection
    Dim cnnBDAvtHrs As New SqlConnection
    Dim dapPlu As New SqlDataAdapter
    Dim dasPlu As New DataSet
    Dim cmdPlu As New SqlCommand
    ''' <summary>
    ''' Filled by Exhibe_grid and replaced on each reload. davPlu is its default view, which carries
    ''' the RowFilter, and datPlu is the same table, used for Compute totals.
    ''' </summary>
    Dim strPlu As String             'Statement a ejecutar
    Dim davPlu As New DataView
    Dim datPlu As New DataTable
    Dim dapEmp As New SqlDataAdapter
    Dim darEmp As SqlDataReader
    Dim dasEmp As New DataSet
    Dim cmdEmp As New SqlCommand
    Dim strEmp As String             'Statement a ejecutar
    Dim davEmp As New DataView
    Dim datEmp As New DataTable
    Dim dapAvt As New SqlDataAdapter
    Dim dasAvt As New DataSet
    Dim darAvt As SqlDataReader
    Dim cmdAvt As New SqlCommand
    Dim davAvt As New DataView
    Dim strAvt As String             'Statement a ejecutar
    Dim dapCdx As New SqlDataAdapter
    Dim dasCdx As New DataSet
    Dim cmdCdx As New SqlCommand
    Dim strCdx As String             'Statement a ejecutar
    Dim davCdx As New DataView
    Dim datCdx As New DataTable
    Dim dapAju As New SqlDataAdapter
    Dim dasAju As New DataSet
    Dim cmdAju As New SqlCommand
    Dim strAju As String             'Statement a ejecutar
    Dim davAju As New DataView
    Dim datAju As New DataTable
    Dim dapCta As New SqlDataAdapter
    Dim dasCta As New DataSet
    Dim cmdCta As New SqlCommand
    Dim strCta As String             'Statement a ejecutar
    Dim davCta As New DataView
    Dim datCta As New DataTable
    Dim dapMro As New SqlDataAdapter
    Dim darMro As SqlDataReader
    Dim dasMro As New DataSet
    Dim cmdMro As New SqlCommand
    Dim strMro As String             'Statement a ejecutar
    Dim davMro As New DataView
    Dim datMro As New DataTable
    Dim dapHor As New SqlDataAdapter
    Dim darHor As SqlDataReader
    Dim dasHor As New DataSet
    Dim cmdHor As New SqlCommand
    Dim strHor As String             'Statement a ejecutar
    Dim davHor As New DataView
    Dim datHor As New DataTable
    Dim dapHrs As New SqlDataAdapter
    Dim darHrs As SqlDataReader
    Dim dasHrs As New DataSet
    Dim cmdHrs As New SqlCommand
    Dim strHrs As String             'Statement a ejecutar
    Dim davHrs As New DataView
    Dim datHrs As New DataTable
    Dim claRegSeg As New claseRegistraSeguridad
    ''' <summary>
    ''' Passed through PreparaStr, so the query compares AvtPrm_Cve with the literal '0001'.
    ''' </summary>
    Dim strClavePrm As String = "0001"  'clave del registro de la tabla de parámetros
    ''' <summary>
    ''' File name, under mstrPathAvt, that LeerNombre_Plu scans line by line.
    ''' </summary>
    Dim strPluToCsv As String = "PLUtoCSV.csv"
    Dim strOrder1 As String = "ORDER1.QUE"
    Dim dr1 As DataRow
    Dim dr2 As DataRow
    Dim dr3 As DataRow
    Dim dr4 As DataRow
    Dim bolExisteRegistro As Boolean
    Dim bolExisteEmp As Boolean
    Dim intI As Integer
    Dim intJ As Integer
    Dim intR As Integer
    Dim intMax As Integer
    Dim intReg As Integer
    Dim intK As Integer
    Dim intLinea As Integer
    ''' <summary>
    ''' Shared filter text. Ejecuta_Proceso builds it with the name part, Calcular_Totales then
    ''' overwrites it without that part, and Exhibe_Cta reads whatever it holds last.
    ''' </summary>
    Dim strFiltro As String
    Dim strFilNombre As String
    ''' <summary>
    ''' Input key for the PLU, waiter and hour lookups. strCve is the input to Leer_Emp, which
    ''' returns its name in strNol.
    ''' </summary>
    Dim strClave As String
    Dim strClaveX As String
    Dim strLinea As String
    Dim strNombre As String
    Dim strPlu94 As String
    Dim strPtr As String
    Dim strCve As String
    Dim strNomMro As String
    Dim strNomHor As String
    Dim strPrm As String
    Dim strNoc As String
    Dim strNol As String
    Dim strFilLoc As String
    Dim strFilSpl As String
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
    Dim Dg As DataGridTableStyle
    ''' <summary>
    ''' Stays True until Load has reset the filters, so the TextChanged raised by clearing txtLoc
    ''' does not start a database reload.
    ''' </summary>
    Dim bLoad As Boolean = True
#Region " Código generado por el Diseñador de Windows Forms "

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

#End Region

    ''' <summary>
    ''' Order matters here. The filters are cleared while bLoad is True, the data is fetched and the
    ''' names filled, and only then are the tooltips, the fixed table style and the sizing applied.
    ''' </summary>
    Private Sub frmCnt_ConsultaLoc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim claRsz As New claseResizeForm

        modClaveDep = ""

        Call Inicializar_filtros()
        bLoad = False
        Call Exhibe_grid()
        Call Cargar_Grid()
        Call Tool_tips()
        modStrSort = ""
        ' Relies on a table style defined at design time. Sorting is turned off on it after the
        ' data is bound.
        Dg = grdPlu.TableStyles(0)
        Me.Text = "Sistema Auditoría de Ventas - Consultar Cuentas Divididas    " & modNumLoc.Trim & " " & modNomLoc.Trim
        Dg.AllowSorting = False
        lblVta.Text = modDatVenta.ToShortDateString

        claRsz.ResizeForm(Me, mWidht, mHeight)
        ' The grid is stored in the module variable before ResizeGrid, which takes no argument.
        mGrd = Me.grdPlu
        claRsz.ResizeGrid()
        Call Me.CenterToScreen()

        Dim ofrmLogo As New claseLogoSierra
        Call ofrmLogo.clase_ExhibeLogo()
        ' The logo image and the icon each have their own Try, so a failure in one leaves the
        ' other in place and the form still opens.
        Try
            PicLogo.Image = ofrmLogo.clase_picLogo1c
        Catch ex As Exception

        End Try
        Try
            Me.Icon = ofrmLogo.clase_icon
        Catch ex As Exception

        End Try
        txtNombre.Focus()
    End Sub

    ''' <summary>
    ''' Unlike the name and split filters, a location change refetches vwSpl and resolves the
    ''' employee names again before refiltering. Exhibe_grid builds a fresh unfiltered view, so
    ''' Cargar_Grid's index loop lines up with the table rows.
    ''' </summary>
    Private Sub txtLoc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLoc.TextChanged
        If bLoad = True Then
            Exit Sub
        End If
        Cursor.Current = Cursors.WaitCursor
        strFilLoc = "(aLoc = " & PreparaStr(txtLoc.Text) & ")"
        Exhibe_grid()
        Cargar_Grid()
        Call Procesa_grid()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub txtNombre_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged
        Procesa_grid()
    End Sub

    Private Sub chkSpl_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSpl.CheckedChanged
        Procesa_grid()
    End Sub

    ''' <summary>
    ''' A click or double-click highlights the whole current row. Nothing happens while the grid has
    ''' no current row (-1).
    ''' </summary>
    Private Sub grdPlu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdPlu.DoubleClick, grdPlu.Click
        If grdPlu.CurrentRowIndex <> -1 Then
            grdPlu.Select(grdPlu.CurrentRowIndex)
        End If
    End Sub

    ''' <summary>
    ''' Applies the combined filter to the existing view, rebinds the grid, refreshes the count and
    ''' totals, and moves the selection to the first visible row.
    ''' </summary>
    Private Sub Procesa_grid()
        Call Ejecuta_Proceso()
        grdPlu.DataSource = davPlu
        Call Calcular_Totales()
        If grdPlu.CurrentRowIndex <> -1 Then
            grdPlu.Select(0)
        End If
    End Sub

    ''' <summary>
    ''' Builds the RowFilter from the non-empty inputs, joined with AND. For example, location "5"
    ''' with the checkbox ticked and no name gives "(aLoc = '5') AND (aSpl = 's')". An empty name or
    ''' location adds nothing, and an unticked box drops the split condition. The result is also
    ''' copied to modStrFiltro for use outside this form.
    ''' </summary>
    Private Sub Ejecuta_Proceso()
        strFilNombre = "(aNoc LIKE '*" & EscapaLike(Me.txtNombre.Text) & "*')"
        strFilLoc = "(aLoc = " & PreparaStr(Me.txtLoc.Text) & ")"
        strFilSpl = "(aSpl = " & PreparaStr("s") & ")"
        strFiltro = ""
        If Me.txtNombre.Text <> "" Then
            If strFiltro = "" Then
                strFiltro = strFilNombre
            Else
                strFiltro = strFiltro & " AND " & strFilNombre
            End If
        End If
        If Me.txtLoc.Text <> "" Then
            If strFiltro = "" Then
                strFiltro = strFilLoc
            Else
                strFiltro = strFiltro & " AND " & strFilLoc
            End If
        End If
        If Me.chkSpl.Checked = True Then
            If strFiltro = "" Then
                strFiltro = strFilSpl
            Else
                strFiltro = strFiltro & " AND " & strFilSpl
            End If
        End If
        davPlu.RowFilter = strFiltro
        modStrFiltro = strFiltro
    End Sub

    Private Sub Inactivar_campos()
        Me.grdPlu.Enabled = False

        Me.ImprimirToolStripButton.Enabled = False

    End Sub

    ''' <summary>
    ''' Indexes the filtered view, not the table, so the values match the row the user sees.
    ''' CurrentRowIndex must not be -1.
    ''' </summary>
    Private Sub Asigna_campos()
        modClavePlu = Me.davPlu(grdPlu.CurrentRowIndex)("aCve").ToString.Trim
        modNombrePlu = Me.davPlu(grdPlu.CurrentRowIndex)("aDes").ToString.Trim
        modUrl = Me.davPlu(grdPlu.CurrentRowIndex)("aUrl").ToString.Trim
    End Sub

    Private Sub Tool_tips()
        Me.ToolTip1.SetToolTip(Me.grdPlu, "Doble click en registro para insertar" & Chr(13) & _
        "Click en columna para ordenar")
    End Sub

    ''' <summary>
    ''' Replaces dasPlu, datPlu and davPlu with a new fetch ordered by aMea, aPtr, aPlu, aHor. The
    ''' new default view has no RowFilter. Errors are shown in a message box and the connection is
    ''' closed in every case.
    ''' </summary>
    Private Sub Exhibe_grid()
        Try
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()
            strPlu = "SELECT * FROM vwSpl " _
                + "ORDER BY aMea, aPtr, aPlu, aHor"
            dapPlu.SelectCommand = New SqlCommand(strPlu, cnnBDAvt)
            dasPlu = New DataSet
            dapPlu.Fill(dasPlu, "tabPlu")
            datPlu = dasPlu.Tables("tabPlu")
            If dasPlu IsNot Nothing Then
                davPlu = New DataView
                davPlu = dasPlu.Tables("tabPlu").DefaultView
                grdPlu.DataSource = davPlu
                If grdPlu.CurrentRowIndex <> -1 Then
                    grdPlu.Select(0)
                End If
            End If
        Catch er As Exception
            MessageBox.Show(er.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapPlu.Dispose()
            dasPlu.Dispose()
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' For each row, the employee keys in aMea and aGer are looked up and their names are written
    ''' into aNomMro and aNomGte in the table itself. Each row has its own Try, so one bad row shows
    ''' a message and the loop goes on.
    ''' </summary>
    Private Sub Cargar_Grid()
        If davPlu.Count <= 0 Then
            Exit Sub
        End If
        Call Calcular_Totales()
        ' These three connections stay open for the whole loop and are closed after it. Only
        ' cnnBDEmp is used by Leer_Emp here.
        cnnBDAvtMro.ConnectionString = modstrcnnBDAvt
        cnnBDAvtMro.Open()
        cnnBDAvtHor.ConnectionString = modstrcnnBDAvt
        cnnBDAvtHor.Open()
        cnnBDEmp.ConnectionString = modstrcnnBDAvt
        cnnBDEmp.Open()
        ' Loops by davPlu.Count but reads dasPlu rows by index. The two line up because
        ' Exhibe_grid has just built an unfiltered view.
        For intI = 0 To davPlu.Count - 1
            Try       'Try para la fila
                dr1 = dasPlu.Tables("tabPlu").Rows(intI)
                Try
                    Try
                        strClave = dr1("aPlu").Trim
                    Catch ex As Exception
                        strClave = ""
                    End Try
                    Try
                        ' A DBNull key fails the cast to String and becomes "". ValorParametro
                        ' then sends DBNull, no AvtEmp row matches, and the name written is "".
                        strCve = dr1("aMea")
                    Catch ex As Exception
                        strCve = ""
                    End Try
                    Call Leer_Emp()
                    dr1("aNomMro") = strNol
                    Try
                        strCve = dr1("aGer")
                    Catch ex As Exception
                        strCve = ""
                    End Try
                    Call Leer_Emp()
                    dr1("aNomGte") = strNol
                Catch er2 As Exception
                    MessageBox.Show(er2.Message.ToString)
                End Try
            Catch er1 As Exception
                MessageBox.Show(er1.Message.ToString)
            End Try
        Next

        cnnBDAvtMro.Close()
        cnnBDAvtMro.Dispose()
        cnnBDAvtHor.Close()
        cnnBDAvtHor.Dispose()
        cnnBDEmp.Close()
        cnnBDEmp.Dispose()
    End Sub

    ''' <summary>
    ''' Loads the vwCtaTem rows whose aPtr equals strPtr, then sums aImp under whatever strFiltro
    ''' currently holds. A failed fill or no matching rows leaves decTotCta at 0.
    ''' </summary>
    Private Sub Exhibe_Cta()
        Try
            strCta = "SELECT * FROM vwCtaTem WHERE aPtr = @Ptr"
            dapCta.SelectCommand = New SqlCommand(strCta, cnnBDAvtCta)
            dapCta.SelectCommand.Parameters.AddWithValue("@Ptr", ValorParametro(strPtr))
            dasCta = New DataSet
            dapCta.Fill(dasCta, "tabCta")
            datCta = dasCta.Tables("tabCta")
            If dasCta IsNot Nothing Then
                davCta = New DataView
                davCta = dasCta.Tables("tabCta").DefaultView
            End If
        Catch er As Exception
            MessageBox.Show(er.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCta.Dispose()
            dasCta.Dispose()
        End Try
        'Calcular totales
        Try
            decTotCta = datCta.Compute("SUM(aImp)", strFiltro)
        Catch ex As Exception
            decTotCta = 0.0
        End Try
    End Sub

    ''' <summary>
    ''' The sums cover only the location and split conditions, so the quantity and amount totals
    ''' ignore the name filter. lblReg, however, counts the rows of davPlu, which does apply it.
    ''' </summary>
    Private Sub Calcular_Totales()
        'Calcular totales 
        If Me.txtLoc.Text = "" Then
            strFiltro = ""
        Else
            strFiltro = strFilLoc
        End If
        If Me.chkSpl.Checked = True Then
            If strFiltro = "" Then
                strFiltro = strFilSpl
            Else
                strFiltro = strFiltro & " AND " & strFilSpl
            End If
        End If
        Try
            ' When no row matches, Compute returns DBNull and the conversion to Decimal throws, so
            ' the catch sets the total to 0.
            decTot = datPlu.Compute("SUM(aCan)", strFiltro)
        Catch ex As Exception
            decTot = 0.0
        End Try
        Try
            decTotVta = datPlu.Compute("SUM(aImp)", strFiltro)
        Catch ex As Exception
            decTotVta = 0.0
        End Try
        Me.lblReg.Text = Me.davPlu.Count.ToString
        Me.lblCan.Text = Format(decTot, "#,##0").ToString
        Me.lblImp.Text = Format(decTotVta, "#,##0.00").ToString
    End Sub

    ''' <summary>
    ''' Scans the file for a line whose first five characters, trimmed, equal strClave. The name is
    ''' taken from characters 20 to 43. If no line matches, strNombre stays "". The file is opened
    ''' with the fixed file number 1.
    ''' </summary>
    Private Sub LeerNombre_Plu()
        strNombre = ""
        Try
            FileOpen(1, mstrPathAvt & "\" & strPluToCsv, OpenMode.Input)
            While Not EOF(1)
                strLinea = LineInput(1)
                intK = Val(Mid(strLinea, 1, 1))
                strClaveX = Mid(strLinea, 1, 5)
                If strClave.Trim = strClaveX.Trim Then
                    strNombre = Mid(strLinea, 20, 24).Trim
                    FileClose(1)
                    Exit Sub
                End If
                intLinea = intLinea + 1
            End While
        Catch er As Exception
            MessageBox.Show(er.Message)
        Finally
            FileClose(1)
        End Try

    End Sub

    ''' <summary>
    ''' Uses cnnBDAvtMro, which must already be open, as it is only inside Cargar_Grid. The name is
    ''' the second column of the AvtEmp row. strNomMro is not reset first, so a key with no row
    ''' keeps the previous name.
    ''' </summary>
    Private Sub LeerNombre_Mesero()
        Try
            strMro = "SELECT * FROM AvtEmp WHERE AvtEmp_Cve = @Cve"
            cmdMro = New SqlCommand(strMro, cnnBDAvtMro)
            cmdMro.Parameters.AddWithValue("@Cve", ValorParametro(strClave))
            dapMro.SelectCommand = New SqlCommand(strMro, cnnBDAvtMro)
            darMro = cmdMro.ExecuteReader
            If darMro.HasRows Then
                If darMro.Read Then
                    Try
                        strNomMro = darMro.GetString(1).Trim
                    Catch ex As Exception
                        strNomMro = ""
                    End Try
                End If
            End If
        Catch er As Exception
            MessageBox.Show(er.Message.ToString)
        Finally
            cmdMro.Dispose()
            dapMro.Dispose()
            If darMro IsNot Nothing Then darMro.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Works like LeerNombre_Mesero, against AvtHor on cnnBDAvtHor. strNomHor keeps its prior value
    ''' when no row matches.
    ''' </summary>
    Private Sub LeerNombre_Hora()
        Try
            strHor = "SELECT * FROM AvtHor WHERE AvtHor_Cve = @Cve"
            cmdHor = New SqlCommand(strHor, cnnBDAvtHor)
            cmdHor.Parameters.AddWithValue("@Cve", ValorParametro(strClave))
            dapHor.SelectCommand = New SqlCommand(strHor, cnnBDAvtHor)
            darHor = cmdHor.ExecuteReader
            If darHor.HasRows Then
                If darHor.Read Then
                    Try
                        strNomHor = darHor.GetString(1).Trim
                    Catch ex As Exception
                        strNomHor = ""
                    End Try
                End If
            End If
        Catch er As Exception
            MessageBox.Show(er.Message.ToString)
        Finally
            cmdHor.Dispose()
            dapHor.Dispose()
            If darHor IsNot Nothing Then darHor.Close()
        End Try
    End Sub

    Private Sub Inicializar_filtros()
        Me.txtNombre.Text = ""
        Me.txtLoc.Text = ""
        Me.chkSpl.Checked = False
    End Sub

    ''' <summary>
    ''' Turns text into a literal for a filter or SQL string. Blank gives NULL, otherwise quotes are
    ''' doubled and the trimmed text is wrapped, so "O'Hara " becomes 'O''Hara'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            PreparaStr = "NULL"
        Else
            strValor = Replace(strValor, "'", "''")
            PreparaStr = "'" & strValor.Trim & "'"
        End If
    End Function

    Private Function ValorParametro(ByVal strValor As String) As Object
        If strValor Is Nothing OrElse strValor.Trim = "" Then
            ValorParametro = DBNull.Value
        Else
            ValorParametro = strValor.Trim
        End If
    End Function

    ''' <summary>
    ''' Reads the parameter row by column position (7 to 11) into module variables, with a default
    ''' for each unreadable column. modVecSup keeps its earlier value and shows a message if column
    ''' 11 fails. bolExisteRegistro is True only when a row was read.
    ''' </summary>
    Private Sub Leer_Parametros()
        Try
            bolExisteRegistro = False
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()
            strPrm = "SELECT * FROM AvtPrm WHERE AvtPrm_Cve = " + PreparaStr(strClavePrm)
            cmdAvt = New SqlCommand(strPrm, cnnBDAvt)
            dapAvt.SelectCommand = New SqlCommand(strPrm, cnnBDAvt)
            darAvt = cmdAvt.ExecuteReader
            If darAvt.HasRows Then
                If darAvt.Read Then
                    Try
                        modVecAvt = darAvt.GetString(7)
                    Catch ex As Exception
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
                        modVecSup = darAvt.GetString(11).Trim
                    Catch er As Exception
                        MessageBox.Show(er.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                    bolExisteRegistro = True
                End If
            End If
        Catch er As Exception
            MessageBox.Show(er.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdAvt.Dispose()
            dapAvt.Dispose()
            If darAvt IsNot Nothing Then darAvt.Close()
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Needs cnnBDEmp to be open. It resets strNol and bolExisteEmp, then sets strNol from the
    ''' second column of the matching AvtEmp row. A missing row, a null name or an error leaves
    ''' strNol as "".
    ''' </summary>
    Private Sub Leer_Emp()
        Try
            strNol = ""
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
                    bolExisteEmp = True
                End If
                bolExisteEmp = True
            End If
        Catch er As Exception
            MessageBox.Show(er.Message.ToString)
        Finally
            cmdEmp.Dispose()
            dapEmp.Dispose()
            If darEmp IsNot Nothing Then darEmp.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Picks the header set from single characters of the modVecAvt flag string. A "1" at position
    ''' 22 selects set 0. Otherwise a "1" at position 5 selects set 1, and anything else selects set
    ''' 0. A string shorter than the position gives "" from Mid, so it counts as not set.
    ''' </summary>
    Private Sub Asignar_Encabezado()
        Try
            If Mid(modVecAvt, 22, 1) = "1" Then '2a Suc
                modEmp2 = modEmp0.Trim
                modDom2 = modDom0.Trim
                modCol2 = modCol0.Trim
                modCiu2 = modCiu0.Trim
                modRfc2 = modRfc0.Trim
            Else
                If Mid(modVecAvt, 5, 1) = "1" Then    'info fiscal en cancelación es 1er suc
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
    ''' Publishes the current view, date, location label and header fields through module variables,
    ''' then shows frmAvt_ImpReportes modally. The printed rows are the ones currently filtered in
    ''' davPlu.
    ''' </summary>
    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click
        Cursor.Current = Cursors.WaitCursor
        modRep = 70         'Auditoría cuentas divididas
        Try
            Call Asignar_Encabezado()
            modLoca = txtLoc.Text
            ' An empty location stays empty, so the report and the security text show no "Loc:"
            ' label.
            If modLoca <> "" Then
                modLoca = "Loc: " & modLoca
            End If
            modDataView = davPlu
            modFecha = modDatVenta.ToShortDateString
            Dim frmRptGral As New frmAvt_ImpReportes
            frmRptGral.ShowDialog()
            frmRptGral.Dispose()
            ' The security record is written only after the report dialog closes. Any exception in
            ' this block skips it and shows the error.
            strTipo = "R"
            strActividad = "Reporte: Auditoría de cuentas divididas " & modDatVenta.ToShortDateString & "   " & modLoca
            Call Registra_seguridad()
        Catch er As Exception
            MessageBox.Show(er.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Cursor.Current = Cursors.Default
    End Sub

End Class
