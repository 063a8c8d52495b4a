' Entrada al sistema: pide la clave del usuario; Aceptar la deja en modClaveUsuario y modClaveUsuarioAcceso.
Public Class frmAvt_Acceso
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' MaxLength 9 caps typed input at nine characters. The click handler then trims surrounding
    ''' spaces before storing the key.
    ''' </summary>
    Friend WithEvents txtClave As New TextBox With {.Location = New Point(130, 17), .Width = 120, .MaxLength = 9}
    Friend WithEvents btnAceptar As New Button With {.Text = "Aceptar", .Location = New Point(60, 55)}
    ''' <summary>
    ''' Because DialogResult is set here, Cancelar closes the dialog as Cancel without any handler
    ''' and leaves both key variables untouched.
    ''' </summary>
    Friend WithEvents btnCancelar As New Button With {.Text = "Cancelar", .Location = New Point(160, 55), .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Me.Text = "Acceso al sistema"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ClientSize = New Size(300, 95)
        Me.Controls.Add(New Label With {.Text = "Clave de usuario:", .AutoSize = True, .Location = New Point(20, 20)})
        Me.Controls.AddRange(New Control() {txtClave, btnAceptar, btnCancelar})
        Me.AcceptButton = btnAceptar
        Me.CancelButton = btnCancelar
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAceptar.Click
        modClaveUsuario = txtClave.Text.Trim
        modClaveUsuarioAcceso = modClaveUsuario
        ' On a modal dialog, setting DialogResult closes the form. Pressing Enter, through
        ' AcceptButton, therefore stores the key and closes in one step.
        DialogResult = DialogResult.OK
    End Sub
End Class
