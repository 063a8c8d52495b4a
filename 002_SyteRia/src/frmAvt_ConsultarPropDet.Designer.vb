Partial Public Class frmAvt_ConsultarPropDet
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Puede modificarse utilizando el Diseñador de Windows Forms. 
    'No lo modifique con el editor de código.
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
    Friend WithEvents lblVta As System.Windows.Forms.Label
    Friend WithEvents NombMesAbr As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtLoc As System.Windows.Forms.TextBox
    Friend WithEvents CveEmp As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Propina As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents chkZro As System.Windows.Forms.CheckBox
    Friend WithEvents Porc As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents chkTar As System.Windows.Forms.CheckBox
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    Friend WithEvents Plu As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents NombPlu As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Hora As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Cuenta As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Folio As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Notas As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Personas As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Pos As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Loca As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Cajero As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents NomCajero As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents TotCta As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblImp As System.Windows.Forms.Label
    Friend WithEvents lblPorc As System.Windows.Forms.Label
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ImprimirToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents lbl As System.Windows.Forms.Label

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Puede modificarse utilizando el Diseñador de Windows Forms. 
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAvt_ConsultarPropDet))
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
        Me.lblImp = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.lblPorc = New System.Windows.Forms.Label
        Me.lbl = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.grdPlu = New System.Windows.Forms.DataGrid
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
        Me.Plu = New SyteRia.DataGridTextBoxColumnNoActiveCell
        Me.NombPlu = New SyteRia.DataGridTextBoxColumnNoActiveCell
        Me.CveEmp = New SyteRia.DataGridTextBoxColumnNoActiveCell
        Me.NombMesAbr = New SyteRia.DataGridTextBoxColumnNoActiveCell
        Me.Cuenta = New SyteRia.DataGridTextBoxColumnNoActiveCell
        Me.Folio = New SyteRia.DataGridTextBoxColumnNoActiveCell
        Me.Hora = New SyteRia.DataGridTextBoxColumnNoActiveCell
        Me.Notas = New SyteRia.DataGridTextBoxColumnNoActiveCell
        Me.Personas = New SyteRia.DataGridTextBoxColumnNoActiveCell
        Me.Pos = New SyteRia.DataGridTextBoxColumnNoActiveCell
        Me.Loca = New SyteRia.DataGridTextBoxColumnNoActiveCell
        Me.Cajero = New SyteRia.DataGridTextBoxColumnNoActiveCell
        Me.NomCajero = New SyteRia.DataGridTextBoxColumnNoActiveCell
        Me.TotCta = New SyteRia.DataGridTextBoxColumnNoActiveCell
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
        Me.ToolTip1.SetToolTip(Me.txtNombre, "Búsqueda por tarjeta")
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
        Me.lblReg.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblReg, "Total registros")
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(120, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 16)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Propina"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label4, "Propina")
        '
        'lblCan
        '
        Me.lblCan.Location = New System.Drawing.Point(120, 24)
        Me.lblCan.Name = "lblCan"
        Me.lblCan.Size = New System.Drawing.Size(80, 16)
        Me.lblCan.TabIndex = 6
        Me.lblCan.Text = "1"
        Me.lblCan.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblCan, "Propina")
        '
        'lblVta
        '
        Me.lblVta.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVta.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblVta.Location = New System.Drawing.Point(216, 630)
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
        Me.chkZro.Location = New System.Drawing.Point(9, 8)
        Me.chkZro.Name = "chkZro"
        Me.chkZro.Size = New System.Drawing.Size(16, 32)
        Me.chkZro.TabIndex = 5
        Me.chkZro.Text = "Z"
        Me.ToolTip1.SetToolTip(Me.chkZro, "Sólo pagos con propina")
        '
        'chkTar
        '
        Me.chkTar.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkTar.Location = New System.Drawing.Point(9, 8)
        Me.chkTar.Name = "chkTar"
        Me.chkTar.Size = New System.Drawing.Size(16, 32)
        Me.chkTar.TabIndex = 5
        Me.chkTar.Text = "T"
        Me.ToolTip1.SetToolTip(Me.chkTar, "Sólo Propinas en Tarjetas de Crédito")
        '
        'lblImp
        '
        Me.lblImp.Location = New System.Drawing.Point(40, 24)
        Me.lblImp.Name = "lblImp"
        Me.lblImp.Size = New System.Drawing.Size(80, 16)
        Me.lblImp.TabIndex = 8
        Me.lblImp.Text = "1"
        Me.lblImp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblImp, "Venta")
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(40, 8)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(80, 16)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Venta"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label8, "Venta")
        '
        'lblPorc
        '
        Me.lblPorc.Location = New System.Drawing.Point(200, 24)
        Me.lblPorc.Name = "lblPorc"
        Me.lblPorc.Size = New System.Drawing.Size(40, 16)
        Me.lblPorc.TabIndex = 10
        Me.lblPorc.Text = "1"
        Me.lblPorc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblPorc, "Porcentaje de Propina")
        '
        'lbl
        '
        Me.lbl.Location = New System.Drawing.Point(200, 8)
        Me.lbl.Name = "lbl"
        Me.lbl.Size = New System.Drawing.Size(40, 16)
        Me.lbl.TabIndex = 9
        Me.lbl.Text = "Porc%"
        Me.lbl.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lbl, "Porcentaje de Propina")
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.txtNombre)
        Me.GroupBox2.Location = New System.Drawing.Point(768, 614)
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
        Me.Label2.Text = "Búsqueda por tarjeta"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.grdPlu)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 47)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(912, 561)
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
        Me.grdPlu.Size = New System.Drawing.Size(896, 540)
        Me.grdPlu.TabIndex = 57
        Me.grdPlu.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.AlternatingBackColor = System.Drawing.SystemColors.InactiveBorder
        Me.DataGridTableStyle1.DataGrid = Me.grdPlu
        Me.DataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.Plu, Me.NombPlu, Me.CveEmp, Me.NombMesAbr, Me.Cuenta, Me.Folio, Me.Hora, Me.Notas, Me.Personas, Me.Pos, Me.Loca, Me.Cajero, Me.NomCajero, Me.TotCta, Me.Propina, Me.Porc})
        Me.DataGridTableStyle1.HeaderBackColor = System.Drawing.Color.DodgerBlue
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.Window
        Me.DataGridTableStyle1.MappingName = "tabPlu"
        Me.DataGridTableStyle1.ReadOnly = True
        Me.DataGridTableStyle1.RowHeadersVisible = False
        '
        'Plu
        '
        Me.Plu.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Plu.Format = ""
        Me.Plu.FormatInfo = Nothing
        Me.Plu.HeaderText = "Plu"
        Me.Plu.MappingName = "aPlu"
        Me.Plu.NullText = ""
        Me.Plu.ReadOnly = True
        Me.Plu.Width = 45
        '
        'NombPlu
        '
        Me.NombPlu.Format = ""
        Me.NombPlu.FormatInfo = Nothing
        Me.NombPlu.HeaderText = "Nombre"
        Me.NombPlu.MappingName = "aNoc"
        Me.NombPlu.NullText = ""
        Me.NombPlu.ReadOnly = True
        Me.NombPlu.Width = 115
        '
        'CveEmp
        '
        Me.CveEmp.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.CveEmp.Format = ""
        Me.CveEmp.FormatInfo = Nothing
        Me.CveEmp.HeaderText = "Num"
        Me.CveEmp.MappingName = "aMea"
        Me.CveEmp.NullText = ""
        Me.CveEmp.ReadOnly = True
        Me.CveEmp.Width = 45
        '
        'NombMesAbr
        '
        Me.NombMesAbr.Format = ""
        Me.NombMesAbr.FormatInfo = Nothing
        Me.NombMesAbr.HeaderText = "Empleado"
        Me.NombMesAbr.MappingName = "aNco"
        Me.NombMesAbr.NullText = ""
        Me.NombMesAbr.ReadOnly = True
        Me.NombMesAbr.Width = 70
        '
        'Cuenta
        '
        Me.Cuenta.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Cuenta.Format = ""
        Me.Cuenta.FormatInfo = Nothing
        Me.Cuenta.HeaderText = "Cuenta"
        Me.Cuenta.MappingName = "aCta"
        Me.Cuenta.NullText = ""
        Me.Cuenta.ReadOnly = True
        Me.Cuenta.Width = 50
        '
        'Folio
        '
        Me.Folio.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Folio.Format = ""
        Me.Folio.FormatInfo = Nothing
        Me.Folio.HeaderText = "Folio"
        Me.Folio.MappingName = "aFol"
        Me.Folio.NullText = ""
        Me.Folio.ReadOnly = True
        Me.Folio.Width = 50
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
        'Notas
        '
        Me.Notas.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Notas.Format = ""
        Me.Notas.FormatInfo = Nothing
        Me.Notas.HeaderText = "Not"
        Me.Notas.MappingName = "aNot"
        Me.Notas.NullText = ""
        Me.Notas.ReadOnly = True
        Me.Notas.Width = 30
        '
        'Personas
        '
        Me.Personas.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Personas.Format = ""
        Me.Personas.FormatInfo = Nothing
        Me.Personas.HeaderText = "Per  ."
        Me.Personas.MappingName = "aPer"
        Me.Personas.NullText = ""
        Me.Personas.ReadOnly = True
        Me.Personas.Width = 40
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
        'Loca
        '
        Me.Loca.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Loca.Format = ""
        Me.Loca.FormatInfo = Nothing
        Me.Loca.HeaderText = "Loc"
        Me.Loca.MappingName = "aLoc"
        Me.Loca.NullText = ""
        Me.Loca.ReadOnly = True
        Me.Loca.Width = 30
        '
        'Cajero
        '
        Me.Cajero.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Cajero.Format = ""
        Me.Cajero.FormatInfo = Nothing
        Me.Cajero.HeaderText = "Num"
        Me.Cajero.MappingName = "aCaj"
        Me.Cajero.NullText = ""
        Me.Cajero.ReadOnly = True
        Me.Cajero.Width = 40
        '
        'NomCajero
        '
        Me.NomCajero.Format = ""
        Me.NomCajero.FormatInfo = Nothing
        Me.NomCajero.HeaderText = "Cajero"
        Me.NomCajero.MappingName = "aNca"
        Me.NomCajero.NullText = ""
        Me.NomCajero.ReadOnly = True
        Me.NomCajero.Width = 70
        '
        'TotCta
        '
        Me.TotCta.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.TotCta.Format = "#,##0.00"
        Me.TotCta.FormatInfo = Nothing
        Me.TotCta.HeaderText = "Venta  ."
        Me.TotCta.MappingName = "aTot"
        Me.TotCta.NullText = ""
        Me.TotCta.ReadOnly = True
        Me.TotCta.Width = 95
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
        Me.Propina.Width = 75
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
        Me.Porc.Width = 55
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.lblPorc)
        Me.GroupBox3.Controls.Add(Me.lbl)
        Me.GroupBox3.Controls.Add(Me.lblImp)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.lblCan)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.lblReg)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Location = New System.Drawing.Point(424, 614)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(248, 48)
        Me.GroupBox3.TabIndex = 67
        Me.GroupBox3.TabStop = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.txtLoc)
        Me.GroupBox4.Location = New System.Drawing.Point(736, 614)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(32, 48)
        Me.GroupBox4.TabIndex = 125
        Me.GroupBox4.TabStop = False
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.chkZro)
        Me.GroupBox5.Location = New System.Drawing.Point(704, 614)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(32, 48)
        Me.GroupBox5.TabIndex = 126
        Me.GroupBox5.TabStop = False
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.chkTar)
        Me.GroupBox6.Location = New System.Drawing.Point(672, 614)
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
        Me.ToolStrip1.Size = New System.Drawing.Size(926, 44)
        Me.ToolStrip1.TabIndex = 195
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
        Me.PicLogo.Location = New System.Drawing.Point(12, 640)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(52, 22)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogo.TabIndex = 201
        Me.PicLogo.TabStop = False
        '
        'frmAvt_ConsultarPropDet
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(926, 668)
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
        Me.Name = "frmAvt_ConsultarPropDet"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema Auditoría de Ventas - Consultar Propinas por Empleado Detalle"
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

#End Region

End Class
