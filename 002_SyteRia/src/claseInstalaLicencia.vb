' Instalación de la licencia. El instalador del fabricante no se puede tener aquí: no instala nada.
Public Class claseInstalaLicencia
    Public Sub Instala_licencia()
    End Sub
End Class
