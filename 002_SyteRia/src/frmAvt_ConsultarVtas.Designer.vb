Partial Class frmAvt_ConsultarVtas
	Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

	Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
	Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents txtNombre As System.Windows.Forms.TextBox
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
	Friend WithEvents grdPlu As System.Windows.Forms.DataGrid
	Friend WithEvents ClaveP As DataGridTextBoxColumnNoActiveCell
	Friend WithEvents DescP As DataGridTextBoxColumnNoActiveCell
	Friend WithEvents Cant As DataGridTextBoxColumnNoActiveCell
	Friend WithEvents Import As DataGridTextBoxColumnNoActiveCell
	Friend WithEvents Porc As DataGridTextBoxColumnNoActiveCell
	Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents lblReg As System.Windows.Forms.Label
	Friend WithEvents lblCan As System.Windows.Forms.Label
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents lblImp As System.Windows.Forms.Label
	Friend WithEvents lblVta As System.Windows.Forms.Label
	Friend WithEvents Ajustes As DataGridTextBoxColumnNoActiveCell
	Friend WithEvents Total As DataGridTextBoxColumnNoActiveCell
	Friend WithEvents lblAju As System.Windows.Forms.Label
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents lblTot As System.Windows.Forms.Label
	Friend WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents lblPor As System.Windows.Forms.Label
	Friend WithEvents PorAju As DataGridTextBoxColumnNoActiveCell
	Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
	Friend WithEvents txtLoc As System.Windows.Forms.TextBox
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
	Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents ImprimirToolStripButton As System.Windows.Forms.ToolStripButton
	Friend WithEvents BarrasToolStripButton As System.Windows.Forms.ToolStripButton
	Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtNombre = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblReg = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblCan = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblImp = New System.Windows.Forms.Label()
        Me.lblVta = New System.Windows.Forms.Label()
        Me.lblAju = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblTot = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblPor = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtLoc = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.grdPlu = New System.Windows.Forms.DataGrid()
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle()
        Me.ClaveP = New DataGridTextBoxColumnNoActiveCell()
        Me.DescP = New DataGridTextBoxColumnNoActiveCell()
        Me.Cant = New DataGridTextBoxColumnNoActiveCell()
        Me.Import = New DataGridTextBoxColumnNoActiveCell()
        Me.Porc = New DataGridTextBoxColumnNoActiveCell()
        Me.Ajustes = New DataGridTextBoxColumnNoActiveCell()
        Me.PorAju = New DataGridTextBoxColumnNoActiveCell()
        Me.Total = New DataGridTextBoxColumnNoActiveCell()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ImprimirToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.BarrasToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.PicLogo = New System.Windows.Forms.PictureBox()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.grdPlu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '
        '
        'txtNombre
        '
        Me.txtNombre.Location = New System.Drawing.Point(8, 24)
        Me.txtNombre.MaxLength = 60
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(144, 20)
        Me.txtNombre.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtNombre, "Nombre")
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 16)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Reg"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label1, "Total registros")
        '
        'lblReg
        '
        Me.lblReg.Location = New System.Drawing.Point(8, 24)
        Me.lblReg.Name = "lblReg"
        Me.lblReg.Size = New System.Drawing.Size(32, 16)
        Me.lblReg.TabIndex = 4
        Me.lblReg.Text = " 1"
        Me.lblReg.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblReg, "Total registros")
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(40, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 16)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Plus"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label4, "Plus")
        '
        'lblCan
        '
        Me.lblCan.Location = New System.Drawing.Point(40, 24)
        Me.lblCan.Name = "lblCan"
        Me.lblCan.Size = New System.Drawing.Size(72, 16)
        Me.lblCan.TabIndex = 6
        Me.lblCan.Text = "1"
        Me.lblCan.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblCan, "Plus")
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(112, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 16)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Venta"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label6, "Importe")
        '
        'lblImp
        '
        Me.lblImp.Location = New System.Drawing.Point(112, 24)
        Me.lblImp.Name = "lblImp"
        Me.lblImp.Size = New System.Drawing.Size(80, 16)
        Me.lblImp.TabIndex = 8
        Me.lblImp.Text = "1.00"
        Me.lblImp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblImp, "Venta")
        '
        'lblVta
        '
        Me.lblVta.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVta.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblVta.Location = New System.Drawing.Point(112, 625)
        Me.lblVta.Name = "lblVta"
        Me.lblVta.Size = New System.Drawing.Size(112, 32)
        Me.lblVta.TabIndex = 123
        Me.lblVta.Text = "28/03/2009"
        Me.lblVta.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblVta, "Venta instalada")
        '
        'lblAju
        '
        Me.lblAju.Location = New System.Drawing.Point(192, 24)
        Me.lblAju.Name = "lblAju"
        Me.lblAju.Size = New System.Drawing.Size(80, 16)
        Me.lblAju.TabIndex = 10
        Me.lblAju.Text = "1.00"
        Me.lblAju.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblAju, "Cortesías y Descuentos")
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(192, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 16)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Cortesías"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label5, "Cortesías y Descuentos")
        '
        'lblTot
        '
        Me.lblTot.Location = New System.Drawing.Point(320, 24)
        Me.lblTot.Name = "lblTot"
        Me.lblTot.Size = New System.Drawing.Size(88, 16)
        Me.lblTot.TabIndex = 12
        Me.lblTot.Text = "1.00"
        Me.lblTot.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblTot, "Venta sin cortesías")
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(320, 8)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(88, 16)
        Me.Label8.TabIndex = 11
        Me.Label8.Text = "Venta s/Cor"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label8, "Venta sin cortesía")
        '
        'lblPor
        '
        Me.lblPor.Location = New System.Drawing.Point(272, 24)
        Me.lblPor.Name = "lblPor"
        Me.lblPor.Size = New System.Drawing.Size(48, 16)
        Me.lblPor.TabIndex = 14
        Me.lblPor.Text = "1"
        Me.lblPor.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblPor, "Cortesías y Descuentos")
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(272, 8)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(48, 16)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Porc%"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label7, "Cortesías y Descuentos")
        '
        'txtLoc
        '
        Me.txtLoc.Location = New System.Drawing.Point(8, 24)
        Me.txtLoc.MaxLength = 1
        Me.txtLoc.Name = "txtLoc"
        Me.txtLoc.Size = New System.Drawing.Size(16, 20)
        Me.txtLoc.TabIndex = 0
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
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.txtNombre)
        Me.GroupBox2.Location = New System.Drawing.Point(688, 609)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(160, 48)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(144, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Búsqueda por nombre"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.grdPlu)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 47)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(840, 556)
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
        Me.grdPlu.Size = New System.Drawing.Size(824, 535)
        Me.grdPlu.TabIndex = 57
        Me.grdPlu.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.AlternatingBackColor = System.Drawing.SystemColors.InactiveBorder
        Me.DataGridTableStyle1.DataGrid = Me.grdPlu
        Me.DataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.ClaveP, Me.DescP, Me.Cant, Me.Import, Me.Porc, Me.Ajustes, Me.PorAju, Me.Total})
        Me.DataGridTableStyle1.HeaderBackColor = System.Drawing.Color.DodgerBlue
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.Window
        Me.DataGridTableStyle1.MappingName = "tabPlu"
        Me.DataGridTableStyle1.ReadOnly = True
        Me.DataGridTableStyle1.RowHeadersVisible = False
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
        Me.DescP.HeaderText = "Descripción"
        Me.DescP.MappingName = "aNom"
        Me.DescP.NullText = ""
        Me.DescP.ReadOnly = True
        Me.DescP.Width = 273
        '
        'Cant
        '
        Me.Cant.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Cant.Format = "#,##0"
        Me.Cant.FormatInfo = Nothing
        Me.Cant.HeaderText = "Cant  ."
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
        Me.Porc.HeaderText = "Porc%  ."
        Me.Porc.MappingName = "aPor"
        Me.Porc.NullText = ""
        Me.Porc.ReadOnly = True
        Me.Porc.Width = 70
        '
        'Ajustes
        '
        Me.Ajustes.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Ajustes.Format = "#,##0.00"
        Me.Ajustes.FormatInfo = Nothing
        Me.Ajustes.HeaderText = "Cortesías  ."
        Me.Ajustes.MappingName = "aAju"
        Me.Ajustes.NullText = ""
        Me.Ajustes.ReadOnly = True
        Me.Ajustes.Width = 95
        '
        'PorAju
        '
        Me.PorAju.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.PorAju.Format = "##0.0"
        Me.PorAju.FormatInfo = Nothing
        Me.PorAju.HeaderText = "Porc%  ."
        Me.PorAju.MappingName = "aPaj"
        Me.PorAju.NullText = ""
        Me.PorAju.ReadOnly = True
        Me.PorAju.Width = 70
        '
        'Total
        '
        Me.Total.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Total.Format = "#,##0.00"
        Me.Total.FormatInfo = Nothing
        Me.Total.HeaderText = "Vta s/Cor  ."
        Me.Total.MappingName = "aTot"
        Me.Total.NullText = ""
        Me.Total.ReadOnly = True
        Me.Total.Width = 95
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.lblPor)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.lblTot)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.lblAju)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.lblImp)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.lblCan)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.lblReg)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Location = New System.Drawing.Point(232, 609)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(416, 48)
        Me.GroupBox3.TabIndex = 67
        Me.GroupBox3.TabStop = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.txtLoc)
        Me.GroupBox4.Location = New System.Drawing.Point(656, 609)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(32, 48)
        Me.GroupBox4.TabIndex = 124
        Me.GroupBox4.TabStop = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(22, 22)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me.ImprimirToolStripButton, Me.BarrasToolStripButton, Me.ToolStripSeparator2})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(854, 44)
        Me.ToolStrip1.TabIndex = 183
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 44)
        '
        'ImprimirToolStripButton
        '
        Me.ImprimirToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ImprimirToolStripButton.Name = "ImprimirToolStripButton"
        Me.ImprimirToolStripButton.Size = New System.Drawing.Size(57, 41)
        Me.ImprimirToolStripButton.Text = "&Imprimir"
        Me.ImprimirToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'BarrasToolStripButton
        '
        Me.BarrasToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BarrasToolStripButton.Name = "BarrasToolStripButton"
        Me.BarrasToolStripButton.Size = New System.Drawing.Size(48, 41)
        Me.BarrasToolStripButton.Text = "&Gráfica"
        Me.BarrasToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.BarrasToolStripButton.ToolTipText = "Gráfica de barras"
        '
        '
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 44)
        '
        'PicLogo
        '
        Me.PicLogo.Location = New System.Drawing.Point(12, 633)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(52, 22)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogo.TabIndex = 207
        Me.PicLogo.TabStop = False
        '
        'frmAvt_ConsultarVtas
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(854, 668)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.lblVta)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAvt_ConsultarVtas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema Auditoría de Ventas - Consultar Ventas"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.grdPlu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

	End Sub

End Class
