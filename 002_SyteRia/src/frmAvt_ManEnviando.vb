' Aviso "Enviando..." mientras se manda el correo.
Public Class frmAvt_ManEnviando
    Inherits frmAvt_MsgConectSql

    Public Sub New()
        lblMensaje.Text = "Enviando..."
    End Sub
End Class
