' Aviso sin botones que se muestra mientras el sistema trabaja con la base de datos.
Public Class frmAvt_MsgConectSql
    Inherits System.Windows.Forms.Form
    Friend WithEvents lblMensaje As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}

    Public Sub New()
        Me.Text = "SyteRia"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.ControlBox = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ClientSize = New Size(320, 80)
        Me.Controls.Add(lblMensaje)
    End Sub

    Public Overloads Sub Show(ByVal strMensaje As String)
        lblMensaje.Text = strMensaje
        Show()
        Refresh()
    End Sub
End Class
