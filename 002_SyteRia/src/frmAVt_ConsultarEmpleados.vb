' Loads every row of the database view vwEmp into an in-memory DataView that is bound to grid
' grdGpo. As the user types in txtNombre, the view is filtered on column aNol. Printing hands the
' filtered view, a report code and header values to a report form through module-level variables,
' then logs the activity. The connection is opened and closed inside one load, so filtering and
' printing work only on the rows already in memory.
Imports System.Data.SqlClient
Public Class frmAVt_ConsultarEmpleados
    Inherits System.Windows.Forms.Form

    Dim claExhibeLogo As New SyteRia.claseExhibeLogo

    '''Declaración de variables de conexión con la bd
    Dim cnnBDAvt As New SqlConnection
    Dim dapLoc As New SqlDataAdapter
    Dim dasLoc As New DataSet
    Dim cmdLoc As New SqlCommand
    Dim strLoc As String
    Dim davLoc As New DataView
    Dim datLoc As New DataTable

    Dim claRegSeg As New SyteRia.claseRegistraSeguridad

    Dim strFiltro As String
    Dim strFilNombre As String

    Private Sub frmCnt_ConsultaLoc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        modClaveDep = ""
        Inicializar_filtros()
        Exhibe_grid()
        Tool_tips()
        modStrSort = ""
        If modStaRep = 1 Then
        End If
        Dim clase_Resize As New SyteRia.claseResizeForm
        ' ResizeGrid takes no grid argument, so grdGpo is handed over through mGrd before that
        ' call.
        clase_Resize.ResizeForm(Me, mWidht, mHeight)
        mGrd = grdGpo
        clase_Resize.ResizeGrid()
        Me.CenterToScreen()

        Dim oLogo As New claseLogoSierra
        Call oLogo.clase_ExhibeLogo()
        ' Each assignment is tried separately, so a missing logo image or icon leaves the form's
        ' default in place and does not stop loading.
        Try
            Me.PicLogo.Image = oLogo.clase_picLogo1c
        Catch ex As Exception
        End Try
        Try
            Me.Icon = oLogo.clase_icon
        Catch ex As Exception
        End Try
        txtNombre.Focus()
    End Sub

    Private Sub txtNombre_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged
        Procesa_grid()
    End Sub

    Private Sub grdGpo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdGpo.DoubleClick, grdGpo.Click
        ' CurrentRowIndex is -1 when the grid has no current row, and selecting it then would be
        ' meaningless.
        If grdGpo.CurrentRowIndex <> -1 Then
            grdGpo.Select(grdGpo.CurrentRowIndex)
        End If
    End Sub

    Private Sub Procesa_grid()
        Ejecuta_Proceso()
        grdGpo.DataSource = davLoc
    End Sub
    Private Sub Ejecuta_Proceso()
        ' For entered text X, the filter becomes (aNol LIKE '*X*') with X passed through
        ' EscapaLike, which matches names containing X anywhere.
        strFilNombre = "(aNol LIKE '*" & EscapaLike(txtNombre.Text) & "*')"
        strFiltro = ""
        ' Empty text clears RowFilter so all loaded rows show again.
        If txtNombre.Text <> "" Then
            strFiltro = strFilNombre
        End If
        davLoc.RowFilter = strFiltro
        ' The active filter is kept in modStrFiltro so that other code can reuse it.
        modStrFiltro = strFiltro
    End Sub

    Private Sub Inactivar_campos()
        grdGpo.Enabled = False
        NuevoToolStripButton.Enabled = False
    End Sub
    Private Sub Asigna_campos()
    End Sub
    Private Sub Tool_tips()
        ToolTip1.SetToolTip(grdGpo, "Doble click en registro para insertar" & Chr(13) & "Click en columna para ordenar")
    End Sub
    Private Sub Exhibe_grid()
        Try
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()
            strLoc = "SELECT * FROM vwEmp "
            dapLoc.SelectCommand = New SqlCommand(strLoc, cnnBDAvt)
            dasLoc = New DataSet
            ' After Fill the rows live in the DataTable, so the connection can be closed in
            ' Finally while the view stays usable.
            dapLoc.Fill(dasLoc, "grdGpo")
            datLoc = dasLoc.Tables("grdGpo")
            If Not dasLoc Is Nothing Then
                davLoc = New DataView
                davLoc = dasLoc.Tables("grdGpo").DefaultView
                grdGpo.DataSource = davLoc
            End If
        Catch eEx As Exception
            MessageBox.Show(eEx.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapLoc.Dispose()
            dasLoc.Dispose()
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()
        End Try
    End Sub

    Private Sub Inicializar_filtros()
        txtNombre.Text = ""
    End Sub

    Private Function PreparaStr(ByVal strValor As String) As String
        ' Blank or whitespace-only input yields the SQL literal NULL; otherwise quotes are doubled
        ' and the trimmed text is wrapped, so " O'Neil " becomes 'O''Neil'.
        If strValor.Trim = "" Then
            Return "NULL"
        End If
        strValor = Replace(strValor, "'", "''")
        Return "'" & strValor.Trim & "'"
    End Function

    Private Sub Asignar_Encabezado()
        Try
            ' Mid is 1-based; a flag at character 22 forces the set ending in 0, else a flag at
            ' character 5 picks the set ending in 1. A shorter modVecAvt makes Mid return an empty
            ' string, which falls through to the 0 set.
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
    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Inicializar_filtros()
        ' Clearing the text and reapplying the view resets the grid to all loaded rows.
        Procesa_grid()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Try
            Asignar_Encabezado()
            modRep = 57
            ' The report receives the view itself, so it prints the rows under the current filter
            ' and sort.
            modDataView = davLoc
            modFecha = modDatVenta.ToShortDateString
            Dim frmRep As New frmAvt_ImpReportes
            frmRep.ShowDialog()
            frmRep.Dispose()

            ' The print is logged only after the report dialog closes. An exception before this
            ' point skips the log and shows the error.
            strTipo = "R"
            strActividad = "Reporte: Empleados."
            Call Registra_seguridad()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
End Class
