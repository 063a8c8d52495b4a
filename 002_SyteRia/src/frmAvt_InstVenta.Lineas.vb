Imports System.Data.SqlClient

Partial Public Class frmAvt_InstVenta
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' DayOfYear gives 1 to 366, so 3 February is 34. Leer_Eys and Grabar_Eys use this value.
    ''' </summary>
    Private Sub IniciarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IniciarToolStripButton.Click
        intDia = dtpFecha.Value.DayOfYear
        Me.Instalar_Venta()
    End Sub

    ''' <summary>
    ''' Shows PBar1 and scales it to intMax, which the caller must set first, so each PerformStep
    ''' adds one.
    ''' </summary>
    Private Sub Parametros_ProgressBar()
        PBar1.Visible = True
        PBar1.Minimum = 0
        PBar1.Maximum = intMax
        PBar1.Value = 0
        PBar1.Step = 1
    End Sub

    ''' <summary>
    ''' Limits the picker to 1 January 2000 through today and preselects yesterday. The limits are
    ''' set before Value because the picker rejects a value outside them.
    ''' </summary>
    Private Sub Rango_Fecha()
        dtpFecha.MinDate = #1/1/2000#
        dtpFecha.MaxDate = Today.Date
        dtpFecha.Value = Today.Date.AddDays(-1)
    End Sub

    ''' <summary>
    ''' Turns a value into a SQL literal. Blank or all-space input gives the bare word NULL;
    ''' otherwise quotes are doubled and the trimmed text is wrapped in quotes, so "O'Hara " becomes
    ''' 'O''Hara'. Numeric arguments are converted to text first, so 0 becomes '0', not NULL.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        'Reemplaza caracteres no validos para el programa
        If strValor.Trim = "" Then Return "NULL"
        strValor = Replace(strValor, "'", "''")
        Return "'" & strValor.Trim & "'"
    End Function

    ''' <summary>
    ''' Fills messages 0 to 7, so MsgErr needs at least eight slots.
    ''' </summary>
    Private Sub Msg_Error()
        MsgErr(0) = "Este campo requiere información"
        MsgErr(1) = "No se permite la comilla"
        MsgErr(2) = "Sólo números"
        MsgErr(3) = "Sólo letras"
        MsgErr(4) = "Seleccione una fecha"
        MsgErr(5) = "Opción inválida"
        MsgErr(6) = "No existe la clave de ciudad"
        MsgErr(7) = "No existe la tabla de iva"
    End Sub

    ''' <summary>
    ''' Removes quotes instead of doubling them. Blank input comes back as the four-letter text
    ''' NULL, which PreparaStr then stores as the quoted string 'NULL'.
    ''' </summary>
    Private Function EliminaComillas(ByVal strValor As String) As String
        'Elimina comillas, verificando que no insertarlas accidentalmente a SQL
        If strValor.Trim = "" Then Return "NULL"
        Return Replace(strValor, "'", "").Trim
    End Function

    ''' <summary>
    ''' Counts every line of strOrder1 into intMax and reads the sale date from the first line the
    ''' same way as Obtener_fecha. The progress bar advances one step before the count starts.
    ''' </summary>
    Private Sub Calcular_registrosOrder1()
        intReg = 0
        Me.PBar1.PerformStep()
        Try
            FileOpen(1, strPathTrfAvt & "\" & strOrder1, OpenMode.Input)
            Do While Not EOF(1)
                strLinea = LineInput(1)
                If intReg = 0 Then
                    strFecVta = Mid(strLinea, 41, 6)
                End If
                ' Reading continues to the end of the file, so intReg ends as the full line count.
                intReg += 1
            Loop
        Catch ex As Exception
        Finally
            FileClose(1)
        End Try
        intMax = intReg
        Try
            If Len(strFecVta) < 6 Then
                datFecVta = Today
            Else
                datFecVta = DateSerial(CInt(Val(Mid$(strFecVta, 5, 2))), CInt(Val(Mid$(strFecVta, 1, 2))), CInt(Val(Mid$(strFecVta, 3, 2))))
            End If
        Catch ex As Exception
            datFecVta = Today
        End Try
    End Sub

    ''' <summary>
    ''' Runs strDatos on cnnBDAvt, which the caller has opened.
    ''' </summary>
    Private Sub Actualiza_datos2()
        ' Errors are shown and not rethrown, so a loop writing many rows carries on after a failed
        ' one. Err is filled from the caught exception.
        Try
            cmdDatos = New SqlCommand(strDatos, cnnBDAvt)
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show("Error al actualizar datos:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Finally
            cmdDatos.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Like Actualiza_datos2 for the catalogue rows: a row the database refuses is left out quietly.
    ''' </summary>
    Private Sub Actualiza_datosCat()
        Try
            cmdDatos = New SqlCommand(strDatos, cnnBDAvt)
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
        Finally
            cmdDatos.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Downloads the backup with TrfHtp.exe from the parameters' URL into mstrPathAvt, under the
    ''' same folder path (modPathVenta2) the local copy uses.
    ''' </summary>
    Private Sub Traer_archivos()
        ' ChDir makes mstrPathAvt the working folder, so the downloaded file lands there.
        ChDir(mstrPathAvt)
        Try
            proLoc = New Process
            proLoc.StartInfo.FileName = strPathWget
            proLoc.StartInfo.Arguments = modPathUrl.Trim & modPathVenta2 & "/" & strBKmmddaaaa
            proLoc.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            proLoc.Start()
            proLoc.WaitForExit()
            ' A failed start is ignored, so a missing download shows up only when the file is read
            ' later.
            proLoc.Close()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Each Grabar_ method here builds an INSERT without a column list, so its values must stay in
    ''' the table's column order. Grabar_Avt runs the statement.
    ''' </summary>
    Private Sub Grabar_Or1()
        'Renglón original del ORDER1
        strAvt = "INSERT INTO AvtOr1 VALUES (" & PreparaStr(strRcd) & "," & PreparaStr(strLinea) & ")"
        Grabar_Avt()
    End Sub

    ''' <summary>
    ''' Writes 29 values, with strMet in the ninth column and the four calculated amounts at the
    ''' end.
    ''' </summary>
    Private Sub Grabar_Plu0()
        'Cuenta
        strAvt = "INSERT INTO AvtCta VALUES (" & PreparaStr(strHor) & "," & PreparaStr(strFecG) & "," & PreparaStr(strTPos) & "," & PreparaStr(strCta) & "," & PreparaStr(strNot) & "," & PreparaStr(intPer) & "," & PreparaStr(strNma) & "," & PreparaStr(strMea) & "," & PreparaStr(strMet) & "," & PreparaStr(strCla) & "," & PreparaStr(decCar) & "," & PreparaStr(decIva) & "," & PreparaStr(decCob) & "," & PreparaStr(decCam) & "," & PreparaStr(strCli) & "," & PreparaStr(strPen) & "," & PreparaStr(strCaj) & "," & PreparaStr(strFol) & "," & PreparaStr(strLocal) & "," & PreparaStr(strHco) & "," & PreparaStr(strRcd) & "," & PreparaStr(strPtr) & "," & PreparaStr(strTrf) & "," & PreparaStr(strCt2) & "," & PreparaStr(intTip) & "," & PreparaStr(decSubCalc) & "," & PreparaStr(decIvaCalc) & "," & PreparaStr(decIepsCalc) & "," & PreparaStr(decDscCalc) & ")"
        Grabar_Avt()
    End Sub

    ''' <summary>
    ''' Calcular_DecImp must run first because decImp is the row's last value.
    ''' </summary>
    Private Sub Grabar_Plu0t()
        'Cuenta transferida: su importe es lo transferido de la orden (vwOrd)
        Calcular_DecImp()
        strAvt = "INSERT INTO AvtTrf VALUES (" & PreparaStr(strHor) & "," & PreparaStr(strFecG) & "," & PreparaStr(strTPos) & "," & PreparaStr(strCta) & "," & PreparaStr(strNot) & "," & PreparaStr(intPer) & "," & PreparaStr(strNma) & "," & PreparaStr(strMea) & "," & PreparaStr(strMeo) & "," & PreparaStr(strCla) & "," & PreparaStr(decCar) & "," & PreparaStr(decIva) & "," & PreparaStr(decCob) & "," & PreparaStr(decCam) & "," & PreparaStr(strCli) & "," & PreparaStr(strPen) & "," & PreparaStr(strCaj) & "," & PreparaStr(strFol) & "," & PreparaStr(strLocal) & "," & PreparaStr(strHco) & "," & PreparaStr(strRcd) & "," & PreparaStr(strPtr) & "," & PreparaStr(strTrf) & "," & PreparaStr(strCt2) & "," & PreparaStr(decImp) & ")"
        Grabar_Avt()
    End Sub

    Private Sub Grabar_Plu1()
        ' The same values go to AvtPlu here and to AvtPlus in Grabar_Plus. PreparaStr(0) writes
        ' '0'.
        strAvt = "INSERT INTO AvtPlu VALUES (" & Valores_Plu() & "," & PreparaStr(strNolPlu) & "," & PreparaStr(strGteCanc) & "," & PreparaStr(0) & "," & PreparaStr(0) & "," & PreparaStr(strVacio) & "," & PreparaStr(strVacio) & "," & PreparaStr(decSubCalc) & "," & PreparaStr(decIvaCalc) & "," & PreparaStr(decIepsCalc) & "," & PreparaStr(decDscCalc) & "," & PreparaStr(0) & ")"
        Grabar_Avt()
    End Sub

    Private Sub Grabar_Plus()
        strAvt = "INSERT INTO AvtPlus VALUES (" & Valores_Plu() & "," & PreparaStr(strNolPlu) & "," & PreparaStr(strGteCanc) & "," & PreparaStr(0) & "," & PreparaStr(0) & "," & PreparaStr(strVacio) & "," & PreparaStr(strVacio) & "," & PreparaStr(decSubCalc) & "," & PreparaStr(decIvaCalc) & "," & PreparaStr(decIepsCalc) & "," & PreparaStr(decDscCalc) & "," & PreparaStr(0) & ")"
        Grabar_Avt()
    End Sub

    ''' <summary>
    ''' Voids and corrections share this layout: the 19 Valores_Plu values, then the name, strSpl
    ''' and strMotCan. Only the target table differs.
    ''' </summary>
    Private Sub Grabar_Voids()
        'Cancelación (motivo en strMotCan)
        strAvt = "INSERT INTO AvtVod VALUES (" & Valores_Plu() & "," & PreparaStr(strNolPlu) & "," & PreparaStr(strSpl) & "," & PreparaStr(strMotCan) & ")"
        Grabar_Avt()
    End Sub

    Private Sub Grabar_VoidsCorr()
        'Cancelación por corrección
        strAvt = "INSERT INTO AvtVcr VALUES (" & Valores_Plu() & "," & PreparaStr(strNolPlu) & "," & PreparaStr(strSpl) & "," & PreparaStr(strMotCan) & ")"
        Grabar_Avt()
    End Sub

    Private Sub Grabar_PluSpl()
        'Componentes del Plu
        strAvt = "INSERT INTO AvtSpl VALUES (" & Valores_Plu() & "," & PreparaStr(strNolPlu) & "," & PreparaStr(strGteCanc) & "," & PreparaStr(strSpl) & ")"
        Grabar_Avt()
    End Sub

    Private Sub Grabar_PluDsc()
        'Descuento
        strAvt = "INSERT INTO AvtDsc VALUES (" & PreparaStr(strHor) & "," & PreparaStr(strTPos) & "," & PreparaStr(strCta) & "," & PreparaStr(decCan) & "," & PreparaStr(strPlu) & "," & PreparaStr(strNoc) & "," & PreparaStr(decImp) & "," & PreparaStr(decDes) & "," & PreparaStr(strMea) & "," & PreparaStr(strMeo) & "," & PreparaStr(strLocal) & "," & PreparaStr(strGer) & ")"
        Grabar_Avt()
    End Sub

    Private Sub Grabar_PluT()
        'Plu transferido de la cuenta strCt2 a strCta
        strAvt = "INSERT INTO AvtPlt VALUES (" & PreparaStr(strHor) & "," & PreparaStr(strCta) & "," & PreparaStr(strCt2) & "," & PreparaStr(strMea) & "," & PreparaStr(strMeo) & "," & PreparaStr(strPlu) & "," & PreparaStr(strTPos) & "," & PreparaStr(strNot) & "," & PreparaStr(decCan) & "," & PreparaStr(decImp) & "," & PreparaStr(strPtr) & "," & PreparaStr(strRcd) & "," & PreparaStr(strLocal) & ")"
        Grabar_Avt()
    End Sub

    ''' <summary>
    ''' Valores_Ant feeds AvtAnt, AvtAn0, AvtSa0 and AvtAn9, and AvtAn9 adds strCuarto.
    ''' </summary>
    Private Sub Grabar_PluAnt()
        'Plu de un anticipo
        strAvt = "INSERT INTO AvtAnt VALUES (" & Valores_Ant() & ")"
        Grabar_Avt()
    End Sub

    Private Sub Grabar_Ant0()
        'Anticipo recibido (971)
        strAvt = "INSERT INTO AvtAn0 VALUES (" & Valores_Ant() & ")"
        Grabar_Avt()
    End Sub

    Private Sub Grabar_Sal0()
        'Salida (973)
        strAvt = "INSERT INTO AvtSa0 VALUES (" & Valores_Ant() & ")"
        Grabar_Avt()
    End Sub

    Private Sub Grabar_Ant9()
        'Pago (9) con su cuarto
        strAvt = "INSERT INTO AvtAn9 VALUES (" & Valores_Ant() & "," & PreparaStr(strCuarto) & ")"
        Grabar_Avt()
    End Sub

    ''' <summary>
    ''' Takes strDes as the description, so strDes must be set for this row before the call.
    ''' </summary>
    Private Sub Grabar_Ant1()
        'Renglón de información (Memo, descripción)
        strAvt = "INSERT INTO AvtAn1 VALUES (" & PreparaStr(strPtr) & "," & PreparaStr(strRcd) & "," & PreparaStr(strDes) & "," & PreparaStr(strLocal) & ")"
        Grabar_Avt()
    End Sub

    Private Sub Grabar_Eys()
        'Entradas y salidas de la orden
        strAvt = "INSERT INTO AvtEys VALUES (" & PreparaStr(strNum) & "," & PreparaStr(intDia) & "," & PreparaStr(strPue) & "," & PreparaStr(strHen) & "," & PreparaStr(strHsa) & "," & PreparaStr(strHtr) & "," & PreparaStr(Mid(strLinea, 111, 1)) & ")"
        Grabar_Avt()
    End Sub

    Private Sub Grabar_AvtOrd()
        'Renglón de la orden con su estado de transferencia
        strAvt = "INSERT INTO AvtOrd VALUES (" & PreparaStr(strRcd) & "," & PreparaStr(Mid(strLinea, 5, 4)) & "," & PreparaStr(strMeo) & "," & PreparaStr(strPtr1) & "," & PreparaStr(Mid(strLinea, 31, 5)) & "," & PreparaStr(strSta) & "," & PreparaStr(decImp) & "," & PreparaStr(Mid(strLinea, 111, 1)) & ")"
        Grabar_Avt()
    End Sub

    ' Plu, Hor, Fec, Pos, Cta, Not, Qty, Vod, Noc, Can, Imp, Des, Mea, Meo, Loc, Ger, Pro, Rcd y Ptr del renglón
    Private Function Valores_Plu() As String
        ' Supplies the 19 leading values for the AvtPlu, AvtPlus, AvtVod, AvtVcr and AvtSpl
        ' inserts, so changing their order changes all five.
        Return PreparaStr(strPlu) & "," & PreparaStr(strHor) & "," & PreparaStr(strFecG) & "," & PreparaStr(strTPos) & "," & PreparaStr(strCta) & "," & PreparaStr(strNot) & "," & PreparaStr(strQty) & "," & PreparaStr(strVod) & "," & PreparaStr(strNoc) & "," & PreparaStr(decCan) & "," & PreparaStr(decImp) & "," & PreparaStr(decDes) & "," & PreparaStr(strMea) & "," & PreparaStr(strMeo) & "," & PreparaStr(strLocal) & "," & PreparaStr(strGer) & "," & PreparaStr(decPro) & "," & PreparaStr(strRcd) & "," & PreparaStr(strPtr)
    End Function

    ' Cta, Hor, Plu, Noc, Imp, Mea, Meo, Ptr, Rcd y Loc del renglón
    Private Function Valores_Ant() As String
        Return PreparaStr(strCta) & "," & PreparaStr(strHor) & "," & PreparaStr(strPlu) & "," & PreparaStr(strNoc) & "," & PreparaStr(decImp) & "," & PreparaStr(strMea) & "," & PreparaStr(strMeo) & "," & PreparaStr(strPtr) & "," & PreparaStr(strRcd) & "," & PreparaStr(strLocal)
    End Function

    ''' <summary>
    ''' Runs the INSERT in strAvt on cnnBDAvt, which Registrar_Venta or Crear_AvtOrd has opened.
    ''' </summary>
    Private Sub Grabar_Avt()
        ' The command on dapAvt is only held; Actualiza_datos2 executes strDatos and reports
        ' errors itself.
        Try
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
    ''' Loads AvtPlus rows whose PLU starts with 973 into davIns. It opens and closes cnnBDAvt
    ''' itself, so it must not run while another pass holds that connection open.
    ''' </summary>
    Private Sub Cargar_Plus973()
        Try
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()
            strIns = "SELECT * FROM AvtPlus WHERE SUBSTRING(AvtPlus_Plu,1,3) = " & PreparaStr("973")
            dapIns.SelectCommand = New SqlClient.SqlCommand(strIns, cnnBDAvt)
            dasIns = New DataSet
            dapIns.Fill(dasIns, "tabIns")
            datIns = dasIns.Tables("tabIns")
            davIns = datIns.DefaultView
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapIns.Dispose()
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()
        End Try
    End Sub

    Private Sub Actualizar_AvtPlu()
        Try
            ' Sets the amount and quantity of the 91101 line at pointer strPtrZ. cnnBDAvt must
            ' already be open.
            strIns = "UPDATE AvtPlu SET AvtPlu_Imp = " & PreparaStr(decImpZ) & " ,AvtPlu_Can = " & PreparaStr(decCanZ) & " WHERE AvtPlu_Ptr = " & PreparaStr(strPtrZ) & " AND AvtPlu_Plu = " & PreparaStr("91101")
            dapAvt.UpdateCommand = New SqlClient.SqlCommand(strIns, cnnBDAvt)
            strDatos = strIns
            Actualiza_datos2()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapIns.Dispose()
        End Try
    End Sub

    Private Sub Actualizar_AvtCta()
        'Lo cobrado en la cuenta es el efectivo corregido
        Try
            ' Matches strPtrZ against AvtCta_Reg, the same pointer the AvtPlu update uses.
            strIns = "UPDATE AvtCta SET AvtCta_Cob = " & PreparaStr(decImpZ) & " WHERE AvtCta_Reg = " & PreparaStr(strPtrZ)
            dapAvt.UpdateCommand = New SqlClient.SqlCommand(strIns, cnnBDAvt)
            strDatos = strIns
            Actualiza_datos2()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapIns.Dispose()
        End Try
    End Sub

    Private Sub Actualizar_AvtOrd()
        Try
            ' Matches on strRcdZ rather than on the pointer.
            strIns = "UPDATE AvtOrd SET AvtOrd_Imp = " & PreparaStr(decImpZ) & " WHERE AvtOrd_Rcd = " & PreparaStr(strRcdZ)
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
    ''' Anticipos (971) arrive like the 973 outputs: an amount over 9999.99 is a negative one. The
    ''' line is turned negative in AvtPlus, AvtPlu and AvtAn0.
    ''' </summary>
    Private Sub Verificar_971()
        cnnBDAvt.ConnectionString = modstrcnnBDAvt
        cnnBDAvt.Open()
        ' Column names are built from the table name, so each table must name its columns
        ' <table>_Imp and <table>_Plu.
        For Each strTabla As String In New String() {"AvtPlus", "AvtPlu", "AvtAn0"}
            Try
                ' For example, 10500.00 becomes -10500.00. A negated amount is no longer over
                ' 9999.99, so running this again changes nothing.
                strIns = "UPDATE " & strTabla & " SET " & strTabla & "_Imp = -" & strTabla & "_Imp WHERE SUBSTRING(" & strTabla & "_Plu,1,3) = " & PreparaStr("971") & " AND " & strTabla & "_Imp > 9999.99"
                dapAvt.UpdateCommand = New SqlClient.SqlCommand(strIns, cnnBDAvt)
                strDatos = strIns
                Actualiza_datos2()
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                dapAvt.Dispose()
            End Try
        Next
        cnnBDAvt.Close()
        cnnBDAvt.Dispose()
    End Sub

End Class
