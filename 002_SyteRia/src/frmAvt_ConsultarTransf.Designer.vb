Partial Public Class frmAvt_ConsultarTransf
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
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
    Friend WithEvents lblReg As System.Windows.Forms.Label
    Friend WithEvents lblVta As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtLoc As System.Windows.Forms.TextBox
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    Friend WithEvents Hora As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents NomEmpl As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents EmpRec As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Cta As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Cta2 As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents EmpEnv As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents EmplReci As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents GteTrf As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents NombGte As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Foli As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Pos As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Nota As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Personas As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Local As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ImprimirToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents Total As SyteRia.DataGridTextBoxColumnNoActiveCell

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAvt_ConsultarTransf))
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtNombre = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblReg = New System.Windows.Forms.Label()
        Me.lblVta = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtLoc = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.grdPlu = New System.Windows.Forms.DataGrid()
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle()
        Me.Hora = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.Cta = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.Cta2 = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.EmpEnv = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.NomEmpl = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.EmpRec = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.EmplReci = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.GteTrf = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.NombGte = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.Foli = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.Pos = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.Nota = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.Personas = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.Local = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.Total = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ImprimirToolStripButton = New System.Windows.Forms.ToolStripButton()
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
        Me.Label1.Text = "Trf"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label1, "Transferencias")
        '
        'lblReg
        '
        Me.lblReg.Location = New System.Drawing.Point(8, 24)
        Me.lblReg.Name = "lblReg"
        Me.lblReg.Size = New System.Drawing.Size(32, 16)
        Me.lblReg.TabIndex = 4
        Me.lblReg.Text = " 1"
        Me.lblReg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblReg, "Transferencias")
        '
        'lblVta
        '
        Me.lblVta.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVta.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblVta.Location = New System.Drawing.Point(160, 625)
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
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.txtNombre)
        Me.GroupBox2.Location = New System.Drawing.Point(400, 609)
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
        Me.GroupBox1.Location = New System.Drawing.Point(2, 43)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(544, 560)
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
        Me.grdPlu.Size = New System.Drawing.Size(528, 539)
        Me.grdPlu.TabIndex = 57
        Me.grdPlu.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.AlternatingBackColor = System.Drawing.SystemColors.InactiveBorder
        Me.DataGridTableStyle1.DataGrid = Me.grdPlu
        Me.DataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.Hora, Me.Cta, Me.Cta2, Me.EmpEnv, Me.NomEmpl, Me.EmpRec, Me.EmplReci, Me.GteTrf, Me.NombGte, Me.Foli, Me.Pos, Me.Nota, Me.Personas, Me.Local, Me.Total})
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
        Me.Hora.Width = 40
        '
        'Cta
        '
        Me.Cta.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Cta.Format = ""
        Me.Cta.FormatInfo = Nothing
        Me.Cta.HeaderText = "De Cta"
        Me.Cta.MappingName = "aCta"
        Me.Cta.NullText = ""
        Me.Cta.ReadOnly = True
        Me.Cta.Width = 50
        '
        'Cta2
        '
        Me.Cta2.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Cta2.Format = ""
        Me.Cta2.FormatInfo = Nothing
        Me.Cta2.HeaderText = "A Cta"
        Me.Cta2.MappingName = "aCt2"
        Me.Cta2.NullText = ""
        Me.Cta2.ReadOnly = True
        Me.Cta2.Width = 50
        '
        'EmpEnv
        '
        Me.EmpEnv.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.EmpEnv.Format = ""
        Me.EmpEnv.FormatInfo = Nothing
        Me.EmpEnv.HeaderText = "Emp"
        Me.EmpEnv.MappingName = "aMea"
        Me.EmpEnv.NullText = ""
        Me.EmpEnv.ReadOnly = True
        Me.EmpEnv.Width = 40
        '
        'NomEmpl
        '
        Me.NomEmpl.Format = ""
        Me.NomEmpl.FormatInfo = Nothing
        Me.NomEmpl.HeaderText = "Envía"
        Me.NomEmpl.MappingName = "aNma"
        Me.NomEmpl.NullText = ""
        Me.NomEmpl.ReadOnly = True
        Me.NomEmpl.Width = 120
        '
        'EmpRec
        '
        Me.EmpRec.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.EmpRec.Format = ""
        Me.EmpRec.FormatInfo = Nothing
        Me.EmpRec.HeaderText = "Emp"
        Me.EmpRec.MappingName = "aMet"
        Me.EmpRec.NullText = ""
        Me.EmpRec.ReadOnly = True
        Me.EmpRec.Width = 40
        '
        'EmplReci
        '
        Me.EmplReci.Format = ""
        Me.EmplReci.FormatInfo = Nothing
        Me.EmplReci.HeaderText = "Recibe"
        Me.EmplReci.MappingName = "aNre"
        Me.EmplReci.NullText = ""
        Me.EmplReci.ReadOnly = True
        Me.EmplReci.Width = 80
        '
        'GteTrf
        '
        Me.GteTrf.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.GteTrf.Format = ""
        Me.GteTrf.FormatInfo = Nothing
        Me.GteTrf.HeaderText = "Emp"
        Me.GteTrf.NullText = ""
        Me.GteTrf.ReadOnly = True
        Me.GteTrf.Width = 40
        '
        'NombGte
        '
        Me.NombGte.Format = ""
        Me.NombGte.FormatInfo = Nothing
        Me.NombGte.HeaderText = "Cajero"
        Me.NombGte.NullText = ""
        Me.NombGte.ReadOnly = True
        Me.NombGte.Width = 80
        '
        'Foli
        '
        Me.Foli.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Foli.Format = ""
        Me.Foli.FormatInfo = Nothing
        Me.Foli.HeaderText = "Folio"
        Me.Foli.NullText = ""
        Me.Foli.ReadOnly = True
        Me.Foli.Width = 50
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
        'Nota
        '
        Me.Nota.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Nota.Format = ""
        Me.Nota.FormatInfo = Nothing
        Me.Nota.HeaderText = "Not"
        Me.Nota.MappingName = "aNot"
        Me.Nota.NullText = ""
        Me.Nota.ReadOnly = True
        Me.Nota.Width = 30
        '
        'Personas
        '
        Me.Personas.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Personas.Format = ""
        Me.Personas.FormatInfo = Nothing
        Me.Personas.HeaderText = "Per  ."
        Me.Personas.NullText = ""
        Me.Personas.ReadOnly = True
        Me.Personas.Width = 40
        '
        'Local
        '
        Me.Local.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Local.Format = ""
        Me.Local.FormatInfo = Nothing
        Me.Local.HeaderText = "Loc"
        Me.Local.MappingName = "aLoc"
        Me.Local.NullText = ""
        Me.Local.ReadOnly = True
        Me.Local.Width = 30
        '
        'Total
        '
        Me.Total.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Total.Format = "#,##0.00"
        Me.Total.FormatInfo = Nothing
        Me.Total.HeaderText = "Total  ."
        Me.Total.NullText = ""
        Me.Total.ReadOnly = True
        Me.Total.Width = 75
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.lblReg)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Location = New System.Drawing.Point(320, 609)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(48, 48)
        Me.GroupBox3.TabIndex = 67
        Me.GroupBox3.TabStop = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.txtLoc)
        Me.GroupBox4.Location = New System.Drawing.Point(368, 609)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(32, 48)
        Me.GroupBox4.TabIndex = 125
        Me.GroupBox4.TabStop = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(22, 22)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me.ImprimirToolStripButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(558, 44)
        Me.ToolStrip1.TabIndex = 198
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
        Me.PicLogo.Location = New System.Drawing.Point(10, 635)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(52, 22)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogo.TabIndex = 205
        Me.PicLogo.TabStop = False
        '
        'frmAvt_ConsultarTransf
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(558, 668)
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
        Me.Name = "frmAvt_ConsultarTransf"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema Auditoría de Ventas - Consultar Transferencias"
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
