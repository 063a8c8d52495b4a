' Prepares the working environment and reads configuration for the main menu form. It checks that
' helper files exist under the install folder (strPF & strDirSie) and copies them to folders on
' the current drive or, for connection mode 1, to the c share on the SQL server, and it builds the
' yearly sales document folders. It loads one AvtLoc row into form-level fields, writes some of
' them back to AvtPrm, seeds AvtMoc, and runs a caller-built statement held in strVersion. License
' data comes from two fixed-width encrypted key files, and the temporary key must be read first
' because its first field names the second file. All methods share form-level strings and
' connection objects, so statement text must be placed in strDatos or strVersion before the
' executing method runs.
Option Strict Off
Option Explicit On

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports System.data
Imports System.data.sql
Imports System.data.sqlclient
Imports System.ServiceProcess
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Imports System.Management

Namespace RepVtaEmp
Partial Public Class frmAvt_MenuPrincipal
Inherits System.Windows.Forms.Form


#Region " Validar_CarpetaTrf"
    ''' <summary>
    ''' Closes the form when either helper file is missing from the install folder, then makes sure
    ''' copies of both sit in a TrfAvt folder on the current drive. Mid$(CurDir, 1, 2) keeps only
    ''' the drive letter and colon, so a current folder of C:\Apps\Bin gives C:\TrfAvt.
    ''' </summary>
    Private Sub Validar_CarpetaTrf()
        strFue = strPF & strDirSie & "\Auditoria de Ventas\SNC_Export.exe"
        If Not System.IO.File.Exists(strFue) Then
            MessageBox.Show("No exite la utileria SNC_Export.exe" & Chr(13) & "Reinstale el software.", "Proceso cancelado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
            ' Close only asks the form to close, and Exit Sub is what keeps the folder and copy
            ' steps below from running.
            Exit Sub
        End If
        strFue = strPF & strDirSie & "\Auditoria de Ventas\POSB_CSV"
        If Not System.IO.File.Exists(strFue) Then
            MessageBox.Show("No exite el archivo POSB_CSV" & Chr(13) & "Reinstale el software.", "Proceso cancelado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
            Exit Sub
        End If
        Try
            ' MkDir raises an error when the folder already exists, and the empty Catch turns that
            ' into a no-op, so repeat runs pass through.
            MkDir(Mid$(CurDir, 1, 2) & "\TrfAvt")
        Catch ex As Exception
        End Try
        Try
            ' strCarpReport is joined straight after the drive letter and colon, so its value must
            ' start with a backslash to name a folder at the drive root.
            MkDir(Mid$(CurDir, 1, 2) & strCarpReport)
        Catch ex As Exception
        End Try
        ' Dir returns an empty string when no matching file is found, so the copy happens only
        ' when the file is absent and an existing copy is never replaced. FileCopy is not inside a
        ' Try here, so a copy failure reaches the caller.
        If Dir(Mid$(CurDir, 1, 2) & "\TrfAvt\SNC_Export.exe", FileAttribute.Normal) = "" Then
            str1 = strPF & strDirSie & "\Auditoria de Ventas\SNC_Export.exe"
            str2 = Mid$(CurDir, 1, 2) & "\TrfAvt\SNC_Export.exe"
            FileCopy(str1, str2)
        End If
        If Dir(Mid$(CurDir, 1, 2) & "\TrfAvt\POSB_CSV", FileAttribute.Normal) = "" Then
            str1 = strPF & strDirSie & "\Auditoria de Ventas\POSB_CSV"
            str2 = Mid$(CurDir, 1, 2) & "\TrfAvt\POSB_CSV"
            FileCopy(str1, str2)
        End If
    End Sub
#End Region

#Region " Validar_CarpetaPos"
    ''' <summary>
    ''' Places the export helper according to modCnx: modes 0 and 2 use the local drive, mode 1 uses
    ''' the c share on the server named in modNomSvrSql, and any other value does nothing. Every
    ''' create and copy error is swallowed, so a failure leaves the folder or file missing without
    ''' notice.
    ''' </summary>
    Private Sub Validar_CarpetaPos()
        Select Case modCnx
            Case 0, 2
                If Not System.IO.Directory.Exists(strPathPos) Then
                    Try
                        System.IO.Directory.CreateDirectory(strPathPos)
                    Catch ex As Exception
                    End Try
                End If
                ' The copy target is the fixed Pos folder on the current drive rather than
                ' strPathPos, so it lands in the folder created above only when strPathPos names
                ' that same folder.
                strFue = Mid$(CurDir, 1, 2) & "\Pos\SNC_Export.exe"
                If Not System.IO.File.Exists(strFue) Then
                    str1 = strPF & strDirSie & "\Auditoria de Ventas\SNC_Export.exe"
                    str2 = Mid$(CurDir, 1, 2) & "\Pos\SNC_Export.exe"
                    Try
                        FileCopy(str1, str2)
                    Catch ex As Exception
                    End Try
                End If
            Case 1
                ' strPathPos is appended right after the share name, so it must begin with a
                ' backslash: a value of \Pos gives \\SERVER\c\Pos.
                strPath = "\\" & modNomSvrSql & "\c" & strPathPos
                If Not System.IO.Directory.Exists(strPath) Then
                    Try
                        System.IO.Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If
                strFue = "\\" & modNomSvrSql & "\c\Pos\SNC_Export.exe"
                If Not System.IO.File.Exists(strFue) Then
                    str1 = strPF & strDirSie & "\Auditoria de Ventas\SNC_Export.exe"
                    str2 = "\\" & modNomSvrSql & "\c\Pos\SNC_Export.exe"
                    Try
                        FileCopy(str1, str2)
                    Catch ex As Exception
                    End Try
                End If
        End Select
    End Sub
#End Region

    ''' <summary>
    ''' Loads the AvtLoc row whose key equals modNumLoc into form fields, reading columns by
    ''' ordinal, so the table's column order must match the indexes used here. bolExisteRegistro
    ''' becomes True only after a row is read. Only the five mod...2 fields are reset beforehand, so
    ''' when no row exists the other fields keep values from earlier calls. Only the first row is
    ''' used.
    ''' </summary>
    Private Sub Leer_Loc()
        Try
            bolExisteRegistro = False
            modEmp2 = ""
            modDom2 = ""
            modCol2 = ""
            modCiu2 = ""
            modRfc2 = ""
            cnnBDAvtLoc.ConnectionString = modstrcnnBDAvt
            cnnBDAvtLoc.Open()
            strLoc = "SELECT * FROM AvtLoc WHERE AvtLoc_Cve = " & PreparaStr(modNumLoc)
            cmdLoc = New SqlCommand(strLoc, cnnBDAvtLoc)
            dapLoc.SelectCommand = New SqlCommand(strLoc, cnnBDAvtLoc)
            darLoc = cmdLoc.ExecuteReader
            If darLoc.HasRows Then
                If darLoc.Read Then

                    ' Each read has its own Try because GetString throws on a NULL or non-text
                    ' column. Either case leaves that field empty instead of aborting the
                    ' remaining reads.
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

                    ' The mod...0 copies of columns 4 to 7 keep their padding, unlike the trimmed
                    ' mod...2 fields read from the same columns.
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
                        ' GetInt32 and GetDecimal need the column to hold exactly that SQL type,
                        ' and a NULL or another type gives 0.
                        intBco = darLoc.GetInt32(21)
                    Catch ex As Exception
                        intBco = 0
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
            ' Exit Sub inside the Try still runs the Finally block, so the reader and connection
            ' are closed on both the success and the error path.
            Exit Sub
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            If cmdLoc IsNot Nothing Then cmdLoc.Dispose()
            dapLoc.Dispose()
            If darLoc IsNot Nothing Then darLoc.Close()
            cnnBDAvtLoc.Close()
            cnnBDAvtLoc.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Writes the trimmed mod...2 location fields and modVecAvt into the AvtPrm row keyed by
    ''' strClavePrm, then refreshes the mod...0 fields. Errors from the update are shown and caught
    ''' inside Actualiza_datosAvt, so the refresh and the beep still happen when the update fails.
    ''' </summary>
    Private Sub Actualizar_Parametros()
        Try
            strPrm = "UPDATE AvtPrm SET AvtPrm_Dom = " & PreparaStr(modDom2.Trim) & " ,AvtPrm_Col = " & PreparaStr(modCol2.Trim) & " ,AvtPrm_Ciu = " & PreparaStr(modCiu2.Trim) & " ,AvtPrm_Rfc = " & PreparaStr(modRfc2.Trim) & " ,AvtPrm_VecAvt = " & PreparaStr(modVecAvt) & " WHERE AvtPrm_Cve = " & PreparaStr(strClavePrm)
            dapAvt.UpdateCommand = New SqlCommand(strPrm, cnnBDAvt)
            ' Actualiza_datosAvt executes whatever is in strDatos, so the text must be copied
            ' there first. The UpdateCommand set on dapAvt is not what runs.
            strDatos = strPrm
            Actualiza_datosAvt()
            modEmp0 = modEmp2.Trim
            modDom0 = modDom2.Trim
            modCol0 = modCol2.Trim
            modCiu0 = modCiu2.Trim
            modRfc0 = modRfc2.Trim
            ' modCiu0 also carries modRfc0 after three spaces, and modRfc0 is then cleared:
            ' "CIUDAD" and "ABC123" become "CIUDAD   ABC123" and "".
            modCiu0 = modCiu0.Trim + "   " + modRfc0.Trim
            modRfc0 = ""
            Beep()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapAvt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Runs the statement held in strDatos as a non-query on cnnBDAvt and closes the connection
    ''' afterwards on both the success and the error path, leaving it undisposed.
    ''' </summary>
    Private Sub Actualiza_datosAvt()
        Try
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()
            cmdDatos = New SqlCommand(strDatos, cnnBDAvt)
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show("Error al actualizar datos:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdDatos.Dispose()
            cnnBDAvt.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the documents tree drive\SierraDocs\Ventas\modAno on the current drive one level at a
    ''' time, then builds the same tree on the server's c share when modCnx is 1. Creation errors
    ''' are swallowed at every level.
    ''' </summary>
    Private Sub Validar_CarpetaVentas()
        strPath = Mid$(CurDir, 1, 2) & "\SierraDocs"
        If Not System.IO.Directory.Exists(strPath) Then
            Try
                System.IO.Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If
        strPath = Mid$(CurDir, 1, 2) & "\SierraDocs\Ventas"
        If Not System.IO.Directory.Exists(strPath) Then
            Try
                System.IO.Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If
        strPath = Mid$(CurDir, 1, 2) & "\SierraDocs\Ventas\" & modAno
        If Not System.IO.Directory.Exists(strPath) Then
            Try
                System.IO.Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If
        ' Cases 0 and 2 have empty bodies, so only mode 1 touches the server.
        Select Case modCnx
            Case 0
            Case 2
            Case 1
                strPath = "\\" & modNomSvrSql & "\c\SierraDocs"
                If Not System.IO.Directory.Exists(strPath) Then
                    Try
                        System.IO.Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If
                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\Ventas"
                If Not System.IO.Directory.Exists(strPath) Then
                    Try
                        System.IO.Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If
                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\Ventas\" & modAno
                If Not System.IO.Directory.Exists(strPath) Then
                    Try
                        System.IO.Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Reads the first line of the fixed-name key file in WinLic on the current drive and decrypts
    ''' it with FuncCls.DecryptPassword. It then cuts fixed-width fields: positions 1–6 into
    ''' modClaveLicencia, 7–86 into modNombreEmpresa and 87–94 into modCodigo. Any failure,
    ''' including a missing file, shows a message and leaves those fields unchanged.
    ''' </summary>
    Private Sub Leer_LicenciaTemporal()
        strLicencia = Mid$(CurDir, 1, 2) & "\WinLic\SS000000.key"
        Try
            objStreamReader = New System.IO.StreamReader(strLicencia)
            strLinea = objStreamReader.ReadLine()
            objDesencriptado = FuncCls.DecryptPassword(strLinea)
            strLinea = objDesencriptado.ToString
            ' Mid is 1-based and returns an empty string when the start lies past the end, so a
            ' short line gives empty fields rather than an error.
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
    ''' Depends on Leer_LicenciaTemporal having set modClaveLicencia, which forms the file name: a
    ''' key of 123456 opens modPathLics\SS123456.key. mExisteLicSs becomes True only after the read
    ''' and the whole split succeed, and it becomes False with a message otherwise.
    ''' </summary>
    Private Sub Leer_Licencia_SSkey()
        strClaveLicencia = modClaveLicencia
        strLicencia = modPathLics & "\SS" & strClaveLicencia & ".key"
        Try
            objStreamReader = New System.IO.StreamReader(strLicencia)
            strLinea = objStreamReader.ReadLine()
            objDesencriptado = FuncCls.DecryptPassword(strLinea)
            strLinea = objDesencriptado.ToString
            ' The layout by 1-based position is 1–6, 7–86, 87–94, 95–102, 103–152, 153–202,
            ' 203–702, 703–704, 705–706, 707–709 and 710–715. Several ranges are copied into two
            ' variables each, so both copies must change together if the layout changes.
            strLicenciaSS = Mid(strLinea, 1, 6).Trim
            strNombreFiscalSS = Mid(strLinea, 7, 80).Trim
            strCodigoSS = Mid(strLinea, 87, 8).Trim
            strClaveSS = Mid(strLinea, 95, 8).Trim
            strAutorizacionesSS = Mid(strLinea, 103, 50).Trim
            strStatusPruebaSS = Mid(strLinea, 153, 50).Trim
            strFechaPruebaSS = Mid(strLinea, 203, 500).Trim
            strNumeroAutSS = Mid(strLinea, 703, 2).Trim
            strNumeroStaSS = Mid(strLinea, 705, 2).Trim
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

#Region " Alta_Motivos"
    ''' <summary>
    ''' Inserts nine fixed reasons into AvtMoc with codes 1 to 9, in that order. Each insert has its
    ''' own Try, so a row that fails is reported and the loop goes on to the next code.
    ''' </summary>
    Private Sub Alta_Motivos()
        cnnBDAvtMoc.ConnectionString = modstrcnnBDAvt
        ' Opening the connection is outside any Try, so a connection failure reaches the caller
        ' and no rows are inserted.
        cnnBDAvtMoc.Open()
        intI = 1
        Do While intI <= 9
            Select Case intI
                Case 1 : strDes = "COMIDA FRIA"
                Case 2 : strDes = "MAL SERVICIO"
                Case 3 : strDes = "QUEMADO"
                Case 4 : strDes = "CRUDO"
                Case 5 : strDes = "TIEMPO DE ESPERA"
                Case 6 : strDes = "ERROR DE MESERO"
                Case 7 : strDes = "CUENTA EQUIVOCADA"
                Case 8 : strDes = "CAMBIO DE MESA"
                Case 9 : strDes = "NO GUSTO"
            End Select
            Try
                ' The code is passed through PreparaStr as text from intI.ToString, not as a
                ' number, and the statement reaches Actualiza_datosMoc through strDatos.
                strDatos = "INSERT INTO AvtMoc VALUES (" & PreparaStr(intI.ToString) & "," & PreparaStr(strDes) & ")"
                dapDatos.InsertCommand = New SqlCommand(strDatos, cnnBDAvtMoc)
                Actualiza_datosMoc()
            Catch ex2 As Exception
                MessageBox.Show(ex2.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                dapCdx.Dispose()
                Beep()
            End Try
            intI += 1
        Loop
        cnnBDAvtMoc.Close()
        cnnBDAvtMoc.Dispose()
    End Sub
#End Region

#Region " Actualiza_BDAvt"
    ''' <summary>
    ''' Executes the statement the caller placed in strVersion and reports the outcome in bolError:
    ''' False after it runs, True with a message when opening or running fails. The connection is
    ''' closed and disposed on every call, so the next call sets its connection string again before
    ''' opening.
    ''' </summary>
    Private Sub Actualiza_BDAvt()
        Try
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()
            cmdVersion = New SqlCommand(strVersion, cnnBDAvt)
            dapVersion.InsertCommand = New SqlCommand(strVersion, cnnBDAvt)
            cmdVersion.ExecuteNonQuery()
            bolError = False
        Catch ex As Exception
            bolError = True
            MessageBox.Show(ex.Message.ToString)
        Finally
            dapVersion.Dispose()
            cmdVersion.Dispose()
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()
        End Try
    End Sub
#End Region

End Class
End Namespace
