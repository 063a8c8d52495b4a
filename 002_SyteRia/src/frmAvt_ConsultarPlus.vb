' Runs a lookup window over the catalogue view vwCat: on load it reads every row into one
' DataTable, binds the grid to that table's default DataView, and afterwards narrows that view
' only through RowFilter as the name and code-range boxes change. Each refilter rebinds the grid
' and recounts the visible codes by their trimmed length, copying the counts to shared module
' fields for reports. Double-clicking a row, or pressing Insert, writes its code and name to
' modClaveIns and modClaveNom and closes the form. Printing hands the filtered view to the report
' form under report number 55.
Imports System.Data.SqlClient

Public Class frmAvt_ConsultarPlus
    Inherits System.Windows.Forms.Form

    ' Declaracion de objetos publicos
    Dim claExhibeLogo As New claseExhibeLogo
    Dim cnnBDAvt As New SqlConnection
    'Objetos para manejar los insumos del grid
    Dim cnnBDAvtCdxIns As New SqlConnection
    Dim cnnBDAvtCdx As New SqlConnection
    Dim dapIns As New SqlDataAdapter
    Dim dasIns As New DataSet
    Dim cmdIns As New SqlCommand
    ''' <summary>
    ''' Holds the SQL text while loading, then is reused by Calcular_totales for each row's trimmed
    ''' code.
    ''' </summary>
    Dim strIns As String
    Dim davIns As New DataView
    Dim datIns As New DataTable
    'Objetos para manejar los insumos del grid Cadena
    Dim dapCdxIns As New SqlDataAdapter
    Dim dasCdxIns As New DataSet
    Dim cmdCdxIns As New SqlCommand
    Dim strCdxIns As String
    Dim davCdxIns As New DataView
    Dim datCdxIns As New DataTable
    'Objetos de tabla de grupos
    Dim dapGpo As New SqlDataAdapter
    Dim cmdGpo As New SqlCommand
    Dim darGpo As SqlDataReader
    Dim dasGpo As New DataSet
    Dim strGpo As String
    Dim claRegSeg As New claseRegistraSeguridad


    Dim dr1, dr2 As DataRow
    Dim intI, intJ, intReg As Integer
    Dim strGpoDes, strNomImg As String
    Dim strFiltro As String
    Dim strFilNombre, strFilTip, strFilGpo, strFilSel, strFilPlu, strFilMod, strFilPag, strFilCat As String

    ''' <summary>
    ''' Counters per code length: one, two, three, and any other length.
    ''' </summary>
    Dim intSup, intCat, intSub, intPlu As Integer
    ''' <summary>
    ''' Stays True until the filter boxes have their defaults, so the TextChanged events those
    ''' assignments raise do not filter a view that has not been loaded yet.
    ''' </summary>
    Dim Bload As Boolean = True

    Private Sub frmPru_ConsultaInsumos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Cleared first so that a caller sees an empty code if the form closes without a row being
        ' picked.
        modClaveIns = ""
        Inicializar_filtros()

        Bload = False
        Exhibe_grid()

        ' Gives the totals for the whole, still unfiltered catalogue.
        Calcular_totales()
        Tool_tips()
        modStrSort = ""
        strGpoDes = ""
        ' When modStaRep is 1 the form can only be browsed; Insert is disabled, though
        ' double-click still picks a row.
        If modStaRep = 1 Then
            InsertarToolStripButton1.Enabled = False
        End If
        Dim objResize As New claseResizeForm
        objResize.ResizeForm(Me, mWidht, mHeight)
        mGrd = grdIns
        objResize.ResizeGrid()
        Me.CenterToScreen()

        Dim objLogoSierra As New claseLogoSierra
        objLogoSierra.clase_ExhibeLogo()
        Try
            Me.PicLogo.Image = objLogoSierra.clase_picLogo1c
        Catch ex As Exception
        End Try
        Try
            Me.Icon = objLogoSierra.clase_icon
        Catch ex As Exception
        End Try

        txtNombre.Focus()
    End Sub

    Private Sub txtNombre_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged
        If Bload = True Then
            Exit Sub
        End If
        Procesa_grid()
    End Sub

    Private Sub ctxtPluIni_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctxtPluIni.TextChanged
        If Bload = True Then
            Exit Sub
        End If
        Procesa_grid()
    End Sub

    Private Sub ctxtPluFin_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctxtPluFin.TextChanged
        If Bload = True Then
            Exit Sub
        End If
        Procesa_grid()
    End Sub


    Private Sub rad1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Bload = True Then
            Exit Sub
        End If
        Procesa_grid()
    End Sub

    Private Sub rad2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Bload = True Then
            Exit Sub
        End If
        Procesa_grid()
    End Sub

    Private Sub radP1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Bload = True Then
            Exit Sub
        End If
        Procesa_grid()
    End Sub

    Private Sub radP2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Bload = True Then
            Exit Sub
        End If
        Procesa_grid()
    End Sub

    Private Sub radC1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Bload = True Then
            Exit Sub
        End If
        Procesa_grid()
    End Sub
    Private Sub radC2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Bload = True Then
            Exit Sub
        End If
        Procesa_grid()
    End Sub

    Private Sub grdIns_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdIns.Click
        If grdIns.CurrentRowIndex <> -1 Then
            ' Highlights the whole current row, not just the clicked cell.
            grdIns.Select(grdIns.CurrentRowIndex)
        End If
    End Sub

    Private Sub grdIns_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdIns.DoubleClick
        If grdIns.CurrentRowIndex <> -1 Then
            ' The grid shows davIns directly, so the grid's current row index also addresses that
            ' row in the view.
            Asigna_campos()
            Me.Close()
        End If
    End Sub

    Private Sub Procesa_grid()
        Ejecuta_Proceso()
        ' A new binding rebuilds the grid's rows; a refiltered view keeps the old row count under Mono.
        grdIns.DataSource = Nothing
        grdIns.DataSource = davIns
        ' Totals are recomputed for every filter, so one that matches no rows gives zeros.
        Calcular_totales()
    End Sub

    Private Sub Ejecuta_Proceso()
        strFilNombre = "(aNol LIKE '*" & EscapaLike(txtNombre.Text) & "*')"
        ' PreparaStr trims and quotes each bound, so the default "1    " becomes '1'. An empty box
        ' gives the word NULL in its place.
        strFilPlu = "(aPlu >= " & PreparaStr(ctxtPluIni.Text) & " AND aPlu <= " & PreparaStr(ctxtPluFin.Text) & ")"
        strFilMod = "(aMo1 <> " & PreparaStr(CStr(0)) & " AND aMo2 <> " & PreparaStr(CStr(0)) & ")"
        strFilPag = "(aSup <> " & PreparaStr(CStr(9)) & ")"
        strFilCat = "(aLen <> " & PreparaStr(CStr(5)) & ")"

        strFiltro = ""
        ' An empty name adds no name condition. With the defaults the filter is just "(aPlu >= '1'
        ' AND aPlu <= '99999')".
        If txtNombre.Text = "" Then
        Else
            strFiltro = strFilNombre
        End If

        If strFiltro = "" Then
            strFiltro = strFilPlu
        Else
            strFiltro = strFiltro & " AND " & strFilPlu
        End If

        davIns.RowFilter = strFiltro
        ' Published so other forms can reuse the current filter text.
        modStrFiltro = strFiltro
    End Sub

    Private Sub Inactivar_campos()
        grdIns.Enabled = False
        NuevoToolStripButton.Enabled = False
        InsertarToolStripButton1.Enabled = False
    End Sub

    Private Sub Asigna_campos()
        ' Throws when no row is current (index -1). The Insert handler relies on its catch to keep
        ' the form open in that case.
        modClaveIns = davIns.Item(grdIns.CurrentRowIndex).Item("aPlu").ToString.Trim
        modClaveNom = davIns.Item(grdIns.CurrentRowIndex).Item("aNol").ToString.Trim
    End Sub

    Private Sub Tool_tips()
        ToolTip1.SetToolTip(grdIns, "Doble click en registro para insertar" & Chr(13) & "Click en columna para ordenar")
    End Sub

    Private Sub Exhibe_grid()
        Try
            With cnnBDAvt
                ' The connection string comes from a shared module field.
                .ConnectionString = modstrcnnBDAvt
                .Open()
            End With

            'Instrucción para generar el Grid
            strIns = "SELECT * FROM vwCat "
            dapIns.SelectCommand = New SqlCommand(strIns, cnnBDAvt)
            dasIns = New DataSet
            ' Loads the whole view. All later narrowing is done in memory by the DataView, with no
            ' further queries.
            dapIns.Fill(dasIns, "grdIns")
            datIns = dasIns.Tables("grdIns")
            'Creamos la vista
            If Not dasIns Is Nothing Then
                davIns = New DataView
                davIns = dasIns.Tables("grdIns").DefaultView
                'Asigna la vista como DataSource del Grid
                grdIns.DataSource = davIns
            End If
        Catch excExcep As Exception
            ' On failure only the message is shown, and davIns stays the empty DataView it was
            ' created as.
            MessageBox.Show(excExcep.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapIns.Dispose()
            dasIns.Dispose()
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()
        End Try
    End Sub

    Private Sub Inicializar_filtros()
        txtNombre.Text = ""
        ' Setting these texts fires the TextChanged handlers. When called from the New button,
        ' Bload is False, so each assignment refilters the grid once more.
        ctxtPluIni.Text = "1    "
        ctxtPluFin.Text = "99999"
    End Sub

    Private Sub Calcular_totales()
        intSup = 0
        intCat = 0
        intSub = 0
        intPlu = 0
        ' The number of rows that pass the current filter, not the table's full row count.
        intJ = CInt(Val(davIns.Count.ToString))
        ' Walks the rows by making each one current in turn and unselecting it, so the grid's
        ' position ends on the last row.
        For intI = 1 To intJ

            grdIns.CurrentRowIndex = intI - 1
            grdIns.UnSelect(grdIns.CurrentRowIndex)
            strIns = davIns.Item(grdIns.CurrentRowIndex).Item("aPlu").ToString.Trim
            ' Classified by trimmed length: "7" counts as one character, "12" as two, "123" as
            ' three, and "1234" or an empty code falls into the last counter.
            If Len(strIns) = 1 Then
                intSup = intSup + 1
            ElseIf Len(strIns) = 2 Then
                intCat = intCat + 1
            ElseIf Len(strIns) = 3 Then
                intSub = intSub + 1
            Else
                intPlu = intPlu + 1
            End If

        Next
        lblTot.Text = davIns.Count.ToString
        ' The "###0" format shows 0, not a blank, for a zero count.
        lblSup.Text = Format(intSup, "###0").ToString
        lblCat.Text = Format(intCat, "###0").ToString
        lblSub.Text = Format(intSub, "###0").ToString
        lblPlu.Text = Format(intPlu, "###0").ToString
        'Al integrar reportes
        mSup = CStr(intSup)
        mCat = CStr(intCat)
        mSub = CStr(intSub)
        mPlu = CStr(intPlu)
        ' The loop leaves the last row current; this moves the selection back to the first row.
        ' An empty view has no row to select, and under Mono its grid keeps the old current row.
        If davIns.Count > 0 Then
            grdIns.CurrentRowIndex = 0
            grdIns.Select(grdIns.CurrentRowIndex)
        End If
    End Sub

    Private Function PreparaStr(ByVal strValor As String) As String
        ' A blank or space-only value yields the unquoted word NULL. Any other value has each
        ' single quote doubled, so O'Neil becomes 'O''Neil'.
        If strValor.Trim = "" Then
            Return "NULL"
        Else
            strValor = Replace(strValor, "'", "''")
            Return "'" & strValor.Trim & "'"
        End If
    End Function

    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' Restores the default name and range, then rebuilds the filter and totals.
        Inicializar_filtros()
        Procesa_grid()
        Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    Private Sub InsertarToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertarToolStripButton1.Click
        Try
            ' Any exception, such as from having no current row, is swallowed and skips Close, so
            ' the form stays open.
            Asigna_campos()
            Me.Close()
        Catch eError As Exception
        End Try
    End Sub

    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        modLoca = ""
        If modLoca <> "" Then
            modLoca = "Loc: " & modLoca
        End If
        modFecha = modDatVenta.ToShortDateString
        ' The form that opened this lookup keeps its own report number once the catalogue is printed.
        Dim intRep As Integer = modRep
        modRep = 55

        ' The report prints whatever rows the current filter leaves visible, in the view's order.
        modDataView = davIns
        Dim frmNew As New frmAvt_ImpReportes
        frmNew.ShowDialog()
        frmNew.Dispose()
        ' Runs after the modal report form has closed, so the report sees 55 for its whole
        ' lifetime.
        modRep = intRep

        ' Para registrar evento de acceso
        strTipo = "R"

        strActividad = "Reporte: Catálogo de plus."

        Registra_seguridad()

        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

End Class
