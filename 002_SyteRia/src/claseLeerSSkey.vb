' Lectura de la llave del sistema. La llave del fabricante no se puede tener aquí: no lee nada.
Public Class claseLeerSSkey
    Public Sub LeerSSkey()
    End Sub
End Class
