Namespace RepVtaEmp
Partial Class frmAvt_ConsultarVtasEmp
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents GroupBox15 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox16 As System.Windows.Forms.GroupBox
    Friend WithEvents lblTotEntSal As System.Windows.Forms.Label
    Friend WithEvents lblTotComp As System.Windows.Forms.Label
    Friend WithEvents lblIva As System.Windows.Forms.Label
    Friend WithEvents lblPrmCta As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents lblCta As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents GroupBox17 As System.Windows.Forms.GroupBox
    Friend WithEvents lblTotTipCon As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents lblPor5 As System.Windows.Forms.Label
    Friend WithEvents lblPor4 As System.Windows.Forms.Label
    Friend WithEvents lblPor3 As System.Windows.Forms.Label
    Friend WithEvents lblPor2 As System.Windows.Forms.Label
    Friend WithEvents lblPor1 As System.Windows.Forms.Label
    Friend WithEvents txtTip5 As System.Windows.Forms.Label
    Friend WithEvents lblTip5 As System.Windows.Forms.Label
    Friend WithEvents txtTip4 As System.Windows.Forms.Label
    Friend WithEvents lblTip4 As System.Windows.Forms.Label
    Friend WithEvents txtTip3 As System.Windows.Forms.Label
    Friend WithEvents lblTip3 As System.Windows.Forms.Label
    Friend WithEvents txtTip2 As System.Windows.Forms.Label
    Friend WithEvents lblTip2 As System.Windows.Forms.Label
    Friend WithEvents txtTip1 As System.Windows.Forms.Label
    Friend WithEvents lblTip1 As System.Windows.Forms.Label
    Friend WithEvents grdCdx2 As System.Windows.Forms.DataGrid
    Friend WithEvents DataGridTableStyle3 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents lblCob As System.Windows.Forms.Label
End Class
End Namespace
