' Abre el manual del usuario (PDF) con el visor del sistema.
Public Class claseManualUsuario
    Public Sub Proc_ManualUsuario()
        Process.Start(New ProcessStartInfo(modPathMan & modManualSis) With {.UseShellExecute = True})
    End Sub
End Class
