' Loads every row of the vwCli view once into a DataView bound to the grid, then narrows it in
' memory as the user types in the name box, with no further database queries. Load clears the
' filter box, fills the grid, sets tooltips, resizes and centers the form, and puts focus on the
' name box. Each text change rebuilds a LIKE filter on the aNol column and stores it in
' modStrFiltro. Printing copies header fields into shared module variables, passes the current
' filtered view to the report form, and then logs the action.
Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports System
Imports System.Drawing.Printing

Public Class frmAvt_ConsultarClientes
    Inherits System.Windows.Forms.Form

    Dim claExhibeLogo As New claseExhibeLogo
    Dim cnnBDAvt As New SqlConnection
    Dim dapLoc As New SqlDataAdapter
    Dim dasLoc As New DataSet
    Dim cmdLoc As New SqlCommand
    Dim strLoc As String
    Dim davLoc As New DataView
    Dim datLoc As New DataTable
    Dim claRegSeg As New claseRegistraSeguridad
    Dim strFiltro As String, strFilNombre As String

    Private Sub frmCnt_ConsultaLoc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        modClaveDep = ""
        Inicializar_filtros()
        Exhibe_grid()
        Tool_tips()
        modStrSort = ""

        '---------- Ajuste del Form --------------
        Dim claTamanio As New claseResizeForm
        claTamanio.ResizeForm(Me, mWidht, mHeight)
        mGrd = Me.grdGpo
        claTamanio.ResizeGrid()
        Me.CenterToScreen()

        Dim objLogo As New claseLogoSierra
        objLogo.clase_ExhibeLogo()
        ' Failures loading the logo or icon are ignored so the form still opens.
        Try
            Me.PicLogo.Image = objLogo.clase_picLogo1c
        Catch ex As Exception
        End Try
        Try
            Me.Icon = objLogo.clase_icon
        Catch ex As Exception
        End Try

        txtNombre.Focus()
    End Sub

    Private Sub txtNombre_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged
        Procesa_grid()
    End Sub

    Private Sub grdGpo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdGpo.Click, grdGpo.DoubleClick
        ' A CurrentRowIndex of -1 means the grid has no rows. Both click and double-click
        ' highlight the whole current row.
        If grdGpo.CurrentRowIndex <> -1 Then
            grdGpo.Select(grdGpo.CurrentRowIndex)
        End If
    End Sub

    Private Sub Procesa_grid()
        Ejecuta_Proceso()
        '----------- Resalta
        grdGpo.DataSource = davLoc
        ' Row 0 is highlighted only when the filter leaves at least one matching row.
        If grdGpo.CurrentRowIndex <> -1 Then
            grdGpo.Select(0)
        End If
    End Sub

    Private Sub Ejecuta_Proceso()
        Dim strBusca As String = ""
        For Each chrBusca As Char In txtNombre.Text
            ' Wildcard and bracket characters are wrapped in brackets so they match literally, and
            ' quotes are doubled. For example, typing 50% O'x gives the filter (aNol LIKE '*50[%]
            ' O''x*').
            If "*%[]".IndexOf(chrBusca) >= 0 Then
                strBusca &= "[" & chrBusca & "]"
            ElseIf chrBusca = "'"c Then
                strBusca &= "''"
            Else
                strBusca &= chrBusca
            End If
        Next

        strFilNombre = "(aNol LIKE '*" & strBusca & "*')"
        strFiltro = ""
        ' An empty name box gives an empty filter, which shows every row.
        If txtNombre.Text <> "" Then
            strFiltro = strFilNombre
        End If

        davLoc.RowFilter = strFiltro
        modStrFiltro = strFiltro
    End Sub

    Private Sub Inactivar_campos()
        grdGpo.Enabled = False
    End Sub

    Private Sub Asigna_campos()

    End Sub

    Private Sub Tool_tips()
        ToolTip1.SetToolTip(grdGpo, "Doble click en registro para insertar" & Chr(13) & _
            "Click en columna para ordenar")
    End Sub

    Private Sub Exhibe_grid()
        Try
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()
            strLoc = "SELECT * FROM vwCli "
            dapLoc.SelectCommand = New SqlCommand(strLoc, cnnBDAvt)
            ' The rows stay in memory in the DataView's table. Filtering therefore keeps working
            ' after the Finally block disposes the adapter and dataset and closes the connection.
            dasLoc = New DataSet
            dapLoc.Fill(dasLoc, "grdGpo")

            datLoc = dasLoc.Tables("grdGpo")
            If Not dasLoc Is Nothing Then
                davLoc = New DataView
                davLoc = dasLoc.Tables("grdGpo").DefaultView
                grdGpo.DataSource = davLoc
                If grdGpo.CurrentRowIndex <> -1 Then
                    grdGpo.Select(0)
                End If
            End If

        Catch ex As Exception
            ' Any load error is only shown in a message box, and the grid is left empty.
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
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
        ' A blank or all-space value becomes the unquoted SQL literal NULL. Otherwise quotes are
        ' doubled before trimming and quoting, so " O'x " becomes 'O''x'.
        If strValor.Trim = "" Then
            Return "NULL"
        Else
            strValor = Replace(strValor, "'", "''")
            Return ("'" & strValor.Trim & "'")
        End If
    End Function

    Private Sub Asignar_Encabezado()
        Try
            ' Mid is 1-based. A "1" at position 22 selects header set 0 and takes priority over
            ' position 5. Set 1 is used only when position 22 is not "1" and position 5 is. Errors
            ' are swallowed, leaving the header values unchanged.
            If Mid(modVecAvt, 22, 1) = "1" Then
                modEmp2 = modEmp0.Trim : modDom2 = modDom0.Trim
                modCol2 = modCol0.Trim : modCiu2 = modCiu0.Trim
                modRfc2 = modRfc0.Trim
            ElseIf Mid(modVecAvt, 5, 1) = "1" Then
                modEmp2 = modEmp1.Trim : modDom2 = modDom1.Trim
                modCol2 = modCol1.Trim : modCiu2 = modCiu1.Trim
                modRfc2 = modRfc1.Trim
            Else
                modEmp2 = modEmp0.Trim : modDom2 = modDom0.Trim
                modCol2 = modCol0.Trim : modCiu2 = modCiu0.Trim
                modRfc2 = modRfc0.Trim
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click
        Cursor.Current = Cursors.WaitCursor
        ' If the box held text, clearing it already raises TextChanged, so the grid is refiltered
        ' twice. Afterwards all rows are shown.
        Inicializar_filtros()
        Procesa_grid()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click
        Cursor.Current = Cursors.WaitCursor
        Try
            Asignar_Encabezado()
            modRep = 63
            ' The report receives the live DataView, so it prints only the rows matching the
            ' current filter, in the current sort order.
            modDataView = davLoc
            modFecha = modDatVenta.ToShortDateString
            Dim frmReportes As New frmAvt_ImpReportes
            frmReportes.ShowDialog()
            frmReportes.Dispose()

            ' The action is logged only after the report dialog closes without an exception.
            strTipo = "R"
            strActividad = "Reporte: Clientes."
            Registra_seguridad()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Cursor.Current = Cursors.Default
    End Sub

End Class
