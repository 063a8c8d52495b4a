' Descifrado de los archivos de llave (ss.dat, SS*.key). El cifrado del fabricante no está aquí: no
' descifra nada y devuelve un texto vacío.
Public Class EncDecMD5
    Public Function DecryptPassword(ByVal strTexto As String) As Object
        Return ""
    End Function
End Class
