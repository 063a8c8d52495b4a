' Pregunta al salir si se cierra la sesión del usuario: Sí deja mCerSes = 1, No lo deja en 0.
Public Class frmAvt_CerrarSesion
    Inherits System.Windows.Forms.Form
    Friend WithEvents btnSi As New Button With {.Text = "Sí", .Location = New Point(60, 50)}
    Friend WithEvents btnNo As New Button With {.Text = "No", .Location = New Point(160, 50)}

    Public Sub New()
        Me.Text = "Cerrar sesión"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ClientSize = New Size(300, 90)
        Me.Controls.Add(New Label With {.Text = "¿Desea cerrar la sesión del usuario?", .AutoSize = True, .Location = New Point(20, 15)})
        Me.Controls.AddRange(New Control() {btnSi, btnNo})
        ' Enter and Esc both answer No, so the default keeps the session with mCerSes = 0.
        Me.AcceptButton = btnNo
        Me.CancelButton = btnNo
    End Sub

    Private Sub btnSi_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSi.Click
        ' Closing the window with the title-bar X runs neither handler, so mCerSes keeps whatever
        ' value it had before.
        mCerSes = 1
        Close()
    End Sub

    Private Sub btnNo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNo.Click
        mCerSes = 0
        Close()
    End Sub
End Class
