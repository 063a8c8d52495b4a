Option Strict Off
Option Explicit On
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Public Class frmAvt_AltaLoc
    Inherits System.Windows.Forms.Form
#Region " Código generado por el Diseñador de Windows Forms "
#End Region

End Class
