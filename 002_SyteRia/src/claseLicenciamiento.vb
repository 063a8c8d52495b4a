' Licencia del sistema: el servidor SQL autorizado (del archivo de configuración Avt.cfg) y la autorización
' de la licencia. No hay servidor de licencias aquí: Autoriza_Licencia siempre la niega.
Public Class claseLicenciamiento
    Public ClaveLicencia, NombreFiscal, Codigo, Sistema As String
    Public bolAutorizaLicencia As Boolean

    ' Nombre del servidor SQL, clave de sa y código de acceso (local, red, internet).
    Public Sub Leer_servidor()
        modNomSvrSql = Leer_Config("Servidor")
        modSvrSql = modNomSvrSql
        modPswSql = Leer_Config("PswSql")
        modAccBD = Leer_Config("AccBD")
    End Sub

    Public Sub Autoriza_Licencia()
        bolAutorizaLicencia = False
    End Sub
End Class
