' Versión autorizada del sistema; el menú la declara y no la usa.
Public Class claseVersionAutorizada
End Class
