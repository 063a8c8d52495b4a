' Variables globales del sistema (001 las usa por Imports SyteRia) y la bitácora de seguridad.
Public Module Module1

    ' Servidor, bases de datos y conexiones
    Public modstrcnnBDAvt, modstrBDAvt, modstrBDSEG, modstrCnnBDSEG, modstrBDOpe, modstrcnnBDOpe, modstrBDPdv, _
        modstrBDCNR, modstrCnnBDCNR, modstrcnnBDCnt As String
    ''' <summary>
    ''' modSvrSql and modNomSvrSql both receive the Servidor value from Avt.cfg. mSvr is the Svr
    ''' value that becomes the host of mPathUrl. mPswUsr is filled by Leer_SsDat, and the menu will
    ''' not start while it is empty.
    ''' </summary>
    Public modSvrSql, modNomSvrSql, modPswSql, modPswSqlNew, modSa, mSvr, mSvrOpe, mPswUsr, modAccBD As String
    ''' <summary>
    ''' modCnx is 0, 1 or 2 (local, network, Internet), chosen from modAccBD by Asigna_modCnx. mMet
    ''' is 0 for the interactive menu and 1 for the unattended start. modSistema also selects the
    ''' 4-character year slot in the year vector.
    ''' </summary>
    Public modCnx, mMet, modSistema, mCerSes As Integer

    ' Licencia, usuario y opciones
    Public modClaveLicencia, modNombreEmpresa, modCodigo, modLicPc, mLicPc, mLicAutPc, mVecLic, modAutorizaciones, _
        modAutorizacionesDemo, modCnr, mCod, mCve, mSta As String
    ''' <summary>
    ''' The array has slots 0 to 10, and slot 0 is never filled. claseMacAdr fills slots 1 to 10 in
    ''' the order the adapters are listed, so slot 1 holds the first adapter with an address of at
    ''' least six characters.
    ''' </summary>
    Public modLicMacAdr(10) As String
    ''' <summary>
    ''' mExisteLicSs records whether the key file could be read. A True mBolValUtiKeyDoc makes the
    ''' menu close.
    ''' </summary>
    Public modAccesoAutorizado, mSistemaAutorizado, modAutorizaLicencia, mExisteLicSs, mBolValUtiKeyDoc, _
        mBolErrorZip, mbolExtisteVta As Boolean
    Public modClaveUsuario, modClaveUsuarioAcceso, modNombreUsuarioAcceso, modOpciones, strTipo, strActividad As String

    ' Rutas, logos y manual
    Public mstrPathAvt, modPathLics, modPathImag, modPathDirUti, modPathUrl, modUrl, mUrlSku, mPathUrl, mPathPdf, _
        modManualSis, modPathMan, mArchExpDls, mArchPdf As String
    Public modPathVenta, modPathVenta2, modPathVentaStd, modPathVentaStd2, modPathVentaRes, modPathVentaRes2 As String
    Public modLogoChico, modLogoGrande, modLogoSolo, modLogoSierra, modSierraNet As String

    ' Parámetros (AvtPrm), correo y localización
    Public modVecAvt, modNumLoc, modNomLoc, modVecSup, modVecTit, modIvaLoc, modIvaPc, modIva, mOrdSup, mVecSup, _
        mPropInc, modMesOpe As String
    Public modDatVenta As Date
    ''' <summary>
    ''' These settings drive the SMTP client in Enviar_Email. mPtoSmtp goes through CInt, so it must
    ''' hold digits. mSegSmtp "1" turns SSL off; any other value, including empty, leaves it on.
    ''' </summary>
    Public mSvrSmtp, mCveSmtp, mSegSmtp, mPtoSmtp, mDeEmi, mPswEmi, mAsuEmi, mMsgEmi As String
    ''' <summary>
    ''' Up to six recipients and four copies. Leer_Loc fills them from AvtLoc columns 12-16 and
    ''' 23-27, and blank entries are skipped when the message is built.
    ''' </summary>
    Public mEma, mEma1, mEma2, mEma3, mEma4, mEma5, mCC, mCC1, mCC2, mCC3, mEmi As String
    Public mintBco As Integer

    ' Encabezados de reportes: 0 parámetros, 1 archivo POS-B, 2 localización
    Public modEmp0, modEmp1, modEmp2, modDom0, modDom1, modDom2, modCol0, modCol1, modCol2, _
        modCiu0, modCiu1, modCiu2, modRfc0, modRfc1, modRfc2 As String

    ' Fechas
    Public modAno, modNomMes, modDia, modVectorAnos, modFecha, modFechaVta, mFechaReporte, mFecVtaOrd As String

    ' Control de reportes y pantallas
    Public modRep, modRepSnc, modConc, modStaRep, mTipRep, modTip, mRep, mCta, modCli, mEng, mStaFec As Integer
    Public mWidht, mHeight As Integer
    Public mGrd As DataGrid
    Public modDataView, modDataView2, modDataView3 As DataView
    Public modStrFiltro, modStrSort, modLoca, modRango, modTarjeta, modEmpleado, modHrs, modClaveDep, modClavePlu, _
        modNombrePlu, modNumPluX, modNomPluX, mClasifCnt, mCat, mSub, mSup, mPlu, mLoc, modMsgInt As String
    Public modStrCla1, modStrCla2, modStrCla3, modStrCla4, modStrCla5, _
        modStrTip1, modStrTip2, modStrTip3, modStrTip4, modStrTip5 As String
    Public modPlu(9), modHr1(5), modHr2(5) As String

    ' Claves devueltas por las consultas de catálogos
    Public modClave, modClavePos, modClaveLoc, modDesLoc, modClaveIns, modClaveNom, modClaveCta, modNombreCta As String

    ' Importes que las consultas pasan a los reportes
    Public modDecIvaLoc, modDecIvaPc, modDecIva, modDecEntEfe, modDecSalEfe, modTotPlu, mDsc As Decimal
    Public modDecCla1, modDecCla2, modDecCla3, modDecCla4, modDecCla5, modDecCor1, modDecCor2, modDecCor3, _
        modDecCor4, modDecCor5, modDecPco1, modDecPco2, modDecPco3, modDecPco4, modDecPco5, _
        modDecTip1, modDecTip2, modDecTip3, modDecTip4, modDecTip5 As Decimal
    Public modDecAbierto, modDecCambio, modDecCobrado, modDecCobradoNeto, modDecComprobado, _
        modDecPorAju, modDecProp, modDecPropina, modDecTotAju, modDecTotCan, modDecTotIva, modDecTotNet, _
        modDecTotPor, modDecTotVenta, modDecTotVta, modDecTotVtaAnt, modDecVentaIva, modDecVentaNeta, _
        modDecVentas, modDecVentaTotal, modDecVtaNet, modDecVtaTotal As Decimal
    Public modDecVta(8), modDecVtaNeta(8), modDecCort(8) As Decimal
    Public mod91, mod92, mod93, mod94, mod96, mod97, mod98, mod99, modDepositos, modDocumentos, modCanc, _
        modPrmCli, mPrmCta As Decimal
    Public mdecCam, mdecCanAli, mdecCanBeb, mdecCanOtr, mdecCarAdm, mdecComBan, mdecEysEfe, mdecIepsCalc, _
        mdecIvaCalc, mdecProCxc, mdecPropInc, mdecProTar, mdecSubCalc, mdecTotCar, mdecTotCob, mdecTotEfe, _
        mdecTotTar, mdecTotVal, mdecVtaCar, mdecVtaCert As Decimal

    ' Registro de longitud fija para archivos de acceso aleatorio
    Public Structure RegistroTem
        ''' <summary>
        ''' VBFixedString pads or cuts Linea to 94 characters so FileGet and FilePut on a Random
        ''' file move records of constant length. Changing the size would shift every record after
        ''' the first.
        ''' </summary>
        <VBFixedString(94)> Public Linea As String
    End Structure

    ' Renglón del archivo de selección de carpeta
    Public Structure CARPETA
        ''' <summary>
        ''' Fixed at 100 characters per line for the same reason: every record in the file must have
        ''' the same length.
        ''' </summary>
        <VBFixedString(100)> Public Linea As String
    End Structure

    ' Registros de licencia y servidor que los menús declaran y no usan
    Public Structure RegistroLicencia
        Public Linea As String
    End Structure
    Public Structure LicenciaTemporal
        Public Linea As String
    End Structure
    Public Structure RegistroServidor
        Public Linea As String
    End Structure

    ' Valor de la clave strNombre en el archivo de configuración Avt.cfg (renglones Nombre=Valor) que
    ' viene junto al programa; "" si no está.
    Public Function Leer_Config(ByVal strNombre As String) As String
        ' Avt.cfg is read from the program's folder, not from the current drive used by the other
        ' paths, and ReadAllLines throws if the file is missing. The match is case-sensitive and
        ' anchored at the start of the line, and the first matching line wins. Because "=" is part
        ' of the test, asking for DirUti does not match a DirUtiSs= line.
        For Each strLinea In IO.File.ReadAllLines(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Avt.cfg"))
            ' Substring skips the name and the "=", and Trim removes surrounding spaces; for
            ' example, "Svr= host1 " gives "host1".
            If strLinea.StartsWith(strNombre & "=") Then Return strLinea.Substring(strNombre.Length + 1).Trim
        Next
        ' When no line matches, the result is an empty string, which callers treat as the setting
        ' being absent.
        Return ""
    End Function

    ' Lee la clave del usuario (mPswUsr) del archivo ss.dat de las utilerías; vacía si no está.
    Public Sub Leer_SsDat()
        ' This path always uses programfiles, with no x86 choice, and is joined by plain
        ' concatenation. The DirUtiSs value must therefore start and end with a backslash; for
        ' example, "\Util\" gives <programfiles>\Util\ss.dat.
        Dim strPF = Environment.GetEnvironmentVariable("programfiles")
        Dim strArch = strPF & Leer_Config("DirUtiSs") & "ss.dat"
        ' The password is cleared first so a missing file leaves it empty instead of keeping a
        ' value from an earlier call.
        mPswUsr = ""
        ' The whole file, trimmed, is passed to DecryptPassword as one string, and ToString turns
        ' the returned object into the password text.
        If IO.File.Exists(strArch) Then mPswUsr = New EncDecMD5().DecryptPassword(IO.File.ReadAllText(strArch).Trim).ToString
    End Sub

    ''' <summary>
    ''' Chooses the sales backup folders from flag 22 of modVecAvt, the same flag the install menu
    ''' uses. Each folder is set twice: as a path on the current drive and as a slash form without
    ''' the drive. Mid is 1-based, and a modVecAvt shorter than 22 characters gives "" and takes the
    ''' Else branch.
    ''' </summary>
    Public Sub Asignar_Path()
        '***************** ASIGNAR PATH VENTAS ************
        If Mid(modVecAvt, 22, 1) = "1" Then
            ' Mid(CurDir(), 1, 2) keeps the drive letter and colon; for example, a current
            ' directory of D:\Apps gives a path starting with D:.
            modPathVenta = Mid(CurDir(), 1, 2) & "\SierraBDBak\Pdv"
            modPathVenta2 = "/SierraBDBak/Pdv"

            modPathVentaStd = Mid(CurDir(), 1, 2) & "\SierraBDBak\Pdv"
            modPathVentaStd2 = "/SierraBDBak/Pdv"

            modPathVentaRes = Mid(CurDir(), 1, 2) & "\ManSft\BDBak"
            modPathVentaRes2 = "/ManSft/BDBak"
        Else
            modPathVenta = Mid(CurDir(), 1, 2) & "\BDrive\ZBack"
            modPathVenta2 = "/BDrive/ZBack"

            modPathVentaStd = Mid(CurDir(), 1, 2) & "\BDrive\ZBack"
            modPathVentaStd2 = "/BDrive/ZBack"

            modPathVentaRes = Mid(CurDir(), 1, 2) & "\BDrive\ZBack2\ZBack"
            modPathVentaRes2 = "/BDrive/ZBack2/ZBack"
        End If
    End Sub

    ' Anota en la bitácora de BDSeg la entrada (E), salida (S) o actividad (R, A, M, B) del usuario.
    Public Sub Registra_seguridad()
        ' The time is taken once so the date and hour columns describe the same instant, even
        ' across midnight.
        Dim datAhora As Date = Now
        ' Uses a connection of its own, separate from the form's cnnBDSEG, which
        ' PruebaConexion_BDSeg closes and disposes.
        Dim cnnSeg As New SqlClient.SqlConnection
        Try
            cnnSeg.ConnectionString = modstrCnnBDSEG
            cnnSeg.Open()
            Dim cmdSeg As New SqlClient.SqlCommand("INSERT INTO SegBitacora (SegBitacora_Usuario, SegBitacora_Tipo, " & _
                "SegBitacora_Actividad, SegBitacora_Fecha, SegBitacora_Hora) VALUES (@Usr, @Tip, @Act, @Fec, @Hor)", cnnSeg)
            ' Joining with "" turns a Nothing global into an empty string, so every parameter has
            ' a value.
            cmdSeg.Parameters.AddWithValue("@Usr", "" & modClaveUsuarioAcceso)
            cmdSeg.Parameters.AddWithValue("@Tip", "" & strTipo)
            ' The activity text is cut to its first 200 characters, and shorter text passes
            ' through unchanged.
            cmdSeg.Parameters.AddWithValue("@Act", Left("" & strActividad, 200))
            cmdSeg.Parameters.AddWithValue("@Fec", datAhora.Date)
            ' The hour is stored as 24-hour text, for example 14:05:09, next to the date-only
            ' @Fec.
            cmdSeg.Parameters.AddWithValue("@Hor", Format(datAhora, "HH:mm:ss"))
            cmdSeg.ExecuteNonQuery()
            cmdSeg.Dispose()
        Catch ex As Exception
        Finally
            ' The connection is closed whether or not the insert worked, and any error is
            ' discarded so logging never interrupts the caller.
            cnnSeg.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Escapes a value for use inside a quoted LIKE pattern. A quote is doubled, and brackets, *
    ''' and % are wrapped in brackets so they match literally. For example, 50%'s becomes 50[%]''s.
    ''' </summary>
    Public Function EscapaLike(ByVal strValor As String) As String
        Dim sb As New System.Text.StringBuilder
        For Each c As Char In strValor
            Select Case c
                Case "'"c
                    sb.Append("''")
                Case "["c, "]"c, "*"c, "%"c
                    sb.Append("[").Append(c).Append("]")
                Case Else
                    sb.Append(c)
            End Select
        Next
        Return sb.ToString
    End Function

End Module
