' Loads a sales transfer file into the database. Registrar_Venta first runs its preparatory steps:
' Borrar_Venta, Crear_Catalogo_plus, Alta_Empleados and the Verifica_Plus/Verifica_Emps checks. It
' then reads the file named by strOrder1 one line at a time and sends each line to the Grabar_*
' writers according to its record type. All parsed values live in shared form-level fields such as
' strLinea, strPlu, decCan and strLocal, so each Grabar_*, Leer_* and Verifica_* routine works on
' whatever the current line last set rather than on arguments. Leer_Pos needs cnnBDAvtPos to be
' open, which is only the case inside the read loop.
Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Data.SqlClient
Imports System.Math

Partial Public Class frmAvt_InstVenta
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Runs the whole import in a fixed order: preparation, the consistency check written to a CSV
    ''' file, employee and client updates, Crear_AvtOrd, the line-by-line import, and finally
    ''' Reg_CtaAbi after every connection is closed. Each stage re-ranges the progress bar through
    ''' intMax before it starts.
    ''' </summary>
    Private Sub Registrar_Venta()

        ' The first bar range is a fixed 17. After Calcular_registrosOrder1 has run, the bar is
        ' re-ranged from the intReg value available at that point.
        intMax = 17
        Parametros_ProgressBar()
        Borrar_Venta()
        Calcular_registrosOrder1()
        intMax = intReg
        Parametros_ProgressBar()

        Crear_Catalogo_plus()
        Alta_Empleados()

        ' The path is built from the drive of the current directory. For example, a CurDir of
        ' "C:\Apps" gives "C:\SierraDocs\Varios\ResultadoAvt.csv".
        strArch = Mid(CurDir(), 1, 2) & "\SierraDocs\Varios\ResultadoAvt.csv"
        ' Deleting the old result file is best effort: if the file doesn't exist, the exception is
        ' swallowed and the file is simply created anew.
        Try
            Kill(strArch)
        Catch ex As Exception

        End Try
        ' File number 2 stays open only across the two Verifica calls, so anything they write
        ' under that number lands in ResultadoAvt.csv. It is closed before the file is shown.
        FileOpen(2, strArch, OpenMode.Output)

        ' intKont is reset before the checks. A value above zero afterwards triggers the warning
        ' and Exhibe_Errores, so the counter must not carry over from an earlier run.
        intKont = 0
        Verifica_Plus()
        Verifica_Emps()
        FileClose(2)
        If intKont > 0 Then
            Beep()
            MessageBox.Show("El archivo de ventas contiene: " & Chr(13) & Chr(13) & "1. Plus que se vendieron, y " & Chr(13) & "2. Empleados que ordenaron. " & Chr(13) & Chr(13) & "Pero se detectaron algunos registros que fueron" & Chr(13) & "dados de baja de la Base de datos POS_R posteriormente." & Chr(13) & Chr(13) & "NOTA:  Por consistencia " & Chr(13) & "no debe dar de baja registros utilizados en el mismo dia.", "Bajas no autorizadas...", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exhibe_Errores()
        End If
        Actualizar_Empleados()
        Actualizar_Clientes()

        intMax = intReg
        Parametros_ProgressBar()
        Crear_AvtOrd()

        intMax = intReg
        Parametros_ProgressBar()


        ' The current directory is changed to the transfer folder, but the sales file below is
        ' still opened by its full path.
        ChDir(strPathTrfAvt)
        Try
            ' All four connections use the same connection string. Each is opened here and closed
            ' and disposed in the Finally block, even when opening or reading fails.
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()
            cnnBDCat.ConnectionString = modstrcnnBDAvt
            cnnBDCat.Open()
            cnnBDImp.ConnectionString = modstrcnnBDAvt
            cnnBDImp.Open()
            cnnBDAvtPos.ConnectionString = modstrcnnBDAvt
            cnnBDAvtPos.Open()
            FileOpen(3, strPathTrfAvt & "\" & strOrder1, OpenMode.Input)
            intI = 0
            Do While Not EOF(3)
                ' The per-line Try means a line that throws, for example on a failed date or
                ' number conversion without a local fallback, only shows its message. Reading then
                ' continues with the next line.
                Try
                    strLinea = LineInput(3)

                    'Por el momento debido a la modificacion al generador de archivos de ventas 
                    'fue necesario invertir 1er. Caracter con los ultimos 4 para que quede como el metodo anterior
                    strRcd = Mid(strLinea, 16, 1) & Mid(strLinea, 1, 4)
                    ' The record key is five characters: column 16 followed by columns 1 to 4,
                    ' trimmed and left-padded with zeros. For example, a blank column 16 and "
                    ' 123" give "123", which becomes "00123".
                    strRcd = StrDup(5 - Len(strRcd.Trim), "0") & strRcd.Trim
                    ' Grabar_Or1 is called for every line before the type check, so lines of an
                    ' unknown type are still passed to it and counted.
                    Grabar_Or1()

                    ' intI and the progress step advance for every line, including lines later
                    ' skipped by Continue Do.
                    intI = intI + 1
                    PBar1.PerformStep()

                    ' Column 9 holds the record type. Any value other than "0", "1" or "2" matches
                    ' no branch, so nothing beyond Grabar_Or1 is done for that line.
                    Select Case Mid(strLinea, 9, 1)
                        Case "0" 'Ventas
                            ' With only Case Else present, every strOrder1 value takes the same
                            ' parsing path.
                            Select Case strOrder1
                                Case Else
                                    strPlu = Mid(strLinea, 31, 5)
                                    strHor = Mid(strLinea, 5, 4)
                                    strFec = Mid(strLinea, 10, 6)
                                    Try
                                        ' strFec is read as MMDDYY, and the century comes from the
                                        ' first two characters of modAno. For example, modAno
                                        ' "2024" and strFec "031524" give DateSerial("2024", "03",
                                        ' "15"). If the conversion throws, the date picker's date
                                        ' is used instead.
                                        datFec = DateSerial(Mid(modAno, 1, 2) & Mid(strFec, 5, 2), Mid(strFec, 1, 2), Mid(strFec, 3, 2))
                                    Catch ex As Exception
                                        datFec = dtpFecha.Value.Date
                                    End Try
                                    strFecG = Format(datFec.Date, "yyyyMMdd")
                                    strTPos = Mid(strLinea, 17, 2)
                                    strCta = Mid(strLinea, 21, 6)
                                    strNot = Mid(strLinea, 27, 1)
                                    strTrf = Mid(strLinea, 99, 1).Trim
                                    strCt2 = Mid(strLinea, 85, 6)
                                    Try
                                        ' The Try blocks around numeric fields give default values
                                        ' when the text won't convert: 1 for intPer and 0 for the
                                        ' amounts.
                                        intPer = Mid(strLinea, 28, 2)
                                    Catch ex As Exception
                                        intPer = 1
                                    End Try
                                    strNma = Mid(strLinea, 30, 6)
                                    strCla = Mid(strLinea, 43, 1)
                                    Try
                                        decCar = Mid(strLinea, 46, 8)
                                    Catch ex As Exception
                                        decCar = 0
                                    End Try
                                    Try
                                        decIva = Mid(strLinea, 54, 8)
                                    Catch ex As Exception
                                        decIva = 0
                                    End Try
                                    Try
                                        decCob = Mid(strLinea, 62, 8)
                                    Catch ex As Exception
                                        decCob = 0
                                    End Try
                                    Try
                                        decCam = Mid(strLinea, 70, 8)
                                    Catch ex As Exception
                                        decCam = 0
                                    End Try
                                    ' The client key joins columns 37 to 39 with columns 80 to 84.
                                    ' strPen and strCaj overlap at column 85, and strMet and
                                    ' strB40 read the same columns 95 to 98.
                                    strCli = Mid(strLinea, 37, 3) & Mid(strLinea, 80, 5)
                                    strPen = Mid(strLinea, 85, 6)
                                    strCaj = Mid(strLinea, 85, 4)
                                    strMea = Mid(strLinea, 91, 4)
                                    strMet = Mid(strLinea, 95, 4)
                                    strB40 = Mid(strLinea, 95, 4)
                                    ' Mid returns an empty string only when the line ends before
                                    ' column 95. In that case strB10 is cleared, so strFol is
                                    ' empty as well.
                                    If strB40 <> "" Then
                                        Convertir_Base40_a_Base10()
                                    Else
                                        strB10 = ""
                                    End If
                                    strFol = strB10
                                    strLocal = Mid(strLinea, 111, 1)
                                    ' The position lookup only runs when character 14 of modVecAvt
                                    ' is "1". Leer_Pos can replace strLocal with the location
                                    ' stored for the terminal in columns 17 and 18.
                                    If Mid(modVecAvt, 14, 1) = "1" Then
                                        Leer_Pos()
                                    End If
                                    ' This is an ordinal string range check. Anything outside "1"
                                    ' to "U", such as "0", "V" or an empty string, becomes "1",
                                    ' while a letter like "A" is kept.
                                    If strLocal < "1" Or strLocal > "U" Then
                                        strLocal = "1"
                                    End If

                                    'Por el momento debido a la modificacion al generador de archivos de ventas 
                                    'fue necesario invertir 1er. Caracter con los ultimos 4 para que quede como el metodo anterior
                                    strRcd = Mid(strLinea, 16, 1) & Mid(strLinea, 1, 4)

                                    strPtr = Mid(strLinea, 117, 5)
                                    strHco = Mid(strLinea, 123, 4)
                                    ' Character 15 of modVecAvt picks the write rule. In mode "0",
                                    ' a nonzero decCar always writes. With a zero decCar, the line
                                    ' is skipped only when column 41 is "1", because that branch
                                    ' just sets intDum.
                                    Select Case Mid(modVecAvt, 15, 1)
                                        Case "0"
                                            'Si tiene Costo Opcional
                                            If decCar <> 0 Then
                                                'Lo que vino en el archivo
                                                Grabar_Plu0()
                                            Else 'Cuando en el pc no viene definido el costo base (decCar)
                                                Select Case Mid(strLinea, 41, 1)
                                                    Case "1"
                                                        intDum = 0
                                                    Case Else
                                                        Grabar_Plu0()
                                                End Select
                                            End If
                                        ' In mode "1", the line is written only when decCar is
                                        ' nonzero and the converted folio is positive. Folio text
                                        ' that doesn't convert to an integer gives 0, so nothing
                                        ' is written.
                                        Case "1"
                                            Try
                                                intFol = strFol
                                            Catch ex As Exception
                                                intFol = 0
                                            End Try
                                            If decCar <> 0 Then
                                                If intFol > 0 Then
                                                    Grabar_Plu0()
                                                End If
                                            Else 'Cuando en el pc no viene definido el costo base
                                                Select Case Mid(strLinea, 41, 1)
                                                    Case "1"
                                                        intDum = 0
                                                End Select
                                            End If
                                    End Select
                                    ' Lines with transfer flag "A" get a second write through
                                    ' Grabar_Plu0t. Before it, the accounts are re-read and strPtr
                                    ' is taken from column 112 instead of column 117 for Leer_Ptr.
                                    If strTrf = "A" Then
                                        strCta = Mid(strLinea, 21, 6)
                                        strCt2 = Mid(strLinea, 85, 6)
                                        strPtr = Mid(strLinea, 112, 5)
                                        Leer_Ptr()
                                        Grabar_Plu0t()
                                    End If
                            End Select
                        Case "1" 'Plovacias
                            Select Case strOrder1
                                Case Else
                                    strPlu = Mid(strLinea, 31, 5)
                                    Leer_NolPLu()
                                    strHor = Mid(strLinea, 5, 4)
                                    strFec = Mid(strLinea, 10, 6)
                                    Try
                                        datFec = DateSerial(Mid(modAno, 1, 2) & Mid(strFec, 5, 2), Mid(strFec, 1, 2), Mid(strFec, 3, 2))
                                    Catch ex As Exception
                                        datFec = dtpFecha.Value.Date
                                    End Try
                                    strFecG = Format(datFec.Date, "yyyyMMdd")
                                    strTPos = Mid(strLinea, 17, 2)
                                    strCta = Mid(strLinea, 21, 6)
                                    strNot = Mid(strLinea, 27, 1)
                                    ' strQty and decCan both start from column 29. decCan prefers
                                    ' the wider field at columns 61 to 68 when column 66 holds a
                                    ' decimal point.
                                    strQty = Mid(strLinea, 29, 1)
                                    strVod = Mid(strLinea, 30, 1)
                                    If strVod <> "V" Then strVod = "0"
                                    strSpl = Mid(strLinea, 122, 1)
                                    strNoc = Mid(strLinea, 37, 8)
                                    ' For example, "  2.500 " in columns 61 to 68 gives Val 2.5.
                                    ' Val returns 0 for text that isn't numeric, and that zero
                                    ' triggers the fallback to the single digit in column 29.
                                    If Mid(strLinea, 66, 1) = "." Then
                                        Try
                                            decCan = Val(Mid(strLinea, 61, 8))
                                        Catch ex As Exception
                                            decCan = 0
                                        End Try
                                        If decCan = 0 Then
                                            Try
                                                decCan = Val(Mid(strLinea, 29, 1))
                                            Catch ex As Exception
                                                decCan = 0
                                            End Try
                                        End If
                                    Else
                                        Try
                                            decCan = Val(Mid(strLinea, 29, 1))
                                        Catch ex As Exception
                                            decCan = 0
                                        End Try
                                    End If
                                    decPro = 0
                                    ' A promotion value is read only for PLUs starting with "9" on
                                    ' lines that aren't voids. "999999" in columns 64 to 69 means
                                    ' no value and leaves decPro at 0.
                                    If Mid(strLinea, 31, 1) = "9" AndAlso Mid(strLinea, 30, 1) <> "V" Then
                                        If Mid(strLinea, 64, 6) = "999999" Then
                                            decPro = 0
                                        Else
                                            Try
                                                decPro = Mid(strLinea, 62, 8)
                                            Catch ex As Exception
                                                decPro = 0
                                            End Try
                                        End If
                                    End If
                                    Try
                                        decImp = Mid(strLinea, 70, 8)
                                    Catch ex As Exception
                                        decImp = 0
                                    End Try
                                    'Si importe es negativo y cantidad es positiva se convierte cantidad en negativa
                                    '02/Oct/2014 - cuando la cuenta es abierat y es comida(Plu 92110) Comp Upsize
                                    If decImp < 0 And decCan > 0 Then
                                        ' For example, an amount of -45.00 with quantity 2 stores
                                        ' quantity -2, so that quantity and amount carry the same
                                        ' sign.
                                        decCan = -1 * decCan
                                    End If
                                    '01/Ene/2015 - Cuando el costo(Pro) es mayor que el importe (Imp) no tiene sentido y 
                                    'no existe devoluciones de la compre upsize (PLU 92110) cuantdon las devolvio no recnociio
                                    'el descuento y se genero un pro mayor que el imp
                                    If decPro > 0 AndAlso Mid(strLinea, 31, 2) = "92" AndAlso decPro > decImp Then
                                        ' This check runs after the sign flip, so a negative
                                        ' decImp with any positive decPro on a "92" PLU also
                                        ' clears decPro.
                                        decPro = 0
                                    End If
                                    Try
                                        decDes = Mid(strLinea, 83, 8)
                                    Catch ex As Exception
                                        decDes = 0
                                    End Try
                                    strMea = Mid(strLinea, 91, 4)
                                    strMeo = Mid(strLinea, 95, 4)
                                    strLocal = Mid(strLinea, 111, 1)
                                    If Mid(modVecAvt, 14, 1) = "1" Then
                                        Leer_Pos()
                                    End If
                                    If strLocal < "1" Or strLocal > "U" Then
                                        strLocal = "1"
                                    End If

                                    'Por el momento debido a la modificacion al generador de archivos de ventas 
                                    'fue necesario invertir 1er. Caracter con los ultimos 4 para que quede como el metodo anterior
                                    strRcd = Mid(strLinea, 16, 1) & Mid(strLinea, 1, 4)
                                    strPtr = Mid(strLinea, 117, 5)
                                    strGer = Mid(strLinea, 123, 4)
                                    strStaTrf = Mid(strLinea, 122, 1)
                                    ' The manager code in columns 123 to 126 is kept as the
                                    ' cancelling manager only on void lines; every other line gets
                                    ' a single space.
                                    If strVod = "V" Then
                                        strGteCanc = strGer
                                    Else
                                        strGteCanc = " "
                                    End If
                                    ' When character 28 of modVecAvt is "1", lines whose PLU
                                    ' starts with "888" skip all writes, including the split
                                    ' below. Grabar_Or1 and the progress step have already run for
                                    ' them.
                                    If Mid(modVecAvt, 28, 1) = "1" Then  '23/Mar/2009
                                        'Convertirloa importe o promocion si es REGALIA
                                        If Mid(strLinea, 31, 3) = "888" Then   '140509 (Cambio de 9 por 888)
                                            Continue Do
                                        End If
                                    End If
                                    ' PLUs starting with "9" are written unless the line is a
                                    ' void. Other PLUs are written when the amount is nonzero.
                                    If Mid(strLinea, 31, 1) = "9" Then
                                        If Mid(strLinea, 30, 1) <> "V" Then
                                            Grabar_Registro()
                                        End If
                                    Else
                                        If decImp <> 0 Then
                                            Grabar_Registro()
                                        Else
                                            ' Zero-amount lines marked "m" in column 80 are
                                            ' written only if column 45 is also "m" and column 68
                                            ' is "_". Lines without that mark need a positive
                                            ' quantity and no "?" in column 80.
                                            If Mid(strLinea, 80, 1) = "m" Then
                                                If Mid(strLinea, 45, 1) = "m" Then
                                                    If Mid(strLinea, 68, 1) = "_" Then
                                                        Grabar_Registro()
                                                    End If
                                                End If
                                            Else
                                                If decCan > 0 Then
                                                    If Mid(strLinea, 80, 1) <> "?" Then
                                                        Grabar_Registro()
                                                    End If
                                                End If
                                            End If

                                            'Cuando Plu 88702 viene una lineas info en siguente rengon(Plu p Descripcion, Memo, No Cab....)
                                            If strPlu = "88702" Or Mid(strLinea, 37, 4) = "Memo" Or Mid(strLinea, 45, 1) = "p" Then
                                                strDes = Mid(strLinea, 46, 24)
                                                Grabar_Ant1()
                                            End If
                                        End If
                                    End If
                                    'Split del Plu a Componentes(Tortilla, ...)
                                    If strSpl = "s" Then
                                        Grabar_PluSpl()
                                    End If
                            End Select
                        Case "2" 'Eys  (#de Orden, Promesa de Entrega, Pick Up)
                            Select Case strOrder1
                                Case Else
                                    strRcd = Mid(strLinea, 16, 1) & Mid(strLinea, 1, 4)
                                    strNum = Mid(strLinea, 18, 4)
                                    ' Record type 2 dates its save from the date picker, not from
                                    ' the line.
                                    strFecG = Format(dtpFecha.Value.Date, "yyyyMMdd")
                                    strFen = Mid(strLinea, 86, 4)
                                    ' The delivery and departure dates are MMDD fields, and their
                                    ' year comes from strFec, which is the value left by the last
                                    ' sales or item line. These DateSerial calls have no local
                                    ' fallback, so a bad value is handled by the per-line catch.
                                    datFen = DateSerial(Mid(modAno, 1, 2) & Mid(strFec, 5, 2), Mid(strFen, 1, 2), Mid(strFen, 3, 2))
                                    strFenG = Format(datFen.Date, "yyyyMMdd")
                                    strFsa = Mid(strLinea, 91, 4)
                                    datFsa = DateSerial(Mid(modAno, 1, 2) & Mid(strFec, 5, 2), Mid(strFsa, 1, 2), Mid(strFsa, 3, 2))
                                    strFsaG = Format(datFsa.Date, "yyyyMMdd")
                                    strHen = Mid(strLinea, 76, 4)
                                    ' The times are trimmed and left-padded to four digits. For
                                    ' example, " 930" becomes "0930".
                                    strHen = StrDup(4 - Len(strHen.Trim), "0") & strHen.Trim
                                    strHsa = Mid(strLinea, 81, 4)
                                    strHsa = StrDup(4 - Len(strHsa.Trim), "0") & strHsa.Trim
                                    strHtr = Mid(strLinea, 101, 4)
                                    strHtr = StrDup(4 - Len(strHtr.Trim), "0") & strHtr.Trim
                                    strPue = Mid(strLinea, 62, 1)
                                    Grabar_Eys()
                            End Select
                    End Select
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            Loop
        Catch ex As Exception
            ' This outer catch covers failures outside a single line, such as a connection or the
            ' file failing to open. The Finally block still closes the file and all four
            ' connections.
            MessageBox.Show(ex.Message)
        Finally
            PBar1.Visible = False
            FileClose(3)
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()
            cnnBDCat.Close()
            cnnBDCat.Dispose()
            cnnBDImp.Close()
            cnnBDImp.Dispose()
            cnnBDAvtPos.Close()
            cnnBDAvtPos.Dispose()
        End Try
        ' Reg_CtaAbi and the cursor reset run after the connections are closed, whether the import
        ' succeeded or not.
        Reg_CtaAbi()
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Looks up the terminal code in strTPos in AvtPos on cnnBDAvtPos. When a row is found, it sets
    ''' strLocal from the third column and sets bolExistePos; otherwise both keep their current
    ''' values apart from bolExistePos being cleared.
    ''' </summary>
    Private Sub Leer_Pos()
        Try
            ' The flag is cleared first, so it reports only the result of this lookup.
            bolExistePos = False
            strPos = "SELECT * FROM AvtPos WHERE AvtPos_Cve = @Cve"
            cmdPos = New SqlClient.SqlCommand(strPos, cnnBDAvtPos)
            ' The key is passed as a parameter, so the terminal code read from the file is never
            ' joined into the SQL text.
            cmdPos.Parameters.AddWithValue("@Cve", strTPos)
            dapPos.SelectCommand = New SqlCommand(strPos, cnnBDAvtPos)
            darPos = cmdPos.ExecuteReader
            If darPos.HasRows = True Then
                If darPos.Read() Then
                    Try
                        ' Column index 2 is read as a string and trimmed. If that read throws, the
                        ' location falls back to 1, and the caller's range check still applies
                        ' afterwards.
                        strLocal = darPos.GetString(2).Trim  'AvtPos_Locacion
                    Catch ex As Exception
                        strLocal = 1
                    End Try
                    bolExistePos = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            ' The command and data adapter are disposed and the reader is closed on every path.
            ' Each call creates new ones and shares cnnBDAvtPos, where an open reader would block
            ' the next lookup.
            cmdPos.Dispose()
            dapPos.Dispose()
            If darPos IsNot Nothing Then darPos.Close()
        End Try
    End Sub
End Class
