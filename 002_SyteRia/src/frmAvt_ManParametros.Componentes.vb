Option Strict Off
Option Explicit On

Partial Public Class frmAvt_ManParametros
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAvt_ManParametros))
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkExhRepSNC = New System.Windows.Forms.CheckBox
        Me.chkSNCnote = New System.Windows.Forms.CheckBox
        Me.chkSNCword = New System.Windows.Forms.CheckBox
        Me.chkEnc = New System.Windows.Forms.CheckBox
        Me.chkImp = New System.Windows.Forms.CheckBox
        Me.chkHp = New System.Windows.Forms.CheckBox
        Me.chkNoSales = New System.Windows.Forms.CheckBox
        Me.chkBak = New System.Windows.Forms.CheckBox
        Me.chkVtaInt = New System.Windows.Forms.CheckBox
        Me.chkNoValCert = New System.Windows.Forms.CheckBox
        Me.chkLocPos = New System.Windows.Forms.CheckBox
        Me.chkNoCarZro = New System.Windows.Forms.CheckBox
        Me.chkInterno = New System.Windows.Forms.CheckBox
        Me.chkRepVtaEmp = New System.Windows.Forms.CheckBox
        Me.chkNoExhEfeNet = New System.Windows.Forms.CheckBox
        Me.chkDsc = New System.Windows.Forms.CheckBox
        Me.chkPdv = New System.Windows.Forms.CheckBox
        Me.chkNoCamb = New System.Windows.Forms.CheckBox
        Me.chkFec = New System.Windows.Forms.CheckBox
        Me.chkEfeEys = New System.Windows.Forms.CheckBox
        Me.chkRepSnc = New System.Windows.Forms.CheckBox
        Me.chkNoPlu888 = New System.Windows.Forms.CheckBox
        Me.chkLocLoc = New System.Windows.Forms.CheckBox
        Me.chkAcuTip1 = New System.Windows.Forms.CheckBox
        Me.lblLoc = New System.Windows.Forms.GroupBox
        Me.lblNumLoc = New System.Windows.Forms.Label
        Me.lblNombreLoc = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.btnLoc = New System.Windows.Forms.Button
        Me.txt99 = New ControlTextBoxString.clase_TextBoxString
        Me.txt98 = New ControlTextBoxString.clase_TextBoxString
        Me.txt97 = New ControlTextBoxString.clase_TextBoxString
        Me.txt96 = New ControlTextBoxString.clase_TextBoxString
        Me.txt95 = New ControlTextBoxString.clase_TextBoxString
        Me.txt94 = New ControlTextBoxString.clase_TextBoxString
        Me.txt93 = New ControlTextBoxString.clase_TextBoxString
        Me.txt92 = New ControlTextBoxString.clase_TextBoxString
        Me.txt91 = New ControlTextBoxString.clase_TextBoxString
        Me.txtProp = New ControlTextBoxString.clase_TextBoxString
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtS8 = New ControlTextBoxEntero.clase_TextBoxEntero
        Me.txtS7 = New ControlTextBoxEntero.clase_TextBoxEntero
        Me.txtS6 = New ControlTextBoxEntero.clase_TextBoxEntero
        Me.txtS5 = New ControlTextBoxEntero.clase_TextBoxEntero
        Me.txtS4 = New ControlTextBoxEntero.clase_TextBoxEntero
        Me.txtS3 = New ControlTextBoxEntero.clase_TextBoxEntero
        Me.txtS2 = New ControlTextBoxEntero.clase_TextBoxEntero
        Me.txtS1 = New ControlTextBoxEntero.clase_TextBoxEntero
        Me.txtUrl = New System.Windows.Forms.TextBox
        Me.chkOrd = New System.Windows.Forms.CheckBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.chkEng = New System.Windows.Forms.CheckBox
        Me.chkActLoc = New System.Windows.Forms.CheckBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.PicLogo = New System.Windows.Forms.PictureBox
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.GuardarToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.BorrarInsToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.AltaLocToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.TransferirToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ExhibirToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.AltaTerminalToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.AltaLocPosToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.fraOrden = New System.Windows.Forms.GroupBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.chkEntSalEma = New System.Windows.Forms.CheckBox
        Me.chkEntSalImp = New System.Windows.Forms.CheckBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.chkVtaEmpEma = New System.Windows.Forms.CheckBox
        Me.chkVtaEmpImp = New System.Windows.Forms.CheckBox
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.lblLoc.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.fraOrden.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'imlToolBar
        '
        Me.imlToolBar.ImageStream = CType(resources.GetObject("imlToolBar.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlToolBar.TransparentColor = System.Drawing.Color.Transparent
        Me.imlToolBar.Images.SetKeyName(0, "")
        Me.imlToolBar.Images.SetKeyName(1, "")
        Me.imlToolBar.Images.SetKeyName(2, "")
        Me.imlToolBar.Images.SetKeyName(3, "")
        Me.imlToolBar.Images.SetKeyName(4, "")
        Me.imlToolBar.Images.SetKeyName(5, "")
        Me.imlToolBar.Images.SetKeyName(6, "")
        Me.imlToolBar.Images.SetKeyName(7, "")
        Me.imlToolBar.Images.SetKeyName(8, "")
        Me.imlToolBar.Images.SetKeyName(9, "")
        Me.imlToolBar.Images.SetKeyName(10, "")
        Me.imlToolBar.Images.SetKeyName(11, "REFRESH.ICO")
        Me.imlToolBar.Images.SetKeyName(12, "Pos6215f.png")
        Me.imlToolBar.Images.SetKeyName(13, "listview.gif")
        Me.imlToolBar.Images.SetKeyName(14, "CUST.ICO")
        Me.imlToolBar.Images.SetKeyName(15, "SETUP1.ICO")
        '
        'chkExhRepSNC
        '
        Me.chkExhRepSNC.AutoSize = True
        Me.chkExhRepSNC.Location = New System.Drawing.Point(8, 16)
        Me.chkExhRepSNC.Name = "chkExhRepSNC"
        Me.chkExhRepSNC.Size = New System.Drawing.Size(208, 17)
        Me.chkExhRepSNC.TabIndex = 0
        Me.chkExhRepSNC.Text = "Exhibe reportes SNC, antes de imprimir"
        Me.ToolTip1.SetToolTip(Me.chkExhRepSNC, "Exhibe reportes SNC, antes de imprimir")
        '
        'chkSNCnote
        '
        Me.chkSNCnote.AutoSize = True
        Me.chkSNCnote.Location = New System.Drawing.Point(8, 32)
        Me.chkSNCnote.Name = "chkSNCnote"
        Me.chkSNCnote.Size = New System.Drawing.Size(184, 17)
        Me.chkSNCnote.TabIndex = 2
        Me.chkSNCnote.Text = "Exhibe reportes SNC en NotePad"
        Me.ToolTip1.SetToolTip(Me.chkSNCnote, "Exhibe reportes SNC en NotePad")
        '
        'chkSNCword
        '
        Me.chkSNCword.AutoSize = True
        Me.chkSNCword.Location = New System.Drawing.Point(8, 48)
        Me.chkSNCword.Name = "chkSNCword"
        Me.chkSNCword.Size = New System.Drawing.Size(187, 17)
        Me.chkSNCword.TabIndex = 3
        Me.chkSNCword.Text = "Exhibe reportes SNC en WordPad"
        Me.ToolTip1.SetToolTip(Me.chkSNCword, "Exhibe reportes SNC en WordPad")
        '
        'chkEnc
        '
        Me.chkEnc.AutoSize = True
        Me.chkEnc.Location = New System.Drawing.Point(8, 80)
        Me.chkEnc.Name = "chkEnc"
        Me.chkEnc.Size = New System.Drawing.Size(174, 17)
        Me.chkEnc.TabIndex = 4
        Me.chkEnc.Text = "Utilizar encabezados de POS-B"
        Me.ToolTip1.SetToolTip(Me.chkEnc, "Utilizar encabezados de Base de Datos de Ventas")
        '
        'chkImp
        '
        Me.chkImp.AutoSize = True
        Me.chkImp.Location = New System.Drawing.Point(8, 96)
        Me.chkImp.Name = "chkImp"
        Me.chkImp.Size = New System.Drawing.Size(234, 17)
        Me.chkImp.TabIndex = 5
        Me.chkImp.Text = "Ordenar por  importe en concurso de ventas"
        Me.ToolTip1.SetToolTip(Me.chkImp, "Ordenar por  importe en concurso de ventas")
        '
        'chkHp
        '
        Me.chkHp.AutoSize = True
        Me.chkHp.Location = New System.Drawing.Point(8, 64)
        Me.chkHp.Name = "chkHp"
        Me.chkHp.Size = New System.Drawing.Size(178, 17)
        Me.chkHp.TabIndex = 6
        Me.chkHp.Text = "Impresora láser en reportes SNC"
        Me.ToolTip1.SetToolTip(Me.chkHp, "Impresora láser en reportes SNC")
        '
        'chkNoSales
        '
        Me.chkNoSales.AutoSize = True
        Me.chkNoSales.Location = New System.Drawing.Point(8, 112)
        Me.chkNoSales.Name = "chkNoSales"
        Me.chkNoSales.Size = New System.Drawing.Size(255, 17)
        Me.chkNoSales.TabIndex = 7
        Me.chkNoSales.Text = "No validar Base De Datos Sales al instalar venta"
        Me.ToolTip1.SetToolTip(Me.chkNoSales, "No validar Base De Datos Sales al instalar venta")
        '
        'chkBak
        '
        Me.chkBak.AutoSize = True
        Me.chkBak.Location = New System.Drawing.Point(8, 128)
        Me.chkBak.Name = "chkBak"
        Me.chkBak.Size = New System.Drawing.Size(309, 17)
        Me.chkBak.TabIndex = 9
        Me.chkBak.Text = "Leer ventas de carpeta de respaldo, al utilizar localizaciones"
        Me.ToolTip1.SetToolTip(Me.chkBak, "Leer ventas de carpeta de respaldo, al utilizar localizaciones")
        '
        'chkVtaInt
        '
        Me.chkVtaInt.AutoSize = True
        Me.chkVtaInt.Location = New System.Drawing.Point(8, 144)
        Me.chkVtaInt.Name = "chkVtaInt"
        Me.chkVtaInt.Size = New System.Drawing.Size(270, 17)
        Me.chkVtaInt.TabIndex = 10
        Me.chkVtaInt.Text = "Al instalar la venta diaria, siempre traerla por internet"
        Me.ToolTip1.SetToolTip(Me.chkVtaInt, "Al instalar la venta diaria, siempre traerla por internet")
        '
        'chkNoValCert
        '
        Me.chkNoValCert.AutoSize = True
        Me.chkNoValCert.Location = New System.Drawing.Point(8, 160)
        Me.chkNoValCert.Name = "chkNoValCert"
        Me.chkNoValCert.Size = New System.Drawing.Size(291, 17)
        Me.chkNoValCert.TabIndex = 11
        Me.chkNoValCert.Text = "Ignorar validación de certificado remoto al enviar correo."
        Me.ToolTip1.SetToolTip(Me.chkNoValCert, "Ignorar validación de certificado remoto al enviar correo.")
        '
        'chkLocPos
        '
        Me.chkLocPos.AutoSize = True
        Me.chkLocPos.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLocPos.Location = New System.Drawing.Point(8, 176)
        Me.chkLocPos.Name = "chkLocPos"
        Me.chkLocPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkLocPos.Size = New System.Drawing.Size(316, 17)
        Me.chkLocPos.TabIndex = 130
        Me.chkLocPos.Text = "Utilizar localización asignada en tabla Pos (para más de 9 loc)"
        Me.ToolTip1.SetToolTip(Me.chkLocPos, "Utilizar localización asignada en tabla Pos (para más de 9 loc)")
        '
        'chkNoCarZro
        '
        Me.chkNoCarZro.AutoSize = True
        Me.chkNoCarZro.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkNoCarZro.Location = New System.Drawing.Point(8, 192)
        Me.chkNoCarZro.Name = "chkNoCarZro"
        Me.chkNoCarZro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNoCarZro.Size = New System.Drawing.Size(268, 17)
        Me.chkNoCarZro.TabIndex = 131
        Me.chkNoCarZro.Text = "Al instalar venta: No considerar Cargo = 0 y sin folio"
        Me.ToolTip1.SetToolTip(Me.chkNoCarZro, "Al instalar venta: No considerar Cargo = 0 y sin folio")
        '
        'chkInterno
        '
        Me.chkInterno.AutoSize = True
        Me.chkInterno.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkInterno.Location = New System.Drawing.Point(8, 208)
        Me.chkInterno.Name = "chkInterno"
        Me.chkInterno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkInterno.Size = New System.Drawing.Size(208, 17)
        Me.chkInterno.TabIndex = 132
        Me.chkInterno.Text = "Cambiar palabra cortesías por Internos"
        Me.ToolTip1.SetToolTip(Me.chkInterno, "Cambiar palabra cortesías por Internos")
        '
        'chkRepVtaEmp
        '
        Me.chkRepVtaEmp.AutoSize = True
        Me.chkRepVtaEmp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkRepVtaEmp.Location = New System.Drawing.Point(8, 224)
        Me.chkRepVtaEmp.Name = "chkRepVtaEmp"
        Me.chkRepVtaEmp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRepVtaEmp.Size = New System.Drawing.Size(206, 17)
        Me.chkRepVtaEmp.TabIndex = 133
        Me.chkRepVtaEmp.Text = "Reporte especial  Ventas por empresa"
        Me.ToolTip1.SetToolTip(Me.chkRepVtaEmp, "Sólo comedor / Para llevar en Reporte Ventas por empresa")
        '
        'chkNoExhEfeNet
        '
        Me.chkNoExhEfeNet.AutoSize = True
        Me.chkNoExhEfeNet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkNoExhEfeNet.Location = New System.Drawing.Point(8, 240)
        Me.chkNoExhEfeNet.Name = "chkNoExhEfeNet"
        Me.chkNoExhEfeNet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNoExhEfeNet.Size = New System.Drawing.Size(303, 17)
        Me.chkNoExhEfeNet.TabIndex = 134
        Me.chkNoExhEfeNet.Text = "No exhibir Efectivo neto en Auditoría de Cuentas y Cajeros"
        Me.ToolTip1.SetToolTip(Me.chkNoExhEfeNet, "No exhibir Efectivo neto en Reporte de Auditoría de Cuentas y Cajeros")
        '
        'chkDsc
        '
        Me.chkDsc.AutoSize = True
        Me.chkDsc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDsc.Location = New System.Drawing.Point(8, 256)
        Me.chkDsc.Name = "chkDsc"
        Me.chkDsc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDsc.Size = New System.Drawing.Size(241, 17)
        Me.chkDsc.TabIndex = 135
        Me.chkDsc.Text = "Asignar descuento de acuerdo a reporte SNC"
        Me.ToolTip1.SetToolTip(Me.chkDsc, "Asignar descuento de acuerdo a reporte SNC en reporte de descuentos por plu")
        '
        'chkPdv
        '
        Me.chkPdv.AutoSize = True
        Me.chkPdv.ForeColor = System.Drawing.Color.Red
        Me.chkPdv.Location = New System.Drawing.Point(8, 404)
        Me.chkPdv.Name = "chkPdv"
        Me.chkPdv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPdv.Size = New System.Drawing.Size(167, 17)
        Me.chkPdv.TabIndex = 136
        Me.chkPdv.Text = "Punto de Venta Altamar SiePdv"
        Me.ToolTip1.SetToolTip(Me.chkPdv, "Utilizar interfase Punto de Venta Altamar SiePdv")
        '
        'chkNoCamb
        '
        Me.chkNoCamb.AutoSize = True
        Me.chkNoCamb.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkNoCamb.Location = New System.Drawing.Point(8, 272)
        Me.chkNoCamb.Name = "chkNoCamb"
        Me.chkNoCamb.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNoCamb.Size = New System.Drawing.Size(346, 17)
        Me.chkNoCamb.TabIndex = 137
        Me.chkNoCamb.Text = "No exhibir cambio en Vtas x Empresa.  Cobrado = Cobrado - Cambio"
        Me.ToolTip1.SetToolTip(Me.chkNoCamb, "No exhibir cambio en Ventas por Empresa.  Cobrado = Cobrado - Cambio.    Cambio = " & _
                "0.")
        '
        'chkFec
        '
        Me.chkFec.AutoSize = True
        Me.chkFec.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkFec.Location = New System.Drawing.Point(8, 288)
        Me.chkFec.Name = "chkFec"
        Me.chkFec.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkFec.Size = New System.Drawing.Size(297, 17)
        Me.chkFec.TabIndex = 138
        Me.chkFec.Text = "No exhibir fecha y hora en reporte de ventas por empresa"
        Me.ToolTip1.SetToolTip(Me.chkFec, "No exhibir fecha y hora en reporte de ventas por empresa")
        '
        'chkEfeEys
        '
        Me.chkEfeEys.AutoSize = True
        Me.chkEfeEys.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkEfeEys.Location = New System.Drawing.Point(8, 304)
        Me.chkEfeEys.Name = "chkEfeEys"
        Me.chkEfeEys.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkEfeEys.Size = New System.Drawing.Size(354, 17)
        Me.chkEfeEys.TabIndex = 139
        Me.chkEfeEys.Text = "Incluir en efectivo (Ent y Sal de efectivo) en reporte ventas x empresa"
        Me.ToolTip1.SetToolTip(Me.chkEfeEys, "Incluir en efectivo (Entradas y salidas de efectivo) en reporte de ventas por empr" & _
                "esa NORVALE")
        '
        'chkRepSnc
        '
        Me.chkRepSnc.AutoSize = True
        Me.chkRepSnc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkRepSnc.Location = New System.Drawing.Point(8, 320)
        Me.chkRepSnc.Name = "chkRepSnc"
        Me.chkRepSnc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRepSnc.Size = New System.Drawing.Size(123, 17)
        Me.chkRepSnc.TabIndex = 141
        Me.chkRepSnc.Text = "Exhibir reportes SNC"
        Me.ToolTip1.SetToolTip(Me.chkRepSnc, "Exhibir reportes SNC")
        '
        'chkNoPlu888
        '
        Me.chkNoPlu888.AutoSize = True
        Me.chkNoPlu888.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkNoPlu888.Location = New System.Drawing.Point(8, 337)
        Me.chkNoPlu888.Name = "chkNoPlu888"
        Me.chkNoPlu888.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNoPlu888.Size = New System.Drawing.Size(252, 17)
        Me.chkNoPlu888.TabIndex = 142
        Me.chkNoPlu888.Text = "No registrar plus 888 (modificadores opciones 2)"
        Me.ToolTip1.SetToolTip(Me.chkNoPlu888, "No registrar plus 888 (modificadores opciones 2)")
        '
        'chkLocLoc
        '
        Me.chkLocLoc.AutoSize = True
        Me.chkLocLoc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLocLoc.Location = New System.Drawing.Point(8, 353)
        Me.chkLocLoc.Name = "chkLocLoc"
        Me.chkLocLoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkLocLoc.Size = New System.Drawing.Size(175, 17)
        Me.chkLocLoc.TabIndex = 143
        Me.chkLocLoc.Text = "Leer venta de localización local"
        Me.ToolTip1.SetToolTip(Me.chkLocLoc, "Leer venta de localización local")
        '
        'chkAcuTip1
        '
        Me.chkAcuTip1.AutoSize = True
        Me.chkAcuTip1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAcuTip1.Location = New System.Drawing.Point(8, 370)
        Me.chkAcuTip1.Name = "chkAcuTip1"
        Me.chkAcuTip1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAcuTip1.Size = New System.Drawing.Size(356, 17)
        Me.chkAcuTip1.TabIndex = 144
        Me.chkAcuTip1.Text = "Acumular cuentas no asignadas a tipo 1 comedor, en lugar de 5 otros."
        Me.ToolTip1.SetToolTip(Me.chkAcuTip1, "Acumular cuentas no asignadas a tipo 1 comedor, en lugar de 5 otros.")
        '
        'lblLoc
        '
        Me.lblLoc.Controls.Add(Me.lblNumLoc)
        Me.lblLoc.Controls.Add(Me.lblNombreLoc)
        Me.lblLoc.Controls.Add(Me.Label5)
        Me.lblLoc.Controls.Add(Me.Label4)
        Me.lblLoc.Controls.Add(Me.btnLoc)
        Me.lblLoc.Location = New System.Drawing.Point(6, 6)
        Me.lblLoc.Name = "lblLoc"
        Me.lblLoc.Size = New System.Drawing.Size(392, 56)
        Me.lblLoc.TabIndex = 136
        Me.lblLoc.TabStop = False
        Me.ToolTip1.SetToolTip(Me.lblLoc, "Se utiliza para instalar ventas en multiempresas")
        '
        'lblNumLoc
        '
        Me.lblNumLoc.Location = New System.Drawing.Point(56, 24)
        Me.lblNumLoc.Name = "lblNumLoc"
        Me.lblNumLoc.Size = New System.Drawing.Size(32, 20)
        Me.lblNumLoc.TabIndex = 35
        Me.lblNumLoc.Text = "000"
        Me.lblNumLoc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblNumLoc, "Número de localización asignada.")
        '
        'lblNombreLoc
        '
        Me.lblNombreLoc.Location = New System.Drawing.Point(88, 24)
        Me.lblNombreLoc.Name = "lblNombreLoc"
        Me.lblNombreLoc.Size = New System.Drawing.Size(296, 20)
        Me.lblNombreLoc.TabIndex = 4
        Me.lblNombreLoc.Text = "LOCALIZACION"
        Me.lblNombreLoc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblNombreLoc, "Nombre de la localización asignada.")
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(88, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(296, 16)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Localización"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(56, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(32, 16)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Num"
        '
        'btnLoc
        '
        Me.btnLoc.BackgroundImage = CType(resources.GetObject("btnLoc.BackgroundImage"), System.Drawing.Image)
        Me.btnLoc.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnLoc.Location = New System.Drawing.Point(8, 8)
        Me.btnLoc.Name = "btnLoc"
        Me.btnLoc.Size = New System.Drawing.Size(40, 40)
        Me.btnLoc.TabIndex = 34
        Me.ToolTip1.SetToolTip(Me.btnLoc, "Consultar localizaciones.   Asignar localización.  000 = Local.")
        '
        'txt99
        '
        Me.txt99.Location = New System.Drawing.Point(32, 216)
        Me.txt99.MaxLength = 8
        Me.txt99.Name = "txt99"
        Me.txt99.Size = New System.Drawing.Size(72, 20)
        Me.txt99.TabIndex = 8
        Me.txt99.Text = "Vales"
        Me.ToolTip1.SetToolTip(Me.txt99, "Vales")
        '
        'txt98
        '
        Me.txt98.Location = New System.Drawing.Point(32, 192)
        Me.txt98.MaxLength = 8
        Me.txt98.Name = "txt98"
        Me.txt98.Size = New System.Drawing.Size(72, 20)
        Me.txt98.TabIndex = 7
        Me.txt98.Text = "Cuartos"
        Me.ToolTip1.SetToolTip(Me.txt98, "Cuartos")
        '
        'txt97
        '
        Me.txt97.Location = New System.Drawing.Point(32, 168)
        Me.txt97.MaxLength = 8
        Me.txt97.Name = "txt97"
        Me.txt97.Size = New System.Drawing.Size(72, 20)
        Me.txt97.TabIndex = 6
        Me.txt97.Text = "Certific"
        Me.ToolTip1.SetToolTip(Me.txt97, "Certific")
        '
        'txt96
        '
        Me.txt96.Location = New System.Drawing.Point(32, 144)
        Me.txt96.MaxLength = 8
        Me.txt96.Name = "txt96"
        Me.txt96.Size = New System.Drawing.Size(72, 20)
        Me.txt96.TabIndex = 5
        Me.txt96.Text = "Plu 96"
        Me.ToolTip1.SetToolTip(Me.txt96, "Plu 96")
        '
        'txt95
        '
        Me.txt95.Location = New System.Drawing.Point(32, 120)
        Me.txt95.MaxLength = 8
        Me.txt95.Name = "txt95"
        Me.txt95.Size = New System.Drawing.Size(72, 20)
        Me.txt95.TabIndex = 4
        Me.txt95.Text = "Plu 95"
        Me.ToolTip1.SetToolTip(Me.txt95, "Plu 95")
        '
        'txt94
        '
        Me.txt94.Location = New System.Drawing.Point(32, 96)
        Me.txt94.MaxLength = 8
        Me.txt94.Name = "txt94"
        Me.txt94.Size = New System.Drawing.Size(72, 20)
        Me.txt94.TabIndex = 3
        Me.txt94.Text = "Cortesía"
        Me.ToolTip1.SetToolTip(Me.txt94, "Cortesía")
        '
        'txt93
        '
        Me.txt93.Location = New System.Drawing.Point(32, 72)
        Me.txt93.MaxLength = 8
        Me.txt93.Name = "txt93"
        Me.txt93.Size = New System.Drawing.Size(72, 20)
        Me.txt93.TabIndex = 2
        Me.txt93.Text = "Crédito"
        Me.ToolTip1.SetToolTip(Me.txt93, "Crédito")
        '
        'txt92
        '
        Me.txt92.Location = New System.Drawing.Point(32, 48)
        Me.txt92.MaxLength = 8
        Me.txt92.Name = "txt92"
        Me.txt92.Size = New System.Drawing.Size(72, 20)
        Me.txt92.TabIndex = 1
        Me.txt92.Text = "Tarjetas"
        Me.ToolTip1.SetToolTip(Me.txt92, "Tarjetas")
        '
        'txt91
        '
        Me.txt91.Location = New System.Drawing.Point(32, 24)
        Me.txt91.MaxLength = 8
        Me.txt91.Name = "txt91"
        Me.txt91.Size = New System.Drawing.Size(72, 20)
        Me.txt91.TabIndex = 0
        Me.txt91.Text = "Efectivo"
        Me.ToolTip1.SetToolTip(Me.txt91, "Efectivo")
        '
        'txtProp
        '
        Me.txtProp.Location = New System.Drawing.Point(32, 8)
        Me.txtProp.MaxLength = 8
        Me.txtProp.Name = "txtProp"
        Me.txtProp.Size = New System.Drawing.Size(72, 20)
        Me.txtProp.TabIndex = 9
        Me.txtProp.Text = "Propina"
        Me.ToolTip1.SetToolTip(Me.txtProp, "Propina")
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(6, 444)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(188, 16)
        Me.Label1.TabIndex = 143
        Me.Label1.Text = "Instancia de Base de Datos BDSku"
        Me.ToolTip1.SetToolTip(Me.Label1, "Instancia de Base de Datos BDSku")
        '
        'txtS8
        '
        Me.txtS8.Location = New System.Drawing.Point(34, 160)
        Me.txtS8.MaxLength = 1
        Me.txtS8.Name = "txtS8"
        Me.txtS8.Size = New System.Drawing.Size(14, 20)
        Me.txtS8.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.txtS8, "Supercategoria")
        '
        'txtS7
        '
        Me.txtS7.Location = New System.Drawing.Point(34, 140)
        Me.txtS7.MaxLength = 1
        Me.txtS7.Name = "txtS7"
        Me.txtS7.Size = New System.Drawing.Size(14, 20)
        Me.txtS7.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.txtS7, "Supercategoria")
        '
        'txtS6
        '
        Me.txtS6.Location = New System.Drawing.Point(34, 120)
        Me.txtS6.MaxLength = 1
        Me.txtS6.Name = "txtS6"
        Me.txtS6.Size = New System.Drawing.Size(14, 20)
        Me.txtS6.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.txtS6, "Supercategoria")
        '
        'txtS5
        '
        Me.txtS5.Location = New System.Drawing.Point(34, 100)
        Me.txtS5.MaxLength = 1
        Me.txtS5.Name = "txtS5"
        Me.txtS5.Size = New System.Drawing.Size(14, 20)
        Me.txtS5.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.txtS5, "Supercategoria")
        '
        'txtS4
        '
        Me.txtS4.Location = New System.Drawing.Point(34, 80)
        Me.txtS4.MaxLength = 1
        Me.txtS4.Name = "txtS4"
        Me.txtS4.Size = New System.Drawing.Size(14, 20)
        Me.txtS4.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtS4, "Supercategoria")
        '
        'txtS3
        '
        Me.txtS3.Location = New System.Drawing.Point(34, 60)
        Me.txtS3.MaxLength = 1
        Me.txtS3.Name = "txtS3"
        Me.txtS3.Size = New System.Drawing.Size(14, 20)
        Me.txtS3.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtS3, "Supercategoria")
        '
        'txtS2
        '
        Me.txtS2.Location = New System.Drawing.Point(34, 40)
        Me.txtS2.MaxLength = 1
        Me.txtS2.Name = "txtS2"
        Me.txtS2.Size = New System.Drawing.Size(14, 20)
        Me.txtS2.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtS2, "Supercategoria")
        '
        'txtS1
        '
        Me.txtS1.Location = New System.Drawing.Point(34, 20)
        Me.txtS1.MaxLength = 1
        Me.txtS1.Name = "txtS1"
        Me.txtS1.Size = New System.Drawing.Size(14, 20)
        Me.txtS1.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtS1, "Supercategoria")
        '
        'txtUrl
        '
        Me.txtUrl.Location = New System.Drawing.Point(6, 460)
        Me.txtUrl.MaxLength = 40
        Me.txtUrl.Name = "txtUrl"
        Me.txtUrl.Size = New System.Drawing.Size(188, 20)
        Me.txtUrl.TabIndex = 142
        Me.ToolTip1.SetToolTip(Me.txtUrl, "Instancia de Base de Datos BDSku")
        '
        'chkOrd
        '
        Me.chkOrd.AutoSize = True
        Me.chkOrd.Location = New System.Drawing.Point(309, 70)
        Me.chkOrd.Name = "chkOrd"
        Me.chkOrd.Size = New System.Drawing.Size(89, 17)
        Me.chkOrd.TabIndex = 141
        Me.chkOrd.Text = "Activar orden"
        Me.ToolTip1.SetToolTip(Me.chkOrd, "Activar el orden en que se exhiben las supercategorias")
        Me.chkOrd.UseVisualStyleBackColor = True
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(281, 16)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(51, 13)
        Me.Label28.TabIndex = 20
        Me.Label28.Text = "En Inglés"
        Me.ToolTip1.SetToolTip(Me.Label28, "Enviar también reporte en ingles")
        '
        'chkEng
        '
        Me.chkEng.Location = New System.Drawing.Point(300, 34)
        Me.chkEng.Name = "chkEng"
        Me.chkEng.Size = New System.Drawing.Size(21, 16)
        Me.chkEng.TabIndex = 19
        Me.ToolTip1.SetToolTip(Me.chkEng, "Enviar también reporte en ingles")
        '
        'chkActLoc
        '
        Me.chkActLoc.AutoSize = True
        Me.chkActLoc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkActLoc.Location = New System.Drawing.Point(8, 387)
        Me.chkActLoc.Name = "chkActLoc"
        Me.chkActLoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkActLoc.Size = New System.Drawing.Size(307, 17)
        Me.chkActLoc.TabIndex = 145
        Me.chkActLoc.Text = "Actualizar localización al entrar. Requiere archivo LicLoc.txt"
        Me.ToolTip1.SetToolTip(Me.chkActLoc, "Actualizar localización al entrar. Requiere archivo LicLoc.txt")
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkActLoc)
        Me.GroupBox2.Controls.Add(Me.chkAcuTip1)
        Me.GroupBox2.Controls.Add(Me.chkLocLoc)
        Me.GroupBox2.Controls.Add(Me.chkNoPlu888)
        Me.GroupBox2.Controls.Add(Me.chkRepSnc)
        Me.GroupBox2.Controls.Add(Me.chkEfeEys)
        Me.GroupBox2.Controls.Add(Me.chkFec)
        Me.GroupBox2.Controls.Add(Me.chkNoCamb)
        Me.GroupBox2.Controls.Add(Me.chkPdv)
        Me.GroupBox2.Controls.Add(Me.chkDsc)
        Me.GroupBox2.Controls.Add(Me.chkNoExhEfeNet)
        Me.GroupBox2.Controls.Add(Me.chkRepVtaEmp)
        Me.GroupBox2.Controls.Add(Me.chkInterno)
        Me.GroupBox2.Controls.Add(Me.chkNoCarZro)
        Me.GroupBox2.Controls.Add(Me.chkLocPos)
        Me.GroupBox2.Controls.Add(Me.chkNoValCert)
        Me.GroupBox2.Controls.Add(Me.chkVtaInt)
        Me.GroupBox2.Controls.Add(Me.chkBak)
        Me.GroupBox2.Controls.Add(Me.chkNoSales)
        Me.GroupBox2.Controls.Add(Me.chkHp)
        Me.GroupBox2.Controls.Add(Me.chkImp)
        Me.GroupBox2.Controls.Add(Me.chkEnc)
        Me.GroupBox2.Controls.Add(Me.chkSNCword)
        Me.GroupBox2.Controls.Add(Me.chkSNCnote)
        Me.GroupBox2.Controls.Add(Me.chkExhRepSNC)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 8)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(371, 492)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        '
        'PicLogo
        '
        Me.PicLogo.Image = CType(resources.GetObject("PicLogo.Image"), System.Drawing.Image)
        Me.PicLogo.Location = New System.Drawing.Point(16, 605)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(52, 22)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogo.TabIndex = 218
        Me.PicLogo.TabStop = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(22, 22)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator3, Me.GuardarToolStripButton, Me.BorrarInsToolStripButton1, Me.AltaLocToolStripButton1, Me.TransferirToolStripButton, Me.ExhibirToolStripButton, Me.AltaTerminalToolStripButton, Me.AltaLocPosToolStripButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(486, 44)
        Me.ToolStrip1.TabIndex = 219
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 44)
        '
        'GuardarToolStripButton
        '
        Me.GuardarToolStripButton.Image = CType(resources.GetObject("GuardarToolStripButton.Image"), System.Drawing.Image)
        Me.GuardarToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GuardarToolStripButton.Name = "GuardarToolStripButton"
        Me.GuardarToolStripButton.Size = New System.Drawing.Size(53, 41)
        Me.GuardarToolStripButton.Text = "&Guardar"
        Me.GuardarToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'BorrarInsToolStripButton1
        '
        Me.BorrarInsToolStripButton1.Image = CType(resources.GetObject("BorrarInsToolStripButton1.Image"), System.Drawing.Image)
        Me.BorrarInsToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BorrarInsToolStripButton1.Name = "BorrarInsToolStripButton1"
        Me.BorrarInsToolStripButton1.Size = New System.Drawing.Size(43, 41)
        Me.BorrarInsToolStripButton1.Text = "&Borrar"
        Me.BorrarInsToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.BorrarInsToolStripButton1.ToolTipText = "Borrar Localización asignada"
        '
        'AltaLocToolStripButton1
        '
        Me.AltaLocToolStripButton1.Image = CType(resources.GetObject("AltaLocToolStripButton1.Image"), System.Drawing.Image)
        Me.AltaLocToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AltaLocToolStripButton1.Name = "AltaLocToolStripButton1"
        Me.AltaLocToolStripButton1.Size = New System.Drawing.Size(55, 41)
        Me.AltaLocToolStripButton1.Text = "&Sucursal"
        Me.AltaLocToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.AltaLocToolStripButton1.ToolTipText = "Alta de localizaciones"
        '
        'TransferirToolStripButton
        '
        Me.TransferirToolStripButton.Image = CType(resources.GetObject("TransferirToolStripButton.Image"), System.Drawing.Image)
        Me.TransferirToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TransferirToolStripButton.Name = "TransferirToolStripButton"
        Me.TransferirToolStripButton.Size = New System.Drawing.Size(45, 41)
        Me.TransferirToolStripButton.Text = "&Ventas"
        Me.TransferirToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.TransferirToolStripButton.ToolTipText = "Transferir Ventas"
        '
        'ExhibirToolStripButton
        '
        Me.ExhibirToolStripButton.Image = CType(resources.GetObject("ExhibirToolStripButton.Image"), System.Drawing.Image)
        Me.ExhibirToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ExhibirToolStripButton.Name = "ExhibirToolStripButton"
        Me.ExhibirToolStripButton.Size = New System.Drawing.Size(46, 41)
        Me.ExhibirToolStripButton.Text = "&Exhibir"
        Me.ExhibirToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ExhibirToolStripButton.ToolTipText = "Exhibir formas de pago originales"
        '
        'AltaTerminalToolStripButton
        '
        Me.AltaTerminalToolStripButton.Image = CType(resources.GetObject("AltaTerminalToolStripButton.Image"), System.Drawing.Image)
        Me.AltaTerminalToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AltaTerminalToolStripButton.Name = "AltaTerminalToolStripButton"
        Me.AltaTerminalToolStripButton.Size = New System.Drawing.Size(54, 41)
        Me.AltaTerminalToolStripButton.Text = "&Alta Pos"
        Me.AltaTerminalToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.AltaTerminalToolStripButton.ToolTipText = "Alta de terminales Pos"
        '
        'AltaLocPosToolStripButton
        '
        Me.AltaLocPosToolStripButton.Image = CType(resources.GetObject("AltaLocPosToolStripButton.Image"), System.Drawing.Image)
        Me.AltaLocPosToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AltaLocPosToolStripButton.Name = "AltaLocPosToolStripButton"
        Me.AltaLocPosToolStripButton.Size = New System.Drawing.Size(52, 41)
        Me.AltaLocPosToolStripButton.Text = "&Loc Pos"
        Me.AltaLocPosToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.AltaLocPosToolStripButton.ToolTipText = "Alta de localizaciones pos"
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(454, 506)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Opciones"
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.lblLoc)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.GroupBox4)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.fraOrden)
        Me.TabPage1.Controls.Add(Me.txtUrl)
        Me.TabPage1.Controls.Add(Me.chkOrd)
        Me.TabPage1.Controls.Add(Me.GroupBox3)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(454, 506)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Parámetros"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.txt99)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.txt98)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.txt97)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.txt96)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.txt95)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.txt94)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.txt93)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txt92)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txt91)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 70)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(112, 240)
        Me.GroupBox1.TabIndex = 138
        Me.GroupBox1.TabStop = False
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(8, 216)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(24, 20)
        Me.Label13.TabIndex = 36
        Me.Label13.Text = "99"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(8, 192)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(24, 20)
        Me.Label12.TabIndex = 34
        Me.Label12.Text = "98"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(8, 168)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(24, 20)
        Me.Label11.TabIndex = 32
        Me.Label11.Text = "97"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 144)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(24, 20)
        Me.Label10.TabIndex = 30
        Me.Label10.Text = "96"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 120)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(24, 20)
        Me.Label9.TabIndex = 28
        Me.Label9.Text = "95"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 96)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(24, 20)
        Me.Label8.TabIndex = 26
        Me.Label8.Text = "94"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 72)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(24, 20)
        Me.Label7.TabIndex = 24
        Me.Label7.Text = "93"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 48)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(24, 20)
        Me.Label6.TabIndex = 22
        Me.Label6.Text = "92"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(24, 20)
        Me.Label3.TabIndex = 20
        Me.Label3.Text = "91"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 16)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "Formas de Pago"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label14)
        Me.GroupBox4.Controls.Add(Me.txtProp)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 312)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(112, 32)
        Me.GroupBox4.TabIndex = 137
        Me.GroupBox4.TabStop = False
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(8, 8)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(24, 20)
        Me.Label14.TabIndex = 38
        Me.Label14.Text = "Pro"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'fraOrden
        '
        Me.fraOrden.Controls.Add(Me.txtS8)
        Me.fraOrden.Controls.Add(Me.txtS7)
        Me.fraOrden.Controls.Add(Me.txtS6)
        Me.fraOrden.Controls.Add(Me.txtS5)
        Me.fraOrden.Controls.Add(Me.txtS4)
        Me.fraOrden.Controls.Add(Me.txtS3)
        Me.fraOrden.Controls.Add(Me.txtS2)
        Me.fraOrden.Controls.Add(Me.txtS1)
        Me.fraOrden.Controls.Add(Me.Label27)
        Me.fraOrden.Controls.Add(Me.Label26)
        Me.fraOrden.Controls.Add(Me.Label25)
        Me.fraOrden.Controls.Add(Me.Label24)
        Me.fraOrden.Controls.Add(Me.Label23)
        Me.fraOrden.Controls.Add(Me.Label22)
        Me.fraOrden.Controls.Add(Me.Label21)
        Me.fraOrden.Controls.Add(Me.Label20)
        Me.fraOrden.Location = New System.Drawing.Point(309, 93)
        Me.fraOrden.Name = "fraOrden"
        Me.fraOrden.Size = New System.Drawing.Size(58, 188)
        Me.fraOrden.TabIndex = 140
        Me.fraOrden.TabStop = False
        Me.fraOrden.Text = "Orden"
        Me.fraOrden.Visible = False
        '
        'Label27
        '
        Me.Label27.ForeColor = System.Drawing.Color.Blue
        Me.Label27.Location = New System.Drawing.Point(10, 160)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(24, 20)
        Me.Label27.TabIndex = 44
        Me.Label27.Text = "8"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label26
        '
        Me.Label26.ForeColor = System.Drawing.Color.Blue
        Me.Label26.Location = New System.Drawing.Point(10, 140)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(24, 20)
        Me.Label26.TabIndex = 43
        Me.Label26.Text = "7"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label25
        '
        Me.Label25.ForeColor = System.Drawing.Color.Blue
        Me.Label25.Location = New System.Drawing.Point(10, 120)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(24, 20)
        Me.Label25.TabIndex = 42
        Me.Label25.Text = "6"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label24
        '
        Me.Label24.ForeColor = System.Drawing.Color.Blue
        Me.Label24.Location = New System.Drawing.Point(10, 100)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(24, 20)
        Me.Label24.TabIndex = 41
        Me.Label24.Text = "5"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label23
        '
        Me.Label23.ForeColor = System.Drawing.Color.Blue
        Me.Label23.Location = New System.Drawing.Point(10, 80)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(24, 20)
        Me.Label23.TabIndex = 40
        Me.Label23.Text = "4"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label22
        '
        Me.Label22.ForeColor = System.Drawing.Color.Blue
        Me.Label22.Location = New System.Drawing.Point(10, 60)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(24, 20)
        Me.Label22.TabIndex = 39
        Me.Label22.Text = "3"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label21
        '
        Me.Label21.ForeColor = System.Drawing.Color.Blue
        Me.Label21.Location = New System.Drawing.Point(10, 40)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(24, 20)
        Me.Label21.TabIndex = 38
        Me.Label21.Text = "2"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label20
        '
        Me.Label20.ForeColor = System.Drawing.Color.Blue
        Me.Label20.Location = New System.Drawing.Point(10, 20)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(24, 20)
        Me.Label20.TabIndex = 37
        Me.Label20.Text = "1"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label28)
        Me.GroupBox3.Controls.Add(Me.chkEng)
        Me.GroupBox3.Controls.Add(Me.Label19)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.chkEntSalEma)
        Me.GroupBox3.Controls.Add(Me.chkEntSalImp)
        Me.GroupBox3.Controls.Add(Me.Label17)
        Me.GroupBox3.Controls.Add(Me.Label16)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.chkVtaEmpEma)
        Me.GroupBox3.Controls.Add(Me.chkVtaEmpImp)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 357)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(392, 73)
        Me.GroupBox3.TabIndex = 139
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Ventas a Celular"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(19, 50)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(94, 13)
        Me.Label19.TabIndex = 18
        Me.Label19.Text = "Entradas y Salidas"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(19, 34)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(101, 13)
        Me.Label18.TabIndex = 17
        Me.Label18.Text = "Ventas por empresa"
        '
        'chkEntSalEma
        '
        Me.chkEntSalEma.Location = New System.Drawing.Point(219, 50)
        Me.chkEntSalEma.Name = "chkEntSalEma"
        Me.chkEntSalEma.Size = New System.Drawing.Size(21, 16)
        Me.chkEntSalEma.TabIndex = 16
        '
        'chkEntSalImp
        '
        Me.chkEntSalImp.Location = New System.Drawing.Point(143, 50)
        Me.chkEntSalImp.Name = "chkEntSalImp"
        Me.chkEntSalImp.Size = New System.Drawing.Size(20, 16)
        Me.chkEntSalImp.TabIndex = 15
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(5, 16)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(58, 13)
        Me.Label17.TabIndex = 14
        Me.Label17.Text = "R_VtaEmp"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(186, 16)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(83, 13)
        Me.Label16.TabIndex = 13
        Me.Label16.Text = "No enviar e-mail"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(117, 16)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(59, 13)
        Me.Label15.TabIndex = 12
        Me.Label15.Text = "No Imprimir"
        '
        'chkVtaEmpEma
        '
        Me.chkVtaEmpEma.Location = New System.Drawing.Point(219, 34)
        Me.chkVtaEmpEma.Name = "chkVtaEmpEma"
        Me.chkVtaEmpEma.Size = New System.Drawing.Size(21, 16)
        Me.chkVtaEmpEma.TabIndex = 11
        '
        'chkVtaEmpImp
        '
        Me.chkVtaEmpImp.Location = New System.Drawing.Point(143, 34)
        Me.chkVtaEmpImp.Name = "chkVtaEmpImp"
        Me.chkVtaEmpImp.Size = New System.Drawing.Size(20, 16)
        Me.chkVtaEmpImp.TabIndex = 10
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(12, 57)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(462, 532)
        Me.TabControl1.TabIndex = 220
        '
        'frmAvt_ManParametros
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(486, 639)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.PicLogo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAvt_ManParametros"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema Auditoría de Ventas - Parámetros"
        Me.ToolTip1.SetToolTip(Me, "4")
        Me.lblLoc.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.fraOrden.ResumeLayout(False)
        Me.fraOrden.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
