' Installs one day of point-of-sale sales from a zipped backup named BKyyyyMMdd.zip. The backup is
' copied into the work folder mstrPathAvt and its MDF and LDF files are extracted. They are
' attached through the master database as BDPdvyyyyMMdd, Registrar_Venta runs against them, and
' the database is then detached. The extracted folder and zip files are deleted, and the AvtPrm
' row is updated with the installed date and location data. Instalar_Venta fixes the call order
' because each step reads fields the step before it filled: strFechaBk, strBKaaaammdd and the SQL
' and connection strings. When mMet is 1 or 2 the form runs unattended, writes errors to the log
' instead of showing dialogs, and closes after installing.
Option Strict On
Option Explicit On
Imports System.IO
Partial Public Class frmAvt_InstVenta2
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ErrorProv As System.Windows.Forms.ErrorProvider
    Friend WithEvents dtpFecha As System.Windows.Forms.DateTimePicker
    Friend WithEvents PBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblLoc As System.Windows.Forms.Label
    Friend WithEvents lblNomLoc As System.Windows.Forms.Label
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents grdCta As System.Windows.Forms.DataGrid
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents IniciarToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblVta As System.Windows.Forms.Label
    '-------------------------------------------------------------------------------------------------------------------------------------------
    ' Declaración de variables
    '-------------------------------------------------------------------------------------------------------------------------------------------
    Dim claExhibeLogo As New claseExhibeLogo                                ' Clase para leer el logotipo guardado en la tabla de parámetros

    '-------------------------------------------------------------------------------------------------------------------------------------------
    ' Se declaran las conexiones a las bases de datos para conectar las tablas de la base de datos de análisis
    '-------------------------------------------------------------------------------------------------------------------------------------------
    Private cnnBDAvt As New SqlClient.SqlConnection                         ' Conexión de la base de datos que se copiará a las Localizaciones
    ''' <summary>
    ''' Opened against master by Adjuntar_BD and Separar_BD, because a database cannot be attached
    ''' or detached from a connection to itself.
    ''' </summary>
    Private cnnBD As New SqlClient.SqlConnection                            ' Conexión a la base de datos general
    Private dapAvt As New SqlClient.SqlDataAdapter
    Private strAvt As String                                            ' String de asignación de query para ejecutar como adaptador

    '-------------------------------------------------------------------------------------------------------------------------------------------
    ' Declaración de variables para la parametrización de la tabla
    '-------------------------------------------------------------------------------------------------------------------------------------------
    Private cmdDatos As New SqlClient.SqlCommand
    Private strDatos As String
    ''' <summary>
    ''' Zip name built from the selected date, read by Copiar_BKmmddaaaa, Descompacta_Bk and
    ''' Borrar_archivos.
    ''' </summary>
    Private strBKaaaammdd As String
    Private strFechaBk As String

    Private ZipForge1 As New ComponentAce.Compression.ZipForge.ZipForge     ' Control necesario para descomprimir los archivos que se van a copiar a la otra base de datos
    Private strZip As String
    Private strPF As String
    Private strPathWget As String

    ''' <summary>
    ''' Key of the single AvtPrm row that Grabar_parametros updates.
    ''' </summary>
    Dim strClavePrm As String = "0001"
    Dim strPrm As String

    Dim intDia As Integer
    Dim strFecG As String

    Dim strDepto As String
    Dim strBDSku As String
    Dim strcnnBDSku As String

    Dim strMsgLog As String
    Dim strConecBd As String
    Dim strDesconecBD As String
    Dim strCnnBd As String
    Dim strCnnBDm As String

    '-------------------------------------------------------------------------------------------------------------------------------------------
    ' Campos de la cuenta, del plu y del registro que leen las altas y graban los Grabar_*
    '-------------------------------------------------------------------------------------------------------------------------------------------
    Private dapNomAvt As New SqlClient.SqlDataAdapter
    Private strNomAvt As String
    Private cnnBDOpe As New SqlClient.SqlConnection
    ''' <summary>
    ''' Eleven slots, indexes 0 through 10.
    ''' </summary>
    Private MsgErr(10) As String
    Private intReg As Integer
    Private intMensaje As Integer
    Private Respuesta As Object
    Private bolErrTransf As Boolean = False
    ''' <summary>
    ''' Mid of CurDir() to 2 characters keeps only the drive letter and colon, so a current folder
    ''' on C: gives C:\TrfAvt; it is evaluated once, when the form is constructed.
    ''' </summary>
    Private strPathTrfAvt As String = Mid(CurDir(), 1, 2) & "\TrfAvt"
    Private strFecVta As String
    Private datFecVta As DateTime
    Private strFue As String
    Private strDes As String
    Private intJ As Integer
    Private intPtr As Integer
    Private intPer As Integer
    Private intTip As Integer
    Private strHor As String
    Private strNot As String
    Private strNma As String
    Private strMea As String
    Private strMet As String
    Private strCla As String
    Private strPen As String
    Private strCaj As String
    Private strFol As String
    Private strHco As String
    Private strRcd As String
    Private strTrf As String
    Private strCt2 As String
    Private strPlux As String
    Private strQty As String
    Private strVod As String
    Private strGer As String
    Private strNolPlu As String
    Private strGteCanc As String
    Private strAutDsc As String
    Private strCveSku As String
    Private decCar As Decimal
    Private decIva As Decimal
    Private decCob As Decimal
    Private decCam As Decimal
    Private decCamb As Decimal
    Private decCan As Decimal
    Private decDes As Decimal
    Private decPro As Decimal
    Private decDscPlu As Decimal
    Private decCto As Decimal

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAvt_InstVenta2))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.dtpFecha = New System.Windows.Forms.DateTimePicker
        Me.PBar1 = New System.Windows.Forms.ProgressBar
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblLoc = New System.Windows.Forms.Label
        Me.lblNomLoc = New System.Windows.Forms.Label
        Me.lblVta = New System.Windows.Forms.Label
        Me.ErrorProv = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.grdCta = New System.Windows.Forms.DataGrid
        Me.PicLogo = New System.Windows.Forms.PictureBox
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.IniciarToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdCta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        Me.ImageList1.Images.SetKeyName(4, "")
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.PictureBox4)
        Me.GroupBox1.Controls.Add(Me.dtpFecha)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 47)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(296, 72)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(24, 24)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox4.TabIndex = 50
        Me.PictureBox4.TabStop = False
        '
        'dtpFecha
        '
        Me.dtpFecha.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpFecha.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFecha.Location = New System.Drawing.Point(104, 25)
        Me.dtpFecha.Name = "dtpFecha"
        Me.dtpFecha.Size = New System.Drawing.Size(116, 29)
        Me.dtpFecha.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.dtpFecha, "Fecha de venta")
        '
        'PBar1
        '
        Me.PBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PBar1.Location = New System.Drawing.Point(0, 233)
        Me.PBar1.Name = "PBar1"
        Me.PBar1.Size = New System.Drawing.Size(310, 16)
        Me.PBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.PBar1.TabIndex = 44
        Me.ToolTip1.SetToolTip(Me.PBar1, "Avance")
        Me.PBar1.Visible = False
        '
        'lblLoc
        '
        Me.lblLoc.ForeColor = System.Drawing.Color.Blue
        Me.lblLoc.Location = New System.Drawing.Point(8, 127)
        Me.lblLoc.Name = "lblLoc"
        Me.lblLoc.Size = New System.Drawing.Size(40, 16)
        Me.lblLoc.TabIndex = 45
        Me.lblLoc.Text = "000"
        Me.lblLoc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblLoc, "Número de localización")
        '
        'lblNomLoc
        '
        Me.lblNomLoc.ForeColor = System.Drawing.Color.Blue
        Me.lblNomLoc.Location = New System.Drawing.Point(48, 127)
        Me.lblNomLoc.Name = "lblNomLoc"
        Me.lblNomLoc.Size = New System.Drawing.Size(256, 16)
        Me.lblNomLoc.TabIndex = 46
        Me.lblNomLoc.Text = "LOCALIZACION"
        Me.lblNomLoc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblNomLoc, "Nombre de localización")
        '
        'lblVta
        '
        Me.lblVta.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVta.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblVta.Location = New System.Drawing.Point(192, 151)
        Me.lblVta.Name = "lblVta"
        Me.lblVta.Size = New System.Drawing.Size(112, 32)
        Me.lblVta.TabIndex = 47
        Me.lblVta.Text = "28/03/2009"
        Me.lblVta.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblVta, "Venta instalada")
        '
        'ErrorProv
        '
        Me.ErrorProv.ContainerControl = Me
        '
        'grdCta
        '
        Me.grdCta.CaptionBackColor = System.Drawing.Color.Red
        Me.grdCta.CaptionForeColor = System.Drawing.Color.White
        Me.grdCta.CaptionText = "CUENTAS"
        Me.grdCta.DataMember = ""
        Me.grdCta.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdCta.Location = New System.Drawing.Point(110, 165)
        Me.grdCta.Name = "grdCta"
        Me.grdCta.ReadOnly = True
        Me.grdCta.Size = New System.Drawing.Size(20, 18)
        Me.grdCta.TabIndex = 58
        Me.grdCta.Visible = False
        '
        'PicLogo
        '
        Me.PicLogo.Image = CType(resources.GetObject("PicLogo.Image"), System.Drawing.Image)
        Me.PicLogo.Location = New System.Drawing.Point(8, 205)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(52, 22)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogo.TabIndex = 216
        Me.PicLogo.TabStop = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(22, 22)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me.IniciarToolStripButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(310, 44)
        Me.ToolStrip1.TabIndex = 217
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 44)
        '
        'IniciarToolStripButton
        '
        Me.IniciarToolStripButton.Image = CType(resources.GetObject("IniciarToolStripButton.Image"), System.Drawing.Image)
        Me.IniciarToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.IniciarToolStripButton.Name = "IniciarToolStripButton"
        Me.IniciarToolStripButton.Size = New System.Drawing.Size(43, 41)
        Me.IniciarToolStripButton.Text = "&Iniciar"
        Me.IniciarToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.IniciarToolStripButton.ToolTipText = "Instalar venta"
        '
        'frmAvt_InstVenta2
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(310, 249)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.grdCta)
        Me.Controls.Add(Me.lblVta)
        Me.Controls.Add(Me.lblNomLoc)
        Me.Controls.Add(Me.lblLoc)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.PBar1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAvt_InstVenta2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Instalar Venta - POS Sierra PDV"
        Me.ToolTip1.SetToolTip(Me, "Avance")
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdCta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Runs the whole sequence in one handler: it loads the logo, prepares the paths, validates the
    ''' location, and in unattended modes installs the sale and closes the form before it is ever
    ''' shown.
    ''' </summary>
    Private Sub frmCnt_ManCarVta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '--------------------------------------------------------------------------------------------------------------------
        claExhibeLogo.clase_ExhibeLogo()
        PicLogo.Image = claExhibeLogo.clase_imgLogo

        '--------------------------------------------------------------------------------------------------------------------
        Msg_Error()

        Rango_Fecha()
        ' A 32-bit process on 64-bit Windows reports x86 here, so the (x86) Program Files folder
        ' is chosen only when the variable reads AMD64.
        strPF = System.Environment.GetEnvironmentVariable("processor_architecture")
        If strPF = "AMD64" Then
            strPF = System.Environment.GetEnvironmentVariable("programfiles(x86)")
        Else
            strPF = System.Environment.GetEnvironmentVariable("programfiles")
        End If
        strPathWget = strPF & "\Utilerias SIERRA\Utilerias de Base de Datos SQL\TrfHtp.exe"
        Validar_CarpetaAvt()
        lblLoc.Text = modNumLoc.Trim
        lblNomLoc.Text = modNomLoc.Trim
        Leer_Loc()

        ' Character 22 of modVecAvt chooses between two backup folder layouts; each layout sets a
        ' local Windows path and a matching slash form for the same folder.
        If Mid(modVecAvt, 22, 1) = "1" Then
            modPathVenta = "C:\SierraBDBak\Pdv"                                                         ' Variable para hallar la ruta donde se almacenan las Ventas
            modPathVenta2 = "/SierraBDBak/Pdv"

            modPathVentaStd = "C:\SierraBDBak\Pdv"
            modPathVentaStd2 = "/SierraBDBak/Pdv"

            modPathVentaRes = "C:\ManSft\BDBak\"
            modPathVentaRes2 = "/ManSft/BDBak"
        Else
            modPathVenta = "C:\BDrive\ZBack"                                                         ' Variable para hallar la ruta donde se almacenan las Ventas
            modPathVenta2 = "/BDrive/ZBack"

            modPathVentaStd = "C:\BDrive\ZBack"
            modPathVentaStd2 = "/BDrive/ZBack"

            modPathVentaRes = "C:\BDrive\ZBack2\ZBack"
            modPathVentaRes2 = "/BDrive/ZBack2/ZBack"
        End If

        ' Shows the last installed sale date; the Closed handler copies this label back to
        ' modFechaVta.
        lblVta.Text = modDatVenta.ToShortDateString

        modAno = Today.Year.ToString
        ' With no location number the process is refused: the start button is disabled, the error
        ' is shown or logged depending on mMet, and the form closes.
        If lblLoc.Text = "" Then
            IniciarToolStripButton.Enabled = False
            Select Case mMet
                Case 0
                    MessageBox.Show("Debe asignar una localización", "Proceso no autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Case 1, 2
                    strMsgLog = "Debe asignar una localización"
                    Grabar_ErrLog()
            End Select
            Me.Close()
            Exit Sub
        End If
        Validar_CarpetaBdrive()
        strBDSku = "Sku"
        ' Pooling is turned off, so closing a connection really releases it on the server.
        strcnnBDSku = "Data Source=" & mUrlSku & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & strBDSku & ";POOLING=FALSE"

        strDepto = ""
        ' Turns off WinForms' cross-thread control checks, so controls can be touched from other
        ' threads without an exception.
        System.Windows.Forms.Control.CheckForIllegalCrossThreadCalls = False
        Actualizar_Moc()
        ' Mode 0 waits for the button; modes 1 and 2 default to yesterday, or to mFechaReporte
        ' when it is given, install at once and close.
        Select Case mMet
            Case 0
            Case 1, 2
                dtpFecha.Value = Today.AddDays(-1)
                If Not String.IsNullOrEmpty(mFechaReporte) Then
                    ' mFechaReporte must be exactly eight digits in yyyyMMdd form; any other text
                    ' makes ParseExact throw out of the Load handler.
                    Dim dtpFechaProg As Date = Date.ParseExact(mFechaReporte, "yyyyMMdd", Globalization.DateTimeFormatInfo.InvariantInfo)
                    dtpFecha.Value = dtpFechaProg
                End If
                intDia = dtpFecha.Value.DayOfYear
                Instalar_Venta()
                Me.Close()
        End Select

        Dim c1_clase_resizeForm As New claseResizeForm
        c1_clase_resizeForm.ResizeForm(Me, mWidht, mHeight)

        Me.CenterToScreen()
        Dim c1_clase_logoSierra As New claseLogoSierra
        c1_clase_logoSierra.clase_ExhibeLogo()
        Try
            Me.PicLogo.Image = c1_clase_logoSierra.clase_picLogo1c
        Catch ex As Exception
        End Try
        Try
            Me.Icon = c1_clase_logoSierra.clase_icon
        Catch ex As Exception
        End Try

    End Sub
    '-------------------------------------------------------------------------------------------------------------------------------------------
    ' Fin de Carga de Fecha de Ventas
    '-------------------------------------------------------------------------------------------------------------------------------------------

    '-------------------------------------------------------------------------------------------------------------------------------------------
    ' Evento de Terminación
    '-------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub frmEys_RegEntSal_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed

        ' The label changes only after a successful interactive install, so after a failure or
        ' cancel this returns the date shown when the form opened.
        modFechaVta = lblVta.Text                                   ' Asigna la fecha de la venta instalada
    End Sub
    '-------------------------------------------------------------------------------------------------------------------------------------------
    ' Fin de Evento de Terminación
    '-------------------------------------------------------------------------------------------------------------------------------------------

    '-------------------------------------------------------------------------------------------------------------------------------------------
    ' Instalar la venta del día desde el respaldo del POS
    '-------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub IniciarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IniciarToolStripButton.Click
        ' intDia is taken from the picker before installing, in the same way as the unattended
        ' path in Load.
        intDia = dtpFecha.Value.DayOfYear
        Instalar_Venta()
    End Sub

    ''' <summary>
    ''' The steps run in a fixed order: copy, extract, build the connection strings, attach,
    ''' register, detach, delete the files, then save the parameters. Only a failed copy stops the
    ''' chain. A failure in a later step is logged or shown, and the remaining steps still run.
    ''' </summary>
    Private Sub Instalar_Venta()
        ' El POS deja en la carpeta de trabajo el respaldo BKaaaammdd.zip con la base BDPdvaaaammdd
        strFechaBk = Format(dtpFecha.Value.Date, "yyyyMMdd")
        strBKaaaammdd = "BK" & strFechaBk & ".zip"
        strFecG = strFechaBk
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' Upper bound passed to Parametros_ProgressBar for the PerformStep calls made by the steps
        ' below.
        intMax = 24
        Parametros_ProgressBar()
        ChDir(mstrPathAvt)
        Copiar_BKmmddaaaa()                                             ' Copia el respaldo a la carpeta de ventas; sin respaldo marca bolErrTransf

        ' bolErrTransf is the only check between steps; once the copy succeeds, every later step
        ' is attempted.
        If Not bolErrTransf Then
            Descompacta_Bk()
            Asignar_conexion()
            Adjuntar_BD()
            Registrar_Venta()
            Separar_BD()
            Borrar_Bd()
            Grabar_parametros()
            strTipo = "A"
            strActividad = "Proceso automático: Instalar día  " & dtpFecha.Value.ToShortDateString
            Registra_seguridad()
            PBar1.Visible = False
            ' Only interactive mode confirms the install and moves modDatVenta and the label to
            ' the new date; modes 1 and 2 finish silently.
            Select Case mMet
                Case 0
                    MessageBox.Show("Venta del dia " & dtpFecha.Value.ToShortDateString & " instalada", "Satus", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    modDatVenta = dtpFecha.Value.Date
                    lblVta.Text = modDatVenta.ToShortDateString
                Case 1
                Case 2
            End Select
            Me.Close()
        Else
            PBar1.Visible = False
            Select Case mMet
                Case 0
                    MessageBox.Show("Error al instalar día " & dtpFecha.Value.ToShortDateString & "." & vbCr & "No existe la venta, o " & vbCr & "El servidor está apagado, o " & vbCr & "No hay internet.", "Venta no instalada...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Case 1
                Case 2
            End Select
        End If
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub


    ''' <summary>
    ''' Cleans up after the detach: the extracted BDPdv folder is removed recursively, and every zip
    ''' in the work folder is deleted. Each deletion ignores its own errors, such as a missing
    ''' folder.
    ''' </summary>
    Private Sub Borrar_Bd()
        '--------------------------------------------------------
        PBar1.PerformStep()
        '--------------------------------------------------------
        ChDir(mstrPathAvt)
        Try
            ' The detach must already have run, or SQL Server would still hold the MDF and LDF
            ' files open inside this folder.
            IO.Directory.Delete(mstrPathAvt & "\BDPdv", True)
        Catch ex As Exception

        End Try
        Try
            ' Kill with a wildcard acts on the current directory, so this relies on the ChDir just
            ' above.
            Kill("*.zip")
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Builds the attach and detach commands and both connection strings from strFechaBk, so it
    ''' must run after Instalar_Venta sets that field. For a backup BKyyyyMMdd.zip, the database is
    ''' named BDPdvyyyyMMdd.
    ''' </summary>
    Private Sub Asignar_conexion()
        '--------------------------------------------------------
        PBar1.PerformStep()
        '--------------------------------------------------------
        modstrBDPdv = "BDPdv" & strFechaBk
        ' Single quotes are doubled so that the name and path can sit inside T-SQL string
        ' literals.
        Dim strBDSql As String = Replace(modstrBDPdv, "'", "''")
        Dim strPathSql As String = Replace(mstrPathAvt, "'", "''")
        ' sp_attach_db expects the files at mstrPathAvt\BDPdv\BDPdvyyyyMMdd_Data.mdf and _Log.ldf,
        ' so the extracted names must follow that pattern.
        strConecBd = "EXEC sp_attach_db '" & strBDSql & "', '" & strPathSql & "\BDPdv\" & strBDSql & "_Data.mdf', '" & strPathSql & "\BDPdv\" & strBDSql & "_Log.ldf'"
        ' The second argument 'true' is the skip-checks flag of sp_detach_db, so statistics are
        ' not updated before the detach.
        strDesconecBD = "EXEC sp_detach_db '" & strBDSql & "', 'true'"
        ' Connection to the attached day database, used once it is attached.
        strCnnBd = "Data Source=" & modSvrSql & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & modstrBDPdv & ";POOLING=FALSE"
        strCnnBDm = "Data Source=" & modSvrSql & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=master"
    End Sub
    ''' <summary>
    ''' Attaches the extracted day database through master. A failure is only logged, regardless of
    ''' mMet, and the install goes on.
    ''' </summary>
    Private Sub Adjuntar_BD()
        '--------------------------------------------------------
        PBar1.PerformStep()
        '--------------------------------------------------------
        cnnBD.ConnectionString = strCnnBDm
        ' ConnectionString is set again before each Open, because the connection is disposed at
        ' the end of each use.
        Try
            cnnBD.Open()
            cmdDatos.Connection = cnnBD
            cmdDatos.CommandText = strConecBd
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            strMsgLog = "Adjunat_BD - " & strConecBd & " - " & ex.ToString
            Grabar_ErrLog()
        Finally
            cmdDatos.Dispose()
        End Try
        cmdDatos.Dispose()
        cnnBD.Close()
        cnnBD.Dispose()
    End Sub
    ''' <summary>
    ''' Detaches the day database through master after Registrar_Venta, so that Borrar_Bd can delete
    ''' its files. A failure is logged only.
    ''' </summary>
    Private Sub Separar_BD()
        '--------------------------------------------------------
        PBar1.PerformStep()
        '--------------------------------------------------------
        cnnBD.ConnectionString = strCnnBDm
        Try
            cnnBD.Open()
            cmdDatos.Connection = cnnBD
            cmdDatos.CommandText = strDesconecBD
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            strMsgLog = "Separar_BD - " & strDesconecBD & " - " & ex.ToString
            Grabar_ErrLog()
        Finally
            cmdDatos.Dispose()
        End Try
        cmdDatos.Dispose()
        cnnBD.Close()
        cnnBD.Dispose()
    End Sub

    ''' <summary>
    ''' Saves the installed date, the location number and name, the URL and the two pairs of tax
    ''' values into the AvtPrm row keyed by strClavePrm. The UPDATE is run by Actualiza_datos
    ''' through strDatos. The adapter's UpdateCommand only holds the same text.
    ''' </summary>
    Private Sub Grabar_parametros()
        '----------------------------------------------------------------------------------------
        strFecG = Format(dtpFecha.Value.Date, "yyyyMMdd")
        '----------------------------------------------------------------------------------------
        Try
            ' Each value goes through PreparaStr before it is joined into the SQL text; the
            ' numeric tax values are first turned to text with CStr.
            strPrm = "UPDATE AvtPrm " & _
                     "SET AvtPrm_UltFec = " & PreparaStr(strFecG) & _
                     " ,AvtPrm_Loc = " & PreparaStr(modNumLoc) & _
                     " ,AvtPrm_NomLoc = " & PreparaStr(modNomLoc) & _
                     " ,AvtPrm_Url = " & PreparaStr(modPathUrl) & _
                     " ,AvtPrm_Iva = " & PreparaStr(CStr(modDecIvaLoc)) & _
                     " ,AvtPrm_Inc = " & PreparaStr(CStr(modIvaLoc)) & _
                     " ,AvtPrm_Iv2 = " & PreparaStr(CStr(modDecIvaPc)) & _
                     " ,AvtPrm_In2 = " & PreparaStr(CStr(modIvaPc)) & _
                     " WHERE AvtPrm_Cve = " & _
                     PreparaStr(strClavePrm)
            ' Actualiza_datos reopens cnnBDAvt with modstrcnnBDAvt, so this command is never
            ' executed through the adapter.
            dapAvt.UpdateCommand = New SqlClient.SqlCommand(strPrm, cnnBDAvt)
            strDatos = strPrm
            Actualiza_datos()
            Beep()
        Catch ex As Exception
            Select Case mMet
                Case 0
                    MessageBox.Show(ex.Message.ToString)
                Case 1, 2
                    strMsgLog = "Grabara_parametros - " & strPrm & " - " & ex.Message.ToString
                    Grabar_ErrLog()
            End Select
        Finally
            dapAvt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' First deletes the zip for the selected date, then any other zip left in the work folder;
    ''' each Kill ignores its own failure, such as when no file matches.
    ''' </summary>
    Private Sub Borrar_archivos()
        ChDir(mstrPathAvt)
        Try
            Kill(strBKaaaammdd)
        Catch ex As Exception

        End Try
        Try
            Kill("*.zip")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Empties 20 Avt tables, in the listed order, over one connection that stays open for the
    ''' whole run. Each DELETE goes through Borrar_Tabla, which reports its own failure, so one
    ''' failed table does not stop the tables after it.
    ''' </summary>
    Private Sub Borrar_Venta()
        cnnBDAvt.ConnectionString = modstrcnnBDAvt
        cnnBDAvt.Open()
        '------------------------------------------
        PBar1.PerformStep()
        '------------------------------------------
        strAvt = "DELETE FROM AvtCta "
        ' strAvt is a shared field, so it has to be set right before each Borrar_Tabla call.
        Borrar_Tabla()
        '------------------------------------------
        strAvt = "DELETE FROM AvtPlu "
        Borrar_Tabla()
        '------------------------------------------
        strAvt = "DELETE FROM AvtPlus "
        Borrar_Tabla()
        '------------------------------------------
        strAvt = "DELETE FROM AvtCat "
        Borrar_Tabla()
        '------------------------------------------
        strAvt = "DELETE FROM AvtVod "
        Borrar_Tabla()
        '------------------------------------------
        strAvt = "DELETE FROM AvtCli "
        Borrar_Tabla()
        '------------------------------------------
        strAvt = "DELETE FROM AvtCpc "
        Borrar_Tabla()
        '------------------------------------------
        strAvt = "DELETE FROM AvtEmp "
        Borrar_Tabla()
        '------------------------------------------
        strAvt = "DELETE FROM AvtTrf "
        Borrar_Tabla()
        '------------------------------------------
        strAvt = "DELETE FROM AvtEys "
        Borrar_Tabla()
        '------------------------------------------
        'Tablas nuevas para el Ticket
        strAvt = "DELETE FROM AvtPlt "
        Borrar_Tabla()
        '------------------------------------------
        strAvt = "DELETE FROM AvtOrd "
        Borrar_Tabla()
        '------------------------------------------
        strAvt = "DELETE FROM AvtAnt "
        Borrar_Tabla()
        '------------------------------------------
        strAvt = "DELETE FROM AvtAn0 "
        Borrar_Tabla()
        '------------------------------------------
        strAvt = "DELETE FROM AvtSa0 "
        Borrar_Tabla()
        '------------------------------------------
        strAvt = "DELETE FROM AvtAn1 "
        Borrar_Tabla()
        '------------------------------------------
        strAvt = "DELETE FROM AvtAn9 "
        Borrar_Tabla()
        '------------------------------------------
        strAvt = "DELETE FROM AvtSpl "
        Borrar_Tabla()
        '------------------------------------------
        strAvt = "DELETE FROM AvtOr1 "
        Borrar_Tabla()
        '------------------------------------------
        strAvt = "DELETE FROM AvtDsc "
        Borrar_Tabla()
        cnnBDAvt.Close()
        cnnBDAvt.Dispose()
    End Sub

    ''' <summary>
    ''' Runs the statement in strAvt through Actualiza_datos2, with cnnBDAvt already opened by the
    ''' caller. An exception is shown in mode 0 and logged in modes 1 and 2, and is not rethrown.
    ''' </summary>
    Private Sub Borrar_Tabla()

        Try
            ' The DELETE is stored as the adapter's InsertCommand, and its text is also copied to
            ' strDatos.
            dapAvt.InsertCommand = New SqlClient.SqlCommand(strAvt, cnnBDAvt)
            strDatos = strAvt
            Actualiza_datos2()
        Catch ex As Exception
            Select Case mMet
                Case 0
                    MessageBox.Show(ex.Message.ToString)
                Case 1, 2
                    strMsgLog = "Borrar_Tabla - " & strAvt & " - " & ex.Message.ToString
                    Grabar_ErrLog()
            End Select
        Finally
            dapAvt.Dispose()

        End Try
    End Sub

    ''' <summary>
    ''' Runs strDatos on a fresh command and a freshly opened cnnBDAvt, then closes and disposes
    ''' both, even on failure; callers need not open the connection first.
    ''' </summary>
    Private Sub Actualiza_datos()
        Try
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()
            cmdDatos = New SqlClient.SqlCommand(strDatos, cnnBDAvt)
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            Select Case mMet
                Case 0
                    MessageBox.Show(ex.Message.ToString)
                Case 1, 2
                    strMsgLog = "Actualiza_Datos - " & strDatos & " - " & ex.Message.ToString
                    Grabar_ErrLog()
            End Select
        Finally
            cmdDatos.Dispose()
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Extracts only the MDF and LDF entries of the backup into mstrPathAvt. Any error, such as a
    ''' missing or damaged zip, is swallowed here and shows up later as a failed attach.
    ''' </summary>
    Private Sub Descompacta_Bk()
        '------------------------------------------
        PBar1.PerformStep()
        '------------------------------------------
        '---------------------------------------------------------------------------------------
        ' Descomprime el archivo ZIP del respaldo de ventas
        '---------------------------------------------------------------------------------------
        ChDir(mstrPathAvt)                                              ' Cambia la ruta del archivo que se va a descomprimir al nodo para que la extracción se realice en este directorio
        Try
            strZip = mstrPathAvt & "\" & strBKaaaammdd                  ' Archivo de Ventas Zipeadas
            ZipForge1.FileName = strZip
            ZipForge1.OpenArchive(FileMode.Open)
            ZipForge1.BaseDir = mstrPathAvt
            ' Only database files are taken from the archive; every other entry in the zip stays
            ' packed.
            ZipForge1.ExtractFiles("*.MDF")
            ZipForge1.ExtractFiles("*.LDF")
        Catch ex As Exception
        Finally
            ZipForge1.CloseArchive()                                    ' Se cierra el zipeado para poder utilizarlo nuevamente
        End Try

    End Sub


End Class
