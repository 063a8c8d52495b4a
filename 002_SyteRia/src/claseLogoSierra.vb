Imports System.IO

' Logotipos e ícono del sistema, leídos de la carpeta de imágenes (modPathImag).
Public Class claseLogoSierra
    Public clase_picLogo1c As Image
    Public clase_icon As Icon

    Public Sub clase_ExhibeLogo()
        clase_picLogo1c = Leer_Imagen(modLogoChico)
        clase_icon = Icon.FromHandle(New Bitmap(clase_picLogo1c, 32, 32).GetHicon())
    End Sub

    ' Una imagen que falta o no se puede leer queda como un cuadro en blanco.
    Friend Shared Function Leer_Imagen(ByVal strArchivo As String) As Image
        Try
            Return New Bitmap(New MemoryStream(File.ReadAllBytes(strArchivo)))
        Catch ex As Exception
            Dim bmp As New Bitmap(32, 32)
            Graphics.FromImage(bmp).Clear(Color.White)
            Return bmp
        End Try
    End Function
End Class
