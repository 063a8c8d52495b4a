Imports System.Data.SqlClient


Partial Public Class frmAvt_InstVenta2
    Inherits System.Windows.Forms.Form


	''' <summary>
	''' Copies the backup file named strBKaaaammdd to a destination chosen by modPathUrl and modCnx.
	''' With modPathUrl empty, modCnx 0 or 2 copies into modPathVenta and modCnx 1 copies to the
	''' SierraBDBak\Pdv share on modNomSvrSql. With modPathUrl set, both paths gain a modNumLoc
	''' subfolder. Any other modCnx value copies nothing.
	''' </summary>
	Private Sub Copiar_BKmmddaaaa()

		' A missing source sets bolErrTransf and stops here. Past this check, copy failures are
		' swallowed and bolErrTransf stays False.
		If System.IO.File.Exists(strBKaaaammdd) = False Then
			bolErrTransf = True
			Exit Sub
		End If
		bolErrTransf = False
		Try

			If Len(modPathUrl) = 0 Then
				Select Case modCnx
					Case 0, 2
						Try
							strFue = strBKaaaammdd
							strDes = modPathVenta & "\" & strBKaaaammdd
							FileCopy(strFue, strDes)
							Exit Try
						Catch ex As Exception
						End Try
					Case 1
						Try
							strFue = strBKaaaammdd
							strDes = "\\" & modNomSvrSql & _
								 "\c\SierraBDBak\Pdv\" & strBKaaaammdd
							FileCopy(strFue, strDes)
						Catch ex As Exception
						End Try
				End Select
			Else
				Select Case modCnx
					Case 0, 2
						Try
							strFue = strBKaaaammdd
							strDes = modPathVenta & "\" & modNumLoc & "\" & strBKaaaammdd
							FileCopy(strFue, strDes)
							Exit Try
						Catch ex As Exception
						End Try
					Case 1
						Try
							strFue = strBKaaaammdd
							strDes = "\\" & modNomSvrSql & _
								 "\c\SierraBDBak\Pdv\" & modNumLoc & "\" & strBKaaaammdd
							FileCopy(strFue, strDes)
						Catch ex As Exception
						End Try
				End Select
			End If
		Catch ex As Exception
		End Try
	End Sub

	''' <summary>
	''' Copies each "VA" backup over its current file. Each copy sits in its own Try, so one missing
	''' backup does not stop the rest. The backups are kept, and strOrder1 is not touched.
	''' </summary>
	Private Sub Restaura_PosB()

		' ChDir makes the bare file names below resolve against mstrPathAvt.
		ChDir(mstrPathAvt)
		Try
			FileCopy("VA" & strPosb, strPosb)
		Catch ex As Exception
		End Try
		Try
			FileCopy("VA" & strPosbxxx, strPosbxxx)
		Catch ex As Exception
		End Try
		Try
			FileCopy("VA" & strSales, strSales)
		Catch ex As Exception
		End Try
		Try
			FileCopy("VA" & strSalesxxx, strSalesxxx)
		Catch ex As Exception
		End Try
		Try
			FileCopy("VA" & strPluToCsv, strPluToCsv)
		Catch ex As Exception
		End Try
	End Sub

	''' <summary>
	''' Counts the lines of strOrder1 in mstrPathAvt into intMax, which Parametros_ProgressBar uses
	''' as the bar maximum. A file that cannot be opened or read leaves the count where it stopped,
	''' which is 0 if nothing was read.
	''' </summary>
	Private Sub Calcula_registros()

		intReg = 0
		Try
			FileOpen(1, mstrPathAvt & "\" & strOrder1, OpenMode.Input)
			Do While Not EOF(1)
				strLinea = LineInput(1)
				intReg += 1
			Loop
		Catch ex As Exception
		Finally
			' File number 1 is closed in every case, so later FileOpen(1, ...) calls in this form
			' can reuse it.
			FileClose(1)
		End Try

		intMax = intReg
	End Sub


	''' <summary>
	''' One PerformStep per counted record brings the bar to its maximum, so intMax 250 needs 250
	''' steps. intMax must be set before this runs.
	''' </summary>
	Private Sub Parametros_ProgressBar()

		PBar1.Visible = True
		PBar1.Minimum = 0
		PBar1.Maximum = intMax
		PBar1.Value = 0
		PBar1.Step = 1
	End Sub

	''' <summary>
	''' Saves each current sales file as a "VA"-prefixed copy in mstrPathAvt, and
	''' Restaura_ventaAnterior copies those back. Each copy fails on its own without stopping the
	''' others.
	''' </summary>
	Private Sub Respalda_ventaAnterior()

		ChDir(mstrPathAvt)
		Try
			FileCopy(strPosb, "VA" & strPosb)
		Catch ex As Exception
		End Try
		Try
			FileCopy(strPosbxxx, "VA" & strPosbxxx)
		Catch ex As Exception
		End Try
		Try
			FileCopy(strSales, "VA" & strSales)
		Catch ex As Exception
		End Try
		Try
			FileCopy(strSalesxxx, "VA" & strSalesxxx)
		Catch ex As Exception
		End Try
		Try
			FileCopy(strOrder1, "VA" & strOrder1)
		Catch ex As Exception
		End Try

		Try
			FileCopy(strPluToCsv, "VA" & strPluToCsv)
		Catch ex As Exception
		End Try

	End Sub

	''' <summary>
	''' Respuesta is set only when intMensaje is 1. Any other value leaves the previous answer in
	''' place.
	''' </summary>
	Private Sub Exhibe_mensaje()

		Select Case intMensaje
			Case 1
				Respuesta = MessageBox.Show("Esta fecha de venta ya fué registrada." & Chr(13) & _
				"Desea volver a calcular la póliza?.", "Aviso!", _
				 MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
		End Select
	End Sub

	Private Sub Rango_Fecha()

		dtpFecha.MinDate = #1/1/2000#
		' The limits are set before Value, so yesterday's date falls inside the allowed range.
		dtpFecha.MaxDate = Today.Date
		dtpFecha.Value = Today.Date.AddDays(-1)
	End Sub

	''' <summary>
	''' Turns a value into a SQL literal. Blank text gives the bare word NULL. Otherwise single
	''' quotes are doubled and the trimmed text is quoted, so "O'Hara " becomes 'O''Hara'. Numbers
	''' arrive as text, so 0 becomes '0', not NULL.
	''' </summary>
	Private Function PreparaStr(ByVal strValor As String) As String
		'Reemplaza caracteres no validos para el programa

		If strValor.Trim = "" Then Return "NULL"
		strValor = Replace(strValor, "'", "''")
		Return "'" & strValor.Trim & "'"

	End Function

	''' <summary>
	''' Fills MsgErr slots 0 to 7, so the array must hold at least eight entries.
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
	''' Quotes are dropped rather than doubled, and the result is not wrapped, so "D'Angelo" becomes
	''' "DAngelo". Blank input returns the text "NULL".
	''' </summary>
	Private Function EliminaComillas(ByVal strValor As String) As String
		'Elimina comillas, verificando que no insertarlas accidentalmente a SQL

		If strValor.Trim = "" Then Return "NULL"
		Return Replace(strValor, "'", "").Trim
	End Function

	''' <summary>
	''' Counts the lines of strOrder1 in strPathTrfAvt into intMax and takes the sale date from
	''' characters 41 to 46 of the first line. Read errors are shown or logged according to mMet.
	''' </summary>
	Private Sub Calcular_registrosOrder1()

		intReg = 0
		Me.PBar1.PerformStep()
		Try
			FileOpen(1, strPathTrfAvt & "\" & strOrder1, OpenMode.Input)
			Do While Not EOF(1)
				strLinea = LineInput(1)
				If intReg = 0 Then
					' If the file has no lines, strFecVta keeps whatever it held before.
					strFecVta = Mid(strLinea, 41, 6)
				End If
				intReg += 1
			Loop
		Catch ex As Exception
			Select Case mMet
				Case 0
					MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
				Case 1, 2
					strMsgLog = "Calcular_registrosOrder1 - " & ex.ToString
					Grabar_ErrLog()
			End Select
		Finally
			FileClose(1)
		End Try
		intMax = intReg

		Try
			' The six characters are read as month, day and year, so "031524" gives month 3, day
			' 15 and year 24. Any conversion failure falls back to today's date.
			datFecVta = DateSerial(CInt(Val(Mid$(strFecVta, 5, 2))), CInt(Val(Mid$(strFecVta, 1, 2))), CInt(Val(Mid$(strFecVta, 3, 2))))
		Catch ex As Exception
			datFecVta = Today
		End Try

	End Sub

	Private Sub Grabar_Cta()

		' A negative charge is stored as zero.
		If decCar < 0 Then decCar = 0
		Try
			' Values are positional, so their order must match the AvtCta column order. Blank text
			' fields become NULL through PreparaStr.
			strNomAvt = "INSERT INTO AvtCta VALUES (" & _
			PreparaStr(strHor) & "," & _
			PreparaStr(strFecG) & "," & _
			PreparaStr(strTPos) & "," & _
			PreparaStr(strCta) & "," & _
			PreparaStr(strNot) & "," & _
			PreparaStr(intPer) & "," & _
			PreparaStr(strNma) & "," & _
			PreparaStr(strMea) & "," & _
			PreparaStr(strMet) & "," & _
			PreparaStr(strCla) & "," & _
			PreparaStr(decCar) & "," & _
			PreparaStr(decIva) & "," & _
			PreparaStr(decCob) & "," & _
			PreparaStr(decCam) & "," & _
			PreparaStr(strCli) & "," & _
			PreparaStr(strPen) & "," & _
			PreparaStr(strCaj) & "," & _
			PreparaStr(strFol) & "," & _
			PreparaStr(strLocal) & "," & _
			PreparaStr(strHco) & "," & _
			PreparaStr(strRcd) & "," & _
			PreparaStr(strPtr) & "," & _
			PreparaStr(strTrf) & "," & _
			PreparaStr(strCt2) & "," & _
			PreparaStr(intTip) & "," & _
		   PreparaStr(decSubCalc) & "," & _
		   PreparaStr(decIvaCalc) & "," & _
			PreparaStr(decIepsCalc) & "," & _
			PreparaStr(decDscCalc) & _
					")"
			' The insert runs through Actualiza_datos2, which executes strDatos on cnnBDAvt. That
			' connection must already be open, as Abrir_Conexiones leaves it.
			dapNomAvt.InsertCommand = New SqlCommand(strNomAvt, cnnBDAvt)
			strDatos = strNomAvt
			Actualiza_datos2()
		Catch ex As Exception
			' mMet 0 shows the error, and 1 or 2 logs it together with the SQL text. Other values
			' drop it silently.
			Select Case mMet
				Case 0
					MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
				Case 1, 2
					strMsgLog = "Grabar_Cta - " & Me.strNomAvt & " - " & ex.ToString
					Grabar_ErrLog()
			End Select
		Finally
			dapNomAvt.Dispose()
		End Try
	End Sub

	''' <summary>
	''' Writes a transferred account to AvtTrf with the same leading columns as AvtCta. The ninth
	''' value is strMeo instead of strMet, and the last is decImp.
	''' </summary>
	Private Sub Grabar_TrfCta()

		Try
			strNomAvt = "INSERT INTO AvtTrf VALUES (" & _
			 PreparaStr(strHor) & "," & _
			 PreparaStr(strFecG) & "," & _
			 PreparaStr(strTPos) & "," & _
			 PreparaStr(strCta) & "," & _
			 PreparaStr(strNot) & "," & _
			 PreparaStr(intPer) & "," & _
			 PreparaStr(strNma) & "," & _
			 PreparaStr(strMea) & "," & _
			 PreparaStr(strMeo) & "," & _
			 PreparaStr(strCla) & "," & _
			 PreparaStr(decCar) & "," & _
			 PreparaStr(decIva) & "," & _
			 PreparaStr(decCob) & "," & _
			 PreparaStr(decCam) & "," & _
			 PreparaStr(strCli) & "," & _
			 PreparaStr(strPen) & "," & _
			 PreparaStr(strCaj) & "," & _
			 PreparaStr(strFol) & "," & _
			 PreparaStr(strLocal) & "," & _
			 PreparaStr(strHco) & "," & _
			 PreparaStr(strRcd) & "," & _
			 PreparaStr(strPtr) & "," & _
			 PreparaStr(strTrf) & "," & _
			 PreparaStr(strCt2) & "," & _
			 PreparaStr(decImp) & _
				")"

			dapNomAvt.InsertCommand = New SqlCommand(strNomAvt, cnnBDAvt)
			strDatos = strNomAvt
			Actualiza_datos2()
		Catch ex As Exception
			Select Case mMet
				Case 0
					MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
				Case 1, 2
					strMsgLog = "Grabar_TrfCta - " & Me.strNomAvt & " - " & ex.ToString
					Grabar_ErrLog()
			End Select
		Finally
			dapNomAvt.Dispose()
		End Try
	End Sub

	Private Sub Grabar_Plus()

		Try
			' A PLU starting with "9" has its SKU cleared. strCveSku is a shared field, so
			' Grabar_Plu, called next for the same row, also writes it blank.
			If Mid(strPlux, 1, 1) = "9" Then
				strCveSku = ""
			End If
		Catch ex As Exception
		End Try
		Try
			decCamb = 0
			' For certificates the change amount comes from the account in davCta whose aCon
			' matches this line's aPtr. The last matching account wins, and no match leaves 0.
			' intI must point at the davPlu row being written, as Grabar_Lineas' loop keeps it.
			If strNoc = "Certif" Then
				intPtr = davPlu.Item(intI).Item("aPtr")
				For intJ = 0 To davCta.Count - 1
					If davCta.Item(intJ).Item("aCon") = intPtr Then
						Try
							decCamb = davCta.Item(intJ).Item("aCam")
						Catch ex As Exception
							decCamb = 0
						End Try
					End If
				Next
			End If
			' The AvtPlus and AvtPlu inserts build the same value list, column for column.
			strNomAvt = "INSERT INTO AvtPlus VALUES (" & _
			PreparaStr(strPlux) & "," & _
			PreparaStr(strHor) & "," & _
			PreparaStr(strFecG) & "," & _
			PreparaStr(strTPos) & "," & _
			PreparaStr(strCta) & "," & _
			PreparaStr(strNot) & "," & _
			PreparaStr(strQty) & "," & _
			PreparaStr(strVod) & "," & _
			PreparaStr(strNoc) & "," & _
			PreparaStr(decCan) & "," & _
			PreparaStr(decImp) & "," & _
			PreparaStr(decDes) & "," & _
			PreparaStr(strMea) & "," & _
			PreparaStr(strMeo) & "," & _
			PreparaStr(strLocal) & "," & _
			PreparaStr(strGer) & "," & _
			PreparaStr(decPro) & "," & _
			PreparaStr(strRcd) & "," & _
			PreparaStr(strPtr) & "," & _
			PreparaStr(strNolPlu) & "," & _
			PreparaStr(strGteCanc) & "," & _
		   PreparaStr(decCamb) & "," & _
			PreparaStr(decDscPlu) & "," & _
			PreparaStr(strAutDsc) & "," & _
		   PreparaStr(strCveSku) & "," & _
									   PreparaStr(decSubCalc) & "," & _
		   PreparaStr(decIvaCalc) & "," & _
			PreparaStr(decIepsCalc) & "," & _
			PreparaStr(decDscCalc) & "," & _
		   PreparaStr(decCto) & _
					")"

			dapNomAvt.InsertCommand = New SqlCommand(strNomAvt, cnnBDAvt)
			strDatos = strNomAvt
			Actualiza_datos2()
		Catch ex As Exception
			Select Case mMet
				Case 0
					MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
				Case 1, 2
					strMsgLog = "Grabar_Plus - " & Me.strNomAvt & " - " & ex.ToString
					Grabar_ErrLog()
			End Select
		Finally
			dapNomAvt.Dispose()
		End Try
	End Sub

	Private Sub Grabar_Vod()
		' Cancelación: el renglón con los valores que lleva a AvtPlus; el respaldo no trae Spl ni Moc, que quedan vacíos
		strDatos = "INSERT INTO AvtVod VALUES (@Plu, @Hor, @Fec, @Pos, @Cta, @Not, @Qty, @Vod, @Noc, @Can, @Imp, @Des, @Mea, @Meo, @Loc, @Ger, @Pro, @Rcd, @Ptr, @Nol, @Spl, @Moc)"
		' The pairs bind the fields Grabar_Lineas set for this row, so it must run after them.
		Actualiza_datos2("@Plu", strPlux, "@Hor", strHor, "@Fec", strFecG, "@Pos", strTPos, "@Cta", strCta, "@Not", strNot, "@Qty", strQty, "@Vod", strVod, "@Noc", strNoc, _
			"@Can", decCan, "@Imp", decImp, "@Des", decDes, "@Mea", strMea, "@Meo", strMeo, "@Loc", strLocal, "@Ger", strGer, "@Pro", decPro, "@Rcd", strRcd, "@Ptr", strPtr, _
			"@Nol", strNolPlu, "@Spl", strVacio, "@Moc", strVacio)
	End Sub

	''' <summary>
	''' Writes a non-cancelled line to AvtPlu with the same values as its AvtPlus row, including the
	''' decCamb and SKU left by Grabar_Plus just before.
	''' </summary>
	Private Sub Grabar_Plu()

		Try
			strNomAvt = "INSERT INTO AvtPlu VALUES (" & _
			PreparaStr(strPlux) & "," & _
			PreparaStr(strHor) & "," & _
			PreparaStr(strFecG) & "," & _
			PreparaStr(strTPos) & "," & _
			PreparaStr(strCta) & "," & _
			PreparaStr(strNot) & "," & _
			PreparaStr(strQty) & "," & _
			PreparaStr(strVod) & "," & _
			PreparaStr(strNoc) & "," & _
			PreparaStr(decCan) & "," & _
			PreparaStr(decImp) & "," & _
			PreparaStr(decDes) & "," & _
			PreparaStr(strMea) & "," & _
			PreparaStr(strMeo) & "," & _
			PreparaStr(strLocal) & "," & _
			PreparaStr(strGer) & "," & _
			PreparaStr(decPro) & "," & _
			PreparaStr(strRcd) & "," & _
			PreparaStr(strPtr) & "," & _
			PreparaStr(strNolPlu) & "," & _
			PreparaStr(strGteCanc) & "," & _
		   PreparaStr(decCamb) & "," & _
			PreparaStr(decDscPlu) & "," & _
			PreparaStr(strAutDsc) & "," & _
		   PreparaStr(strCveSku) & "," & _
									   PreparaStr(decSubCalc) & "," & _
		   PreparaStr(decIvaCalc) & "," & _
			PreparaStr(decIepsCalc) & "," & _
			PreparaStr(decDscCalc) & "," & _
				PreparaStr(decCto) & _
					")"

			dapNomAvt.InsertCommand = New SqlCommand(strNomAvt, cnnBDAvt)
			strDatos = strNomAvt
			Actualiza_datos2()
		Catch ex As Exception
			Select Case mMet
				Case 0
					MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
				Case 1, 2
					strMsgLog = "Grabar_Plu - " & Me.strNomAvt & " - " & ex.ToString
					Grabar_ErrLog()
			End Select
		Finally
			dapNomAvt.Dispose()
		End Try
	End Sub


End Class
