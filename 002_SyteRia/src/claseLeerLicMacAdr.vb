' Licencia de esta PC (mLicPc): la de su primera tarjeta de red.
Public Class claseLeerLicMacAdr
    Public Sub Leer_LicenciaMac()
        Call New claseMacAdr().Licencia_MacAdr()
        mLicPc = modLicMacAdr(1)
    End Sub
End Class
