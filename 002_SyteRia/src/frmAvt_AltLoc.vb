Imports System.Data.SqlClient

' Alta de localizaciones pos (AvtLocPos): la clave de un carácter lee o inicia la localización; guardar y
' borrar quedan en la bitácora de seguridad. Consultar abre la consulta de localizaciones pos.
Public Class frmAvt_AltLoc
    Inherits System.Windows.Forms.Form
    Friend WithEvents ToolStrip1 As New ToolStrip With {.Name = "ToolStrip1"}
    Friend WithEvents NuevoToolStripButton As New ToolStripButton("&Nuevo") With {.Name = "NuevoToolStripButton"}
    Friend WithEvents GuardarToolStripButton As New ToolStripButton("&Guardar") With {.Name = "GuardarToolStripButton"}
    Friend WithEvents BorrarToolStripButton As New ToolStripButton("&Borrar") With {.Name = "BorrarToolStripButton"}
    Friend WithEvents ConsultarToolStripButton As New ToolStripButton("&Consultar") With {.Name = "ConsultarToolStripButton"}
    ''' <summary>
    ''' MaxLength 1 is also the trigger length in txtCve_TextChanged, so a single typed character
    ''' starts the lookup.
    ''' </summary>
    Friend WithEvents txtCve As New TextBox With {.Name = "txtCve", .MaxLength = 1, .Location = New Point(100, 40), .Width = 30}
    Friend WithEvents txtDesc As New TextBox With {.Name = "txtDesc", .MaxLength = 80, .Location = New Point(100, 70), .Width = 300}
    Dim cnnBDAvt As New SqlConnection
    Dim cmdLoc As New SqlCommand
    ''' <summary>
    ''' Holds the statement chosen by Guardar or Borrar, which Actualiza_datos then runs.
    ''' </summary>
    Dim strLoc As String
    ''' <summary>
    ''' True only after Leer_Loc found a row. It decides between UPDATE and INSERT and whether
    ''' Borrar is enabled.
    ''' </summary>
    Dim bolExisteLoc As Boolean

    Public Sub New()
        Me.Text = "Alta de localizaciones pos"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.ClientSize = New Size(420, 110)
        ToolStrip1.Items.AddRange(New ToolStripItem() {NuevoToolStripButton, GuardarToolStripButton, BorrarToolStripButton, ConsultarToolStripButton})
        Me.Controls.Add(New Label With {.Text = "Clave", .Location = New Point(10, 43), .AutoSize = True})
        Me.Controls.Add(New Label With {.Text = "Descripción", .Location = New Point(10, 73), .AutoSize = True})
        Me.Controls.AddRange(New Control() {txtCve, txtDesc, ToolStrip1})
    End Sub

    Private Sub frmAvt_AltLoc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Proceso_cancelar()
        Me.CenterToScreen()
    End Sub

    Private Sub txtCve_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCve.TextChanged
        ' Code assignments raise TextChanged too. Clearing to "" never matches, while a
        ' one-character key set from Consultar does, and MaxLength does not limit assignments made
        ' in code.
        If Len(txtCve.Text) = txtCve.MaxLength Then
            Leer_Loc()
            ' Leer_Loc runs first so bolExisteLoc is already set when Borrar's enabled state is
            ' computed.
            ActivarInactivar_campos(True)
            txtCve.Enabled = False
            txtDesc.Focus()
        End If
    End Sub

    Private Sub ActivarInactivar_campos(ByVal bolValor As Boolean)
        txtDesc.Enabled = bolValor
        GuardarToolStripButton.Enabled = bolValor
        ' Borrar needs both editable fields and an existing row, so it stays off for a key that is
        ' not yet stored.
        BorrarToolStripButton.Enabled = bolValor And bolExisteLoc
    End Sub

    Private Sub Proceso_cancelar()
        ' Cleared so the next key starts as an insert until Leer_Loc finds it.
        bolExisteLoc = False
        txtCve.Text = "" : txtDesc.Text = ""
        ActivarInactivar_campos(False)
        txtCve.Enabled = True
        txtCve.Focus()
    End Sub

    Private Sub Leer_Loc()
        Try
            ' Reset before the query, so if the query throws, the flag stays False and Guardar
            ' takes the INSERT branch.
            bolExisteLoc = False
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()
            cmdLoc = New SqlCommand("SELECT AvtLocPos_Des FROM AvtLocPos WHERE AvtLocPos_Cve = @Cve", cnnBDAvt)
            cmdLoc.Parameters.AddWithValue("@Cve", txtCve.Text)
            ' ExecuteScalar returns Nothing when no row matches. A row with a NULL description
            ' gives DBNull, which still counts as existing and shows as an empty box.
            Dim objDes As Object = cmdLoc.ExecuteScalar()
            If objDes IsNot Nothing Then
                txtDesc.Text = objDes.ToString.Trim
                bolExisteLoc = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdLoc.Dispose()
            cnnBDAvt.Close()
        End Try
    End Sub

    Private Sub Actualiza_datos()
        Try
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()
            cmdLoc = New SqlCommand(strLoc, cnnBDAvt)
            ' Both parameters are always added, though the DELETE text only refers to @Cve.
            cmdLoc.Parameters.AddWithValue("@Cve", txtCve.Text)
            cmdLoc.Parameters.AddWithValue("@Des", txtDesc.Text.Trim)
            cmdLoc.ExecuteNonQuery()
            ' This is reached only if ExecuteNonQuery did not throw, so a failed statement writes
            ' no log entry. strTipo and strActividad are set by the button handler just before.
            Registra_seguridad()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdLoc.Dispose()
            cnnBDAvt.Close()
        End Try
    End Sub

    Private Sub GuardarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarToolStripButton.Click
        ' An empty description keeps the form as it is, with focus on the box, and nothing is
        ' saved.
        If txtDesc.Text.Trim = "" Then txtDesc.Focus() : Exit Sub
        If bolExisteLoc Then
            strLoc = "UPDATE AvtLocPos SET AvtLocPos_Des = @Des WHERE AvtLocPos_Cve = @Cve"
            strTipo = "M" : strActividad = "Modificación: Localización pos, " & txtCve.Text & "  " & txtDesc.Text.Trim
        Else
            strLoc = "INSERT INTO AvtLocPos VALUES (@Cve, @Des)"
            strTipo = "A" : strActividad = "Alta: Localización pos, " & txtCve.Text & "  " & txtDesc.Text.Trim
        End If
        Actualiza_datos()
        ' Runs even after a failed save, because Actualiza_datos shows its own error and does not
        ' rethrow.
        Proceso_cancelar()
    End Sub

    Private Sub BorrarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BorrarToolStripButton.Click
        If MessageBox.Show("Desea borrar el registro?", "Aviso!", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
            strLoc = "DELETE FROM AvtLocPos WHERE AvtLocPos_Cve = @Cve"
            strTipo = "B" : strActividad = "Baja: Localización pos, " & txtCve.Text & "  " & txtDesc.Text.Trim
            Actualiza_datos()
        End If
        ' This call is outside the If, so answering No also clears the form.
        Proceso_cancelar()
    End Sub

    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click
        Proceso_cancelar()
    End Sub

    Private Sub ConsultarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultarToolStripButton.Click
        Dim frm As New frmAvt_ConsultarLocs
        frm.ShowDialog()
        ' An empty modClaveLoc after the dialog leaves the current entry untouched.
        If modClaveLoc <> "" Then
            Proceso_cancelar()
            ' Proceso_cancelar has just cleared and re-enabled txtCve. This assignment raises
            ' TextChanged, which reads the location when the key is one character long.
            txtCve.Text = modClaveLoc
        End If
    End Sub
End Class
