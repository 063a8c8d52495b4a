' Reconciles account rows with the items posted to them, imports order lines from a transfer file,
' routes each sale line to its recording routine, and checks, restores and deletes the sale files
' on disk. Reg_CtaAbi loads every account through Exhibe_Ctas into davCta and calls
' Actualiza_Cargo per row, which re-sums that account's items and then rewrites or deletes the
' account. The routines pass data through form-level fields rather than parameters, so fields such
' as strLinea, strPlu, strRegX and strPtr must be set before each call. Leer_Ptr needs cnnBDImp
' already open, while Crear_AvtOrd keeps both connections open for the whole import. The file
' routines work on the files named by strOrder1, strPosb, strPosbxxx, strSales, strSalesxxx and
' strPluToCsv, their copies under "Bak", and their "VA"-prefixed copies.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Partial Public Class frmAvt_InstVenta
    Inherits System.Windows.Forms.Form

#Region " SQL & Datasets "
#End Region

#Region " Reg_CtaAbi "
    ''' <summary>
    ''' Walks every account row and recalculates the stored charge for those that qualify; each
    ''' field read falls back to an empty string or zero, so a missing or null column never stops
    ''' the loop.
    ''' </summary>
    Private Sub Reg_CtaAbi()
        Exhibe_Ctas()
        ' Mono moves the current row only on a grid whose window exists; the hidden grid gets it here.
        grdCta.Handle.ToString()
        ' intMax holds the account count for Parametros_ProgressBar, and the loop steps PBar1 once
        ' per row.
        intMax = davCta.Count
        Parametros_ProgressBar()
        If davCta.Count > 0 Then
            For intI = 0 To davCta.Count - 1
                PBar1.PerformStep()
                ' Each row is read through the grid's current row index rather than through intI,
                ' so the grid must follow the loop for the right row to be read.
                grdCta.CurrentRowIndex = intI
                Try
                    strRegX = davCta(grdCta.CurrentRowIndex).Item("aReg")
                Catch excX As Exception
                    strRegX = ""
                End Try
                Try
                    decCarX = davCta(grdCta.CurrentRowIndex).Item("aCar")
                Catch excX As Exception
                    decCarX = 0
                End Try
                Try
                    decIvaX = davCta(grdCta.CurrentRowIndex).Item("aIva")
                Catch excX As Exception
                    decIvaX = 0
                End Try
                Try
                    strPtrX = davCta(grdCta.CurrentRowIndex).Item("aPtr")
                Catch excX As Exception
                    strPtrX = ""
                End Try
                Try
                    strTrfX = davCta(grdCta.CurrentRowIndex).Item("aTrf")
                Catch excX As Exception
                    strTrfX = ""
                End Try
                Try
                    strHcoX = davCta(grdCta.CurrentRowIndex).Item("aHco")
                Catch excX As Exception
                    strHcoX = ""
                End Try
                ' And binds tighter than Or, so this is (charge zero and no Ptr) or Trf "A"; for
                ' example, charge 0 with Ptr "" recalculates, and so does charge 150 with Trf "A",
                ' while charge 150 with Ptr "X" and Trf "" falls through to the history check.
                If decCarX = 0 And strPtrX = "" Or strTrfX = "A" Then
                    Actualiza_Cargo()
                Else
                    Try
                        ' Rows that reach here are recalculated unless their history begins with
                        ' "t"; an empty history also gives a first character other than "t", so it
                        ' is recalculated.
                        If Mid(strHcoX, 1, 1) <> "t" Then
                            Actualiza_Cargo()
                        End If
                    Catch excX As Exception
                    End Try
                End If
            Next
            PBar1.Visible = False
        End If
    End Sub
#End Region

#Region " Actualiza_Cargo "
    ''' <summary>
    ''' Sums the account's item amounts into decCarX, then either deletes the account when the total
    ''' is zero or stores the new total as its charge; both statements go through strDatos and
    ''' dapAvt.UpdateCommand to Actualiza_datos.
    ''' </summary>
    Private Sub Actualiza_Cargo()
        decCarTem = 0
        cnnBDSum.ConnectionString = modstrcnnBDAvt
        cnnBDSum.Open()
        ' The sum leaves out items whose Vod column is "V" and items whose PLU starts with "9".
        strSum = "SELECT SUM(avtPlus_Imp) FROM avtPlus WHERE avtPlus_Ptr = @Ptr AND NOT avtPlus_Vod = " & PreparaStr("V") & " AND NOT " & "substring(AvtPlus_Plu,1,1) = " & PreparaStr("9")
        cmdSum = New SqlClient.SqlCommand(strSum, cnnBDSum)
        ' The account's register strRegX is matched against avtPlus_Ptr, and Nothing is sent as an
        ' empty string.
        cmdSum.Parameters.AddWithValue("@Ptr", If(strRegX, ""))
        Try
            Dim Obj As Object
            Obj = cmdSum.ExecuteScalar()
            ' No matching items gives NULL, which counts as a zero charge. A failed query leaves
            ' the account row as it is.
            If IsDBNull(Obj) Then
                decCarX = 0
            Else
                ' With Option Strict Off, the scalar is converted implicitly to the decimal field.
                decCarX = Obj
            End If
        Catch exc As Exception
            cnnBDSum.Close()
            cnnBDSum.Dispose()
            Exit Sub
        End Try
        cnnBDSum.Close()
        cnnBDSum.Dispose()
        ' A zero total deletes the account row, so an account whose remaining items all fall in
        ' the excluded groups disappears instead of keeping a zero charge.
        If decCarX = 0 Then
            strAvt = "DELETE FROM avtCta " & " WHERE AvtCta_Reg = " & PreparaStr(strRegX)
            dapAvt.UpdateCommand = New SqlClient.SqlCommand(strAvt, cnnBDAvt)
            strDatos = strAvt
            Actualiza_datos()
        Else
            strAvt = "UPDATE avtCta SET AvtCta_Car = " & PreparaStr(decCarX) & " WHERE AvtCta_Reg = " & PreparaStr(strRegX)
            dapAvt.UpdateCommand = New SqlClient.SqlCommand(strAvt, cnnBDAvt)
            strDatos = strAvt
            Actualiza_datos()
        End If
    End Sub
#End Region

#Region " Exhibe_Ctas "
    ''' <summary>
    ''' Loads every AvtCta row with short aliases into a new DataSet and binds its default view to
    ''' grdCta, so Reg_CtaAbi can read the rows after the connection is closed.
    ''' </summary>
    Private Sub Exhibe_Ctas()
        Try
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()
            strCta = "SELECT AvtCta_Reg AS aReg, AvtCta_Car AS aCar, AvtCta_Iva AS " & _
                     "aIva, AvtCta_Ptr AS aPtr, AvtCta_Hco AS aHco, AvtCta_Trf AS " & _
                     "aTrf FROM AvtCta"
            dapCta.SelectCommand = New SqlClient.SqlCommand(strCta, cnnBDAvt)
            dasCta = New DataSet
            dapCta.Fill(dasCta, "tabCta")
            datCta = dasCta.Tables("tabCta")
            ' davCta keeps pointing at the table's DefaultView; Reg_CtaAbi reads columns from it
            ' by the aliases given in the query.
            If Not dasCta Is Nothing Then
                davCta = New DataView
                davCta = dasCta.Tables("tabCta").DefaultView
                grdCta.DataSource = davCta
            End If
        Catch excX As Exception
            ' On failure the error is shown and davCta keeps whatever it held before, so the
            ' caller's loop may run over a previous view.
            MessageBox.Show(excX.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCta.Dispose()
            dasCta.Dispose()
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()
        End Try
    End Sub
#End Region

#Region " Grabar_Registro "
    ''' <summary>
    ''' Routes one sale line, held in strLinea with its PLU in strPlu, to the recording routines by
    ''' the PLU prefix and by fixed character positions (Mid is 1-based).
    ''' </summary>
    Private Sub Grabar_Registro()
        ' Prefixes "971" and "973" are tested before the plain "9" case, so Grabar_Ant9 only sees
        ' other PLUs starting with "9", and only when the eight characters at position 70 hold a
        ' nonzero amount.
        If Mid(strPlu, 1, 3) = "971" Then
            Grabar_Ant0()
        ElseIf Mid(strPlu, 1, 3) = "973" Then
            Grabar_Sal0()
        ElseIf Mid(strPlu, 1, 1) = "9" Then
            If Val(Mid(strLinea, 70, 8)) <> 0 Then
                strCuarto = Mid(strLinea, 46, 5)
                Grabar_Ant9()
            End If
        End If
        ' PLUs starting with "9" are written by Grabar_Plus only when that amount is nonzero;
        ' every other PLU is always written, so a "9712" line with amount "00000000" records
        ' nothing up to this point.
        If Mid(strPlu, 1, 1) = "9" Then
            If Val(Mid(strLinea, 70, 8)) <> 0 Then
                Grabar_Plus()
            End If
        Else
            Grabar_Plus()
        End If
        ' Position 122 chooses between the two outer branches, position 30 between a regular line
        ' and a "V" line, and position 79 between Grabar_Voids and Grabar_VoidsCorr; strMotCan is
        ' set from position 108 before either void routine runs.
        If Mid(strLinea, 122, 1) = "f" Then
            If Mid(strLinea, 30, 1) <> "V" Then
                If Mid(strPlu, 1, 1) <> "9" Then
                    Grabar_PluAnt()
                End If
                If Mid(strPlu, 1, 1) = "9" Then
                    Grabar_Plu1()
                End If
            ElseIf Mid(strLinea, 68, 1) <> "_" Then
                strMotCan = Mid(strLinea, 108, 1)
                If Mid(strLinea, 79, 1) = "1" Then
                    Grabar_Voids()
                Else
                    Grabar_VoidsCorr()
                End If
            End If
        Else
            If Mid(strLinea, 30, 1) <> "V" Then
                If Mid(strLinea, 30, 1) = "d" Then
                    Grabar_PluDsc()
                    ' strHor is set from positions 5 to 8 between Grabar_PluDsc and Grabar_Plu1,
                    ' so only Grabar_Plu1 sees the new value.
                    strHor = Mid(strLinea, 5, 4)
                    Grabar_Plu1()
                Else
                    Grabar_Plu1()
                    ' When strStaTrf is "A", Grabar_PluT also runs, using the account fields taken
                    ' from positions 103 and 21 in the reverse order from Crear_AvtOrd.
                    If strStaTrf = "A" Then
                        strCta = Mid(strLinea, 103, 6)
                        strCt2 = Mid(strLinea, 21, 6)
                        Grabar_PluT()
                    End If
                End If
            Else
                strMotCan = Mid(strLinea, 108, 1)
                If Mid(strLinea, 79, 1) = "1" Then
                    Grabar_Voids()
                Else
                    Grabar_VoidsCorr()
                End If
            End If
        End If
    End Sub
#End Region

#Region " Leer_Ptr "
    ''' <summary>
    ''' Looks up the order whose AvtOrd_Rcd equals strPtr and copies its third column (GetString
    ''' uses a zero-based index) into strMeo; with no match strMeo keeps its previous value, and a
    ''' null or non-string value sets it to empty.
    ''' </summary>
    Private Sub Leer_Ptr()
        Try
            strImp = "SELECT * FROM AvtOrd WHERE AvtOrd_Rcd = @Rcd"
            cmdImp = New SqlClient.SqlCommand(strImp, cnnBDImp)
            cmdImp.Parameters.AddWithValue("@Rcd", If(strPtr, ""))
            dapImp.SelectCommand = New SqlClient.SqlCommand(strImp, cnnBDImp)
            ' ExecuteReader needs cnnBDImp to be open already, since this routine never opens it.
            DarImp = cmdImp.ExecuteReader
            If DarImp.HasRows Then
                If DarImp.Read Then
                    Try
                        strMeo = DarImp.GetString(2)
                    Catch excX As Exception
                        strMeo = ""
                    End Try
                End If
            End If
        Catch excX As Exception
            MessageBox.Show(excX.Message.ToString)
        Finally
            cmdImp.Dispose()
            dapImp.Dispose()
            ' The reader is closed here so the same connection can run the next command.
            If Not DarImp Is Nothing Then DarImp.Close()
        End Try
    End Sub
#End Region

#Region " Calcular_DecImp "
    ''' <summary>
    ''' Totals aImp over the vwOrd rows for strPtr whose aSta is "A" and leaves the sum in decImp;
    ''' if the query fails, decImp ends as zero.
    ''' </summary>
    Private Sub Calcular_DecImp()
        Try
            strImp = "SELECT * FROM vwOrd WHERE aPtr = @Ptr AND " & _
                     "aSta = " & PreparaStr("A")
            dapImp.SelectCommand = New SqlClient.SqlCommand(strImp, cnnBDAvt)
            dapImp.SelectCommand.Parameters.AddWithValue("@Ptr", If(strPtr, ""))
            dasImp = New DataSet
            dapImp.Fill(dasImp, "tabImp")
            datImp = dasImp.Tables("tabImp")
            If Not dasImp Is Nothing Then
                davImp = New DataView
                davImp = dasImp.Tables("tabImp").DefaultView
            End If
        Catch excX As Exception
            MessageBox.Show(excX.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            davImp = Nothing
        Finally
            dapImp.Dispose()
            dasImp.Dispose()
        End Try
        decImp = 0
        If davImp Is Nothing Then Exit Sub
        ' The default view has no filter or sort, so its count matches the table rows read by
        ' index; a row whose aImp cannot be added is reported and skipped, leaving the rest of the
        ' sum intact.
        For intK = 0 To davImp.Count - 1
            Try
                dr1 = dasImp.Tables("tabImp").Rows(intK)
                decImp = decImp + dr1("aImp")
            Catch exc As Exception
                MessageBox.Show(exc.Message.ToString)
            End Try
        Next
    End Sub
#End Region

#Region " Convertir_Base40_a_Base10 "
    ''' <summary>
    ''' Reads the four characters of strB40 as base-40 digits, each worth its character code minus
    ''' 48, weighted 64000, 1600, 40 and 1, and left-pads the result to six digits; for example
    ''' "0012" gives 1*40 + 2 = 42, which becomes "000042".
    ''' </summary>
    Private Sub Convertir_Base40_a_Base10()
        dblP4 = Asc(Mid(strB40, 1, 1)) - 48
        dblP3 = Asc(Mid(strB40, 2, 1)) - 48
        dblP2 = Asc(Mid(strB40, 3, 1)) - 48
        dblP1 = Asc(Mid(strB40, 4, 1)) - 48
        dblB10 = dblP4 * 64000 + dblP3 * 1600 + dblP2 * 40 + dblP1 * 1
        strB10 = dblB10
        Try
            ' A result longer than six digits makes the pad count negative, StrDup throws, and
            ' strB10 is emptied.
            strB10 = StrDup(6 - Len(strB10), "0") & strB10
        Catch exc As Exception
            strB10 = ""
        End Try
    End Sub
#End Region

#Region " Crear_AvtOrd "
    ''' <summary>
    ''' Reads the order file line by line and passes every line that has "1" at position 9 to
    ''' Grabar_AvtOrd, with both connections held open for the whole loop.
    ''' </summary>
    Private Sub Crear_AvtOrd()
        cnnBDAvt.ConnectionString = modstrcnnBDAvt
        cnnBDAvt.Open()
        cnnBDImp.ConnectionString = modstrcnnBDAvt
        cnnBDImp.Open()
        Try
            ChDir(strPathTrfAvt)
            FileOpen(5, strPathTrfAvt & "\" & strOrder1, OpenMode.Input)
            intI = 0
            While Not (EOF(5))
                PBar1.PerformStep()
                strLinea = LineInput(5)
                intI = intI + 1
                Select Case Mid(strLinea, 9, 1)
                    Case Is = "1"
                        ' The record key is the character at position 16 followed by the first
                        ' four characters; for example "B" at 16 with a line starting "1234" gives
                        ' "B1234".
                        strRcd = Mid(strLinea, 16, 1) & Mid(strLinea, 1, 4)
                        strPtr1 = Mid(strLinea, 112, 5)
                        strPtr2 = Mid(strLinea, 117, 5)
                        strSta = Mid(strLinea, 122, 1)
                        strMea = Mid(strLinea, 91, 4)
                        strMeo = Mid(strLinea, 95, 4)
                        strCta = Mid(strLinea, 21, 6)
                        strCt2 = Mid(strLinea, 103, 6)
                        Try
                            ' The eight-character amount is converted implicitly; text that is not
                            ' a number leaves decImp at zero.
                            decImp = Mid(strLinea, 70, 8)
                        Catch exc As Exception
                            decImp = 0
                        End Try
                        Grabar_AvtOrd()
                End Select
            End While
        Catch exc As Exception
            MessageBox.Show(exc.Message)
        Finally
            FileClose(5)
        End Try
        cnnBDImp.Close()
        cnnBDImp.Dispose()
        cnnBDAvt.Close()
        cnnBDAvt.Dispose()
    End Sub
#End Region

#Region " Restaurar_archivos "
    ''' <summary>
    ''' Copies each of the six files from the "Bak" folder back into strPathTrfAvt; each copy is
    ''' tried on its own, so a missing backup skips only that file.
    ''' </summary>
    Private Sub Restaurar_archivos()
        Try
            FileCopy(strPathTrfAvt & "\Bak\" & strOrder1, _
                     strPathTrfAvt & "\" & strOrder1)
        Catch excX As Exception
        End Try
        Try
            FileCopy(strPathTrfAvt & "\Bak\" & strPosb, _
                     strPathTrfAvt & "\" & strPosb)
        Catch excX As Exception
        End Try
        Try
            FileCopy(strPathTrfAvt & "\Bak\" & strPosbxxx, _
                     strPathTrfAvt & "\" & strPosbxxx)
        Catch excX As Exception
        End Try
        Try
            FileCopy(strPathTrfAvt & "\Bak\" & strSales, _
                     strPathTrfAvt & "\" & strSales)
        Catch excX As Exception
        End Try
        Try
            FileCopy(strPathTrfAvt & "\Bak\" & strSalesxxx, _
                     strPathTrfAvt & "\" & strSalesxxx)
        Catch excX As Exception
        End Try
        Try
            FileCopy(strPathTrfAvt & "\Bak\" & strPluToCsv, _
                     strPathTrfAvt & "\" & strPluToCsv)
        Catch excX As Exception
        End Try
    End Sub
#End Region

#Region " Valida_archivosTransf "
    ''' <summary>
    ''' Checks that each of the six transferred files exists in mstrPathAvt; the first missing one
    ''' replaces the success text in strMensaje and returns False, so on True strMensaje holds the
    ''' success message.
    ''' </summary>
    Private Function Valida_archivosTransf() As Boolean
        strMensaje = "Archivos transferidos correctamente..."
        ChDir(mstrPathAvt)
        If Dir(strOrder1, FileAttribute.Normal) = "" Then
            strMensaje = "Error al transferir archivos..."
            Valida_archivosTransf = False
            Exit Function
        End If
        If Dir(strPosb, FileAttribute.Normal) = "" Then
            strMensaje = "Error al transferir archivos..."
            Valida_archivosTransf = False
            Exit Function
        End If
        If Dir(strPosbxxx, FileAttribute.Normal) = "" Then
            strMensaje = "Error al transferir archivos..."
            Valida_archivosTransf = False
            Exit Function
        End If
        If Dir(strSales, FileAttribute.Normal) = "" Then
            strMensaje = "Error al transferir archivos..."
            Valida_archivosTransf = False
            Exit Function
        End If
        If Dir(strSalesxxx, FileAttribute.Normal) = "" Then
            strMensaje = "Error al transferir archivos..."
            Valida_archivosTransf = False
            Exit Function
        End If
        If Dir(strPluToCsv, FileAttribute.Normal) = "" Then
            strMensaje = "Error al transferir archivo..."
            Valida_archivosTransf = False
            Exit Function
        End If
        Valida_archivosTransf = True
    End Function
#End Region

#Region " Valida_archivosTrfAvt "
    ''' <summary>
    ''' Checks the installed sale files, requiring the three sales files only when character 8 of
    ''' modVecAvt is "0"; most error messages carry the name of the first missing file.
    ''' </summary>
    Private Function Valida_archivosTrfAvt() As Boolean
        strMensaje = "Archivos instalados correctamente..."

        ChDir(mstrPathAvt)
        If Dir(strOrder1, FileAttribute.Normal) = "" Then
            strMensaje = "Error al instalar venta..." & strOrder1
            Valida_archivosTrfAvt = False
            Exit Function
        End If
        If Dir(strPosb, FileAttribute.Normal) = "" Then
            strMensaje = "Error al instalar venta..." & strPosb
            Valida_archivosTrfAvt = False
            Exit Function
        End If
        If Dir(strPosbxxx, FileAttribute.Normal) = "" Then
            strMensaje = "Error al instalar venta..." & strPosbxxx
            Valida_archivosTrfAvt = False
            Exit Function
        End If
        If Mid(modVecAvt, 8, 1) = "0" Then
            If Dir(strSales, FileAttribute.Normal) = "" Then
                strMensaje = "Error al instalar venta..." & strSales
                Valida_archivosTrfAvt = False
                Exit Function
            End If
            If Dir(strSalesxxx, FileAttribute.Normal) = "" Then
                strMensaje = "Error al instalar venta..." & strSalesxxx
                Valida_archivosTrfAvt = False
                Exit Function
            End If
            If Dir(strPluToCsv, FileAttribute.Normal) = "" Then
                strMensaje = "Error al transferir archivo..."
                Valida_archivosTrfAvt = False
                Exit Function
            End If
        End If
        Valida_archivosTrfAvt = True
    End Function
#End Region

#Region " Restaura_ventaAnterior "
    ''' <summary>
    ''' Copies each "VA" file back over the current one and then deletes the "VA" files, so a saved
    ''' sale can be restored only once. A "VA" file that exists but could not be copied back keeps
    ''' every "VA" file, so the restore can run again.
    ''' </summary>
    Private Sub Restaura_ventaAnterior()
        Dim bolErrRestaura As Boolean = False
        ' All "VA" names and the names they are copied over are relative to mstrPathAvt, made the
        ' current directory here.
        ChDir(mstrPathAvt)
        Try
            FileCopy("VA" & strPosb, strPosb)
        Catch excX As Exception
            If Dir("VA" & strPosb, FileAttribute.Normal) <> "" Then bolErrRestaura = True
        End Try
        Try
            FileCopy("VA" & strPosbxxx, strPosbxxx)
        Catch excX As Exception
            If Dir("VA" & strPosbxxx, FileAttribute.Normal) <> "" Then bolErrRestaura = True
        End Try
        Try
            FileCopy("VA" & strSales, strSales)
        Catch excX As Exception
            If Dir("VA" & strSales, FileAttribute.Normal) <> "" Then bolErrRestaura = True
        End Try
        Try
            FileCopy("VA" & strSalesxxx, strSalesxxx)
        Catch excX As Exception
            If Dir("VA" & strSalesxxx, FileAttribute.Normal) <> "" Then bolErrRestaura = True
        End Try
        Try
            FileCopy("VA" & strOrder1, strOrder1)
        Catch excX As Exception
            If Dir("VA" & strOrder1, FileAttribute.Normal) <> "" Then bolErrRestaura = True
        End Try
        Try
            FileCopy("VA" & strPluToCsv, strPluToCsv)
        Catch excX As Exception
            If Dir("VA" & strPluToCsv, FileAttribute.Normal) <> "" Then bolErrRestaura = True
        End Try
        If Not bolErrRestaura Then Borra_archivosVentaAnterior()
    End Sub
#End Region

#Region " Borra_archivosVentaAnterior "
    ''' <summary>
    ''' Deletes each "VA" copy on its own, ignoring ones that are missing, so it can run after a
    ''' partial save.
    ''' </summary>
    Private Sub Borra_archivosVentaAnterior()
        ChDir(mstrPathAvt)
        Try
            Kill("VA" & strPosb)
        Catch excX As Exception
        End Try
        Try
            Kill("VA" & strPosbxxx)
        Catch excX As Exception
        End Try
        Try
            Kill("VA" & strSales)
        Catch excX As Exception
        End Try
        Try
            Kill("VA" & strSalesxxx)
        Catch excX As Exception
        End Try
        Try
            Kill("VA" & strOrder1)
        Catch excX As Exception
        End Try
        Try
            Kill("VA" & strPluToCsv)
        Catch excX As Exception
        End Try
    End Sub
#End Region

End Class
