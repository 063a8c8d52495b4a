Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32


Namespace RepVtaEmp
Partial Public Class frmAvt_MenuPrincipal
    Inherits System.Windows.Forms.Form

End Class
End Namespace
