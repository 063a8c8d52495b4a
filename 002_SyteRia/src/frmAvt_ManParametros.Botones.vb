' Copies client records from the SKU2 table into AvtCli and handles the parameter form's toolbar
' buttons and check boxes. Actualizar_Clientes first calls Cargar_Clientes to fill dasSku and
' davSku, then walks the rows and leaves each key and name in the shared fields strCve and strNol.
' For each row, Leer_Cli sets bolExisteCli from a lookup on cnnBDCli, and Grabar_Cli uses that
' flag to pick an UPDATE or an INSERT, which it passes in strDatos to Actualiza_datos2 on
' cnnBDAvt. These calls must run in that order, since each reads what the previous one left in the
' fields. The button handlers open modal dialogs and then refresh the location labels and buttons.
Imports System.Data.Sql
Imports System.Data
Imports System.Data.SqlClient

Partial Public Class frmAvt_ManParametros
    Inherits System.Windows.Forms.Form

    'Para actualizar los clientes de Sie a Avt-------------------------------------------

    Private Sub Cargar_Clientes()
        ' Loads every SKU2 row into table tabSku of dasSku, with SKU_INDEX as aCve, the first 234
        ' characters of SKU_Record as aNom and ID_INDEX as aInd. On failure the error is shown and
        ' davSku keeps whatever it held before; the connection is closed either way in Finally.
        Try
            cnnBDSku.ConnectionString = strcnnBDSku
            cnnBDSku.Open()

            'Prepara el Sql que manda llamar todos los socios
            strSku = "SELECT [SKU_INDEX] as aCve,CAST(SKU_Record as VARCHAR(234)) as aNom,[ID_INDEX] as aInd FROM SKU2"

            'Y en seguida cargo todos los socios en un dataview

            dapSku.SelectCommand = New SqlCommand(strSku, cnnBDSku)
            dasSku = New DataSet
            dapSku.Fill(dasSku, "tabSku")

            datSku = dasSku.Tables("tabSku")

            If Not dasSku Is Nothing Then
                davSku = New DataView
                davSku = dasSku.Tables("tabSku").DefaultView
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Finally
            dapSku.Dispose()
            dasSku.Dispose()
            cnnBDSku.Close()
            cnnBDSku.Dispose()

        End Try
    End Sub


    ''' <summary>
    ''' Each row whose key is a positive number of at most 10 characters becomes an AvtCli client,
    ''' keyed by the key without its first two characters. For example, aCve "1234567" gives intCve
    ''' 1234567 and strCve "34567". Rows with a non-numeric, zero or empty key are skipped.
    ''' </summary>
    Private Sub Actualizar_Clientes()

        Cargar_Clientes()

        Try
        cnnBDCli.ConnectionString = modstrcnnBDAvt
        cnnBDCli.Open()

        ' Both connections use the same connection string: cnnBDCli carries the reader in
        ' Leer_Cli, and cnnBDAvt carries the writes in Actualiza_datos2.
        cnnBDAvt.ConnectionString = modstrcnnBDAvt
        cnnBDAvt.Open()

        If davSku.Count > 0 Then

            ' The count comes from davSku, but rows are read by index from the table itself, so
            ' the view must stay unsorted and unfiltered for the two to line up.
            For intI = 0 To davSku.Count - 1
                Try
                    dr1 = dasSku.Tables("tabSku").Rows(intI)
                    Try
                        ' A null column makes Trim throw, which leaves the key empty so the row is
                        ' skipped below.
                        strCve = CStr(dr1("aCve").Trim)
                    Catch ex As Exception
                        strCve = ""
                    End Try

                    Try
                        strNol = CStr(dr1("aNom").Trim)
                    Catch ex As Exception
                        strNol = ""
                    End Try

                    Try
                        ' Names are capped at 80 characters before saving.
                        strNol = Mid(strNol, 1, 80).Trim
                    Catch ex As Exception

                    End Try

                    Try
                        intCve = CInt(strCve)
                    Catch ex As Exception
                        intCve = 0
                    End Try

                    ' A two-digit key such as "12" passes this test and becomes an empty key after
                    ' Mid from position 3.
                    If intCve > 0 AndAlso Len(strCve) <= 10 Then

                        strCve = Mid(strCve, 3)

                        Leer_Cli()

                        Grabar_Cli()

                    End If
                Catch ex As Exception
                    ' A failing row is reported, and the loop goes on with the next one.
                    MessageBox.Show(ex.Message.ToString)
                End Try
            Next

        End If

        Finally
        ' There is no Catch here, so an error opening the connections reaches the caller after
        ' both are closed.
        cnnBDCli.Close()
        cnnBDCli.Dispose()
        cnnBDAvt.Close()
        cnnBDAvt.Dispose()
        End Try
    End Sub

    Private Sub Leer_Cli()

        Try
            ' Reset first, so a failed lookup counts as a new client and leads to an INSERT in
            ' Grabar_Cli.
            bolExisteCli = False

            strCli = "SELECT * FROM AvtCli WHERE AvtCli_Cve = " & PreparaStr(strCve)

            cmdCli = New SqlCommand(strCli, cnnBDCli)
            dapCli.SelectCommand = New SqlCommand(strCli, cnnBDCli)
            darCli = cmdCli.ExecuteReader
            If darCli.HasRows Then
                If darCli.Read Then
                    bolExisteCli = True
                End If
                bolExisteCli = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
            Exit Sub
        Finally
            cmdCli.Dispose()
            dapCli.Dispose()
            ' The reader has to be closed before the next row's lookup can run on cnnBDCli.
            If darCli IsNot Nothing Then darCli.Close()
        End Try

    End Sub

    Private Sub Grabar_Cli()

        Try

            If bolExisteCli Then

                strCli = "UPDATE AvtCli SET AvtCli_Nol = " & PreparaStr(strNol) & _
                      " WHERE AvtCli_Cve = " & PreparaStr(strCve)

                dapCli.UpdateCommand = New SqlCommand(strCli, cnnBDCli)

                strDatos = strCli

                Actualiza_datos2()

                Exit Sub
            End If

            ' New clients get the key and the name plus three empty values, matched to AvtCli
            ' columns by position.
            strCli = "INSERT INTO AvtCli VALUES (" & PreparaStr(strCve) & _
                       "," & PreparaStr(strNol) & "," & _
                       PreparaStr("") & "," & _
                       PreparaStr("") & "," & _
                       PreparaStr("") & ")"


            dapCli.InsertCommand = New SqlCommand(strCli, cnnBDCli)
            strDatos = strCli
            Actualiza_datos2()

        Catch ex As Exception
        Finally
            dapCli.Dispose()

        End Try

    End Sub

    Private Sub Actualiza_datos2()

        Try
            cmdDatos = New SqlCommand(strDatos, cnnBDAvt)
            cmdDatos.ExecuteNonQuery()

        Catch ex As Exception
            ' Errors are shown rather than thrown, so Actualizar_Clientes carries on with the next
            ' row.
            MessageBox.Show("Error al actualizar datos:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Finally
            cmdDatos.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' fraOrden is shown exactly while chkOrd is checked.
    ''' </summary>
    Private Sub chkOrd_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOrd.CheckedChanged
        Select Case chkOrd.Checked
            Case True
                fraOrden.Visible = True
            Case False
                fraOrden.Visible = False
        End Select
    End Sub

    Private Sub chkVtaInt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkVtaInt.CheckedChanged
        ' Either way chkLocLoc is unchecked; it is locked while internal sale is checked and
        ' unlocked again when it is cleared.
        Select Case chkVtaInt.Checked
            Case False
                chkLocLoc.Checked = False
                chkLocLoc.Enabled = True
            Case True
                chkLocLoc.Checked = False
                chkLocLoc.Enabled = False
        End Select
    End Sub

    Private Sub GuardarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarToolStripButton.Click
        Try

            ' Any error while saving or logging is swallowed before Me.Close runs, so the form
            ' stays open.
            Grabar_parametros()
            strTipo = "M"
            strActividad = "Modificación: Parámetros"
            Registra_seguridad()

            ' If the location changed from strNumLocAnt, the sale date is reset to today.
            If modNumLoc <> strNumLocAnt Then
                modDatVenta = Today.Date
            End If

            Me.Close()

        Catch ex As Exception
        End Try
    End Sub


    Private Sub BorrarInsToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BorrarInsToolStripButton1.Click
        ' Clearing the location empties the shared number, the shared name and their labels, then
        ' refreshes the buttons.
        modNumLoc = ""
        modNomLoc = ""
        lblNumLoc.Text = modNumLoc
        lblNombreLoc.Text = modNomLoc
        Verifica_botones()
    End Sub

    Private Sub AltaLocToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AltaLocToolStripButton1.Click
        Dim frm As New frmAvt_AltaLoc
        frm.ShowDialog()
        ' Reloads the locations so one just added in the dialog shows up.
        Consultar_Locs()

        Verifica_botones()
    End Sub

    Private Sub TransferirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransferirToolStripButton.Click
        ' The sale of a date is brought by the install form that "Instalar ventas" opens; flag 22 picks
        ' the one for the SiePdv point of sale.
        If Mid(modVecAvt, 22, 1) = "1" Then
            ' Only an exact "1" at position 22 opens this form; anything else, including a
            ' modVecAvt shorter than 22 characters, opens frmAvt_InstVenta.
            Dim frm As New frmAvt_InstVenta2
            frm.ShowDialog()
        Else
            Dim frm As New frmAvt_InstVenta
            frm.ShowDialog()
        End If
    End Sub

    Private Sub ExhibirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExhibirToolStripButton.Click
        ' The Mid statement overwrites in place and never lengthens modVecTit, so all ten titles
        ' at positions 1, 11 … 91 land only if it already holds at least 100 characters; the
        ' length argument caps each copy at 10 characters.
        Mid(modVecTit, 1, 10) = "Efectivo   "
        Mid(modVecTit, 11, 10) = "Tarjetas  "
        Mid(modVecTit, 21, 10) = "Crédito   "
        Mid(modVecTit, 31, 10) = "Cortesía  "
        Mid(modVecTit, 41, 10) = "Plu 95    "
        Mid(modVecTit, 51, 10) = "Plu 96    "
        Mid(modVecTit, 61, 10) = "Certific  "
        Mid(modVecTit, 71, 10) = "Cuartos   "
        Mid(modVecTit, 81, 10) = "Vales     "
        Mid(modVecTit, 91, 10) = "Propina   "

        Exhibe_Pagos()
    End Sub

    Private Sub AltaTerminalToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AltaTerminalToolStripButton.Click
        ' The wait cursor shows while the dialog opens and is restored after it closes.
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New frmAvt_AltPos
        frm.ShowDialog()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub AltaLocPosToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AltaLocPosToolStripButton.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New frmAvt_AltLoc
        frm.ShowDialog()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnLoc_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoc.Click
        Dim frm As New frmAvt_ConsultaLoc
        frm.ShowDialog()

        ' Acts only when the dialog leaves a location number in modNumLoc.
        If modNumLoc <> "" Then
            lblNumLoc.Text = modNumLoc
            lblNombreLoc.Text = modNomLoc

            Leer_Loc()

            Actualizar_Parametros()

            Verifica_botones()

            ' Location "000" cannot use chkBak, so it is unchecked and locked; any other location
            ' re-enables it without changing its check.
            If modNumLoc = "000" Then
                chkBak.Checked = False
                chkBak.Enabled = False
            Else
                chkBak.Enabled = True
            End If

        End If
    End Sub

End Class
