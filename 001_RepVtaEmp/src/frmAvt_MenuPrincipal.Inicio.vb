' Runs the main menu form's start-up as an unattended run. On Load it checks for another running
' copy, then the environment, the data file, the security database and the license, in a fixed
' order, and closes the form at the first failed check. When every check passes, Iniciar_Sesion
' loads the options and the years vector and opens the sales database. It then logs an entry, sets
' paths and dates, runs the installation dialog for the previous day and then the report dialogs,
' mailing each report when its flag in modVecAvt allows. Steps share module-level fields that each
' one sets for the next, so the call order matters, and the Closed handler logs an exit only when
' access was authorized.
Option Strict Off
Option Explicit On 

Imports System.IO
Imports System.Environment
Imports System.Data.SqlClient
Imports System.Data
Imports System.Text
Imports System.Object
Imports System.Math
Imports System.Diagnostics.Process

Namespace RepVtaEmp
Partial Public Class frmAvt_MenuPrincipal
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Every failed check calls Close and then Exit Sub, since Close inside Load does not end this
    ''' method. Later steps use fields set by earlier ones, such as strPF before the ss.dat path and
    ''' Define_conexion before the security database test.
    ''' </summary>
    Private Sub frmAvt_MenuPrincipal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Leer_Opc()

        ' When this text file exists in strPathDocs, the single-instance test is skipped and
        ' several copies may run.
        If Not File.Exists(strPathDocs + "\norvalia.txt") Then
            Dim proProcessNames As Process
            Dim vecProcessNames() As Process, strNombreProceso As String

            ' GetProcessesByName also returns this process, so a length above one means another
            ' process with the same name is running.
            strNombreProceso = proProcessNames.GetCurrentProcess.ProcessName
            vecProcessNames = proProcessNames.GetProcessesByName(strNombreProceso)
            If vecProcessNames.Length > 1 Then
                Beep()
                MessageBox.Show("Este sistema ya está en ejecución...", "Análisis de Ventas", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Close()
                Exit Sub
            End If
        End If

        ' PROCESSOR_ARCHITECTURE is AMD64 in a 64-bit process, and then the 32-bit Program Files
        ' folder is chosen. strPF prefixes every installed path built below.
        strPF = GetEnvironmentVariable("processor_architecture")
        If strPF = "AMD64" Then
            strPF = GetEnvironmentVariable("programfiles(x86)")
        Else
            strPF = GetEnvironmentVariable("programfiles")
        End If

        ' If mBolValUtiKeyDoc is True after validation, start-up ends.
        claValUtiKeyDoc.ValidarUtiKeyDoc()
        If mBolValUtiKeyDoc Then
            Close()
            Exit Sub
        End If

        InstServSierra.Instalar_ServicioSierra()

        mPathUrl = "http://" + mSvr

        Leer_SsDat()

        ' strPF has no trailing separator, so strDirUtiSs must begin and end with one for this to
        ' form a valid path to ss.dat.
        strPathSsDat = strPF + strDirUtiSs + "ss.dat"

        If Not File.Exists(strPathSsDat) Then
            Beep()
            MessageBox.Show("No localizó el archivo ss.dat" & Chr(13) & "Comuniquese a Norvalia...", "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Close()
            Exit Sub
        Else
            ' A missing file and an empty mPswUsr after Leer_SsDat show the same message, and both
            ' end start-up.
            If mPswUsr = "" Then
                Beep()
                MessageBox.Show("No localizó el archivo ss.dat" & Chr(13) & "Comuniquese a Norvalia...", "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Close()
                Exit Sub
            End If
        End If

        windir = GetEnvironmentVariable("windir")

        ' Only the major version is kept; Leer_mLicPc compares it with 6 to decide on a second
        ' address lookup.
        strVerSO = OSVersion.Version.Major

        ' strClaveAnos is the key Leer_VectorAnos looks up in SegAnos. modVectorAnos holds 200
        ' spaces until that read replaces it.
        strClaveAnos = "0001"

        modVectorAnos = Space(200)

        Define_conexion()

        claValFormatoFecha.ValidaFormatoFecha()
        bolAutorizafecha = claValFormatoFecha.bolAutorizaFecha

        If Not bolAutorizafecha Then
            Close()
            Exit Sub
        End If


        ' Any non-empty text returned by PruebaConexion_BDSeg counts as a failure.
        ' modAccesoAutorizado stays False, so the Closed handler writes no exit record.
        If PruebaConexion_BDSeg("", "", "") <> "" Then
            modAccesoAutorizado = False
            Beep()
            MessageBox.Show("No hay conexión a la base de Datos de Seguridad..." & Chr(13) & "Comuniquese a Norvalia...", "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Close()
            Exit Sub
        End If

        Carga_ParametrosImagenes()

        Leer_LicenciaTemporal()

        Leer_Licencia_SSkey()

        If mExisteLicSs = False Then
            Close()
            Exit Sub
        Else
            ' strKey joins the license key and the PC license with an underscore; for example, K1
            ' and P7 give K1_P7.
            strKey = modClaveLicencia + "_" + modLicPc

            claLeerSSkey.LeerSSkey()

            modAutorizaciones = strAutorizacionesSS

            If modCnx <> 2 Then
            End If

            InstalaLicencia.Instala_licencia()

            strCnx = modCnx

            mSta = "1"

            If mSta = "0" Then
                MessageBox.Show("Su licencia no está activa." & Chr(13) & "Comuniquese a Norvalia...", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Close()
                Exit Sub
            Else
                modCnx = strCnx

                ' The six-character code in modAccBD picks the connection mode used later for the
                ' activity text and the PDF path. Any code not listed falls back to mode 0.
                Select Case modAccBD
                    Case "010010"
                        modCnx = 0
                    Case "010110"
                        modCnx = 1
                    Case "011010"
                        modCnx = 2
                    Case Else
                        modCnx = 0
                End Select

                claLeerLicmacAdr.Leer_LicenciaMac()

                ' The PC license read by Leer_LicenciaMac must equal the authorized one; otherwise
                ' start-up ends without a message.
                If mLicPc <> mLicAutPc Then
                    Close()
                    Exit Sub
                End If

                sbaPrincipal.Panels(6).Text = mLicPc

                modAutorizaLicencia = False

                ' The four claLic properties are set before Autoriza_Licencia, whose result is
                ' read back through bolAutorizaLicencia.
                claLic.ClaveLicencia = modClaveLicencia
                claLic.NombreFiscal = modNombreEmpresa
                claLic.Codigo = modCodigo
                claLic.Sistema = modSistema

                claLic.Autoriza_Licencia()

                bolAutorizaLicencia = claLic.bolAutorizaLicencia

                If bolAutorizaLicencia = False Then
                    modAccesoAutorizado = False
                    Close()
                    Exit Sub
                Else
                    Iniciar_Sesion()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Lo que sigue a la licencia: las opciones, la base de ventas, la instalación de ayer, los reportes y su
    ''' envío por correo; al final cierra el programa.
    ''' </summary>
    Private Sub Iniciar_Sesion()
                    ' Panels 0 to 3 show the license and the access user as they stand now. The
                    ' access user fields are overwritten further down with fixed values that these
                    ' panels do not show.
                    modAutorizaLicencia = True

                    sbaPrincipal.Panels(0).Text = modClaveLicencia
                    sbaPrincipal.Panels(1).Text = modNombreEmpresa

                    sbaPrincipal.Panels(2).Text = modClaveUsuarioAcceso
                    sbaPrincipal.Panels(3).Text = modNombreUsuarioAcceso

                    modClaveUsuario = "9999"

                    ' With Option Strict Off the number is joined as text; for example, system 3
                    ' gives the SegOpciones key 99993.
                    strUsuarioSistema = modClaveUsuario & modSistema

                    Leer_Opciones()

                    ' Whatever Leer_Opciones read is replaced here: all 100 options are enabled
                    ' and intOpc is 1, so the no-options branch below is not taken.
                    modOpciones = StrDup(100, "1")
                    intOpc = 1


                    If intOpc = 0 Then
                        MessageBox.Show("No tiene opciones asignadas." & Chr(13) & "El supervisor debe autorizarle opciones, " & Chr(13) & "en el Sistema de Seguridad.", "Status", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Close()
                    Else
                        strVectorOpciones = modOpciones

                        Leer_VectorAnos()

                        ' The years vector holds one four-character year per system. For
                        ' modSistema 3 the slice starts at 4*(3-1)+1 = 9 and covers characters 9
                        ' to 12.
                        modAno = Mid(strVectorAnos, 4 * (modSistema - 1) + 1, 4)

                        modstrBDAvt = "BDAvt"

                        ' POOLING=FALSE makes each Open build a new physical connection instead of
                        ' reusing one.
                        modstrcnnBDAvt = "Data Source=" + modSvrSql + ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & modstrBDAvt & ";POOLING=FALSE"

                        ' A non-empty result from the test ends the run; modAccesoAutorizado stays
                        ' False, so no exit record follows.
                        If PruebaConexion_BDAvt("", "", "") <> "" Then
                            frmMsgConecSql.Close()

                            modAccesoAutorizado = False
                            Close()
                            Exit Sub
                        Else

                            ' strTipo and strActividad are set before Registra_seguridad is
                            ' called; the activity text differs only in mode 2. The Closed handler
                            ' later sets them to S and Salida.
                            strTipo = "E"

                            If modCnx = 2 Then
                                strActividad = "Entradas"
                            Else
                                strActividad = "Entrada"
                            End If

                            ' The access user is fixed to 8000 and R_VtaEmp before the entry is
                            ' recorded.
                            modClaveUsuarioAcceso = "8000"
                            modNombreUsuarioAcceso = "R_VtaEmp"

                            Registra_seguridad()
                            modAccesoAutorizado = True
                        End If

                        Leer_Parametros()
                        Asignar_Path()

                        ' These run after Leer_Parametros and Asignar_Path and read modMesOpe;
                        ' Calcular_UltDia also reads modAno from the years vector.
                        Nombre_Mes()
                        Calcular_UltDia()

                        strDirAtw = strPF + strDirSie + "\Entradas y Salidas\ATAware"
                        strPathAtw = strPF + strDirSie + "\Entradas y Salidas\SieAtw.exe"

                        Validar_CarpetaTrf()

                        ' If the stored sale date is already today, the company header is blanked
                        ' and the Reports menu is disabled; otherwise the header is loaded and
                        ' trimmed.
                        If modDatVenta = Today.Date Then
                            lblVta.Text = ""
                            modEmp1 = ""
                            modDom1 = ""
                            modCol1 = ""
                            modCiu1 = ""
                            modRfc1 = ""

                            mnuReportes.Enabled = False
                        Else
                            Leer_Encabezados()

                            ' Trim on a field that is Nothing throws. The empty Catch then skips
                            ' the remaining trims, and those fields stay as read.
                            Try
                                modEmp1 = modEmp1.Trim
                                modDom1 = modDom1.Trim
                                modCol1 = modCol1.Trim
                                modCiu1 = modCiu1.Trim
                                modRfc1 = modRfc1.Trim
                            Catch ex As Exception

                            End Try

                            Exhibe_Loc()

                        End If
                        Validar_CarpetaVentas()

                        Select Case modCnx
                            Case 0, 2
                                ' Mid(CurDir, 1, 2) keeps the drive letter and colon of the
                                ' current directory, for example D: from D:\Apps. Modes 0 and 2
                                ' root the per-year PDF folder there, and mode 1 roots it on a
                                ' share of the server named by modNomSvrSql.
                                mPathPdf = Mid(CurDir, 1, 2) & "\SierraDocs\Ventas\" & modAno & "\"
                            Case 1
                                mPathPdf = "\\" & modNomSvrSql & "\c\SierraDocs\Ventas\" & modAno & "\"
                        End Select


                        Validar_CarpetaPos()
                        Crear_carpeta()

                        strPath = "\Norvalia Software\Auditoria de Ventas\"
                        strSft = "RepVtaEmp.Exe"
                        ' strSft becomes the full path of this program's executable under strPF.
                        strSft = strPF + strPath + strSft

                        Cursor.Current = Cursors.WaitCursor

                        frmMsgConecSql.Show("Calculando Ventas por Empresa...")

                        ' modDatVenta is set to yesterday before frmAvt_InstVenta opens. The
                        ' reports below take mFecVtaOrd from it in short date form.
                        modDatVenta = DateAdd(DateInterval.Day, -1, Today.Date)

                        Dim frmInst As New frmAvt_InstVenta

                        frmInst.ShowDialog()

                        ' Calling Close inside Load does not leave this method, so Exit Sub
                        ' follows it.
                        If mBolErrorZip Then
                            ' On mBolErrorZip the wait message and cursor are reset and the form
                            ' closes, so no report runs.
                            frmMsgConecSql.Close()
                            Cursor.Current = Cursors.Default
                            Close()
                            Exit Sub
                        End If

                        ' Character 16 of modVecAvt picks the label for these sales: Internos when
                        ' it is 1, Cortesías otherwise.
                        If Mid(modVecAvt, 16, 1) = "1" Then
                            modMsgInt = "Internos"
                        Else
                            modMsgInt = "Cortesías"
                        End If

                        ' bolInter is reset before the reports; after each mailing, a beep sounds
                        ' only if it is still False.
                        bolInter = False

                        ' When mbolExtisteVta is False, all reports and mailings are skipped, and
                        ' the form still closes below.
                        If mbolExtisteVta Then

                            ' modRep 27 and mEng 0 are set before the first
                            ' frmAvt_ConsultarVtasEmp dialog; character 25 of modVecAvt sets
                            ' mStaFec to 1 or 0.
                            modRep = 27

                            If Mid(modVecAvt, 25, 1) = "1" Then
                                mStaFec = 1
                            Else
                                mStaFec = 0
                            End If

                            mEng = 0

                            mFecVtaOrd = modDatVenta.ToShortDateString

                            Dim frmVtasGral As New frmAvt_ConsultarVtasEmp

                            frmVtasGral.ShowDialog()

                            ' A report is mailed only when character 12 of modVecAvt is 0; the
                            ' value 1 suppresses mailing.
                            If Mid(modVecAvt, 12, 1) = "0" Then
                                Enviar_Email()

                                If bolInter = False Then
                                    Beep()
                                End If
                            End If

                            ' When character 31 is 1, the same report form runs a second time with
                            ' mEng 1 and is mailed under the same character 12 rule.
                            If Mid(modVecAvt, 31, 1) = "1" Then
                                mEng = 1
                                Dim frmVtasRecEng As New frmAvt_ConsultarVtasEmp

                                frmVtasRecEng.ShowDialog()


                                If Mid(modVecAvt, 12, 1) = "0" Then
                                    Enviar_Email()

                                    If bolInter = False Then
                                        Beep()
                                    End If
                                End If
                            End If


                            ' The third report uses modRep 62 and frmAvt_ConsultarEys, and it is
                            ' mailed when character 20 is 0.
                            modRep = 62
                            mFecVtaOrd = modDatVenta.ToShortDateString

                            Dim frmVtaEys As New frmAvt_ConsultarEys

                            frmVtaEys.ShowDialog()

                            If Mid(modVecAvt, 20, 1) = "0" Then
                                Enviar_Email()

                                If bolInter = False Then
                                    Beep()
                                End If
                            End If

                        End If

                        frmMsgConecSql.Close()
                        Cursor.Current = Cursors.Default

                        ' The form closes itself after the run, which raises the Closed handler.
                        Close()
                    End If
    End Sub

    Private Sub frmCom_MenuPrincipal_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed

        ' The exit record is written only when start-up reached the entry log, so entries and
        ' exits stay paired.
        If modAccesoAutorizado Then
            strTipo = "S"
            strActividad = "Salida"
            Registra_seguridad()
        End If

        Me.Visible = False
        ' Mono pega el menú a la ventana al terminar Load y falla si Load ya la cerró.
        Me.Menu = Nothing
        Beep()

    End Sub

    Private Sub Autoriza_botones()
        ' The first character of modOpciones enables or disables toolbar button 2.
        If Mid(modOpciones, 1, 1) = "1" Then
            tbaPrincipal.Buttons(2).Enabled = True
        Else
            tbaPrincipal.Buttons(2).Enabled = False
        End If
    End Sub

    Private Sub tbaPrincipal_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbaPrincipal.ButtonClick

        ' Buttons are matched by their index in the collection; indexes 2, 4 and 12 perform no
        ' action.
        Select Case tbaPrincipal.Buttons.IndexOf(e.Button)
            Case 2

            Case 4

            Case 6
                strPathCalc = strPF + strDirUti + "\Utilerias de Base de Datos SQL\Calc.exe"
                ' If the calculator is missing, its exception text is shown and nothing else
                ' happens.
                Try
                    Process.Start(strPathCalc)
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            Case 8

                ' Grabar_IntSel runs before the external program starts, and WaitForExit blocks
                ' this form until that program ends.
                Grabar_IntSel()

                Try
                    proProc = New System.Diagnostics.Process()
                    proProc.StartInfo.FileName = strPF + modPathDirUti + "\SieWcm"
                    proProc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
                    proProc.Start()
                    proProc.WaitForExit()
                    proProc.Close()
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString & Chr(13) & "Aplicación no instalada ", "Status", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End Try

            Case 10
                Cursor.Current = Cursors.WaitCursor

                ' modManualSis and modPathMan name the manual and its path before
                ' claManUsu.Proc_ManualUsuario is called; any error it raises is ignored.
                modManualSis = "Man_AuditoriaDeVentas.pdf"
                modPathMan = "/NorvaliaDocumentacion/Norvalia/Manuales/Software/Ventas/"

                Try
                    claManUsu.Proc_ManualUsuario()
                Catch ex As Exception
                End Try

                Cursor.Current = Cursors.Default

            Case 12
                Cursor.Current = Cursors.WaitCursor
                Try
                Catch ex As Exception
                End Try
                Cursor.Current = Cursors.Default


        End Select
    End Sub

    ''' <summary>
    ''' Reads the SegAnos row for strClaveAnos and keeps its second column as the years vector in
    ''' strVectorAnos and modVectorAnos. A missing row or an error only shows a message and leaves
    ''' both vectors as they were.
    ''' </summary>
    Private Sub Leer_VectorAnos()
        Try
            cnnBDSEG.ConnectionString = modstrCnnBDSEG

            cnnBDSEG.Open()

            strAnos = "SELECT * FROM SegAnos WHERE SegAnos_Clave = @Clave"

            cmdDatos = New SqlCommand(strAnos, cnnBDSEG)
            ' An empty key is sent as DBNull, not as an empty string.
            cmdDatos.Parameters.AddWithValue("@Clave", If(strClaveAnos.ToString.Trim = "", DBNull.Value, CObj(strClaveAnos.ToString.Trim)))

            darTemp = cmdDatos.ExecuteReader()

            If darTemp.HasRows Then
                If darTemp.Read() Then
                    strVectorAnos = darTemp.GetString(1)
                    modVectorAnos = strVectorAnos
                Else
                    MessageBox.Show("Error al leer registro: " & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Else
                MessageBox.Show("No existe: " & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            MessageBox.Show("Error al leer registro: " & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The Finally block closes the reader and the connection whatever happened, and
            ' disposes the connection. The next reader sets its connection string again before
            ' reopening it.
            cmdDatos.Dispose()
            If darTemp IsNot Nothing Then darTemp.Close()
            cnnBDSEG.Close()
            cnnBDSEG.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Runs the SQL text already placed in strDatos against the security database. The caller must
    ''' set strDatos first, and errors are shown, not raised.
    ''' </summary>
    Private Sub Actualiza_datos()
        Try
            cnnBDSEG.ConnectionString = modstrCnnBDSEG

            cnnBDSEG.Open()

            cmdDatos = New SqlCommand(strDatos, cnnBDSEG)
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show("Error al actualizar datos:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdDatos.Dispose()
            cnnBDSEG.Close()
            cmdDatos.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Does the same as Actualiza_datos but against the operations database, through cnnBDOpe and
    ''' modstrcnnBDOpe.
    ''' </summary>
    Private Sub Actualiza_datosOpe()
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe

            cnnBDOpe.Open()

            cmdDatos = New SqlCommand(strDatos, cnnBDOpe)
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show("Error al actualizar datos:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdDatos.Dispose()
            cnnBDOpe.Close()
            cmdDatos.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Turns a value into an SQL string literal. Blank or whitespace-only input gives NULL;
    ''' otherwise quotes are doubled and the trimmed text is wrapped in quotes, so a'b gives 'a''b'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            Return "NULL"
        Else
            strValor = Replace(strValor, Chr(39), Chr(39) & Chr(39))
            Return Chr(39) & strValor.Trim & Chr(39)
        End If
    End Function

    ''' <summary>
    ''' Builds five image paths from modPathImag; whether the files exist is not checked here.
    ''' </summary>
    Private Sub Carga_ParametrosImagenes()
        modLogoChico = modPathImag + "\Norvalia1x.png"
        modLogoGrande = modPathImag + "\Norvalia1.png"
        modLogoSolo = modPathImag + "\Norvalia6.jpg"
        modLogoSierra = modPathImag + "\Norvalia4.jpg"
        modSierraNet = modPathImag + "\NorvaliaNet.png"
    End Sub

    ''' <summary>
    ''' bolExisteLicPc becomes True when mLicPc matches one of ten modLicMacAdr entries, checked
    ''' after Licencia_MacAdr and, for OS major version 6 or above, again after
    ''' Licencia_MacAdrVista. The first match exits at once, and mode 1 skips the lookup and counts
    ''' as found.
    ''' </summary>
    Private Sub Leer_mLicPc()
        bolExisteLicPc = False

        If modCnx <> 1 Then
            claLicMacAdr.Licencia_MacAdr()

            For intI = 1 To 10
                If modLicMacAdr(intI) = mLicPc Then
                    bolExisteLicPc = True
                    Exit Sub
                End If
            Next intI

            If strVerSO >= "6" Then
                claLicMacAdrVista.Licencia_MacAdrVista()

                For intI = 1 To 10
                    If modLicMacAdr(intI) = mLicPc Then
                        bolExisteLicPc = True
                        Exit Sub
                    End If
                Next intI

            End If
        Else
            bolExisteLicPc = True
        End If


    End Sub



    ''' <summary>
    ''' Looks up the option vector for strUsuarioSistema in SegOpciones. intOpc becomes the sum of
    ''' the first intMaxOpc digits, so 10110 with intMaxOpc 5 gives 3, and it is 0 when no row
    ''' exists.
    ''' </summary>
    Private Sub Leer_Opciones()
        Try
            cnnBDSEG.ConnectionString = modstrCnnBDSEG

            cnnBDSEG.Open()

            strOpciones = "SELECT * FROM SegOpciones WHERE SegOpciones_ClaveUsuarioSistema = @ClaveUsuarioSistema"

            cmdDatos = New SqlCommand(strOpciones, cnnBDSEG)
            cmdDatos.Parameters.AddWithValue("@ClaveUsuarioSistema", If(strUsuarioSistema.ToString.Trim = "", DBNull.Value, CObj(strUsuarioSistema.ToString.Trim)))

            darTemp = cmdDatos.ExecuteReader()

            If darTemp.HasRows Then
                If darTemp.Read() Then
                    ' Column 1 holds the name and column 2 the option vector; Val adds 0 for any
                    ' character that is not a digit.
                    strNombre = darTemp.GetString(1).Trim
                    strVectorOpciones = darTemp.GetString(2)
                    intOpc = 0
                    For intI = 1 To intMaxOpc
                        intOpc = intOpc + Val(Mid(strVectorOpciones, intI, 1))
                    Next intI
                Else
                    MessageBox.Show("Error al leer registro: " & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Else
                intOpc = 0
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdDatos.Dispose()
            If darTemp IsNot Nothing Then darTemp.Close()
            cnnBDSEG.Close()
            cnnBDSEG.Dispose()
        End Try
        ' An empty strNombre gives a vector of 100 zeros, and so does a row with an empty vector.
        ' The result is copied to modOpciones.
        If strNombre = "" Then
            bolExisteRegistro = False
            strVectorOpciones = StrDup(100, "0")
        Else
            bolExisteRegistro = True
            If strVectorOpciones = "" Then
                strVectorOpciones = StrDup(100, "0")
            End If
        End If

        modOpciones = strVectorOpciones
    End Sub

    ''' <summary>
    ''' Maps modMesOpe to its Spanish month name. A value outside 1 to 12, including text that Val
    ''' turns into 0, leaves modNomMes unchanged.
    ''' </summary>
    Private Sub Nombre_Mes()
        Dim modMes As Double

        modMes = Val(modMesOpe)

        Select Case modMes
            Case 1
                modNomMes = "Enero"
            Case 2
                modNomMes = "Febrero"
            Case 3
                modNomMes = "Marzo"
            Case 4
                modNomMes = "Abril"
            Case 5
                modNomMes = "Mayo"
            Case 6
                modNomMes = "Junio"
            Case 7
                modNomMes = "Julio"
            Case 8
                modNomMes = "Agosto"
            Case 9
                modNomMes = "Septiembre"
            Case 10
                modNomMes = "Octubre"
            Case 11
                modNomMes = "Noviembre"
            Case 12
                modNomMes = "Diciembre"
        End Select
    End Sub

    ''' <summary>
    ''' Sets modDia to the last day of month modMesOpe as text; any other value leaves modDia
    ''' unchanged.
    ''' </summary>
    Private Sub Calcular_UltDia()
        Dim modMes As Double

        modMes = Val(modMesOpe)

        Select Case modMes
            Case 1, 3, 5, 7, 8, 10, 12
                modDia = "31"
            Case 4, 6, 9, 11
                modDia = "30"
            Case 2
                ' Since 1900 is divisible by four, subtracting it does not change the test.
                ' February gets 29 days when modAno is divisible by four and 28 otherwise.
                If (Val(modAno) - 1900) Mod 4 = 0 Then ' validar si es bisiesto
                    modDia = "29"
                Else
                    modDia = "28"
                End If
        End Select
    End Sub

    Private Sub Autoriza_Opciones()
    End Sub
End Class
End Namespace
