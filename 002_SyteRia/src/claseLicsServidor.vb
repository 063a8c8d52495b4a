' Licencias del servidor; el menú la declara y no la usa.
Public Class claseLicsServidor
End Class
