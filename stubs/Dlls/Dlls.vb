' Stand-in for the maker's licence and service libraries that the menus declare (dllActualizaSsDat,
' dllActualizaSsKey, dllInstServSierra). They can't be had here: the classes hold only the members the code
' calls, and those install or update nothing.
Namespace dllActualizaSsDat
    Public Class claActSsDat
    End Class
End Namespace

Namespace dllActualizaSsKey
    Public Class claActSsKey
    End Class
End Namespace

Namespace dllInstServSierra
    Public Class claInstServSierra
        ' The Windows service it installs doesn't exist here.
        Public Sub Instalar_ServicioSierra()
        End Sub
    End Class
End Namespace
