Imports System.Net.NetworkInformation

' Licencias de PC de las tarjetas de red: los últimos 6 caracteres de la dirección física de cada una,
' en modLicMacAdr(1..10).
Public Class claseMacAdr
    Public Sub Licencia_MacAdr()
        Dim intI = 0
        For Each nic In NetworkInterface.GetAllNetworkInterfaces()
            Dim strMac = nic.GetPhysicalAddress().ToString
            If strMac.Length >= 6 AndAlso intI < 10 Then
                intI += 1
                modLicMacAdr(intI) = Right(strMac, 6)
            End If
        Next
    End Sub
End Class
