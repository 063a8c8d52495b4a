' Logotipo grande que se exhibe al fondo de las formas.
Public Class claseExhibeLogo
    Public Property clase_imgLogo As Image

    Public Sub clase_ExhibeLogo()
        clase_imgLogo = claseLogoSierra.Leer_Imagen(modLogoGrande)
    End Sub
End Class
