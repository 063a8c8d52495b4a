<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAvt_ConsultarNota2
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
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents Clave As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Nombre As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Cve As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Desc As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DescD As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents ClaveD As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Url As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents lblVta As System.Windows.Forms.Label
    Friend WithEvents grdCta As System.Windows.Forms.DataGrid
    Friend WithEvents Folio As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Cuenta As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Hora As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Loc As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Mesero As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents NomMesero As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Clasif As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents SubTotal As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Iva As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Propina As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Cobrado As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Cambio As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents a91 As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents a92 As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents a93 As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents a94 As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents a95 As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents a96 As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents a97 As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents a98 As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents a99 As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Abierto As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents lblIva As System.Windows.Forms.Label
    Friend WithEvents lblTot As System.Windows.Forms.Label
    Friend WithEvents lblSub As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents lblReg As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents grdPlu As System.Windows.Forms.DataGrid
    Friend WithEvents grdPag As System.Windows.Forms.DataGrid
    Friend WithEvents DataGridTableStyle2 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents Hor As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Pos As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Cant As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Plu As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Nomb As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Import As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Void As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Iv As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Mro As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents NomMro As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Nota As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Gte As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents NomGte As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblSubNot As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lblCam As System.Windows.Forms.Label
    Friend WithEvents lblPag As System.Windows.Forms.Label
    Friend WithEvents lblTotNot As System.Windows.Forms.Label
    Friend WithEvents lblIvaNot As System.Windows.Forms.Label
    Friend WithEvents lblRegNot As System.Windows.Forms.Label
    Friend WithEvents lblPluNot As System.Windows.Forms.Label
    Friend WithEvents DataGridTableStyle3 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents HorP As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents PosP As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents CanP As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents PluP As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents NomP As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents ImpP As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents VodP As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents IvaP As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents MroP As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents NomMroP As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents NotP As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents GteP As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents NomGteP As SyteRia.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblProp As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblPagado As System.Windows.Forms.Label
    Friend WithEvents lblHor As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblRegPag As System.Windows.Forms.Label
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ImprimirToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList

    'Requerido por el Diseñador de Windows Forms
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAvt_ConsultarNota2))
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblVta = New System.Windows.Forms.Label()
        Me.lblSub = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.lblIva = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.lblTot = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.lblReg = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblCam = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblPag = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblTotNot = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblIvaNot = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblSubNot = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lblRegNot = New System.Windows.Forms.Label()
        Me.lblPluNot = New System.Windows.Forms.Label()
        Me.lblProp = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblPagado = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblHor = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblRegPag = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.grdCta = New System.Windows.Forms.DataGrid()
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle()
        Me.Folio = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.Cuenta = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.Hora = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.Loc = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.Mesero = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.NomMesero = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.Clasif = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.SubTotal = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.Iva = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.Propina = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.Cobrado = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.Cambio = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.a91 = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.a92 = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.a93 = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.a94 = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.a95 = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.a96 = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.a97 = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.a98 = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.a99 = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.Abierto = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.grdPlu = New System.Windows.Forms.DataGrid()
        Me.DataGridTableStyle2 = New System.Windows.Forms.DataGridTableStyle()
        Me.Hor = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.Pos = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.Cant = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.Plu = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.Nomb = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.Import = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.Void = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.Iv = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.Mro = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.NomMro = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.Nota = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.Gte = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.NomGte = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.grdPag = New System.Windows.Forms.DataGrid()
        Me.DataGridTableStyle3 = New System.Windows.Forms.DataGridTableStyle()
        Me.HorP = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.PosP = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.CanP = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.PluP = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.NomP = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.ImpP = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.VodP = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.IvaP = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.MroP = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.NomMroP = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.NotP = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.GteP = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.NomGteP = New SyteRia.DataGridTextBoxColumnNoActiveCell()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ImprimirToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.PicLogo = New System.Windows.Forms.PictureBox()
        Me.GroupBox1.SuspendLayout()
        CType(Me.grdCta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.grdPlu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.grdPag, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'lblVta
        '
        Me.lblVta.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVta.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblVta.Location = New System.Drawing.Point(93, 174)
        Me.lblVta.Name = "lblVta"
        Me.lblVta.Size = New System.Drawing.Size(112, 32)
        Me.lblVta.TabIndex = 123
        Me.lblVta.Text = "28/03/2009"
        Me.lblVta.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblVta, "Venta instalada")
        '
        'lblSub
        '
        Me.lblSub.Location = New System.Drawing.Point(40, 24)
        Me.lblSub.Name = "lblSub"
        Me.lblSub.Size = New System.Drawing.Size(80, 16)
        Me.lblSub.TabIndex = 28
        Me.lblSub.Text = " 1.00"
        Me.lblSub.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblSub, "SubTotal")
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(40, 8)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(80, 16)
        Me.Label20.TabIndex = 27
        Me.Label20.Text = "SubTotal"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label20, "SubTotal")
        '
        'lblIva
        '
        Me.lblIva.Location = New System.Drawing.Point(120, 24)
        Me.lblIva.Name = "lblIva"
        Me.lblIva.Size = New System.Drawing.Size(80, 16)
        Me.lblIva.TabIndex = 30
        Me.lblIva.Text = "1.00"
        Me.lblIva.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblIva, "Iva")
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(120, 8)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(80, 16)
        Me.Label22.TabIndex = 29
        Me.Label22.Text = "Iva"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label22, "Iva")
        '
        'lblTot
        '
        Me.lblTot.Location = New System.Drawing.Point(200, 24)
        Me.lblTot.Name = "lblTot"
        Me.lblTot.Size = New System.Drawing.Size(80, 16)
        Me.lblTot.TabIndex = 32
        Me.lblTot.Text = "1.00"
        Me.lblTot.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblTot, "Total")
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(200, 8)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(80, 16)
        Me.Label24.TabIndex = 31
        Me.Label24.Text = "Venta Total"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label24, "Total")
        '
        'lblReg
        '
        Me.lblReg.Location = New System.Drawing.Point(8, 24)
        Me.lblReg.Name = "lblReg"
        Me.lblReg.Size = New System.Drawing.Size(32, 16)
        Me.lblReg.TabIndex = 4
        Me.lblReg.Text = "1"
        Me.lblReg.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblReg, "Total cuentas")
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 16)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Ctas"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label1, "Total Registros")
        '
        'lblCam
        '
        Me.lblCam.ForeColor = System.Drawing.Color.Red
        Me.lblCam.Location = New System.Drawing.Point(72, 24)
        Me.lblCam.Name = "lblCam"
        Me.lblCam.Size = New System.Drawing.Size(80, 16)
        Me.lblCam.TabIndex = 30
        Me.lblCam.Text = "1.00"
        Me.lblCam.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblCam, "Cambio")
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 24)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(64, 16)
        Me.Label7.TabIndex = 29
        Me.Label7.Text = "Cambio"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label7, "Cambio")
        '
        'lblPag
        '
        Me.lblPag.Location = New System.Drawing.Point(72, 8)
        Me.lblPag.Name = "lblPag"
        Me.lblPag.Size = New System.Drawing.Size(80, 16)
        Me.lblPag.TabIndex = 28
        Me.lblPag.Text = " 1.00"
        Me.lblPag.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblPag, "Total de pagos")
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 8)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(64, 16)
        Me.Label9.TabIndex = 27
        Me.Label9.Text = "Pagos"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label9, "Total de Pagos")
        '
        'lblTotNot
        '
        Me.lblTotNot.Location = New System.Drawing.Point(64, 56)
        Me.lblTotNot.Name = "lblTotNot"
        Me.lblTotNot.Size = New System.Drawing.Size(80, 16)
        Me.lblTotNot.TabIndex = 32
        Me.lblTotNot.Text = " 1.00"
        Me.lblTotNot.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblTotNot, "Total")
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 16)
        Me.Label3.TabIndex = 31
        Me.Label3.Text = "Total"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label3, "Total")
        '
        'lblIvaNot
        '
        Me.lblIvaNot.Location = New System.Drawing.Point(64, 24)
        Me.lblIvaNot.Name = "lblIvaNot"
        Me.lblIvaNot.Size = New System.Drawing.Size(80, 16)
        Me.lblIvaNot.TabIndex = 30
        Me.lblIvaNot.Text = " 1.00"
        Me.lblIvaNot.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblIvaNot, "Iva")
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 24)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(56, 16)
        Me.Label10.TabIndex = 29
        Me.Label10.Text = "Iva"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label10, "Iva")
        '
        'lblSubNot
        '
        Me.lblSubNot.Location = New System.Drawing.Point(64, 8)
        Me.lblSubNot.Name = "lblSubNot"
        Me.lblSubNot.Size = New System.Drawing.Size(80, 16)
        Me.lblSubNot.TabIndex = 28
        Me.lblSubNot.Text = "1.00"
        Me.lblSubNot.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblSubNot, "SubTotal")
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(8, 8)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(56, 16)
        Me.Label12.TabIndex = 27
        Me.Label12.Text = "SubTotal"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label12, "SubTotal")
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(8, 8)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(32, 16)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "Reg"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label13, "Total Registros")
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(40, 8)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(32, 16)
        Me.Label14.TabIndex = 33
        Me.Label14.Text = "Plus"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label14, "Total Plus")
        '
        'lblRegNot
        '
        Me.lblRegNot.Location = New System.Drawing.Point(8, 24)
        Me.lblRegNot.Name = "lblRegNot"
        Me.lblRegNot.Size = New System.Drawing.Size(32, 16)
        Me.lblRegNot.TabIndex = 4
        Me.lblRegNot.Text = "1"
        Me.lblRegNot.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblRegNot, "Total registros")
        '
        'lblPluNot
        '
        Me.lblPluNot.Location = New System.Drawing.Point(40, 24)
        Me.lblPluNot.Name = "lblPluNot"
        Me.lblPluNot.Size = New System.Drawing.Size(32, 16)
        Me.lblPluNot.TabIndex = 34
        Me.lblPluNot.Text = "1"
        Me.lblPluNot.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblPluNot, "Total plus")
        '
        'lblProp
        '
        Me.lblProp.Location = New System.Drawing.Point(64, 40)
        Me.lblProp.Name = "lblProp"
        Me.lblProp.Size = New System.Drawing.Size(80, 16)
        Me.lblProp.TabIndex = 34
        Me.lblProp.Text = "1.00"
        Me.lblProp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblProp, "Propina")
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 40)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 16)
        Me.Label4.TabIndex = 33
        Me.Label4.Text = "Propina"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label4, "Propina")
        '
        'lblPagado
        '
        Me.lblPagado.Location = New System.Drawing.Point(72, 40)
        Me.lblPagado.Name = "lblPagado"
        Me.lblPagado.Size = New System.Drawing.Size(80, 16)
        Me.lblPagado.TabIndex = 32
        Me.lblPagado.Text = "1.00"
        Me.lblPagado.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblPagado, "Pagado")
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 40)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 16)
        Me.Label5.TabIndex = 31
        Me.Label5.Text = "Pagado"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label5, "Total Pagado")
        '
        'lblHor
        '
        Me.lblHor.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHor.ForeColor = System.Drawing.Color.Red
        Me.lblHor.Location = New System.Drawing.Point(144, 325)
        Me.lblHor.Name = "lblHor"
        Me.lblHor.Size = New System.Drawing.Size(64, 24)
        Me.lblHor.TabIndex = 131
        Me.lblHor.Text = "12:35"
        Me.lblHor.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblHor, "Tiempo en el lugar")
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(144, 309)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 16)
        Me.Label6.TabIndex = 132
        Me.Label6.Text = "Tiempo"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label6, "Tiempo")
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 16)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Reg"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label2, "Total Registros")
        '
        'lblRegPag
        '
        Me.lblRegPag.Location = New System.Drawing.Point(8, 24)
        Me.lblRegPag.Name = "lblRegPag"
        Me.lblRegPag.Size = New System.Drawing.Size(32, 16)
        Me.lblRegPag.TabIndex = 4
        Me.lblRegPag.Text = " 1"
        Me.lblRegPag.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblRegPag, "Total registros")
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.grdCta)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 44)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(504, 539)
        Me.GroupBox1.TabIndex = 66
        Me.GroupBox1.TabStop = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 11)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(46, 13)
        Me.Label8.TabIndex = 58
        Me.Label8.Text = "Cuentas"
        '
        'grdCta
        '
        Me.grdCta.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdCta.CaptionBackColor = System.Drawing.Color.Red
        Me.grdCta.CaptionForeColor = System.Drawing.Color.White
        Me.grdCta.CaptionText = "CUENTAS"
        Me.grdCta.CaptionVisible = False
        Me.grdCta.DataMember = ""
        Me.grdCta.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdCta.Location = New System.Drawing.Point(8, 27)
        Me.grdCta.Name = "grdCta"
        Me.grdCta.ReadOnly = True
        Me.grdCta.Size = New System.Drawing.Size(488, 519)
        Me.grdCta.TabIndex = 57
        Me.grdCta.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.AlternatingBackColor = System.Drawing.SystemColors.InactiveBorder
        Me.DataGridTableStyle1.DataGrid = Me.grdCta
        Me.DataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.Folio, Me.Cuenta, Me.Hora, Me.Loc, Me.Mesero, Me.NomMesero, Me.Clasif, Me.SubTotal, Me.Iva, Me.Propina, Me.Cobrado, Me.Cambio, Me.a91, Me.a92, Me.a93, Me.a94, Me.a95, Me.a96, Me.a97, Me.a98, Me.a99, Me.Abierto})
        Me.DataGridTableStyle1.HeaderBackColor = System.Drawing.Color.DodgerBlue
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.Window
        Me.DataGridTableStyle1.MappingName = "tabCta"
        Me.DataGridTableStyle1.ReadOnly = True
        Me.DataGridTableStyle1.RowHeadersVisible = False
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
        Me.Folio.Width = 70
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
        Me.Cuenta.Width = 70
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
        'Loc
        '
        Me.Loc.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Loc.Format = ""
        Me.Loc.FormatInfo = Nothing
        Me.Loc.HeaderText = "L"
        Me.Loc.MappingName = "aLoc"
        Me.Loc.NullText = ""
        Me.Loc.ReadOnly = True
        Me.Loc.Width = 15
        '
        'Mesero
        '
        Me.Mesero.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Mesero.Format = ""
        Me.Mesero.FormatInfo = Nothing
        Me.Mesero.HeaderText = "Mesero"
        Me.Mesero.MappingName = "aMea"
        Me.Mesero.NullText = ""
        Me.Mesero.ReadOnly = True
        Me.Mesero.Width = 50
        '
        'NomMesero
        '
        Me.NomMesero.Format = ""
        Me.NomMesero.FormatInfo = Nothing
        Me.NomMesero.HeaderText = " Nombre"
        Me.NomMesero.MappingName = "aNol"
        Me.NomMesero.NullText = ""
        Me.NomMesero.ReadOnly = True
        Me.NomMesero.Width = 115
        '
        'Clasif
        '
        Me.Clasif.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Clasif.Format = ""
        Me.Clasif.FormatInfo = Nothing
        Me.Clasif.HeaderText = "C"
        Me.Clasif.MappingName = "aCla"
        Me.Clasif.NullText = ""
        Me.Clasif.ReadOnly = True
        Me.Clasif.Width = 15
        '
        'SubTotal
        '
        Me.SubTotal.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.SubTotal.Format = "#,##0.00"
        Me.SubTotal.FormatInfo = Nothing
        Me.SubTotal.HeaderText = "Subtotal  ."
        Me.SubTotal.MappingName = "aCar"
        Me.SubTotal.NullText = ""
        Me.SubTotal.ReadOnly = True
        Me.SubTotal.Width = 95
        '
        'Iva
        '
        Me.Iva.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Iva.Format = "#,##0.00"
        Me.Iva.FormatInfo = Nothing
        Me.Iva.HeaderText = "Iva  ."
        Me.Iva.MappingName = "aIva"
        Me.Iva.NullText = ""
        Me.Iva.ReadOnly = True
        Me.Iva.Width = 95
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
        'Cobrado
        '
        Me.Cobrado.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Cobrado.Format = "#,##0.00"
        Me.Cobrado.FormatInfo = Nothing
        Me.Cobrado.HeaderText = "Cobrado  ."
        Me.Cobrado.MappingName = "aCob"
        Me.Cobrado.NullText = ""
        Me.Cobrado.ReadOnly = True
        Me.Cobrado.Width = 95
        '
        'Cambio
        '
        Me.Cambio.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Cambio.Format = "#,##0.00"
        Me.Cambio.FormatInfo = Nothing
        Me.Cambio.HeaderText = "Cambio  ."
        Me.Cambio.MappingName = "aCam"
        Me.Cambio.NullText = ""
        Me.Cambio.ReadOnly = True
        Me.Cambio.Width = 95
        '
        'a91
        '
        Me.a91.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.a91.Format = "#,##0.00"
        Me.a91.FormatInfo = Nothing
        Me.a91.HeaderText = "Efectivo  ."
        Me.a91.MappingName = "a91"
        Me.a91.NullText = ""
        Me.a91.ReadOnly = True
        Me.a91.Width = 95
        '
        'a92
        '
        Me.a92.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.a92.Format = "#,##0.00"
        Me.a92.FormatInfo = Nothing
        Me.a92.HeaderText = "Tarjetas  ."
        Me.a92.MappingName = "a92"
        Me.a92.NullText = ""
        Me.a92.ReadOnly = True
        Me.a92.Width = 95
        '
        'a93
        '
        Me.a93.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.a93.Format = "#,##0.00"
        Me.a93.FormatInfo = Nothing
        Me.a93.HeaderText = "Crédito  ."
        Me.a93.MappingName = "a93"
        Me.a93.NullText = ""
        Me.a93.ReadOnly = True
        Me.a93.Width = 95
        '
        'a94
        '
        Me.a94.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.a94.Format = "#,##0.00"
        Me.a94.FormatInfo = Nothing
        Me.a94.HeaderText = "Cortesías  ."
        Me.a94.MappingName = "a94"
        Me.a94.NullText = ""
        Me.a94.ReadOnly = True
        Me.a94.Width = 95
        '
        'a95
        '
        Me.a95.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.a95.Format = "#,##0.00"
        Me.a95.FormatInfo = Nothing
        Me.a95.HeaderText = "Ent Efec  ."
        Me.a95.MappingName = "a95"
        Me.a95.NullText = ""
        Me.a95.ReadOnly = True
        Me.a95.Width = 95
        '
        'a96
        '
        Me.a96.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.a96.Format = "#,##0.00"
        Me.a96.FormatInfo = Nothing
        Me.a96.HeaderText = "Sal Efec  ."
        Me.a96.MappingName = "a96"
        Me.a96.NullText = ""
        Me.a96.ReadOnly = True
        Me.a96.Width = 95
        '
        'a97
        '
        Me.a97.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.a97.Format = "#,##0.00"
        Me.a97.FormatInfo = Nothing
        Me.a97.HeaderText = "Certificados  ."
        Me.a97.MappingName = "a97"
        Me.a97.NullText = ""
        Me.a97.ReadOnly = True
        Me.a97.Width = 95
        '
        'a98
        '
        Me.a98.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.a98.Format = "#,##0.00"
        Me.a98.FormatInfo = Nothing
        Me.a98.HeaderText = "Cuartos  ."
        Me.a98.MappingName = "a98"
        Me.a98.NullText = ""
        Me.a98.ReadOnly = True
        Me.a98.Width = 95
        '
        'a99
        '
        Me.a99.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.a99.Format = "#,##0.00"
        Me.a99.FormatInfo = Nothing
        Me.a99.HeaderText = "Vales  ."
        Me.a99.MappingName = "a99"
        Me.a99.NullText = ""
        Me.a99.ReadOnly = True
        Me.a99.Width = 95
        '
        'Abierto
        '
        Me.Abierto.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Abierto.Format = "#,##0.00"
        Me.Abierto.FormatInfo = Nothing
        Me.Abierto.HeaderText = "Abierto  ."
        Me.Abierto.MappingName = "aAbi"
        Me.Abierto.NullText = ""
        Me.Abierto.ReadOnly = True
        Me.Abierto.Width = 95
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblTot)
        Me.GroupBox2.Controls.Add(Me.Label24)
        Me.GroupBox2.Controls.Add(Me.lblIva)
        Me.GroupBox2.Controls.Add(Me.Label22)
        Me.GroupBox2.Controls.Add(Me.lblSub)
        Me.GroupBox2.Controls.Add(Me.Label20)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.lblReg)
        Me.GroupBox2.Location = New System.Drawing.Point(209, 590)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(304, 48)
        Me.GroupBox2.TabIndex = 124
        Me.GroupBox2.TabStop = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.lblHor)
        Me.GroupBox4.Controls.Add(Me.grdPlu)
        Me.GroupBox4.Controls.Add(Me.GroupBox7)
        Me.GroupBox4.Controls.Add(Me.GroupBox8)
        Me.GroupBox4.Location = New System.Drawing.Point(513, 44)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(432, 373)
        Me.GroupBox4.TabIndex = 125
        Me.GroupBox4.TabStop = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(7, 11)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(75, 13)
        Me.Label11.TabIndex = 133
        Me.Label11.Text = "Nota de venta"
        '
        'grdPlu
        '
        Me.grdPlu.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdPlu.CaptionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.grdPlu.CaptionForeColor = System.Drawing.Color.White
        Me.grdPlu.CaptionText = "NOTA   DE   VENTA"
        Me.grdPlu.CaptionVisible = False
        Me.grdPlu.DataMember = ""
        Me.grdPlu.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdPlu.Location = New System.Drawing.Point(8, 27)
        Me.grdPlu.Name = "grdPlu"
        Me.grdPlu.ReadOnly = True
        Me.grdPlu.Size = New System.Drawing.Size(416, 254)
        Me.grdPlu.TabIndex = 0
        Me.grdPlu.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle2})
        '
        'DataGridTableStyle2
        '
        Me.DataGridTableStyle2.AlternatingBackColor = System.Drawing.SystemColors.InactiveBorder
        Me.DataGridTableStyle2.DataGrid = Me.grdPlu
        Me.DataGridTableStyle2.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.Hor, Me.Pos, Me.Cant, Me.Plu, Me.Nomb, Me.Import, Me.Void, Me.Iv, Me.Mro, Me.NomMro, Me.Nota, Me.Gte, Me.NomGte})
        Me.DataGridTableStyle2.HeaderBackColor = System.Drawing.Color.Orange
        Me.DataGridTableStyle2.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle2.MappingName = "tblPlu"
        Me.DataGridTableStyle2.ReadOnly = True
        Me.DataGridTableStyle2.RowHeadersVisible = False
        '
        'Hor
        '
        Me.Hor.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Hor.Format = ""
        Me.Hor.FormatInfo = Nothing
        Me.Hor.HeaderText = "Hora"
        Me.Hor.MappingName = "aHor"
        Me.Hor.NullText = ""
        Me.Hor.ReadOnly = True
        Me.Hor.Width = 40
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
        'Cant
        '
        Me.Cant.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Cant.Format = "##0"
        Me.Cant.FormatInfo = Nothing
        Me.Cant.HeaderText = "C  ."
        Me.Cant.MappingName = "aCan"
        Me.Cant.NullText = ""
        Me.Cant.ReadOnly = True
        Me.Cant.Width = 30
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
        Me.Plu.Width = 40
        '
        'Nomb
        '
        Me.Nomb.Format = ""
        Me.Nomb.FormatInfo = Nothing
        Me.Nomb.HeaderText = "Nombre"
        Me.Nomb.MappingName = "aNol"
        Me.Nomb.NullText = ""
        Me.Nomb.ReadOnly = True
        Me.Nomb.Width = 180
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
        'Void
        '
        Me.Void.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Void.Format = ""
        Me.Void.FormatInfo = Nothing
        Me.Void.HeaderText = "S"
        Me.Void.MappingName = "aVod"
        Me.Void.NullText = ""
        Me.Void.ReadOnly = True
        Me.Void.Width = 20
        '
        'Iv
        '
        Me.Iv.Format = ""
        Me.Iv.FormatInfo = Nothing
        Me.Iv.NullText = ""
        Me.Iv.ReadOnly = True
        Me.Iv.Width = 75
        '
        'Mro
        '
        Me.Mro.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Mro.Format = ""
        Me.Mro.FormatInfo = Nothing
        Me.Mro.HeaderText = "Mro"
        Me.Mro.MappingName = "aMeo"
        Me.Mro.NullText = ""
        Me.Mro.ReadOnly = True
        Me.Mro.Width = 40
        '
        'NomMro
        '
        Me.NomMro.Format = ""
        Me.NomMro.FormatInfo = Nothing
        Me.NomMro.NullText = ""
        Me.NomMro.ReadOnly = True
        Me.NomMro.Width = 75
        '
        'Nota
        '
        Me.Nota.Format = ""
        Me.Nota.FormatInfo = Nothing
        Me.Nota.NullText = ""
        Me.Nota.ReadOnly = True
        Me.Nota.Width = 75
        '
        'Gte
        '
        Me.Gte.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Gte.Format = ""
        Me.Gte.FormatInfo = Nothing
        Me.Gte.HeaderText = "Gte"
        Me.Gte.MappingName = "aGteCanc"
        Me.Gte.NullText = ""
        Me.Gte.ReadOnly = True
        Me.Gte.Width = 40
        '
        'NomGte
        '
        Me.NomGte.Format = ""
        Me.NomGte.FormatInfo = Nothing
        Me.NomGte.NullText = ""
        Me.NomGte.ReadOnly = True
        Me.NomGte.Width = 75
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.lblProp)
        Me.GroupBox7.Controls.Add(Me.Label4)
        Me.GroupBox7.Controls.Add(Me.lblTotNot)
        Me.GroupBox7.Controls.Add(Me.Label3)
        Me.GroupBox7.Controls.Add(Me.lblIvaNot)
        Me.GroupBox7.Controls.Add(Me.Label10)
        Me.GroupBox7.Controls.Add(Me.lblSubNot)
        Me.GroupBox7.Controls.Add(Me.Label12)
        Me.GroupBox7.Location = New System.Drawing.Point(256, 285)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(168, 80)
        Me.GroupBox7.TabIndex = 129
        Me.GroupBox7.TabStop = False
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.Label13)
        Me.GroupBox8.Controls.Add(Me.Label14)
        Me.GroupBox8.Controls.Add(Me.lblRegNot)
        Me.GroupBox8.Controls.Add(Me.lblPluNot)
        Me.GroupBox8.Location = New System.Drawing.Point(8, 285)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(80, 48)
        Me.GroupBox8.TabIndex = 130
        Me.GroupBox8.TabStop = False
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label15)
        Me.GroupBox5.Controls.Add(Me.GroupBox3)
        Me.GroupBox5.Controls.Add(Me.grdPag)
        Me.GroupBox5.Controls.Add(Me.GroupBox6)
        Me.GroupBox5.Controls.Add(Me.lblVta)
        Me.GroupBox5.Location = New System.Drawing.Point(513, 423)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(432, 230)
        Me.GroupBox5.TabIndex = 127
        Me.GroupBox5.TabStop = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(7, 10)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(37, 13)
        Me.Label15.TabIndex = 134
        Me.Label15.Text = "Pagos"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.lblRegPag)
        Me.GroupBox3.Location = New System.Drawing.Point(5, 160)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(48, 48)
        Me.GroupBox3.TabIndex = 131
        Me.GroupBox3.TabStop = False
        '
        'grdPag
        '
        Me.grdPag.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdPag.CaptionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.grdPag.CaptionForeColor = System.Drawing.Color.White
        Me.grdPag.CaptionText = "PAGOS"
        Me.grdPag.CaptionVisible = False
        Me.grdPag.DataMember = ""
        Me.grdPag.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdPag.Location = New System.Drawing.Point(8, 26)
        Me.grdPag.Name = "grdPag"
        Me.grdPag.ReadOnly = True
        Me.grdPag.Size = New System.Drawing.Size(416, 128)
        Me.grdPag.TabIndex = 0
        Me.grdPag.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle3})
        '
        'DataGridTableStyle3
        '
        Me.DataGridTableStyle3.AlternatingBackColor = System.Drawing.SystemColors.InactiveBorder
        Me.DataGridTableStyle3.DataGrid = Me.grdPag
        Me.DataGridTableStyle3.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.HorP, Me.PosP, Me.CanP, Me.PluP, Me.NomP, Me.ImpP, Me.VodP, Me.IvaP, Me.MroP, Me.NomMroP, Me.NotP, Me.GteP, Me.NomGteP})
        Me.DataGridTableStyle3.HeaderBackColor = System.Drawing.Color.Green
        Me.DataGridTableStyle3.HeaderForeColor = System.Drawing.SystemColors.Window
        Me.DataGridTableStyle3.MappingName = "tblPag"
        Me.DataGridTableStyle3.ReadOnly = True
        Me.DataGridTableStyle3.RowHeadersVisible = False
        '
        'HorP
        '
        Me.HorP.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.HorP.Format = ""
        Me.HorP.FormatInfo = Nothing
        Me.HorP.HeaderText = "Hora"
        Me.HorP.MappingName = "aHor"
        Me.HorP.NullText = ""
        Me.HorP.ReadOnly = True
        Me.HorP.Width = 40
        '
        'PosP
        '
        Me.PosP.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.PosP.Format = ""
        Me.PosP.FormatInfo = Nothing
        Me.PosP.HeaderText = "Pos"
        Me.PosP.MappingName = "aPos"
        Me.PosP.NullText = ""
        Me.PosP.ReadOnly = True
        Me.PosP.Width = 30
        '
        'CanP
        '
        Me.CanP.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.CanP.Format = "##0"
        Me.CanP.FormatInfo = Nothing
        Me.CanP.HeaderText = "C  ."
        Me.CanP.MappingName = "aCan"
        Me.CanP.NullText = ""
        Me.CanP.ReadOnly = True
        Me.CanP.Width = 30
        '
        'PluP
        '
        Me.PluP.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.PluP.Format = ""
        Me.PluP.FormatInfo = Nothing
        Me.PluP.HeaderText = "Plu"
        Me.PluP.MappingName = "aPlu"
        Me.PluP.NullText = ""
        Me.PluP.ReadOnly = True
        Me.PluP.Width = 40
        '
        'NomP
        '
        Me.NomP.Format = ""
        Me.NomP.FormatInfo = Nothing
        Me.NomP.HeaderText = "Nombre"
        Me.NomP.MappingName = "aNoc"
        Me.NomP.NullText = ""
        Me.NomP.ReadOnly = True
        Me.NomP.Width = 180
        '
        'ImpP
        '
        Me.ImpP.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.ImpP.Format = "#,##0.00"
        Me.ImpP.FormatInfo = Nothing
        Me.ImpP.HeaderText = "Importe  ."
        Me.ImpP.MappingName = "aImp"
        Me.ImpP.NullText = ""
        Me.ImpP.ReadOnly = True
        Me.ImpP.Width = 75
        '
        'VodP
        '
        Me.VodP.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.VodP.Format = ""
        Me.VodP.FormatInfo = Nothing
        Me.VodP.HeaderText = "S"
        Me.VodP.MappingName = "aVod"
        Me.VodP.NullText = ""
        Me.VodP.ReadOnly = True
        Me.VodP.Width = 20
        '
        'IvaP
        '
        Me.IvaP.Format = ""
        Me.IvaP.FormatInfo = Nothing
        Me.IvaP.HeaderText = "I"
        Me.IvaP.NullText = ""
        Me.IvaP.ReadOnly = True
        Me.IvaP.Width = 30
        '
        'MroP
        '
        Me.MroP.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.MroP.Format = ""
        Me.MroP.FormatInfo = Nothing
        Me.MroP.HeaderText = "Mro"
        Me.MroP.MappingName = "aMeo"
        Me.MroP.NullText = ""
        Me.MroP.ReadOnly = True
        Me.MroP.Width = 40
        '
        'NomMroP
        '
        Me.NomMroP.Format = ""
        Me.NomMroP.FormatInfo = Nothing
        Me.NomMroP.NullText = ""
        Me.NomMroP.ReadOnly = True
        Me.NomMroP.Width = 75
        '
        'NotP
        '
        Me.NotP.Format = ""
        Me.NotP.FormatInfo = Nothing
        Me.NotP.NullText = ""
        Me.NotP.ReadOnly = True
        Me.NotP.Width = 75
        '
        'GteP
        '
        Me.GteP.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.GteP.Format = ""
        Me.GteP.FormatInfo = Nothing
        Me.GteP.HeaderText = "Gte"
        Me.GteP.MappingName = "aGer"
        Me.GteP.NullText = ""
        Me.GteP.ReadOnly = True
        Me.GteP.Width = 40
        '
        'NomGteP
        '
        Me.NomGteP.Format = ""
        Me.NomGteP.FormatInfo = Nothing
        Me.NomGteP.NullText = ""
        Me.NomGteP.ReadOnly = True
        Me.NomGteP.Width = 75
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.lblPagado)
        Me.GroupBox6.Controls.Add(Me.Label5)
        Me.GroupBox6.Controls.Add(Me.lblCam)
        Me.GroupBox6.Controls.Add(Me.Label7)
        Me.GroupBox6.Controls.Add(Me.lblPag)
        Me.GroupBox6.Controls.Add(Me.Label9)
        Me.GroupBox6.Location = New System.Drawing.Point(245, 160)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(176, 64)
        Me.GroupBox6.TabIndex = 128
        Me.GroupBox6.TabStop = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(22, 22)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me.ImprimirToolStripButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(950, 44)
        Me.ToolStrip1.TabIndex = 190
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
        Me.PicLogo.Location = New System.Drawing.Point(17, 629)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(52, 22)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogo.TabIndex = 195
        Me.PicLogo.TabStop = False
        '
        'frmAvt_ConsultarNota2
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(950, 668)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAvt_ConsultarNota2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema Auditoría de Ventas - Consultar Auditoría de Notas"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.grdCta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.grdPlu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.grdPag, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox6.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
