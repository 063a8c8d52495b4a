' Maintains the AvtPos table of POS terminals on a Windows form: typing a full key looks the
' terminal up, and the form then saves it with an UPDATE if it was found or an INSERT if it was
' not, or deletes it. Form fields and module-level Module1 variables carry the state between
' steps. bolExistePos is set by the lookup and decides the save path, and the two catalogue
' dialogs hand their selections back through Module1. Every write is built as SQL text in strDatos
' and run by Actualiza_datos. After each save, delete or cancel, the form resets to wait for a new
' key.
Option Explicit On 
Imports System.Data.SqlClient

Public Class frmAvt_AltPos

    Private claExhibeLogo As New claseExhibeLogo
    Private cnnBDAvt As New SqlConnection
    Private cnnBDAvtIar As New SqlConnection
    Private cnnBDAvtLoc As New SqlConnection
    'acceso a la tabla terminales pos
    Private cnnBDAvtPos As New SqlConnection
    Private dapPos As New SqlDataAdapter
    Private cmdPos As New SqlCommand
    Private darPos As SqlDataReader
    Private dasPos As New DataSet
    Private strPos As String
    Private davPos As New DataView
    Private datPos As New DataTable
    'acceso a la tabla de referencia pos
    Private dapIar As New SqlDataAdapter
    Private cmdIar As New SqlCommand
    Private darIar As SqlDataReader
    Private dasIar As New DataSet
    Private strIar As String
    Private davIar As New DataView
    Private datIar As New DataTable
    ''' <summary>
    ''' Holds the SQL statement that Actualiza_datos executes; each save or delete path sets it
    ''' immediately before the call.
    ''' </summary>
    Private strDatos As String
    Private cmdDatos As New SqlCommand
    Private frmConPos As New frmAvt_ConTerPos
    Private frmConLoc As New frmAvt_ConsultarLocs
    Dim dr1 As DataRow
    Dim dr2 As DataRow
    Private bolExisteSel As Boolean
    Private intMensaje As Integer
    ''' <summary>
    ''' Holds the button result of the delete confirmation from Exhibe_mensaje; it is declared
    ''' Object, so the comparison with vbYes in Proceso_borrar is late-bound.
    ''' </summary>
    Private Respuesta As Object
    Private bolError As Boolean
    ''' <summary>
    ''' Set by Leer_Pos when the key exists; Proceso_grabar uses it to choose UPDATE over INSERT.
    ''' </summary>
    Private bolExistePos As Boolean
    Private bolExisteIar As Boolean
    Private bolExisteLoc As Boolean
    Private strTemporal As String
    Private strVecPos As String
    ''' <summary>
    ''' Eleven slots, of which Msg_Error fills indexes 0 to 7; only index 0 is read in this form.
    ''' </summary>
    Private MsgErr(10) As String
    Private intI As Integer
    Private intJ As Integer
    Private intCve As Integer

    Private claRegSeg As New claseRegistraSeguridad

    Private Sub frmPru_AltaSel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Clears the key returned by the terminal lookup dialog, so a stale value from an earlier
        ' use is not taken as a selection.
        Module1.modClavePos = ""
        strPos = ""
        Msg_Error()

        Inicializar_camposTxt()
        ActivarInactivar_campos(False)

        'Se toma el tamaño de la maximizacion o resize de la ventana.
        Dim resize As New claseResizeForm
        resize.ResizeForm(Me, Module1.mWidht, Module1.mHeight)
        Me.CenterToScreen()

        'Exhibiendo en el picture box el logo
        Dim claLogoSie As New claseLogoSierra
        claLogoSie.clase_ExhibeLogo()

        ' A missing logo or icon must not stop the form from loading, so both assignments swallow
        ' their errors.
        Try
            PicLogo.Image = claLogoSie.clase_picLogo1c
        Catch exc As Exception
        End Try
        Try
            Me.Icon = claLogoSie.clase_icon
        Catch exc As Exception
        End Try

        txtCve.Focus()
    End Sub

    Private Sub frmPru_AltaSel_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Inicializar_camposTxt()
        txtCve.Focus()
    End Sub

    Private Sub txtCve_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCve.TextChanged
        ' The lookup starts only once the key fills the box's MaxLength; after that the key box is
        ' locked until Proceso_cancelar unlocks it.
        If Len(txtCve.Text) = txtCve.MaxLength Then
            Proceso_clavePos()
            txtCve.Enabled = False
            txtDesc.Focus()
        End If
    End Sub

    Private Sub txtCve_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCve.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            If Len(txtCve.Text) <> 0 Then
                ' Left-pads the key with zeros to two characters, so "5" becomes "05". If
                ' MaxLength is 2, this assignment raises TextChanged and starts the lookup.
                txtCve.Text = StrDup(2 - Len(txtCve.Text), "0") & txtCve.Text
            Else
                txtCve.Focus()
            End If
        End If
    End Sub

    Private Sub txtCve_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCve.KeyPress
        ' Enter, Tab and Escape are swallowed. Digits and the other control characters, such as
        ' Backspace, pass through, and any other character is rejected.
        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or e.KeyChar = Chr(27) Then
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub txtDesc_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDesc.KeyUp
        ' Up or Escape in the description abandons the record without saving and returns to the
        ' key field.
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            Proceso_cancelar()
        End If
    End Sub

    Private Sub cmnuConCatCen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuConCatCen.Click
        frmConPos.ShowDialog()
        ' An empty key after the dialog closes is treated as no selection. A chosen key is written
        ' into txtCve, which raises TextChanged.
        If Module1.modClavePos = "" Then
            txtCve.Focus()
        Else
            txtCve.Text = Module1.modClavePos
            txtDesc.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Also clears any error icons left by a failed validation or a location lookup.
    ''' </summary>
    Private Sub Inicializar_camposTxt()
        txtCve.Text = ""
        txtDesc.Text = ""
        txtLoc.Text = ""
        lblLoc.Text = ""

        ErrorProv.SetError(txtDesc, "")
        ErrorProv.SetError(txtLoc, "")

    End Sub

    ''' <summary>
    ''' Enables or disables the editing fields and the save, new and delete buttons together; the
    ''' key box is handled separately by its callers.
    ''' </summary>
    Private Sub ActivarInactivar_campos(ByVal bolValor As Boolean)
        txtDesc.Enabled = bolValor
        txtLoc.Enabled = bolValor
        GuardarToolStripButton.Enabled = bolValor
        NuevoToolStripButton.Enabled = bolValor
        BorrarToolStripButton.Enabled = bolValor
    End Sub

    Private Sub Proceso_clavePos()
        ActivarInactivar_campos(True)
        Leer_Pos()
        txtDesc.Focus()
    End Sub

    ''' <summary>
    ''' Reads the row for the current key. Column 1 fills the description and column 2 the location,
    ''' and bolExistePos records whether a row was found.
    ''' </summary>
    Private Sub Leer_Pos()
        Try
            bolExistePos = False
            cnnBDAvtPos.ConnectionString = Module1.modstrcnnBDAvt
            cnnBDAvtPos.Open()
            strPos = "SELECT * FROM AvtPos WHERE AvtPos_Cve = " & _
                      PreparaStr(txtCve.Text)
            cmdPos = New SqlCommand(strPos, cnnBDAvtPos)

            dapPos.SelectCommand = New SqlCommand(strPos, cnnBDAvtPos)
            darPos = cmdPos.ExecuteReader()

            If darPos.HasRows = True Then
                If darPos.Read Then
                    ' A NULL description makes GetString throw; the error is ignored, so the text
                    ' box keeps what it held before.
                    Try
                        txtDesc.Text = (darPos.GetString(1)).Trim
                    Catch excep As Exception
                    End Try
                    Try
                        txtLoc.Text = (darPos.GetString(2)).Trim
                    Catch ex2 As Exception
                        txtLoc.Text = ""
                    End Try
                    bolExistePos = True
                End If
            End If

        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
        Finally
            cmdPos.Dispose()
            dapPos.Dispose()
            If darPos IsNot Nothing Then darPos.Close()
            cnnBDAvtPos.Close()
            cnnBDAvtPos.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing until ValidaDesc passes. Whichever branch runs, and even if the statement
    ''' fails, the form is reset at the end.
    ''' </summary>
    Private Sub Proceso_grabar()
        If ValidaDesc() = False Then
            txtDesc.Focus()
            Exit Sub
        End If

        Try

            If bolExistePos Then
                ' The update writes the description, the location key and the location description
                ' from lblLoc; a blank field becomes NULL through PreparaStr.
                strPos = "UPDATE AvtPos SET AvtPos_Des = " & _
                 PreparaStr(txtDesc.Text) + _
                " ,AvtPos_Loc = " & PreparaStr(txtLoc.Text) + _
                " ,AvtPos_LocDes = " & PreparaStr(lblLoc.Text) + _
                " WHERE AvtPos_Cve = " & PreparaStr(txtCve.Text)

                dapPos.UpdateCommand = New SqlCommand(strPos, cnnBDAvt)

                strDatos = strPos
                Actualiza_datos()
                ' strTipo and strActividad describe the change for Registra_seguridad: "M" marks a
                ' modification, "A" an insertion and "B" a deletion.
                Module1.strTipo = "M"
                Module1.strActividad = "Modificación: Terminal Pos, " & txtCve.Text & "  " & txtDesc.Text.Trim
                Registra_seguridad()
                Beep()
            Else
                bolExistePos = True

                ' Values are listed by position, so they must follow the table's column order:
                ' key, description, location, location description.
                strPos = "INSERT INTO AvtPos VALUES (" & _
                         PreparaStr(txtCve.Text) & "," & _
                         PreparaStr(txtDesc.Text) & "," & PreparaStr(txtLoc.Text) & "," & _
                         PreparaStr(lblLoc.Text) & ")"
                dapPos.InsertCommand = New SqlCommand(strPos, cnnBDAvt)

                strDatos = strPos
                Actualiza_datos()
                Module1.strTipo = "A"
                Module1.strActividad = "Alta: Terminal Pos, " & txtCve.Text & "  " & txtDesc.Text.Trim & "  " & txtLoc.Text
                Registra_seguridad()
                Beep()
            End If

        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapPos.Dispose()
        End Try
        Proceso_cancelar()
    End Sub

    ''' <summary>
    ''' Returns the form to its starting state: fields cleared, editing disabled and the key box
    ''' enabled and focused.
    ''' </summary>
    Private Sub Proceso_cancelar()
        Inicializar_camposTxt()
        ActivarInactivar_campos(False)
        txtCve.Enabled = True
        txtCve.Focus()
    End Sub

    Private Sub Proceso_borrar()
        intMensaje = 1
        Exhibe_mensaje()
        ' The delete runs only when the user answers Yes to the confirmation from Exhibe_mensaje.
        If Respuesta = vbYes Then
            Try
                strPos = "DELETE AvtPos " & _
                       "WHERE AvtPos_Cve = " & PreparaStr(txtCve.Text)

                dapPos.DeleteCommand = New SqlCommand(strPos, cnnBDAvt)
                strDatos = strPos
                Actualiza_datos()
                Module1.strTipo = "B"
                Module1.strActividad = "Baja: Terminal Pos, " & txtCve.Text & "  " & txtDesc.Text.Trim
                Registra_seguridad()
                Beep()

            Catch exc As Exception
                MessageBox.Show(exc.Message.ToString)
            Finally
                dapPos.Dispose()
            End Try
        End If
        Proceso_cancelar()
    End Sub

    ''' <summary>
    ''' Runs the query that the caller placed in strIar and reports only whether it returned any
    ''' row.
    ''' </summary>
    Private Sub Leer_Iar()
        Try
            bolExisteIar = False
            cnnBDAvtIar.ConnectionString = Module1.modstrcnnBDAvt
            cnnBDAvtIar.Open()

            cmdIar = New SqlCommand(strIar, cnnBDAvtIar)

            dapIar.SelectCommand = New SqlCommand(strIar, cnnBDAvtIar)
            darIar = cmdIar.ExecuteReader()

            If darIar.HasRows = True Then
                bolExisteIar = True
            End If

        Catch exc As Exception
            ' A query failure counts as a match, so the caller's delete is refused when the check
            ' cannot be completed.
            bolExisteIar = True
            MessageBox.Show(exc.Message.ToString)
        Finally
            cmdIar.Dispose()
            dapIar.Dispose()
            If darIar IsNot Nothing Then darIar.Close()
            cnnBDAvtIar.Close()
            cnnBDAvtIar.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Opens a connection, executes strDatos as a non-query and closes it again. Errors are
    ''' rethrown, so the caller's catch decides what the user sees.
    ''' </summary>
    Private Sub Actualiza_datos()
        Try

            cnnBDAvt.ConnectionString = Module1.modstrcnnBDAvt
            cnnBDAvt.Open()
            cmdDatos = New SqlCommand(strDatos, cnnBDAvt)
            cmdDatos.ExecuteNonQuery()
        Catch Exc As Exception
            Throw
        Finally
            cmdDatos.Dispose()
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()
        End Try
    End Sub

    Private Sub Msg_Error()
        MsgErr(0) = "Este campo requiere información"
        MsgErr(1) = "No se permite la comilla"
        MsgErr(2) = "Solo números"
        MsgErr(3) = "Solo letras"
        MsgErr(4) = "Seleccione una fecha"
        MsgErr(5) = "Opción inválida"
        MsgErr(6) = "No existe la clave de ciudad"
        MsgErr(7) = "No existe la tabla de iva"
    End Sub

    Private Function ValidaDesc() As Boolean
        ' Rejects an empty description or one starting with a space; for example " Caja" fails,
        ' while "Caja 1" passes.
        If txtDesc.Text = "" Or Len(txtDesc.Text) = 0 Or Mid(txtDesc.Text, 1, 1) = " " Then
            Beep()
            ErrorProv.SetError(txtDesc, MsgErr(0))
            Return False
        Else
            ErrorProv.SetError(txtDesc, "")
            Return True
        End If
    End Function


    ''' <summary>
    ''' Turns a field value into an SQL literal. A blank value such as "  " becomes NULL, and O'Neil
    ''' becomes 'O''Neil' because single quotes are doubled and the result is trimmed.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        'Si el valor está vacío se devuelve NULL.
        If strValor.Trim = "" Then
            Return "NULL"
        End If
        'Ajusta los apostrofes
        strValor = Replace(strValor, "'", "''")

        'Devolver valor preparado
        Return "'" & strValor.Trim & "'"
    End Function

    Private Sub Exhibe_mensaje()
        ' Case 1 asks for confirmation and stores the answer in Respuesta; case 2 only shows a
        ' warning.
        Select Case intMensaje
            Case 1
                Respuesta = MessageBox.Show( _
                            "Desea borrar el registro?", _
                            "Aviso!", _
                            MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            Case 2
                MessageBox.Show("El registro está relacionado", "Opción no permitida!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Select
    End Sub
    Private Sub ConsultarLocalizacionesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultarLocalizacionesToolStripMenuItem.Click
        frmConLoc.ShowDialog()
        ' The location dialog returns its key and description through Module1. Writing txtLoc
        ' raises TextChanged, which may look the location up again and overwrite lblLoc.
        If Module1.modClaveLoc = "" Then
            txtLoc.Focus()
        Else
            txtLoc.Text = Module1.modClaveLoc
            lblLoc.Text = Module1.modDesLoc
            txtLoc.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Looks up the location key in AvtLocPos. Column 1 fills lblLoc, and bolExisteLoc records
    ''' whether a row was found.
    ''' </summary>
    Private Sub Leer_Loc()
        Try
            bolExisteLoc = False
            cnnBDAvtLoc.ConnectionString = Module1.modstrcnnBDAvt
            cnnBDAvtLoc.Open()
            strPos = "SELECT * FROM AvtLocPos WHERE AvtLocPos_Cve = " & _
                      PreparaStr(txtLoc.Text)
            cmdPos = New SqlCommand(strPos, cnnBDAvtLoc)

            dapPos.SelectCommand = New SqlCommand(strPos, cnnBDAvtLoc)
            darPos = cmdPos.ExecuteReader()

            If darPos.HasRows = True Then
                If darPos.Read Then
                    Try
                        lblLoc.Text = (darPos.GetString(1)).Trim
                    Catch excep As Exception
                        lblLoc.Text = ""
                    End Try
                    bolExisteLoc = True
                End If
            End If

        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
        Finally
            cmdPos.Dispose()
            dapPos.Dispose()
            If darPos IsNot Nothing Then darPos.Close()
            cnnBDAvtLoc.Close()
            cnnBDAvtLoc.Dispose()
        End Try
    End Sub

    Private Sub txtLoc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtLoc.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then

        End If
    End Sub

    Private Sub txtLoc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLoc.KeyPress
    End Sub

    Private Sub txtLoc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLoc.TextChanged
        ' The location is checked only when its text reaches MaxLength. An unknown key clears the
        ' description label and shows an error icon.
        If Len(txtLoc.Text) = txtLoc.MaxLength Then
            Leer_Loc()
            If bolExisteLoc = False Then
                Beep()
                ErrorProv.SetError(txtLoc, "No existe localización.")
                lblLoc.Text = ""
            Else
                ErrorProv.SetError(txtLoc, "")
            End If
            txtLoc.Focus()
        End If
    End Sub

    Private Sub GuardarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarToolStripButton.Click
        ' Errors that get out of the save process are swallowed here, so the form stays open.
        Try
            Proceso_grabar()
        Catch exc As System.Exception
        End Try
    End Sub

    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click
        Try
            Proceso_cancelar()
        Catch exc As System.Exception
        End Try
    End Sub

    Private Sub BorrarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BorrarToolStripButton.Click
        ' Before deleting, the key is searched in the vwPos view. Any row found there, or a failed
        ' query, blocks the delete.
        strIar = "SELECT * FROM vwPos WHERE aCve = " & PreparaStr(txtCve.Text)
        Leer_Iar()
        If bolExisteIar Then
            MessageBox.Show("No se permite la baja de esta terminal Pos" & vbCr & _
               txtCve.Text & "  " & txtDesc.Text.Trim & vbCr & "" & _
                "Ya que está asignada en la tabla de referencia pos. ", _
                "Baja no permitida...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            Try
                Proceso_borrar()
            Catch ex As Exception

            End Try
        End If
        ' Whatever the outcome, the form is reset and the key box reopened for the next terminal.
        txtCve.Enabled = True
        Proceso_cancelar()
        txtCve.Focus()
    End Sub
End Class
