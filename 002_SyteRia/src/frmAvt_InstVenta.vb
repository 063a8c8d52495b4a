' Installs one day's sale from its BK backup zip. On load, the form resolves tool paths, shows the
' location and last installed date, and reads the run mode mMet. Mode 0 waits for the user; modes
' 1 and 2 install at once and close. Instalar_Venta builds the zip name from the chosen date,
' backs up and clears working files, finds the zip by office type and connection mode, and copies
' or downloads it and unpacks it. If validation passes it swaps in POS-B and records the sale;
' otherwise it restores the files. Shared fields such as strFue, strDes and bolErrTransf carry
' state between steps, so the call order matters.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports System
Imports System.IO
Imports System.Security

Partial Public Class frmAvt_InstVenta
    Inherits System.Windows.Forms.Form

    'Variables para el sku

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAvt_InstVenta))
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
        Me.dtpFecha.Location = New System.Drawing.Point(104, 26)
        Me.dtpFecha.Name = "dtpFecha"
        Me.dtpFecha.Size = New System.Drawing.Size(112, 29)
        Me.dtpFecha.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.dtpFecha, "Fecha de venta")
        '
        'PBar1
        '
        Me.PBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PBar1.Location = New System.Drawing.Point(0, 217)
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
        Me.lblVta.Location = New System.Drawing.Point(192, 149)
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
        Me.grdCta.Location = New System.Drawing.Point(110, 163)
        Me.grdCta.Name = "grdCta"
        Me.grdCta.ReadOnly = True
        Me.grdCta.Size = New System.Drawing.Size(20, 18)
        Me.grdCta.TabIndex = 58
        Me.grdCta.Visible = False
        '
        'PicLogo
        '
        Me.PicLogo.Image = CType(resources.GetObject("PicLogo.Image"), System.Drawing.Image)
        Me.PicLogo.Location = New System.Drawing.Point(8, 189)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(52, 22)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogo.TabIndex = 215
        Me.PicLogo.TabStop = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(22, 22)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me.IniciarToolStripButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(310, 44)
        Me.ToolStrip1.TabIndex = 218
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
        'frmAvt_InstVenta
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(310, 233)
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
        Me.Name = "frmAvt_InstVenta"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Instalar Venta - Pos Argus"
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

    Private Sub frmCnt_ManCarVta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Imagen de fondo
        claExhibeLogo.clase_ExhibeLogo()
        PicLogo.Image = claExhibeLogo.clase_imgLogo()

        Msg_Error()
        Rango_Fecha()
        'En la 98 no funciona el Environment.Is64BitOperatingSystem
        strPF = System.Environment.GetEnvironmentVariable("processor_architecture")
        ' When the variable reads AMD64, the tool path is built under the x86 Program Files
        ' folder; any other value, including an unset one, uses the plain Program Files folder.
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
        ' A blank label means the last installed sale is today's; the Closed handler copies this
        ' text into modFechaVta, so the blank is passed on too.
        If modDatVenta = Today.Date Then
            lblVta.Text = ""
        Else
            lblVta.Text = modDatVenta.ToShortDateString
        End If
        modAno = Today.Year.ToString

        ' An empty trimmed location stops the form before the SKU connection string is built or
        ' any install runs.
        If lblLoc.Text = "" Then
            IniciarToolStripButton.Enabled = False
            MessageBox.Show("Debe asignar una localización", "Proceso no autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
            Exit Sub
        End If
        Validar_CarpetaBdrive()
        'Iniciar Los strings del sku
        strBDSku = "Sku"
        ' Pooling is turned off, so each connection on this string opens a new physical
        ' connection.
        strcnnBDSku = "Data Source=" & mUrlSku & _
                    ";User ID=sa;Password=" & modPswSql & _
                    ";Initial Catalog=" & strBDSku & _
                    ";POOLING=FALSE"
        'Para 2000 recibe esta orden
        Control.CheckForIllegalCrossThreadCalls = False
        Dim oResizeForm As New claseResizeForm
        oResizeForm.ResizeForm(Me, mWidht, mHeight)
        Me.CenterToScreen()

        'Exhibir logos y titulo
        Dim vgPicLogo1c As New claseLogoSierra

        vgPicLogo1c.clase_ExhibeLogo()

        Try
            ' Muestra objeto de logo
            PicLogo.Image = vgPicLogo1c.clase_picLogo1c

        Catch ex As Exception

        End Try

        Try
            ' Ícono de logo
            Me.Icon = vgPicLogo1c.clase_icon
        Catch ex As Exception

        End Try

        ' Mode 0 leaves the form for manual use. Modes 1 and 2 default to yesterday, or take
        ' mFechaReporte parsed as an invariant yyyyMMdd string, which must match exactly or
        ' ParseExact throws. They then install and close without user input.
        Select Case mMet
            Case 0
            Case 1, 2
                dtpFecha.Value = Today.AddDays(-1)
                'Si la fecha ya fue enviada por parámetro ponerla
                If (Not String.IsNullOrEmpty(mFechaReporte)) Then
                    Dim fechaDeVenta As Date = Date.ParseExact(mFechaReporte, "yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                    dtpFecha.Value = fechaDeVenta
                End If

                ' intDia is set from the final picker date before Instalar_Venta reads it.
                intDia = dtpFecha.Value.DayOfYear
                Me.Instalar_Venta()
                Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' Publishes the label text, blank or a short date, for callers after the form closes.
    ''' </summary>
    Private Sub frmEys_RegEntSal_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        modFechaVta = lblVta.Text

    End Sub

    Private Sub Instalar_Venta()
        Dim mes As String
        mes = Format(dtpFecha.Value.Month, "00")
        ' Month and day are padded to two digits and the year follows, so month 3 and day 7 give
        ' "0307" plus the four-digit year, and the zip becomes BK0307 followed by that year and
        ' .zip.
        strFechaBk = mes & Format(dtpFecha.Value.Day, "00") & dtpFecha.Value.Year
        strBKmmddaaaa = "BK" & strFechaBk & ".zip"

        'Para el FechaGPOS
        strFechag = Format(dtpFecha.Value.Date, "yyyyMMdd")
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' Three steps match the three PerformStep calls in this method.
        intMax = 3
        Parametros_ProgressBar()
        PBar1.PerformStep()
        Respaldar_archivos()
        PBar1.PerformStep()
        Borrar_archivos()

        ' An empty location or "000" is treated as the head office.
        If modNumLoc = "000" Or modNumLoc = "" Then 'es matriz
            Select Case modCnx
                Case 0, 2
                    ' Character 9 of modVecAvt being "1" selects ZBack2\ZBack on the current drive
                    ' instead of modPathVenta.
                    If Mid(modVecAvt, 9, 1) = "1" Then
                        strFue = Mid(CurDir, 1, 2) & "\BDrive\ZBack2\ZBack\" & strBKmmddaaaa
                    Else
                        strFue = modPathVenta & "\" & strBKmmddaaaa
                    End If

                    Try
                        strDes = mstrPathAvt & "\" & strBKmmddaaaa
                        FileCopy(strFue, strDes)
                    Catch ex As Exception
                    End Try
                ' Connection mode 1 reads from the SQL server's c share; strSelCarp "0" picks
                ' ZBack, any other value ZBack2\ZBack.
                Case 1
                    If strSelCarp = "0" Then 'ZBAck
                        strFue = "\\" & modNomSvrSql & "\c\BDrive\ZBack\" & strBKmmddaaaa
                    Else 'ZBack2\ZBack
                        strFue = "\\" & modNomSvrSql & "\c\BDrive\ZBack2\ZBack\" & strBKmmddaaaa
                    End If
                    Try
                        strDes = mstrPathAvt & "\" & strBKmmddaaaa
                        FileCopy(strFue, strDes)
                    Catch ex As Exception
                    End Try
            End Select
        Else 'es sucursal
            ' For a branch, this block only sets strFue and strDes; the copy happens after the
            ' existence check below.
            Select Case modCnx
                Case 0, 2
                    If Mid(modVecAvt, 9, 1) = "1" Then
                        strFue = Mid(CurDir, 1, 2) & "\BDrive\ZBack2\ZBack\" & strBKmmddaaaa
                    Else
                        ' Character 29 being "1" appends the location number to modPathVenta,
                        ' giving one folder per branch.
                        If Mid(modVecAvt, 29, 1) = "1" Then 'Carpeta por sucursal
                            strFue = modPathVenta & modNumLoc & "\" & strBKmmddaaaa
                        Else
                            strFue = modPathVenta & "\" & strBKmmddaaaa
                        End If
                    End If
                    Try
                        strDes = mstrPathAvt & "\" & strBKmmddaaaa
                    Catch ex As Exception
                    End Try
                Case 1
                    If strSelCarp = "0" Then 'ZBAck
                        strFue = "\\" & modNomSvrSql & "\c\BDrive\ZBack\" & strBKmmddaaaa
                    Else 'ZBack2\ZBack
                        strFue = "\\" & modNomSvrSql & "\c\BDrive\ZBack2\ZBack\" & strBKmmddaaaa
                    End If
                    Try
                        strDes = mstrPathAvt & "\" & strBKmmddaaaa
                    Catch ex As Exception
                    End Try
            End Select
        End If

        ' With character 10 set, the source zip is deleted, so the existence check fails and the
        ' zip is fetched through Traer_archivos when a URL is configured.
        If Mid(modVecAvt, 10, 1) = "1" Then
            Try
                Kill(strFue)
            Catch ex As Exception
            End Try
        End If

        ' With no local file and an empty modPathUrl, nothing is fetched and the validation below
        ' decides the outcome.
        If Not File.Exists(strFue) Then '-> No existe, verifica el FTP.
            If Len(modPathUrl.Trim) <> 0 Then
                Traer_archivos()
            End If
        Else
            Try
                FileCopy(strFue, strDes)
            Catch ex As Exception
            End Try
        End If
        PBar1.PerformStep()
        Descompacta_Bk()

        PBar1.Visible = False
        ' bolErrTransf selects the success or restore path and also sets mbolExtisteVta.
        If Valida_archivosTrfAvt() Then '-> Valida que los archivos almenos existan
            bolErrTransf = False
            Respaldar_PosB()
            Crear_AscB()
            Registrar_Venta()
            Verificar_973()
            Verificar_971()
            ChDir(mstrPathAvt)
            Restaurar_PosB()
        Else
            bolErrTransf = True
        End If
        ' RepVtaEmp muestra y envía los reportes sólo si la venta quedó instalada.
        mbolExtisteVta = Not bolErrTransf

        If Not bolErrTransf Then
            Leer_Encabezados()
            Grabar_parametros()
            strTipo = "A"
            strActividad = "Proceso automático: Instalar día  " + dtpFecha.Value.ToShortDateString
            Registra_seguridad()
            Select Case mMet
                Case 0
                    ' Only mode 0 shows a message and updates modDatVenta; modes 1 and 2 stay
                    ' silent.
                    MessageBox.Show("Venta del dia " & dtpFecha.Value.ToShortDateString & " instalada", "Satus", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    modDatVenta = dtpFecha.Value.Date
                Case 1
                Case 2
            End Select

            Me.Close()
        Else
            ' On failure the working files and POS-B are put back, and only mode 0 reports the
            ' error.
            Restaurar_archivos() '-> No valida los archivos y los regresa
            Restaurar_PosB()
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
    ''' Keeps the current POS-B pair as BakPOS-B copies, deletes the originals, then copies the new
    ''' pair from TrfAvt. Each step swallows its own error, so a missing file does not stop the next
    ''' step.
    ''' </summary>
    Private Sub Respaldar_PosB()
        'Para respaldar los archivos de POS-B
        ChDir(strPathPos)

        Try
            ' Kill uses names relative to strPathPos, the \POS folder on the current drive that the
            ' copies use too.
            Kill("BakPOS-B")
        Catch ex As Exception
        End Try
        Try
            Kill("BakPOS-B.XXX")
        Catch ex As Exception
        End Try
        Try
            ' Mid(CurDir, 1, 2) takes the drive prefix, such as "C:", of the folder just entered,
            ' so the POS paths point to that drive.
            strFue = Mid(CurDir, 1, 2) & "\POS\POS-B"
            strDes = Mid(CurDir, 1, 2) & "\POS\BakPOS-B"
            FileCopy(strFue, strDes)
        Catch ex As Exception
        End Try
        Try
            strFue = Mid(CurDir, 1, 2) & "\POS\POS-B.xxx"
            strDes = Mid(CurDir, 1, 2) & "\POS\BakPOS-B.xxx"
            FileCopy(strFue, strDes)
        Catch ex As Exception
        End Try
        Try
            Kill("POS-B")
        Catch ex As Exception
        End Try
        Try
            Kill("POS-B.XXX")
        Catch ex As Exception
        End Try
        ' Changing into mstrPathAvt makes the TrfAvt source paths use that folder's drive, while
        ' the POS destination uses the same prefix.
        ChDir(mstrPathAvt)
        Try
            strFue = Mid(CurDir, 1, 2) & "\TrfAvt\POS-B"
            strDes = Mid(CurDir, 1, 2) & "\POS\POS-B"
            FileCopy(strFue, strDes)
        Catch ex As Exception
        End Try
        Try
            strFue = Mid(CurDir, 1, 2) & "\TrfAvt\POS-B.XXX"
            strDes = Mid(CurDir, 1, 2) & "\POS\POS-B.XXX"
            FileCopy(strFue, strDes)
        Catch ex As Exception
        End Try
    End Sub
End Class
