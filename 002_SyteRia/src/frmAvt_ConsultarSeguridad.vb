Imports System.Data.SqlClient

' Consulta de la bitácora de seguridad (BDSeg, SegBitacora): usuario, tipo, actividad, fecha y hora de cada
' registro que Registra_seguridad dejó, en el orden en que ocurrieron.
Public Class frmAvt_ConsultarSeguridad
    Inherits System.Windows.Forms.Form
    Friend WithEvents grdSeg As New DataGrid With {.Name = "grdSeg", .Dock = DockStyle.Fill, .ReadOnly = True}
    Friend WithEvents lblTot As New Label With {.Name = "lblTot", .Dock = DockStyle.Bottom, .Height = 20, .TextAlign = ContentAlignment.MiddleRight}
    ''' <summary>
    ''' This form uses its own connection string, modstrCnnBDSEG, not the modstrcnnBDAvt used by the
    ''' other forms.
    ''' </summary>
    Dim cnnBDSEG As New SqlConnection
    Dim dapSeg As New SqlDataAdapter
    Dim dasSeg As New DataSet
    Dim davSeg As New DataView
    Dim strSeg As String

    Public Sub New()
        Me.Text = "Consultar seguridad"
        Me.ClientSize = New Size(640, 420)
        Me.Controls.Add(grdSeg)
        Me.Controls.Add(lblTot)
    End Sub

    Private Sub frmAvt_ConsultarSeguridad_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Exhibe_grid()
        Me.CenterToScreen()
    End Sub

    Private Sub Exhibe_grid()
        Try
            cnnBDSEG.ConnectionString = modstrCnnBDSEG
            cnnBDSEG.Open()
            ' The aliases aUsu to aHor become the grid's column headers. Ordering by date and then
            ' time lists the entries in the order they happened.
            strSeg = "SELECT SegBitacora_Usuario AS aUsu, SegBitacora_Tipo AS aTip, SegBitacora_Actividad AS aAct, " & _
                     "SegBitacora_Fecha AS aFec, SegBitacora_Hora AS aHor FROM SegBitacora ORDER BY SegBitacora_Fecha, SegBitacora_Hora"
            dapSeg.SelectCommand = New SqlCommand(strSeg, cnnBDSEG)
            ' A new DataSet per load keeps earlier rows from being appended.
            dasSeg = New DataSet
            dapSeg.Fill(dasSeg, "grdSeg")
            davSeg = dasSeg.Tables("grdSeg").DefaultView
            grdSeg.DataSource = davSeg
            ' The count is taken from the view right after the fill. If anything before it throws,
            ' this line is skipped and lblTot keeps its previous text.
            lblTot.Text = "Registros: " & davSeg.Count.ToString
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Finally runs whether or not the query succeeded.
            dapSeg.Dispose()
            cnnBDSEG.Close()
        End Try
    End Sub
End Class
