Partial Class frmAvt_AltaLoc
    Inherits System.Windows.Forms.Form
#Region " Código generado por el Diseñador de Windows Forms "

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAvt_AltaLoc))
        Me.ErrorProv = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.rad1 = New System.Windows.Forms.RadioButton()
        Me.rad0 = New System.Windows.Forms.RadioButton()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.cstrLoc1 = New ControlTextBoxStringNup.clase_TextBoxStringNup()
        Me.cStrUrl = New ControlTextBoxString.clase_TextBoxString()
        Me.txtClave = New System.Windows.Forms.TextBox()
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu()
        Me.mnuConLoc = New System.Windows.Forms.MenuItem()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtEmp = New ControlTextBoxString.clase_TextBoxString()
        Me.txtDom = New ControlTextBoxString.clase_TextBoxString()
        Me.txtCol = New ControlTextBoxString.clase_TextBoxString()
        Me.txtCiu = New ControlTextBoxString.clase_TextBoxString()
        Me.txtRfc = New ControlTextBoxString.clase_TextBoxString()
        Me.ctxtIva = New ControlTextBoxDecimal.clase_TextBoxDecimal()
        Me.txtCla5 = New ControlTextBoxString.clase_TextBoxString()
        Me.txtCla4 = New ControlTextBoxString.clase_TextBoxString()
        Me.txtCla3 = New ControlTextBoxString.clase_TextBoxString()
        Me.txtCla2 = New ControlTextBoxString.clase_TextBoxString()
        Me.txtCla1 = New ControlTextBoxString.clase_TextBoxString()
        Me.txtTip5 = New ControlTextBoxString.clase_TextBoxString()
        Me.txtTip4 = New ControlTextBoxString.clase_TextBoxString()
        Me.txtTip3 = New ControlTextBoxString.clase_TextBoxString()
        Me.txtTip2 = New ControlTextBoxString.clase_TextBoxString()
        Me.txtTip1 = New ControlTextBoxString.clase_TextBoxString()
        Me.txtHor5 = New ControlTextBoxString.clase_TextBoxString()
        Me.txtHor4 = New ControlTextBoxString.clase_TextBoxString()
        Me.txtHor3 = New ControlTextBoxString.clase_TextBoxString()
        Me.txtHor2 = New ControlTextBoxString.clase_TextBoxString()
        Me.txtHor1 = New ControlTextBoxString.clase_TextBoxString()
        Me.txtPlu1 = New ControlTextBoxEntero.clase_TextBoxEntero()
        Me.txtPlu2 = New ControlTextBoxEntero.clase_TextBoxEntero()
        Me.txtPlu3 = New ControlTextBoxEntero.clase_TextBoxEntero()
        Me.txtPlu4 = New ControlTextBoxEntero.clase_TextBoxEntero()
        Me.txtPlu5 = New ControlTextBoxEntero.clase_TextBoxEntero()
        Me.txtHi1 = New ControlTextBoxEntero.clase_TextBoxEntero()
        Me.txtHf1 = New ControlTextBoxEntero.clase_TextBoxEntero()
        Me.txtHi2 = New ControlTextBoxEntero.clase_TextBoxEntero()
        Me.txtHf2 = New ControlTextBoxEntero.clase_TextBoxEntero()
        Me.txtHi3 = New ControlTextBoxEntero.clase_TextBoxEntero()
        Me.txtHf3 = New ControlTextBoxEntero.clase_TextBoxEntero()
        Me.txtHi4 = New ControlTextBoxEntero.clase_TextBoxEntero()
        Me.txtHf4 = New ControlTextBoxEntero.clase_TextBoxEntero()
        Me.txtHi5 = New ControlTextBoxEntero.clase_TextBoxEntero()
        Me.txtHf5 = New ControlTextBoxEntero.clase_TextBoxEntero()
        Me.btnOri = New System.Windows.Forms.Button()
        Me.cmbTipo = New System.Windows.Forms.ComboBox()
        Me.lblS8 = New System.Windows.Forms.Label()
        Me.lblS7 = New System.Windows.Forms.Label()
        Me.lblS6 = New System.Windows.Forms.Label()
        Me.lblS5 = New System.Windows.Forms.Label()
        Me.lblS4 = New System.Windows.Forms.Label()
        Me.lblS3 = New System.Windows.Forms.Label()
        Me.lblS2 = New System.Windows.Forms.Label()
        Me.lblS1 = New System.Windows.Forms.Label()
        Me.btnS8 = New System.Windows.Forms.Button()
        Me.btnS7 = New System.Windows.Forms.Button()
        Me.btnS6 = New System.Windows.Forms.Button()
        Me.btnS5 = New System.Windows.Forms.Button()
        Me.btnS4 = New System.Windows.Forms.Button()
        Me.btnS3 = New System.Windows.Forms.Button()
        Me.btnS2 = New System.Windows.Forms.Button()
        Me.btnS1 = New System.Windows.Forms.Button()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txtCC = New ControlTextBoxString.clase_TextBoxString()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.txtEma = New ControlTextBoxString.clase_TextBoxString()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txtCC1 = New ControlTextBoxString.clase_TextBoxString()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txtCC2 = New ControlTextBoxString.clase_TextBoxString()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.txtCC3 = New ControlTextBoxString.clase_TextBoxString()
        Me.txtPropInc = New ControlTextBoxEntero.clase_TextBoxEntero()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txtMonMax = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.cmbBco = New System.Windows.Forms.ComboBox()
        Me.txtCod = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.txtPsw = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.txtUsu = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txtEma5 = New ControlTextBoxString.clase_TextBoxString()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.txtEma4 = New ControlTextBoxString.clase_TextBoxString()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.txtEma3 = New ControlTextBoxString.clase_TextBoxString()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.txtEma2 = New ControlTextBoxString.clase_TextBoxString()
        Me.txtEma1 = New ControlTextBoxString.clase_TextBoxString()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.txtEnt = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.txtCveEco = New System.Windows.Forms.TextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.txtEmi = New System.Windows.Forms.TextBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.txtID = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.chkIva = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.fraCIbanco = New System.Windows.Forms.GroupBox()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.fraBanorte = New System.Windows.Forms.GroupBox()
        Me.GroupBox13 = New System.Windows.Forms.GroupBox()
        Me.PicLogo = New System.Windows.Forms.PictureBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.NuevoToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.GuardarToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.BorrarToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ConsultarToolStripButton = New System.Windows.Forms.ToolStripButton()
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.fraCIbanco.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.fraBanorte.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ErrorProv
        '
        Me.ErrorProv.ContainerControl = Me
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.GroupBox8)
        Me.GroupBox1.Controls.Add(Me.Label27)
        Me.GroupBox1.Controls.Add(Me.cstrLoc1)
        Me.GroupBox1.Controls.Add(Me.cStrUrl)
        Me.GroupBox1.Controls.Add(Me.txtClave)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 47)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(400, 160)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(8, 128)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(104, 20)
        Me.Label11.TabIndex = 52
        Me.Label11.Text = "Carpeta de ventas"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.rad1)
        Me.GroupBox8.Controls.Add(Me.rad0)
        Me.GroupBox8.Controls.Add(Me.PictureBox4)
        Me.GroupBox8.Controls.Add(Me.PictureBox1)
        Me.GroupBox8.Location = New System.Drawing.Point(128, 112)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(248, 40)
        Me.GroupBox8.TabIndex = 51
        Me.GroupBox8.TabStop = False
        '
        'rad1
        '
        Me.rad1.Location = New System.Drawing.Point(168, 16)
        Me.rad1.Name = "rad1"
        Me.rad1.Size = New System.Drawing.Size(72, 16)
        Me.rad1.TabIndex = 1
        Me.rad1.Text = "Respaldo"
        Me.ToolTip1.SetToolTip(Me.rad1, "Carpeta de ventas respaldo del sistema")
        '
        'rad0
        '
        Me.rad0.Checked = True
        Me.rad0.Location = New System.Drawing.Point(40, 16)
        Me.rad0.Name = "rad0"
        Me.rad0.Size = New System.Drawing.Size(72, 16)
        Me.rad0.TabIndex = 0
        Me.rad0.TabStop = True
        Me.rad0.Text = "Standard"
        Me.ToolTip1.SetToolTip(Me.rad0, "Carpeta de ventas del sistema")
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(144, 16)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox4.TabIndex = 50
        Me.PictureBox4.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(16, 16)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.TabIndex = 43
        Me.PictureBox1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox1, "Carpeta de ventas")
        '
        'Label27
        '
        Me.Label27.ForeColor = System.Drawing.Color.Red
        Me.Label27.Location = New System.Drawing.Point(104, 24)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(288, 20)
        Me.Label27.TabIndex = 5
        Me.Label27.Text = "000 = Reservada por el sistema para LOCAL."
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label27, "000 = Esta PC")
        '
        'cstrLoc1
        '
        Me.cstrLoc1.Location = New System.Drawing.Point(80, 44)
        Me.cstrLoc1.MaxLength = 80
        Me.cstrLoc1.Name = "cstrLoc1"
        Me.cstrLoc1.Size = New System.Drawing.Size(312, 20)
        Me.cstrLoc1.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.cstrLoc1, "Nombre de la localización")
        '
        'cStrUrl
        '
        Me.cStrUrl.Location = New System.Drawing.Point(80, 64)
        Me.cStrUrl.MaxLength = 80
        Me.cStrUrl.Name = "cStrUrl"
        Me.cStrUrl.Size = New System.Drawing.Size(312, 20)
        Me.cStrUrl.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.cStrUrl, "Dirección URL ")
        '
        'txtClave
        '
        Me.txtClave.AllowDrop = True
        Me.txtClave.ContextMenu = Me.ContextMenu1
        Me.txtClave.Location = New System.Drawing.Point(80, 24)
        Me.txtClave.MaxLength = 3
        Me.txtClave.Name = "txtClave"
        Me.txtClave.Size = New System.Drawing.Size(24, 20)
        Me.txtClave.TabIndex = 0
        Me.txtClave.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuConLoc})
        '
        'mnuConLoc
        '
        Me.mnuConLoc.Index = 0
        Me.mnuConLoc.Text = "Consultar localizaciones"
        '
        'Label4
        '
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(77, 88)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(224, 16)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "http://xxxxxxxxxxxxxxxxxx.no-ip.org:nnnnn"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 20)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "URL"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 20)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Localización"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 20)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Clave"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        '
        'txtEmp
        '
        Me.txtEmp.Location = New System.Drawing.Point(80, 24)
        Me.txtEmp.MaxLength = 80
        Me.txtEmp.Name = "txtEmp"
        Me.txtEmp.Size = New System.Drawing.Size(312, 20)
        Me.txtEmp.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtEmp, "Nombre de la empresa")
        '
        'txtDom
        '
        Me.txtDom.Location = New System.Drawing.Point(80, 44)
        Me.txtDom.MaxLength = 80
        Me.txtDom.Name = "txtDom"
        Me.txtDom.Size = New System.Drawing.Size(312, 20)
        Me.txtDom.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtDom, "Domicilio")
        '
        'txtCol
        '
        Me.txtCol.Location = New System.Drawing.Point(80, 64)
        Me.txtCol.MaxLength = 80
        Me.txtCol.Name = "txtCol"
        Me.txtCol.Size = New System.Drawing.Size(312, 20)
        Me.txtCol.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtCol, "Colonia")
        '
        'txtCiu
        '
        Me.txtCiu.Location = New System.Drawing.Point(80, 84)
        Me.txtCiu.MaxLength = 80
        Me.txtCiu.Name = "txtCiu"
        Me.txtCiu.Size = New System.Drawing.Size(312, 20)
        Me.txtCiu.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtCiu, "Ciudad")
        '
        'txtRfc
        '
        Me.txtRfc.Location = New System.Drawing.Point(80, 105)
        Me.txtRfc.MaxLength = 80
        Me.txtRfc.Name = "txtRfc"
        Me.txtRfc.Size = New System.Drawing.Size(312, 20)
        Me.txtRfc.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.txtRfc, "Registro federal de causantes")
        '
        'ctxtIva
        '
        Me.ctxtIva.Location = New System.Drawing.Point(8, 8)
        Me.ctxtIva.MaxLength = 7
        Me.ctxtIva.Name = "ctxtIva"
        Me.ctxtIva.Size = New System.Drawing.Size(48, 20)
        Me.ctxtIva.TabIndex = 0
        Me.ctxtIva.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.ctxtIva, "Porcentaje de iva")
        '
        'txtCla5
        '
        Me.txtCla5.Location = New System.Drawing.Point(24, 104)
        Me.txtCla5.MaxLength = 12
        Me.txtCla5.Name = "txtCla5"
        Me.txtCla5.Size = New System.Drawing.Size(104, 20)
        Me.txtCla5.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.txtCla5, "Descripción de Clasificación contable")
        '
        'txtCla4
        '
        Me.txtCla4.Location = New System.Drawing.Point(24, 84)
        Me.txtCla4.MaxLength = 12
        Me.txtCla4.Name = "txtCla4"
        Me.txtCla4.Size = New System.Drawing.Size(104, 20)
        Me.txtCla4.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtCla4, "Descripción de Clasificación contable")
        '
        'txtCla3
        '
        Me.txtCla3.Location = New System.Drawing.Point(24, 64)
        Me.txtCla3.MaxLength = 12
        Me.txtCla3.Name = "txtCla3"
        Me.txtCla3.Size = New System.Drawing.Size(104, 20)
        Me.txtCla3.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtCla3, "Descripción de Clasificación contable")
        '
        'txtCla2
        '
        Me.txtCla2.Location = New System.Drawing.Point(24, 44)
        Me.txtCla2.MaxLength = 12
        Me.txtCla2.Name = "txtCla2"
        Me.txtCla2.Size = New System.Drawing.Size(104, 20)
        Me.txtCla2.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtCla2, "Descripción de Clasificación contable")
        '
        'txtCla1
        '
        Me.txtCla1.Location = New System.Drawing.Point(24, 24)
        Me.txtCla1.MaxLength = 12
        Me.txtCla1.Name = "txtCla1"
        Me.txtCla1.Size = New System.Drawing.Size(104, 20)
        Me.txtCla1.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtCla1, "Descripción de Clasificación contable")
        '
        'txtTip5
        '
        Me.txtTip5.Location = New System.Drawing.Point(24, 104)
        Me.txtTip5.MaxLength = 20
        Me.txtTip5.Name = "txtTip5"
        Me.txtTip5.Size = New System.Drawing.Size(104, 20)
        Me.txtTip5.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.txtTip5, "Descripción de Tipo de Venta")
        '
        'txtTip4
        '
        Me.txtTip4.Location = New System.Drawing.Point(24, 84)
        Me.txtTip4.MaxLength = 20
        Me.txtTip4.Name = "txtTip4"
        Me.txtTip4.Size = New System.Drawing.Size(104, 20)
        Me.txtTip4.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.txtTip4, "Descripción de Tipo de Venta")
        '
        'txtTip3
        '
        Me.txtTip3.Location = New System.Drawing.Point(24, 64)
        Me.txtTip3.MaxLength = 20
        Me.txtTip3.Name = "txtTip3"
        Me.txtTip3.Size = New System.Drawing.Size(104, 20)
        Me.txtTip3.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.txtTip3, "Descripción de Tipo de Venta")
        '
        'txtTip2
        '
        Me.txtTip2.Location = New System.Drawing.Point(24, 44)
        Me.txtTip2.MaxLength = 20
        Me.txtTip2.Name = "txtTip2"
        Me.txtTip2.Size = New System.Drawing.Size(104, 20)
        Me.txtTip2.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtTip2, "Descripción de Tipo de Venta")
        '
        'txtTip1
        '
        Me.txtTip1.Location = New System.Drawing.Point(24, 24)
        Me.txtTip1.MaxLength = 20
        Me.txtTip1.Name = "txtTip1"
        Me.txtTip1.Size = New System.Drawing.Size(104, 20)
        Me.txtTip1.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtTip1, "Descripción de Tipo de Venta")
        '
        'txtHor5
        '
        Me.txtHor5.Location = New System.Drawing.Point(24, 104)
        Me.txtHor5.MaxLength = 20
        Me.txtHor5.Name = "txtHor5"
        Me.txtHor5.Size = New System.Drawing.Size(104, 20)
        Me.txtHor5.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.txtHor5, "Descripción de horario")
        '
        'txtHor4
        '
        Me.txtHor4.Location = New System.Drawing.Point(24, 84)
        Me.txtHor4.MaxLength = 20
        Me.txtHor4.Name = "txtHor4"
        Me.txtHor4.Size = New System.Drawing.Size(104, 20)
        Me.txtHor4.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.txtHor4, "Descripción de horario")
        '
        'txtHor3
        '
        Me.txtHor3.Location = New System.Drawing.Point(24, 64)
        Me.txtHor3.MaxLength = 20
        Me.txtHor3.Name = "txtHor3"
        Me.txtHor3.Size = New System.Drawing.Size(104, 20)
        Me.txtHor3.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.txtHor3, "Descripción de horario")
        '
        'txtHor2
        '
        Me.txtHor2.Location = New System.Drawing.Point(24, 44)
        Me.txtHor2.MaxLength = 20
        Me.txtHor2.Name = "txtHor2"
        Me.txtHor2.Size = New System.Drawing.Size(104, 20)
        Me.txtHor2.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtHor2, "Descripción de horario")
        '
        'txtHor1
        '
        Me.txtHor1.Location = New System.Drawing.Point(24, 24)
        Me.txtHor1.MaxLength = 20
        Me.txtHor1.Name = "txtHor1"
        Me.txtHor1.Size = New System.Drawing.Size(104, 20)
        Me.txtHor1.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtHor1, "Descripción de horario")
        '
        'txtPlu1
        '
        Me.txtPlu1.Location = New System.Drawing.Point(128, 24)
        Me.txtPlu1.MaxLength = 5
        Me.txtPlu1.Name = "txtPlu1"
        Me.txtPlu1.Size = New System.Drawing.Size(40, 20)
        Me.txtPlu1.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtPlu1, "Plu")
        '
        'txtPlu2
        '
        Me.txtPlu2.Location = New System.Drawing.Point(128, 44)
        Me.txtPlu2.MaxLength = 5
        Me.txtPlu2.Name = "txtPlu2"
        Me.txtPlu2.Size = New System.Drawing.Size(40, 20)
        Me.txtPlu2.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtPlu2, "Plu")
        '
        'txtPlu3
        '
        Me.txtPlu3.Location = New System.Drawing.Point(128, 64)
        Me.txtPlu3.MaxLength = 5
        Me.txtPlu3.Name = "txtPlu3"
        Me.txtPlu3.Size = New System.Drawing.Size(40, 20)
        Me.txtPlu3.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.txtPlu3, "Plu")
        '
        'txtPlu4
        '
        Me.txtPlu4.Location = New System.Drawing.Point(128, 84)
        Me.txtPlu4.MaxLength = 5
        Me.txtPlu4.Name = "txtPlu4"
        Me.txtPlu4.Size = New System.Drawing.Size(40, 20)
        Me.txtPlu4.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.txtPlu4, "Plu")
        '
        'txtPlu5
        '
        Me.txtPlu5.Location = New System.Drawing.Point(128, 104)
        Me.txtPlu5.MaxLength = 5
        Me.txtPlu5.Name = "txtPlu5"
        Me.txtPlu5.Size = New System.Drawing.Size(40, 20)
        Me.txtPlu5.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.txtPlu5, "Plu")
        '
        'txtHi1
        '
        Me.txtHi1.Location = New System.Drawing.Point(128, 24)
        Me.txtHi1.MaxLength = 4
        Me.txtHi1.Name = "txtHi1"
        Me.txtHi1.Size = New System.Drawing.Size(32, 20)
        Me.txtHi1.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtHi1, "Hora Inicial")
        '
        'txtHf1
        '
        Me.txtHf1.Location = New System.Drawing.Point(160, 24)
        Me.txtHf1.MaxLength = 4
        Me.txtHf1.Name = "txtHf1"
        Me.txtHf1.Size = New System.Drawing.Size(32, 20)
        Me.txtHf1.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtHf1, "Hora Final")
        '
        'txtHi2
        '
        Me.txtHi2.Location = New System.Drawing.Point(128, 44)
        Me.txtHi2.MaxLength = 4
        Me.txtHi2.Name = "txtHi2"
        Me.txtHi2.Size = New System.Drawing.Size(32, 20)
        Me.txtHi2.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.txtHi2, "Hora Inicial")
        '
        'txtHf2
        '
        Me.txtHf2.Location = New System.Drawing.Point(160, 44)
        Me.txtHf2.MaxLength = 4
        Me.txtHf2.Name = "txtHf2"
        Me.txtHf2.Size = New System.Drawing.Size(32, 20)
        Me.txtHf2.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.txtHf2, "Hora Final")
        '
        'txtHi3
        '
        Me.txtHi3.Location = New System.Drawing.Point(128, 64)
        Me.txtHi3.MaxLength = 4
        Me.txtHi3.Name = "txtHi3"
        Me.txtHi3.Size = New System.Drawing.Size(32, 20)
        Me.txtHi3.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.txtHi3, "Hora Inicial")
        '
        'txtHf3
        '
        Me.txtHf3.Location = New System.Drawing.Point(160, 64)
        Me.txtHf3.MaxLength = 4
        Me.txtHf3.Name = "txtHf3"
        Me.txtHf3.Size = New System.Drawing.Size(32, 20)
        Me.txtHf3.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.txtHf3, "Hora Final")
        '
        'txtHi4
        '
        Me.txtHi4.Location = New System.Drawing.Point(128, 84)
        Me.txtHi4.MaxLength = 4
        Me.txtHi4.Name = "txtHi4"
        Me.txtHi4.Size = New System.Drawing.Size(32, 20)
        Me.txtHi4.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.txtHi4, "Hora Inicial")
        '
        'txtHf4
        '
        Me.txtHf4.Location = New System.Drawing.Point(160, 84)
        Me.txtHf4.MaxLength = 4
        Me.txtHf4.Name = "txtHf4"
        Me.txtHf4.Size = New System.Drawing.Size(32, 20)
        Me.txtHf4.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.txtHf4, "Hora Final")
        '
        'txtHi5
        '
        Me.txtHi5.Location = New System.Drawing.Point(128, 104)
        Me.txtHi5.MaxLength = 4
        Me.txtHi5.Name = "txtHi5"
        Me.txtHi5.Size = New System.Drawing.Size(32, 20)
        Me.txtHi5.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.txtHi5, "Hora Inicial")
        '
        'txtHf5
        '
        Me.txtHf5.Location = New System.Drawing.Point(160, 104)
        Me.txtHf5.MaxLength = 4
        Me.txtHf5.Name = "txtHf5"
        Me.txtHf5.Size = New System.Drawing.Size(32, 20)
        Me.txtHf5.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.txtHf5, "Hora Final")
        '
        'btnOri
        '
        Me.btnOri.Image = CType(resources.GetObject("btnOri.Image"), System.Drawing.Image)
        Me.btnOri.Location = New System.Drawing.Point(259, 458)
        Me.btnOri.Name = "btnOri"
        Me.btnOri.Size = New System.Drawing.Size(24, 24)
        Me.btnOri.TabIndex = 58
        Me.ToolTip1.SetToolTip(Me.btnOri, "Exhibir datos originales")
        '
        'cmbTipo
        '
        Me.cmbTipo.DisplayMember = "0"
        Me.cmbTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipo.Items.AddRange(New Object() {"Alimentos", "Bebidas", "Cover", "Tienda", "Otros"})
        Me.cmbTipo.Location = New System.Drawing.Point(112, 40)
        Me.cmbTipo.Name = "cmbTipo"
        Me.cmbTipo.Size = New System.Drawing.Size(88, 21)
        Me.cmbTipo.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.cmbTipo, "Tipo de plu")
        Me.cmbTipo.ValueMember = "0"
        '
        'lblS8
        '
        Me.lblS8.Location = New System.Drawing.Point(40, 208)
        Me.lblS8.Name = "lblS8"
        Me.lblS8.Size = New System.Drawing.Size(56, 24)
        Me.lblS8.TabIndex = 15
        Me.lblS8.Text = "1"
        Me.lblS8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblS8, "Tipo de plu asignado")
        '
        'lblS7
        '
        Me.lblS7.Location = New System.Drawing.Point(40, 184)
        Me.lblS7.Name = "lblS7"
        Me.lblS7.Size = New System.Drawing.Size(56, 24)
        Me.lblS7.TabIndex = 14
        Me.lblS7.Text = "1"
        Me.lblS7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblS7, "Tipo de plu asignado")
        '
        'lblS6
        '
        Me.lblS6.Location = New System.Drawing.Point(40, 160)
        Me.lblS6.Name = "lblS6"
        Me.lblS6.Size = New System.Drawing.Size(56, 24)
        Me.lblS6.TabIndex = 13
        Me.lblS6.Text = "1"
        Me.lblS6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblS6, "Tipo de plu asignado")
        '
        'lblS5
        '
        Me.lblS5.Location = New System.Drawing.Point(40, 136)
        Me.lblS5.Name = "lblS5"
        Me.lblS5.Size = New System.Drawing.Size(56, 24)
        Me.lblS5.TabIndex = 12
        Me.lblS5.Text = "1"
        Me.lblS5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblS5, "Tipo de plu asignado")
        '
        'lblS4
        '
        Me.lblS4.Location = New System.Drawing.Point(40, 112)
        Me.lblS4.Name = "lblS4"
        Me.lblS4.Size = New System.Drawing.Size(56, 24)
        Me.lblS4.TabIndex = 11
        Me.lblS4.Text = "1"
        Me.lblS4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblS4, "Tipo de plu asignado")
        '
        'lblS3
        '
        Me.lblS3.Location = New System.Drawing.Point(40, 88)
        Me.lblS3.Name = "lblS3"
        Me.lblS3.Size = New System.Drawing.Size(56, 24)
        Me.lblS3.TabIndex = 10
        Me.lblS3.Text = "1"
        Me.lblS3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblS3, "Tipo de plu asignado")
        '
        'lblS2
        '
        Me.lblS2.Location = New System.Drawing.Point(40, 64)
        Me.lblS2.Name = "lblS2"
        Me.lblS2.Size = New System.Drawing.Size(56, 24)
        Me.lblS2.TabIndex = 9
        Me.lblS2.Text = "1"
        Me.lblS2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblS2, "Tipo de plu asignado")
        '
        'lblS1
        '
        Me.lblS1.Location = New System.Drawing.Point(40, 40)
        Me.lblS1.Name = "lblS1"
        Me.lblS1.Size = New System.Drawing.Size(56, 24)
        Me.lblS1.TabIndex = 8
        Me.lblS1.Text = "1"
        Me.lblS1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblS1, "Tipo de plu asignado")
        '
        'btnS8
        '
        Me.btnS8.Location = New System.Drawing.Point(8, 208)
        Me.btnS8.Name = "btnS8"
        Me.btnS8.Size = New System.Drawing.Size(24, 24)
        Me.btnS8.TabIndex = 8
        Me.btnS8.Text = "8"
        Me.ToolTip1.SetToolTip(Me.btnS8, "Supercategoría.  Clic para asignar tipo de plu.")
        '
        'btnS7
        '
        Me.btnS7.Location = New System.Drawing.Point(8, 184)
        Me.btnS7.Name = "btnS7"
        Me.btnS7.Size = New System.Drawing.Size(24, 24)
        Me.btnS7.TabIndex = 7
        Me.btnS7.Text = "7"
        Me.ToolTip1.SetToolTip(Me.btnS7, "Supercategoría.  Clic para asignar tipo de plu.")
        '
        'btnS6
        '
        Me.btnS6.Location = New System.Drawing.Point(8, 160)
        Me.btnS6.Name = "btnS6"
        Me.btnS6.Size = New System.Drawing.Size(24, 24)
        Me.btnS6.TabIndex = 6
        Me.btnS6.Text = "6"
        Me.ToolTip1.SetToolTip(Me.btnS6, "Supercategoría.  Clic para asignar tipo de plu.")
        '
        'btnS5
        '
        Me.btnS5.Location = New System.Drawing.Point(8, 136)
        Me.btnS5.Name = "btnS5"
        Me.btnS5.Size = New System.Drawing.Size(24, 24)
        Me.btnS5.TabIndex = 5
        Me.btnS5.Text = "5"
        Me.ToolTip1.SetToolTip(Me.btnS5, "Supercategoría.  Clic para asignar tipo de plu.")
        '
        'btnS4
        '
        Me.btnS4.Location = New System.Drawing.Point(8, 112)
        Me.btnS4.Name = "btnS4"
        Me.btnS4.Size = New System.Drawing.Size(24, 24)
        Me.btnS4.TabIndex = 4
        Me.btnS4.Text = "4"
        Me.ToolTip1.SetToolTip(Me.btnS4, "Supercategoría.  Clic para asignar tipo de plu.")
        '
        'btnS3
        '
        Me.btnS3.Location = New System.Drawing.Point(8, 88)
        Me.btnS3.Name = "btnS3"
        Me.btnS3.Size = New System.Drawing.Size(24, 24)
        Me.btnS3.TabIndex = 3
        Me.btnS3.Text = "3"
        Me.ToolTip1.SetToolTip(Me.btnS3, "Supercategoría.  Clic para asignar tipo de plu.")
        '
        'btnS2
        '
        Me.btnS2.Location = New System.Drawing.Point(8, 64)
        Me.btnS2.Name = "btnS2"
        Me.btnS2.Size = New System.Drawing.Size(24, 24)
        Me.btnS2.TabIndex = 2
        Me.btnS2.Text = "2"
        Me.ToolTip1.SetToolTip(Me.btnS2, "Supercategoría.  Clic para asignar tipo de plu.")
        '
        'btnS1
        '
        Me.btnS1.Location = New System.Drawing.Point(8, 40)
        Me.btnS1.Name = "btnS1"
        Me.btnS1.Size = New System.Drawing.Size(24, 24)
        Me.btnS1.TabIndex = 1
        Me.btnS1.Text = "1"
        Me.ToolTip1.SetToolTip(Me.btnS1, "Supercategoría.  Clic para asignar tipo de plu.")
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(12, 37)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(72, 20)
        Me.Label31.TabIndex = 70
        Me.Label31.Text = "CC"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label31, "Con copia para")
        '
        'txtCC
        '
        Me.txtCC.Location = New System.Drawing.Point(84, 37)
        Me.txtCC.MaxLength = 80
        Me.txtCC.Name = "txtCC"
        Me.txtCC.Size = New System.Drawing.Size(312, 20)
        Me.txtCC.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtCC, "Con copia para")
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(12, 17)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(72, 20)
        Me.Label32.TabIndex = 69
        Me.Label32.Text = "E-mail"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label32, "e-mail.  Dirección electrónica.")
        '
        'txtEma
        '
        Me.txtEma.Location = New System.Drawing.Point(84, 17)
        Me.txtEma.MaxLength = 80
        Me.txtEma.Name = "txtEma"
        Me.txtEma.Size = New System.Drawing.Size(312, 20)
        Me.txtEma.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtEma, "e-mail.  Dirección electrónica.")
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(12, 57)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(72, 20)
        Me.Label29.TabIndex = 72
        Me.Label29.Text = "CC1"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label29, "Con copia para")
        '
        'txtCC1
        '
        Me.txtCC1.Location = New System.Drawing.Point(84, 57)
        Me.txtCC1.MaxLength = 80
        Me.txtCC1.Name = "txtCC1"
        Me.txtCC1.Size = New System.Drawing.Size(312, 20)
        Me.txtCC1.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtCC1, "Con copia para")
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(12, 77)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(72, 20)
        Me.Label30.TabIndex = 74
        Me.Label30.Text = "CC2"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label30, "Con copia para")
        '
        'txtCC2
        '
        Me.txtCC2.Location = New System.Drawing.Point(84, 77)
        Me.txtCC2.MaxLength = 80
        Me.txtCC2.Name = "txtCC2"
        Me.txtCC2.Size = New System.Drawing.Size(312, 20)
        Me.txtCC2.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtCC2, "Con copia para")
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(12, 97)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(72, 20)
        Me.Label33.TabIndex = 76
        Me.Label33.Text = "CC3"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label33, "Con copia para")
        '
        'txtCC3
        '
        Me.txtCC3.Location = New System.Drawing.Point(84, 97)
        Me.txtCC3.MaxLength = 80
        Me.txtCC3.Name = "txtCC3"
        Me.txtCC3.Size = New System.Drawing.Size(312, 20)
        Me.txtCC3.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.txtCC3, "Con copia para")
        '
        'txtPropInc
        '
        Me.txtPropInc.Location = New System.Drawing.Point(311, 276)
        Me.txtPropInc.MaxLength = 5
        Me.txtPropInc.Name = "txtPropInc"
        Me.txtPropInc.Size = New System.Drawing.Size(40, 20)
        Me.txtPropInc.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.txtPropInc, "Plu de propina incluida")
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(223, 276)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(88, 20)
        Me.Label34.TabIndex = 60
        Me.Label34.Text = "Propina incluida"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label34, "Plu de propina incluida")
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(8, 16)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(192, 16)
        Me.Label28.TabIndex = 17
        Me.Label28.Text = "Asignar Clasif Cnt a Supercategoría"
        Me.ToolTip1.SetToolTip(Me.Label28, "Asignar clasificación contable a Supercategoría")
        '
        'txtMonMax
        '
        Me.txtMonMax.Location = New System.Drawing.Point(70, 59)
        Me.txtMonMax.MaxLength = 10
        Me.txtMonMax.Name = "txtMonMax"
        Me.txtMonMax.Size = New System.Drawing.Size(65, 20)
        Me.txtMonMax.TabIndex = 3
        Me.txtMonMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtMonMax, "Monto máximo en dólares")
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(3, 59)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(67, 20)
        Me.Label35.TabIndex = 152
        Me.Label35.Text = "Monto"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label35, "Monto máximo en dólares")
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(3, 17)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(132, 16)
        Me.Label36.TabIndex = 151
        Me.Label36.Text = "Banco"
        Me.ToolTip1.SetToolTip(Me.Label36, "Instancia de Base de Datos BDSku")
        '
        'cmbBco
        '
        Me.cmbBco.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBco.FormattingEnabled = True
        Me.cmbBco.Items.AddRange(New Object() {"CI Banco", "Banorte"})
        Me.cmbBco.Location = New System.Drawing.Point(3, 33)
        Me.cmbBco.Name = "cmbBco"
        Me.cmbBco.Size = New System.Drawing.Size(132, 21)
        Me.cmbBco.TabIndex = 150
        Me.ToolTip1.SetToolTip(Me.cmbBco, "Banco")
        '
        'txtCod
        '
        Me.txtCod.Location = New System.Drawing.Point(75, 60)
        Me.txtCod.MaxLength = 10
        Me.txtCod.Name = "txtCod"
        Me.txtCod.Size = New System.Drawing.Size(65, 20)
        Me.txtCod.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtCod, "Código único de identificación del comercio")
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(8, 60)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(67, 20)
        Me.Label38.TabIndex = 4
        Me.Label38.Text = "Código"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label38, "Código único de identificación del comercio")
        '
        'txtPsw
        '
        Me.txtPsw.Location = New System.Drawing.Point(75, 40)
        Me.txtPsw.MaxLength = 8
        Me.txtPsw.Name = "txtPsw"
        Me.txtPsw.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPsw.Size = New System.Drawing.Size(65, 20)
        Me.txtPsw.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtPsw, "Contraseña asociada al usuario")
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(8, 40)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(67, 20)
        Me.Label39.TabIndex = 2
        Me.Label39.Text = "Contraseña"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label39, "Contraseña asociada al usuario")
        '
        'txtUsu
        '
        Me.txtUsu.Location = New System.Drawing.Point(75, 20)
        Me.txtUsu.MaxLength = 8
        Me.txtUsu.Name = "txtUsu"
        Me.txtUsu.Size = New System.Drawing.Size(65, 20)
        Me.txtUsu.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtUsu, "Nombre de usuario")
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(8, 20)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(67, 20)
        Me.Label40.TabIndex = 0
        Me.Label40.Text = "Usuario"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label40, "Nombre de usuario")
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(12, 100)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(72, 20)
        Me.Label37.TabIndex = 76
        Me.Label37.Text = "E-mail5"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label37, "Con copia para")
        '
        'txtEma5
        '
        Me.txtEma5.Location = New System.Drawing.Point(84, 100)
        Me.txtEma5.MaxLength = 80
        Me.txtEma5.Name = "txtEma5"
        Me.txtEma5.Size = New System.Drawing.Size(312, 20)
        Me.txtEma5.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.txtEma5, "Con copia para")
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(12, 80)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(72, 20)
        Me.Label41.TabIndex = 74
        Me.Label41.Text = "E-mail4"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label41, "Con copia para")
        '
        'txtEma4
        '
        Me.txtEma4.Location = New System.Drawing.Point(84, 80)
        Me.txtEma4.MaxLength = 80
        Me.txtEma4.Name = "txtEma4"
        Me.txtEma4.Size = New System.Drawing.Size(312, 20)
        Me.txtEma4.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtEma4, "Con copia para")
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(12, 60)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(72, 20)
        Me.Label42.TabIndex = 72
        Me.Label42.Text = "E-mail3"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label42, "Con copia para")
        '
        'txtEma3
        '
        Me.txtEma3.Location = New System.Drawing.Point(84, 60)
        Me.txtEma3.MaxLength = 80
        Me.txtEma3.Name = "txtEma3"
        Me.txtEma3.Size = New System.Drawing.Size(312, 20)
        Me.txtEma3.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtEma3, "Con copia para")
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(12, 40)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(72, 20)
        Me.Label43.TabIndex = 70
        Me.Label43.Text = "E-mail2"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label43, "Con copia para")
        '
        'txtEma2
        '
        Me.txtEma2.Location = New System.Drawing.Point(84, 40)
        Me.txtEma2.MaxLength = 80
        Me.txtEma2.Name = "txtEma2"
        Me.txtEma2.Size = New System.Drawing.Size(312, 20)
        Me.txtEma2.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtEma2, "Con copia para")
        '
        'txtEma1
        '
        Me.txtEma1.Location = New System.Drawing.Point(84, 20)
        Me.txtEma1.MaxLength = 80
        Me.txtEma1.Name = "txtEma1"
        Me.txtEma1.Size = New System.Drawing.Size(312, 20)
        Me.txtEma1.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtEma1, "e-mail.  Dirección electrónica.")
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(12, 20)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(72, 20)
        Me.Label44.TabIndex = 69
        Me.Label44.Text = "E-mail1"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label44, "e-mail.  Dirección electrónica.")
        '
        'txtEnt
        '
        Me.txtEnt.Location = New System.Drawing.Point(75, 60)
        Me.txtEnt.MaxLength = 12
        Me.txtEnt.Name = "txtEnt"
        Me.txtEnt.Size = New System.Drawing.Size(81, 20)
        Me.txtEnt.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtEnt, "Clave de entidad (12)")
        '
        'Label47
        '
        Me.Label47.Location = New System.Drawing.Point(8, 60)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(67, 20)
        Me.Label47.TabIndex = 4
        Me.Label47.Text = "Entidad"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label47, "Clave de entidad")
        '
        'txtCveEco
        '
        Me.txtCveEco.Location = New System.Drawing.Point(75, 40)
        Me.txtCveEco.MaxLength = 7
        Me.txtCveEco.Name = "txtCveEco"
        Me.txtCveEco.Size = New System.Drawing.Size(65, 20)
        Me.txtCveEco.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtCveEco, "Clave económica (7)")
        '
        'Label48
        '
        Me.Label48.Location = New System.Drawing.Point(8, 40)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(67, 20)
        Me.Label48.TabIndex = 2
        Me.Label48.Text = "Clave Eco"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label48, "Clave económica")
        '
        'txtEmi
        '
        Me.txtEmi.Location = New System.Drawing.Point(75, 20)
        Me.txtEmi.MaxLength = 5
        Me.txtEmi.Name = "txtEmi"
        Me.txtEmi.Size = New System.Drawing.Size(65, 20)
        Me.txtEmi.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtEmi, "Emisora")
        '
        'Label49
        '
        Me.Label49.Location = New System.Drawing.Point(8, 20)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(67, 20)
        Me.Label49.TabIndex = 0
        Me.Label49.Text = "Emisora"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label49, "Emisora")
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(8, 80)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(67, 20)
        Me.Label45.TabIndex = 5
        Me.Label45.Text = "ID establec"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label45, "ID establecimiento")
        '
        'txtID
        '
        Me.txtID.Location = New System.Drawing.Point(75, 80)
        Me.txtID.MaxLength = 20
        Me.txtID.Name = "txtID"
        Me.txtID.Size = New System.Drawing.Size(80, 20)
        Me.txtID.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.txtID, "ID Establecimiento (20)")
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.txtRfc)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.txtCiu)
        Me.GroupBox2.Controls.Add(Me.txtCol)
        Me.GroupBox2.Controls.Add(Me.txtDom)
        Me.GroupBox2.Controls.Add(Me.txtEmp)
        Me.GroupBox2.Location = New System.Drawing.Point(413, 47)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(400, 133)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Datos generales"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 105)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(72, 20)
        Me.Label9.TabIndex = 12
        Me.Label9.Text = "Rfc"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 84)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(72, 20)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "Ciudad"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 64)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 20)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "Colonia"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 44)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 20)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Domicilio"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 24)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 20)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Empresa"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.ctxtIva)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.chkIva)
        Me.GroupBox3.Location = New System.Drawing.Point(223, 236)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(184, 34)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(56, 8)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(40, 20)
        Me.Label12.TabIndex = 1
        Me.Label12.Text = "% Iva"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkIva
        '
        Me.chkIva.Location = New System.Drawing.Point(102, 10)
        Me.chkIva.Name = "chkIva"
        Me.chkIva.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIva.Size = New System.Drawing.Size(80, 16)
        Me.chkIva.TabIndex = 1
        Me.chkIva.Text = "Iva incluido"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label10)
        Me.GroupBox4.Controls.Add(Me.txtCla5)
        Me.GroupBox4.Controls.Add(Me.Label13)
        Me.GroupBox4.Controls.Add(Me.Label14)
        Me.GroupBox4.Controls.Add(Me.Label15)
        Me.GroupBox4.Controls.Add(Me.Label16)
        Me.GroupBox4.Controls.Add(Me.txtCla4)
        Me.GroupBox4.Controls.Add(Me.txtCla3)
        Me.GroupBox4.Controls.Add(Me.txtCla2)
        Me.GroupBox4.Controls.Add(Me.txtCla1)
        Me.GroupBox4.Location = New System.Drawing.Point(287, 447)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(136, 133)
        Me.GroupBox4.TabIndex = 6
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Clasificación contable"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 104)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(16, 20)
        Me.Label10.TabIndex = 12
        Me.Label10.Text = "5"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(8, 84)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(16, 20)
        Me.Label13.TabIndex = 10
        Me.Label13.Text = "4"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(8, 64)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(16, 20)
        Me.Label14.TabIndex = 9
        Me.Label14.Text = "3"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(8, 44)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(16, 20)
        Me.Label15.TabIndex = 8
        Me.Label15.Text = "2"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(8, 24)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(16, 20)
        Me.Label16.TabIndex = 7
        Me.Label16.Text = "1"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.txtPlu5)
        Me.GroupBox5.Controls.Add(Me.txtPlu4)
        Me.GroupBox5.Controls.Add(Me.txtPlu3)
        Me.GroupBox5.Controls.Add(Me.txtPlu2)
        Me.GroupBox5.Controls.Add(Me.txtPlu1)
        Me.GroupBox5.Controls.Add(Me.Label17)
        Me.GroupBox5.Controls.Add(Me.txtTip5)
        Me.GroupBox5.Controls.Add(Me.Label18)
        Me.GroupBox5.Controls.Add(Me.Label19)
        Me.GroupBox5.Controls.Add(Me.Label20)
        Me.GroupBox5.Controls.Add(Me.Label21)
        Me.GroupBox5.Controls.Add(Me.txtTip4)
        Me.GroupBox5.Controls.Add(Me.txtTip3)
        Me.GroupBox5.Controls.Add(Me.txtTip2)
        Me.GroupBox5.Controls.Add(Me.txtTip1)
        Me.GroupBox5.Location = New System.Drawing.Point(431, 447)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(176, 133)
        Me.GroupBox5.TabIndex = 7
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Tipo de venta"
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(8, 104)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(16, 20)
        Me.Label17.TabIndex = 12
        Me.Label17.Text = "5"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(8, 84)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(16, 20)
        Me.Label18.TabIndex = 10
        Me.Label18.Text = "4"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(8, 64)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(16, 20)
        Me.Label19.TabIndex = 9
        Me.Label19.Text = "3"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(8, 44)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(16, 20)
        Me.Label20.TabIndex = 8
        Me.Label20.Text = "2"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(8, 24)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(16, 20)
        Me.Label21.TabIndex = 7
        Me.Label21.Text = "1"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.txtHf5)
        Me.GroupBox6.Controls.Add(Me.txtHi5)
        Me.GroupBox6.Controls.Add(Me.txtHf4)
        Me.GroupBox6.Controls.Add(Me.txtHi4)
        Me.GroupBox6.Controls.Add(Me.txtHf3)
        Me.GroupBox6.Controls.Add(Me.txtHi3)
        Me.GroupBox6.Controls.Add(Me.txtHf2)
        Me.GroupBox6.Controls.Add(Me.txtHi2)
        Me.GroupBox6.Controls.Add(Me.txtHf1)
        Me.GroupBox6.Controls.Add(Me.txtHi1)
        Me.GroupBox6.Controls.Add(Me.Label22)
        Me.GroupBox6.Controls.Add(Me.txtHor5)
        Me.GroupBox6.Controls.Add(Me.Label23)
        Me.GroupBox6.Controls.Add(Me.Label24)
        Me.GroupBox6.Controls.Add(Me.Label25)
        Me.GroupBox6.Controls.Add(Me.Label26)
        Me.GroupBox6.Controls.Add(Me.txtHor4)
        Me.GroupBox6.Controls.Add(Me.txtHor3)
        Me.GroupBox6.Controls.Add(Me.txtHor2)
        Me.GroupBox6.Controls.Add(Me.txtHor1)
        Me.GroupBox6.Location = New System.Drawing.Point(615, 447)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(200, 133)
        Me.GroupBox6.TabIndex = 8
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Horario"
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(8, 104)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(16, 20)
        Me.Label22.TabIndex = 12
        Me.Label22.Text = "5"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(8, 84)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(16, 20)
        Me.Label23.TabIndex = 10
        Me.Label23.Text = "4"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(8, 64)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(16, 20)
        Me.Label24.TabIndex = 9
        Me.Label24.Text = "3"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(8, 44)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(16, 20)
        Me.Label25.TabIndex = 8
        Me.Label25.Text = "2"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(8, 24)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(16, 20)
        Me.Label26.TabIndex = 7
        Me.Label26.Text = "1"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.Label28)
        Me.GroupBox7.Controls.Add(Me.cmbTipo)
        Me.GroupBox7.Controls.Add(Me.lblS8)
        Me.GroupBox7.Controls.Add(Me.lblS7)
        Me.GroupBox7.Controls.Add(Me.lblS6)
        Me.GroupBox7.Controls.Add(Me.lblS5)
        Me.GroupBox7.Controls.Add(Me.lblS4)
        Me.GroupBox7.Controls.Add(Me.lblS3)
        Me.GroupBox7.Controls.Add(Me.lblS2)
        Me.GroupBox7.Controls.Add(Me.lblS1)
        Me.GroupBox7.Controls.Add(Me.btnS8)
        Me.GroupBox7.Controls.Add(Me.btnS7)
        Me.GroupBox7.Controls.Add(Me.btnS6)
        Me.GroupBox7.Controls.Add(Me.btnS5)
        Me.GroupBox7.Controls.Add(Me.btnS4)
        Me.GroupBox7.Controls.Add(Me.btnS3)
        Me.GroupBox7.Controls.Add(Me.btnS2)
        Me.GroupBox7.Controls.Add(Me.btnS1)
        Me.GroupBox7.Location = New System.Drawing.Point(7, 209)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(208, 240)
        Me.GroupBox7.TabIndex = 6
        Me.GroupBox7.TabStop = False
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.Label33)
        Me.GroupBox9.Controls.Add(Me.txtCC3)
        Me.GroupBox9.Controls.Add(Me.Label30)
        Me.GroupBox9.Controls.Add(Me.txtCC2)
        Me.GroupBox9.Controls.Add(Me.Label29)
        Me.GroupBox9.Controls.Add(Me.txtCC1)
        Me.GroupBox9.Controls.Add(Me.Label31)
        Me.GroupBox9.Controls.Add(Me.txtCC)
        Me.GroupBox9.Controls.Add(Me.txtEma)
        Me.GroupBox9.Controls.Add(Me.Label32)
        Me.GroupBox9.Location = New System.Drawing.Point(413, 182)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(402, 124)
        Me.GroupBox9.TabIndex = 2
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Correos generales"
        '
        'fraCIbanco
        '
        Me.fraCIbanco.Controls.Add(Me.txtCod)
        Me.fraCIbanco.Controls.Add(Me.Label38)
        Me.fraCIbanco.Controls.Add(Me.txtPsw)
        Me.fraCIbanco.Controls.Add(Me.Label39)
        Me.fraCIbanco.Controls.Add(Me.txtUsu)
        Me.fraCIbanco.Controls.Add(Me.Label40)
        Me.fraCIbanco.Location = New System.Drawing.Point(821, 137)
        Me.fraCIbanco.Name = "fraCIbanco"
        Me.fraCIbanco.Size = New System.Drawing.Size(163, 90)
        Me.fraCIbanco.TabIndex = 9
        Me.fraCIbanco.TabStop = False
        Me.fraCIbanco.Text = "CI Banco"
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.Label37)
        Me.GroupBox11.Controls.Add(Me.txtEma5)
        Me.GroupBox11.Controls.Add(Me.Label41)
        Me.GroupBox11.Controls.Add(Me.txtEma4)
        Me.GroupBox11.Controls.Add(Me.Label42)
        Me.GroupBox11.Controls.Add(Me.txtEma3)
        Me.GroupBox11.Controls.Add(Me.Label43)
        Me.GroupBox11.Controls.Add(Me.txtEma2)
        Me.GroupBox11.Controls.Add(Me.txtEma1)
        Me.GroupBox11.Controls.Add(Me.Label44)
        Me.GroupBox11.Location = New System.Drawing.Point(413, 313)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(402, 128)
        Me.GroupBox11.TabIndex = 3
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Correos gerenciales"
        '
        'fraBanorte
        '
        Me.fraBanorte.Controls.Add(Me.txtID)
        Me.fraBanorte.Controls.Add(Me.Label45)
        Me.fraBanorte.Controls.Add(Me.txtEnt)
        Me.fraBanorte.Controls.Add(Me.Label47)
        Me.fraBanorte.Controls.Add(Me.txtCveEco)
        Me.fraBanorte.Controls.Add(Me.Label48)
        Me.fraBanorte.Controls.Add(Me.txtEmi)
        Me.fraBanorte.Controls.Add(Me.Label49)
        Me.fraBanorte.Location = New System.Drawing.Point(821, 233)
        Me.fraBanorte.Name = "fraBanorte"
        Me.fraBanorte.Size = New System.Drawing.Size(163, 109)
        Me.fraBanorte.TabIndex = 61
        Me.fraBanorte.TabStop = False
        Me.fraBanorte.Text = "Banorte"
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.txtMonMax)
        Me.GroupBox13.Controls.Add(Me.Label35)
        Me.GroupBox13.Controls.Add(Me.cmbBco)
        Me.GroupBox13.Controls.Add(Me.Label36)
        Me.GroupBox13.Location = New System.Drawing.Point(821, 47)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(163, 84)
        Me.GroupBox13.TabIndex = 62
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "Tansacciones en dólares"
        '
        'PicLogo
        '
        Me.PicLogo.Image = CType(resources.GetObject("PicLogo.Image"), System.Drawing.Image)
        Me.PicLogo.Location = New System.Drawing.Point(12, 593)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(52, 22)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogo.TabIndex = 147
        Me.PicLogo.TabStop = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(22, 22)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator2, Me.NuevoToolStripButton, Me.GuardarToolStripButton, Me.BorrarToolStripButton, Me.ToolStripSeparator1, Me.ConsultarToolStripButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(989, 44)
        Me.ToolStrip1.TabIndex = 149
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 44)
        '
        'NuevoToolStripButton
        '
        Me.NuevoToolStripButton.Image = CType(resources.GetObject("NuevoToolStripButton.Image"), System.Drawing.Image)
        Me.NuevoToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NuevoToolStripButton.Name = "NuevoToolStripButton"
        Me.NuevoToolStripButton.Size = New System.Drawing.Size(46, 41)
        Me.NuevoToolStripButton.Text = "&Nuevo"
        Me.NuevoToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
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
        'BorrarToolStripButton
        '
        Me.BorrarToolStripButton.Image = CType(resources.GetObject("BorrarToolStripButton.Image"), System.Drawing.Image)
        Me.BorrarToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BorrarToolStripButton.Name = "BorrarToolStripButton"
        Me.BorrarToolStripButton.Size = New System.Drawing.Size(43, 41)
        Me.BorrarToolStripButton.Text = "&Borrar"
        Me.BorrarToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 44)
        '
        'ConsultarToolStripButton
        '
        Me.ConsultarToolStripButton.Image = CType(resources.GetObject("ConsultarToolStripButton.Image"), System.Drawing.Image)
        Me.ConsultarToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ConsultarToolStripButton.Name = "ConsultarToolStripButton"
        Me.ConsultarToolStripButton.Size = New System.Drawing.Size(62, 41)
        Me.ConsultarToolStripButton.Text = "&Consultar"
        Me.ConsultarToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'frmAvt_AltaLoc
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(989, 627)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.GroupBox13)
        Me.Controls.Add(Me.fraBanorte)
        Me.Controls.Add(Me.GroupBox11)
        Me.Controls.Add(Me.fraCIbanco)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.txtPropInc)
        Me.Controls.Add(Me.GroupBox9)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.btnOri)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAvt_AltaLoc"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema Auditoría de Ventas - Alta de localizaciones"
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.fraCIbanco.ResumeLayout(False)
        Me.fraCIbanco.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.fraBanorte.ResumeLayout(False)
        Me.fraBanorte.PerformLayout()
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region

End Class
