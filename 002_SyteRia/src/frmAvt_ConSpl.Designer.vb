<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAvt_ConSpl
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
    Friend WithEvents Clave As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Nombre As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Cve As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Desc As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DescD As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents ClaveD As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Url As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents grdPlu As System.Windows.Forms.DataGrid
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblReg As System.Windows.Forms.Label
    Friend WithEvents lblCan As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblImp As System.Windows.Forms.Label
    Friend WithEvents lblVta As System.Windows.Forms.Label
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    Friend WithEvents Plu As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Hora As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Cuenta As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Gerente As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Pos As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Mea As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Meo As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Import As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Loc As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Noc As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Cant As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkSpl As System.Windows.Forms.CheckBox
    Friend WithEvents Split As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Vod As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ImprimirToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents txtLoc As System.Windows.Forms.TextBox

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms. 
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAvt_ConSpl))
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtNombre = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblReg = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblCan = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblImp = New System.Windows.Forms.Label
        Me.lblVta = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtLoc = New System.Windows.Forms.TextBox
        Me.chkSpl = New System.Windows.Forms.CheckBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.grdPlu = New System.Windows.Forms.DataGrid
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
        Me.Hora = New SyteRia.DataGridTextBoxColumnNoActiveCell
        Me.Cuenta = New SyteRia.DataGridTextBoxColumnNoActiveCell
        Me.Pos = New SyteRia.DataGridTextBoxColumnNoActiveCell
        Me.Loc = New SyteRia.DataGridTextBoxColumnNoActiveCell
        Me.Mea = New SyteRia.DataGridTextBoxColumnNoActiveCell
        Me.Meo = New SyteRia.DataGridTextBoxColumnNoActiveCell
        Me.Gerente = New SyteRia.DataGridTextBoxColumnNoActiveCell
        Me.Plu = New SyteRia.DataGridTextBoxColumnNoActiveCell
        Me.Noc = New SyteRia.DataGridTextBoxColumnNoActiveCell
        Me.Cant = New SyteRia.DataGridTextBoxColumnNoActiveCell
        Me.Vod = New SyteRia.DataGridTextBoxColumnNoActiveCell
        Me.Split = New SyteRia.DataGridTextBoxColumnNoActiveCell
        Me.Import = New SyteRia.DataGridTextBoxColumnNoActiveCell
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.PicLogo = New System.Windows.Forms.PictureBox
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ImprimirToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.grdPlu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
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
        Me.txtNombre.Size = New System.Drawing.Size(168, 20)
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
        Me.lblReg.Text = "1"
        Me.lblReg.TextAlign = System.Drawing.ContentAlignment.TopRight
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
        Me.lblCan.TextAlign = System.Drawing.ContentAlignment.TopRight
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
        Me.lblImp.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.lblImp, "Venta")
        '
        'lblVta
        '
        Me.lblVta.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVta.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblVta.Location = New System.Drawing.Point(106, 629)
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
        Me.txtLoc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtLoc, "Localización")
        '
        'chkSpl
        '
        Me.chkSpl.AutoSize = True
        Me.chkSpl.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkSpl.Location = New System.Drawing.Point(198, 7)
        Me.chkSpl.Name = "chkSpl"
        Me.chkSpl.Size = New System.Drawing.Size(18, 31)
        Me.chkSpl.TabIndex = 10
        Me.chkSpl.Text = "S"
        Me.ToolTip1.SetToolTip(Me.chkSpl, "Exhibir sólo cancelaciones de Splits")
        Me.chkSpl.UseVisualStyleBackColor = True
        Me.chkSpl.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.txtNombre)
        Me.GroupBox2.Location = New System.Drawing.Point(488, 614)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(184, 48)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(168, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Búsqueda por nombre"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.grdPlu)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 50)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(664, 558)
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
        Me.grdPlu.Size = New System.Drawing.Size(648, 544)
        Me.grdPlu.TabIndex = 57
        Me.grdPlu.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.AlternatingBackColor = System.Drawing.SystemColors.InactiveBorder
        Me.DataGridTableStyle1.DataGrid = Me.grdPlu
        Me.DataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.Hora, Me.Cuenta, Me.Pos, Me.Loc, Me.Mea, Me.Meo, Me.Gerente, Me.Plu, Me.Noc, Me.Cant, Me.Vod, Me.Split, Me.Import})
        Me.DataGridTableStyle1.HeaderBackColor = System.Drawing.Color.DodgerBlue
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.Window
        Me.DataGridTableStyle1.MappingName = "tabPlu"
        Me.DataGridTableStyle1.ReadOnly = True
        Me.DataGridTableStyle1.RowHeadersVisible = False
        '
        'Hora
        '
        Me.Hora.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Hora.Format = ""
        Me.Hora.FormatInfo = Nothing
        Me.Hora.HeaderText = "Hora"
        Me.Hora.MappingName = "aHor"
        Me.Hora.NullText = ""
        Me.Hora.ReadOnly = True
        Me.Hora.Width = 35
        '
        'Cuenta
        '
        Me.Cuenta.Format = ""
        Me.Cuenta.FormatInfo = Nothing
        Me.Cuenta.HeaderText = "Cuenta"
        Me.Cuenta.MappingName = "aCta"
        Me.Cuenta.NullText = ""
        Me.Cuenta.ReadOnly = True
        Me.Cuenta.Width = 50
        '
        'Pos
        '
        Me.Pos.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Pos.Format = ""
        Me.Pos.FormatInfo = Nothing
        Me.Pos.HeaderText = "Pos"
        Me.Pos.MappingName = "aPos"
        Me.Pos.NullText = ""
        Me.Pos.ReadOnly = True
        Me.Pos.Width = 30
        '
        'Loc
        '
        Me.Loc.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Loc.Format = ""
        Me.Loc.FormatInfo = Nothing
        Me.Loc.HeaderText = "Loc"
        Me.Loc.MappingName = "aLoc"
        Me.Loc.NullText = ""
        Me.Loc.ReadOnly = True
        Me.Loc.Width = 15
        '
        'Mea
        '
        Me.Mea.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Mea.Format = ""
        Me.Mea.FormatInfo = Nothing
        Me.Mea.HeaderText = "Abrió"
        Me.Mea.MappingName = "aMea"
        Me.Mea.NullText = ""
        Me.Mea.ReadOnly = True
        Me.Mea.Width = 50
        '
        'Meo
        '
        Me.Meo.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Meo.Format = ""
        Me.Meo.FormatInfo = Nothing
        Me.Meo.HeaderText = "Ordenó"
        Me.Meo.MappingName = "aMeo"
        Me.Meo.NullText = ""
        Me.Meo.ReadOnly = True
        Me.Meo.Width = 50
        '
        'Gerente
        '
        Me.Gerente.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Gerente.Format = ""
        Me.Gerente.FormatInfo = Nothing
        Me.Gerente.HeaderText = "Canceló"
        Me.Gerente.MappingName = "aGer"
        Me.Gerente.NullText = ""
        Me.Gerente.ReadOnly = True
        Me.Gerente.Width = 50
        '
        'Plu
        '
        Me.Plu.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Plu.Format = ""
        Me.Plu.FormatInfo = Nothing
        Me.Plu.HeaderText = "Clave"
        Me.Plu.MappingName = "aPlu"
        Me.Plu.NullText = ""
        Me.Plu.ReadOnly = True
        Me.Plu.Width = 50
        '
        'Noc
        '
        Me.Noc.Format = ""
        Me.Noc.FormatInfo = Nothing
        Me.Noc.HeaderText = "Nombre"
        Me.Noc.MappingName = "aNoc"
        Me.Noc.NullText = ""
        Me.Noc.ReadOnly = True
        Me.Noc.Width = 117
        '
        'Cant
        '
        Me.Cant.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Cant.Format = "##0"
        Me.Cant.FormatInfo = Nothing
        Me.Cant.HeaderText = "Cant  ."
        Me.Cant.MappingName = "aCan"
        Me.Cant.NullText = ""
        Me.Cant.ReadOnly = True
        Me.Cant.Width = 50
        '
        'Vod
        '
        Me.Vod.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Vod.Format = ""
        Me.Vod.FormatInfo = Nothing
        Me.Vod.HeaderText = "V"
        Me.Vod.MappingName = "aVod"
        Me.Vod.NullText = ""
        Me.Vod.Width = 30
        '
        'Split
        '
        Me.Split.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Split.Format = ""
        Me.Split.FormatInfo = Nothing
        Me.Split.HeaderText = "S"
        Me.Split.MappingName = "aSpl"
        Me.Split.NullText = ""
        Me.Split.Width = 30
        '
        'Import
        '
        Me.Import.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Import.Format = "#,##0.00"
        Me.Import.FormatInfo = Nothing
        Me.Import.HeaderText = "Importe  ."
        Me.Import.MappingName = "aImp"
        Me.Import.NullText = ""
        Me.Import.ReadOnly = True
        Me.Import.Width = 75
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkSpl)
        Me.GroupBox3.Controls.Add(Me.lblImp)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.lblCan)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.lblReg)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Location = New System.Drawing.Point(238, 614)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(218, 48)
        Me.GroupBox3.TabIndex = 67
        Me.GroupBox3.TabStop = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.txtLoc)
        Me.GroupBox4.Location = New System.Drawing.Point(456, 614)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(32, 48)
        Me.GroupBox4.TabIndex = 125
        Me.GroupBox4.TabStop = False
        '
        'PicLogo
        '
        Me.PicLogo.Image = CType(resources.GetObject("PicLogo.Image"), System.Drawing.Image)
        Me.PicLogo.Location = New System.Drawing.Point(16, 632)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(52, 22)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogo.TabIndex = 152
        Me.PicLogo.TabStop = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(22, 22)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImprimirToolStripButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(678, 44)
        Me.ToolStrip1.TabIndex = 153
        Me.ToolStrip1.Text = "ToolStrip1"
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
        'frmAvt_ConSpl
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(678, 668)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.lblVta)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAvt_ConSpl"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema Auditoría de Ventas - Consultar Cuentas Divididas"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.grdPlu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
