Imports System.Data.SqlClient

' Consulta de localizaciones (AvtLoc, vista vwLoc). El renglón elegido con doble clic o Insertar queda
' en modClave y en modNumLoc/modNomLoc; cerrar sin elegir deja modClave vacía.
Public Class frmAvt_ConsultaLoc
    Inherits System.Windows.Forms.Form
    Friend WithEvents ToolStrip1 As New ToolStrip With {.Name = "ToolStrip1"}
    Friend WithEvents InsertarToolStripButton As New ToolStripButton("&Insertar") With {.Name = "InsertarToolStripButton"}
    Friend WithEvents grdGpo As New DataGrid With {.Name = "grdGpo", .Dock = DockStyle.Fill, .ReadOnly = True, .CaptionText = "Localizaciones"}
    Dim cnnBDAvt As New SqlConnection
    Dim dapLoc As New SqlDataAdapter
    Dim dasLoc As New DataSet
    Dim davLoc As New DataView
    Dim strLoc As String

    Public Sub New()
        Me.Text = "Consultar localizaciones"
        Me.ClientSize = New Size(480, 360)
        ToolStrip1.Items.Add(InsertarToolStripButton)
        Me.Controls.Add(grdGpo)
        Me.Controls.Add(ToolStrip1)
    End Sub

    Private Sub frmAvt_ConsultaLoc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only modClave is cleared. modNumLoc and modNomLoc keep their previous values when the
        ' form closes without a pick.
        modClave = ""
        Exhibe_grid()
        Me.CenterToScreen()
    End Sub

    Private Sub grdGpo_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdGpo.DoubleClick, InsertarToolStripButton.Click
        ' CurrentRowIndex is -1 when there is no current row. In that case none of the three
        ' module values change and the form stays open.
        If grdGpo.CurrentRowIndex <> -1 Then
            modClave = davLoc(grdGpo.CurrentRowIndex)("aCve").ToString.Trim
            ' modNumLoc gets the same key. Once it is non-empty, Inicializar_filtros calls
            ' Leer_Loc and takes the tax settings from modDecIvaLoc and modIvaLoc instead of the
            ' PC settings.
            modNumLoc = modClave
            ' The description is trimmed, like the key, before it is stored.
            modNomLoc = davLoc(grdGpo.CurrentRowIndex)("aDes").ToString.Trim
            Me.Close()
        End If
    End Sub

    Private Sub Exhibe_grid()
        Try
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()
            strLoc = "SELECT aCve, aDes FROM vwLoc ORDER BY aCve"
            dapLoc.SelectCommand = New SqlCommand(strLoc, cnnBDAvt)
            ' A fresh DataSet per fill avoids stacking rows from an earlier load.
            dasLoc = New DataSet
            dapLoc.Fill(dasLoc, "grdGpo")
            davLoc = dasLoc.Tables("grdGpo").DefaultView
            grdGpo.DataSource = davLoc
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Finally runs whether or not the fill worked. After an error the grid has no data
            ' source.
            dapLoc.Dispose()
            cnnBDAvt.Close()
        End Try
    End Sub
End Class
