<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAvt_ConsultarConcursoDeVentas
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Puede modificarse utilizando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAvt_ConsultarConcursoDeVentas))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblReg = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblCan = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblImp = New System.Windows.Forms.Label
        Me.lblVta = New System.Windows.Forms.Label
        Me.txtLoc = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtPlu = New ControlTextBoxEntero.clase_TextBoxEntero
        Me.cmnuPlu = New System.Windows.Forms.ContextMenu
        Me.mnuConPlus = New System.Windows.Forms.MenuItem
        Me.txtNombre = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.grdPlu = New System.Windows.Forms.DataGrid
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
        Me.Pos = New SyteRia.DataGridTextBoxColumnNoActiveCell
        Me.ClaveP = New SyteRia.DataGridTextBoxColumnNoActiveCell
        Me.DescP = New SyteRia.DataGridTextBoxColumnNoActiveCell
        Me.DescCorta = New SyteRia.DataGridTextBoxColumnNoActiveCell
        Me.Cant = New SyteRia.DataGridTextBoxColumnNoActiveCell
        Me.Import = New SyteRia.DataGridTextBoxColumnNoActiveCell
        Me.Porc = New SyteRia.DataGridTextBoxColumnNoActiveCell
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.ErrorProv = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.ImprimirToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.BarrasToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.PastelToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.CalcularToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.PicLogo = New System.Windows.Forms.PictureBox
        Me.GroupBox1.SuspendLayout()
        CType(Me.grdPlu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 16)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Reg"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label1, "Registros")
        '
        'lblReg
        '
        Me.lblReg.Location = New System.Drawing.Point(8, 24)
        Me.lblReg.Name = "lblReg"
        Me.lblReg.Size = New System.Drawing.Size(32, 16)
        Me.lblReg.TabIndex = 4
        Me.lblReg.Text = "1"
        Me.lblReg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblReg, "Registros")
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(40, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 16)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Plus"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label4, "Plus")
        '
        'lblCan
        '
        Me.lblCan.Location = New System.Drawing.Point(40, 24)
        Me.lblCan.Name = "lblCan"
        Me.lblCan.Size = New System.Drawing.Size(72, 16)
        Me.lblCan.TabIndex = 6
        Me.lblCan.Text = "1"
        Me.lblCan.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblCan, "Plus")
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(112, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 16)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Venta"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label6, "Venta")
        '
        'lblImp
        '
        Me.lblImp.Location = New System.Drawing.Point(112, 24)
        Me.lblImp.Name = "lblImp"
        Me.lblImp.Size = New System.Drawing.Size(80, 16)
        Me.lblImp.TabIndex = 8
        Me.lblImp.Text = "1.00"
        Me.lblImp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblImp, "Venta")
        '
        'lblVta
        '
        Me.lblVta.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVta.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblVta.Location = New System.Drawing.Point(120, 621)
        Me.lblVta.Name = "lblVta"
        Me.lblVta.Size = New System.Drawing.Size(112, 32)
        Me.lblVta.TabIndex = 123
        Me.lblVta.Text = "28/03/2009"
        Me.lblVta.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblVta, "Venta instalada")
        '
        'txtLoc
        '
        Me.txtLoc.Location = New System.Drawing.Point(8, 24)
        Me.txtLoc.MaxLength = 1
        Me.txtLoc.Name = "txtLoc"
        Me.txtLoc.Size = New System.Drawing.Size(16, 20)
        Me.txtLoc.TabIndex = 0
        Me.txtLoc.Text = "9"
        Me.txtLoc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtLoc, "Localización")
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(16, 16)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "L"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label3, "Localización")
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 8)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(40, 16)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "PLU"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label9, "Plu")
        '
        'txtPlu
        '
        Me.txtPlu.ContextMenu = Me.cmnuPlu
        Me.txtPlu.Location = New System.Drawing.Point(8, 24)
        Me.txtPlu.MaxLength = 5
        Me.txtPlu.Name = "txtPlu"
        Me.txtPlu.Size = New System.Drawing.Size(40, 20)
        Me.txtPlu.TabIndex = 0
        Me.txtPlu.Text = "99999"
        Me.ToolTip1.SetToolTip(Me.txtPlu, "Plu")
        '
        'cmnuPlu
        '
        Me.cmnuPlu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuConPlus})
        '
        'mnuConPlus
        '
        Me.mnuConPlus.Index = 0
        Me.mnuConPlus.Text = "&Consultar Plus"
        '
        'txtNombre
        '
        Me.txtNombre.Location = New System.Drawing.Point(8, 24)
        Me.txtNombre.MaxLength = 60
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(176, 20)
        Me.txtNombre.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtNombre, "Nombre")
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.grdPlu)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 47)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(720, 560)
        Me.GroupBox1.TabIndex = 66
        Me.GroupBox1.TabStop = False
        '
        'grdPlu
        '
        Me.grdPlu.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdPlu.CaptionForeColor = System.Drawing.Color.White
        Me.grdPlu.CaptionVisible = False
        Me.grdPlu.DataMember = ""
        Me.grdPlu.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdPlu.Location = New System.Drawing.Point(8, 8)
        Me.grdPlu.Name = "grdPlu"
        Me.grdPlu.ReadOnly = True
        Me.grdPlu.Size = New System.Drawing.Size(704, 539)
        Me.grdPlu.TabIndex = 57
        Me.grdPlu.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.AlternatingBackColor = System.Drawing.SystemColors.InactiveBorder
        Me.DataGridTableStyle1.DataGrid = Me.grdPlu
        Me.DataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.Pos, Me.ClaveP, Me.DescP, Me.DescCorta, Me.Cant, Me.Import, Me.Porc})
        Me.DataGridTableStyle1.HeaderBackColor = System.Drawing.Color.DodgerBlue
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.Window
        Me.DataGridTableStyle1.MappingName = "tabPlu"
        Me.DataGridTableStyle1.ReadOnly = True
        Me.DataGridTableStyle1.RowHeadersVisible = False
        '
        'Pos
        '
        Me.Pos.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Pos.Format = "##0"
        Me.Pos.FormatInfo = Nothing
        Me.Pos.HeaderText = "Pos  ."
        Me.Pos.MappingName = "aPos"
        Me.Pos.NullText = ""
        Me.Pos.ReadOnly = True
        Me.Pos.Width = 30
        '
        'ClaveP
        '
        Me.ClaveP.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.ClaveP.Format = ""
        Me.ClaveP.FormatInfo = Nothing
        Me.ClaveP.HeaderText = "Clave"
        Me.ClaveP.MappingName = "aCve"
        Me.ClaveP.NullText = ""
        Me.ClaveP.ReadOnly = True
        Me.ClaveP.Width = 50
        '
        'DescP
        '
        Me.DescP.Format = ""
        Me.DescP.FormatInfo = Nothing
        Me.DescP.HeaderText = "Nombre del empleado"
        Me.DescP.MappingName = "aNol"
        Me.DescP.NullText = ""
        Me.DescP.ReadOnly = True
        Me.DescP.Width = 313
        '
        'DescCorta
        '
        Me.DescCorta.Format = ""
        Me.DescCorta.FormatInfo = Nothing
        Me.DescCorta.HeaderText = "N. Corto"
        Me.DescCorta.MappingName = "aNoc"
        Me.DescCorta.NullText = ""
        Me.DescCorta.ReadOnly = True
        Me.DescCorta.Width = 85
        '
        'Cant
        '
        Me.Cant.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Cant.Format = "#,##0"
        Me.Cant.FormatInfo = Nothing
        Me.Cant.HeaderText = "Plus  ."
        Me.Cant.MappingName = "aCan"
        Me.Cant.NullText = ""
        Me.Cant.ReadOnly = True
        Me.Cant.Width = 60
        '
        'Import
        '
        Me.Import.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Import.Format = "#,##0.00"
        Me.Import.FormatInfo = Nothing
        Me.Import.HeaderText = "Venta  ."
        Me.Import.MappingName = "aImp"
        Me.Import.NullText = ""
        Me.Import.ReadOnly = True
        Me.Import.Width = 95
        '
        'Porc
        '
        Me.Porc.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Porc.Format = "##0.0"
        Me.Porc.FormatInfo = Nothing
        Me.Porc.HeaderText = "%Porc  ."
        Me.Porc.MappingName = "aPor"
        Me.Porc.NullText = ""
        Me.Porc.ReadOnly = True
        Me.Porc.Width = 55
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.lblImp)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.lblCan)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.lblReg)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Location = New System.Drawing.Point(248, 613)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(200, 48)
        Me.GroupBox3.TabIndex = 67
        Me.GroupBox3.TabStop = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.txtLoc)
        Me.GroupBox4.Location = New System.Drawing.Point(448, 613)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(32, 48)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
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
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label9)
        Me.GroupBox5.Controls.Add(Me.txtPlu)
        Me.GroupBox5.Location = New System.Drawing.Point(480, 613)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(56, 48)
        Me.GroupBox5.TabIndex = 2
        Me.GroupBox5.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.txtNombre)
        Me.GroupBox2.Location = New System.Drawing.Point(536, 613)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(192, 48)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(176, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Búsqueda por nombre"
        '
        'ErrorProv
        '
        Me.ErrorProv.ContainerControl = Me
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(22, 22)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator3, Me.ImprimirToolStripButton, Me.BarrasToolStripButton, Me.PastelToolStripButton, Me.CalcularToolStripButton, Me.ToolStripSeparator5})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(734, 44)
        Me.ToolStrip1.TabIndex = 189
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 44)
        '
        'ImprimirToolStripButton
        '
        Me.ImprimirToolStripButton.Image = CType(resources.GetObject("ImprimirToolStripButton.Image"), System.Drawing.Image)
        Me.ImprimirToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ImprimirToolStripButton.Name = "ImprimirToolStripButton"
        Me.ImprimirToolStripButton.Size = New System.Drawing.Size(57, 41)
        Me.ImprimirToolStripButton.Text = "&Imprimir"
        Me.ImprimirToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'BarrasToolStripButton
        '
        Me.BarrasToolStripButton.Image = CType(resources.GetObject("BarrasToolStripButton.Image"), System.Drawing.Image)
        Me.BarrasToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BarrasToolStripButton.Name = "BarrasToolStripButton"
        Me.BarrasToolStripButton.Size = New System.Drawing.Size(43, 41)
        Me.BarrasToolStripButton.Text = "&Barras"
        Me.BarrasToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.BarrasToolStripButton.ToolTipText = "Gráfica de barras"
        '
        'PastelToolStripButton
        '
        Me.PastelToolStripButton.Image = CType(resources.GetObject("PastelToolStripButton.Image"), System.Drawing.Image)
        Me.PastelToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PastelToolStripButton.Name = "PastelToolStripButton"
        Me.PastelToolStripButton.Size = New System.Drawing.Size(42, 41)
        Me.PastelToolStripButton.Text = "&Pastel"
        Me.PastelToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.PastelToolStripButton.ToolTipText = "Gráfica de pastel"
        '
        'CalcularToolStripButton
        '
        Me.CalcularToolStripButton.Image = CType(resources.GetObject("CalcularToolStripButton.Image"), System.Drawing.Image)
        Me.CalcularToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CalcularToolStripButton.Name = "CalcularToolStripButton"
        Me.CalcularToolStripButton.Size = New System.Drawing.Size(54, 41)
        Me.CalcularToolStripButton.Text = "&Calcular"
        Me.CalcularToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 44)
        '
        'PicLogo
        '
        Me.PicLogo.Image = CType(resources.GetObject("PicLogo.Image"), System.Drawing.Image)
        Me.PicLogo.Location = New System.Drawing.Point(12, 637)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(52, 22)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogo.TabIndex = 190
        Me.PicLogo.TabStop = False
        '
        'frmAvt_ConsultarConcursoDeVentas
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(734, 668)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.lblVta)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAvt_ConsultarConcursoDeVentas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema Auditoría de Ventas - Consultar Concurso de ventas"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.grdPlu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents Clave As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Nombre As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Cve As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Desc As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DescD As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents ClaveD As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Url As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents grdPlu As System.Windows.Forms.DataGrid
    Friend WithEvents ClaveP As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DescP As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Cant As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Import As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblReg As System.Windows.Forms.Label
    Friend WithEvents lblCan As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblImp As System.Windows.Forms.Label
    Friend WithEvents lblVta As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents txtLoc As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents DescCorta As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtNombre As System.Windows.Forms.TextBox
    Friend WithEvents Porc As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents ErrorProv As System.Windows.Forms.ErrorProvider
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    Friend WithEvents Pos As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents txtPlu As ControlTextBoxEntero.clase_TextBoxEntero
    Friend WithEvents cmnuPlu As System.Windows.Forms.ContextMenu
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BarrasToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ImprimirToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PastelToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents CalcularToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents mnuConPlus As MenuItem

End Class
