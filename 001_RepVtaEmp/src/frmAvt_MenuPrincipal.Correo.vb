Imports System.Net.Mail

Namespace RepVtaEmp
' El arranque sin operador de RepVtaEmp y el envío de sus reportes por correo.
Partial Public Class frmAvt_MenuPrincipal
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Modo sin operador (mMet 1), número de sistema, carpetas (del archivo de configuración Avt.cfg) y archivos.
    ''' </summary>
    Private Sub Leer_Opc()
        mMet = 1
        modSistema = 1
        strClave = "0001"
        strPathDocs = Mid(CurDir(), 1, 2) & "\SierraDocs"
        strDirSie = Leer_Config("DirSie")
        strDirUti = Leer_Config("DirUti")
        strDirUtiSs = Leer_Config("DirUtiSs")
        mSvr = Leer_Config("Svr")
        modPathImag = strPathDocs & "\Imag"
        modPathLics = Mid(CurDir(), 1, 2) & "\WinLic"
        mstrPathAvt = Mid(CurDir(), 1, 2) & "\TrfAvt"
        ' Los archivos del punto de venta y sus carpetas, como en frmAvt_InstVenta.
        strPosb = "POS-B"
        strSales = "SALES"
        strOrder1 = "ORDER1.QUE"
        strCarpReport = Mid(CurDir(), 1, 2) & "\Report"
        strPathPos = Mid(CurDir(), 1, 2) & "\POS"
    End Sub

    ''' <summary>
    ''' Envía el PDF que la ventana de reportes acaba de exportar (mArchPdf) a los correos de la localización
    ''' (mEma..mEma5, copia a mCC..mCC3) por el servidor SMTP de los parámetros. Como en Enviar_Dolares, un
    ''' error no se muestra: bolInter queda en True sólo si se envió.
    ''' </summary>
    Private Sub Enviar_Email()
        bolInter = False
        Try
            Dim objSmtp As New SmtpClient(mSvrSmtp, CInt(mPtoSmtp))
            objSmtp.Credentials = New System.Net.NetworkCredential(mDeEmi, mPswEmi)
            ' Sólo 1 quita el SSL, como en Enviar_Dolares.
            objSmtp.EnableSsl = (mSegSmtp <> "1")
            Using objEmail As New MailMessage
                objEmail.From = New MailAddress(mDeEmi)
                For Each strEma In {mEma, mEma1, mEma2, mEma3, mEma4, mEma5}
                    If Trim(strEma) <> "" Then objEmail.To.Add(strEma.Trim)
                Next
                For Each strEma In {mCC, mCC1, mCC2, mCC3}
                    If Trim(strEma) <> "" Then objEmail.CC.Add(strEma.Trim)
                Next
                objEmail.Subject = IO.Path.GetFileNameWithoutExtension(mArchPdf) & "  " & mAsuEmi
                objEmail.Body = modNomLoc & "  " & modDatVenta.ToShortDateString & "  " & mMsgEmi
                objEmail.Attachments.Add(New Attachment(mArchPdf))
                objSmtp.Send(objEmail)
            End Using
            bolInter = True
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Actualiza_datosMoc()
        Try
            cmdDatos = New SqlClient.SqlCommand(strDatos, cnnBDAvtMoc)
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
        Finally
        End Try
    End Sub
End Class
End Namespace
