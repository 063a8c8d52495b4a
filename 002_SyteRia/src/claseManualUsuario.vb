' Abre el manual del usuario (PDF) con el visor del sistema; modPathMan es relativo a la carpeta del programa.
Public Class claseManualUsuario
    Public Sub Proc_ManualUsuario()
        Process.Start(New ProcessStartInfo(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, (modPathMan & modManualSis).TrimStart("/"c))) With {.UseShellExecute = True})
    End Sub
End Class
