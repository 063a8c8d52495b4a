Namespace RepVtaEmp
Partial Class frmAvt_MenuPrincipal
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAvt_MenuPrincipal))
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.mnuAltas = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuInsVta = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.mnuReportes = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.MenuItem22 = New System.Windows.Forms.MenuItem
        Me.mnuRepCat = New System.Windows.Forms.MenuItem
        Me.mnuRepEmp = New System.Windows.Forms.MenuItem
        Me.mnuRepLoc = New System.Windows.Forms.MenuItem
        Me.mnuRepPos = New System.Windows.Forms.MenuItem
        Me.MenuItem23 = New System.Windows.Forms.MenuItem
        Me.mnuRepAudCta = New System.Windows.Forms.MenuItem
        Me.mnuRepAudMro = New System.Windows.Forms.MenuItem
        Me.mnuRepAudCaj = New System.Windows.Forms.MenuItem
        Me.mnuRepAudCan = New System.Windows.Forms.MenuItem
        Me.MenuItem24 = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.mnuRepVtaSup = New System.Windows.Forms.MenuItem
        Me.mnuRepVtaCat = New System.Windows.Forms.MenuItem
        Me.mnuRepVtaCaj = New System.Windows.Forms.MenuItem
        Me.mnuRepVtaHor = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.mnuRepConVta = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.mnuRepArqTot = New System.Windows.Forms.MenuItem
        Me.mnuRepArqCaj = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.mnuVtaSupAnu = New System.Windows.Forms.MenuItem
        Me.mnuVtaCatAnu = New System.Windows.Forms.MenuItem
        Me.mnuVtaMroAnu = New System.Windows.Forms.MenuItem
        Me.mnuVtaHorAnu = New System.Windows.Forms.MenuItem
        Me.MenuItem18 = New System.Windows.Forms.MenuItem
        Me.mnuConVtaAnu = New System.Windows.Forms.MenuItem
        Me.MenuItem20 = New System.Windows.Forms.MenuItem
        Me.mnuArqCajAnu = New System.Windows.Forms.MenuItem
        Me.mnuArqCajAnu2 = New System.Windows.Forms.MenuItem
        Me.MenuItem29 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.mnuCatPre = New System.Windows.Forms.MenuItem
        Me.mnuCatCon = New System.Windows.Forms.MenuItem
        Me.mnuCatPosCon = New System.Windows.Forms.MenuItem
        Me.mnuCatConEnr = New System.Windows.Forms.MenuItem
        Me.mnuCatHorPre = New System.Windows.Forms.MenuItem
        Me.MenuItem33 = New System.Windows.Forms.MenuItem
        Me.mnuCatHorEmp = New System.Windows.Forms.MenuItem
        Me.mnuCatEntSalEmp = New System.Windows.Forms.MenuItem
        Me.mnuCatConEmp = New System.Windows.Forms.MenuItem
        Me.mnuCatCreAut = New System.Windows.Forms.MenuItem
        Me.MenuItem34 = New System.Windows.Forms.MenuItem
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.mnuRepCom = New System.Windows.Forms.MenuItem
        Me.mnuVtaEmp = New System.Windows.Forms.MenuItem
        Me.mnuVtaHor = New System.Windows.Forms.MenuItem
        Me.MenuItem19 = New System.Windows.Forms.MenuItem
        Me.mnuRepClasifContab = New System.Windows.Forms.MenuItem
        Me.mnuVtaHorario = New System.Windows.Forms.MenuItem
        Me.mnuVtaTipo = New System.Windows.Forms.MenuItem
        Me.MenuItem28 = New System.Windows.Forms.MenuItem
        Me.MenuItem25 = New System.Windows.Forms.MenuItem
        Me.mnuVtaSup = New System.Windows.Forms.MenuItem
        Me.mnuVtaCat = New System.Windows.Forms.MenuItem
        Me.mnuVtaSub = New System.Windows.Forms.MenuItem
        Me.mnuVtaPlu = New System.Windows.Forms.MenuItem
        Me.MenuItem45 = New System.Windows.Forms.MenuItem
        Me.mnuRepRanHor = New System.Windows.Forms.MenuItem
        Me.MenuItem48 = New System.Windows.Forms.MenuItem
        Me.MenuItem27 = New System.Windows.Forms.MenuItem
        Me.mnuRepConcVta = New System.Windows.Forms.MenuItem
        Me.mnuRepConcVta2 = New System.Windows.Forms.MenuItem
        Me.MenuItem30 = New System.Windows.Forms.MenuItem
        Me.mnuVtaMesAbr = New System.Windows.Forms.MenuItem
        Me.mnuVtaMesOrd = New System.Windows.Forms.MenuItem
        Me.MenuItem17 = New System.Windows.Forms.MenuItem
        Me.MenuItem26 = New System.Windows.Forms.MenuItem
        Me.mnuAudCta = New System.Windows.Forms.MenuItem
        Me.mnuAudMes = New System.Windows.Forms.MenuItem
        Me.mnuAudCaj = New System.Windows.Forms.MenuItem
        Me.MenuItem36 = New System.Windows.Forms.MenuItem
        Me.mnuAudNot = New System.Windows.Forms.MenuItem
        Me.MenuItem37 = New System.Windows.Forms.MenuItem
        Me.MenuItem32 = New System.Windows.Forms.MenuItem
        Me.mnuAudCan = New System.Windows.Forms.MenuItem
        Me.mnuAudCanGte = New System.Windows.Forms.MenuItem
        Me.mnuAudPluCan = New System.Windows.Forms.MenuItem
        Me.MenuItem38 = New System.Windows.Forms.MenuItem
        Me.MenuItem35 = New System.Windows.Forms.MenuItem
        Me.mnuPagTod = New System.Windows.Forms.MenuItem
        Me.MenuItem40 = New System.Windows.Forms.MenuItem
        Me.mnuPag91 = New System.Windows.Forms.MenuItem
        Me.mnuPag92 = New System.Windows.Forms.MenuItem
        Me.mnuPag93 = New System.Windows.Forms.MenuItem
        Me.mnuPag94 = New System.Windows.Forms.MenuItem
        Me.mnuPag95 = New System.Windows.Forms.MenuItem
        Me.mnuPag96 = New System.Windows.Forms.MenuItem
        Me.mnuPag97 = New System.Windows.Forms.MenuItem
        Me.mnuPag98 = New System.Windows.Forms.MenuItem
        Me.mnuPag99 = New System.Windows.Forms.MenuItem
        Me.MenuItem41 = New System.Windows.Forms.MenuItem
        Me.mnuRepCtaDiv = New System.Windows.Forms.MenuItem
        Me.MenuItem39 = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.mnuRepPropEmp = New System.Windows.Forms.MenuItem
        Me.mnuRepPropDet = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.mnuRepTransf = New System.Windows.Forms.MenuItem
        Me.mnuPluTransf = New System.Windows.Forms.MenuItem
        Me.mnuRepCxc = New System.Windows.Forms.MenuItem
        Me.mnuRegEntSal = New System.Windows.Forms.MenuItem
        Me.MenuItem21 = New System.Windows.Forms.MenuItem
        Me.mnuAnticipos = New System.Windows.Forms.MenuItem
        Me.MenuItem16 = New System.Windows.Forms.MenuItem
        Me.MenuItem43 = New System.Windows.Forms.MenuItem
        Me.mnuCatPlu = New System.Windows.Forms.MenuItem
        Me.mnuRepEmpleados = New System.Windows.Forms.MenuItem
        Me.mnuRepCli = New System.Windows.Forms.MenuItem
        Me.MenuItem44 = New System.Windows.Forms.MenuItem
        Me.mnuMantenimiento = New System.Windows.Forms.MenuItem
        Me.mnuManPar = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mnuConSeg = New System.Windows.Forms.MenuItem
        Me.mnuBorSeg = New System.Windows.Forms.MenuItem
        Me.MenuItem15 = New System.Windows.Forms.MenuItem
        Me.mnuEmail = New System.Windows.Forms.MenuItem
        Me.mnuMotCanc = New System.Windows.Forms.MenuItem
        Me.MenuItem42 = New System.Windows.Forms.MenuItem
        Me.mnuAcercaDe = New System.Windows.Forms.MenuItem
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblVta = New System.Windows.Forms.Label
        Me.lblLoc = New System.Windows.Forms.Label
        Me.lblNomLoc = New System.Windows.Forms.Label
        Me.lblVer = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.tbaPrincipal = New System.Windows.Forms.ToolBar
        Me.btbaSep1 = New System.Windows.Forms.ToolBarButton
        Me.btbaSep2 = New System.Windows.Forms.ToolBarButton
        Me.Instalar = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton6 = New System.Windows.Forms.ToolBarButton
        Me.Loc = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton4 = New System.Windows.Forms.ToolBarButton
        Me.Calculadora = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton3 = New System.Windows.Forms.ToolBarButton
        Me.TomarFotos = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton
        Me.btbaAyuda = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton
        Me.Informacion = New System.Windows.Forms.ToolBarButton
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
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.picNet = New System.Windows.Forms.PictureBox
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
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picNet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAltas, Me.mnuReportes, Me.mnuMantenimiento, Me.mnuAcercaDe})
        '
        'mnuAltas
        '
        Me.mnuAltas.Index = 0
        Me.mnuAltas.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.mnuInsVta, Me.MenuItem9})
        Me.mnuAltas.Text = "&Altas"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.Text = "-"
        '
        'mnuInsVta
        '
        Me.mnuInsVta.Index = 1
        Me.mnuInsVta.Text = "&Instalar Venta"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 2
        Me.MenuItem9.Text = "-"
        '
        'mnuReportes
        '
        Me.mnuReportes.Index = 1
        Me.mnuReportes.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem13, Me.MenuItem22, Me.mnuRepCat, Me.MenuItem23, Me.MenuItem24, Me.MenuItem3, Me.MenuItem14, Me.MenuItem12, Me.mnuRepCom, Me.MenuItem26, Me.MenuItem43, Me.MenuItem44})
        Me.mnuReportes.Text = "&Reportes"
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 0
        Me.MenuItem13.Text = "-"
        '
        'MenuItem22
        '
        Me.MenuItem22.Index = 1
        Me.MenuItem22.Text = "REPORTES SNC"
        '
        'mnuRepCat
        '
        Me.mnuRepCat.Index = 2
        Me.mnuRepCat.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuRepEmp, Me.mnuRepLoc, Me.mnuRepPos})
        Me.mnuRepCat.Text = "&Ventas"
        '
        'mnuRepEmp
        '
        Me.mnuRepEmp.Index = 0
        Me.mnuRepEmp.Text = "&Ventas por Empresa"
        '
        'mnuRepLoc
        '
        Me.mnuRepLoc.Index = 1
        Me.mnuRepLoc.Text = "Ventas por &Localización"
        '
        'mnuRepPos
        '
        Me.mnuRepPos.Index = 2
        Me.mnuRepPos.Text = "Ventas por Terminal &Pos"
        '
        'MenuItem23
        '
        Me.MenuItem23.Index = 3
        Me.MenuItem23.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuRepAudCta, Me.mnuRepAudMro, Me.mnuRepAudCaj, Me.mnuRepAudCan})
        Me.MenuItem23.Text = "&Auditoría"
        '
        'mnuRepAudCta
        '
        Me.mnuRepAudCta.Index = 0
        Me.mnuRepAudCta.Text = "Auditoría de &Cuentas"
        '
        'mnuRepAudMro
        '
        Me.mnuRepAudMro.Index = 1
        Me.mnuRepAudMro.Text = "Auditoría por &Mesero"
        '
        'mnuRepAudCaj
        '
        Me.mnuRepAudCaj.Index = 2
        Me.mnuRepAudCaj.Text = "Auditoría por Ca&jero"
        '
        'mnuRepAudCan
        '
        Me.mnuRepAudCan.Index = 3
        Me.mnuRepAudCan.Text = "Auditoría de Cance&laciones"
        '
        'MenuItem24
        '
        Me.MenuItem24.Index = 4
        Me.MenuItem24.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem5, Me.MenuItem6})
        Me.MenuItem24.Text = "&Estadística"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 0
        Me.MenuItem5.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuRepVtaSup, Me.mnuRepVtaCat, Me.mnuRepVtaCaj, Me.mnuRepVtaHor, Me.MenuItem4, Me.mnuRepConVta, Me.MenuItem7, Me.mnuRepArqTot, Me.mnuRepArqCaj, Me.MenuItem8})
        Me.MenuItem5.Text = "&Semanal"
        '
        'mnuRepVtaSup
        '
        Me.mnuRepVtaSup.Index = 0
        Me.mnuRepVtaSup.Text = "Ventas por &Supercategoría"
        '
        'mnuRepVtaCat
        '
        Me.mnuRepVtaCat.Index = 1
        Me.mnuRepVtaCat.Text = "Ventas por &Categoría"
        '
        'mnuRepVtaCaj
        '
        Me.mnuRepVtaCaj.Index = 2
        Me.mnuRepVtaCaj.Text = "Ventas por &Mesero"
        '
        'mnuRepVtaHor
        '
        Me.mnuRepVtaHor.Index = 3
        Me.mnuRepVtaHor.Text = "Ventas por &Hora"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 4
        Me.MenuItem4.Text = "-"
        '
        'mnuRepConVta
        '
        Me.mnuRepConVta.Index = 5
        Me.mnuRepConVta.Text = "Concur&so de Ventas"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 6
        Me.MenuItem7.Text = "-"
        '
        'mnuRepArqTot
        '
        Me.mnuRepArqTot.Index = 7
        Me.mnuRepArqTot.Text = "Ar&queo de Caja"
        '
        'mnuRepArqCaj
        '
        Me.mnuRepArqCaj.Index = 8
        Me.mnuRepArqCaj.Text = "&Arqueo por Cajero"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 9
        Me.MenuItem8.Text = "-"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 1
        Me.MenuItem6.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuVtaSupAnu, Me.mnuVtaCatAnu, Me.mnuVtaMroAnu, Me.mnuVtaHorAnu, Me.MenuItem18, Me.mnuConVtaAnu, Me.MenuItem20, Me.mnuArqCajAnu, Me.mnuArqCajAnu2, Me.MenuItem29})
        Me.MenuItem6.Text = "&Anual"
        '
        'mnuVtaSupAnu
        '
        Me.mnuVtaSupAnu.Index = 0
        Me.mnuVtaSupAnu.Text = "Ventas por &Supercategoría"
        '
        'mnuVtaCatAnu
        '
        Me.mnuVtaCatAnu.Index = 1
        Me.mnuVtaCatAnu.Text = "Ventas por &Categoría"
        '
        'mnuVtaMroAnu
        '
        Me.mnuVtaMroAnu.Index = 2
        Me.mnuVtaMroAnu.Text = "Ventas por &Mesero"
        '
        'mnuVtaHorAnu
        '
        Me.mnuVtaHorAnu.Index = 3
        Me.mnuVtaHorAnu.Text = "Ventas por &Hora"
        '
        'MenuItem18
        '
        Me.MenuItem18.Index = 4
        Me.MenuItem18.Text = "-"
        '
        'mnuConVtaAnu
        '
        Me.mnuConVtaAnu.Index = 5
        Me.mnuConVtaAnu.Text = "Concur&so de Ventas"
        '
        'MenuItem20
        '
        Me.MenuItem20.Index = 6
        Me.MenuItem20.Text = "-"
        '
        'mnuArqCajAnu
        '
        Me.mnuArqCajAnu.Index = 7
        Me.mnuArqCajAnu.Text = "Ar&queo de Caja"
        '
        'mnuArqCajAnu2
        '
        Me.mnuArqCajAnu2.Index = 8
        Me.mnuArqCajAnu2.Text = "&Arqueo por Cajero"
        '
        'MenuItem29
        '
        Me.MenuItem29.Index = 9
        Me.MenuItem29.Text = "-"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 5
        Me.MenuItem3.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuCatPre, Me.mnuCatCon, Me.mnuCatPosCon, Me.mnuCatConEnr, Me.mnuCatHorPre, Me.MenuItem33, Me.mnuCatHorEmp, Me.mnuCatEntSalEmp, Me.mnuCatConEmp, Me.mnuCatCreAut, Me.MenuItem34})
        Me.MenuItem3.Text = "&Catálogos"
        '
        'mnuCatPre
        '
        Me.mnuCatPre.Index = 0
        Me.mnuCatPre.Text = "Catálogo de precios"
        '
        'mnuCatCon
        '
        Me.mnuCatCon.Index = 1
        Me.mnuCatCon.Text = "Catálogo de precios y constantes"
        '
        'mnuCatPosCon
        '
        Me.mnuCatPosCon.Index = 2
        Me.mnuCatPosCon.Text = "Terminales pos "
        '
        'mnuCatConEnr
        '
        Me.mnuCatConEnr.Index = 3
        Me.mnuCatConEnr.Text = "Terminales pos y enrutamientos"
        '
        'mnuCatHorPre
        '
        Me.mnuCatHorPre.Index = 4
        Me.mnuCatHorPre.Text = "Horario de precios"
        '
        'MenuItem33
        '
        Me.MenuItem33.Index = 5
        Me.MenuItem33.Text = "-"
        '
        'mnuCatHorEmp
        '
        Me.mnuCatHorEmp.Index = 6
        Me.mnuCatHorEmp.Text = "Horario de empleados"
        '
        'mnuCatEntSalEmp
        '
        Me.mnuCatEntSalEmp.Index = 7
        Me.mnuCatEntSalEmp.Text = "Entradas y salidas de  empleados"
        '
        'mnuCatConEmp
        '
        Me.mnuCatConEmp.Index = 8
        Me.mnuCatConEmp.Text = "Contabilidad de empleados"
        '
        'mnuCatCreAut
        '
        Me.mnuCatCreAut.Index = 9
        Me.mnuCatCreAut.Text = "&Créditos Autorizados"
        '
        'MenuItem34
        '
        Me.MenuItem34.Index = 10
        Me.MenuItem34.Text = "-"
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 6
        Me.MenuItem14.Text = "-"
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 7
        Me.MenuItem12.Text = "REPORTES NET"
        '
        'mnuRepCom
        '
        Me.mnuRepCom.Index = 8
        Me.mnuRepCom.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuVtaEmp, Me.mnuVtaHor, Me.MenuItem19, Me.mnuRepClasifContab, Me.mnuVtaHorario, Me.mnuVtaTipo, Me.MenuItem28, Me.MenuItem25, Me.MenuItem30, Me.MenuItem17})
        Me.mnuRepCom.Text = "Ven&tas Totales"
        '
        'mnuVtaEmp
        '
        Me.mnuVtaEmp.Index = 0
        Me.mnuVtaEmp.Text = "Ventas por &Empresa"
        '
        'mnuVtaHor
        '
        Me.mnuVtaHor.Index = 1
        Me.mnuVtaHor.Text = "Ventas por &Hora"
        '
        'MenuItem19
        '
        Me.MenuItem19.Index = 2
        Me.MenuItem19.Text = "-"
        '
        'mnuRepClasifContab
        '
        Me.mnuRepClasifContab.Index = 3
        Me.mnuRepClasifContab.Text = "Ventas por Clasificación Contable"
        '
        'mnuVtaHorario
        '
        Me.mnuVtaHorario.Index = 4
        Me.mnuVtaHorario.Text = "Ventas por Ho&rario"
        '
        'mnuVtaTipo
        '
        Me.mnuVtaTipo.Index = 5
        Me.mnuVtaTipo.Text = "Ventas por Ti&po"
        '
        'MenuItem28
        '
        Me.MenuItem28.Index = 6
        Me.MenuItem28.Text = "-"
        '
        'MenuItem25
        '
        Me.MenuItem25.Index = 7
        Me.MenuItem25.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuVtaSup, Me.mnuVtaCat, Me.mnuVtaSub, Me.mnuVtaPlu, Me.MenuItem45, Me.mnuRepRanHor, Me.MenuItem48, Me.MenuItem27})
        Me.MenuItem25.Text = "Ventas por &Plu"
        '
        'mnuVtaSup
        '
        Me.mnuVtaSup.Index = 0
        Me.mnuVtaSup.Text = "Ventas por &Supercategoría"
        '
        'mnuVtaCat
        '
        Me.mnuVtaCat.Index = 1
        Me.mnuVtaCat.Text = "Ventas por &Categoría"
        '
        'mnuVtaSub
        '
        Me.mnuVtaSub.Index = 2
        Me.mnuVtaSub.Text = "Ventas por Su&bcategoría"
        '
        'mnuVtaPlu
        '
        Me.mnuVtaPlu.Index = 3
        Me.mnuVtaPlu.Text = "Ventas por &Plu"
        '
        'MenuItem45
        '
        Me.MenuItem45.Index = 4
        Me.MenuItem45.Text = "-"
        '
        'mnuRepRanHor
        '
        Me.mnuRepRanHor.Index = 5
        Me.mnuRepRanHor.Text = "Por Rango de &Horas"
        '
        'MenuItem48
        '
        Me.MenuItem48.Index = 6
        Me.MenuItem48.Text = "-"
        '
        'MenuItem27
        '
        Me.MenuItem27.Index = 7
        Me.MenuItem27.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuRepConcVta, Me.mnuRepConcVta2})
        Me.MenuItem27.Text = "Concurso de &Ventas"
        '
        'mnuRepConcVta
        '
        Me.mnuRepConcVta.Index = 0
        Me.mnuRepConcVta.Text = "Por Empleado que &Abre"
        '
        'mnuRepConcVta2
        '
        Me.mnuRepConcVta2.Index = 1
        Me.mnuRepConcVta2.Text = "Por Empleado que &Ordena"
        '
        'MenuItem30
        '
        Me.MenuItem30.Index = 8
        Me.MenuItem30.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuVtaMesAbr, Me.mnuVtaMesOrd})
        Me.MenuItem30.Text = "Ventas por &Empleado"
        '
        'mnuVtaMesAbr
        '
        Me.mnuVtaMesAbr.Index = 0
        Me.mnuVtaMesAbr.Text = "Ventas por Empleado que &Abre"
        '
        'mnuVtaMesOrd
        '
        Me.mnuVtaMesOrd.Index = 1
        Me.mnuVtaMesOrd.Text = "Ventas por Empleado que &Ordena"
        '
        'MenuItem17
        '
        Me.MenuItem17.Index = 9
        Me.MenuItem17.Text = "-"
        '
        'MenuItem26
        '
        Me.MenuItem26.Index = 9
        Me.MenuItem26.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAudCta, Me.mnuAudMes, Me.mnuAudCaj, Me.MenuItem36, Me.mnuAudNot, Me.MenuItem37, Me.MenuItem32, Me.MenuItem38, Me.mnuRepCtaDiv, Me.MenuItem39, Me.MenuItem10, Me.MenuItem11, Me.mnuRepCxc, Me.mnuRegEntSal, Me.MenuItem21, Me.mnuAnticipos, Me.MenuItem16})
        Me.MenuItem26.Text = "Au&ditoria"
        '
        'mnuAudCta
        '
        Me.mnuAudCta.Index = 0
        Me.mnuAudCta.Text = "Auditoría de &Cuentas"
        '
        'mnuAudMes
        '
        Me.mnuAudMes.Index = 1
        Me.mnuAudMes.Text = "Auditoría por &Mesero"
        '
        'mnuAudCaj
        '
        Me.mnuAudCaj.Index = 2
        Me.mnuAudCaj.Text = "Auditoría por Ca&jero"
        '
        'MenuItem36
        '
        Me.MenuItem36.Index = 3
        Me.MenuItem36.Text = "-"
        '
        'mnuAudNot
        '
        Me.mnuAudNot.Index = 4
        Me.mnuAudNot.Text = "Auditoría por &Nota"
        '
        'MenuItem37
        '
        Me.MenuItem37.Index = 5
        Me.MenuItem37.Text = "-"
        '
        'MenuItem32
        '
        Me.MenuItem32.Index = 6
        Me.MenuItem32.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAudCan, Me.mnuAudCanGte, Me.mnuAudPluCan})
        Me.MenuItem32.Text = "Auditoría de C&ancelaciones"
        '
        'mnuAudCan
        '
        Me.mnuAudCan.Index = 0
        Me.mnuAudCan.Text = "Cancelaciones por &Mesero"
        '
        'mnuAudCanGte
        '
        Me.mnuAudCanGte.Index = 1
        Me.mnuAudCanGte.Text = "Cancelaciones por &Gerente"
        '
        'mnuAudPluCan
        '
        Me.mnuAudPluCan.Index = 2
        Me.mnuAudPluCan.Text = "&Plus cancelados"
        '
        'MenuItem38
        '
        Me.MenuItem38.Index = 7
        Me.MenuItem38.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem35, Me.mnuPagTod, Me.MenuItem40, Me.mnuPag91, Me.mnuPag92, Me.mnuPag93, Me.mnuPag94, Me.mnuPag95, Me.mnuPag96, Me.mnuPag97, Me.mnuPag98, Me.mnuPag99, Me.MenuItem41})
        Me.MenuItem38.Text = "Auditoría de Pagos"
        '
        'MenuItem35
        '
        Me.MenuItem35.Index = 0
        Me.MenuItem35.Text = "-"
        '
        'mnuPagTod
        '
        Me.mnuPagTod.Index = 1
        Me.mnuPagTod.Text = "&Todas las formas de pago"
        '
        'MenuItem40
        '
        Me.MenuItem40.Index = 2
        Me.MenuItem40.Text = "-"
        '
        'mnuPag91
        '
        Me.mnuPag91.Index = 3
        Me.mnuPag91.Text = "9&1  Efectivo"
        '
        'mnuPag92
        '
        Me.mnuPag92.Index = 4
        Me.mnuPag92.Text = "9&2 Tarjetas de Crédito"
        '
        'mnuPag93
        '
        Me.mnuPag93.Index = 5
        Me.mnuPag93.Text = "9&3 Créditos"
        '
        'mnuPag94
        '
        Me.mnuPag94.Index = 6
        Me.mnuPag94.Text = "9&4 Cortesías y Descuentos"
        '
        'mnuPag95
        '
        Me.mnuPag95.Index = 7
        Me.mnuPag95.Text = "9&5 Pagos Plu 95"
        '
        'mnuPag96
        '
        Me.mnuPag96.Index = 8
        Me.mnuPag96.Text = "9&6 Pagos Plu 96"
        '
        'mnuPag97
        '
        Me.mnuPag97.Index = 9
        Me.mnuPag97.Text = "9&7 Certificados"
        '
        'mnuPag98
        '
        Me.mnuPag98.Index = 10
        Me.mnuPag98.Text = "9&8 Cargo a cuartos"
        '
        'mnuPag99
        '
        Me.mnuPag99.Index = 11
        Me.mnuPag99.Text = "9&9 Vales y Cupones"
        '
        'MenuItem41
        '
        Me.MenuItem41.Index = 12
        Me.MenuItem41.Text = "-"
        '
        'mnuRepCtaDiv
        '
        Me.mnuRepCtaDiv.Index = 8
        Me.mnuRepCtaDiv.Text = "Auditoría de Plus &Divididos"
        '
        'MenuItem39
        '
        Me.MenuItem39.Index = 9
        Me.MenuItem39.Text = "-"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 10
        Me.MenuItem10.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuRepPropEmp, Me.mnuRepPropDet})
        Me.MenuItem10.Text = "Propinas por empleado"
        '
        'mnuRepPropEmp
        '
        Me.mnuRepPropEmp.Index = 0
        Me.mnuRepPropEmp.Text = "Propinas resúmen"
        '
        'mnuRepPropDet
        '
        Me.mnuRepPropDet.Index = 1
        Me.mnuRepPropDet.Text = "Propinas detalle"
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 11
        Me.MenuItem11.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuRepTransf, Me.mnuPluTransf})
        Me.MenuItem11.Text = "Transferencias"
        '
        'mnuRepTransf
        '
        Me.mnuRepTransf.Index = 0
        Me.mnuRepTransf.Text = "Transferencia de Cuentas"
        '
        'mnuPluTransf
        '
        Me.mnuPluTransf.Index = 1
        Me.mnuPluTransf.Text = "Plus Transferidos"
        '
        'mnuRepCxc
        '
        Me.mnuRepCxc.Index = 12
        Me.mnuRepCxc.Text = "Cuentas por cobrar"
        '
        'mnuRegEntSal
        '
        Me.mnuRegEntSal.Index = 13
        Me.mnuRegEntSal.Text = "Entradas y Salidas"
        '
        'MenuItem21
        '
        Me.MenuItem21.Index = 14
        Me.MenuItem21.Text = "-"
        '
        'mnuAnticipos
        '
        Me.mnuAnticipos.Index = 15
        Me.mnuAnticipos.Text = "&Anticipos"
        '
        'MenuItem16
        '
        Me.MenuItem16.Index = 16
        Me.MenuItem16.Text = "-"
        '
        'MenuItem43
        '
        Me.MenuItem43.Index = 10
        Me.MenuItem43.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuCatPlu, Me.mnuRepEmpleados, Me.mnuRepCli})
        Me.MenuItem43.Text = "Catálogos"
        '
        'mnuCatPlu
        '
        Me.mnuCatPlu.Index = 0
        Me.mnuCatPlu.Text = "Catálogo de &Plus"
        '
        'mnuRepEmpleados
        '
        Me.mnuRepEmpleados.Index = 1
        Me.mnuRepEmpleados.Text = "Catálogo de &Empleados"
        '
        'mnuRepCli
        '
        Me.mnuRepCli.Index = 2
        Me.mnuRepCli.Text = "Catálogo de &Clientes"
        '
        'MenuItem44
        '
        Me.MenuItem44.Index = 11
        Me.MenuItem44.Text = "-"
        '
        'mnuMantenimiento
        '
        Me.mnuMantenimiento.Index = 2
        Me.mnuMantenimiento.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuManPar, Me.MenuItem2, Me.mnuConSeg, Me.mnuBorSeg, Me.MenuItem15, Me.mnuEmail, Me.mnuMotCanc, Me.MenuItem42})
        Me.mnuMantenimiento.Text = "&Mantenimiento"
        '
        'mnuManPar
        '
        Me.mnuManPar.Index = 0
        Me.mnuManPar.Text = "&Parámetros"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.Text = "-"
        '
        'mnuConSeg
        '
        Me.mnuConSeg.Index = 2
        Me.mnuConSeg.Text = "Consultar &Seguridad"
        '
        'mnuBorSeg
        '
        Me.mnuBorSeg.Index = 3
        Me.mnuBorSeg.Text = "&Borrar Seguridad"
        '
        'MenuItem15
        '
        Me.MenuItem15.Index = 4
        Me.MenuItem15.Text = "-"
        '
        'mnuEmail
        '
        Me.mnuEmail.Index = 5
        Me.mnuEmail.Text = "&Alta de Servidor Smtp, Emisor y Mensaje"
        '
        'mnuMotCanc
        '
        Me.mnuMotCanc.Index = 6
        Me.mnuMotCanc.Text = "&Alta Motivos de Cancelación"
        '
        'MenuItem42
        '
        Me.MenuItem42.Index = 7
        Me.MenuItem42.Text = "-"
        '
        'mnuAcercaDe
        '
        Me.mnuAcercaDe.Index = 3
        Me.mnuAcercaDe.Text = "A&cerca De"
        '
        'Timer2
        '
        Me.Timer2.Interval = 1000
        '
        'lblVta
        '
        Me.lblVta.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblVta.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVta.ForeColor = System.Drawing.Color.Blue
        Me.lblVta.Location = New System.Drawing.Point(414, 426)
        Me.lblVta.Name = "lblVta"
        Me.lblVta.Size = New System.Drawing.Size(112, 32)
        Me.lblVta.TabIndex = 122
        Me.lblVta.Text = "28/03/2009"
        Me.lblVta.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblVta, "Venta instalada")
        '
        'lblLoc
        '
        Me.lblLoc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoc.ForeColor = System.Drawing.Color.Blue
        Me.lblLoc.Location = New System.Drawing.Point(341, 403)
        Me.lblLoc.Name = "lblLoc"
        Me.lblLoc.Size = New System.Drawing.Size(32, 16)
        Me.lblLoc.TabIndex = 123
        Me.lblLoc.Text = "999"
        Me.lblLoc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblLoc, "Localización")
        '
        'lblNomLoc
        '
        Me.lblNomLoc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNomLoc.ForeColor = System.Drawing.Color.Blue
        Me.lblNomLoc.Location = New System.Drawing.Point(373, 403)
        Me.lblNomLoc.Name = "lblNomLoc"
        Me.lblNomLoc.Size = New System.Drawing.Size(312, 16)
        Me.lblNomLoc.TabIndex = 124
        Me.lblNomLoc.Text = "MEXICALI BC"
        Me.lblNomLoc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblNomLoc, "Nombre de localización")
        '
        'lblVer
        '
        Me.lblVer.AutoSize = True
        Me.lblVer.ForeColor = System.Drawing.Color.Blue
        Me.lblVer.Location = New System.Drawing.Point(40, 397)
        Me.lblVer.Name = "lblVer"
        Me.lblVer.Size = New System.Drawing.Size(64, 13)
        Me.lblVer.TabIndex = 136
        Me.lblVer.Text = "1.1.1.10501"
        Me.ToolTip1.SetToolTip(Me.lblVer, "Versión")
        '
        'Timer1
        '
        Me.Timer1.Interval = 10
        '
        'tbaPrincipal
        '
        Me.tbaPrincipal.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.btbaSep1, Me.btbaSep2, Me.Instalar, Me.ToolBarButton6, Me.Loc, Me.ToolBarButton4, Me.Calculadora, Me.ToolBarButton3, Me.TomarFotos, Me.ToolBarButton2, Me.btbaAyuda, Me.ToolBarButton1, Me.Informacion})
        Me.tbaPrincipal.DropDownArrows = True
        Me.tbaPrincipal.ImageList = Me.imlToolBar
        Me.tbaPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.tbaPrincipal.Name = "tbaPrincipal"
        Me.tbaPrincipal.ShowToolTips = True
        Me.tbaPrincipal.Size = New System.Drawing.Size(903, 28)
        Me.tbaPrincipal.TabIndex = 22
        '
        'btbaSep1
        '
        Me.btbaSep1.Name = "btbaSep1"
        Me.btbaSep1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'btbaSep2
        '
        Me.btbaSep2.Name = "btbaSep2"
        Me.btbaSep2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'Instalar
        '
        Me.Instalar.ImageIndex = 22
        Me.Instalar.Name = "Instalar"
        Me.Instalar.ToolTipText = "Instalar Venta"
        '
        'ToolBarButton6
        '
        Me.ToolBarButton6.Name = "ToolBarButton6"
        Me.ToolBarButton6.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'Loc
        '
        Me.Loc.ImageIndex = 23
        Me.Loc.Name = "Loc"
        Me.Loc.ToolTipText = "Consultar localizaciones.   Asignar localización.  000 = Local."
        '
        'ToolBarButton4
        '
        Me.ToolBarButton4.Name = "ToolBarButton4"
        Me.ToolBarButton4.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'Calculadora
        '
        Me.Calculadora.ImageIndex = 9
        Me.Calculadora.Name = "Calculadora"
        Me.Calculadora.ToolTipText = "Calculadora"
        '
        'ToolBarButton3
        '
        Me.ToolBarButton3.Name = "ToolBarButton3"
        Me.ToolBarButton3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'TomarFotos
        '
        Me.TomarFotos.ImageIndex = 11
        Me.TomarFotos.Name = "TomarFotos"
        Me.TomarFotos.ToolTipText = "Tomar fotos"
        '
        'ToolBarButton2
        '
        Me.ToolBarButton2.Name = "ToolBarButton2"
        Me.ToolBarButton2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'btbaAyuda
        '
        Me.btbaAyuda.ImageIndex = 4
        Me.btbaAyuda.Name = "btbaAyuda"
        Me.btbaAyuda.ToolTipText = "Manual del usuario"
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.Name = "ToolBarButton1"
        Me.ToolBarButton1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'Informacion
        '
        Me.Informacion.ImageIndex = 5
        Me.Informacion.Name = "Informacion"
        Me.Informacion.ToolTipText = "Información del sistema"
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
        '
        'sbaPrincipal
        '
        Me.sbaPrincipal.Location = New System.Drawing.Point(0, 465)
        Me.sbaPrincipal.Name = "sbaPrincipal"
        Me.sbaPrincipal.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.sbpNumeroEmpresa, Me.sbpNombreEmpresa, Me.sbpNumeroUsuario, Me.sbpNombreUsuario, Me.Conexion, Me.sbpServidorAutorizado, Me.sbpLicenciaPc})
        Me.sbaPrincipal.ShowPanels = True
        Me.sbaPrincipal.Size = New System.Drawing.Size(903, 22)
        Me.sbaPrincipal.SizingGrip = False
        Me.sbaPrincipal.TabIndex = 23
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
        Me.PicSierra.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.PicSierra.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PicSierra.Image = CType(resources.GetObject("PicSierra.Image"), System.Drawing.Image)
        Me.PicSierra.Location = New System.Drawing.Point(24, 166)
        Me.PicSierra.Name = "PicSierra"
        Me.PicSierra.Size = New System.Drawing.Size(865, 220)
        Me.PicSierra.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicSierra.TabIndex = 24
        Me.PicSierra.TabStop = False
        '
        'PicLogo
        '
        Me.PicLogo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PicLogo.Image = CType(resources.GetObject("PicLogo.Image"), System.Drawing.Image)
        Me.PicLogo.Location = New System.Drawing.Point(24, 392)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(96, 88)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PicLogo.TabIndex = 25
        Me.PicLogo.TabStop = False
        '
        'PicLogoF
        '
        Me.PicLogoF.Image = CType(resources.GetObject("PicLogoF.Image"), System.Drawing.Image)
        Me.PicLogoF.Location = New System.Drawing.Point(129, 426)
        Me.PicLogoF.Name = "PicLogoF"
        Me.PicLogoF.Size = New System.Drawing.Size(80, 24)
        Me.PicLogoF.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogoF.TabIndex = 26
        Me.PicLogoF.TabStop = False
        Me.PicLogoF.Visible = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(240, 97)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(416, 48)
        Me.PictureBox2.TabIndex = 121
        Me.PictureBox2.TabStop = False
        '
        'picNet
        '
        Me.picNet.Image = CType(resources.GetObject("picNet.Image"), System.Drawing.Image)
        Me.picNet.Location = New System.Drawing.Point(833, 418)
        Me.picNet.Name = "picNet"
        Me.picNet.Size = New System.Drawing.Size(56, 32)
        Me.picNet.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picNet.TabIndex = 135
        Me.picNet.TabStop = False
        '
        'frmAvt_MenuPrincipal
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(903, 487)
        Me.Controls.Add(Me.lblVer)
        Me.Controls.Add(Me.picNet)
        Me.Controls.Add(Me.lblNomLoc)
        Me.Controls.Add(Me.lblLoc)
        Me.Controls.Add(Me.lblVta)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PicLogoF)
        Me.Controls.Add(Me.PicSierra)
        Me.Controls.Add(Me.sbaPrincipal)
        Me.Controls.Add(Me.tbaPrincipal)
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
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picNet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
