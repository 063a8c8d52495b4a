Option Strict Off
Option Explicit On
Imports System.Data.SqlClient

Partial Public Class frmAvt_AltaLoc
    Inherits System.Windows.Forms.Form

#Region " EVENTOS DEL FORMULARIO"
    ''' <summary>
    ''' Startup order matters here. Carga_controles must fill the slot arrays before Asigna_color
    ''' and Inicializar_camposTxt index them. Cargar_CmbTip must fill cmbTipo before
    ''' Inicializar_camposTxt sets its index to 0. When txtClave is still empty at this point,
    ''' Cargar_CmbTip asks for the types of key "000".
    ''' </summary>
    Private Sub frmCnr_AltaLoc_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

#Region " CONFIGURACION DEL FORMULARIO"
        ' *** Se limpia la clave seleccionada
        modClave = ""

        '   Carga_controles - Carga los conroles que desplegan tablas
        Carga_controles()

        ' *** Función que actualiza los colores del formulario ***
        Asigna_color()

        ' *** Carga los combos cmbTip1 al cmbTip5, a partir de la tabla cnfgTip ***
        Cargar_CmbTip()

        '   Inicializar_campos - Pone blancos todos los campos del formulario
        Inicializar_camposTxt()

        '   Inhabilita los controles
        ActivarInactivar_controles(False)

        '   Carga_mensajes - Asigna los mensajes del formulario, etiquetas y mensajes de error
        Msg_Error()

        '   Carga_tooltips - Carga los tip text de los botones
        Tool_tips()

        ' Zero matches none of the slot buttons 1 to 8, so no slot counts as selected until one of
        ' them is clicked.
        intColor = 0

        ' *** Por Default es el elemento cero nada mas en la seleccion de tipos
        cmbTipo.SelectedIndex = 0

#End Region

#Region "CONFIGURACIONES DE PANTALLA"
        ' The form is resized before CenterToScreen, so it is centered at its final size rather
        ' than its design size.
        Dim mResizeForm As New claseResizeForm
        mResizeForm.ResizeForm(Me, mWidht, mHeight)

        Me.CenterToScreen()

        ' The logo and the icon each sit in their own Try, so if one fails the other is still
        ' applied. The one that failed keeps whatever the designer set.
        Dim c As New claseLogoSierra
        c.clase_ExhibeLogo()
        Try
            PicLogo.Image = c.clase_picLogo1c
        Catch ex As Exception
        End Try
        Try
            Me.Icon = c.clase_icon
        Catch ex As Exception
        End Try

#End Region



        ' *** Deja listo el formulario para ingresar información
        txtClave.Focus()

    End Sub

#End Region

#Region "BOTONES DE LA BARRA DE TOOLS"

    ''' <summary>
    ''' This resets the form the same way as the Escape path in cstrLoc1_KeyUp and the end of
    ''' Proceso_grabar, so the form comes back blank if it is shown again.
    ''' </summary>
    Private Sub frmCnr_AltaLoc_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' *** Se ejecuta si se cierra la forma...
        Inicializar_camposTxt()
        ActivarInactivar_controles(False)
        ' txtClave is enabled again after ActivarInactivar_controles(False), so the key stays
        ' typable whatever that call does to it.
        txtClave.Enabled = True
        txtClave.Focus()
    End Sub

#End Region


#Region "BOTONES DE COMANDO"

    ''' <summary>
    ''' Inicializar_camposTxt disables btnOri on every reset, so this handler can only run once
    ''' other code enables the button again.
    ''' </summary>
    Private Sub btnOri_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOri.Click
        ' *** Asigna clasificaciones iniciales ***
        Asigna_ClasifInicial()

        ' *** Asigna horario inicial ***
        Asigna_HorarioInicial()

        ' *** Asigna Tipos de Venta Iniciales
        Asigna_TipoVtaInicial()
    End Sub

#End Region

#Region "TEXTBOX CLAVE"

    ''' <summary>
    ''' TextChanged fires on every keystroke and also when code sets the text, as the padding in
    ''' txtClave_KeyDown and the lookup handlers do. Only a key of exactly three characters loads a
    ''' record. For example, typing "7" and pressing Enter pads the key to "007", which then
    ''' triggers the load.
    ''' </summary>
    Private Sub txtClave_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtClave.TextChanged

        '   Ingresa aquí cuando el código se tipea...
        ' *** La longitud de la clave del catálogo debe ser de 3 caracteres ***
        If Len(txtClave.Text) = 3 Then

            ' *** Valida clave del modulo:  AvtLoc
            If Valida_clave() = False Then Exit Sub

            '   Habilita Conroles
            ActivarInactivar_controles(True)

            ' The controls are enabled before Leer_Loc runs, and Leer_Loc works with the full
            ' three-character key.
            Leer_Loc()

            ' The key is locked while its record is edited. Inicializar_camposTxt re-enables it
            ' after a save or a cancel.
            txtClave.Enabled = False

            ' *** Si es cero la localización el URL no debe ser sobre escrito... ***
            If txtClave.Text = "000" Then
                ' These lines run after Leer_Loc, so they override any URL it loaded. Because
                ' PreparaStr turns the blank text into NULL, saving key "000" writes NULL to
                ' AvtLoc_Url.
                cStrUrl.Text = ""
                cStrUrl.Enabled = False
                BorrarToolStripButton.Enabled = False
            End If

            cstrLoc1.Focus()

        End If
    End Sub

    ''' <summary>
    ''' Trimmed text is left-padded with zeros to three characters. For example, "42" becomes "042"
    ''' and empty text becomes "000". This needs at most three trimmed characters, because a
    ''' negative count makes StrDup throw.
    ''' </summary>
    Private Sub txtClave_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtClave.KeyDown
        ' *** Verifica que la clave tenga 3 caracteres, en caso de tener menos, agrega 0 ***
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
            txtClave.Text = StrDup(3 - Len(txtClave.Text.Trim()), "0") & txtClave.Text.Trim()
        End If
    End Sub

    ''' <summary>
    ''' Enter, Tab and Escape are checked first and swallowed, even though they are control
    ''' characters. Other control keys such as Backspace pass through, and so do digits.
    ''' Char.IsNumber also accepts non-ASCII numeric characters.
    ''' </summary>
    Private Sub txtClave_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtClave.KeyPress
        ' *** Revisa que solo caracteres numéricos ***

        If e.KeyChar = ChrW(Keys.Enter) Or e.KeyChar = ChrW(Keys.Tab) Or e.KeyChar = ChrW(Keys.Escape) Then
            ' *** borra tecla ***
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
            ' *** Permite números y Control ***
            Me.OnKeyPress(e)
        Else
            ' *** borra tecla ***
            e.Handled = True
        End If

    End Sub

#End Region

#Region "TEXTBOX DESCRIPCION"

    ''' <summary>
    ''' Up or Escape in the description drops the current entry without saving and returns to a
    ''' fresh key.
    ''' </summary>
    Private Sub cstrLoc1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cstrLoc1.KeyUp

        ' *** Limpiar controles
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            Inicializar_camposTxt()
            ActivarInactivar_controles(False)
            txtClave.Enabled = True
            txtClave.Focus()
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Setting txtClave.Text raises txtClave_TextChanged, so a three-character key returned by the
    ''' lookup loads that record at once.
    ''' </summary>
    Private Sub mnuConLoc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuConLoc.Click
        ' *** Muestra las claves de localización disponibles ***
        Proceso_consulta_localizaciones()
        If Len(modNumLoc) <> 0 Then
            txtClave.Text = modNumLoc
        Else
            modNumLoc = ""
        End If

        cstrLoc1.Focus()
    End Sub

#Region "PROCESO GRABAR"
    ''' <summary>
    ''' Validates the description, then copies the form into shared variables. It then writes one
    ''' AvtLoc row, updating it when bolExisteRegistro is True and inserting it otherwise. After
    ''' that it writes the five classification rows, the five schedule rows and the sale types, and
    ''' finally resets the form. If the AvtLoc statement fails, the method returns before any child
    ''' table is written and leaves the entries on screen.
    ''' </summary>
    Private Sub Proceso_grabar()

        ' *** Posiciona los controles en variables a insertar en tablas ***
        If Not ValidaCampos() Then Exit Sub

        ' *** VecSup ***
        If rad0.Checked Then
            ' The radio choice picks the Standard or Respaldo path pair. strSelCarp ("0" or "1")
            ' is what gets stored in AvtLoc_SelCarVen.
            modPathVenta = modPathVentaStd
            modPathVenta2 = modPathVentaStd2
            strCarp = "Standard"
            strSelCarp = "0"
        Else
            modPathVenta = modPathVentaRes
            modPathVenta2 = modPathVentaRes2
            strCarp = "Respaldo"
            strSelCarp = "1"
        End If

        ' *** Incluye Iva en el precio de venta ***
        If chkIva.Checked Then
            ' Stored as the text "1" or "0" in AvtLoc_Inc.
            modIvaLoc = "1"
        Else
            modIvaLoc = "0"
        End If

        ' *** Porcentaje del Iva
        Try
            ' With Option Strict Off the text is converted implicitly, and if that conversion
            ' throws, 0 is used instead.
            modDecIvaLoc = ctxtIva.Text
        Catch ex As Exception
            modDecIvaLoc = 0
        End Try

        ' From here on each field is copied trimmed into a form-level variable, with an empty
        ' string as the fallback if reading it throws. PreparaStr later turns each empty value
        ' into NULL.
        Try
            ' *** Email ***
            mEma = txtEma.Text.Trim
        Catch ex As Exception
            mEma = ""
        End Try

        Try
            ' *** Email con Copia ***
            mCC = txtCC.Text.Trim
        Catch ex As Exception
            mCC = ""
        End Try
        Try
            ' *** Email con Copia 1 ***
            mCC1 = txtCC1.Text.Trim
        Catch ex As Exception
            mCC1 = ""
        End Try
        Try
            ' *** Email con Copia 2 ***
            mCC2 = txtCC2.Text.Trim
        Catch ex As Exception
            mCC2 = ""
        End Try

        Try
            ' *** Email con Copia 3 ***
            mCC3 = txtCC3.Text.Trim
        Catch ex As Exception
            mCC3 = ""
        End Try

        Try
            ' *** Datos para facturar con PropInc
            mPropInc = txtPropInc.Text.Trim
        Catch ex As Exception
            mPropInc = ""
        End Try

        Try
            ' *** Nombre de usuario email
            strNomUsr = txtUsu.Text.Trim
        Catch ex As Exception
            strNomUsr = ""
        End Try

        Try
            strPswUsr = txtPsw.Text.Trim
        Catch ex As Exception
            strPswUsr = ""
        End Try

        Try
            ' *** Codigo de la comunicación COM
            strCodCom = txtCod.Text.Trim
        Catch ex As Exception
            strCodCom = ""
        End Try

        ' If no bank is selected, SelectedIndex is -1, and that value is what gets saved.
        Try
            ' *** Codigo los Bancos
            mintBco = cmbBco.SelectedIndex
        Catch ex As Exception
            mintBco = 0
        End Try
        ' Writing back the index just read does not change it, so cmbBco_SelectedIndexChanged does
        ' not fire here.
        cmbBco.SelectedIndex() = mintBco

        ' If converting the text throws, 0 is stored instead. PreparaStr then receives the number
        ' as text, so 0 is saved as '0' and never as NULL.
        Try
            ' *** Monto Máxima para desbloquear el sistema  ***
            decMonMax = txtMonMax.Text
        Catch ex As Exception
            decMonMax = 0
        End Try

        Try
            ' *** Emails de Avts ***
            mEma1 = txtEma1.Text.Trim
        Catch ex As Exception
            mEma1 = ""
        End Try
        Try
            ' *** Emails de Avts 2 ***
            mEma2 = txtEma2.Text.Trim
        Catch ex As Exception
            mEma2 = ""
        End Try
        Try
            ' *** Emails de Avts 3 ***
            mEma3 = txtEma3.Text.Trim
        Catch ex As Exception
            mEma3 = ""
        End Try
        Try
            ' *** Emails de Avts 4 **
            mEma4 = txtEma4.Text.Trim
        Catch ex As Exception
            mEma4 = ""
        End Try
        Try
            ' *** Emails de Avts 5 ***
            mEma5 = txtEma5.Text.Trim
        Catch ex As Exception
            mEma5 = ""
        End Try

        Try
            ' *** Emite Ordenes ***
            mEmi = txtEmi.Text.Trim
        Catch ex As Exception
            mEmi = ""
        End Try

        Try
            ' *** Clasificacion Económico
            strCveEco = txtCveEco.Text.Trim
        Catch ex As Exception
            strCveEco = ""
        End Try

        Try
            ' *** Entidad
            strEnt = txtEnt.Text.Trim
        Catch ex As Exception
            strEnt = ""
        End Try

        Try
            ' *** Identificador base de datos
            strID = txtID.Text.Trim
        Catch ex As Exception
            strID = ""
        End Try

        ' The same bolExisteRegistro flag also decides between UPDATE and INSERT in Grabar_Clasif
        ' and Grabar_Horario, so the child rows follow the main record.
        If bolExisteRegistro = True Then 'Se usa UPDATE
            Try
                ' Every value goes through PreparaStr, numbers included. For example, with key
                ' "007" and description " Norte ", the statement sets AvtLoc_Des = 'Norte' WHERE
                ' AvtLoc_Cve = '007'.
                strLoc = "UPDATE AvtLoc SET " +
                "AvtLoc_Des = " + PreparaStr(cstrLoc1.Text.Trim()) +
                " ,AvtLoc_Url = " + PreparaStr(cStrUrl.Text.Trim()) +
                " ,AvtLoc_Emp = " + PreparaStr(txtEmp.Text.Trim()) +
                " ,AvtLoc_Dom = " + PreparaStr(txtDom.Text.Trim()) +
                " ,AvtLoc_Col = " + PreparaStr(txtCol.Text.Trim()) +
                " ,AvtLoc_Ciu = " + PreparaStr(txtCiu.Text.Trim()) +
                " ,AvtLoc_Rfc = " + PreparaStr(txtRfc.Text.Trim()) +
                " ,AvtLoc_Iva = " + PreparaStr(modDecIvaLoc) +
                " ,AvtLoc_Inc = " + PreparaStr(modIvaLoc) +
                " ,AvtLoc_VecSup = " + PreparaStr(strVecSup) +
                " ,AvtLoc_SelCarVen = " + PreparaStr(strSelCarp) +
                " ,AvtLoc_Ema = " + PreparaStr(mEma) +
                " ,AvtLoc_CC = " + PreparaStr(mCC) +
                " ,AvtLoc_CC1 = " + PreparaStr(mCC1) +
                " ,AvtLoc_CC2 = " + PreparaStr(mCC2) +
                " ,AvtLoc_CC3 = " + PreparaStr(mCC3) +
                " ,AvtLoc_PropInc = " + PreparaStr(mPropInc) +
                " ,AvtLoc_Usu = " + PreparaStr(strNomUsr) +
                " ,AvtLoc_Psw = " + PreparaStr(strPswUsr) +
                " ,AvtLoc_Cod = " + PreparaStr(strCodCom) +
                " ,AvtLoc_Bco = " + PreparaStr(mintBco) +
                " ,AvtLoc_Max = " + PreparaStr(decMonMax) +
                " ,AvtLoc_Ema1 = " + PreparaStr(mEma1) +
                " ,AvtLoc_Ema2 = " + PreparaStr(mEma2) +
                " ,AvtLoc_Ema3 = " + PreparaStr(mEma3) +
                " ,AvtLoc_Ema4 = " + PreparaStr(mEma4) +
                " ,AvtLoc_Ema5 = " + PreparaStr(mEma5) +
                " ,AvtLoc_Emi = " + PreparaStr(mEmi) +
                " ,AvtLoc_CveEco = " + PreparaStr(strCveEco) +
                " ,AvtLoc_Ent = " + PreparaStr(strEnt) +
                " ,AvtLoc_ID = " + PreparaStr(strID) +
                " WHERE AvtLoc_Cve = " + PreparaStr(txtClave.Text.Trim())
                ' strDatos is set to the same statement text just before Actualiza_datos is
                ' called. modClave, strTipo "M" and strActividad are set before
                ' Registra_seguridad. strTipo is shared with Leer_Tipo, which overwrites it.
                dapLoc.UpdateCommand = New SqlCommand(strLoc, cnnBDAvt)
                strDatos = strLoc : Actualiza_datos()
                modClave = txtClave.Text : strTipo = "M"
                strActividad = "Modificación localización " + txtClave.Text.Trim() + " " + cstrLoc1.Text.Trim() + " " + cStrUrl.Text.Trim()
                Registra_seguridad()
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Finally still runs before the exit, so dapLoc is disposed and the beep sounds
                ' even on an error.
                Exit Sub
            Finally
                dapLoc.Dispose() : Beep()
            End Try
        Else
            Try
                ' The date is formatted as eight digits, year then month then day, and the time
                ' uses the long time format of the current culture.
                strFechag = Format(Today.Date, "yyyyMMdd")
                strHorag = TimeOfDay.ToLongTimeString.ToString()

                ' There is no column list, so AvtLoc must have exactly these 32 columns in this
                ' order: the key first, then the same fields in the same order as the UPDATE
                ' above.
                strLoc = "INSERT INTO AvtLoc VALUES (" +
                PreparaStr(txtClave.Text.Trim()) + "," +
                PreparaStr(cstrLoc1.Text.Trim()) + "," +
                PreparaStr(cStrUrl.Text.Trim()) + "," +
                PreparaStr(txtEmp.Text.Trim()) + "," +
                PreparaStr(txtDom.Text.Trim()) + "," +
                PreparaStr(txtCol.Text.Trim()) + "," +
                PreparaStr(txtCiu.Text.Trim()) + "," +
                PreparaStr(txtRfc.Text.Trim()) + "," +
                PreparaStr(modDecIvaLoc) + "," +
                PreparaStr(modIvaLoc) + "," +
                PreparaStr(strVecSup) + "," +
                PreparaStr(strSelCarp) + "," +
                PreparaStr(mEma) + "," +
                PreparaStr(mCC) + "," +
                PreparaStr(mCC1) + "," +
                PreparaStr(mCC2) + "," +
                PreparaStr(mCC3) + "," +
                PreparaStr(mPropInc) + "," +
                PreparaStr(strNomUsr) + "," +
                PreparaStr(strPswUsr) + "," +
                PreparaStr(strCodCom) + "," +
                PreparaStr(mintBco) + "," +
                PreparaStr(decMonMax) + "," +
                PreparaStr(mEma1) + "," +
                PreparaStr(mEma2) + "," +
                PreparaStr(mEma3) + "," +
                PreparaStr(mEma4) + "," +
                PreparaStr(mEma5) + "," +
                PreparaStr(mEmi) + "," +
                PreparaStr(strCveEco) + "," +
                PreparaStr(strEnt) + "," +
                PreparaStr(strID) + ")"
                dapLoc.InsertCommand = New SqlCommand(strLoc, cnnBDAvt)
                strDatos = strLoc : Actualiza_datos()
                ' "A" marks a new record for Registra_seguridad, where the update path uses "M".
                modClave = txtClave.Text : strTipo = "A"
                strActividad = "Alta localización " + txtClave.Text.Trim() + " " + cstrLoc1.Text.Trim() + " " + cStrUrl.Text.Trim()
                Registra_seguridad()
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            Finally
                ' As in the update branch, the dispose and the beep run even when the insert
                ' fails.
                dapLoc.Dispose() : Beep()
            End Try
        End If

        ' *** Se graban tablas: AvtTip ***
        Grabar_Clasif()

        ' *** Se graban tablas: AvtHro ***
        Grabar_Horario()

        ' *** Se graban tipos de venta ***
        Grabar_TipoVta()

        ' *** Inicizaliza
        Inicializar_camposTxt()
        ActivarInactivar_controles(False)
        txtClave.Enabled = True
        txtClave.Focus()

    End Sub

    ''' <summary>
    ''' Writes five AvtTip rows keyed by the location key plus the digits 0 to 4, so key "007" gives
    ''' "0070" through "0074". A failing row shows a message, and the loop goes on to the next one.
    ''' </summary>
    Private Sub Grabar_Clasif()

        ' *** Graba tabla AvtTip ***
        For intI = 0 To 4

            ' strCve is also the key Leer_Tipo reads, so after saving it holds the last slot key,
            ' for example "0074".
            strCve = txtClave.Text & intI.ToString()

            ' *** Asigna valores
            Select Case intI
                Case 0 : strDesc = txtCla1.Text.Trim()
                Case 1 : strDesc = txtCla2.Text.Trim()
                Case 2 : strDesc = txtCla3.Text.Trim()
                Case 3 : strDesc = txtCla4.Text.Trim()
                Case 4 : strDesc = txtCla5.Text.Trim()
            End Select

            ' The update path changes only the description. If the five rows were never inserted
            ' for this key, the UPDATE matches no rows and nothing changes.
            If bolExisteRegistro = True Then 'Se usa UPDATE
                Try
                    strLoc = "UPDATE AvtTip SET " +
                    "AvtTip_Des = " + PreparaStr(strDesc) +
                    " WHERE AvtTip_Cve = " + PreparaStr(strCve)
                    dapLoc.UpdateCommand = New SqlCommand(strLoc, cnnBDAvt)
                    strDatos = strLoc
                    Actualiza_datos()
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Finally
                    dapLoc.Dispose()
                End Try

            Else
                Try
                    ' The values are the slot key, the location key, the slot digit and the
                    ' description. A blank description is stored as NULL.
                    strLoc = "INSERT INTO AvtTip VALUES (" +
                    PreparaStr(strCve) + "," +
                    PreparaStr(txtClave.Text) + "," +
                    PreparaStr(intI.ToString()) + "," +
                    PreparaStr(strDesc.Trim()) + ")"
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
    ''' Uses the same key scheme as Grabar_Clasif, storing a description, a start time (Hr1) and an
    ''' end time (Hr2) for each of the five slots in AvtHro.
    ''' </summary>
    Private Sub Grabar_Horario()

        ' *** Graba tabla AvtHro ***
        For intI = 0 To 4

            strCve = txtClave.Text & intI.ToString()

            ' *** Asigna valores
            Select Case intI
                Case 0
                    ' The text boxes are numbered one higher than intI, so slot 0 reads txtHor1,
                    ' txtHi1 and txtHf1.
                    strDesc = txtHor1.Text.Trim() : strHoi = txtHi1.Text.Trim() : strHof = txtHf1.Text.Trim()
                Case 1
                    strDesc = txtHor2.Text.Trim() : strHoi = txtHi2.Text.Trim() : strHof = txtHf2.Text.Trim()
                Case 2
                    strDesc = txtHor3.Text.Trim() : strHoi = txtHi3.Text.Trim() : strHof = txtHf3.Text.Trim()
                Case 3
                    strDesc = txtHor4.Text.Trim() : strHoi = txtHi4.Text.Trim() : strHof = txtHf4.Text.Trim()
                Case 4
                    strDesc = txtHor5.Text.Trim() : strHoi = txtHi5.Text.Trim() : strHof = txtHf5.Text.Trim()
            End Select

            If bolExisteRegistro = True Then 'Se usa UPDATE
                Try
                    strLoc = "UPDATE AvtHro SET " +
                    "AvtHro_Des = " + PreparaStr(strDesc) +
                    " ,AvtHro_Hr1 = " + PreparaStr(strHoi) +
                    " ,AvtHro_Hr2 = " + PreparaStr(strHof) +
                    " WHERE AvtHro_Cve = " + PreparaStr(strCve)
                    dapLoc.UpdateCommand = New SqlCommand(strLoc, cnnBDAvt)
                    strDatos = strLoc
                    Actualiza_datos()
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Finally
                    dapLoc.Dispose()
                End Try

            Else
                Try
                    ' The six values follow the AvtHro column order: slot key, location key, slot
                    ' digit, description, start time, end time.
                    strLoc = "INSERT INTO AvtHro VALUES (" +
                    PreparaStr(strCve) + "," +
                    PreparaStr(txtClave.Text) + "," +
                    PreparaStr(intI.ToString()) + "," +
                    PreparaStr(strDesc.Trim()) + "," +
                    PreparaStr(strHoi.Trim()) + "," +
                    PreparaStr(strHof.Trim()) + ")"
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

#End Region

End Class
