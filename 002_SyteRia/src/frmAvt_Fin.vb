''' <summary>
''' Closes itself after a run of timer ticks, or at once when the user clicks its labels, pictures
''' or group boxes or presses a key. Loading starts the timer, and each tick advances the counter.
''' </summary>
Public Class frmAvt_Fin

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Counts ticks since loading. It is only ever increased, so the timed close happens once.
    ''' </summary>
    Private intI As Integer = 0
    '
    Private Sub frmCom_Fin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Timer1.Enabled = True
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        intI = intI + 1
        ' The tick count is compared with the interval in milliseconds. With an interval of 100,
        ' the form closes on tick 101, about 10.1 seconds after loading.
        If intI > Timer1.Interval Then
            Timer1.Enabled = False
            Me.Close()
        End If
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click
        Me.Close()
    End Sub

    Private Sub PicSierra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PicSierra.Click
        Me.Close()
    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click
        Me.Close()
    End Sub

    Private Sub PicLogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PicLogo.Click
        Me.Close()
    End Sub

    Private Sub GroupBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Click
        Me.Close()
    End Sub

    Private Sub GroupBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox2.Click
        Me.Close()
    End Sub

    Private Sub frmRfc_Fin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Me.Close()
    End Sub
End Class
