Imports System.Data.SqlClient

' Alta de servidor smtp, emisor y mensaje: los valores que Leer_Parametros lee de AvtPrm (columnas 18 a 25).
' Guardar los escribe en el registro '0001' y los deja en mSvrSmtp…mMsgEmi, con lo que el correo del
' sistema los usa desde ese momento.
Public Class frmAvt_AltaSmtp
    Inherits System.Windows.Forms.Form
    Friend WithEvents ToolStrip1 As New ToolStrip With {.Name = "ToolStrip1"}
    Friend WithEvents GuardarToolStripButton As New ToolStripButton("&Guardar") With {.Name = "GuardarToolStripButton"}
    ''' <summary>
    ''' The MaxLength values limit what the user can type. Clave and Seguridad each take a single
    ''' character, and Puerto takes at most five.
    ''' </summary>
    Friend txtSvr As New TextBox With {.Name = "txtSvr", .MaxLength = 40}, txtCve As New TextBox With {.Name = "txtCve", .MaxLength = 1}
    Friend txtSeg As New TextBox With {.Name = "txtSeg", .MaxLength = 1}, txtPto As New TextBox With {.Name = "txtPto", .MaxLength = 5}
    Friend txtDe As New TextBox With {.Name = "txtDe", .MaxLength = 80}, txtPsw As New TextBox With {.Name = "txtPsw", .MaxLength = 20, .PasswordChar = "*"c}
    Friend txtAsu As New TextBox With {.Name = "txtAsu", .MaxLength = 80}, txtMsg As New TextBox With {.Name = "txtMsg", .Multiline = True, .Height = 60}
    Dim cnnBDAvt As New SqlConnection
    Dim cmdPrm As New SqlCommand
    ''' <summary>
    ''' This is the key of the one AvtPrm row that Guardar updates. It is fixed at "0001".
    ''' </summary>
    Dim strClavePrm As String = "0001"

    Public Sub New()
        Me.Text = "Alta de servidor smtp, emisor y mensaje"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.ClientSize = New Size(460, 330)
        ToolStrip1.Items.Add(GuardarToolStripButton)
        ' The loop pairs strEtiquetas and txtCampos by index 0 to 7, so both arrays must keep the
        ' same order and length. Adding a field means extending both arrays and the loop bound.
        Dim strEtiquetas() As String = {"Servidor smtp", "Clave", "Seguridad (0 = SSL)", "Puerto", "Emisor", "Contraseña", "Asunto", "Mensaje"}
        Dim txtCampos() As TextBox = {txtSvr, txtCve, txtSeg, txtPto, txtDe, txtPsw, txtAsu, txtMsg}
        For intI As Integer = 0 To 7
            ' Each label sits 3 pixels below its box. For example, row 7 (Mensaje) puts its box at
            ' y = 40 + 7 * 30 = 250 and its label at 253.
            Me.Controls.Add(New Label With {.Text = strEtiquetas(intI), .Location = New Point(10, 43 + intI * 30), .AutoSize = True})
            txtCampos(intI).Location = New Point(140, 40 + intI * 30) : txtCampos(intI).Width = 300
            Me.Controls.Add(txtCampos(intI))
        Next
        Me.Controls.Add(ToolStrip1)
    End Sub

    Private Sub frmAvt_AltaSmtp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The boxes are filled from the module-level values in effect, not from a fresh read of
        ' AvtPrm.
        txtSvr.Text = mSvrSmtp : txtCve.Text = mCveSmtp : txtSeg.Text = mSegSmtp : txtPto.Text = mPtoSmtp
        txtDe.Text = mDeEmi : txtPsw.Text = mPswEmi : txtAsu.Text = mAsuEmi : txtMsg.Text = mMsgEmi
        Me.CenterToScreen()
    End Sub

    Private Sub GuardarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarToolStripButton.Click
        Try
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()
            ' The statement is parameterized and targets only the row whose key is strClavePrm.
            ' The affected-row count from ExecuteNonQuery is not checked.
            cmdPrm = New SqlCommand("UPDATE AvtPrm SET AvtPrm_SvrSmtp = @Svr, AvtPrm_CveSmtp = @Cve, AvtPrm_SegSmtp = @Seg, " & _
                "AvtPrm_PtoSmtp = @Pto, AvtPrm_DeEmi = @De, AvtPrm_PswEmi = @Psw, AvtPrm_AsuEmi = @Asu, AvtPrm_MsgEmi = @Msg " & _
                "WHERE AvtPrm_Cve = @Prm", cnnBDAvt)
            ' Every value is trimmed before saving. The module values at the end hold the same
            ' trimmed text, so memory and table agree.
            cmdPrm.Parameters.AddWithValue("@Svr", txtSvr.Text.Trim)
            cmdPrm.Parameters.AddWithValue("@Cve", txtCve.Text.Trim)
            cmdPrm.Parameters.AddWithValue("@Seg", txtSeg.Text.Trim)
            cmdPrm.Parameters.AddWithValue("@Pto", txtPto.Text.Trim)
            cmdPrm.Parameters.AddWithValue("@De", txtDe.Text.Trim)
            cmdPrm.Parameters.AddWithValue("@Psw", txtPsw.Text.Trim)
            cmdPrm.Parameters.AddWithValue("@Asu", txtAsu.Text.Trim)
            cmdPrm.Parameters.AddWithValue("@Msg", txtMsg.Text.Trim)
            cmdPrm.Parameters.AddWithValue("@Prm", strClavePrm)
            cmdPrm.ExecuteNonQuery()
            ' These lines run only after ExecuteNonQuery returns without an exception. If it
            ' throws, Catch skips them and the previous settings stay in effect.
            mSvrSmtp = txtSvr.Text.Trim : mCveSmtp = txtCve.Text.Trim : mSegSmtp = txtSeg.Text.Trim : mPtoSmtp = txtPto.Text.Trim
            mDeEmi = txtDe.Text.Trim : mPswEmi = txtPsw.Text.Trim : mAsuEmi = txtAsu.Text.Trim : mMsgEmi = txtMsg.Text.Trim
            ' Type "M" and this activity text are set right before Registra_seguridad is called.
            strTipo = "M"
            strActividad = "Modificación: Servidor smtp, emisor y mensaje."
            Registra_seguridad()
            ' The form closes only on success. After an error it stays open with the typed values
            ' so the user can retry.
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Finally runs on both paths. The connection is only closed, not disposed, and is set
            ' up again from modstrcnnBDAvt on the next Guardar.
            cmdPrm.Dispose()
            cnnBDAvt.Close()
        End Try
    End Sub
End Class
