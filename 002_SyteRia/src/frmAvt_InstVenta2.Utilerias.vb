' Utility routines for the sales-installation form: they load a location record from AvtLoc into
' module-level settings, check whether a PLU exists in AvtCpc, seed the cancellation reasons in
' AvtMoc, create working folders on the current drive, open a file in an external editor, and
' write text and error-log lines. Every routine handles errors through mMet: 0 shows a message
' box, 1 or 2 append to the log through Grabar_ErrLog, and any other value swallows the error.
' Leer_Loc and Actualizar_Moc open and dispose cnnBDAvt on their own. Leer_Plu uses cnnBDCat as it
' finds it, and Crear_ArchivoTxt writes to file number 2, so the caller must open both first.
Imports System.IO
Imports System.Data.SqlClient
Partial Public Class frmAvt_InstVenta2
    Inherits System.Windows.Forms.Form

#Region "Declaraciones"

    ''' <summary>
    ''' This connection is never opened in this file, so Leer_Plu depends on the caller opening it.
    ''' </summary>
    Dim cnnBDCat As New SqlConnection
    Dim cmdLoc As SqlCommand
    Dim dapLoc As New SqlDataAdapter
    Dim DarLoc As SqlDataReader
    Dim strLoc As String
    Dim dapCat As New SqlDataAdapter
    Dim cmdCat As SqlCommand
    Dim darCat As SqlDataReader
    Dim dasCat As New DataSet
    Dim strCat As String
    Dim proLoc As Process
    Dim strDirUti As String
    ''' <summary>
    ''' Leer_Plu sets this to True only when a matching PLU row is read, and to False otherwise,
    ''' including after an error.
    ''' </summary>
    Dim bolExistePlu As Boolean
    Dim strArch As String
    Dim strCarp As String
    Dim strSelCarp As String
    Dim strMsg As String
    ''' <summary>
    ''' Leer_Loc sets this to True only after a row has been read in full, so a missing key or an
    ''' early exception leaves it False.
    ''' </summary>
    Dim bolExisteRegistro As Boolean
    ''' <summary>
    ''' This flag and strCarp serve as inputs to Graba_Carp, and each call to it must set both
    ''' first.
    ''' </summary>
    Dim ExisteCarpeta As Boolean

#End Region
    Private Sub Leer_Loc()
        Try

            ' The flag is reset before the query so that a failed query or a missing row never
            ' leaves True from an earlier call.
            bolExisteRegistro = False
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()
            strLoc = "SELECT * FROM AvtLoc WHERE AvtLoc_Cve = " & PreparaStr(modNumLoc)
            cmdLoc = New SqlCommand(strLoc, cnnBDAvt)
            dapLoc.SelectCommand = New SqlCommand(strLoc, cnnBDAvt)
            DarLoc = cmdLoc.ExecuteReader

            If DarLoc.HasRows Then
                If DarLoc.Read = True Then

                    ' Each column is read in its own Try, so a NULL or a type mismatch in one
                    ' column gives that field a default instead of dropping the whole record.
                    Try
                        modNomLoc = DarLoc.GetString(1).Trim
                    Catch ex As Exception
                        modNomLoc = ""
                    End Try


                    Try
                        modPathUrl = DarLoc.GetString(2).Trim
                    Catch ex As Exception
                        modPathUrl = ""
                    End Try

                    Try
                        modEmp1 = DarLoc.GetString(3)
                    Catch ex As Exception
                        modEmp1 = ""
                    End Try

                    Try
                        modDom1 = DarLoc.GetString(4)
                    Catch ex As Exception
                        modDom1 = ""
                    End Try

                    Try
                        modCol1 = DarLoc.GetString(5)
                    Catch ex As Exception
                        modCol1 = ""
                    End Try

                    Try
                        modCiu1 = DarLoc.GetString(6)
                    Catch ex As Exception
                        modCiu1 = ""
                    End Try

                    Try
                        modRfc1 = DarLoc.GetString(7)
                    Catch ex As Exception
                        modRfc1 = ""
                    End Try

                    ' City and RFC are merged into one field with three spaces between them, and
                    ' modRfc1 is cleared. For example, "MONTERREY " and " ABC123" become
                    ' "MONTERREY   ABC123".
                    modCiu1 = modCiu1.Trim & "   " & modRfc1.Trim
                    modRfc1 = ""

                    Try
                        modDecIvaLoc = DarLoc.GetDecimal(8)
                    Catch ex As Exception
                        modDecIvaLoc = 0
                    End Try

                    Try
                        modIvaLoc = DarLoc.GetString(9).Trim
                    Catch ex As Exception
                        modIvaLoc = "0"
                    End Try

                    Try
                        mVecSup = DarLoc.GetString(10)
                    Catch ex As Exception
                        mVecSup = "00000000"
                    End Try

                    Try
                        strSelCarp = DarLoc.GetString(11).Trim
                    Catch ex As Exception
                        strSelCarp = "0"
                    End Try

                    ' Column 11 picks the folder set. A value of "0", or a NULL, which also falls
                    ' back to "0", selects the standard paths, and any other value selects the Res
                    ' paths.
                    If strSelCarp = "0" Then
                        modPathVenta = modPathVentaStd
                        modPathVenta2 = modPathVentaStd2
                    Else
                        modPathVenta = modPathVentaRes
                        modPathVenta2 = modPathVentaRes2
                    End If

                    Try
                        ' Column 17 is read directly, and columns 12 to 16 are skipped.
                        mPropInc = DarLoc.GetString(17).Trim
                    Catch ex As Exception
                        mPropInc = ""
                    End Try

                    bolExisteRegistro = True

                End If

            End If

        Catch ex As Exception

            Select Case mMet
                Case 0
                    MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Case 1, 2
                    strMsgLog = "Leer_Loc - " & strLoc & " - " & ex.ToString
                    Grabar_ErrLog()
            End Select

        Finally
            If cmdLoc IsNot Nothing Then cmdLoc.Dispose()
            If dapLoc IsNot Nothing Then dapLoc.Dispose()
            If DarLoc IsNot Nothing Then DarLoc.Close()
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()

        End Try

    End Sub

    ''' <summary>
    ''' Only existence is checked: the first row sets bolExistePlu, and no column values are kept.
    ''' </summary>
    Private Sub Leer_Plu()

        bolExistePlu = False

        Try
            strCat = "SELECT * FROM AvtCpc WHERE AvtCpc_Plu = " & PreparaStr(strPlu)

            cmdCat = New SqlCommand(strCat, cnnBDCat)
            dapCat.SelectCommand = New SqlCommand(strCat, cnnBDCat)

            darCat = cmdCat.ExecuteReader

            If darCat.HasRows = True Then
                If darCat.Read = True Then
                    bolExistePlu = True
                End If
            End If

        Catch ex As Exception
            Select Case mMet
                Case 0
                    MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Case 1, 2
                    strMsgLog = "Leer_Plu - " & strCat & " - " & ex.ToString
                    Grabar_ErrLog()
            End Select

        Finally
            dapCat.Dispose()
            dasCat.Dispose()
            If darCat IsNot Nothing Then darCat.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Opens strArch in the notepad.exe found under strPF, strDirUti and the utilities subfolder.
    ''' WaitForExit blocks the form until the editor is closed.
    ''' </summary>
    Private Sub Exhibe_Errores()

        Try

            proLoc = New Process()
            proLoc.StartInfo.FileName = strPF & strDirUti & "\Utilerias de Base de Datos SQL\notepad.exe"
            proLoc.StartInfo.Arguments = strArch
            proLoc.StartInfo.WindowStyle = ProcessWindowStyle.Normal

            proLoc.Start()
            proLoc.WaitForExit()
            proLoc.Close()

        Catch ex As Exception
            Select Case mMet
                Case 0
                    MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Case 1, 2
                    strMsgLog = "ExhibeErrores - " & ex.ToString
                    Grabar_ErrLog()
            End Select

        End Try

    End Sub
    ''' <summary>
    ''' Writes strMsg as one line to VB file number 2. Print writes the text and PrintLine ends the
    ''' line. PrintLine sits outside any Try, so a closed file number raises an error to the caller.
    ''' </summary>
    Private Sub Crear_ArchivoTxt()

        strLinea = ""

        Try

            strLinea = strMsg
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        End Try

        Try
            Print(2, strLinea)
        Catch ex As Exception
            Select Case mMet
                Case 0
                    MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Case 1, 2
                    strMsgLog = "Crear_ArchivoTxt - " & ex.ToString
                    Grabar_ErrLog()
            End Select

        End Try

        PrintLine(2)

    End Sub
    Private Sub Validar_CarpetaAvt()
        Try
            ' Mid$(CurDir(), 1, 2) keeps the drive letter and colon, so "C:\App" gives
            ' "C:\TrfAvt". The parent is created before Bak, and errors such as the folder already
            ' existing are ignored.
            MkDir(Mid$(CurDir(), 1, 2) & "\TrfAvt")
        Catch ex As Exception

        End Try
        Try
            MkDir(Mid$(CurDir(), 1, 2) & "\TrfAvt\Bak")
        Catch ex As Exception

        End Try
    End Sub
    Private Sub Actualizar_Moc()
        ' Motivos de cancelación de las partidas; se dan de alta cuando AvtMoc está vacía
        Dim strMoc() As String = {"COMIDA FRIA", "MAL SERVICIO", "QUEMADO", "CRUDO", "TIEMPO DE ESPERA", "ERROR DE MESERO", "CUENTA EQUIVOCADA", "CAMBIO DE MESA", "NO GUSTO"}
        Try
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()
            cmdLoc = New SqlCommand("SELECT COUNT(*) FROM AvtMoc", cnnBDAvt)
            ' Rows are inserted only when the table is empty, so existing reasons are never
            ' duplicated. Keys 1 to 9 come from intJ + 1 and match the array order.
            If CInt(cmdLoc.ExecuteScalar) = 0 Then
                For intJ = 0 To 8
                    strDatos = "INSERT INTO AvtMoc VALUES (@Cve, @Des)"
                    Actualiza_datos2("@Cve", CStr(intJ + 1), "@Des", strMoc(intJ))
                Next
            End If
        Catch ex As Exception
            Select Case mMet
                Case 0
                    MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Case 1, 2
                    strMsgLog = "Actualizar_Moc - " & ex.ToString
                    Grabar_ErrLog()
            End Select
        Finally
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()
        End Try
    End Sub
    Private Sub Reasignar_NombreLargo()
        ' Upper-cases both PLU names in place.
        strNomPlu = UCase(strNomPlu)
        strNcoPlu = UCase(strNcoPlu)
    End Sub
    ''' <summary>
    ''' Checks six folders from the parent down and hands each to Graba_Carp, which creates the ones
    ''' that are missing.
    ''' </summary>
    Private Sub Validar_CarpetaBdrive()

        strCarp = Mid(CurDir(), 1, 2) & "\BDrive"

        ExisteCarpeta = Directory.Exists(strCarp)
        Graba_Carp()

        strCarp = Mid(CurDir(), 1, 2) & "\BDrive\ZBack"

        ExisteCarpeta = Directory.Exists(strCarp)
        Graba_Carp()

        ' The location label is appended with no separator, so the label "05" on drive C: gives
        ' "C:\BDrive\ZBack05".
        strCarp = Mid(CurDir(), 1, 2) & "\BDrive\ZBack" & lblLoc.Text

        ExisteCarpeta = Directory.Exists(strCarp)
        Graba_Carp()

        strCarp = Mid(CurDir(), 1, 2) & "\BDrive\ZBack2"

        ExisteCarpeta = Directory.Exists(strCarp)
        Graba_Carp()

        strCarp = Mid(CurDir(), 1, 2) & "\BDrive\ZBack2\ZBack"

        ExisteCarpeta = Directory.Exists(strCarp)
        Graba_Carp()

        strCarp = Mid(CurDir(), 1, 2) & "\BDrive\ZBack2\ZBack" & lblLoc.Text

        ExisteCarpeta = Directory.Exists(strCarp)
        Graba_Carp()

    End Sub
    Private Sub Graba_Carp()
        If Not ExisteCarpeta Then
            Try
                ' Creation errors are swallowed, so a folder that cannot be created goes
                ' unreported.
                MkDir(strCarp)
            Catch ex As Exception
            End Try
        End If

    End Sub
    Private Sub Grabar_ErrLog()

        ' The log is opened for appending. Each entry starts with the day, the upper-cased month
        ' abbreviation, the year and the time, then two spaces and strMsgLog. Exceptions here are
        ' not caught, so a missing log folder reaches the routine that was reporting its own
        ' error.
        Using sw As StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(Mid(CurDir(), 1, 2) & "\SierraDocs\Bitacoras\Bitacora_Avt.log", True)
            sw.WriteLine(Format(Now, "dd-MMM-yyyy  HH:mm:ss  ").ToUpper & strMsgLog)
            sw.Close()
        End Using

    End Sub

End Class
