Imports System.Data.SqlClient

' Consulta de terminales pos (AvtPos, vista vwPos). La clave elegida con doble clic o Insertar queda en
' modClavePos; cerrar sin elegir la deja vacía.
Public Class frmAvt_ConTerPos
    Inherits System.Windows.Forms.Form
    Friend WithEvents ToolStrip1 As New ToolStrip With {.Name = "ToolStrip1"}
    Friend WithEvents InsertarToolStripButton As New ToolStripButton("&Insertar") With {.Name = "InsertarToolStripButton"}
    Friend WithEvents grdGpo As New DataGrid With {.Name = "grdGpo", .Dock = DockStyle.Fill, .ReadOnly = True, .CaptionText = "Terminales pos"}
    Dim cnnBDAvt As New SqlConnection
    Dim dapPos As New SqlDataAdapter
    Dim dasPos As New DataSet
    Dim davPos As New DataView
    Dim strPos As String

    Public Sub New()
        Me.Text = "Consultar terminales pos"
        Me.ClientSize = New Size(480, 360)
        ToolStrip1.Items.Add(InsertarToolStripButton)
        Me.Controls.Add(grdGpo)
        Me.Controls.Add(ToolStrip1)
    End Sub

    Private Sub frmAvt_ConTerPos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The key is cleared on every load, so a selection from an earlier opening cannot leak
        ' into this one.
        modClavePos = ""
        Exhibe_grid()
        Me.CenterToScreen()
    End Sub

    ''' <summary>
    ''' One handler serves both double-click and Insertar. CurrentRowIndex is -1 when there is no
    ''' current row, so nothing is chosen and the form stays open.
    ''' </summary>
    Private Sub grdGpo_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdGpo.DoubleClick, InsertarToolStripButton.Click
        If grdGpo.CurrentRowIndex <> -1 Then
            ' The index is applied to davPos, the view bound to the grid, so the key comes from
            ' the row shown. Only aCve is returned, although aDes, aLoc and aLocDes are displayed.
            modClavePos = davPos(grdGpo.CurrentRowIndex)("aCve").ToString.Trim
            Me.Close()
        End If
    End Sub

    Private Sub Exhibe_grid()
        Try
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()
            strPos = "SELECT aCve, aDes, aLoc, aLocDes FROM vwPos ORDER BY aCve"
            dapPos.SelectCommand = New SqlCommand(strPos, cnnBDAvt)
            ' A new DataSet on each fill keeps rows from being appended to an earlier load.
            dasPos = New DataSet
            dapPos.Fill(dasPos, "grdGpo")
            davPos = dasPos.Tables("grdGpo").DefaultView
            grdGpo.DataSource = davPos
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' If the open or fill fails, the grid is left without a data source.
            dapPos.Dispose()
            cnnBDAvt.Close()
        End Try
    End Sub
End Class
