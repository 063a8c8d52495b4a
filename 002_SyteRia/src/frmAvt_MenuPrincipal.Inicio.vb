' Starts the sales-analysis menu. Load runs a chain of checks in order: single instance, utility
' key, the ss.dat password, date format, security database, license files, network card license
' and license authorization. It closes the form at the first check that fails. Only when every
' check passes does Iniciar_Sesion show the login dialog, load the user's options, test the sales
' database, write the entry to the security log, and load parameters and paths into Module1's
' globals. Define_conexion builds the connection strings and status bar texts from the Avt.cfg
' values read through claseLicenciamiento. The menu handlers open their forms as dialogs through
' Mostrar_Consulta.
Imports System.IO
Imports System.Environment

' El arranque del menú: las validaciones de la licencia, la entrada del usuario y los parámetros.
Partial Public Class frmAvt_MenuPrincipal
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' MainMenu1 está vacío (el menú es MenuStrip1). Mono lo pega a la ventana después de Load y
        ' falla si Load ya la cerró.
        Me.Menu = Nothing
    End Sub

    ''' <summary>
    ''' Every failed check closes the form and leaves Load at once, so each later step can rely on
    ''' the earlier ones having passed. Leer_Opc must come first because it sets the folders and
    ''' Avt.cfg values that the later steps join into paths. Define_conexion must come before any
    ''' database test.
    ''' </summary>
    Private Sub frmAvt_MenuPrincipal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Leer_Opc()

        ' When this marker file exists in strPathDocs, the single-instance check is skipped and
        ' several copies may run together.
        If Not File.Exists(strPathDocs + "\norvalia.txt") Then
            ' Otra copia en ejecución: GetProcessesByName también devuelve este proceso.
            If Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName).Length > 1 Then
                Beep()
                MessageBox.Show("Este sistema ya está en ejecución...", "Análisis de Ventas", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Close()
                Exit Sub
            End If
        End If

        ' strPF first receives the architecture name and is then overwritten with a Program Files
        ' folder. A 64-bit process (AMD64) gets the x86 folder; any other value gets the plain
        ' one. A 32-bit process on 64-bit Windows reports x86 here, so it also gets programfiles.
        strPF = GetEnvironmentVariable("processor_architecture")
        If strPF = "AMD64" Then
            strPF = GetEnvironmentVariable("programfiles(x86)")
        Else
            strPF = GetEnvironmentVariable("programfiles")
        End If

        ' The validation reports through the global mBolValUtiKeyDoc, and a True value closes the
        ' menu.
        claValUtiKeyDoc.ValidarUtiKeyDoc()
        If mBolValUtiKeyDoc Then
            Close()
            Exit Sub
        End If

        InstServSierra.Instalar_ServicioSierra()

        mPathUrl = "http://" + mSvr

        ' Leer_SsDat fills mPswUsr. The test below needs both the file at strPathSsDat and a
        ' non-empty password, and OrElse tests the password only when the file exists.
        Leer_SsDat()

        ' Unlike Leer_SsDat, which always uses programfiles, this path uses strPF, which is the
        ' x86 folder on AMD64. strDirUtiSs is joined with +, so it must start and end with a
        ' backslash.
        strPathSsDat = strPF + strDirUtiSs + "ss.dat"

        If Not File.Exists(strPathSsDat) OrElse mPswUsr = "" Then
            Beep()
            MessageBox.Show("No localizó el archivo ss.dat" & Chr(13) & "Comuniquese a Norvalia...", "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Close()
            Exit Sub
        End If

        windir = GetEnvironmentVariable("windir")
        strVerSO = OSVersion.Version.Major
        modVectorAnos = Space(200)

        ' PruebaConexion_BDSeg, below, needs the modstrCnnBDSEG string that Define_conexion builds
        ' here.
        Define_conexion()

        ' The date-format check answers through its bolAutorizaFecha property, which is copied to
        ' bolAutorizafecha before being tested.
        claValFormatoFecha.ValidaFormatoFecha()
        bolAutorizafecha = claValFormatoFecha.bolAutorizaFecha
        If Not bolAutorizafecha Then
            Close()
            Exit Sub
        End If

        ' The three empty arguments are ignored by PruebaConexion_BDSeg. A non-empty return is the
        ' exception text, meaning the security database could not be opened.
        If PruebaConexion_BDSeg("", "", "") <> "" Then
            modAccesoAutorizado = False
            Beep()
            MessageBox.Show("No hay conexión a la base de Datos de Seguridad..." & Chr(13) & "Comuniquese a Norvalia...", "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Close()
            Exit Sub
        End If

        Carga_ParametrosImagenes()

        ' Leer_LicenciaTemporal sets modClaveLicencia, which Leer_Licencia_SSkey uses to name the
        ' SS<clave>.key file, so these two calls must stay in this order. Only mExisteLicSs stops
        ' the start; an error in the temporary license shows a message and the start continues.
        Leer_LicenciaTemporal()
        Leer_Licencia_SSkey()
        If mExisteLicSs = False Then
            Close()
            Exit Sub
        End If

        claLeerSSkey.LeerSSkey()
        ' modAutorizaciones was already read from the key, and it is assigned again here from
        ' strAutorizacionesSS, the same 50 characters starting at position 103.
        modAutorizaciones = strAutorizacionesSS
        InstalaLicencia.Instala_licencia()

        ' La licencia de la tarjeta de red debe ser la autorizada en la llave.
        claLeerLicmacAdr.Leer_LicenciaMac()
        ' mLicAutPc holds positions 710-715 of the key line, and mLicPc holds the last six
        ' characters of the first adapter's physical address. They must be equal as text; for
        ' example, a key with 4A5B6C passes only on a PC whose first adapter ends in 4A5B6C.
        If mLicPc <> mLicAutPc Then
            Close()
            Exit Sub
        End If
        Leer_mLicPc()
        sbaPrincipal.Panels(6).Text = mLicPc

        ' modAutorizaCicencia is reset first so it stays False if the license is refused. Before
        ' the decision, claLic receives the key, company name and code from the temporary license,
        ' plus the system number.
        modAutorizaLicencia = False
        claLic.ClaveLicencia = modClaveLicencia
        claLic.NombreFiscal = modNombreEmpresa
        claLic.Codigo = modCodigo
        claLic.Sistema = modSistema
        claLic.Autoriza_Licencia()
        bolAutorizaLicencia = claLic.bolAutorizaLicencia
        ' A refused license also clears modAccesoAutorizado before the form closes.
        If bolAutorizaLicencia = False Then
            modAccesoAutorizado = False
            Close()
            Exit Sub
        End If
        ' Both global flags are set only after every check above has passed.
        modAutorizaLicencia = True
        mSistemaAutorizado = True
        sbaPrincipal.Panels(0).Text = modClaveLicencia
        sbaPrincipal.Panels(1).Text = modNombreEmpresa

        Iniciar_Sesion()
    End Sub

    ''' <summary>
    ''' Lo que sigue a la licencia: la entrada del usuario, sus opciones, la base de ventas y los
    ''' parámetros. El menú queda abierto (mMet 0).
    ''' </summary>
    Private Sub Iniciar_Sesion()
        frmAcceso = New frmAvt_Acceso
        ' Any result other than OK, including closing the dialog with its close box, closes the
        ' menu.
        If frmAcceso.ShowDialog() <> DialogResult.OK Then
            Close()
            Exit Sub
        End If

        ' strUsuarioSistema joins the user key and the system number; for example, user ABC on
        ' system 1 gives ABC1. It is set before Leer_Opciones runs.
        strUsuarioSistema = modClaveUsuario & modSistema
        Leer_Opciones()
        ' An intOpc still at 0 after Leer_Opciones means the user has no options assigned, and the
        ' menu closes.
        If intOpc = 0 Then
            MessageBox.Show("No tiene opciones asignadas." & Chr(13) & "El supervisor debe autorizarle opciones, " & Chr(13) & "en el Sistema de Seguridad.", "Status", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Close()
            Exit Sub
        End If
        modNombreUsuarioAcceso = strNombre
        sbaPrincipal.Panels(2).Text = modClaveUsuarioAcceso
        sbaPrincipal.Panels(3).Text = modNombreUsuarioAcceso

        Autoriza_Opciones()

        Leer_VectorAnos()
        ' strVectorAnos holds one 4-character year per system, in system order: system 1 uses
        ' characters 1-4 and system 2 uses characters 5-8. With modSistema = 1 the start is 4*0+1
        ' = 1.
        modAno = Mid(strVectorAnos, 4 * (modSistema - 1) + 1, 4)

        ' The message window stays up during the connection test and AutVerAvt, and it is closed
        ' on both the failure path and the success path.
        frmMsgConecSql.Show("Conectando a la base de datos de ventas...")
        If PruebaConexion_BDAvt("", "", "") <> "" Then
            frmMsgConecSql.Close()
            modAccesoAutorizado = False
            Close()
            Exit Sub
        End If
        ActualizaBDAvt.AutVerAvt(modstrcnnBDAvt)
        frmMsgConecSql.Close()

        ' Registra_seguridad reads the globals strTipo and strActividad, so both must be set
        ' before the call. An Internet connection (modCnx 2) logs "Entradas" instead of "Entrada".
        strTipo = "E"
        If modCnx = 2 Then
            strActividad = "Entradas"
        Else
            strActividad = "Entrada"
        End If
        Registra_seguridad()
        modAccesoAutorizado = True

        Leer_Parametros()
        ' These steps run after Leer_Parametros and use modDatVenta and modVecAvt. modMesOpe is
        ' the two-digit month; for example, a sale on the 15th of July gives "07".
        modMesOpe = Format(modDatVenta, "MM")
        Nombre_Mes()
        Calcular_UltDia()
        Asignar_Path()
        lblNomMes.Text = modNomMes
        lblVta.Text = modDatVenta.ToShortDateString
        lblLoc.Text = modNumLoc.Trim
        lblNomLoc.Text = modNomLoc.Trim
    End Sub

    Private Sub InstalarVentasToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InstalarVentasToolStripMenuItem.Click, InstalarVentaToolStripMenuItem1.Click
        ' Bandera 22: punto de venta SiePdv (respaldo de su base de datos); si no, los archivos del POS.
        If Mid(modVecAvt, 22, 1) = "1" Then
            Mostrar_Consulta(New frmAvt_InstVenta2)
        Else
            Mostrar_Consulta(New frmAvt_InstVenta)
        End If
    End Sub

    Private Sub ExportarPagosEnDólaresToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportarPagosEnDólaresToolStripMenuItem.Click
        ' mTipRep 1: sólo los cobros en dólares (plu 91102), que se imprimen como reporte 88.
        mTipRep = 1
        Enviar_Dolares()
    End Sub

    Private Sub CalculadoraToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalculadoraToolStripMenuItem.Click
        ' strDirUti is joined before a literal that starts with a backslash, so unlike DirUtiSs it
        ' must not end with one.
        strPathCalc = strPF + strDirUti + "\Utilerias de Base de Datos SQL\Calc.exe"
        Try
            ' If the program is missing, the exception message is shown instead of ending the
            ' menu.
            Process.Start(strPathCalc)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves two menu items. The sender picks the PDF, and both PDFs are taken from
    ''' the same documentation folder.
    ''' </summary>
    Private Sub ManualDelusuarioToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManualDelusuarioToolStripMenuItem1.Click, ManualDeactualizacionesToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        If sender Is ManualDelusuarioToolStripMenuItem1 Then
            modManualSis = "Man_AuditoriaDeVentas.pdf"
        Else
            modManualSis = "Man_Actualizaciones.pdf"
        End If
        ' Proc_ManualUsuario trims this leading slash before combining the path with the program's
        ' own folder, so the manual is looked up under that folder.
        modPathMan = "/NorvaliaDocumentacion/Norvalia/Manuales/Software/Ventas/"
        ' Errors from opening the viewer are ignored, and the cursor is restored either way.
        Try
            claManUsu.Proc_ManualUsuario()
        Catch ex As Exception
        End Try
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Abre una consulta como diálogo, con modRep ya asignado, y la libera al cerrarla.
    ''' </summary>
    Private Sub Mostrar_Consulta(ByVal frmCon As Form)
        Cursor.Current = Cursors.WaitCursor
        frmCon.ShowDialog()
        ' A form shown with ShowDialog is not disposed when it closes, so it is released here.
        frmCon.Dispose()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Modo interactivo, número de sistema, carpetas y opciones del archivo de configuración Avt.cfg.
    ''' </summary>
    Private Sub Leer_Opc()
        ' mMet 0 marks the interactive menu. The same folders and Avt.cfg values are set as in the
        ' unattended start, plus intMaxOpc, strClaveAnos and intSegundos.
        mMet = 0
        modSistema = 1
        intMaxOpc = 100
        strClave = "0001"
        strClaveAnos = "0001"
        intSegundos = 10
        strPathDocs = Mid(CurDir(), 1, 2) & "\SierraDocs"
        strDirSie = Leer_Config("DirSie")
        strDirUti = Leer_Config("DirUti")
        strDirUtiSs = Leer_Config("DirUtiSs")
        mSvr = Leer_Config("Svr")
        modPathImag = strPathDocs & "\Imag"
        modPathLics = Mid(CurDir(), 1, 2) & "\WinLic"
        mstrPathAvt = Mid(CurDir(), 1, 2) & "\TrfAvt"
    End Sub

    Private Sub Grabar_ErrLog()
        Dim file As System.IO.StreamWriter
        ' OpenTextFileWriter with True appends to the file. Each line starts with the time, with
        ' the month name in upper case, followed by strMsgLog.
        file = My.Computer.FileSystem.OpenTextFileWriter(Mid(CurDir, 1, 2) & "\SierraDocs\Bitacoras\Bitacora_Avt.log", True)
        file.WriteLine(Format(Now, "dd-MMM-yyyy  HH:mm:ss  ").ToUpper & strMsgLog)
        file.Close()
    End Sub

    ''' <summary>
    ''' La fecha de la venta instalada (AvtPrm_UltFec) en strFechaVta.
    ''' </summary>
    Private Sub Leer_FechaVenta()
        cnnBDAvt.ConnectionString = modstrcnnBDAvt
        cnnBDAvt.Open()
        cmdAvt = New SqlClient.SqlCommand("SELECT AvtPrm_UltFec FROM AvtPrm WHERE AvtPrm_Cve = @Cve", cnnBDAvt)
        ' strClave, set to 0001 by Leer_Opc, selects the AvtPrm row. The date is kept as
        ' short-date text in the current culture's format.
        cmdAvt.Parameters.AddWithValue("@Cve", strClave)
        strFechaVta = CDate(cmdAvt.ExecuteScalar()).ToShortDateString
        cnnBDAvt.Close()
    End Sub

    ''' <summary>
    ''' Los descuentos por plu (vwDsc) en davIns.
    ''' </summary>
    Private Sub Leer_Dsc()
        ' Fill opens and closes its own connection from the string. davIns is the loaded table's
        ' default view, so filters and sorts set on it later need no reload.
        dapIns = New SqlClient.SqlDataAdapter("SELECT * FROM vwDsc", modstrcnnBDAvt)
        dasIns = New DataSet
        dapIns.Fill(dasIns, "vwDsc")
        davIns = dasIns.Tables("vwDsc").DefaultView
    End Sub

    ''' <summary>
    ''' Tests the form's cnnBDSEG by opening it, then closing and disposing it in Finally, so the
    ''' connection never stays open. The result is "" on success or when the connection was already
    ''' open. Otherwise it shows a message box and returns the exception text. The three parameters
    ''' are not used.
    ''' </summary>
    Public Function PruebaConexion_BDSeg(Optional ByVal UserName As String = "", Optional ByVal Password As String = "", Optional ByVal DataSource As String = "") As String
        If (cnnBDSEG.State <> ConnectionState.Open) Then
            Try
                cnnBDSEG.ConnectionString = modstrCnnBDSEG
                cnnBDSEG.Open()
                Return ""

            Catch ex As Exception
                MessageBox.Show("No puede abrir la Base de Datos " & vbCr & cnnBDSEG.Database, "Error...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Finally still runs after this Return, so the connection is closed and disposed
                ' on failure too.
                Return ex.Message
            Finally
                cnnBDSEG.Close()
                cnnBDSEG.Dispose()
            End Try
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Uses the same open-close-dispose test for the sales database, but the message box shows the
    ''' exception text itself.
    ''' </summary>
    Public Function PruebaConexion_BDAvt(Optional ByVal UserName As String = "", Optional ByVal Password As String = "", Optional ByVal DataSource As String = "") As String
        If (cnnBDAvt.State <> ConnectionState.Open) Then
            Try
                cnnBDAvt.ConnectionString = modstrcnnBDAvt
                cnnBDAvt.Open()
                Return ""

            Catch ex As Exception
                MessageBox.Show(ex.Message, "Error...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return ex.Message
            Finally
                cnnBDAvt.Close()
                cnnBDAvt.Dispose()
            End Try
        End If
        Return ""
    End Function

    Private Sub Define_conexion()
        Me.claLic.Leer_servidor()

        modstrBDSEG = "BDSeg"
        ' Both strings log in as sa with the password from Avt.cfg and set POOLING=FALSE, so each
        ' Open makes a new physical connection and each Close ends it. For example, Servidor=SRV1
        ' gives Data Source=SRV1.
        modstrCnnBDSEG = "Data Source=" & modSvrSql & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & modstrBDSEG & ";POOLING=FALSE"

        modstrBDAvt = "BDAvt"
        modstrcnnBDAvt = "Data Source=" & modSvrSql & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & modstrBDAvt & ";POOLING=FALSE"

        ' Asigna_modCnx must run after Leer_servidor, which loads modAccBD, and before the panels
        ' are set, because it fills strNomSvr.
        Asigna_modCnx()

        sbaPrincipal.Panels(4).Text = strNomSvr
        sbaPrincipal.Panels(5).Text = modSvrSql
    End Sub

    Private Sub Asigna_modCnx()
        ' Only these three exact codes are recognized. Any other value, including an empty AccBD,
        ' counts as a local connection (modCnx 0).
        Select Case modAccBD
            Case "010010"
                modCnx = 0
                strNomSvr = "Local"
            Case "010110"
                modCnx = 1
                strNomSvr = "Red"
            Case "011010"
                modCnx = 2
                strNomSvr = "Internet"
            Case Else
                modCnx = 0
                strNomSvr = "Local"
        End Select
    End Sub

    ''' <summary>
    ''' Reads the AvtLoc row for modNumLoc by column position, so the table's column order is part
    ''' of the contract. Columns 3-7 hold the header data, 12-16 and 23-27 hold the mail addresses,
    ''' 17-20 hold other settings, 21 is an integer and 22 a decimal. Each column has its own Try,
    ''' so a NULL or wrong type blanks only that one value.
    ''' </summary>
    Private Sub Leer_Loc()
        Try
            ' The header fields are reset first so a missing row leaves them empty.
            ' bolExisteRegistro becomes True only after a row has been read.
            bolExisteRegistro = False
            modEmp2 = ""
            modDom2 = ""
            modCol2 = ""
            modCiu2 = ""
            modRfc2 = ""
            cnnBDAvtLoc.ConnectionString = modstrcnnBDAvt
            cnnBDAvtLoc.Open()
            strLoc = "SELECT * FROM AvtLoc WHERE AvtLoc_Cve = " & PreparaStr(modNumLoc)
            cmdLoc = New SqlClient.SqlCommand(strLoc, cnnBDAvtLoc)
            dapLoc.SelectCommand = New SqlClient.SqlCommand(strLoc, cnnBDAvtLoc)
            darLoc = cmdLoc.ExecuteReader
            If darLoc.HasRows Then
                If darLoc.Read Then

                    Try
                        modEmp2 = darLoc.GetString(3).Trim
                    Catch ex As Exception
                        modEmp2 = ""
                    End Try

                    Try
                        modDom2 = darLoc.GetString(4).Trim
                    Catch ex As Exception
                        modDom2 = ""
                    End Try

                    Try
                        modCol2 = darLoc.GetString(5).Trim
                    Catch ex As Exception
                        modCol2 = ""
                    End Try

                    Try
                        modCiu2 = darLoc.GetString(6).Trim
                    Catch ex As Exception
                        modCiu2 = ""
                    End Try

                    Try
                        modRfc2 = darLoc.GetString(7).Trim
                    Catch ex As Exception
                        modRfc2 = ""
                    End Try

                    Try
                        mEma = darLoc.GetString(12).Trim
                    Catch ex As Exception
                        mEma = ""
                    End Try

                    Try
                        mCC = darLoc.GetString(13).Trim
                    Catch ex As Exception
                        mCC = ""
                    End Try

                    Try
                        mCC1 = darLoc.GetString(14).Trim
                    Catch ex As Exception
                        mCC1 = ""
                    End Try

                    Try
                        mCC2 = darLoc.GetString(15).Trim
                    Catch ex As Exception
                        mCC2 = ""
                    End Try

                    Try
                        mCC3 = darLoc.GetString(16).Trim
                    Catch ex As Exception
                        mCC3 = ""
                    End Try

                    ' modEmp0 reuses the trimmed name, while the fields below are read again
                    ' without Trim, so the 0 set keeps any padding the columns have.
                    modEmp0 = modEmp2

                    Try
                        modDom0 = darLoc.GetString(4)
                    Catch ex As Exception
                        modDom0 = ""
                    End Try

                    Try
                        modCol0 = darLoc.GetString(5)
                    Catch ex As Exception
                        modCol0 = ""
                    End Try

                    Try
                        modCiu0 = darLoc.GetString(6)
                    Catch ex As Exception
                        modCiu0 = ""
                    End Try

                    Try
                        modRfc0 = darLoc.GetString(7)
                    Catch ex As Exception
                        modRfc0 = ""
                    End Try

                    Try
                        mPropInc = darLoc.GetString(17).Trim
                    Catch ex As Exception
                        mPropInc = ""
                    End Try

                    Try
                        strNomUsr = darLoc.GetString(18).Trim
                    Catch ex As Exception
                        strNomUsr = ""
                    End Try

                    Try
                        strPswUsr = darLoc.GetString(19).Trim
                    Catch ex As Exception
                        strPswUsr = ""
                    End Try

                    Try
                        strCodCom = darLoc.GetString(20).Trim
                    Catch ex As Exception
                        strCodCom = ""
                    End Try

                    Try
                        mintBco = darLoc.GetInt32(21)
                    Catch ex As Exception
                        mintBco = 0
                    End Try

                    Try
                        decMonMax = darLoc.GetDecimal(22)
                    Catch ex As Exception
                        decMonMax = 0
                    End Try

                    Try
                        mEma1 = darLoc.GetString(23).Trim
                    Catch ex As Exception
                        mEma1 = ""
                    End Try

                    Try
                        mEma2 = darLoc.GetString(24).Trim
                    Catch ex As Exception
                        mEma2 = ""
                    End Try

                    Try
                        mEma3 = darLoc.GetString(25).Trim
                    Catch ex As Exception
                        mEma3 = ""
                    End Try

                    Try
                        mEma4 = darLoc.GetString(26).Trim
                    Catch ex As Exception
                        mEma4 = ""
                    End Try

                    Try
                        mEma5 = darLoc.GetString(27).Trim
                    Catch ex As Exception
                        mEma5 = ""
                    End Try

                    bolExisteRegistro = True

                End If
            End If
            ' Exit Sub inside Try still runs Finally, which releases the reader, commands and
            ' connection.
            Exit Sub
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdLoc.Dispose()
            dapLoc.Dispose()
            If darLoc IsNot Nothing Then darLoc.Close()
            cnnBDAvtLoc.Close()
            cnnBDAvtLoc.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Reads the first line of SS000000.key in the WinLic folder of the current drive and decrypts
    ''' it. The text is split at fixed positions: 1-6 is the license key, 7-86 the company name and
    ''' 87-94 the code. An error shows a message, and the globals keep their previous values.
    ''' </summary>
    Private Sub Leer_LicenciaTemporal()
        strLicencia = Mid$(CurDir, 1, 2) & "\WinLic\SS000000.key"
        Try
            objStreamReader = New System.IO.StreamReader(strLicencia)
            strLinea = objStreamReader.ReadLine()
            objDesencriptado = FuncCls.DecryptPassword(strLinea)
            strLinea = objDesencriptado.ToString
            modClaveLicencia = Mid(strLinea, 1, 6).Trim
            modNombreEmpresa = Mid(strLinea, 7, 80).Trim
            modCodigo = Mid(strLinea, 87, 8).Trim
            objStreamReader.Close()
        Catch ex As Exception
            objStreamReader.Close()
            MessageBox.Show(ex.Message.ToString & Chr(13) & "Licencia temporal.", "Acceso no autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The key file is named after the license key from the temporary license; for example, 123456
    ''' gives SS123456.key in modPathLics. The decrypted line is cut at fixed positions, and some
    ''' fields are stored in two globals. Mid returns "" past the end of the text, so a short line
    ''' still sets mExisteLicSs to True; only an exception sets it to False.
    ''' </summary>
    Private Sub Leer_Licencia_SSkey()
        strClaveLicencia = modClaveLicencia
        strLicencia = modPathLics & "\SS" & strClaveLicencia & ".key"
        Try
            objStreamReader = New System.IO.StreamReader(strLicencia)
            strLinea = objStreamReader.ReadLine()
            objDesencriptado = FuncCls.DecryptPassword(strLinea)
            strLinea = objDesencriptado.ToString
            strLicenciaSS = Mid(strLinea, 1, 6).Trim
            strNombreFiscalSS = Mid(strLinea, 7, 80).Trim
            strCodigoSS = Mid(strLinea, 87, 8).Trim
            strClaveSS = Mid(strLinea, 95, 8).Trim
            strAutorizacionesSS = Mid(strLinea, 103, 50).Trim
            strStatusPruebaSS = Mid(strLinea, 153, 50).Trim
            strFechaPruebaSS = Mid(strLinea, 203, 500).Trim
            strNumeroAutSS = Mid(strLinea, 703, 2).Trim
            strNumeroStaSS = Mid(strLinea, 705, 2).Trim
            ' The same six characters go to mLicAutPc, which Load compares with the adapter
            ' license, and to modLicPc.
            mLicAutPc = Mid(strLinea, 710, 6).Trim
            modLicPc = Mid(strLinea, 710, 6).Trim
            modAutorizaciones = Mid(strLinea, 103, 50).Trim
            modAutorizacionesDemo = Mid(strLinea, 153, 50).Trim
            modCnr = Mid(strLinea, 707, 3).Trim
            mCod = Mid(strLinea, 87, 8).Trim
            mCve = Mid(strLinea, 95, 8).Trim
            objStreamReader.Close()
            mExisteLicSs = True
        Catch ex As Exception
            mExisteLicSs = False
            MessageBox.Show(ex.Message.ToString, "Acceso no autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
