' Shows a filterable catalog of PLU codes and prints it. The codes are read once from the vwCpc
' view into a DataView that is bound to the grid. After loading, each change to a filter control
' runs Procesa_grid, which rebuilds the RowFilter, rebinds the grid and recounts the visible codes
' by level. State is shared with the rest of the program through module-level variables: the
' filter string, the chosen key and name, the level counts and the report parameters. Filter
' events are ignored while bLoad is True, so the initial filter values cannot trigger filtering
' before the data exists.
Option Explicit On 

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Drawing.Color
Imports System.Drawing.Printing
Imports CrystalDecisions.Reporting
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Security.Cryptography

Public Class frmAvt_ConsultarCatPlus
    Inherits System.Windows.Forms.Form
    Dim claExhibeLogo As New claseExhibeLogo
    Dim cnnBDAvt As New SqlConnection
    Dim cnnBDAvtCdxIns As New SqlConnection
    Dim cnnBDAvtCdx As New SqlConnection
    Dim dapIns As New SqlDataAdapter
    Dim dasIns As New DataSet
    Dim cmdIns As New SqlCommand
    Dim strIns As String
    Dim davIns As New DataView
    Dim datIns As New DataTable
    Dim dapCdxIns As New SqlDataAdapter
    Dim dasCdxIns As New DataSet
    Dim cmdCdxIns As New SqlCommand
    Dim strCdxIns As String
    Dim davCdxIns As New DataView
    Dim datCdxIns As New DataTable
    Dim dapGpo As New SqlDataAdapter
    Dim cmdGpo As New SqlCommand
    Dim darGpo As SqlDataReader
    Dim dasGpo As New DataSet
    Dim strGpo As String
    Dim claRegSeg As New claseRegistraSeguridad
    Dim dr1, dr2 As DataRow
    Dim intI, intJ, intReg As Integer
    Dim strGpoDes, strNomImg As String
    ''' <summary>
    ''' Clause fragments kept between calls; Ejecuta_Proceso rebuilds all of them on every run.
    ''' </summary>
    Dim strFiltro, strFilNombre, strFilTip, strFilGpo, strFilSel, strFilPlu, strFilMod, strFilPag, strFilCat As String
    ''' <summary>
    ''' Row counts per code level (one, two, three, or more characters), recomputed by
    ''' Calcular_totales.
    ''' </summary>
    Dim intSup, intCat, intSub, intPlu As Integer
    ''' <summary>
    ''' Stays True while Inicializar_filtros sets the controls at load, so their Changed events do
    ''' not filter a view that has not been filled yet.
    ''' </summary>
    Dim bLoad As Boolean = True
#Region " Código generado por el Diseñador de Windows Forms "

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

#End Region

    Private Sub frmPru_ConsultaInsumos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Clears any key left from an earlier use of the form, so nothing counts as chosen until a
        ' row is assigned.
        modClaveIns = ""
        Inicializar_filtros()

        ' The order matters here: the flag is cleared only after the filters are set, and the grid
        ' is filled before the totals are counted.
        bLoad = False
        Exhibe_grid()
        Calcular_totales()
        Tool_tips()
        modStrSort = ""
        strGpoDes = ""

        Dim objResizeForm As New claseResizeForm()
        objResizeForm.ResizeForm(Me, mWidht, mHeight)
        mGrd = grdIns
        objResizeForm.ResizeGrid()
        Me.CenterToScreen()

        '** Exhibir logo
        Dim objLogoSierra As New claseLogoSierra
        objLogoSierra.clase_ExhibeLogo()
        ' The logo and icon are each loaded in their own empty Catch, so a failure to load either
        ' one does not stop the form from opening.
        Try
            PicLogo.Image = objLogoSierra.clase_picLogo1c
        Catch exc As Exception
        End Try
        Try
            Me.Icon = objLogoSierra.clase_icon
        Catch exc As Exception
        End Try

        txtNombre.Focus()
    End Sub
    Private Sub txtNombre_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged
        If Not bLoad Then Procesa_grid()
    End Sub
    Private Sub ctxtPluIni_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctxtPluIni.TextChanged
        If Not bLoad Then Procesa_grid()
    End Sub
    Private Sub ctxtPluFin_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctxtPluFin.TextChanged
        If Not bLoad Then Procesa_grid()
    End Sub
    Private Sub rad1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rad1.CheckedChanged
        If Not bLoad Then Procesa_grid()
    End Sub
    Private Sub rad2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rad2.CheckedChanged
        If Not bLoad Then Procesa_grid()
    End Sub
    Private Sub radP1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radP1.CheckedChanged
        If Not bLoad Then Procesa_grid()
    End Sub
    Private Sub radP2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radP2.CheckedChanged
        If Not bLoad Then Procesa_grid()
    End Sub
    Private Sub radC1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radC1.CheckedChanged
        If Not bLoad Then Procesa_grid()
    End Sub
    Private Sub radC2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radC2.CheckedChanged
        If Not bLoad Then Procesa_grid()
    End Sub

    ''' <summary>
    ''' Both click and double-click highlight the whole current row; nothing is selected when the
    ''' grid has no current row (-1).
    ''' </summary>
    Private Sub grdIns_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdIns.Click, grdIns.DoubleClick
        If grdIns.CurrentRowIndex <> -1 Then grdIns.Select(grdIns.CurrentRowIndex)
    End Sub
    Private Sub Procesa_grid()
        Ejecuta_Proceso()
        ' The grid is rebound after the RowFilter changes so it shows only the rows that passed
        ' the new filter.
        grdIns.DataSource = davIns
        ' With zero visible rows there is no current row, so only the selection is skipped; the
        ' totals are always recalculated.
        Calcular_totales()
        If grdIns.CurrentRowIndex <> -1 Then
            grdIns.Select(0)
        End If
    End Sub
    ''' <summary>
    ''' Builds a DataView filter by joining clauses with AND. The PLU range clause is always
    ''' included. The name clause is added only when text is typed. The other clauses depend on the
    ''' radio buttons. With the defaults the filter is just "(aPlu &gt;= '1' AND aPlu &lt;=
    ''' '99999')".
    ''' </summary>
    Private Sub Ejecuta_Proceso()
        strFilNombre = "(aNol LIKE '*" + EscapaLike(txtNombre.Text) + "*')"
        ' A blank range box becomes the literal NULL instead of a quoted value (see PreparaStr).
        strFilPlu = "(aPlu >= " + PreparaStr(ctxtPluIni.Text) + " AND aPlu <= " + PreparaStr(ctxtPluFin.Text) + ")"
        strFilMod = "(aMo1 <> " + PreparaStr(0) + " AND aMo2 <> " + PreparaStr(0) + ")"
        strFilPag = "(aSup <> " + PreparaStr(9) + ")"
        strFilCat = "(aLen <> " + PreparaStr(5) + ")"
        strFiltro = ""
        If txtNombre.Text <> "" Then strFiltro = strFilNombre
        If strFiltro = "" Then strFiltro = strFilPlu Else strFiltro = strFiltro + " AND " + strFilPlu
        ' Unless rad1 is checked, rows whose aMo1 or aMo2 equals '0' are excluded.
        If rad1.Checked = False Then
            If strFiltro = "" Then strFiltro = strFilMod Else strFiltro = strFiltro + " AND " + strFilMod
        End If
        ' Unless radP1 is checked, rows whose aSup is '9' are excluded; the clause is added only
        ' when radC1 is checked to exclude aLen '5'.
        If radP1.Checked = False Then
            If strFiltro = "" Then strFiltro = strFilPag Else strFiltro = strFiltro + " AND " + strFilPag
        End If
        If radC1.Checked = True Then
            If strFiltro = "" Then strFiltro = strFilCat Else strFiltro = strFiltro + " AND " + strFilCat
        End If
        davIns.RowFilter = strFiltro
        ' The filter text is also published to the module variable for use by other code.
        modStrFiltro = strFiltro
    End Sub
    Private Sub Inactivar_campos()
        grdIns.Enabled = False
    End Sub
    Private Sub Asigna_campos()
        ' Reads the row through davIns by the grid's row index, so the grid must be bound to
        ' davIns at the time of the call.
        modClaveIns = davIns(grdIns.CurrentRowIndex)("aPlu").ToString.Trim
        modClaveNom = davIns(grdIns.CurrentRowIndex)("aNol").ToString.Trim
    End Sub
    Private Sub Tool_tips()
        ToolTip1.SetToolTip(grdIns, "Doble click en registro para insertar" + Chr(13) + "Click en columna para ordenar")
    End Sub
    Private Sub Exhibe_grid()
        Try
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()
            ' All rows are loaded once, ordered by aPlu; later filtering works on this in-memory
            ' table and does not query the database again.
            strIns = "SELECT * FROM vwCpc " + " ORDER BY aPlu"
            dapIns.SelectCommand = New SqlCommand(strIns, cnnBDAvt)
            dasIns = New DataSet
            dapIns.Fill(dasIns, "grdIns")
            datIns = dasIns.Tables("grdIns")
            If Not dasIns Is Nothing Then
                davIns = New DataView
                davIns = dasIns.Tables("grdIns").DefaultView
                grdIns.DataSource = davIns
                ' Row 0 is highlighted only when the grid has a current row, so an empty result
                ' selects nothing.
                If grdIns.CurrentRowIndex <> -1 Then grdIns.Select(0)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapIns.Dispose()
            dasIns.Dispose()
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()
        End Try
    End Sub
    Private Sub Inicializar_filtros()
        txtNombre.Text = ""
        ctxtPluIni.Text = "1".PadRight(5)
        ' The lower bound becomes "1" padded with spaces, which PreparaStr trims. The upper bound
        ' becomes "99999", so the default range covers codes up to five digits.
        ctxtPluFin.Text = "9".PadRight(5).Replace(" ", "9")
        rad1.Checked = True
        radP1.Checked = True
        radC2.Checked = True
    End Sub
    ''' <summary>
    ''' Classifies each visible row by the trimmed length of aPlu. For example, "1" counts as a
    ''' super level, "12" as a category, "123" as a subcategory, and "12345" falls into the PLU
    ''' count. With zero visible rows the loop does not run and every count shows 0.
    ''' </summary>
    Private Sub Calcular_totales()
        intSup = 0 : intCat = 0 : intSub = 0 : intPlu = 0
        intJ = Val(davIns.Count.ToString)
        For intI = 1 To intJ
            ' The loop moves the grid cursor through every row and unselects each one, which
            ' leaves the last row current; the block at the end returns the cursor to row 0.
            grdIns.CurrentRowIndex = intI - 1
            grdIns.UnSelect(grdIns.CurrentRowIndex)
            strIns = davIns(grdIns.CurrentRowIndex)("aPlu").ToString.Trim
            If Len(strIns) = 1 Then
                intSup = intSup + 1
            ElseIf Len(strIns) = 2 Then
                intCat = intCat + 1
            ElseIf Len(strIns) = 3 Then
                intSub = intSub + 1
            Else
                intPlu = intPlu + 1
            End If
        Next intI
        lblTot.Text = davIns.Count.ToString
        lblSup.Text = Format(intSup, "###0").ToString
        lblCat.Text = Format(intCat, "###0").ToString
        lblSub.Text = Format(intSub, "###0").ToString
        lblPlu.Text = Format(intPlu, "###0").ToString

        ' Copies the counts into module variables so the report form can read them.
        mSup = intSup : mCat = intCat : mSub = intSub : mPlu = intPlu    'Para uso de reportes

        If grdIns.CurrentRowIndex <> -1 Then
            grdIns.CurrentRowIndex = 0
            grdIns.Select(grdIns.CurrentRowIndex)
        End If
    End Sub
    ''' <summary>
    ''' Turns a value into a quoted literal for a filter expression. Single quotes are doubled, so
    ''' O'Neil becomes 'O''Neil'. A blank or whitespace-only value returns NULL without quotes.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            Return "NULL"
        Else
            strValor = Replace(strValor, "'", "''")
            Return "" + "'" + strValor.Trim + "'"
        End If
    End Function
    ''' <summary>
    ''' Chooses which header set the report uses from flags in modVecAvt. If the flag at position 22
    ''' is "1", set 0 is used. Otherwise, if the flag at position 5 is "1", set 1 is used. In all
    ''' other cases set 0 is used. Any exception is swallowed, leaving the previous header values in
    ''' place.
    ''' </summary>
    Private Sub Asignar_Encabezado()
        ' Asignación de datos de encabezado.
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
        Catch exc As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Resets all filters to their defaults and refilters at once. bLoad is already False here, so
    ''' each control change in Inicializar_filtros also runs Procesa_grid before the final explicit
    ''' call.
    ''' </summary>
    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Inicializar_filtros()
        Procesa_grid()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Asignar_Encabezado()                                                                'Asigna encabezado
        Dim objForma As Form
        modLoca = "" : modFecha = modDatVenta.ToShortDateString
        ' Hands the currently filtered davIns to the report form, so the printout matches the rows
        ' shown in the grid.
        modRep = 56 : modDataView = davIns
        objForma = New frmAvt_ImpReportes
        ' The report dialog is modal, so the activity is logged only after it closes.
        objForma.ShowDialog()
        objForma.Dispose()
        ' The activity type and text are set just before Registra_seguridad is called.
        strTipo = "R" : strActividad = "Reporte: Catálogo de plus."
        Registra_seguridad()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
End Class
