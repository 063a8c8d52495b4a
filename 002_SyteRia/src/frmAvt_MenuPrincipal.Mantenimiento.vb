Imports System.Data.SqlClient

' Handlers of the menu items that have no method in the menu's other files: the SMTP settings, the
' cancellation reasons and the location lookup under "Acceso directo".
Partial Public Class frmAvt_MenuPrincipal
    Inherits System.Windows.Forms.Form

    Private Sub AltaDeServidorSmtpEmisorYMToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AltaDeServidorSmtpEmisorYMToolStripMenuItem.Click
        Mostrar_Consulta(New frmAvt_AltaSmtp)
    End Sub

    Private Sub EnsajeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnsajeToolStripMenuItem.Click
        Alta_Motivos()
    End Sub

    Private Sub ConsultarLocalizacionesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultarLocalizacionesToolStripMenuItem.Click
        Mostrar_Consulta(New frmAvt_ConsultaLoc)
    End Sub

    ''' <summary>
    ''' Writes the nine cancellation reasons, keys 1 to 9, as 001's and 003's Alta_Motivos do, but only
    ''' into an AvtMoc that holds none yet, so each reason stands once; the message says which.
    ''' </summary>
    Private Sub Alta_Motivos()
        cnnBDAvtMoc.ConnectionString = modstrcnnBDAvt
        cnnBDAvtMoc.Open()
        cmdDatos = New SqlCommand("SELECT COUNT(*) FROM AvtMoc", cnnBDAvtMoc)
        If CInt(cmdDatos.ExecuteScalar()) > 0 Then
            cnnBDAvtMoc.Close()
            MessageBox.Show("Los motivos de cancelación ya están dados de alta.", "Alta motivos de cancelación", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        intI = 1
        Do While intI <= 9
            Select Case intI
                Case 1 : strDes = "COMIDA FRIA"
                Case 2 : strDes = "MAL SERVICIO"
                Case 3 : strDes = "QUEMADO"
                Case 4 : strDes = "CRUDO"
                Case 5 : strDes = "TIEMPO DE ESPERA"
                Case 6 : strDes = "ERROR DE MESERO"
                Case 7 : strDes = "CUENTA EQUIVOCADA"
                Case 8 : strDes = "CAMBIO DE MESA"
                Case 9 : strDes = "NO GUSTO"
            End Select
            Try
                strDatos = "INSERT INTO AvtMoc VALUES (" & PreparaStr(intI.ToString) & "," & PreparaStr(strDes) & ")"
                Actualiza_datosMoc()
            Catch ex2 As Exception
                MessageBox.Show(ex2.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
            intI += 1
        Loop
        cnnBDAvtMoc.Close()
        MessageBox.Show("Motivos de cancelación dados de alta.", "Alta motivos de cancelación", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub Actualiza_datosMoc()
        cmdDatos = New SqlCommand(strDatos, cnnBDAvtMoc)
        cmdDatos.ExecuteNonQuery()
    End Sub
End Class
