<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAvt_ConsultarPropEmp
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
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtNombre As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents Clave As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Nombre As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Cve As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Desc As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DescD As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents ClaveD As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Url As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents grdPlu As System.Windows.Forms.DataGrid
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblReg As System.Windows.Forms.Label
    Friend WithEvents lblCan As System.Windows.Forms.Label
    Friend WithEvents lblVta As System.Windows.Forms.Label
    Friend WithEvents NombMesAbr As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtLoc As System.Windows.Forms.TextBox
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    Friend WithEvents NomCorto As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents CveEmp As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Propina As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents chkZro As System.Windows.Forms.CheckBox
    Friend WithEvents Porc As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents chkTar As System.Windows.Forms.CheckBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ImprimirToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAvt_ConsultarPropEmp))
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtNombre = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblReg = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblCan = New System.Windows.Forms.Label
        Me.lblVta = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtLoc = New System.Windows.Forms.TextBox
        Me.chkZro = New System.Windows.Forms.CheckBox
        Me.chkTar = New System.Windows.Forms.CheckBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.grdPlu = New System.Windows.Forms.DataGrid
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
        Me.CveEmp = New SyteRia.DataGridTextBoxColumnNoActiveCell
        Me.NombMesAbr = New SyteRia.DataGridTextBoxColumnNoActiveCell
        Me.NomCorto = New SyteRia.DataGridTextBoxColumnNoActiveCell
        Me.Propina = New SyteRia.DataGridTextBoxColumnNoActiveCell
        Me.Porc = New SyteRia.DataGridTextBoxColumnNoActiveCell
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ImprimirToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.PicLogo = New System.Windows.Forms.PictureBox
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.grdPlu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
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
        '
        'txtNombre
        '
        Me.txtNombre.Location = New System.Drawing.Point(8, 24)
        Me.txtNombre.MaxLength = 60
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(136, 20)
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
        Me.Label4.Size = New System.Drawing.Size(80, 16)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Propina"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label4, "Propina")
        '
        'lblCan
        '
        Me.lblCan.Location = New System.Drawing.Point(40, 24)
        Me.lblCan.Name = "lblCan"
        Me.lblCan.Size = New System.Drawing.Size(80, 16)
        Me.lblCan.TabIndex = 6
        Me.lblCan.Text = "1.00"
        Me.lblCan.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblCan, "Propina")
        '
        'lblVta
        '
        Me.lblVta.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVta.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblVta.Location = New System.Drawing.Point(128, 628)
        Me.lblVta.Name = "lblVta"
        Me.lblVta.Size = New System.Drawing.Size(112, 32)
        Me.lblVta.TabIndex = 123
        Me.lblVta.Text = "28/03/2009"
        Me.lblVta.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblVta, "Venta instalada")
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
        'chkZro
        '
        Me.chkZro.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkZro.Location = New System.Drawing.Point(9, 11)
        Me.chkZro.Name = "chkZro"
        Me.chkZro.Size = New System.Drawing.Size(16, 29)
        Me.chkZro.TabIndex = 5
        Me.chkZro.Text = "Z"
        Me.ToolTip1.SetToolTip(Me.chkZro, "Sólo empleados con propina")
        '
        'chkTar
        '
        Me.chkTar.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkTar.Location = New System.Drawing.Point(9, 11)
        Me.chkTar.Name = "chkTar"
        Me.chkTar.Size = New System.Drawing.Size(16, 29)
        Me.chkTar.TabIndex = 5
        Me.chkTar.Text = "T"
        Me.ToolTip1.SetToolTip(Me.chkTar, "Sólo Propinas en Tarjetas de Crédito")
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.txtNombre)
        Me.GroupBox2.Location = New System.Drawing.Point(504, 612)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(152, 48)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(136, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Búsqueda por nombre"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.grdPlu)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 43)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(648, 563)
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
        Me.grdPlu.Size = New System.Drawing.Size(632, 541)
        Me.grdPlu.TabIndex = 57
        Me.grdPlu.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.AlternatingBackColor = System.Drawing.SystemColors.InactiveBorder
        Me.DataGridTableStyle1.DataGrid = Me.grdPlu
        Me.DataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.CveEmp, Me.NombMesAbr, Me.NomCorto, Me.Propina, Me.Porc})
        Me.DataGridTableStyle1.HeaderBackColor = System.Drawing.Color.DodgerBlue
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.Window
        Me.DataGridTableStyle1.MappingName = "tabPlu"
        Me.DataGridTableStyle1.ReadOnly = True
        Me.DataGridTableStyle1.RowHeadersVisible = False
        '
        'CveEmp
        '
        Me.CveEmp.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.CveEmp.Format = ""
        Me.CveEmp.FormatInfo = Nothing
        Me.CveEmp.HeaderText = "Clave"
        Me.CveEmp.MappingName = "aMea"
        Me.CveEmp.NullText = ""
        Me.CveEmp.ReadOnly = True
        Me.CveEmp.Width = 50
        '
        'NombMesAbr
        '
        Me.NombMesAbr.Format = ""
        Me.NombMesAbr.FormatInfo = Nothing
        Me.NombMesAbr.HeaderText = "     Nombre del empleado"
        Me.NombMesAbr.MappingName = "aNma"
        Me.NombMesAbr.NullText = ""
        Me.NombMesAbr.ReadOnly = True
        Me.NombMesAbr.Width = 285
        '
        'NomCorto
        '
        Me.NomCorto.Format = ""
        Me.NomCorto.FormatInfo = Nothing
        Me.NomCorto.HeaderText = "Nombre Corto"
        Me.NomCorto.MappingName = "aNco"
        Me.NomCorto.NullText = ""
        Me.NomCorto.ReadOnly = True
        Me.NomCorto.Width = 125
        '
        'Propina
        '
        Me.Propina.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Propina.Format = "#,##0.00"
        Me.Propina.FormatInfo = Nothing
        Me.Propina.HeaderText = "Propina  ."
        Me.Propina.MappingName = "aPro"
        Me.Propina.NullText = ""
        Me.Propina.ReadOnly = True
        Me.Propina.Width = 95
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
        Me.Porc.Width = 60
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.lblCan)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.lblReg)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Location = New System.Drawing.Point(264, 612)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(128, 48)
        Me.GroupBox3.TabIndex = 67
        Me.GroupBox3.TabStop = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.txtLoc)
        Me.GroupBox4.Location = New System.Drawing.Point(472, 612)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(32, 48)
        Me.GroupBox4.TabIndex = 125
        Me.GroupBox4.TabStop = False
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.chkZro)
        Me.GroupBox5.Location = New System.Drawing.Point(440, 612)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(32, 48)
        Me.GroupBox5.TabIndex = 126
        Me.GroupBox5.TabStop = False
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.chkTar)
        Me.GroupBox6.Location = New System.Drawing.Point(408, 612)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(32, 48)
        Me.GroupBox6.TabIndex = 127
        Me.GroupBox6.TabStop = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(22, 22)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me.ImprimirToolStripButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(662, 44)
        Me.ToolStrip1.TabIndex = 196
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 44)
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
        'PicLogo
        '
        Me.PicLogo.Image = CType(resources.GetObject("PicLogo.Image"), System.Drawing.Image)
        Me.PicLogo.Location = New System.Drawing.Point(8, 638)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(52, 22)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogo.TabIndex = 202
        Me.PicLogo.TabStop = False
        '
        'frmAvt_ConsultarPropEmp
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(662, 668)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.lblVta)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAvt_ConsultarPropEmp"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema Auditoría de Ventas - Consultar Propinas por Empleado Resumen"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.grdPlu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
