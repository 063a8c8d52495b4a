<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAvt_ExpDls
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAvt_ExpDls))
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.lblArch = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.txtArch = New System.Windows.Forms.TextBox
        Me.btnCon = New System.Windows.Forms.Button
        Me.PicLogo = New System.Windows.Forms.PictureBox
        Me.GroupBox6.SuspendLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.lblArch)
        Me.GroupBox6.Controls.Add(Me.Label30)
        Me.GroupBox6.Controls.Add(Me.txtArch)
        Me.GroupBox6.Location = New System.Drawing.Point(67, 38)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(120, 48)
        Me.GroupBox6.TabIndex = 150
        Me.GroupBox6.TabStop = False
        '
        'lblArch
        '
        Me.lblArch.Location = New System.Drawing.Point(91, 24)
        Me.lblArch.Name = "lblArch"
        Me.lblArch.Size = New System.Drawing.Size(24, 20)
        Me.lblArch.TabIndex = 70
        Me.lblArch.Text = ".txt"
        Me.lblArch.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(3, 8)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(112, 16)
        Me.Label30.TabIndex = 4
        Me.Label30.Text = "Archivo Banco"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtArch
        '
        Me.txtArch.Location = New System.Drawing.Point(3, 24)
        Me.txtArch.MaxLength = 30
        Me.txtArch.Name = "txtArch"
        Me.txtArch.Size = New System.Drawing.Size(88, 20)
        Me.txtArch.TabIndex = 0
        Me.txtArch.Text = "20190320_01"
        '
        'btnCon
        '
        Me.btnCon.BackgroundImage = CType(resources.GetObject("btnCon.BackgroundImage"), System.Drawing.Image)
        Me.btnCon.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnCon.Location = New System.Drawing.Point(143, 118)
        Me.btnCon.Name = "btnCon"
        Me.btnCon.Size = New System.Drawing.Size(88, 41)
        Me.btnCon.TabIndex = 152
        Me.btnCon.Text = "Continuar..."
        Me.btnCon.UseVisualStyleBackColor = True
        '
        'PicLogo
        '
        Me.PicLogo.Image = CType(resources.GetObject("PicLogo.Image"), System.Drawing.Image)
        Me.PicLogo.Location = New System.Drawing.Point(12, 137)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(52, 22)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogo.TabIndex = 214
        Me.PicLogo.TabStop = False
        '
        'frmAvt_ExpDls
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(243, 171)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.btnCon)
        Me.Controls.Add(Me.GroupBox6)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAvt_ExpDls"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Archivo de Exportación"
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents lblArch As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents txtArch As System.Windows.Forms.TextBox
    Friend WithEvents btnCon As System.Windows.Forms.Button
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
End Class
