Imports System.Data.OleDb
Imports System.Net.Mail

Partial Public Class frmAvt_MenuPrincipal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sends the dollar-collections PDF to the first address listed in Correo.txt, after running
    ''' the payments dialog minimized with modRep 16.
    ''' </summary>
    Private Sub Enviar_Dolares()
        ' The four locals exist only for this call. The values they are built from (strEmail1,
        ' strPath1, bolEmail, bolInter, strFechaVta and the m-prefixed SMTP settings) are declared
        ' outside this method, so their values outlast it.
        Dim objEmail As System.Net.Mail.MailMessage
        Dim objSmtp As System.Net.Mail.SmtpClient
        Dim objAttachment As System.Net.Mail.Attachment
        ' arrEmails holds the pieces of the first line of Correo.txt after splitting on "|". It is
        ' read only at index 0.
        Dim arrEmails() As String


        ' The wait cursor covers only the payments dialog. It is restored before the mail is
        ' prepared, so the send itself runs with the default cursor.
        Cursor.Current = Cursors.WaitCursor

        ' modRep must be set before the dialog is created. ShowDialog blocks until the dialog
        ' closes, so the date is read and the mail is built only afterwards.
        modRep = 16
        Dim frmPag As New frmAvt_ConsultarPagos
        ' WindowState is set before ShowDialog, so the dialog opens minimized instead of appearing
        ' at normal size first.
        frmPag.WindowState = FormWindowState.Minimized
        frmPag.ShowDialog()

        Cursor.Current = Cursors.Default

        ' Runs after the dialog closes and before strFechaVta is put into the subject and body.
        Leer_FechaVenta()


        ' Every failure in this method is swallowed. The caller gets no exception and no message,
        ' and bolInter is the only trace of success.
        Try
            ' This inner Try only covers reading Correo.txt. If the file or folder is missing, the
            ' constructor throws and strEmail1 keeps whatever value it held before this call. The
            ' method then goes on to build the mail with that value.
            Try
                ' Mid(CurDir(), 1, 2) keeps the drive and colon of the current folder. For
                ' example, "C:\Pos\Bin" gives "C:\SierraDocs\Correo.txt". Only the first line is
                ' read.
                objStreamReader = New System.IO.StreamReader(Mid(CurDir(), 1, 2) & "\SierraDocs\Correo.txt")
                ' ReadLine returns Nothing for an empty file. VB Split treats that as an empty
                ' string and returns one empty element, so an empty file gives an empty recipient,
                ' not an index error.
                strEmail1 = objStreamReader.ReadLine
                ' The line may hold several fields separated by "|". Only the first field,
                ' trimmed, is used as the recipient. For example, "a | b" gives "a".
                arrEmails = Split(strEmail1, "|")
                Try
                    ' Falls back to an empty recipient if the first field cannot be taken.
                    strEmail1 = arrEmails(0).Trim
                Catch ex As Exception
                    strEmail1 = ""
                End Try
                ' The reader is closed here only when the read and split above got this far
                ' without an exception.
                objStreamReader.Close()
            Catch ex As Exception
            End Try

            ' bolInter is cleared before any SMTP work, so a failure at any later step leaves it
            ' False.
            bolInter = False

            ' The trim is stored back into modNombreEmpresa, so the trimmed value remains after
            ' this method returns. Nothing else in this method reads it.
            modNombreEmpresa = modNombreEmpresa.Trim
            ' The Select below works on this copy in intSsl. For example, mSegSmtp of 1 gives
            ' EnableSsl False, and 2 gives True.
            intSsl = mSegSmtp
            ' Only a value of 1 turns SSL off. Zero and any other value turn it on.
            Select Case intSsl
                ' Case 0 and Case Else give the same result, so the whole Select amounts to bolSsl
                ' = (intSsl <> 1).
                Case 0 : bolSsl = True
                Case 1 : bolSsl = False
                Case Else : bolSsl = True
            End Select


            ' This Try wraps the client setup, message building and send. A malformed sender
            ' address, for example, ends the method here with bolInter still False.
            Try


                ' The client is configured only from values held outside this method. None of them
                ' is checked here, so a bad setting shows up as an exception later.
                objSmtp = New SmtpClient
                objEmail = New MailMessage
                ' The sender address doubles as the SMTP user name.
                objSmtp.Credentials = New System.Net.NetworkCredential(mDeEmi, mPswEmi)
                ' Setting Host and Port does not connect. A wrong host, port or SSL choice only
                ' fails inside Send, where that failure is caught.
                objSmtp.Port = mPtoSmtp
                objSmtp.Host = mSvrSmtp
                objSmtp.EnableSsl = bolSsl
                objEmail = New MailMessage

                With objEmail
                    ' MailAddress throws for an empty or malformed mDeEmi. The outer Try absorbs
                    ' it before any recipient or attachment is added.
                    .From = New MailAddress(mDeEmi)
                    ' An empty recipient makes To.Add throw. The Try opened above catches it, so
                    ' nothing is sent and no message is shown.
                    .To.Add(strEmail1)
                    ' Subject and Body share the same prefix and date and differ only in the
                    ' trailing text: mAsuEmi for the subject and mMsgEmi for the body. For
                    ' example, with mAsuEmi "Sucursal" the subject ends in the date, two spaces,
                    ' then "Sucursal".
                    .Subject = "Cobros en dólares del " & strFechaVta & "  " & mAsuEmi
                    .Body = "Cobros en dólares del " & strFechaVta & "  " & mMsgEmi
                    ' The mail is sent only when Dolares.pdf could be attached. If the file is
                    ' missing or locked, the Attachment constructor throws, the Catch swallows it,
                    ' and bolEmail stays False.
                    bolEmail = False

                    ' The PDF is expected in the same current-drive SierraDocs folder as
                    ' Correo.txt. This method does not create Dolares.pdf; it attaches whatever
                    ' file is there when this line runs.
                    strPath1 = Mid(CurDir(), 1, 2) & "\SierraDocs\Dolares.pdf"
                    Try
                        objAttachment = New Attachment(strPath1)
                        .Attachments.Add(objAttachment)
                        ' bolEmail is set only after Add succeeds, so it is True exactly when the
                        ' message carries the PDF.
                        bolEmail = True
                    Catch ex As Exception
                    End Try
                End With
                ' When bolEmail is False, nothing is sent and bolInter keeps the False assigned
                ' earlier.
                If bolEmail = True Then
                    Try
                        ' Send blocks the UI thread until the SMTP exchange finishes. Bad
                        ' credentials, a refused connection or an SSL mismatch all land in the
                        ' empty Catch and leave bolInter False.
                        objSmtp.Send(objEmail)
                        ' This is the only place bolInter becomes True, and only after Send
                        ' returns without an exception.
                        bolInter = True
                    Catch ex As Exception
                    Finally
                        ' Disposing the attachments releases the open handle on Dolares.pdf, so
                        ' the file can be rewritten afterwards. This runs whether or not the send
                        ' succeeds.
                        objEmail.Attachments.Dispose()
                        objEmail.Dispose()
                    End Try
                End If
            Catch ex As Exception
            End Try
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Runs after the form has closed. It optionally shows the logout dialog, then writes the exit
    ''' entry to the security log.
    ''' </summary>
    Private Sub frmCom_MenuPrincipal_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' mCerSes is read only after this dialog has closed and been disposed.
        Dim frmCerrarSesion As frmAvt_CerrarSesion
        ' Two beeps bracket the close handling: this one at the start and one after the form is
        ' hidden.
        Beep()

        ' The logout dialog is shown only when mMet is 0. Otherwise the log records "No".
        If mMet = 0 Then
            ' The wait cursor covers creating and showing the logout dialog and is reset as soon
            ' as the dialog is disposed.
            Cursor.Current = Cursors.WaitCursor
            frmCerrarSesion = New frmAvt_CerrarSesion
            frmCerrarSesion.ShowDialog()
            ' A form shown with ShowDialog is hidden, not disposed, when it closes, so it is
            ' disposed explicitly here.
            frmCerrarSesion.Dispose()
            Cursor.Current = Cursors.Default

            ' Defaults to "No". Only the mCerSes branch below changes it.
            strSiNo = "No"
            ' When mCerSes is 1, User.dat is deleted and the log records "Si". A failed delete,
            ' such as a missing file, is ignored and still counts as "Si".
            If mCerSes = 1 Then
                Try
                    ' Kill deletes the file at the given path. For example, a current folder of
                    ' "D:\Work" gives "D:\SierraDocs\User.dat".
                    Kill(Mid(CurDir(), 1, 2) & "\SierraDocs\User.dat")
                Catch ex As Exception
                End Try

                strSiNo = "Si"
            End If
        Else
            ' This branch handles any mMet other than 0. Both branches assign strSiNo, so it
            ' always holds "No" or "Si" before the log text is built.
            strSiNo = "No"
        End If

        ' strTipo and strActividad must be set before Registra_seguridad is called. The exit is
        ' logged only when modAccesoAutorizado is True. Example text: "Salida  -  CS:Si", with two
        ' spaces around the dash.
        If modAccesoAutorizado Then
            strTipo = "S"
            ' For example, mMet of 2 skips the dialog and gives "Salida  -  CS:No", whatever the
            ' value of mCerSes.
            strActividad = "Salida  -  CS:" & strSiNo
            Registra_seguridad()
        End If

        ' Hidden after the log entry is written.
        Me.Visible = False
        Beep()
    End Sub


    ''' <summary>
    ''' The install option is enabled only when the first character of modOpciones is "1". An empty
    ''' string disables it.
    ''' </summary>
    Private Sub Autoriza_botones()
        ' Only the first flag of modOpciones is read here. For example, "10" enables the item and
        ' "01" disables it.
        If Mid(modOpciones, 1, 1) = "1" Then
            InstalarVentasToolStripMenuItem.Enabled = True
        Else
            InstalarVentasToolStripMenuItem.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Each report handler differs only in the modRepSnc number it sets, from 1 to 31. That number
    ''' must be assigned before either report path runs.
    ''' </summary>
    Private Sub mnuRepEmp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The wait cursor is set before modRepSnc so it stays on through either report path. It is
        ' reset at the end whichever path ran.
        Cursor.Current = Cursors.WaitCursor

        modRepSnc = 1

        ' Character 2 of modVecAvt chooses the path. "1" builds and then displays the report.
        ' Anything else, including a string shorter than 2, sets up the font and then runs
        ' Crear_Reporte2.
        If Mid(modVecAvt, 2, 1) = "1" Then
            ' The two calls run back to back with no arguments, so anything Exhibe_reporte uses
            ' from Crear_Reporte has to pass through shared state such as modRepSnc.
            Crear_Reporte()
            Exhibe_reporte()
        Else
            ' Definir_Tipo_Letra is called only on this path, and always before Crear_Reporte2.
            Definir_Tipo_Letra()
            Crear_Reporte2()
        End If

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub mnuRepLoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cursor.Current = Cursors.WaitCursor

        ' modRepSnc is not reset after the report runs, so it keeps the last number set until
        ' another handler changes it.
        modRepSnc = 2

        ' For example, modVecAvt "01" takes the Crear_Reporte path. Both "10" and "1" take the
        ' Crear_Reporte2 path, because Mid returns an empty string when the start is past the end.
        If Mid(modVecAvt, 2, 1) = "1" Then
            Crear_Reporte()
            Exhibe_reporte()
        Else
            Definir_Tipo_Letra()
            Crear_Reporte2()
        End If

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub mnuRepPos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cursor.Current = Cursors.WaitCursor

        modRepSnc = 3

        If Mid(modVecAvt, 2, 1) = "1" Then
            Crear_Reporte()
            Exhibe_reporte()
        Else
            Definir_Tipo_Letra()
            Crear_Reporte2()
        End If

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub mnuRepAudCta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cursor.Current = Cursors.WaitCursor

        modRepSnc = 4

        If Mid(modVecAvt, 2, 1) = "1" Then
            Crear_Reporte()
            Exhibe_reporte()
        Else
            Definir_Tipo_Letra()
            Crear_Reporte2()
        End If

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub mnuRepAudMro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cursor.Current = Cursors.WaitCursor

        modRepSnc = 5

        If Mid(modVecAvt, 2, 1) = "1" Then
            Crear_Reporte()
            Exhibe_reporte()
        Else
            Definir_Tipo_Letra()
            Crear_Reporte2()
        End If

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub mnuRepAudCaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cursor.Current = Cursors.WaitCursor

        modRepSnc = 6

        If Mid(modVecAvt, 2, 1) = "1" Then
            Crear_Reporte()
            Exhibe_reporte()
        Else
            Definir_Tipo_Letra()
            Crear_Reporte2()
        End If

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub mnuRepAudCan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cursor.Current = Cursors.WaitCursor

        modRepSnc = 7

        If Mid(modVecAvt, 2, 1) = "1" Then
            Crear_Reporte()
            Exhibe_reporte()
        Else
            Definir_Tipo_Letra()
            Crear_Reporte2()
        End If

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub mnuRepVtaSup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cursor.Current = Cursors.WaitCursor

        modRepSnc = 8

        If Mid(modVecAvt, 2, 1) = "1" Then
            Crear_Reporte()
            Exhibe_reporte()
        Else
            Definir_Tipo_Letra()
            Crear_Reporte2()
        End If

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub mnuRepVtaCat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cursor.Current = Cursors.WaitCursor

        modRepSnc = 9

        If Mid(modVecAvt, 2, 1) = "1" Then
            Crear_Reporte()
            Exhibe_reporte()
        Else
            Definir_Tipo_Letra()
            Crear_Reporte2()
        End If

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub mnuRepVtaCaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cursor.Current = Cursors.WaitCursor

        modRepSnc = 10

        If Mid(modVecAvt, 2, 1) = "1" Then
            Crear_Reporte()
            Exhibe_reporte()
        Else
            Definir_Tipo_Letra()
            Crear_Reporte2()
        End If

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub mnuRepVtaHor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cursor.Current = Cursors.WaitCursor

        modRepSnc = 11

        If Mid(modVecAvt, 2, 1) = "1" Then
            Crear_Reporte()
            Exhibe_reporte()
        Else
            Definir_Tipo_Letra()
            Crear_Reporte2()
        End If

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub mnuRepConVta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cursor.Current = Cursors.WaitCursor

        modRepSnc = 12

        If Mid(modVecAvt, 2, 1) = "1" Then
            Crear_Reporte()
            Exhibe_reporte()
        Else
            Definir_Tipo_Letra()
            Crear_Reporte2()
        End If

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub mnuRepArqTot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cursor.Current = Cursors.WaitCursor

        modRepSnc = 13

        If Mid(modVecAvt, 2, 1) = "1" Then
            Crear_Reporte()
            Exhibe_reporte()
        Else
            Definir_Tipo_Letra()
            Crear_Reporte2()
        End If

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub mnuRepArqCaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cursor.Current = Cursors.WaitCursor

        modRepSnc = 14

        If Mid(modVecAvt, 2, 1) = "1" Then
            Crear_Reporte()
            Exhibe_reporte()
        Else
            Definir_Tipo_Letra()
            Crear_Reporte2()
        End If

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' The handlers from mnuVtaSupAnu_Click through mnuArqCajAnu2_Click set modRepSnc to 15 through
    ''' 21, in that order.
    ''' </summary>
    Private Sub mnuVtaSupAnu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cursor.Current = Cursors.WaitCursor

        modRepSnc = 15

        If Mid(modVecAvt, 2, 1) = "1" Then
            Crear_Reporte()
            Exhibe_reporte()
        Else
            Definir_Tipo_Letra()
            Crear_Reporte2()
        End If

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub mnuVtaCatAnu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cursor.Current = Cursors.WaitCursor

        ' modRepSnc and modRep are separate variables. modRepSnc 16 here is unrelated to modRep
        ' 16, which Enviar_Dolares and mnuPag91_Click set.
        modRepSnc = 16

        If Mid(modVecAvt, 2, 1) = "1" Then
            Crear_Reporte()
            Exhibe_reporte()
        Else
            Definir_Tipo_Letra()
            Crear_Reporte2()
        End If

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub mnuVtaMroAnu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cursor.Current = Cursors.WaitCursor

        modRepSnc = 17

        If Mid(modVecAvt, 2, 1) = "1" Then
            Crear_Reporte()
            Exhibe_reporte()
        Else
            Definir_Tipo_Letra()
            Crear_Reporte2()
        End If

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub mnuVtaHorAnu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cursor.Current = Cursors.WaitCursor

        modRepSnc = 18

        If Mid(modVecAvt, 2, 1) = "1" Then
            Crear_Reporte()
            Exhibe_reporte()
        Else
            Definir_Tipo_Letra()
            Crear_Reporte2()
        End If

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub mnuConVtaAnu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cursor.Current = Cursors.WaitCursor

        modRepSnc = 19

        If Mid(modVecAvt, 2, 1) = "1" Then
            Crear_Reporte()
            Exhibe_reporte()
        Else
            Definir_Tipo_Letra()
            Crear_Reporte2()
        End If

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub mnuArqCajAnu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cursor.Current = Cursors.WaitCursor

        modRepSnc = 20

        If Mid(modVecAvt, 2, 1) = "1" Then
            Crear_Reporte()
            Exhibe_reporte()
        Else
            Definir_Tipo_Letra()
            Crear_Reporte2()
        End If

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub mnuArqCajAnu2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cursor.Current = Cursors.WaitCursor

        modRepSnc = 21

        If Mid(modVecAvt, 2, 1) = "1" Then
            Crear_Reporte()
            Exhibe_reporte()
        Else
            Definir_Tipo_Letra()
            Crear_Reporte2()
        End If

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' The handlers from mnuCatPre_Click through mnuCatCon_Click set modRepSnc to 22 through 31, in
    ''' that order.
    ''' </summary>
    Private Sub mnuCatPre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cursor.Current = Cursors.WaitCursor

        modRepSnc = 22

        If Mid(modVecAvt, 2, 1) = "1" Then
            Crear_Reporte()
            Exhibe_reporte()
        Else
            Definir_Tipo_Letra()
            Crear_Reporte2()
        End If

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub mnuCatPosCon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cursor.Current = Cursors.WaitCursor

        modRepSnc = 23

        If Mid(modVecAvt, 2, 1) = "1" Then
            Crear_Reporte()
            Exhibe_reporte()
        Else
            Definir_Tipo_Letra()
            Crear_Reporte2()
        End If

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub mnuCatConEnr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cursor.Current = Cursors.WaitCursor

        modRepSnc = 24

        If Mid(modVecAvt, 2, 1) = "1" Then
            Crear_Reporte()
            Exhibe_reporte()
        Else
            Definir_Tipo_Letra()
            Crear_Reporte2()
        End If

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub mnuCatHorPre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cursor.Current = Cursors.WaitCursor

        modRepSnc = 25

        If Mid(modVecAvt, 2, 1) = "1" Then
            Crear_Reporte()
            Exhibe_reporte()
        Else
            Definir_Tipo_Letra()
            Crear_Reporte2()
        End If

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub mnuCatEntSal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cursor.Current = Cursors.WaitCursor

        modRepSnc = 26

        If Mid(modVecAvt, 2, 1) = "1" Then
            Crear_Reporte()
            Exhibe_reporte()
        Else
            Definir_Tipo_Letra()
            Crear_Reporte2()
        End If

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub mnuCatHorEmp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cursor.Current = Cursors.WaitCursor

        modRepSnc = 27

        If Mid(modVecAvt, 2, 1) = "1" Then
            Crear_Reporte()
            Exhibe_reporte()

        Else
            Definir_Tipo_Letra()
            Crear_Reporte2()
        End If

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub mnuCatEntSalEmp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cursor.Current = Cursors.WaitCursor

        modRepSnc = 28

        If Mid(modVecAvt, 2, 1) = "1" Then
            Crear_Reporte()
            Exhibe_reporte()
        Else
            Definir_Tipo_Letra()
            Crear_Reporte2()
        End If

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub mnuCatConEmp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cursor.Current = Cursors.WaitCursor

        modRepSnc = 29

        If Mid(modVecAvt, 2, 1) = "1" Then
            Crear_Reporte()
            Exhibe_reporte()
        Else
            Definir_Tipo_Letra()
            Crear_Reporte2()
        End If

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub mnuCatCreAut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cursor.Current = Cursors.WaitCursor

        modRepSnc = 30

        If Mid(modVecAvt, 2, 1) = "1" Then
            Crear_Reporte()
            Exhibe_reporte()
        Else
            Definir_Tipo_Letra()
            Crear_Reporte2()
        End If

        Cursor.Current = Cursors.Default
    End Sub


    ''' <summary>
    ''' This is the last of the 31 handlers that share the same two-path pattern and differ only in
    ''' the modRepSnc value.
    ''' </summary>
    Private Sub mnuCatCon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cursor.Current = Cursors.WaitCursor

        modRepSnc = 31

        If Mid(modVecAvt, 2, 1) = "1" Then
            Crear_Reporte()
            Exhibe_reporte()
        Else
            Definir_Tipo_Letra()
            Crear_Reporte2()
        End If

        Cursor.Current = Cursors.Default
    End Sub


    Private Sub mnuVtaEmp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VentasPorEmpresaToolStripMenuItem.Click
        ' modRep is assigned before the form instance is created, because the New expression in
        ' the argument is evaluated only when the next line runs.
        modRep = 27
        Mostrar_Consulta(New frmAvt_ConsultarVtasEmp)
    End Sub


    Private Sub mnuVtaSup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VentasPorSupercategoríaToolStripMenuItem.Click
        ' mnuVtaSup, mnuVtaCat, mnuVtaSub and mnuVtaPlu open the same frmAvt_ConsultarVtas form
        ' with modRep 1 to 4. mnuVtaMesAbr, mnuVtaMesOrd and mnuVtaHor open it with 5, 6 and 7.
        modRep = 1
        Mostrar_Consulta(New frmAvt_ConsultarVtas)
    End Sub

    Private Sub mnuVtaCat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VentasPorCategoríaToolStripMenuItem.Click
        modRep = 2
        Mostrar_Consulta(New frmAvt_ConsultarVtas)
    End Sub

    Private Sub mnuVtaSub_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VentasPorSUbcategoríaToolStripMenuItem.Click
        modRep = 3
        Mostrar_Consulta(New frmAvt_ConsultarVtas)
    End Sub

    Private Sub mnuVtaPlu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VentasPorPluToolStripMenuItem1.Click
        modRep = 4
        Mostrar_Consulta(New frmAvt_ConsultarVtas)
    End Sub


    Private Sub mnuRepRanHor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PorRangoDeHorasCuentasToolStripMenuItem.Click
        modRep = 51
        Mostrar_Consulta(New frmAvt_ConsultarVtasRangoHrs)
    End Sub

    Private Sub mnuRepConcVta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PorEmpleadoQueAbreToolStripMenuItem.Click
        ' Both concurso handlers use modRep 54 and differ only in modConc: 1 here and 2 in
        ' mnuRepConcVta2_Click. Both values are set before the form is created.
        modRep = 54 : modConc = 1
        Mostrar_Consulta(New frmAvt_ConsultarConcursoDeVentas)
    End Sub

    Private Sub mnuRepConcVta2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PorEmpleadoQueOrdenaToolStripMenuItem.Click
        modRep = 54 : modConc = 2
        Mostrar_Consulta(New frmAvt_ConsultarConcursoDeVentas)
    End Sub

    Private Sub mnuVtaMesAbr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VentasPorEmpleadoQueAbreToolStripMenuItem.Click

        ' Unlike most consultation handlers, this one does not call Mostrar_Consulta. It creates
        ' the form itself, shows it modally under a wait cursor and resets the cursor once it
        ' closes.
        Cursor.Current = Cursors.WaitCursor

        ' The same sales form is opened with modRep 5 here and 6 in mnuVtaMesOrd_Click. The value
        ' must be set before the form is created.
        modRep = 5
        Dim frmVta As New frmAvt_ConsultarVtas
        frmVta.ShowDialog()

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub mnuVtaMesOrd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VentasPorEmpleadoQueOrdenaToolStripMenuItem.Click

        Cursor.Current = Cursors.WaitCursor

        modRep = 6
        ' frmVta is local to this handler and is not used after ShowDialog returns.
        Dim frmVta As New frmAvt_ConsultarVtas
        frmVta.ShowDialog()

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub mnuVtaHor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VentasPorHoraToolStripMenuItem.Click
        modRep = 7
        Mostrar_Consulta(New frmAvt_ConsultarVtas)
    End Sub

    Private Sub mnuRepClasifContab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VentasPorClasificaciónContableToolStripMenuItem.Click
        ' Each of the following single-form consultations pairs its own form class with one modRep
        ' value: 28, 30 and 29.
        modRep = 28
        Mostrar_Consulta(New frmAvt_ConsultarVtaClasif)
    End Sub


    Private Sub mnuVtaHorario_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VentasPorHorarioToolStripMenuItem.Click
        modRep = 30
        Mostrar_Consulta(New frmAvt_ConsultarVtasHorario)
    End Sub

    Private Sub mnuVtaTipo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VentasPorTipoToolStripMenuItem.Click
        modRep = 29
        Mostrar_Consulta(New frmAvt_ConsultarVtasTipo)
    End Sub

    Private Sub mnuAudCta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AUditoríaDeCuentasToolStripMenuItem.Click
        ' frmAvt_ConsultarNota2 is opened with modRep 8, 9 and 11 through Mostrar_Consulta, and
        ' with 26 directly in mnuAudNot2_Click.
        modRep = 8
        Mostrar_Consulta(New frmAvt_ConsultarNota2)
    End Sub

    Private Sub mnuAudMes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AuditoríaPorMeseroToolStripMenuItem.Click
        modRep = 9
        Mostrar_Consulta(New frmAvt_ConsultarNota2)
    End Sub

    Private Sub mnuAudCaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AuditoríaPorCajeroToolStripMenuItem.Click
        modRep = 11
        Mostrar_Consulta(New frmAvt_ConsultarNota2)
    End Sub

    Private Sub mnuAudNot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub mnuAudNot2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AuditoríaPorNotaToolStripMenuItem.Click

        ' Like the mnuVtaMes handlers, this one shows the form itself with ShowDialog instead of
        ' passing it to Mostrar_Consulta.
        Cursor.Current = Cursors.WaitCursor

        ' modRep must be set to 26 before frmAvt_ConsultarNota2 is created.
        modRep = 26
        Dim frmVta As New frmAvt_ConsultarNota2
        frmVta.ShowDialog()

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub mnuAudCan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelacionesPorMeseroToolStripMenuItem.Click
        ' Both cancellation handlers use frmAvt_ConsultarCanc, with modRep 12 here and 13 in
        ' mnuAudCanGte_Click.
        modRep = 12
        Mostrar_Consulta(New frmAvt_ConsultarCanc)
    End Sub

    Private Sub mnuAudCanGte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelacionesPorCajeroToolStripMenuItem.Click
        modRep = 13
        Mostrar_Consulta(New frmAvt_ConsultarCanc)
    End Sub

    Private Sub mnuAudPluCan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PlusCanceladosToolStripMenuItem.Click
        ' modRep 14 is the only value passed with frmAvt_ConsultarPluCanc.
        modRep = 14
        Mostrar_Consulta(New frmAvt_ConsultarPluCanc)
    End Sub

    Private Sub mnuPagTod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TodasLasformasDePagoToolStripMenuItem.Click
        ' Every payment handler sets mTipRep to 0 before modRep, so each opens
        ' frmAvt_ConsultarPagos with mTipRep 0. The modRep values run from 15 to 21.
        mTipRep = 0
        modRep = 15
        Mostrar_Consulta(New frmAvt_ConsultarPagos)
    End Sub

    Private Sub mnuPag91_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EfectivoToolStripMenuItem.Click
        mTipRep = 0
        ' Enviar_Dolares sets the same modRep 16. It shows the form directly and minimized, and it
        ' leaves mTipRep at whatever value it already held.
        modRep = 16
        Mostrar_Consulta(New frmAvt_ConsultarPagos)
    End Sub


    Private Sub mnuPag92_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TarjetasDeCréditoToolStripMenuItem.Click
        mTipRep = 0
        modRep = 17
        Mostrar_Consulta(New frmAvt_ConsultarPagos)
    End Sub

    Private Sub mnuPag93_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CréditosToolStripMenuItem.Click
        ' modRep 18 is used only by this handler.
        mTipRep = 0
        modRep = 18
        Mostrar_Consulta(New frmAvt_ConsultarPagos)
    End Sub

    Private Sub mnuPag94_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CortesíasYDescuentosToolStripMenuItem.Click
        mTipRep = 0
        modRep = 19
        Mostrar_Consulta(New frmAvt_ConsultarPagos)
    End Sub

    Private Sub mnuPag95_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CertificadosToolStripMenuItem.Click
        mTipRep = 0
        modRep = 20
        Mostrar_Consulta(New frmAvt_ConsultarPagos)
    End Sub

    Private Sub mnuPag96_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PuntosToolStripMenuItem.Click
        ' modRep 21 is the highest value in the payment series and the last handler in this file.
        mTipRep = 0
        modRep = 21
        Mostrar_Consulta(New frmAvt_ConsultarPagos)
    End Sub


End Class
