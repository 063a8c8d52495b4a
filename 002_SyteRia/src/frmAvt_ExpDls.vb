Public Class frmAvt_ExpDls

    'This call is required by the Windows Form Designer.
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub frmAvt_ExpDls_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Select Case mintBco
            Case 0
                ' yyyyMMdd plus "_01", the same shape as the designer default text.
                mArchExpDls = modDatVenta.Year.ToString & Format(modDatVenta.Month, "00").ToString & Format(modDatVenta.Day, "00").ToString & "_01"
            Case 1
                ' Issuer, then today as ddMMyyyy: day 5, month 3 give "0503" before the year.
                ' Other mintBco values keep the previous name.
                mArchExpDls = mEmi & Format(Now.Day, "00").ToString & Format(Now.Month, "00").ToString & Now.Year.ToString
        End Select

        txtArch.Text = mArchExpDls
        '----------------------------
        'Proc. para hacer el resize
        Dim rs As New claseResizeForm
        rs.ResizeForm(Me, mWidht, mHeight)
        'Esta instrucción es para centrar el formulario
        Me.CenterToScreen()

        '
        '--------------------------
        Dim lsConLogo As New claseLogoSierra
        lsConLogo.clase_ExhibeLogo()


        ' Logo or icon failures are ignored, and the designer images stay.
        Try 'IMAGEN
            PicLogo.Image = lsConLogo.clase_picLogo1c
        Catch ex As Exception

        End Try
        Try
            Me.Icon = lsConLogo.clase_icon
        Catch ex As Exception

        End Try
        '--------------------------
    End Sub

    Private Sub btnCon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCon.Click
        Try
            ' Name without the ".txt" shown beside the box.
            mArchExpDls = txtArch.Text.Trim
        Catch ex As Exception
            mArchExpDls = mEmi & Format(Now.Day, "00").ToString & Format(Now.Month, "00").ToString & Now.Year.ToString
        End Try


        Me.Close()
    End Sub
End Class
