' Supports a location entry form: it clears the fields, checks required keys, converts text into
' SQL values, fills the type combo from the database, reads one type record, and sends toolbar
' clicks to processing routines of the same class. Eight S buttons and eight S labels are gathered
' into the arrays ctrlBtnS and ctrlLblS by Carga_controles, and Inicializar_camposTxt and
' Asigna_color reach the controls only through those arrays. strVecSup is an eight-character
' string in which position n holds the cmbTipo index chosen for slot n. Cargar_CmbTip fills the
' shared dasTip and davTip objects and then calls Carga_CmbTip to rebuild the combo from them.
' MsgErr must be loaded by Msg_Error before the validators show their messages.
Imports System.Data.SqlClient


Partial Public Class frmAvt_AltaLoc
    Inherits System.Windows.Forms.Form

#Region " variables "

#End Region


#Region "Inicializar"
    ''' <summary>
    ''' Blanks every text box and resets the slot labels, the slot vector and the error marks;
    ''' cmbTipo and cmbBco must each hold at least one item, because setting SelectedIndex to 0 on
    ''' an empty combo throws.
    ''' </summary>
    Private Sub Inicializar_camposTxt()
        txtClave.Text = ""
        txtClave.Enabled = True
        cstrLoc1.Text = ""
        cStrUrl.Text = ""
        txtEmp.Text = ""
        txtDom.Text = ""
        txtCol.Text = ""
        txtCiu.Text = ""
        txtRfc.Text = ""
        ctxtIva.Text = ""
        txtEma.Text = ""
        txtCC.Text = ""
        txtCC1.Text = ""
        txtCC2.Text = ""
        txtCC3.Text = ""
        txtEma1.Text = ""
        txtEma2.Text = ""
        txtEma3.Text = ""
        txtEma4.Text = ""
        txtEma5.Text = ""
        txtPropInc.Text = ""

        chkIva.Checked = False
        btnOri.Enabled = False

        txtCla1.Text = ""
        txtCla2.Text = ""
        txtCla3.Text = ""
        txtCla4.Text = ""
        txtCla5.Text = ""

        txtTip1.Text = ""
        txtTip2.Text = ""
        txtTip3.Text = ""
        txtTip4.Text = ""
        txtTip5.Text = ""

        txtPlu1.Text = ""
        txtPlu2.Text = ""
        txtPlu3.Text = ""
        txtPlu4.Text = ""
        txtPlu5.Text = ""

        txtHor1.Text = ""
        txtHor2.Text = ""
        txtHor3.Text = ""
        txtHor4.Text = ""
        txtHor5.Text = ""

        txtHi1.Text = ""
        txtHi2.Text = ""
        txtHi3.Text = ""
        txtHi4.Text = ""
        txtHi5.Text = ""

        txtHf1.Text = ""
        txtHf2.Text = ""
        txtHf3.Text = ""
        txtHf4.Text = ""
        txtHf5.Text = ""


        ' One "0" per slot, giving "00000000", so Asigna_color can overwrite a single position
        ' with Mid.
        strVecSup = StrDup(8, "0")
        Limpiar_ErrorProv()
        cmbTipo.SelectedIndex = 0
        For intI = 1 To 8
            ctrlLblS(intI).Text = ""
        Next

        txtUsu.Text = ""
        txtPsw.Text = ""
        txtCod.Text = ""
        txtMonMax.Text = ""
        cmbBco.SelectedIndex = 0
        txtEmi.Text = ""
        txtCveEco.Text = ""
        txtEnt.Text = ""
        txtID.Text = ""

    End Sub
#End Region

    ''' <summary>
    ''' Builds a literal for SQL text: blank or whitespace-only input becomes the bare keyword NULL;
    ''' otherwise quotes are doubled, then trimmed and wrapped, so " O'Neil " gives 'O''Neil'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            PreparaStr = "NULL"
        Else
            strValor = Replace(strValor, "'", "''")
            PreparaStr = "'" & strValor.Trim & "'"
        End If
    End Function

    ''' <summary>
    ''' Parameter counterpart of PreparaStr: whitespace-only input gives DBNull, and anything else
    ''' is trimmed, so " 012 " becomes "012".
    ''' </summary>
    Private Function ValorParam(ByVal strValor As String) As Object
        If strValor.Trim = "" Then
            ValorParam = DBNull.Value
        Else
            ValorParam = strValor.Trim
        End If
    End Function

#Region "Proceso Grabar"
    '++++++++++++++++++++++Rutina que valida los campos+++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Function ValidaCampos() As Boolean
        ' On failure it beeps, marks the field with MsgErr(0) and returns False; on success it
        ' clears the mark.
        If cstrLoc1.Text.Trim = "" Then
            Beep()
            ErrorProv.SetError(cstrLoc1, MsgErr(0))
            Return False
        Else
            ErrorProv.SetError(cstrLoc1, "")
            ' The check above compares the trimmed text, so a value of only spaces is rejected
            ' and strTemporal is never empty here.
            strTemporal = cstrLoc1.Text.Trim
        End If
        Return True
    End Function
#End Region

    ''' <summary>
    ''' Unlike ValidaCampos, this compares the untrimmed text, so a key made only of spaces passes.
    ''' </summary>
    Private Function Valida_clave() As Boolean
        If txtClave.Text = "" Then
            Beep()
            ErrorProv.SetError(txtClave, MsgErr(0))
            Return False
        Else
            ErrorProv.SetError(txtClave, "")
        End If
        Return True
    End Function

    Private Sub Limpiar_ErrorProv()
        ErrorProv.SetError(txtClave, "")
        ErrorProv.SetError(cstrLoc1, "")
        ErrorProv.SetError(cStrUrl, "")
    End Sub

    ''' <summary>
    ''' Tests the location text but places the MsgErr(6) mark on txtClave, and only an exactly empty
    ''' string fails.
    ''' </summary>
    Private Function Valida_RegistroCiudad() As Boolean
        If cstrLoc1.Text = "" Then
            Beep()
            ErrorProv.SetError(txtClave, MsgErr(6))
            Return False
        Else
            ErrorProv.SetError(txtClave, "")
        End If
        Return True
    End Function

    ''' <summary>
    ''' Index order matters: callers in this file use entry 0 for required fields and entry 6 for a
    ''' missing city key.
    ''' </summary>
    Private Sub Msg_Error()
        'Haciendo una matriz con los mensajes de error
        MsgErr(0) = "Este campo requiere información"
        MsgErr(1) = "No se permite la comilla"
        MsgErr(2) = "Sólo números"
        MsgErr(3) = "Sólo letras"
        MsgErr(4) = "Seleccione una fecha"
        MsgErr(5) = "Opción inválida"
        MsgErr(6) = "No existe la clave de ciudad"
        MsgErr(7) = "No existe la tabla de iva"
    End Sub

    Private Sub Tool_tips()
        ' Chr(13) splits the tooltip into two lines.
        ToolTip1.SetToolTip(txtClave, "Click en botón secundario," & Chr(13) & "para consultar localizaciones")
    End Sub

    ''' <summary>
    ''' intMensaje selects the dialog; case 1 leaves the Yes/No answer in Respuesta for the caller
    ''' to test, case 2 only informs, and other values show nothing.
    ''' </summary>
    Private Sub Exhibe_mensaje()
        Select Case intMensaje
            Case 1
                Respuesta = MessageBox.Show("Desea borrar el registro?", _
                                                "Aviso!", _
                                                MessageBoxButtons.YesNo, _
                                                MessageBoxIcon.Exclamation)
            Case 2
                MessageBox.Show("El registro está relacionado", _
                                    "Opción no permitida!", _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Exclamation)
        End Select
    End Sub

    ''' <summary>
    ''' Each S button stores its slot number, 1 to 8, in intColor before repainting.
    ''' </summary>
    Private Sub btnS1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnS1.Click
        intColor = 1
        Asigna_color()
    End Sub

    Private Sub btnS2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnS2.Click
        intColor = 2
        Asigna_color()
    End Sub

    Private Sub btnS3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnS3.Click
        intColor = 3
        Asigna_color()
    End Sub

    Private Sub btnS4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnS4.Click
        intColor = 4
        Asigna_color()
    End Sub

    Private Sub btnS5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnS5.Click
        intColor = 5
        Asigna_color()
    End Sub

    Private Sub btnS6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnS6.Click
        intColor = 6
        Asigna_color()
    End Sub

    Private Sub btnS7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnS7.Click
        intColor = 7
        Asigna_color()
    End Sub

    Private Sub btnS8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnS8.Click
        intColor = 8
        Asigna_color()
    End Sub

    ''' <summary>
    ''' Paints the chosen slot red and the others blue, then copies the current combo text into that
    ''' slot's label and the combo index into strVecSup; selecting index 3 and pressing btnS5 turns
    ''' "00000000" into "00003000".
    ''' </summary>
    Private Sub Asigna_color()
        For intI = 1 To 8
            If intColor = intI Then
                ctrlBtnS(intI).BackColor = Color.Red
                ctrlBtnS(intI).ForeColor = Color.White
            Else
                ctrlBtnS(intI).BackColor = Color.Blue
                ctrlBtnS(intI).ForeColor = Color.White
            End If
        Next
        Try
            ctrlLblS(intColor).Text = CStr(cmbTipo.SelectedItem)
            ' Mid replaces only one character, so an index of 12 would store just "1"; any
            ' exception in these two steps is discarded.
            Mid(strVecSup, intColor, 1) = cmbTipo.SelectedIndex.ToString
        Catch exc As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Both arrays are used from index 1 to 8, matching the button numbers and the positions in
    ''' strVecSup.
    ''' </summary>
    Private Sub Carga_controles()
        ctrlBtnS(1) = btnS1
        ctrlBtnS(2) = btnS2
        ctrlBtnS(3) = btnS3
        ctrlBtnS(4) = btnS4
        ctrlBtnS(5) = btnS5
        ctrlBtnS(6) = btnS6
        ctrlBtnS(7) = btnS7
        ctrlBtnS(8) = btnS8
        'Cargando los controles del vector de etiquetas 
        ctrlLblS(1) = lblS1
        ctrlLblS(2) = lblS2
        ctrlLblS(3) = lblS3
        ctrlLblS(4) = lblS4
        ctrlLblS(5) = lblS5
        ctrlLblS(6) = lblS6
        ctrlLblS(7) = lblS7
        ctrlLblS(8) = lblS8
    End Sub

    ''' <summary>
    ''' strTip also receives the query text in Cargar_CmbTip, so the index stored here is
    ''' overwritten whenever the combo is reloaded.
    ''' </summary>
    Private Sub cmbTipo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTipo.SelectedIndexChanged
        strTip = cmbTipo.SelectedIndex.ToString
    End Sub

    ''' <summary>
    ''' Loads the vwTipos rows whose aLoc equals the current key, using "000" when the key is empty,
    ''' into dasTip and its default view davTip, closes the connection, and then rebuilds the combo.
    ''' </summary>
    Private Sub Cargar_CmbTip()
        Try
            cnnBDAvtTip.ConnectionString = modstrcnnBDAvt
            cnnBDAvtTip.Open()
            strTip = "SELECT * FROM vwTipos " & _
                    "WHERE aLoc = @aLoc"

            dapTip.SelectCommand = New SqlCommand(strTip, cnnBDAvtTip)
            If txtClave.Text = "" Then
                dapTip.SelectCommand.Parameters.AddWithValue("@aLoc", "000")
            Else
                ' A key of only spaces is not "" and reaches ValorParam, which sends DBNull.
                dapTip.SelectCommand.Parameters.AddWithValue("@aLoc", ValorParam(txtClave.Text))
            End If
            dasTip = New DataSet()
            Call dapTip.Fill(dasTip, "tblTip")
            datTip = dasTip.Tables("tblTip")
            If Not dasTip Is Nothing Then
                'dataview es un subconjunto de registros de una datatable
                davTip = New DataView()
                davTip = dasTip.Tables("tblTip").DefaultView()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapTip.Dispose()
            dasTip.Dispose()
            cnnBDAvtTip.Close()
            cnnBDAvtTip.Dispose()
        End Try
        ' Runs after the Finally block and relies on the rows already loaded into dasTip and
        ' davTip.
        Carga_CmbTip()
    End Sub

    ''' <summary>
    ''' The loop bound comes from the view, but rows are taken by position from the table; both
    ''' match while the default view has no filter or sort. Rows that fail to read are skipped
    ''' without notice.
    ''' </summary>
    Private Sub Carga_CmbTip()
        cmbTipo.Items.Clear()
        For intI = 0 To davTip.Count - 1
            Try
                dr1 = dasTip.Tables("tblTip").Rows(intI)
                cmbTipo.Items.Add(dr1("aDes"))
            Catch exc As Exception

            End Try
        Next
    End Sub

    ''' <summary>
    ''' Looks up the AvtTip row whose key equals strCve and leaves the trimmed fourth column
    ''' (ordinal 3) in strTipo, or "" when no row is found; errors are shown in a message box.
    ''' </summary>
    Private Sub Leer_Tipo()
        Try
            strTipo = ""
            cnnBDAvtTip2.ConnectionString = modstrcnnBDAvt
            cnnBDAvtTip2.Open()

            strPrm = "SELECT * FROM AvtTip " & _
                    "WHERE AvtTip_Cve = @Cve"

            cmdTip2 = New SqlCommand(strPrm, cnnBDAvtTip2)
            cmdTip2.Parameters.AddWithValue("@Cve", ValorParam(strCve))
            dapTip2.SelectCommand = New SqlCommand(strPrm, cnnBDAvtTip2)
            dapTip2.SelectCommand.Parameters.AddWithValue("@Cve", ValorParam(strCve))
            darTip2 = cmdTip2.ExecuteReader
            If darTip2.HasRows Then
                If darTip2.Read Then
                    Try
                        ' GetString throws on a NULL column, and the Catch below turns that into
                        ' an empty strTipo.
                        strTipo = CStr(darTip2.GetString(3).Trim)
                    Catch exc As Exception
                        strTipo = ""
                    End Try
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not cmdTip2 Is Nothing Then cmdTip2.Dispose()
            dapTip2.Dispose()
            If Not darTip2 Is Nothing Then darTip2.Close()
            cnnBDAvtTip2.Close()
            cnnBDAvtTip2.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Index 0 enables only the CIbanco frame and index 1 only the Banorte frame; any other index,
    ''' including -1, leaves both frames unchanged.
    ''' </summary>
    Private Sub cmbBco_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBco.SelectedIndexChanged
        Select Case cmbBco.SelectedIndex
            Case 0
                fraCIbanco.Enabled = True
                fraBanorte.Enabled = False
            Case 1
                fraCIbanco.Enabled = False
                fraBanorte.Enabled = True
        End Select
    End Sub

    Private Sub ConsultarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultarToolStripButton.Click
        Proceso_consulta_localizaciones()
        ' Len returns 0 for both Nothing and "", and VB treats 0 as False, so only a non-empty
        ' result replaces the key; otherwise modNumLoc is set to "".
        If Len(modNumLoc) Then
            txtClave.Text = modNumLoc
        Else
            modNumLoc = ""
        End If
        cstrLoc1.Focus()
    End Sub

    ''' <summary>
    ''' Saving, validation included, is handled entirely by Proceso_grabar.
    ''' </summary>
    Private Sub GuardarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarToolStripButton.Click
        Proceso_grabar()
    End Sub

#Region "Proceso Cancelar"
    ''' <summary>
    ''' The New button starts over by running the cancel process.
    ''' </summary>
    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click
        Proceso_cancelar()
    End Sub
#End Region


#Region "Proceso eliminar"

    '+++++++++++++++++++++++++++Proceso para borrar un registro+++++++++++++++++++++++++++++++++++++++++
    Private Sub BorrarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BorrarToolStripButton.Click
        ' Deletion, including any confirmation, is handled by Proceso_borrar.
        Proceso_borrar()
    End Sub


#End Region

End Class
