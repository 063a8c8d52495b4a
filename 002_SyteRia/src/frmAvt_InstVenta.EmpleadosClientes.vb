Partial Public Class frmAvt_InstVenta
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Reads only the first line of strOrder1 in strPathTrfAvt and takes the sale date from the six
    ''' characters at column 41, read as month, day and two-digit year. The date goes to datFecVta,
    ''' with today as the fallback.
    ''' </summary>
    Private Sub Obtener_fecha()
        'Abrimos el archivo order1
        intReg = 0
        strFecVta = ""
        ' An open or read failure is swallowed and leaves strFecVta empty, so the date falls back
        ' to today. FileClose in Finally runs in every case, including after Exit While.
        Try
            FileOpen(1, strPathTrfAvt & "\" & strOrder1, OpenMode.Input)
            While (Not EOF(1))
                strLinea = LineInput(1)
                If intReg = 0 Then
                    strFecVta = Mid$(strLinea, 41, 6)
                    ' The loop leaves on the first line, so intReg is still 0 when it ends.
                    Exit While
                End If
                intReg = intReg + 1
            End While
        Catch ex As Exception
        Finally
            FileClose(1)
        End Try
        intMax = intReg
        Try
            ' Fewer than six characters, from a missing file or a short line, means there is no
            ' usable date.
            If Len(strFecVta) < 6 Then
                datFecVta = DateAndTime.Today
            Else
                ' For example, "031524" gives month Val("03")=3, day Val("15")=15 and year
                ' Val("24")=24, and DateSerial expands the year by its two-digit-year rule. Val
                ' gives 0 for non-digits, and DateSerial carries out-of-range parts into
                ' neighbouring months or years instead of failing.
                datFecVta = DateSerial(Val(Mid$(strFecVta, 5, 2)), Val(Mid$(strFecVta, 1, 2)), Val(Mid$(strFecVta, 3, 2)))
            End If
        Catch ex As Exception
            datFecVta = DateAndTime.Today
        End Try
    End Sub
    ''' <summary>
    ''' Makes sure the TrfAvt and TrfAvt\Bak folders exist at the root of the current drive. It also
    ''' makes sure Pos2Asc.exe and posb are there, copying each from the utilities folder under
    ''' strPF &amp; strDirUti only when it is absent.
    ''' </summary>
    Private Sub Validar_CarpetaAvt()
        Try
            ' Mid$(CurDir(), 1, 2) is the drive part of the current directory, e.g. "C:" from
            ' "C:\App\Bin". MkDir fails when the folder already exists, and the empty Catch turns
            ' this into an ensure-exists step.
            MkDir(Mid$(CurDir(), 1, 2) & "\TrfAvt")
        Catch ex As Exception

        End Try
        Try
            MkDir(Mid$(CurDir(), 1, 2) & "\TrfAvt\Bak")
        Catch ex As Exception

        End Try
        ' Dir returns an empty string when no file matches, so an existing copy is never
        ' overwritten.
        If Dir(Mid$(CurDir(), 1, 2) & "\TrfAvt\Pos2Asc.exe") = "" Then
            str1 = strPF & strDirUti & "\Utilerias de Base de Datos SQL\" & "Pos2Asc.exe"
            str2 = Mid$(CurDir(), 1, 2) & "\TrfAvt\Pos2Asc.exe"
            FileCopy(str1, str2)
        End If
        If Dir(Mid$(CurDir(), 1, 2) & "\TrfAvt\posb") = "" Then
            str1 = strPF & strDirUti & "\Utilerias de Base de Datos SQL\" & "posb"
            str2 = Mid$(CurDir(), 1, 2) & "\TrfAvt\posb"
            FileCopy(str1, str2)
        End If
    End Sub
    ''' <summary>
    ''' Opens its own connection on modstrcnnBDAvt and asks vwEys for rows whose aDia equals intDia,
    ''' the day of year set by the start button. It sets bolExisteEys when at least one row comes
    ''' back, and closes and disposes the connection before returning.
    ''' </summary>
    Private Sub Leer_Eys()
        bolExisteEys = False
        Try
            cnnBDNomAvt.ConnectionString = modstrcnnBDAvt
            cnnBDNomAvt.Open()
            ' PreparaStr quotes the number as text, so day 34 becomes '34'.
            strNomAvt = "SELECT * FROM vwEys WHERE aDia = " & PreparaStr(CStr(intDia))
            cmdNomAvt = New SqlClient.SqlCommand(strNomAvt, cnnBDNomAvt)
            dapNomAvt.SelectCommand = New SqlClient.SqlCommand(strNomAvt, cnnBDNomAvt)
            darNomAvt = cmdNomAvt.ExecuteReader
            If darNomAvt.HasRows Then
                If darNomAvt.Read() Then
                    bolExisteEys = True
                End If
            End If
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, "Error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        Finally
            dapNomAvt.Dispose()
            dasNomAvt.Dispose()
            cnnBDNomAvt.Close()
            cnnBDNomAvt.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Looks up strPlu in AvtCat on cnnBDCat, which must already be open because this method
    ''' neither opens nor closes it. Columns are read by position: 1 into strNolPlu, 2 into
    ''' strNocPlu and 7 into strDepto.
    ''' </summary>
    Private Sub Leer_NolPLu()
        ' The found flag is the same bolExisteEys that Leer_Eys sets, so a caller must read it
        ' before either method runs again.
        bolExisteEys = False
        strNolPlu = ""
        strNocPlu = ""
        strDepto = ""
        Try
            strCat = "SELECT * FROM AvtCat WHERE AvtCat_Plu = " & PreparaStr(strPlu)
            cmdCat = New SqlClient.SqlCommand(strCat, cnnBDCat)
            dapCat.SelectCommand = New SqlClient.SqlCommand(strCat, cnnBDCat)
            darCat = cmdCat.ExecuteReader
            If darCat.HasRows Then
                If darCat.Read() Then
                    ' Each GetString is guarded separately, so a NULL or non-text value in one
                    ' column becomes an empty string without losing the other columns.
                    Try
                        strNolPlu = darCat.GetString(1)
                    Catch ex As Exception
                        strNolPlu = ""
                    End Try
                    Try
                        strNocPlu = darCat.GetString(2)
                    Catch ex As Exception
                        strNocPlu = ""
                    End Try
                    Try
                        strDepto = darCat.GetString(7)
                    Catch ex As Exception
                        strDepto = ""
                    End Try
                    bolExisteEys = True
                End If
            End If
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, "Error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        Finally
            dapCat.Dispose()
            dasCat.Dispose()
            ' Closing the reader frees cnnBDCat for the next command on the same connection.
            If darCat IsNot Nothing Then darCat.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Scans the CSV strPluToCsv in mstrPathAvt for a line whose first five characters equal
    ''' strPlu. The name is the trimmed 24 characters at column 20, with quotes removed. strNolPlu
    ''' stays empty when no line matches.
    ''' </summary>
    Private Sub Leer_NolPlu2()
        Try
            FileOpen(4, mstrPathAvt & "\" & strPluToCsv, OpenMode.Input)
            intJ = 0
            strNolPlu = ""
            While (Not EOF(4))
                strLinea2 = LineInput(4)
                intJ = intJ + 1
                strNumPlu = Mid(strLinea2, 1, 5)
                ' Val of a non-numeric or zero code is 0, so heading and blank lines are skipped
                ' before the comparison.
                If Val(strNumPlu) > 0 Then
                    ' The comparison is exact text, so strPlu must have the file's padding:
                    ' "00123" does not match "123".
                    If strNumPlu = strPlu Then
                        strNolPlu = Mid(strLinea2, 20, 24).Trim
                        strNolPlu = EliminaComillas(strNolPlu).Trim
                        ' Exit Sub inside Try still runs Finally, which closes file 4.
                        Exit Sub
                    End If
                End If
            End While
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        Finally
            FileClose(4)
        End Try
    End Sub
    ''' <summary>
    ''' Runs SNC_Export.exe hidden, with mstrPathAvt as the current directory, and waits for it to
    ''' end. It then copies strPluToCsv from strPathPos into mstrPathAvt, where Leer_NolPlu2 reads
    ''' it.
    ''' </summary>
    Private Sub Crear_AscB()
        ChDir(mstrPathAvt)
        Try
            proLoc = New Process
            proLoc.StartInfo.FileName = "SNC_Export.exe"
            proLoc.StartInfo.Arguments = " XXX XXX -S POSB_CSV"
            proLoc.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            proLoc.Start()
            ' Waiting keeps the copy from starting before the export has finished.
            proLoc.WaitForExit()
            proLoc.Close()
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
        Try
            strFue = strPathPos & "\" & strPluToCsv
            strDes = mstrPathAvt & "\" & strPluToCsv
            ' A failed copy is ignored and leaves whatever file mstrPathAvt already had.
            FileCopy(strFue, strDes)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Reads strPosb as a binary stream of records and refreshes the name fields in AvtEmp for each
    ''' employee record. Leer_Emp checks for the code on cnnBDEmp and Grabar_Emp writes through
    ''' cnnBDAvt, so both connections stay open for the whole loop.
    ''' </summary>
    Private Sub Actualizar_Empleados()
        ChDir(mstrPathAvt)
        Try
        ' In binary mode FileGet reads as many characters as strRegistro already holds, so
        ' strRegistro must be sized to the record length beforehand.
        FileOpen(1, strPosb, OpenMode.Binary)
        ' intK counts the written employees, starting at 1.
        intK = 1

        cnnBDEmp.ConnectionString = modstrcnnBDAvt
        cnnBDEmp.Open()

        cnnBDAvt.ConnectionString = modstrcnnBDAvt
        cnnBDAvt.Open()

        While (Not EOF(1))
            FileGet(1, strRegistro)
            ' Records starting "19" with type "0002" at offset 18 are employees. Offset 2 holds
            ' the 4-character code, offset 22 the 24-character long name and offset 46 the
            ' 12-character short name.
            If strRegistro.Substring(0, 2) = "19" Then
                strRcd = strRegistro.Substring(18, 4).ToString
                If strRcd = "0002" Then
                    strNum = strRegistro.Substring(2, 4).ToString
                    strNol = strRegistro.Substring(22, 24).ToString
                    strNol = EliminaComillas(strNol)
                    strNoc = strRegistro.Substring(46, 12).ToString
                    strNoc = EliminaComillas(strNoc)
                    strAut = "0"
                    If Len(strNol.Trim) = 0 Then
                        strNol = ""
                    End If
                    If Len(strNoc.Trim) = 0 Then
                        strNoc = ""
                    End If

                    strCve = strNum
                    ' Status "0" sends Leer_Emp and Grabar_Emp to the AvtEmp table.
                    strStaCat = "0"
                    Leer_Emp()
                    ' This is a text comparison: four-digit codes from "0001" to "9999" pass,
                    ' while "0000" and codes starting with a letter fall outside.
                    If strCve >= "0001" And strCve <= "9999" Then
                        Grabar_Emp()
                        intK = intK + 1
                    End If
                End If
            End If
        End While

        Finally
        ' There is no Catch, so an error leaves the method after the connections and file are
        ' closed and reaches the caller.
        cnnBDEmp.Close()
        cnnBDEmp.Dispose()

        cnnBDAvt.Close()
        cnnBDAvt.Dispose()

        FileClose(1)
        End Try
    End Sub
    ''' <summary>
    ''' Makes the same pass over strPosb as Actualizar_Empleados but with status "1". Each employee
    ''' code is looked up in AvtEmpX and inserted there only when absent, and the names are read but
    ''' not stored.
    ''' </summary>
    Private Sub Alta_Empleados()
        ChDir(mstrPathAvt)
        Try
        FileOpen(1, strPosb, OpenMode.Binary)
        intK = 1

        cnnBDEmp.ConnectionString = modstrcnnBDAvt
        cnnBDEmp.Open()

        cnnBDAvt.ConnectionString = modstrcnnBDAvt
        cnnBDAvt.Open()

        While (Not EOF(1))
            FileGet(1, strRegistro)
            If strRegistro.Substring(0, 2) = "19" Then
                strRcd = strRegistro.Substring(18, 4).ToString
                If strRcd = "0002" Then
                    strNum = strRegistro.Substring(2, 4).ToString
                    strNol = strRegistro.Substring(22, 24).ToString
                    strNol = EliminaComillas(strNol)
                    strNoc = strRegistro.Substring(46, 12).ToString
                    strNoc = EliminaComillas(strNoc)
                    strAut = "0"
                    If Len(strNol.Trim) = 0 Then
                        strNol = ""
                    End If
                    If Len(strNoc.Trim) = 0 Then
                        strNoc = ""
                    End If

                    strCve = strNum
                    ' Status "1" selects AvtEmpX in both Leer_Emp and Grabar_Emp.
                    strStaCat = "1"
                    Leer_Emp()
                    If strCve >= "0001" And strCve <= "9999" Then
                        Grabar_Emp()
                        intK = intK + 1
                    End If
                End If
            End If
        End While

        Finally
        cnnBDEmp.Close()
        cnnBDEmp.Dispose()

        cnnBDAvt.Close()
        cnnBDAvt.Dispose()

        FileClose(1)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the SKU2 rows through Cargar_Clientes and writes each valid one into AvtCli. It
    ''' updates the name when Leer_Cli finds the code on cnnBDCli and inserts otherwise, with writes
    ''' going through cnnBDAvt.
    ''' </summary>
    Private Sub Actualizar_Clientes()
        Cargar_Clientes()
        ' The connections are opened only when the load succeeded.
        If bolExisteBDSku = True Then
            cnnBDCli.ConnectionString = modstrcnnBDAvt
            cnnBDCli.Open()

            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()

            If davSku.Count > 0 Then
                ' intMax scales the progress bar, so one PerformStep per row fills it.
                intMax = davSku.Count
                Parametros_ProgressBar()

                For intI = 0 To davSku.Count - 1
                    PBar1.PerformStep()
                    Try
                        dr1 = dasSku.Tables("tabSku").Rows(intI)
                        Try
                            strCve = dr1("aCve").Trim
                        Catch ex As Exception
                            strCve = ""
                        End Try
                        Try
                            strNol = dr1("aNom").Trim
                        Catch ex As Exception
                            strNol = ""
                        End Try
                        Try
                            ' The name is cut to at most 80 characters before it is stored.
                            strNol = Mid$(strNol, 1, 80).Trim
                        Catch ex As Exception
                            strNol = ""
                        End Try
                        Try
                            ' A code that is not a whole number, or is outside the Integer range,
                            ' counts as 0 and the row is skipped.
                            intCve = CInt(strCve)
                        Catch ex As Exception
                            intCve = 0
                        End Try

                        If intCve > 0 Then
                            If Len(strCve) <= 10 Then
                                ' Codes of up to 10 characters lose their first two characters,
                                ' e.g. "0012345" becomes "12345", which is the key used in AvtCli.
                                strCve = Mid$(strCve, 3)
                                Leer_Cli()
                                Grabar_Cli()
                            End If
                        End If
                    Catch ex As Exception
                        ' An error shows a message for that row, and the loop goes on with the
                        ' next one.
                        System.Windows.Forms.MessageBox.Show(ex.Message.ToString)
                    End Try
                Next intI
                PBar1.Visible = False
            End If

            cnnBDCli.Close()
            cnnBDCli.Dispose()

            cnnBDAvt.Close()
            cnnBDAvt.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Fills dasSku.tabSku from SKU2, with the index as aCve, the record cast to 234 characters as
    ''' aNom and ID_INDEX as aInd, and exposes the rows through davSku. bolExisteBDSku is set only
    ''' after Fill succeeds, and any failure is swallowed with the flag left False.
    ''' </summary>
    Private Sub Cargar_Clientes()
        Try
            bolExisteBDSku = False
            cnnBDSku.ConnectionString = strcnnBDSku
            cnnBDSku.Open()
            strSku = "SELECT [SKU_INDEX] as aCve,CAST(SKU_Record as VARCHAR(234)) as aNom,[ID_INDEX] as aInd FROM SKU2"
            dapSku.SelectCommand = New SqlClient.SqlCommand(strSku, cnnBDSku)
            dasSku = New DataSet
            dapSku.Fill(dasSku, "tabSku")
            datSku = dasSku.Tables("tabSku")
            If Not (dasSku Is Nothing) Then
                davSku = New DataView
                davSku = dasSku.Tables("tabSku").DefaultView
                bolExisteBDSku = True
            End If
        Catch ex As Exception
        Finally
            dapSku.Dispose()
            dasSku.Dispose()
            cnnBDSku.Close()
            cnnBDSku.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Reads strPosb as fixed-length records the size of RegPosb2. For a record starting "001600"
    ''' it copies the 24-character fields at columns 23, 47, 71 and 95 into modEmp1, modDom1,
    ''' modCol1 and modCiu1, and the last such record wins.
    ''' </summary>
    Private Sub Leer_Encabezados()
        ChDir(mstrPathAvt)
        FileOpen(1, strPosb, OpenMode.Random, , , Len(RegPosb2))
        intK = 1
        While (Not EOF(1))
            Try
                ' A failed read leaves RegPosb2 holding the previous record, which is then
                ' examined again.
                FileGet(1, RegPosb2, intK)
            Catch ex As Exception

            End Try
            strLinea = RegPosb2.Linea2
            If Mid$(strLinea, 1, 6) = "001600" Then
                modEmp1 = Mid$(strLinea, 23, 24).Trim
                modDom1 = Mid$(strLinea, 47, 24).Trim
                modCol1 = Mid$(strLinea, 71, 24).Trim
                modCiu1 = Mid$(strLinea, 95, 24).Trim
                modRfc1 = ""
            End If
            intK = intK + 1
        End While
        FileClose(1)
    End Sub
    ''' <summary>
    ''' Writes the employee held in strCve, strNol, strNoc and strAut, choosing by strStaCat and by
    ''' bolExisteEmp from the preceding Leer_Emp. The commands set on dapEmp are not run; the SQL
    ''' goes through strDatos to Actualiza_datos2 on cnnBDAvt.
    ''' </summary>
    Private Sub Grabar_Emp()
        Select Case strStaCat
            Case "0"
                Try
                    If bolExisteEmp = True Then
                        strEmp = "UPDATE AvtEmp SET AvtEmp_Nol = " & PreparaStr(strNol.Trim) & " ,AvtEmp_Noc = " & PreparaStr(strNoc.Trim) & " WHERE AvtEmp_Cve = " & PreparaStr(strCve)
                        dapEmp.UpdateCommand = New SqlClient.SqlCommand(strEmp, cnnBDEmp)
                        strDatos = strEmp
                        Actualiza_datos2()
                    Else
                        ' The values follow the table's column order: code, long name, short name
                        ' and strAut.
                        strEmp = "INSERT INTO AvtEmp VALUES (" & PreparaStr(strCve) & "," & PreparaStr(strNol.Trim) & "," & PreparaStr(strNoc.Trim) & "," & PreparaStr(strAut) & ")"
                        dapEmp.InsertCommand = New SqlClient.SqlCommand(strEmp, cnnBDEmp)
                        strDatos = strEmp
                        Actualiza_datos2()

                    End If
                Catch ex As Exception
                    System.Windows.Forms.MessageBox.Show(ex.Message.ToString, "Error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                Finally
                    dapEmp.Dispose()
                End Try
            Case "1"
                Try
                    ' AvtEmpX rows hold only the code, so an existing one needs no update.
                    If bolExisteEmp = False Then
                        strEmp = "INSERT INTO AvtEmpX VALUES (" & PreparaStr(strCve) & ")"
                        dapEmp.InsertCommand = New SqlClient.SqlCommand(strEmp, cnnBDEmp)
                        strDatos = strEmp
                        Actualiza_datos2()
                    End If
                Catch ex As Exception
                    System.Windows.Forms.MessageBox.Show(ex.Message.ToString, "Error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                Finally
                    dapEmp.Dispose()
                End Try
        End Select
    End Sub
    ''' <summary>
    ''' Updates the name of client strCve in AvtCli when Leer_Cli found it, and inserts a row
    ''' otherwise. The SQL runs through Actualiza_datos2 on cnnBDAvt.
    ''' </summary>
    Private Sub Grabar_Cli()
        Try
            If bolExisteCli = True Then
                strCli = "UPDATE AvtCli SET AvtCli_Nol = " & PreparaStr(strNol.Trim) & " WHERE AvtCli_Cve = " & PreparaStr(strCve)
                dapCli.UpdateCommand = New SqlClient.SqlCommand(strCli, cnnBDCli)
                strDatos = strCli
                Actualiza_datos2()
            Else
                ' PreparaStr("") returns the bare word NULL, so the last three columns are stored
                ' as SQL NULL.
                strCli = "INSERT INTO AvtCli VALUES (" & PreparaStr(strCve) & "," & PreparaStr(strNol) & "," & PreparaStr("") & "," & PreparaStr("") & "," & PreparaStr("") & ")"
                dapCli.InsertCommand = New SqlClient.SqlCommand(strCli, cnnBDCli)
                strDatos = strCli
                Actualiza_datos2()
            End If
        Catch ex As Exception
        Finally
            dapCli.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Sets bolExisteEmp when strCve exists in AvtEmp (status "0") or AvtEmpX (status "1"), using
    ''' cnnBDEmp, which the caller keeps open.
    ''' </summary>
    Private Sub Leer_Emp()
        Try
            bolExisteEmp = False
            ' Any other status leaves strEmp holding the previous statement.
            Select Case strStaCat
                Case "0"
                    strEmp = "SELECT * FROM AvtEmp WHERE AvtEmp_Cve = " & PreparaStr(strCve)
                Case "1"
                    strEmp = "SELECT * FROM AvtEmpX WHERE AvtEmpX_Cve = " & PreparaStr(strCve)
            End Select
            cmdEmp = New SqlClient.SqlCommand(strEmp, cnnBDEmp)
            dapEmp.SelectCommand = New SqlClient.SqlCommand(strEmp, cnnBDEmp)
            darEmp = cmdEmp.ExecuteReader
            If darEmp.HasRows Then
                If darEmp.Read() Then
                    bolExisteEmp = True
                End If
                bolExisteEmp = True
            End If
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString)
        Finally
            cmdEmp.Dispose()
            dapEmp.Dispose()
            ' The reader must be closed before cnnBDEmp can run the next command in the loop.
            If darEmp IsNot Nothing Then darEmp.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Sets bolExisteCli when strCve exists in AvtCli, on cnnBDCli, which Actualizar_Clientes keeps
    ''' open. The reader is closed in Finally so the next row's query can run.
    ''' </summary>
    Private Sub Leer_Cli()
        Try
            bolExisteCli = False
            strCli = "SELECT * FROM AvtCli WHERE AvtCli_Cve = " & PreparaStr(strCve)
            cmdCli = New SqlClient.SqlCommand(strCli, cnnBDCli)
            dapCli.SelectCommand = New SqlClient.SqlCommand(strCli, cnnBDCli)
            darCli = cmdCli.ExecuteReader
            If darCli.HasRows Then
                If darCli.Read() Then
                    bolExisteCli = True
                End If
                bolExisteCli = True
            End If
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString)
        Finally
            cmdCli.Dispose()
            dapCli.Dispose()
            If darCli IsNot Nothing Then darCli.Close()
        End Try
    End Sub
End Class
