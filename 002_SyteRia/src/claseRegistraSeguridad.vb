' Las formas la declaran; el registro lo escribe Registra_seguridad del módulo.
Public Class claseRegistraSeguridad
End Class
