' Ventas por empleado, hora, supercategoría, categoría, subcategoría y plu (en construcción).
Public Class frmAvt_ConsultarVtas
    Inherits System.Windows.Forms.Form
End Class
