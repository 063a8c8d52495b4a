' Saves and loads this form's parameters. Grabar_parametros packs the checkbox states into
' modVecAvt (one "1"/"0" character per flag), ten fixed-width titles into modVecTit and eight
' single characters into mOrdSup. It then writes them, together with the address and tax values,
' into the AvtPrm row keyed by strClavePrm. Every UPDATE is built as text through PreparaStr,
' placed in dapAvt.UpdateCommand and strDatos, and run by Actualiza_datos. Actualizar_Parametros
' writes only the address fields and copies the values it saved into the modXxx0 variables, which
' a later Grabar_parametros sends again. The remaining routines load vwLoc, build a connection
' string, color one of eight buttons, keep two checkboxes exclusive and enable toolbar buttons
' from modOpciones.
Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports CrystalDecisions
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing

Partial Public Class frmAvt_ManParametros
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each flag overwrites one character of modVecAvt in place: this checkbox sets position 2, and
    ''' each block below sets the next one, up to position 32. Position 1 is left as it was. The Mid
    ''' statement never lengthens the string, so modVecAvt must already be at least 32 characters
    ''' long for every flag to be kept.
    ''' </summary>
    Private Sub Grabar_parametros()

        If chkExhRepSNC.Checked = True Then
            Mid(modVecAvt, 2, 1) = "1"
        Else
            Mid(modVecAvt, 2, 1) = "0"
        End If

        ' chkSNCnote and chkSNCword are made exclusive by their CheckedChanged handlers, so
        ' positions 3 and 4 are never both "1" when the boxes are set through the form.
        If chkSNCnote.Checked = True Then
            Mid(modVecAvt, 3, 1) = "1"
        Else
            Mid(modVecAvt, 3, 1) = "0"
        End If

        If chkSNCword.Checked = True Then
            Mid(modVecAvt, 4, 1) = "1"
        Else
            Mid(modVecAvt, 4, 1) = "0"
        End If

        If chkEnc.Checked = True Then
            Mid(modVecAvt, 5, 1) = "1"
        Else
            Mid(modVecAvt, 5, 1) = "0"
        End If

        If chkImp.Checked = True Then
            Mid(modVecAvt, 6, 1) = "1"
        Else
            Mid(modVecAvt, 6, 1) = "0"
        End If

        If chkHp.Checked = True Then
            Mid(modVecAvt, 7, 1) = "1"
        Else
            Mid(modVecAvt, 7, 1) = "0"
        End If

        If chkNoSales.Checked = True Then
            Mid(modVecAvt, 8, 1) = "1"
        Else
            Mid(modVecAvt, 8, 1) = "0"
        End If

        If chkBak.Checked = True Then
            Mid(modVecAvt, 9, 1) = "1"
        Else
            Mid(modVecAvt, 9, 1) = "0"
        End If

        If chkVtaInt.Checked = True Then
            Mid(modVecAvt, 10, 1) = "1"
        Else
            Mid(modVecAvt, 10, 1) = "0"
        End If

        If chkVtaEmpImp.Checked = True Then
            Mid(modVecAvt, 11, 1) = "1"
        Else
            Mid(modVecAvt, 11, 1) = "0"
        End If

        If chkVtaEmpEma.Checked = True Then
            Mid(modVecAvt, 12, 1) = "1"
        Else
            Mid(modVecAvt, 12, 1) = "0"
        End If

        If chkNoValCert.Checked = True Then
            Mid(modVecAvt, 13, 1) = "1"
        Else
            Mid(modVecAvt, 13, 1) = "0"
        End If

        If chkLocPos.Checked = True Then
            Mid(modVecAvt, 14, 1) = "1"
        Else
            Mid(modVecAvt, 14, 1) = "0"
        End If

        If chkNoCarZro.Checked = True Then
            Mid(modVecAvt, 15, 1) = "1"
        Else
            Mid(modVecAvt, 15, 1) = "0"
        End If

        If chkInterno.Checked = True Then
            Mid(modVecAvt, 16, 1) = "1"
        Else
            Mid(modVecAvt, 16, 1) = "0"
        End If

        If chkRepVtaEmp.Checked = True Then
            Mid(modVecAvt, 17, 1) = "1"
        Else
            Mid(modVecAvt, 17, 1) = "0"
        End If

        If chkNoExhEfeNet.Checked = True Then
            Mid(modVecAvt, 18, 1) = "1"
        Else
            Mid(modVecAvt, 18, 1) = "0"
        End If

        If chkEntSalImp.Checked = True Then
            Mid(modVecAvt, 19, 1) = "1"
        Else
            Mid(modVecAvt, 19, 1) = "0"
        End If

        If chkEntSalEma.Checked = True Then
            Mid(modVecAvt, 20, 1) = "1"
        Else
            Mid(modVecAvt, 20, 1) = "0"
        End If

        If chkDsc.Checked = True Then
            Mid(modVecAvt, 21, 1) = "1"
        Else
            Mid(modVecAvt, 21, 1) = "0"
        End If

        If chkPdv.Checked = True Then
            Mid(modVecAvt, 22, 1) = "1"
        Else
            Mid(modVecAvt, 22, 1) = "0"
        End If

        If chkNoCamb.Checked = True Then
            Mid(modVecAvt, 23, 1) = "1"
        Else
            Mid(modVecAvt, 23, 1) = "0"
        End If

        If chkOrd.Checked = True Then
            Mid(modVecAvt, 24, 1) = "1"
        Else
            Mid(modVecAvt, 24, 1) = "0"
        End If

        If chkFec.Checked = True Then
            Mid(modVecAvt, 25, 1) = "1"
        Else
            Mid(modVecAvt, 25, 1) = "0"
        End If

        If chkEfeEys.Checked = True Then
            Mid(modVecAvt, 26, 1) = "1"
        Else
            Mid(modVecAvt, 26, 1) = "0"
        End If

        If chkRepSnc.Checked = True Then
            Mid(modVecAvt, 27, 1) = "1"
        Else
            Mid(modVecAvt, 27, 1) = "0"
        End If

        If chkNoPlu888.Checked = True Then
            Mid(modVecAvt, 28, 1) = "1"
        Else
            Mid(modVecAvt, 28, 1) = "0"
        End If

        If chkLocLoc.Checked = True Then
            Mid(modVecAvt, 29, 1) = "1"
        Else
            Mid(modVecAvt, 29, 1) = "0"
        End If

        ' A blank location label, or one whose Val is 0 (for example "0" or text that does not
        ' start with a digit), clears modUrl. The saved URL then reaches PreparaStr as blank and
        ' is stored as NULL.
        If lblNumLoc.Text.Trim = "" Or Val(lblNumLoc.Text) = 0 Then modUrl = ""

        If chkAcuTip1.Checked = True Then
            Mid(modVecAvt, 30, 1) = "1"
        Else
            Mid(modVecAvt, 30, 1) = "0"
        End If

        If chkEng.Checked = True Then
            Mid(modVecAvt, 31, 1) = "1"
        Else
            Mid(modVecAvt, 31, 1) = "0"
        End If

        If chkActLoc.Checked = True Then
            Mid(modVecAvt, 32, 1) = "1"
        Else
            Mid(modVecAvt, 32, 1) = "0"
        End If

        '23May2022------------>
        modNumLoc = lblNumLoc.Text.Trim
        modNomLoc = lblNombreLoc.Text.Trim
        modPathUrl = modUrl
        '<------------23May2022
        Mid(modVecTit, 1, 10) = txt91.Text.Trim & StrDup(10 - Len(txt91.Text.Trim), " ")
        Mid(modVecTit, 11, 10) = txt92.Text.Trim & StrDup(10 - Len(txt92.Text.Trim), " ")
        Mid(modVecTit, 21, 10) = txt93.Text.Trim & StrDup(10 - Len(txt93.Text.Trim), " ")
        Mid(modVecTit, 31, 10) = txt94.Text.Trim & StrDup(10 - Len(txt94.Text.Trim), " ")
        Mid(modVecTit, 41, 10) = txt95.Text.Trim & StrDup(10 - Len(txt95.Text.Trim), " ")
        Mid(modVecTit, 51, 10) = txt96.Text.Trim & StrDup(10 - Len(txt96.Text.Trim), " ")
        Mid(modVecTit, 61, 10) = txt97.Text.Trim & StrDup(10 - Len(txt97.Text.Trim), " ")
        Mid(modVecTit, 71, 10) = txt98.Text.Trim & StrDup(10 - Len(txt98.Text.Trim), " ")
        Mid(modVecTit, 81, 10) = txt99.Text.Trim & StrDup(10 - Len(txt99.Text.Trim), " ")
        Mid(modVecTit, 91, 10) = txtProp.Text.Trim.Trim & StrDup(10 - Len(txtProp.Text.Trim), " ")

        '15Ene2018----------------------->
        Try
            ' If reading the box fails, the SKU URL falls back to an empty string, which
            ' PreparaStr turns into NULL.
            mUrlSku = txtUrl.Text.Trim
        Catch ex As Exception
            mUrlSku = ""
        End Try

        ' Each txtSn box supplies one character for positions 1 to 8 of mOrdSup. Only the first
        ' character of the text is copied, and an empty box replaces nothing, so that position
        ' keeps its previous value. If a step throws, positions already written stay changed and
        ' the error is discarded.
        Try
            Mid(mOrdSup, 1, 1) = txtS1.Text
            Mid(mOrdSup, 2, 1) = txtS2.Text
            Mid(mOrdSup, 3, 1) = txtS3.Text
            Mid(mOrdSup, 4, 1) = txtS4.Text
            Mid(mOrdSup, 5, 1) = txtS5.Text
            Mid(mOrdSup, 6, 1) = txtS6.Text
            Mid(mOrdSup, 7, 1) = txtS7.Text
            Mid(mOrdSup, 8, 1) = txtS8.Text
        Catch ex As Exception
        End Try

        '-----------------------<15Ene2018

        If lblNumLoc.Text = "" Then
            '22nov2011
            Try
                ' This branch runs only when the location label is empty. AvtPrm_Loc and
                ' AvtPrm_NomLoc are therefore written as NULL, and it is the only branch that also
                ' saves AvtPrm_VecSup from strVecSup.
                strPrm = "UPDATE AvtPrm SET AvtPrm_Dom = " & PreparaStr(modDom0.Trim) & _
                      " ,AvtPrm_Col = " & PreparaStr(modCol0.Trim) & _
                      " ,AvtPrm_Ciu = " & PreparaStr(modCiu0.Trim) & _
                      " ,AvtPrm_Rfc = " & PreparaStr(modRfc0.Trim) & _
                      " ,AvtPrm_VecAvt = " & PreparaStr(modVecAvt) & _
                      " ,AvtPrm_Loc = " & PreparaStr(lblNumLoc.Text.Trim) & _
                      " ,AvtPrm_NomLoc = " & PreparaStr(lblNombreLoc.Text.Trim) & _
                      " ,AvtPrm_Url = " & PreparaStr(modUrl.Trim) & _
                      " ,AvtPrm_VecSup = " & PreparaStr(strVecSup) & _
                      " ,AvtPrm_VecTit = " & PreparaStr(modVecTit) & _
                      " ,AvtPrm_Iva = " & PreparaStr(modDecIvaLoc) & _
                      " ,AvtPrm_Inc = " & PreparaStr(modIvaLoc) & _
                      " ,AvtPrm_Iv2 = " & PreparaStr(modDecIvaPc) & _
                      " ,AvtPrm_In2 = " & PreparaStr(modIvaPc) & _
                      " ,AvtPrm_Sku = " & PreparaStr(mUrlSku) & _
                      " ,AvtPrm_OrdSup = " & PreparaStr(mOrdSup) & _
                      " WHERE AvtPrm_Cve = " & PreparaStr(strClavePrm)

                ' The statement is handed over through both dapAvt.UpdateCommand and strDatos, and
                ' both are set before Actualiza_datos is called.
                dapAvt.UpdateCommand = New SqlCommand(strPrm, cnnBDAvt)
                strDatos = strPrm

                Actualiza_datos()
                Beep()

            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                ' The adapter is disposed whether the update succeeded or failed. Any error has
                ' already been shown to the user in the Catch.
                dapAvt.Dispose()
            End Try
            '22nov2011
        Else
            '22nov2011
            Try
                ' Same statement as the empty-location branch except that AvtPrm_VecSup is
                ' omitted, so a saved location leaves that column unchanged.
                strPrm = "UPDATE AvtPrm SET AvtPrm_Dom = " & PreparaStr(modDom0.Trim) & _
                      " ,AvtPrm_Col = " & PreparaStr(modCol0.Trim) & _
                      " ,AvtPrm_Ciu = " & PreparaStr(modCiu0.Trim) & _
                      " ,AvtPrm_Rfc = " & PreparaStr(modRfc0.Trim) & _
                      " ,AvtPrm_VecAvt = " & PreparaStr(modVecAvt) & _
                      " ,AvtPrm_Loc = " & PreparaStr(lblNumLoc.Text.Trim) & _
                      " ,AvtPrm_NomLoc = " & PreparaStr(lblNombreLoc.Text.Trim) & _
                      " ,AvtPrm_Url = " & PreparaStr(modUrl.Trim) & _
                      " ,AvtPrm_VecTit = " & PreparaStr(modVecTit) & _
                      " ,AvtPrm_Iva = " & PreparaStr(modDecIvaLoc) & _
                      " ,AvtPrm_Inc = " & PreparaStr(modIvaLoc) & _
                      " ,AvtPrm_Iv2 = " & PreparaStr(modDecIvaPc) & _
                      " ,AvtPrm_In2 = " & PreparaStr(modIvaPc) & _
                      " ,AvtPrm_Sku = " & PreparaStr(mUrlSku) & _
                      " ,AvtPrm_OrdSup = " & PreparaStr(mOrdSup) & _
                      " WHERE AvtPrm_Cve = " & PreparaStr(strClavePrm)

                dapAvt.UpdateCommand = New SqlCommand(strPrm, cnnBDAvt)
                strDatos = strPrm

                Actualiza_datos()
                Beep()

            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                dapAvt.Dispose()
            End Try
            '22nov2011
        End If

    End Sub

    ''' <summary>
    ''' Writes only the address fields and the SKU URL from the modXxx2 values. It does not touch
    ''' the flag, title or order strings.
    ''' </summary>
    Private Sub Actualizar_Parametros()
        '22nov2011
        Try
            strPrm = "UPDATE AvtPrm SET AvtPrm_Dom = " & PreparaStr(modDom2.Trim) & _
                          " ,AvtPrm_Col = " & PreparaStr(modCol2.Trim) & _
                          " ,AvtPrm_Ciu = " & PreparaStr(modCiu2.Trim) & _
                          " ,AvtPrm_Rfc = " & PreparaStr(modRfc2.Trim) & _
                          " ,AvtPrm_Sku = " & PreparaStr(mUrlSku) & _
                          " WHERE AvtPrm_Cve = " & PreparaStr(strClavePrm)

            dapAvt.UpdateCommand = New SqlCommand(strPrm, cnnBDAvt)
            strDatos = strPrm
            Actualiza_datos()

            ' These copies run only if Actualiza_datos did not throw, because an exception jumps
            ' straight to the Catch. modEmp0 is refreshed too, although the company field is not
            ' part of this UPDATE.
            modEmp0 = modEmp2.Trim : modDom0 = modDom2.Trim : modCol0 = modCol2.Trim
            ' modCiu0 and modRfc0 take the trimmed city and RFC, so a later Grabar_parametros
            ' writes them back to AvtPrm_Ciu and AvtPrm_Rfc as they were saved here.
            modCiu0 = modCiu2.Trim : modRfc0 = modRfc2.Trim
            Beep()

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapAvt.Dispose()
        End Try
        '22nov2011
    End Sub

    ''' <summary>
    ''' Opens a dedicated connection using modstrcnnBDAvt and reads all of vwLoc into the table
    ''' "grdGpo". datLoc and davLoc keep references to that table, and its DefaultView, after the
    ''' Finally closes and disposes the connection.
    ''' </summary>
    Private Sub Consultar_Locs()

        '22nov2011
        Try
            cnnBDAvtLoc.ConnectionString = modstrcnnBDAvt
            cnnBDAvtLoc.Open()
            strLoc = "SELECT * FROM vwLoc "
            dapLoc.SelectCommand = New SqlCommand(strLoc, cnnBDAvtLoc)
            dasLoc = New DataSet
            dapLoc.Fill(dasLoc, "grdGpo")

            datLoc = dasLoc.Tables("grdGpo")
            If Not dasLoc Is Nothing Then
                davLoc = New DataView
                davLoc = dasLoc.Tables("grdGpo").DefaultView
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapLoc.Dispose() : dasLoc.Dispose() : cnnBDAvtLoc.Close() : cnnBDAvtLoc.Dispose()
        End Try
        '22nov2011
    End Sub

    ''' <summary>
    ''' Turns a value into an SQL literal. A blank or whitespace-only value returns the unquoted
    ''' word NULL. Otherwise single quotes are doubled and the trimmed text is wrapped in quotes: "
    ''' O'Neil " becomes 'O''Neil'. Clearing a field therefore stores NULL rather than an empty
    ''' string.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            Return "NULL"
        Else
            strValor = Replace(strValor, "'", "''")
            Return ("'" & strValor.Trim & "'")
        End If
    End Function

    ''' <summary>
    ''' claLic.Leer_servidor runs before modNomSvrSql is copied into modSvrSql, and the connection
    ''' string is then built for the BDCnr catalog. POOLING=FALSE makes every connection opened with
    ''' this string a new physical connection rather than one reused from the ADO.NET pool.
    ''' </summary>
    Private Sub Define_conexion()
        claLic.Leer_servidor()
        modSvrSql = modNomSvrSql
        modstrBDCNR = "BDCnr"
        modstrCnnBDCNR = "Data Source=" & modSvrSql & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & modstrBDCNR & ";POOLING=FALSE"
    End Sub

    ''' <summary>
    ''' Each of the eight button handlers only records its own number in intColor and repaints the
    ''' group through Asigna_color.
    ''' </summary>
    Private Sub btnS1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        intColor = 1 : Asigna_color()
    End Sub

    Private Sub btnS2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        intColor = 2 : Asigna_color()
    End Sub

    Private Sub btnS3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        intColor = 3 : Asigna_color()
    End Sub

    Private Sub btnS4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        intColor = 4 : Asigna_color()
    End Sub

    Private Sub btnS5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        intColor = 5 : Asigna_color()
    End Sub

    Private Sub btnS6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        intColor = 6 : Asigna_color()
    End Sub

    Private Sub btnS7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        intColor = 7 : Asigna_color()
    End Sub

    Private Sub btnS8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        intColor = 8 : Asigna_color()
    End Sub

    ''' <summary>
    ''' Paints the button whose index equals intColor red and the other seven blue, all with white
    ''' text. ctrlBtnS is read at indices 1 to 8, so it must hold a button at each of them. If
    ''' intColor is outside 1 to 8, all eight buttons end up blue.
    ''' </summary>
    Private Sub Asigna_color()

        For intI = 1 To 8
            If intColor = intI Then
                ctrlBtnS(intI).BackColor = Color.Red : ctrlBtnS(intI).ForeColor = Color.White
            Else
                ctrlBtnS(intI).BackColor = Color.Blue : ctrlBtnS(intI).ForeColor = Color.White
            End If
        Next

    End Sub

    ''' <summary>
    ''' Checking this box clears chkSNCword. That clear fires chkSNCword's handler, but its
    ''' condition is then false, so the two handlers do not loop. Unchecking changes nothing, so
    ''' both boxes may be left clear.
    ''' </summary>
    Private Sub chkSNCnote_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSNCnote.CheckedChanged

        If chkSNCnote.Checked = True Then
            chkSNCword.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' The mirror of chkSNCnote's handler: checking this box clears chkSNCnote.
    ''' </summary>
    Private Sub chkSNCword_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSNCword.CheckedChanged

        If chkSNCword.Checked = True Then
            chkSNCnote.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' Positions 81 and 82 of modOpciones enable the two toolbar buttons. If modOpciones is shorter
    ''' than 81 characters, Mid returns an empty string and both buttons stay disabled.
    ''' </summary>
    Private Sub Autoriza_botones()

        If Mid(modOpciones, 81, 1) = "1" Then
            AltaLocToolStripButton1.Enabled = True
        Else
            AltaLocToolStripButton1.Enabled = False
        End If

        If Mid(modOpciones, 82, 1) = "1" Then
            TransferirToolStripButton.Enabled = True
        Else
            TransferirToolStripButton.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' This flag is stored at position 14 of modVecAvt. CheckedChanged also fires when code sets
    ''' Checked, so the warning box appears every time the box becomes checked, and unchecking
    ''' disables both terminal buttons.
    ''' </summary>
    Private Sub chkLocPos_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLocPos.CheckedChanged
        If chkLocPos.Checked = True Then
            AltaTerminalToolStripButton.Enabled = True
            AltaLocPosToolStripButton.Enabled = True
            Beep()
            MessageBox.Show("Esta opción utiliza la localización asignada en tabla de terminales pos" & Chr(13) & "en lugar de la asignada en el punto de venta.", "Utilizar localización de Tabla Pos...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            AltaTerminalToolStripButton.Enabled = False : AltaLocPosToolStripButton.Enabled = False
        End If
    End Sub

End Class
