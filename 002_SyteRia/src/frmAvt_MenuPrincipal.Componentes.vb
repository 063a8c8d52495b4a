Partial Public Class frmAvt_MenuPrincipal
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAvt_MenuPrincipal))
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblVta = New System.Windows.Forms.Label
        Me.lblLoc = New System.Windows.Forms.Label
        Me.lblNomLoc = New System.Windows.Forms.Label
        Me.lblVer = New System.Windows.Forms.Label
        Me.lblNomMes = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.sbaPrincipal = New System.Windows.Forms.StatusBar
        Me.sbpNumeroEmpresa = New System.Windows.Forms.StatusBarPanel
        Me.sbpNombreEmpresa = New System.Windows.Forms.StatusBarPanel
        Me.sbpNumeroUsuario = New System.Windows.Forms.StatusBarPanel
        Me.sbpNombreUsuario = New System.Windows.Forms.StatusBarPanel
        Me.Conexion = New System.Windows.Forms.StatusBarPanel
        Me.sbpServidorAutorizado = New System.Windows.Forms.StatusBarPanel
        Me.sbpLicenciaPc = New System.Windows.Forms.StatusBarPanel
        Me.PicSierra = New System.Windows.Forms.PictureBox
        Me.PicLogo = New System.Windows.Forms.PictureBox
        Me.PicLogoF = New System.Windows.Forms.PictureBox
        Me.picNet = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.picLogoM = New System.Windows.Forms.PictureBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.AltasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.InstalarVentasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ReportesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator
        Me.VentasTotalesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.VentasPorEmpresaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.VentasPorHoraToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.VentasPorClasificaciónContableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.VentasPorHorarioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.VentasPorTipoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.VentasPorPluToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.VentasPorSupercategoríaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.VentasPorCategoríaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.VentasPorSUbcategoríaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.VentasPorPluToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.PorRangoDeHorasCuentasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.ConcursoDeVentasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PorEmpleadoQueAbreToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PorEmpleadoQueOrdenaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.VentasPorEmpleadoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.VentasPorEmpleadoQueAbreToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.VentasPorEmpleadoQueOrdenaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AuditoríaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AUditoríaDeCuentasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AuditoríaPorMeseroToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AuditoríaPorCajeroToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.AuditoríaPorNotaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.AuditoríaDeCancelacionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CancelacionesPorMeseroToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CancelacionesPorCajeroToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PlusCanceladosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AuditoríaDeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TodasLasformasDePagoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.EfectivoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TarjetasDeCréditoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CréditosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CortesíasYDescuentosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CertificadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PuntosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EntSalEfectivoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CargoACuartosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ValesYCuponesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.PropinasPorEmpleadoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PropinasResumenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PropinasDetalleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TransferenciasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TransferenciasDeCuentasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PlusTransferidosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CuentasPorCobrarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EntradasYSalidasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.AnticiposToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SalidasDeEfectivoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator
        Me.CatálogosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CatálogosDePlusToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CatálogoDeEmpleadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CatálogoDeClientesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MantenimientoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ParámetrosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem14 = New System.Windows.Forms.ToolStripSeparator
        Me.ConsultarSeguridadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BorrarSeguridadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem16 = New System.Windows.Forms.ToolStripSeparator
        Me.AltaDeServidorSmtpEmisorYMToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EnsajeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.ACercaDeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpcionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.InstalarVentaToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ConsultarLocalizacionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExportarPagosEnDólaresToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CalculadoraToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ManualesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ManualDelusuarioToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ManualDeactualizacionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        CType(Me.sbpNumeroEmpresa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbpNombreEmpresa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbpNumeroUsuario, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbpNombreUsuario, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Conexion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbpServidorAutorizado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbpLicenciaPc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicSierra, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicLogoF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picNet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picLogoM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Timer2
        '
        Me.Timer2.Interval = 1000
        '
        'lblVta
        '
        Me.lblVta.AutoSize = True
        Me.lblVta.BackColor = System.Drawing.Color.Transparent
        Me.lblVta.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVta.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblVta.Location = New System.Drawing.Point(548, 554)
        Me.lblVta.Name = "lblVta"
        Me.lblVta.Size = New System.Drawing.Size(80, 18)
        Me.lblVta.TabIndex = 122
        Me.lblVta.Text = "28/03/2009"
        Me.lblVta.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblVta, "Venta instalada")
        '
        'lblLoc
        '
        Me.lblLoc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoc.ForeColor = System.Drawing.Color.Blue
        Me.lblLoc.Location = New System.Drawing.Point(32, 458)
        Me.lblLoc.Name = "lblLoc"
        Me.lblLoc.Size = New System.Drawing.Size(32, 16)
        Me.lblLoc.TabIndex = 123
        Me.lblLoc.Text = "999"
        Me.lblLoc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblLoc, "Localización")
        Me.lblLoc.Visible = False
        '
        'lblNomLoc
        '
        Me.lblNomLoc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNomLoc.ForeColor = System.Drawing.Color.Blue
        Me.lblNomLoc.Location = New System.Drawing.Point(64, 458)
        Me.lblNomLoc.Name = "lblNomLoc"
        Me.lblNomLoc.Size = New System.Drawing.Size(312, 16)
        Me.lblNomLoc.TabIndex = 124
        Me.lblNomLoc.Text = "MEXICALI BC"
        Me.lblNomLoc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblNomLoc, "Nombre de localización")
        Me.lblNomLoc.Visible = False
        '
        'lblVer
        '
        Me.lblVer.AutoSize = True
        Me.lblVer.BackColor = System.Drawing.Color.Transparent
        Me.lblVer.Font = New System.Drawing.Font("Roboto", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVer.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblVer.Location = New System.Drawing.Point(46, 554)
        Me.lblVer.Name = "lblVer"
        Me.lblVer.Size = New System.Drawing.Size(144, 18)
        Me.lblVer.TabIndex = 138
        Me.lblVer.Text = "Versión  1.1.2.10501"
        Me.ToolTip1.SetToolTip(Me.lblVer, "Versión")
        '
        'lblNomMes
        '
        Me.lblNomMes.AutoSize = True
        Me.lblNomMes.BackColor = System.Drawing.Color.Transparent
        Me.lblNomMes.Font = New System.Drawing.Font("Roboto", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNomMes.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblNomMes.Location = New System.Drawing.Point(228, 554)
        Me.lblNomMes.Name = "lblNomMes"
        Me.lblNomMes.Size = New System.Drawing.Size(84, 18)
        Me.lblNomMes.TabIndex = 139
        Me.lblNomMes.Text = "Septiembre"
        Me.ToolTip1.SetToolTip(Me.lblNomMes, "Mes de operación")
        '
        'Timer1
        '
        Me.Timer1.Interval = 10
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
        Me.imlToolBar.Images.SetKeyName(11, "")
        Me.imlToolBar.Images.SetKeyName(12, "")
        Me.imlToolBar.Images.SetKeyName(13, "")
        Me.imlToolBar.Images.SetKeyName(14, "")
        Me.imlToolBar.Images.SetKeyName(15, "")
        Me.imlToolBar.Images.SetKeyName(16, "")
        Me.imlToolBar.Images.SetKeyName(17, "")
        Me.imlToolBar.Images.SetKeyName(18, "")
        Me.imlToolBar.Images.SetKeyName(19, "")
        Me.imlToolBar.Images.SetKeyName(20, "")
        Me.imlToolBar.Images.SetKeyName(21, "")
        Me.imlToolBar.Images.SetKeyName(22, "")
        Me.imlToolBar.Images.SetKeyName(23, "")
        Me.imlToolBar.Images.SetKeyName(24, "SETUP1.ICO")
        Me.imlToolBar.Images.SetKeyName(25, "REFBAR.ICO")
        '
        'sbaPrincipal
        '
        Me.sbaPrincipal.Location = New System.Drawing.Point(0, 574)
        Me.sbaPrincipal.Name = "sbaPrincipal"
        Me.sbaPrincipal.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.sbpNumeroEmpresa, Me.sbpNombreEmpresa, Me.sbpNumeroUsuario, Me.sbpNombreUsuario, Me.Conexion, Me.sbpServidorAutorizado, Me.sbpLicenciaPc})
        Me.sbaPrincipal.ShowPanels = True
        Me.sbaPrincipal.Size = New System.Drawing.Size(640, 22)
        Me.sbaPrincipal.SizingGrip = False
        Me.sbaPrincipal.TabIndex = 23
        Me.sbaPrincipal.Visible = False
        '
        'sbpNumeroEmpresa
        '
        Me.sbpNumeroEmpresa.Icon = CType(resources.GetObject("sbpNumeroEmpresa.Icon"), System.Drawing.Icon)
        Me.sbpNumeroEmpresa.Name = "sbpNumeroEmpresa"
        Me.sbpNumeroEmpresa.ToolTipText = "Número de licencia autorizada"
        Me.sbpNumeroEmpresa.Width = 65
        '
        'sbpNombreEmpresa
        '
        Me.sbpNombreEmpresa.Name = "sbpNombreEmpresa"
        Me.sbpNombreEmpresa.ToolTipText = "Nombre de empresa autorizada"
        Me.sbpNombreEmpresa.Width = 230
        '
        'sbpNumeroUsuario
        '
        Me.sbpNumeroUsuario.Icon = CType(resources.GetObject("sbpNumeroUsuario.Icon"), System.Drawing.Icon)
        Me.sbpNumeroUsuario.Name = "sbpNumeroUsuario"
        Me.sbpNumeroUsuario.ToolTipText = "Número de usuario"
        Me.sbpNumeroUsuario.Width = 55
        '
        'sbpNombreUsuario
        '
        Me.sbpNombreUsuario.Name = "sbpNombreUsuario"
        Me.sbpNombreUsuario.ToolTipText = "Nombre de usuario"
        Me.sbpNombreUsuario.Width = 230
        '
        'Conexion
        '
        Me.Conexion.Icon = CType(resources.GetObject("Conexion.Icon"), System.Drawing.Icon)
        Me.Conexion.Name = "Conexion"
        Me.Conexion.ToolTipText = "Conexión"
        Me.Conexion.Width = 70
        '
        'sbpServidorAutorizado
        '
        Me.sbpServidorAutorizado.Icon = CType(resources.GetObject("sbpServidorAutorizado.Icon"), System.Drawing.Icon)
        Me.sbpServidorAutorizado.Name = "sbpServidorAutorizado"
        Me.sbpServidorAutorizado.ToolTipText = "Servidor Autorizado"
        Me.sbpServidorAutorizado.Width = 200
        '
        'sbpLicenciaPc
        '
        Me.sbpLicenciaPc.Name = "sbpLicenciaPc"
        Me.sbpLicenciaPc.ToolTipText = "Licencia Pc autorizada"
        Me.sbpLicenciaPc.Width = 50
        '
        'PicSierra
        '
        Me.PicSierra.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PicSierra.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PicSierra.Image = CType(resources.GetObject("PicSierra.Image"), System.Drawing.Image)
        Me.PicSierra.Location = New System.Drawing.Point(24, 358)
        Me.PicSierra.Name = "PicSierra"
        Me.PicSierra.Size = New System.Drawing.Size(0, 137)
        Me.PicSierra.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicSierra.TabIndex = 24
        Me.PicSierra.TabStop = False
        Me.PicSierra.Visible = False
        '
        'PicLogo
        '
        Me.PicLogo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PicLogo.Image = CType(resources.GetObject("PicLogo.Image"), System.Drawing.Image)
        Me.PicLogo.Location = New System.Drawing.Point(24, 501)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(96, 88)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PicLogo.TabIndex = 25
        Me.PicLogo.TabStop = False
        Me.PicLogo.Visible = False
        '
        'PicLogoF
        '
        Me.PicLogoF.Image = CType(resources.GetObject("PicLogoF.Image"), System.Drawing.Image)
        Me.PicLogoF.Location = New System.Drawing.Point(126, 511)
        Me.PicLogoF.Name = "PicLogoF"
        Me.PicLogoF.Size = New System.Drawing.Size(80, 24)
        Me.PicLogoF.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogoF.TabIndex = 26
        Me.PicLogoF.TabStop = False
        Me.PicLogoF.Visible = False
        '
        'picNet
        '
        Me.picNet.Image = CType(resources.GetObject("picNet.Image"), System.Drawing.Image)
        Me.picNet.Location = New System.Drawing.Point(212, 503)
        Me.picNet.Name = "picNet"
        Me.picNet.Size = New System.Drawing.Size(56, 32)
        Me.picNet.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picNet.TabIndex = 135
        Me.picNet.TabStop = False
        Me.picNet.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(30, 445)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(414, 13)
        Me.Label1.TabIndex = 137
        Me.Label1.Text = "SISTEMA NO AUTORIZADO  -  Sólo para Ventas a Celular (Parámetros)"
        Me.Label1.Visible = False
        '
        'picLogoM
        '
        Me.picLogoM.BackColor = System.Drawing.Color.Transparent
        Me.picLogoM.BackgroundImage = CType(resources.GetObject("picLogoM.BackgroundImage"), System.Drawing.Image)
        Me.picLogoM.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.picLogoM.Location = New System.Drawing.Point(69, 238)
        Me.picLogoM.Name = "picLogoM"
        Me.picLogoM.Size = New System.Drawing.Size(204, 85)
        Me.picLogoM.TabIndex = 140
        Me.picLogoM.TabStop = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.DodgerBlue
        Me.Label2.ImageList = Me.imlToolBar
        Me.Label2.Location = New System.Drawing.Point(18, 177)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(322, 48)
        Me.Label2.TabIndex = 141
        Me.Label2.Text = "AUDITORIA DE VENTAS"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AltasToolStripMenuItem, Me.ReportesToolStripMenuItem, Me.MantenimientoToolStripMenuItem, Me.ACercaDeToolStripMenuItem, Me.OpcionesToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(640, 27)
        Me.MenuStrip1.TabIndex = 144
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'AltasToolStripMenuItem
        '
        Me.AltasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InstalarVentasToolStripMenuItem})
        Me.AltasToolStripMenuItem.Image = CType(resources.GetObject("AltasToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AltasToolStripMenuItem.Name = "AltasToolStripMenuItem"
        Me.AltasToolStripMenuItem.Size = New System.Drawing.Size(67, 23)
        Me.AltasToolStripMenuItem.Text = "&Altas"
        '
        'InstalarVentasToolStripMenuItem
        '
        Me.InstalarVentasToolStripMenuItem.Image = CType(resources.GetObject("InstalarVentasToolStripMenuItem.Image"), System.Drawing.Image)
        Me.InstalarVentasToolStripMenuItem.Name = "InstalarVentasToolStripMenuItem"
        Me.InstalarVentasToolStripMenuItem.Size = New System.Drawing.Size(167, 24)
        Me.InstalarVentasToolStripMenuItem.Text = "&Instalar ventas"
        '
        'ReportesToolStripMenuItem
        '
        Me.ReportesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem6, Me.VentasTotalesToolStripMenuItem, Me.AuditoríaToolStripMenuItem, Me.CatálogosToolStripMenuItem})
        Me.ReportesToolStripMenuItem.Image = CType(resources.GetObject("ReportesToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ReportesToolStripMenuItem.Name = "ReportesToolStripMenuItem"
        Me.ReportesToolStripMenuItem.Size = New System.Drawing.Size(91, 23)
        Me.ReportesToolStripMenuItem.Text = "&Reportes"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(161, 6)
        '
        'VentasTotalesToolStripMenuItem
        '
        Me.VentasTotalesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VentasPorEmpresaToolStripMenuItem, Me.VentasPorHoraToolStripMenuItem, Me.ToolStripSeparator1, Me.VentasPorClasificaciónContableToolStripMenuItem, Me.VentasPorHorarioToolStripMenuItem, Me.VentasPorTipoToolStripMenuItem, Me.ToolStripSeparator2, Me.VentasPorPluToolStripMenuItem, Me.VentasPorEmpleadoToolStripMenuItem})
        Me.VentasTotalesToolStripMenuItem.Image = CType(resources.GetObject("VentasTotalesToolStripMenuItem.Image"), System.Drawing.Image)
        Me.VentasTotalesToolStripMenuItem.Name = "VentasTotalesToolStripMenuItem"
        Me.VentasTotalesToolStripMenuItem.Size = New System.Drawing.Size(164, 24)
        Me.VentasTotalesToolStripMenuItem.Text = "&Ventas totales"
        '
        'VentasPorEmpresaToolStripMenuItem
        '
        Me.VentasPorEmpresaToolStripMenuItem.Image = CType(resources.GetObject("VentasPorEmpresaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.VentasPorEmpresaToolStripMenuItem.Name = "VentasPorEmpresaToolStripMenuItem"
        Me.VentasPorEmpresaToolStripMenuItem.Size = New System.Drawing.Size(277, 24)
        Me.VentasPorEmpresaToolStripMenuItem.Text = "Ventas por &empresa"
        '
        'VentasPorHoraToolStripMenuItem
        '
        Me.VentasPorHoraToolStripMenuItem.Image = CType(resources.GetObject("VentasPorHoraToolStripMenuItem.Image"), System.Drawing.Image)
        Me.VentasPorHoraToolStripMenuItem.Name = "VentasPorHoraToolStripMenuItem"
        Me.VentasPorHoraToolStripMenuItem.Size = New System.Drawing.Size(277, 24)
        Me.VentasPorHoraToolStripMenuItem.Text = "Ventas por &hora"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(274, 6)
        '
        'VentasPorClasificaciónContableToolStripMenuItem
        '
        Me.VentasPorClasificaciónContableToolStripMenuItem.Image = CType(resources.GetObject("VentasPorClasificaciónContableToolStripMenuItem.Image"), System.Drawing.Image)
        Me.VentasPorClasificaciónContableToolStripMenuItem.Name = "VentasPorClasificaciónContableToolStripMenuItem"
        Me.VentasPorClasificaciónContableToolStripMenuItem.Size = New System.Drawing.Size(277, 24)
        Me.VentasPorClasificaciónContableToolStripMenuItem.Text = "Ventas por &clasificación Contable"
        '
        'VentasPorHorarioToolStripMenuItem
        '
        Me.VentasPorHorarioToolStripMenuItem.Image = CType(resources.GetObject("VentasPorHorarioToolStripMenuItem.Image"), System.Drawing.Image)
        Me.VentasPorHorarioToolStripMenuItem.Name = "VentasPorHorarioToolStripMenuItem"
        Me.VentasPorHorarioToolStripMenuItem.Size = New System.Drawing.Size(277, 24)
        Me.VentasPorHorarioToolStripMenuItem.Text = "Ventas por h&orario"
        '
        'VentasPorTipoToolStripMenuItem
        '
        Me.VentasPorTipoToolStripMenuItem.Image = CType(resources.GetObject("VentasPorTipoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.VentasPorTipoToolStripMenuItem.Name = "VentasPorTipoToolStripMenuItem"
        Me.VentasPorTipoToolStripMenuItem.Size = New System.Drawing.Size(277, 24)
        Me.VentasPorTipoToolStripMenuItem.Text = "Ventas por &tipo"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(274, 6)
        '
        'VentasPorPluToolStripMenuItem
        '
        Me.VentasPorPluToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VentasPorSupercategoríaToolStripMenuItem, Me.VentasPorCategoríaToolStripMenuItem, Me.VentasPorSUbcategoríaToolStripMenuItem, Me.VentasPorPluToolStripMenuItem1, Me.ToolStripSeparator3, Me.PorRangoDeHorasCuentasToolStripMenuItem, Me.ToolStripSeparator4, Me.ConcursoDeVentasToolStripMenuItem})
        Me.VentasPorPluToolStripMenuItem.Image = CType(resources.GetObject("VentasPorPluToolStripMenuItem.Image"), System.Drawing.Image)
        Me.VentasPorPluToolStripMenuItem.Name = "VentasPorPluToolStripMenuItem"
        Me.VentasPorPluToolStripMenuItem.Size = New System.Drawing.Size(277, 24)
        Me.VentasPorPluToolStripMenuItem.Text = "Ventas por &plu"
        '
        'VentasPorSupercategoríaToolStripMenuItem
        '
        Me.VentasPorSupercategoríaToolStripMenuItem.Image = CType(resources.GetObject("VentasPorSupercategoríaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.VentasPorSupercategoríaToolStripMenuItem.Name = "VentasPorSupercategoríaToolStripMenuItem"
        Me.VentasPorSupercategoríaToolStripMenuItem.Size = New System.Drawing.Size(247, 24)
        Me.VentasPorSupercategoríaToolStripMenuItem.Text = "&Ventas por &supercategoría"
        '
        'VentasPorCategoríaToolStripMenuItem
        '
        Me.VentasPorCategoríaToolStripMenuItem.Image = CType(resources.GetObject("VentasPorCategoríaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.VentasPorCategoríaToolStripMenuItem.Name = "VentasPorCategoríaToolStripMenuItem"
        Me.VentasPorCategoríaToolStripMenuItem.Size = New System.Drawing.Size(247, 24)
        Me.VentasPorCategoríaToolStripMenuItem.Text = "Ventas por &categoría"
        '
        'VentasPorSUbcategoríaToolStripMenuItem
        '
        Me.VentasPorSUbcategoríaToolStripMenuItem.Image = CType(resources.GetObject("VentasPorSUbcategoríaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.VentasPorSUbcategoríaToolStripMenuItem.Name = "VentasPorSUbcategoríaToolStripMenuItem"
        Me.VentasPorSUbcategoríaToolStripMenuItem.Size = New System.Drawing.Size(247, 24)
        Me.VentasPorSUbcategoríaToolStripMenuItem.Text = "Ventas por s&ubcategoría"
        '
        'VentasPorPluToolStripMenuItem1
        '
        Me.VentasPorPluToolStripMenuItem1.Image = CType(resources.GetObject("VentasPorPluToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.VentasPorPluToolStripMenuItem1.Name = "VentasPorPluToolStripMenuItem1"
        Me.VentasPorPluToolStripMenuItem1.Size = New System.Drawing.Size(247, 24)
        Me.VentasPorPluToolStripMenuItem1.Text = "Ventas por &plu"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(244, 6)
        '
        'PorRangoDeHorasCuentasToolStripMenuItem
        '
        Me.PorRangoDeHorasCuentasToolStripMenuItem.Image = CType(resources.GetObject("PorRangoDeHorasCuentasToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PorRangoDeHorasCuentasToolStripMenuItem.Name = "PorRangoDeHorasCuentasToolStripMenuItem"
        Me.PorRangoDeHorasCuentasToolStripMenuItem.Size = New System.Drawing.Size(247, 24)
        Me.PorRangoDeHorasCuentasToolStripMenuItem.Text = "Por &rango de horas/cuentas"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(244, 6)
        '
        'ConcursoDeVentasToolStripMenuItem
        '
        Me.ConcursoDeVentasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PorEmpleadoQueAbreToolStripMenuItem, Me.PorEmpleadoQueOrdenaToolStripMenuItem})
        Me.ConcursoDeVentasToolStripMenuItem.Image = CType(resources.GetObject("ConcursoDeVentasToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ConcursoDeVentasToolStripMenuItem.Name = "ConcursoDeVentasToolStripMenuItem"
        Me.ConcursoDeVentasToolStripMenuItem.Size = New System.Drawing.Size(247, 24)
        Me.ConcursoDeVentasToolStripMenuItem.Text = "&Concurso de ventas"
        '
        'PorEmpleadoQueAbreToolStripMenuItem
        '
        Me.PorEmpleadoQueAbreToolStripMenuItem.Image = CType(resources.GetObject("PorEmpleadoQueAbreToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PorEmpleadoQueAbreToolStripMenuItem.Name = "PorEmpleadoQueAbreToolStripMenuItem"
        Me.PorEmpleadoQueAbreToolStripMenuItem.Size = New System.Drawing.Size(236, 24)
        Me.PorEmpleadoQueAbreToolStripMenuItem.Text = "Por empleado que &abre"
        '
        'PorEmpleadoQueOrdenaToolStripMenuItem
        '
        Me.PorEmpleadoQueOrdenaToolStripMenuItem.Image = CType(resources.GetObject("PorEmpleadoQueOrdenaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PorEmpleadoQueOrdenaToolStripMenuItem.Name = "PorEmpleadoQueOrdenaToolStripMenuItem"
        Me.PorEmpleadoQueOrdenaToolStripMenuItem.Size = New System.Drawing.Size(236, 24)
        Me.PorEmpleadoQueOrdenaToolStripMenuItem.Text = "Por empleado que &ordena"
        '
        'VentasPorEmpleadoToolStripMenuItem
        '
        Me.VentasPorEmpleadoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VentasPorEmpleadoQueAbreToolStripMenuItem, Me.VentasPorEmpleadoQueOrdenaToolStripMenuItem})
        Me.VentasPorEmpleadoToolStripMenuItem.Image = CType(resources.GetObject("VentasPorEmpleadoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.VentasPorEmpleadoToolStripMenuItem.Name = "VentasPorEmpleadoToolStripMenuItem"
        Me.VentasPorEmpleadoToolStripMenuItem.Size = New System.Drawing.Size(277, 24)
        Me.VentasPorEmpleadoToolStripMenuItem.Text = "Ventas por &empleado"
        '
        'VentasPorEmpleadoQueAbreToolStripMenuItem
        '
        Me.VentasPorEmpleadoQueAbreToolStripMenuItem.Image = CType(resources.GetObject("VentasPorEmpleadoQueAbreToolStripMenuItem.Image"), System.Drawing.Image)
        Me.VentasPorEmpleadoQueAbreToolStripMenuItem.Name = "VentasPorEmpleadoQueAbreToolStripMenuItem"
        Me.VentasPorEmpleadoQueAbreToolStripMenuItem.Size = New System.Drawing.Size(285, 24)
        Me.VentasPorEmpleadoQueAbreToolStripMenuItem.Text = "Ventas por Empleado que &Abre"
        '
        'VentasPorEmpleadoQueOrdenaToolStripMenuItem
        '
        Me.VentasPorEmpleadoQueOrdenaToolStripMenuItem.Image = CType(resources.GetObject("VentasPorEmpleadoQueOrdenaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.VentasPorEmpleadoQueOrdenaToolStripMenuItem.Name = "VentasPorEmpleadoQueOrdenaToolStripMenuItem"
        Me.VentasPorEmpleadoQueOrdenaToolStripMenuItem.Size = New System.Drawing.Size(285, 24)
        Me.VentasPorEmpleadoQueOrdenaToolStripMenuItem.Text = "Ventas por Empleado que &Ordena"
        '
        'AuditoríaToolStripMenuItem
        '
        Me.AuditoríaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AUditoríaDeCuentasToolStripMenuItem, Me.AuditoríaPorMeseroToolStripMenuItem, Me.AuditoríaPorCajeroToolStripMenuItem, Me.ToolStripSeparator5, Me.AuditoríaPorNotaToolStripMenuItem, Me.ToolStripSeparator6, Me.AuditoríaDeCancelacionesToolStripMenuItem, Me.AuditoríaDeToolStripMenuItem, Me.ToolStripSeparator7, Me.PropinasPorEmpleadoToolStripMenuItem, Me.TransferenciasToolStripMenuItem, Me.CuentasPorCobrarToolStripMenuItem, Me.EntradasYSalidasToolStripMenuItem, Me.ToolStripSeparator8, Me.AnticiposToolStripMenuItem, Me.SalidasDeEfectivoToolStripMenuItem, Me.ToolStripSeparator11})
        Me.AuditoríaToolStripMenuItem.Image = CType(resources.GetObject("AuditoríaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AuditoríaToolStripMenuItem.Name = "AuditoríaToolStripMenuItem"
        Me.AuditoríaToolStripMenuItem.Size = New System.Drawing.Size(164, 24)
        Me.AuditoríaToolStripMenuItem.Text = "&Auditoría"
        '
        'AUditoríaDeCuentasToolStripMenuItem
        '
        Me.AUditoríaDeCuentasToolStripMenuItem.Image = CType(resources.GetObject("AUditoríaDeCuentasToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AUditoríaDeCuentasToolStripMenuItem.Name = "AUditoríaDeCuentasToolStripMenuItem"
        Me.AUditoríaDeCuentasToolStripMenuItem.Size = New System.Drawing.Size(239, 24)
        Me.AUditoríaDeCuentasToolStripMenuItem.Text = "Auditoría de &cuentas"
        '
        'AuditoríaPorMeseroToolStripMenuItem
        '
        Me.AuditoríaPorMeseroToolStripMenuItem.Image = CType(resources.GetObject("AuditoríaPorMeseroToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AuditoríaPorMeseroToolStripMenuItem.Name = "AuditoríaPorMeseroToolStripMenuItem"
        Me.AuditoríaPorMeseroToolStripMenuItem.Size = New System.Drawing.Size(239, 24)
        Me.AuditoríaPorMeseroToolStripMenuItem.Text = "Auditoría por &mesero"
        '
        'AuditoríaPorCajeroToolStripMenuItem
        '
        Me.AuditoríaPorCajeroToolStripMenuItem.Image = CType(resources.GetObject("AuditoríaPorCajeroToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AuditoríaPorCajeroToolStripMenuItem.Name = "AuditoríaPorCajeroToolStripMenuItem"
        Me.AuditoríaPorCajeroToolStripMenuItem.Size = New System.Drawing.Size(239, 24)
        Me.AuditoríaPorCajeroToolStripMenuItem.Text = "Auditoría por c&ajero"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(236, 6)
        '
        'AuditoríaPorNotaToolStripMenuItem
        '
        Me.AuditoríaPorNotaToolStripMenuItem.Image = CType(resources.GetObject("AuditoríaPorNotaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AuditoríaPorNotaToolStripMenuItem.Name = "AuditoríaPorNotaToolStripMenuItem"
        Me.AuditoríaPorNotaToolStripMenuItem.Size = New System.Drawing.Size(239, 24)
        Me.AuditoríaPorNotaToolStripMenuItem.Text = "Auditoría por &nota"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(236, 6)
        '
        'AuditoríaDeCancelacionesToolStripMenuItem
        '
        Me.AuditoríaDeCancelacionesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CancelacionesPorMeseroToolStripMenuItem, Me.CancelacionesPorCajeroToolStripMenuItem, Me.PlusCanceladosToolStripMenuItem})
        Me.AuditoríaDeCancelacionesToolStripMenuItem.Image = CType(resources.GetObject("AuditoríaDeCancelacionesToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AuditoríaDeCancelacionesToolStripMenuItem.Name = "AuditoríaDeCancelacionesToolStripMenuItem"
        Me.AuditoríaDeCancelacionesToolStripMenuItem.Size = New System.Drawing.Size(239, 24)
        Me.AuditoríaDeCancelacionesToolStripMenuItem.Text = "Auditoría de ca&ncelaciones"
        '
        'CancelacionesPorMeseroToolStripMenuItem
        '
        Me.CancelacionesPorMeseroToolStripMenuItem.Image = CType(resources.GetObject("CancelacionesPorMeseroToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CancelacionesPorMeseroToolStripMenuItem.Name = "CancelacionesPorMeseroToolStripMenuItem"
        Me.CancelacionesPorMeseroToolStripMenuItem.Size = New System.Drawing.Size(239, 24)
        Me.CancelacionesPorMeseroToolStripMenuItem.Text = "Cancelaciones por &mesero"
        '
        'CancelacionesPorCajeroToolStripMenuItem
        '
        Me.CancelacionesPorCajeroToolStripMenuItem.Image = CType(resources.GetObject("CancelacionesPorCajeroToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CancelacionesPorCajeroToolStripMenuItem.Name = "CancelacionesPorCajeroToolStripMenuItem"
        Me.CancelacionesPorCajeroToolStripMenuItem.Size = New System.Drawing.Size(239, 24)
        Me.CancelacionesPorCajeroToolStripMenuItem.Text = "Cancelaciones por &gerente"
        '
        'PlusCanceladosToolStripMenuItem
        '
        Me.PlusCanceladosToolStripMenuItem.Image = CType(resources.GetObject("PlusCanceladosToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PlusCanceladosToolStripMenuItem.Name = "PlusCanceladosToolStripMenuItem"
        Me.PlusCanceladosToolStripMenuItem.Size = New System.Drawing.Size(239, 24)
        Me.PlusCanceladosToolStripMenuItem.Text = "&Plus cancelados"
        '
        'AuditoríaDeToolStripMenuItem
        '
        Me.AuditoríaDeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TodasLasformasDePagoToolStripMenuItem, Me.ToolStripSeparator10, Me.EfectivoToolStripMenuItem, Me.TarjetasDeCréditoToolStripMenuItem, Me.CréditosToolStripMenuItem, Me.CortesíasYDescuentosToolStripMenuItem, Me.CertificadosToolStripMenuItem, Me.PuntosToolStripMenuItem, Me.EntSalEfectivoToolStripMenuItem, Me.CargoACuartosToolStripMenuItem, Me.ValesYCuponesToolStripMenuItem})
        Me.AuditoríaDeToolStripMenuItem.Image = CType(resources.GetObject("AuditoríaDeToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AuditoríaDeToolStripMenuItem.Name = "AuditoríaDeToolStripMenuItem"
        Me.AuditoríaDeToolStripMenuItem.Size = New System.Drawing.Size(239, 24)
        Me.AuditoríaDeToolStripMenuItem.Text = "Auditoría de &pagos"
        '
        'TodasLasformasDePagoToolStripMenuItem
        '
        Me.TodasLasformasDePagoToolStripMenuItem.Image = CType(resources.GetObject("TodasLasformasDePagoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.TodasLasformasDePagoToolStripMenuItem.Name = "TodasLasformasDePagoToolStripMenuItem"
        Me.TodasLasformasDePagoToolStripMenuItem.Size = New System.Drawing.Size(238, 24)
        Me.TodasLasformasDePagoToolStripMenuItem.Text = "Todas las &formas de pago"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(235, 6)
        '
        'EfectivoToolStripMenuItem
        '
        Me.EfectivoToolStripMenuItem.Image = CType(resources.GetObject("EfectivoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.EfectivoToolStripMenuItem.Name = "EfectivoToolStripMenuItem"
        Me.EfectivoToolStripMenuItem.Size = New System.Drawing.Size(238, 24)
        Me.EfectivoToolStripMenuItem.Text = "9&1 Efectivo"
        '
        'TarjetasDeCréditoToolStripMenuItem
        '
        Me.TarjetasDeCréditoToolStripMenuItem.Image = CType(resources.GetObject("TarjetasDeCréditoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.TarjetasDeCréditoToolStripMenuItem.Name = "TarjetasDeCréditoToolStripMenuItem"
        Me.TarjetasDeCréditoToolStripMenuItem.Size = New System.Drawing.Size(238, 24)
        Me.TarjetasDeCréditoToolStripMenuItem.Text = "9&2 Tarjetas de crédito"
        '
        'CréditosToolStripMenuItem
        '
        Me.CréditosToolStripMenuItem.Image = CType(resources.GetObject("CréditosToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CréditosToolStripMenuItem.Name = "CréditosToolStripMenuItem"
        Me.CréditosToolStripMenuItem.Size = New System.Drawing.Size(238, 24)
        Me.CréditosToolStripMenuItem.Text = "9&3 Créditos"
        '
        'CortesíasYDescuentosToolStripMenuItem
        '
        Me.CortesíasYDescuentosToolStripMenuItem.Image = CType(resources.GetObject("CortesíasYDescuentosToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CortesíasYDescuentosToolStripMenuItem.Name = "CortesíasYDescuentosToolStripMenuItem"
        Me.CortesíasYDescuentosToolStripMenuItem.Size = New System.Drawing.Size(238, 24)
        Me.CortesíasYDescuentosToolStripMenuItem.Text = "9&4 Cortesías y descuentos"
        '
        'CertificadosToolStripMenuItem
        '
        Me.CertificadosToolStripMenuItem.Image = CType(resources.GetObject("CertificadosToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CertificadosToolStripMenuItem.Name = "CertificadosToolStripMenuItem"
        Me.CertificadosToolStripMenuItem.Size = New System.Drawing.Size(238, 24)
        Me.CertificadosToolStripMenuItem.Text = "9&5 Certificados"
        '
        'PuntosToolStripMenuItem
        '
        Me.PuntosToolStripMenuItem.Image = CType(resources.GetObject("PuntosToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PuntosToolStripMenuItem.Name = "PuntosToolStripMenuItem"
        Me.PuntosToolStripMenuItem.Size = New System.Drawing.Size(238, 24)
        Me.PuntosToolStripMenuItem.Text = "9&6 Puntos"
        '
        'EntSalEfectivoToolStripMenuItem
        '
        Me.EntSalEfectivoToolStripMenuItem.Image = CType(resources.GetObject("EntSalEfectivoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.EntSalEfectivoToolStripMenuItem.Name = "EntSalEfectivoToolStripMenuItem"
        Me.EntSalEfectivoToolStripMenuItem.Size = New System.Drawing.Size(238, 24)
        Me.EntSalEfectivoToolStripMenuItem.Text = "9&7 Ent/Sal efectivo"
        '
        'CargoACuartosToolStripMenuItem
        '
        Me.CargoACuartosToolStripMenuItem.Image = CType(resources.GetObject("CargoACuartosToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CargoACuartosToolStripMenuItem.Name = "CargoACuartosToolStripMenuItem"
        Me.CargoACuartosToolStripMenuItem.Size = New System.Drawing.Size(238, 24)
        Me.CargoACuartosToolStripMenuItem.Text = "9&8 Cargo a cuartos"
        '
        'ValesYCuponesToolStripMenuItem
        '
        Me.ValesYCuponesToolStripMenuItem.Image = CType(resources.GetObject("ValesYCuponesToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ValesYCuponesToolStripMenuItem.Name = "ValesYCuponesToolStripMenuItem"
        Me.ValesYCuponesToolStripMenuItem.Size = New System.Drawing.Size(238, 24)
        Me.ValesYCuponesToolStripMenuItem.Text = "9&9 Vales y cupones"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(236, 6)
        '
        'PropinasPorEmpleadoToolStripMenuItem
        '
        Me.PropinasPorEmpleadoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PropinasResumenToolStripMenuItem, Me.PropinasDetalleToolStripMenuItem})
        Me.PropinasPorEmpleadoToolStripMenuItem.Image = CType(resources.GetObject("PropinasPorEmpleadoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PropinasPorEmpleadoToolStripMenuItem.Name = "PropinasPorEmpleadoToolStripMenuItem"
        Me.PropinasPorEmpleadoToolStripMenuItem.Size = New System.Drawing.Size(239, 24)
        Me.PropinasPorEmpleadoToolStripMenuItem.Text = "&Propinas por empleado"
        '
        'PropinasResumenToolStripMenuItem
        '
        Me.PropinasResumenToolStripMenuItem.Image = CType(resources.GetObject("PropinasResumenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PropinasResumenToolStripMenuItem.Name = "PropinasResumenToolStripMenuItem"
        Me.PropinasResumenToolStripMenuItem.Size = New System.Drawing.Size(188, 24)
        Me.PropinasResumenToolStripMenuItem.Text = "Propinas &resumen"
        '
        'PropinasDetalleToolStripMenuItem
        '
        Me.PropinasDetalleToolStripMenuItem.Image = CType(resources.GetObject("PropinasDetalleToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PropinasDetalleToolStripMenuItem.Name = "PropinasDetalleToolStripMenuItem"
        Me.PropinasDetalleToolStripMenuItem.Size = New System.Drawing.Size(188, 24)
        Me.PropinasDetalleToolStripMenuItem.Text = "Propinas &detalle"
        '
        'TransferenciasToolStripMenuItem
        '
        Me.TransferenciasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TransferenciasDeCuentasToolStripMenuItem, Me.PlusTransferidosToolStripMenuItem})
        Me.TransferenciasToolStripMenuItem.Image = CType(resources.GetObject("TransferenciasToolStripMenuItem.Image"), System.Drawing.Image)
        Me.TransferenciasToolStripMenuItem.Name = "TransferenciasToolStripMenuItem"
        Me.TransferenciasToolStripMenuItem.Size = New System.Drawing.Size(239, 24)
        Me.TransferenciasToolStripMenuItem.Text = "&Transferencias"
        '
        'TransferenciasDeCuentasToolStripMenuItem
        '
        Me.TransferenciasDeCuentasToolStripMenuItem.Image = CType(resources.GetObject("TransferenciasDeCuentasToolStripMenuItem.Image"), System.Drawing.Image)
        Me.TransferenciasDeCuentasToolStripMenuItem.Name = "TransferenciasDeCuentasToolStripMenuItem"
        Me.TransferenciasDeCuentasToolStripMenuItem.Size = New System.Drawing.Size(233, 24)
        Me.TransferenciasDeCuentasToolStripMenuItem.Text = "&Transferencias de cuentas"
        '
        'PlusTransferidosToolStripMenuItem
        '
        Me.PlusTransferidosToolStripMenuItem.Image = CType(resources.GetObject("PlusTransferidosToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PlusTransferidosToolStripMenuItem.Name = "PlusTransferidosToolStripMenuItem"
        Me.PlusTransferidosToolStripMenuItem.Size = New System.Drawing.Size(233, 24)
        Me.PlusTransferidosToolStripMenuItem.Text = "&Plus transferidos"
        '
        'CuentasPorCobrarToolStripMenuItem
        '
        Me.CuentasPorCobrarToolStripMenuItem.Image = CType(resources.GetObject("CuentasPorCobrarToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CuentasPorCobrarToolStripMenuItem.Name = "CuentasPorCobrarToolStripMenuItem"
        Me.CuentasPorCobrarToolStripMenuItem.Size = New System.Drawing.Size(239, 24)
        Me.CuentasPorCobrarToolStripMenuItem.Text = "C&uentas por cobrar"
        '
        'EntradasYSalidasToolStripMenuItem
        '
        Me.EntradasYSalidasToolStripMenuItem.Image = CType(resources.GetObject("EntradasYSalidasToolStripMenuItem.Image"), System.Drawing.Image)
        Me.EntradasYSalidasToolStripMenuItem.Name = "EntradasYSalidasToolStripMenuItem"
        Me.EntradasYSalidasToolStripMenuItem.Size = New System.Drawing.Size(239, 24)
        Me.EntradasYSalidasToolStripMenuItem.Text = "&Entradas y salidas"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(236, 6)
        '
        'AnticiposToolStripMenuItem
        '
        Me.AnticiposToolStripMenuItem.Image = CType(resources.GetObject("AnticiposToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AnticiposToolStripMenuItem.Name = "AnticiposToolStripMenuItem"
        Me.AnticiposToolStripMenuItem.Size = New System.Drawing.Size(239, 24)
        Me.AnticiposToolStripMenuItem.Text = "&Anticipos"
        '
        'SalidasDeEfectivoToolStripMenuItem
        '
        Me.SalidasDeEfectivoToolStripMenuItem.Image = CType(resources.GetObject("SalidasDeEfectivoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SalidasDeEfectivoToolStripMenuItem.Name = "SalidasDeEfectivoToolStripMenuItem"
        Me.SalidasDeEfectivoToolStripMenuItem.Size = New System.Drawing.Size(239, 24)
        Me.SalidasDeEfectivoToolStripMenuItem.Text = "&Salidas de efectivo"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(236, 6)
        '
        'CatálogosToolStripMenuItem
        '
        Me.CatálogosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CatálogosDePlusToolStripMenuItem, Me.CatálogoDeEmpleadosToolStripMenuItem, Me.CatálogoDeClientesToolStripMenuItem})
        Me.CatálogosToolStripMenuItem.Image = CType(resources.GetObject("CatálogosToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CatálogosToolStripMenuItem.Name = "CatálogosToolStripMenuItem"
        Me.CatálogosToolStripMenuItem.Size = New System.Drawing.Size(164, 24)
        Me.CatálogosToolStripMenuItem.Text = "&Catálogos"
        '
        'CatálogosDePlusToolStripMenuItem
        '
        Me.CatálogosDePlusToolStripMenuItem.Image = CType(resources.GetObject("CatálogosDePlusToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CatálogosDePlusToolStripMenuItem.Name = "CatálogosDePlusToolStripMenuItem"
        Me.CatálogosDePlusToolStripMenuItem.Size = New System.Drawing.Size(222, 24)
        Me.CatálogosDePlusToolStripMenuItem.Text = "Catálogos de &Plus"
        '
        'CatálogoDeEmpleadosToolStripMenuItem
        '
        Me.CatálogoDeEmpleadosToolStripMenuItem.Image = CType(resources.GetObject("CatálogoDeEmpleadosToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CatálogoDeEmpleadosToolStripMenuItem.Name = "CatálogoDeEmpleadosToolStripMenuItem"
        Me.CatálogoDeEmpleadosToolStripMenuItem.Size = New System.Drawing.Size(222, 24)
        Me.CatálogoDeEmpleadosToolStripMenuItem.Text = "Catálogo de &Empleados"
        '
        'CatálogoDeClientesToolStripMenuItem
        '
        Me.CatálogoDeClientesToolStripMenuItem.Image = CType(resources.GetObject("CatálogoDeClientesToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CatálogoDeClientesToolStripMenuItem.Name = "CatálogoDeClientesToolStripMenuItem"
        Me.CatálogoDeClientesToolStripMenuItem.Size = New System.Drawing.Size(222, 24)
        Me.CatálogoDeClientesToolStripMenuItem.Text = "Catálogo de &Clientes"
        '
        'MantenimientoToolStripMenuItem
        '
        Me.MantenimientoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ParámetrosToolStripMenuItem, Me.ToolStripMenuItem14, Me.ConsultarSeguridadToolStripMenuItem, Me.BorrarSeguridadToolStripMenuItem, Me.ToolStripMenuItem16, Me.AltaDeServidorSmtpEmisorYMToolStripMenuItem, Me.EnsajeToolStripMenuItem, Me.ToolStripSeparator9})
        Me.MantenimientoToolStripMenuItem.Image = CType(resources.GetObject("MantenimientoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.MantenimientoToolStripMenuItem.Name = "MantenimientoToolStripMenuItem"
        Me.MantenimientoToolStripMenuItem.Size = New System.Drawing.Size(131, 23)
        Me.MantenimientoToolStripMenuItem.Text = "&Mantenimiento"
        '
        'ParámetrosToolStripMenuItem
        '
        Me.ParámetrosToolStripMenuItem.Image = CType(resources.GetObject("ParámetrosToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ParámetrosToolStripMenuItem.Name = "ParámetrosToolStripMenuItem"
        Me.ParámetrosToolStripMenuItem.Size = New System.Drawing.Size(322, 24)
        Me.ParámetrosToolStripMenuItem.Text = "Parámetros"
        '
        'ToolStripMenuItem14
        '
        Me.ToolStripMenuItem14.Name = "ToolStripMenuItem14"
        Me.ToolStripMenuItem14.Size = New System.Drawing.Size(319, 6)
        '
        'ConsultarSeguridadToolStripMenuItem
        '
        Me.ConsultarSeguridadToolStripMenuItem.Image = CType(resources.GetObject("ConsultarSeguridadToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ConsultarSeguridadToolStripMenuItem.Name = "ConsultarSeguridadToolStripMenuItem"
        Me.ConsultarSeguridadToolStripMenuItem.Size = New System.Drawing.Size(322, 24)
        Me.ConsultarSeguridadToolStripMenuItem.Text = "&Consultar seguridad"
        '
        'BorrarSeguridadToolStripMenuItem
        '
        Me.BorrarSeguridadToolStripMenuItem.Image = CType(resources.GetObject("BorrarSeguridadToolStripMenuItem.Image"), System.Drawing.Image)
        Me.BorrarSeguridadToolStripMenuItem.Name = "BorrarSeguridadToolStripMenuItem"
        Me.BorrarSeguridadToolStripMenuItem.Size = New System.Drawing.Size(322, 24)
        Me.BorrarSeguridadToolStripMenuItem.Text = "Borrar &seguridad"
        '
        'ToolStripMenuItem16
        '
        Me.ToolStripMenuItem16.Name = "ToolStripMenuItem16"
        Me.ToolStripMenuItem16.Size = New System.Drawing.Size(319, 6)
        '
        'AltaDeServidorSmtpEmisorYMToolStripMenuItem
        '
        Me.AltaDeServidorSmtpEmisorYMToolStripMenuItem.Image = CType(resources.GetObject("AltaDeServidorSmtpEmisorYMToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AltaDeServidorSmtpEmisorYMToolStripMenuItem.Name = "AltaDeServidorSmtpEmisorYMToolStripMenuItem"
        Me.AltaDeServidorSmtpEmisorYMToolStripMenuItem.Size = New System.Drawing.Size(322, 24)
        Me.AltaDeServidorSmtpEmisorYMToolStripMenuItem.Text = "&Alta de servidor smtp, emisor y mensaje"
        '
        'EnsajeToolStripMenuItem
        '
        Me.EnsajeToolStripMenuItem.Image = CType(resources.GetObject("EnsajeToolStripMenuItem.Image"), System.Drawing.Image)
        Me.EnsajeToolStripMenuItem.Name = "EnsajeToolStripMenuItem"
        Me.EnsajeToolStripMenuItem.Size = New System.Drawing.Size(322, 24)
        Me.EnsajeToolStripMenuItem.Text = "Alta &motivos de cancelación"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(319, 6)
        '
        'ACercaDeToolStripMenuItem
        '
        Me.ACercaDeToolStripMenuItem.Image = CType(resources.GetObject("ACercaDeToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ACercaDeToolStripMenuItem.Name = "ACercaDeToolStripMenuItem"
        Me.ACercaDeToolStripMenuItem.Size = New System.Drawing.Size(158, 23)
        Me.ACercaDeToolStripMenuItem.Text = "A&cerca De               "
        '
        'OpcionesToolStripMenuItem
        '
        Me.OpcionesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InstalarVentaToolStripMenuItem1, Me.ConsultarLocalizacionesToolStripMenuItem, Me.ExportarPagosEnDólaresToolStripMenuItem, Me.CalculadoraToolStripMenuItem, Me.ManualesToolStripMenuItem})
        Me.OpcionesToolStripMenuItem.Image = CType(resources.GetObject("OpcionesToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OpcionesToolStripMenuItem.Name = "OpcionesToolStripMenuItem"
        Me.OpcionesToolStripMenuItem.Size = New System.Drawing.Size(125, 23)
        Me.OpcionesToolStripMenuItem.Text = "Acceso &directo"
        '
        'InstalarVentaToolStripMenuItem1
        '
        Me.InstalarVentaToolStripMenuItem1.Image = CType(resources.GetObject("InstalarVentaToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.InstalarVentaToolStripMenuItem1.Name = "InstalarVentaToolStripMenuItem1"
        Me.InstalarVentaToolStripMenuItem1.Size = New System.Drawing.Size(237, 24)
        Me.InstalarVentaToolStripMenuItem1.Text = "&Calculadora"
        '
        'ConsultarLocalizacionesToolStripMenuItem
        '
        Me.ConsultarLocalizacionesToolStripMenuItem.Image = CType(resources.GetObject("ConsultarLocalizacionesToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ConsultarLocalizacionesToolStripMenuItem.Name = "ConsultarLocalizacionesToolStripMenuItem"
        Me.ConsultarLocalizacionesToolStripMenuItem.Size = New System.Drawing.Size(237, 24)
        Me.ConsultarLocalizacionesToolStripMenuItem.Text = "&Consultar Localizaciones"
        '
        'ExportarPagosEnDólaresToolStripMenuItem
        '
        Me.ExportarPagosEnDólaresToolStripMenuItem.Image = CType(resources.GetObject("ExportarPagosEnDólaresToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ExportarPagosEnDólaresToolStripMenuItem.Name = "ExportarPagosEnDólaresToolStripMenuItem"
        Me.ExportarPagosEnDólaresToolStripMenuItem.Size = New System.Drawing.Size(237, 24)
        Me.ExportarPagosEnDólaresToolStripMenuItem.Text = "&Exportar pagos en dólares"
        '
        'CalculadoraToolStripMenuItem
        '
        Me.CalculadoraToolStripMenuItem.Image = CType(resources.GetObject("CalculadoraToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CalculadoraToolStripMenuItem.Name = "CalculadoraToolStripMenuItem"
        Me.CalculadoraToolStripMenuItem.Size = New System.Drawing.Size(237, 24)
        Me.CalculadoraToolStripMenuItem.Text = "&Calculadora"
        '
        'ManualesToolStripMenuItem
        '
        Me.ManualesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ManualDelusuarioToolStripMenuItem1, Me.ManualDeactualizacionesToolStripMenuItem})
        Me.ManualesToolStripMenuItem.Image = CType(resources.GetObject("ManualesToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ManualesToolStripMenuItem.Name = "ManualesToolStripMenuItem"
        Me.ManualesToolStripMenuItem.Size = New System.Drawing.Size(237, 24)
        Me.ManualesToolStripMenuItem.Text = "&Manuales"
        '
        'ManualDelusuarioToolStripMenuItem1
        '
        Me.ManualDelusuarioToolStripMenuItem1.Image = CType(resources.GetObject("ManualDelusuarioToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.ManualDelusuarioToolStripMenuItem1.Name = "ManualDelusuarioToolStripMenuItem1"
        Me.ManualDelusuarioToolStripMenuItem1.Size = New System.Drawing.Size(237, 24)
        Me.ManualDelusuarioToolStripMenuItem1.Text = "Manual del &usuario"
        '
        'ManualDeactualizacionesToolStripMenuItem
        '
        Me.ManualDeactualizacionesToolStripMenuItem.Image = CType(resources.GetObject("ManualDeactualizacionesToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ManualDeactualizacionesToolStripMenuItem.Name = "ManualDeactualizacionesToolStripMenuItem"
        Me.ManualDeactualizacionesToolStripMenuItem.Size = New System.Drawing.Size(237, 24)
        Me.ManualDeactualizacionesToolStripMenuItem.Text = "Manual de &actualizaciones"
        '
        'frmAvt_MenuPrincipal
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(640, 596)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.picLogoM)
        Me.Controls.Add(Me.lblNomMes)
        Me.Controls.Add(Me.lblVer)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.picNet)
        Me.Controls.Add(Me.lblNomLoc)
        Me.Controls.Add(Me.lblLoc)
        Me.Controls.Add(Me.lblVta)
        Me.Controls.Add(Me.PicLogoF)
        Me.Controls.Add(Me.PicSierra)
        Me.Controls.Add(Me.sbaPrincipal)
        Me.Controls.Add(Me.PicLogo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.Name = "frmAvt_MenuPrincipal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema Auditoría de Ventas - Menú Principal"
        CType(Me.sbpNumeroEmpresa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbpNombreEmpresa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbpNumeroUsuario, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbpNombreUsuario, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Conexion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbpServidorAutorizado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbpLicenciaPc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicSierra, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicLogoF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picNet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picLogoM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region


End Class
