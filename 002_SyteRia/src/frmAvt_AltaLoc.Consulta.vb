' Loads, saves and deletes one location and its related rows in the Avt database, using the key
' typed into txtClave. Leer_Loc reads the AvtLoc row into the form and sets bolExisteRegistro.
' That flag then decides whether Grabar_TipoVta updates or inserts the five sale-type rows, and
' whether the delete button is enabled. While its reader is open, Leer_Loc also pulls
' classifications, schedules and sale types through Exhibe_strVecSup, Leer_Clasif, Leer_Horario
' and Leer_TipoVta. Every write builds SQL text in strLoc, attaches it to dapLoc, copies it to
' strDatos and calls Actualiza_datos. Form-level fields such as strCve, intI, strLoc and the
' connections are shared and reused between these methods.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports dllActualizaSsKey.ActualizaSsKey
Imports dllInstServSierra.InstServSierra
Imports dllActualizaBDAvt.ActualizaBDAvt
Imports dllActualizaSsDat.ActualizaSsDat
Imports System.Text
Partial Public Class frmAvt_AltaLoc
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Writes the five sale-type rows of the current location, one per pass, each through
    ''' Actualiza_datos. Each pass has its own Try, so a failed row shows its message and the loop
    ''' still goes on to the next suffix.
    ''' </summary>
    Private Sub Grabar_TipoVta()
        'se inserta 5 veces la tveta_Cve+'1'/'2'/'3'/'4' y valor de la descripcion
        'para asignar 5 versiones
        For intI = 0 To 4
            ' strCve is a shared field that is rebuilt each pass. With location "L01" and intI = 4
            ' it becomes "L015".
            strCve = txtClave.Text & (intI + 1).ToString

            ' The textbox pair is chosen by intI, so txtTip1/txtPlu1 always go to suffix 1 and
            ' txtTip5/txtPlu5 to suffix 5.
            Select Case intI
                Case Is = 0
                    strDesc = txtTip1.Text.Trim
                    strPlu = txtPlu1.Text.Trim
                Case Is = 1
                    strDesc = txtTip2.Text.Trim
                    strPlu = txtPlu2.Text.Trim
                Case Is = 2
                    strDesc = txtTip3.Text.Trim
                    strPlu = txtPlu3.Text.Trim
                Case Is = 3
                    strDesc = txtTip4.Text.Trim
                    strPlu = txtPlu4.Text.Trim
                Case Is = 4
                    strDesc = txtTip5.Text.Trim
                    strPlu = txtPlu5.Text.Trim
            End Select

            ' bolExisteRegistro comes from Leer_Loc. When the location was found, the five rows
            ' are taken to exist already, and their descriptions and PLU codes are rewritten.
            If bolExisteRegistro Then

                Try
                    ' The UPDATE matches on AvtTve_Cve alone, so the location and ordinal columns
                    ' keep their stored values. A key with no row changes nothing and raises no
                    ' error.
                    strLoc = "UPDATE AvtTve SET AvtTve_Des = " & PreparaStr(strDesc) & _
                            " ,AvtTve_Plu = " & PreparaStr(strPlu) & _
                            " WHERE AvtTve_Cve = " & PreparaStr(strCve)
                    ' The command is hung on dapLoc, but the SQL that reaches Actualiza_datos is
                    ' the copy in strDatos on the next line.
                    dapLoc.UpdateCommand = New SqlCommand(strLoc, cnnBDAvt)
                    strDatos = strLoc
                    Actualiza_datos()

                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Finally
                    ' dapLoc is disposed after every row, even on error, and the next pass assigns
                    ' it a fresh command.
                    dapLoc.Dispose()
                End Try

            Else

                Try
                    ' Column order in AvtTve is key, location, ordinal, description, PLU and
                    ' commission percent, which starts at 0. The ordinal is intI (0 to 4) while the
                    ' key suffix is intI + 1. For example, the first type of location "L01" gets
                    ' key "L011" and ordinal "0".
                    strLoc = "INSERT INTO AvtTve VALUES (" & _
                            PreparaStr(strCve) & _
                            "," & PreparaStr(txtClave.Text) & _
                            "," & PreparaStr(intI.ToString) & _
                            "," & PreparaStr(strDesc.Trim) & _
                            "," & PreparaStr(strPlu.Trim) & _
                            "," & PreparaStr("0") & _
                            ")"
                    dapLoc.InsertCommand = New SqlCommand(strLoc, cnnBDAvt)
                    strDatos = strLoc
                    Actualiza_datos()

                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Finally
                    dapLoc.Dispose()
                End Try

            End If

        Next

    End Sub

    ''' <summary>
    ''' Fills table "tabAvt" from view vwVtaTve for the rows whose aLoc equals the location key. The
    ''' results are left in datAvt and the default view davAvt for other methods to use.
    ''' </summary>
    Private Sub Leer_Tve()
        Try
            ' The connection string is set again on each call because the Finally block disposes
            ' cnnBDAvt every time.
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()

            strAvt = "SELECT * FROM vwVtaTve WHERE aLoc= " & PreparaStr(txtClave.Text)

            dapAvt.SelectCommand = New SqlCommand(strAvt, cnnBDAvt)
            dasAvt = New DataSet()
            dapAvt.Fill(dasAvt, "tabAvt")
            datAvt = dasAvt.Tables("tabAvt")
            If dasAvt IsNot Nothing Then
                davAvt = New DataView()
                davAvt = dasAvt.Tables("tabAvt").DefaultView
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapAvt.Dispose()
            dasAvt.Dispose()
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Returns the form to key entry: fields are cleared, the other controls are disabled, and only
    ''' txtClave stays usable.
    ''' </summary>
    Private Sub Proceso_cancelar()
        Inicializar_camposTxt()
        ActivarInactivar_controles(False)
        txtClave.Enabled = True
        txtClave.Focus()
    End Sub

    ''' <summary>
    ''' intMensaje = 1 picks the prompt that Exhibe_mensaje shows, and the user's answer comes back
    ''' in Respuesta. Only Yes deletes anything, but the form is reset afterwards whatever the
    ''' answer.
    ''' </summary>
    Private Sub Proceso_borrar()
        intMensaje = 1
        Exhibe_mensaje()
        If Respuesta = MsgBoxResult.Yes Then
            'borra la localizacion, las clasificaciones, tipos de venta y Horarios

            Try
                ' The four deletes run in the order AvtLoc, AvtTip, AvtHro, AvtTve, each in its
                ' own Try. A failure in one still lets the rest run, and Beep sounds after each,
                ' failed or not.
                strLoc = "DELETE FROM AvtLoc WHERE AvtLoc_Cve = " & PreparaStr(txtClave.Text)
                dapLoc.DeleteCommand = New SqlCommand(strLoc, cnnBDAvt)
                strDatos = strLoc
                Actualiza_datos()

            Catch ex As Exception
                ' Err.Number and Err.Description describe the same exception caught as ex.
                MessageBox.Show("Error al borrar: " & _
                                Err.Number & _
                                " " & Err.Description, _
                                    "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                dapLoc.Dispose()
                Beep()
            End Try

            Try
                strLoc = "DELETE FROM AvtTip WHERE AvtTip_Loc = " & PreparaStr(txtClave.Text)
                dapLoc.DeleteCommand = New SqlCommand(strLoc, cnnBDAvt)
                strDatos = strLoc
                Actualiza_datos()

            Catch ex As Exception
                MessageBox.Show("Error al borrar: " & _
                                Err.Number & _
                                " " & Err.Description, _
                                    "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                dapLoc.Dispose()
                Beep()
            End Try

            Try
                strLoc = "DELETE FROM AvtHro WHERE AvtHro_Loc = " & PreparaStr(txtClave.Text)
                dapLoc.DeleteCommand = New SqlCommand(strLoc, cnnBDAvt)
                strDatos = strLoc
                Actualiza_datos()

            Catch ex As Exception
                MessageBox.Show("Error al borrar: " & _
                                Err.Number & _
                                " " & Err.Description, _
                                    "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                dapLoc.Dispose()
                Beep()
            End Try

            Try
                strLoc = "DELETE FROM AvtTve WHERE AvtTve_Loc = " & PreparaStr(txtClave.Text)
                dapLoc.DeleteCommand = New SqlCommand(strLoc, cnnBDAvt)
                strDatos = strLoc
                Actualiza_datos()

            Catch ex As Exception
                MessageBox.Show("Error al borrar: " & _
                                Err.Number & _
                                " " & Err.Description, _
                                    "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                dapLoc.Dispose()
                Beep()
            End Try

        End If

        Inicializar_camposTxt()
        ActivarInactivar_controles(False)
        txtClave.Enabled = True
        txtClave.Focus()
    End Sub

    ''' <summary>
    ''' Shows the location catalog modally and reads its choice from the shared modClave. An empty
    ''' value leaves the key box unchanged and gives it focus; otherwise the key box gets the chosen
    ''' key.
    ''' </summary>
    Private Sub Proceso_consulta_localizaciones()
        frmCatalogoLoc.ShowDialog()
        If modClave = "" Then
            txtClave.Focus()
        Else
            txtClave.Text = modClave
        End If

    End Sub


    ''' <summary>
    ''' Reads the AvtLoc row for the key in txtClave by column position, 1 through 31. Each column
    ''' read has its own Try, so a NULL or a type mismatch puts a default in that field and reading
    ''' goes on. When no row is found, the Asigna_*Inicial methods fill in starting values for
    ''' classifications, schedules and sale types.
    ''' </summary>
    Private Sub Leer_Loc()
        'leer datos generales de la localizacion seleccionada
        Try
            ' Reset first, so a key that is missing or fails to load never keeps the previous
            ' location's True.
            bolExisteRegistro = False
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()
            strLoc = "SELECT * FROM AvtLoc WHERE AvtLoc_Cve = " & _
                       PreparaStr(txtClave.Text)

            ' The reader is taken from cmdLoc; dapLoc gets its own command built from the same SQL
            ' text.
            cmdLoc = New SqlCommand(strLoc, cnnBDAvt)
            dapLoc.SelectCommand = New SqlCommand(strLoc, cnnBDAvt)

            DarLoc = cmdLoc.ExecuteReader()
            ' A row that is missing and a Read that returns False both lead to the same initial
            ' defaults.
            If DarLoc.HasRows Then
                If DarLoc.Read Then

                    Try
                        cstrLoc1.Text = DarLoc.GetString(1).Trim
                    Catch ex As Exception
                        cstrLoc1.Text = ""
                    End Try

                    Try
                        cStrUrl.Text = DarLoc.GetString(2).Trim
                    Catch ex As Exception
                        cStrUrl.Text = ""
                    End Try

                    Try
                        txtEmp.Text = DarLoc.GetString(3).Trim
                    Catch ex As Exception
                        txtEmp.Text = ""
                    End Try

                    Try
                        txtDom.Text = DarLoc.GetString(4).Trim
                    Catch ex As Exception
                        txtDom.Text = ""
                    End Try

                    Try
                        txtCol.Text = DarLoc.GetString(5).Trim
                    Catch ex As Exception
                        txtCol.Text = ""
                    End Try

                    Try
                        txtCiu.Text = DarLoc.GetString(6).Trim
                    Catch ex As Exception
                        txtCiu.Text = ""
                    End Try

                    Try
                        txtRfc.Text = DarLoc.GetString(7).Trim
                    Catch ex As Exception
                        txtRfc.Text = ""
                    End Try

                    Try
                        modDecIvaLoc = DarLoc.GetDecimal(8)
                    Catch ex As Exception
                        modDecIvaLoc = 0.0
                    End Try

                    Try
                        modIvaLoc = DarLoc.GetString(9).Trim
                    Catch ex As Exception
                        modIvaLoc = "0"
                    End Try

                    ' Shows the IVA value with thousands separators and two decimals, so 1234.5
                    ' becomes "1,234.50". The check box is ticked only when column 9 is exactly
                    ' "1".
                    ctxtIva.Text = Format(modDecIvaLoc, "#,##0.00")

                    If modIvaLoc = "1" Then
                        chkIva.Checked = True
                    Else
                        chkIva.Checked = False
                    End If

                    ' Column 10 holds one digit per upper label, eight in all. When it can't be
                    ' read, "00000000" is used, which points every label at key suffix 0.
                    Try
                        strVecSup = DarLoc.GetString(10).Trim
                    Catch ex As Exception
                        strVecSup = StrDup(8, "0")
                    End Try
                    mVecSup = strVecSup
                    Exhibe_strVecSup()

                    ' Leer_Clasif uses its own connection, cnnBDTip, and runs while the DarLoc
                    ' reader still holds cnnBDAvt open.
                    Leer_Clasif()
                    Leer_Horario()
                    Leer_TipoVta()

                    Try
                        strVecSup = DarLoc.GetString(10).Trim
                    Catch ex As Exception
                        strVecSup = StrDup(8, "0")
                    End Try

                    Try
                        strSelCarp = DarLoc.GetString(11).Trim
                    Catch ex As Exception
                        strSelCarp = "0"
                    End Try

                    ' Only "0" selects rad0. Any other value, including one that came from a
                    ' failed read, selects rad1.
                    If strSelCarp = "0" Then
                        rad0.Checked = True
                    Else
                        rad1.Checked = True
                    End If

                    Try
                        mEma = DarLoc.GetString(12).Trim
                    Catch ex As Exception
                        mEma = ""
                    End Try
                    txtEma.Text = mEma

                    Try
                        mCC = DarLoc.GetString(13).Trim
                    Catch ex As Exception
                        mCC = ""
                    End Try
                    txtCC.Text = mCC

                    Try
                        mCC1 = DarLoc.GetString(14).Trim
                    Catch ex As Exception
                        mCC1 = ""
                    End Try
                    txtCC1.Text = mCC1

                    Try
                        mCC2 = DarLoc.GetString(15).Trim
                    Catch ex As Exception
                        mCC2 = ""
                    End Try
                    txtCC2.Text = mCC2

                    Try
                        mCC3 = DarLoc.GetString(16).Trim
                    Catch ex As Exception
                        mCC3 = ""
                    End Try
                    txtCC3.Text = mCC3

                    Try
                        mPropInc = DarLoc.GetString(17).Trim
                    Catch ex As Exception
                        mPropInc = ""
                    End Try
                    txtPropInc.Text = mPropInc

                    Try
                        strNomUsr = DarLoc.GetString(18).Trim
                    Catch ex As Exception
                        strNomUsr = ""
                    End Try
                    txtUsu.Text = strNomUsr.Trim

                    Try
                        strPswUsr = DarLoc.GetString(19).Trim
                    Catch ex As Exception
                        strPswUsr = ""
                    End Try
                    txtPsw.Text = strPswUsr.Trim

                    Try
                        strCodCom = DarLoc.GetString(20).Trim
                    Catch ex As Exception
                        strCodCom = ""
                    End Try

                    txtCod.Text = strCodCom.Trim

                    Try
                        mintBco = DarLoc.GetInt32(21)
                    Catch ex As Exception
                        mintBco = 0
                    End Try

                    ' The bank code is used directly as the list index. An index outside the
                    ' combo's items throws, the outer Catch shows the message, and
                    ' bolExisteRegistro stays False.
                    cmbBco.SelectedIndex = mintBco

                    Try
                        decMonMax = DarLoc.GetDecimal(22)
                    Catch ex As Exception
                        decMonMax = 0.0
                    End Try

                    ' Formatted without thousands separators, so 1500 becomes "1500.00".
                    txtMonMax.Text = Format(decMonMax, "##0.00").ToString

                    Try
                        mEma1 = DarLoc.GetString(23).Trim
                    Catch ex As Exception
                        mEma1 = ""
                    End Try
                    txtEma1.Text = mEma1

                    Try
                        mEma2 = DarLoc.GetString(24).Trim
                    Catch ex As Exception
                        mEma2 = ""
                    End Try
                    txtEma2.Text = mEma2

                    Try
                        mEma3 = DarLoc.GetString(25).Trim
                    Catch ex As Exception
                        mEma3 = ""
                    End Try
                    txtEma3.Text = mEma3

                    Try
                        mEma4 = DarLoc.GetString(26).Trim
                    Catch ex As Exception
                        mEma4 = ""
                    End Try
                    txtEma4.Text = mEma4

                    Try
                        mEma5 = DarLoc.GetString(27).Trim
                    Catch ex As Exception
                        mEma5 = ""
                    End Try
                    txtEma5.Text = mEma5

                    Try
                        mEmi = DarLoc.GetString(28).Trim
                    Catch ex As Exception
                        mEmi = ""
                    End Try
                    txtEmi.Text = mEmi

                    Try
                        strCveEco = DarLoc.GetString(29).Trim
                    Catch ex As Exception
                        strCveEco = ""
                    End Try
                    txtCveEco.Text = strCveEco

                    Try
                        strEnt = DarLoc.GetString(30).Trim
                    Catch ex As Exception
                        strEnt = ""
                    End Try
                    txtEnt.Text = strEnt

                    Try
                        strID = DarLoc.GetString(31).Trim
                    Catch ex As Exception
                        strID = ""
                    End Try
                    txtID.Text = strID

                    ' Set only after every field has loaded. Any exception that reaches the outer
                    ' Catch leaves it False, which disables deleting and makes Grabar_TipoVta
                    ' insert instead of update.
                    bolExisteRegistro = True

                Else
                    Asigna_ClasifInicial()
                    Asigna_HorarioInicial()
                    Asigna_TipoVtaInicial()
                End If
            Else
                Asigna_ClasifInicial()
                Asigna_HorarioInicial()
                Asigna_TipoVtaInicial()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)

        Finally
            ' cmdLoc and DarLoc are checked for Nothing because opening the connection can fail
            ' before either one is created.
            If cmdLoc IsNot Nothing Then cmdLoc.Dispose()
            dapLoc.Dispose()
            If DarLoc IsNot Nothing Then DarLoc.Close()
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()

        End Try
        ' The delete button follows bolExisteRegistro, so a location can be deleted only after it
        ' has loaded completely.
        If bolExisteRegistro Then
            BorrarToolStripButton.Enabled = True
        Else
            BorrarToolStripButton.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' For each of positions 1 to 8, the digit in strVecSup plus the location key forms a sale-type
    ''' key. Leer_Tipo turns that key into strTipo, which is shown in label ctrlLblS(intI). Example:
    ''' "31000000" with location "L01" gives label 1 the type for "L013", label 2 "L011" and labels
    ''' 3 to 8 "L010".
    ''' </summary>
    Private Sub Exhibe_strVecSup()
        'toma strVecSup para pintar descripcion de las clasificaciones
        'elegidas de cada localizacion
        'vector superior
        For intI = 1 To 8
            ' A character that isn't a digit, or a position past the end of a short string, makes
            ' Val return 0.
            intJ = Val(Mid(strVecSup, intI, 1))
            strCve = txtClave.Text & intJ.ToString
            Leer_Tipo()
            ctrlLblS(intI).Text = strTipo

        Next

    End Sub
    ''' <summary>
    ''' Fills "tabTip" from view vwTipos for this location, leaving the results in datTip and
    ''' davTip. The connection is then closed and Asigna_Clasif runs, even when the fill failed.
    ''' </summary>
    Private Sub Leer_Clasif()

        Try
            cnnBDTip.ConnectionString = modstrcnnBDAvt
            cnnBDTip.Open()

            strTip = "SELECT * FROM vwTipos WHERE aLoc= " & PreparaStr(txtClave.Text)

            dapTip.SelectCommand = New SqlCommand(strTip, cnnBDTip)
            dasTip = New DataSet()
            dapTip.Fill(dasTip, "tabTip")
            datTip = dasTip.Tables("tabTip")
            If dasTip IsNot Nothing Then
                davTip = New DataView()
                davTip = dasTip.Tables("tabTip").DefaultView
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapTip.Dispose()
            dasTip.Dispose()
            cnnBDTip.Close()
            cnnBDTip.Dispose()
        End Try

        Asigna_Clasif()


    End Sub
End Class
