' Licencias de PC de las tarjetas de red en Windows Vista y posteriores; las lee igual que claseMacAdr.
Public Class claseMacAdrVista
    Public Sub Licencia_MacAdrVista()
        Call New claseMacAdr().Licencia_MacAdr()
    End Sub
End Class
