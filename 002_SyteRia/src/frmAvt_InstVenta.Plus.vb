Imports System.IO

Partial Public Class frmAvt_InstVenta
    Inherits System.Windows.Forms.Form


#Region " Código generado por el Diseñador de Windows Forms "

#End Region



    ''' <summary>
    ''' Loads a sales transfer into the SQL database and checks it against the catalog.
    ''' Crear_Catalogo_plus reads a fixed-width PLU file into AvtCat and AvtCpc. Verifica_Plus and
    ''' Verifica_Emps then reread the order file, and each item or employee that Leer_Plu or
    ''' Leer_Emp cannot find is written as a line to file number 2 by Crear_ArchivoTxt and counted
    ''' in intKont. Leer_Loc loads the location's settings from AvtLoc, and Verificar_973 turns
    ''' oversized amounts negative across several tables. The methods pass data through form-level
    ''' fields such as strLinea, strPlu, intI and the cnnBD connections, not parameters, so each
    ''' helper relies on its caller having set those fields and opened the connection it uses.
    ''' </summary>
    Private Sub Crear_Catalogo_plus()
        ChDir(strPathTrfAvt)
        PBar1.PerformStep()
        Try
            ' One connection is opened for the whole file, because Alta_AvtPlu and Alta_CatPlu
            ' build their commands on cnnBDAvt for every line.
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()
            FileOpen(5, strPathTrfAvt & "\" & strPluToCsv, OpenMode.Input)
            intK = 0
            Do While Not EOF(5)
                strLinea = LineInput(5)
                intK = intK + 1
                PBar1.PerformStep()
                ' Columns are fixed: PLU number 1-5, short name 7-18, name 20-43, department
                ' 72-75.
                strNumPlu = Mid(strLinea, 1, 5)
                strNomPlu = Mid(strLinea, 20, 24).Trim
                strNomPlu = EliminaComillas(strNomPlu)
                strNcoPlu = Mid(strLinea, 7, 12).Trim
                strNcoPlu = EliminaComillas(strNcoPlu)
                strDepto = Mid(strLinea, 72, 4).Trim
                ' Prices are 7-digit amounts in cents, e.g. "0001250" gives 1250 / 100 = 12.50.
                ' Val returns 0 for a blank or non-numeric field, so a bad price becomes 0 without
                ' an error.
                decPr1Plu = Val(Mid(strLinea, 45, 7)) / 100
                decPr2Plu = Val(Mid(strLinea, 53, 7)) / 100
                decPr3Plu = Val(Mid(strLinea, 82, 7)) / 100
                ' AvtCat gets a row only for a nonzero PLU whose first digit is not "9" and whose
                ' second and third digits are not "0", whose short name does not start with "*" or
                ' "&", and whose name is not "NULL". For example "12345" passes, while "90001",
                ' "10345" and "12045" are skipped.
                If Val(strNumPlu) > 0 AndAlso Mid(strNumPlu, 1, 1) <> "9" AndAlso Mid(strNumPlu, 2, 1) <> "0" AndAlso Mid(strNumPlu, 3, 1) <> "0" AndAlso Mid(strNcoPlu, 1, 1) <> "*" AndAlso Mid(strNcoPlu, 1, 1) <> "&" AndAlso strNomPlu.Trim <> "NULL" Then
                    Alta_AvtPlu()
                End If
                ' AvtCpc takes every nonzero PLU with a name other than "NULL", so it receives
                ' every row that AvtCat gets plus the excluded ones.
                If Val(strNumPlu) > 0 AndAlso strNomPlu.Trim <> "NULL" Then
                    Alta_CatPlu()
                End If
            Loop
            '-------------FIN DE AvtCpc-----------
        Catch ex As Exception
            ' Insert errors are caught inside Alta_AvtPlu and Alta_CatPlu, so an exception that
            ' reaches this point, such as a failed open or read, stops the rest of the file. The
            ' Finally still closes file 5 and the connection.
            MessageBox.Show(ex.Message)
        Finally
            PBar1.Visible = False
            FileClose(5)
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Builds a literal INSERT from the current PLU fields in AvtCat column order: number, name,
    ''' short name, three prices, strVacio, department. The text is passed on in strDatos to
    ''' Actualiza_datosCat. A failing row shows its message and the caller's loop continues.
    ''' </summary>
    Private Sub Alta_AvtPlu()
        Try
            strAvt = "INSERT INTO AvtCat VALUES (" & PreparaStr(strNumPlu) & "," & PreparaStr(strNomPlu) & "," & PreparaStr(strNcoPlu) & "," & PreparaStr(decPr1Plu) & "," & PreparaStr(decPr2Plu) & "," & PreparaStr(decPr3Plu) & "," & PreparaStr(strVacio) & "," & PreparaStr(strDepto) & ")"
            dapAvt.InsertCommand = New SqlClient.SqlCommand(strAvt, cnnBDAvt)
            strDatos = strAvt
            Actualiza_datosCat()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            dapAvt.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Same as Alta_AvtPlu but for AvtCpc. It has seven values with no department, and it runs
    ''' through Actualiza_datos2.
    ''' </summary>
    Private Sub Alta_CatPlu()
        Try
            strAvt = "INSERT INTO AvtCpc VALUES (" & PreparaStr(strNumPlu) & "," & PreparaStr(strNomPlu) & "," & PreparaStr(strNcoPlu) & "," & PreparaStr(decPr1Plu) & "," & PreparaStr(decPr2Plu) & "," & PreparaStr(decPr3Plu) & "," & PreparaStr(strVacio) & ")"
            dapAvt.InsertCommand = New SqlClient.SqlCommand(strAvt, cnnBDAvt)
            strDatos = strAvt
            Actualiza_datos2()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            dapAvt.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Copies the AvtLoc row for modNumLoc into module fields by column ordinal. Each column has
    ''' its own Try, so a NULL or wrong-typed column gets a default instead of stopping the rest.
    ''' bolExisteRegistro becomes True only when a row was actually read.
    ''' </summary>
    Private Sub Leer_Loc()   'Se usa para localizar el Email de la Locación
        Try
            bolExisteRegistro = False
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()
            strLoc = "SELECT * FROM AvtLoc" & " WHERE AvtLoc_Cve = " & PreparaStr(modNumLoc)
            cmdLoc = New SqlClient.SqlCommand(strLoc, cnnBDAvt)
            dapLoc.SelectCommand = New SqlClient.SqlCommand(strLoc, cnnBDAvt)
            DarLoc = cmdLoc.ExecuteReader
            If DarLoc.HasRows Then
                If DarLoc.Read Then
                    Try
                        modNomLoc = DarLoc.GetString(1).Trim
                    Catch ex As Exception
                        modNomLoc = ""
                    End Try
                    '----------Para Trf Mail-------
                    Try
                        modPathUrl = DarLoc.GetString(2).Trim
                    Catch ex As Exception
                        modPathUrl = ""
                    End Try
                    '-----Fin de Mail---------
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
                    ' City and RFC are joined into modCiu1 with three spaces between them, and
                    ' modRfc1 is cleared. For example, "Centro" and "XYZ" give "Centro   XYZ".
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
                        mVecSup = DarLoc.GetString(10)  'Para vector de promociones
                    Catch ex As Exception
                        mVecSup = "00000000"
                    End Try
                    Try
                        strSelCarp = DarLoc.GetString(11).Trim
                    Catch ex As Exception
                        strSelCarp = "0"
                    End Try
                    ' A column 11 value of "0", or an unreadable value, selects the standard sale
                    ' paths. Any other value selects the Res paths.
                    If strSelCarp = "0" Then
                        modPathVenta = modPathVentaStd
                        modPathVenta2 = modPathVentaStd2
                    Else
                        modPathVenta = modPathVentaRes
                        modPathVenta2 = modPathVentaRes2
                    End If
                    Try
                        ' Ordinal 17 is read directly, so columns 12 to 16 are not used here.
                        mPropInc = DarLoc.GetString(17).Trim 'Para la propina incluida o 10%
                    Catch ex As Exception
                        mPropInc = ""
                    End Try
                    bolExisteRegistro = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdLoc.Dispose()
            dapLoc.Dispose()
            If DarLoc IsNot Nothing Then DarLoc.Close()
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Rereads the order file as file 3. For each item record (column 9 "1") with a PLU in columns
    ''' 31-35, it checks AvtCpc through Leer_Plu on cnnBDCat. Each missing PLU adds one to intKont
    ''' and one line to file 2, so the caller must open file 2 and reset intKont first.
    ''' </summary>
    Private Sub Verifica_Plus()
        ChDir(strPathTrfAvt)
        Try
            cnnBDCat.ConnectionString = modstrcnnBDAvt
            cnnBDCat.Open()
            FileOpen(3, strPathTrfAvt & "\" & strOrder1, OpenMode.Input)
            intI = 0
            Do While Not EOF(3)
                strLinea = LineInput(3)
                intI = intI + 1
                PBar1.PerformStep()
                Select Case Mid(strLinea, 9, 1)
                    Case "1"
                        strPlu = Mid(strLinea, 31, 5)
                        strNocPlu = Mid(strLinea, 37, 8)
                        strCta = Mid(strLinea, 21, 6)
                        ' The blank test compares against exactly five spaces. A line too short to
                        ' reach column 31 gives a shorter string, and that string is still looked
                        ' up.
                        If strPlu <> "     " Then
                            Leer_Plu()
                            If bolExistePlu = False Then
                                intKont = intKont + 1
                                strMsg = "Cuenta " & strCta & ":  El plu " & strPlu & " " & strNocPlu & " fué dado de baja de la Base de Datos POS-R"
                                Crear_ArchivoTxt()
                            End If
                        End If
                End Select
            Loop
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            PBar1.Visible = False
            FileClose(3)
            cnnBDCat.Close()
            cnnBDCat.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Works like Verifica_Plus but for sale headers (column 9 "0"), with the employee key in
    ''' columns 91-94. Leer_Emp runs before the blank check, so a blank key is also looked up, but
    ''' only a nonblank missing key is reported.
    ''' </summary>
    Private Sub Verifica_Emps()
        ChDir(strPathTrfAvt)
        Try
            cnnBDEmp.ConnectionString = modstrcnnBDAvt
            cnnBDEmp.Open()
            FileOpen(3, strPathTrfAvt & "\" & strOrder1, OpenMode.Input)
            intI = 0
            Do While Not EOF(3)
                strLinea = LineInput(3)
                intI = intI + 1
                PBar1.PerformStep()
                Select Case Mid(strLinea, 9, 1)  'Verificación de empleados
                    Case "0"
                        strCve = Mid(strLinea, 91, 4)
                        strCta = Mid(strLinea, 21, 6)
                        strNoc = Mid(strLinea, 30, 6)
                        strStaCat = "1"
                        Leer_Emp()
                        If strCve <> "    " Then
                            If bolExisteEmp = False Then
                                intKont = intKont + 1
                                strMsg = "Cuenta " & strCta & ":  El Empleado " & strCve & " " & strNoc & " fué dado de baja de la Base de Datos POS-R"
                                Crear_ArchivoTxt()
                            End If
                        End If
                End Select
            Loop
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            PBar1.Visible = False
            FileClose(3)
            cnnBDEmp.Close()
            cnnBDEmp.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' bolExistePlu ends True only when AvtCpc holds a row for strPlu. The reader is closed in the
    ''' Finally so the next call can open a new reader on the same cnnBDCat, which must already be
    ''' open.
    ''' </summary>
    Private Sub Leer_Plu()
        bolExistePlu = False
        Try
            strCat = "SELECT * FROM AvtCpc" & " WHERE AvtCpc_Plu = " & PreparaStr(strPlu)
            cmdCat = New SqlClient.SqlCommand(strCat, cnnBDCat)
            dapCat.SelectCommand = New SqlClient.SqlCommand(strCat, cnnBDCat)
            darCat = cmdCat.ExecuteReader
            If darCat.HasRows Then
                If darCat.Read Then
                    bolExistePlu = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCat.Dispose()
            dasCat.Dispose()
            If darCat IsNot Nothing Then darCat.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Opens strArch in the notepad.exe under strPF and strDirUti. WaitForExit blocks the caller
    ''' until the user closes the window.
    ''' </summary>
    Private Sub Exhibe_Errores()
        Try
            proLoc = New Process
            proLoc.StartInfo.FileName = strPF & strDirUti & "\Utilerias de Base de Datos SQL\notepad.exe"
            proLoc.StartInfo.Arguments = strArch
            proLoc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            proLoc.Start()
            proLoc.WaitForExit()
            proLoc.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Writes strMsg as one line of file 2. Print writes the text and PrintLine ends the line.
    ''' PrintLine is outside any Try, so if file 2 is not open its exception reaches the calling
    ''' loop's catch and ends that pass.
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
            MessageBox.Show(ex.Message.ToString)
        End Try
        PrintLine(2)
    End Sub
    ''' <summary>
    ''' Builds each folder on the current drive, taking the first two characters of CurDir such as
    ''' "C:". The folders are BDrive, BDrive\ZBack, BDrive\ZBack2 and BDrive\ZBack2\ZBack, plus the
    ''' label-suffixed ones. The label is appended with no separator, e.g. label "3" gives
    ''' "C:\BDrive\ZBack3". Parents come before children in the order of calls.
    ''' </summary>
    Private Sub Validar_CarpetaBdrive()
        strCarp = Mid(CurDir, 1, 2) & "\BDrive"
        ExisteCarpeta = Directory.Exists(strCarp)
        Graba_Carp()
        strCarp = Mid(CurDir, 1, 2) & "\BDrive\ZBack"
        ExisteCarpeta = Directory.Exists(strCarp)
        Graba_Carp()
        strCarp = Mid(CurDir, 1, 2) & "\BDrive\ZBack" & lblLoc.Text
        ExisteCarpeta = Directory.Exists(strCarp)
        Graba_Carp()

        strCarp = Mid(CurDir, 1, 2) & "\BDrive\ZBack2"
        ExisteCarpeta = Directory.Exists(strCarp)
        Graba_Carp()
        strCarp = Mid(CurDir, 1, 2) & "\BDrive\ZBack2\ZBack"
        ExisteCarpeta = Directory.Exists(strCarp)
        Graba_Carp()
        strCarp = Mid(CurDir, 1, 2) & "\BDrive\ZBack2\ZBack" & lblLoc.Text
        ExisteCarpeta = Directory.Exists(strCarp)
        Graba_Carp()
    End Sub
    ''' <summary>
    ''' Creates strCarp only when ExisteCarpeta is False. Any MkDir error is ignored.
    ''' </summary>
    Private Sub Graba_Carp()
        If Not ExisteCarpeta Then
            Try
                MkDir(strCarp)
            Catch ex As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' For each row that Cargar_Plus973 loads into davIns, reads the PLU, quantity, amount, partner
    ''' and record fields, using a default for any missing one. cnnBDAvt stays open across the loop
    ''' because Leer_StrRcd and every Actualizar_ call use it.
    ''' </summary>
    Private Sub Verificar_973()
        Cargar_Plus973()
        cnnBDAvt.ConnectionString = modstrcnnBDAvt
        cnnBDAvt.Open()
        For intI = 0 To davIns.Count - 1
            Try
                strInsZ = davIns(intI)("AvtPlus_Plu")
            Catch ex As Exception
                strInsZ = ""
            End Try
            Try
                decCanZ = davIns(intI)("AvtPlus_Can")
            Catch ex As Exception
                decCanZ = 0
            End Try
            Try
                decImpZ = davIns(intI)("AvtPlus_Imp")
            Catch ex As Exception
                decImpZ = 0
            End Try
            Try
                strPtrZ = davIns(intI)("AvtPlus_Ptr")
            Catch ex As Exception
                strPtrZ = ""
            End Try
            Try
                strRcdZ = davIns(intI)("AvtPlus_Reg")
            Catch ex As Exception
                strRcdZ = ""
            End Try
            ' Amounts above 9999.99 are made negative, and a positive quantity follows. For
            ' example, 12000.00 with quantity 2 becomes -12000.00 and -2. The record key is then
            ' refreshed before the five table updates.
            If decImpZ > 9999.99 Then
                decImpZ = -decImpZ
                If decCanZ > 0 Then
                    decCanZ = -decCanZ
                End If
                Leer_StrRcd()
                Actualizar_AvtPlus()
                Actualizar_AvtPlu()
                Actualizar_AvtAn9()
                Actualizar_AvtCta()
                Actualizar_AvtOrd()
            End If
        Next
        cnnBDAvt.Close()
        cnnBDAvt.Dispose()
    End Sub
    ''' <summary>
    ''' Reads the AvtPlus row for the same partner with PLU "91101" and takes column 17 as strRcdZ.
    ''' If there is no row, strRcdZ keeps the value from davIns.
    ''' </summary>
    Private Sub Leer_StrRcd()
        Try
            strAvt = "SELECT * FROM AvtPlus " & " WHERE AvtPlus_Ptr = " & PreparaStr(strPtrZ) & " AND AvtPlus_Plu = " & PreparaStr("91101")
            cmdAvt = New SqlClient.SqlCommand(strAvt, cnnBDAvt)
            dapAvt.SelectCommand = New SqlClient.SqlCommand(strAvt, cnnBDAvt)
            darAvt = cmdAvt.ExecuteReader
            If darAvt.HasRows Then
                If darAvt.Read Then
                    Try
                        strRcdZ = darAvt.GetString(17).Trim
                    Catch ex As Exception
                        strRcdZ = ""
                    End Try
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdAvt.Dispose()
            dapAvt.Dispose()
            If darAvt IsNot Nothing Then darAvt.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Writes the negated amount and quantity back to the AvtPlus row for strPtrZ with PLU "91101".
    ''' </summary>
    Private Sub Actualizar_AvtPlus()
        Try
            strIns = "UPDATE AvtPlus SET AvtPlus_Imp = " & PreparaStr(decImpZ) & " ,AvtPlus_Can = " & PreparaStr(decCanZ) & " WHERE AvtPlus_Ptr = " & PreparaStr(strPtrZ) & " AND AvtPlus_Plu = " & PreparaStr("91101")
            dapAvt.UpdateCommand = New SqlClient.SqlCommand(strIns, cnnBDAvt)
            strDatos = strIns
            Actualiza_datos2()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapIns.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Only the amount is updated in AvtAn9, because no quantity is set in this statement.
    ''' </summary>
    Private Sub Actualizar_AvtAn9()
        Try
            strIns = "UPDATE AvtAn9 SET AvtAn9_Imp = " & PreparaStr(decImpZ) & " WHERE AvtAn9_Ptr = " & PreparaStr(strPtrZ) & " AND AvtAn9_Plu = " & PreparaStr("91101")
            dapAvt.UpdateCommand = New SqlClient.SqlCommand(strIns, cnnBDAvt)
            strDatos = strIns
            Actualiza_datos2()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapIns.Dispose()
        End Try
    End Sub

End Class
