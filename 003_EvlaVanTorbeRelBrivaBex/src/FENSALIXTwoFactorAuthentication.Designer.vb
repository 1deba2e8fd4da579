<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXTwoFactorAuthentication
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LogoPictureBox = New System.Windows.Forms.PictureBox()
        Me.AuthenticationLabel = New System.Windows.Forms.Label()
        Me.btnVerify = New Janus.Windows.EditControls.UIButton()
        Me.txtAuthenticationCode = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnCancel = New Janus.Windows.EditControls.UIButton()
        Me.lblResend = New System.Windows.Forms.LinkLabel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'LogoPictureBox
        '
        Me.LogoPictureBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LogoPictureBox.Image = My.Resources.Resources.advanced_login
        Me.LogoPictureBox.Location = New System.Drawing.Point(0, 0)
        Me.LogoPictureBox.Margin = New System.Windows.Forms.Padding(0)
        Me.LogoPictureBox.Name = "LogoPictureBox"
        Me.LogoPictureBox.Size = New System.Drawing.Size(165, 135)
        Me.LogoPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.LogoPictureBox.TabIndex = 0
        Me.LogoPictureBox.TabStop = False
        '
        'AuthenticationLabel
        '
        Me.AuthenticationLabel.AutoSize = True
        Me.AuthenticationLabel.Location = New System.Drawing.Point(8, 34)
        Me.AuthenticationLabel.Name = "AuthenticationLabel"
        Me.AuthenticationLabel.Size = New System.Drawing.Size(88, 13)
        Me.AuthenticationLabel.TabIndex = 2
        Me.AuthenticationLabel.Text = "&Verification Code"
        Me.AuthenticationLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnVerify
        '
        Me.btnVerify.Location = New System.Drawing.Point(21, 91)
        Me.btnVerify.Name = "btnVerify"
        Me.btnVerify.Size = New System.Drawing.Size(96, 32)
        Me.btnVerify.TabIndex = 4
        Me.btnVerify.Text = "&Verify"
        Me.btnVerify.ToolTipText = "Log in to the Application with the username and password."
        '
        'txtAuthenticationCode
        '
        Me.txtAuthenticationCode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAuthenticationCode.Location = New System.Drawing.Point(11, 50)
        Me.txtAuthenticationCode.Name = "txtAuthenticationCode"
        Me.txtAuthenticationCode.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtAuthenticationCode.Size = New System.Drawing.Size(219, 21)
        Me.txtAuthenticationCode.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Location = New System.Drawing.Point(164, -1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(1, 136)
        Me.Label1.TabIndex = 6
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.lblResend)
        Me.Panel1.Controls.Add(Me.AuthenticationLabel)
        Me.Panel1.Controls.Add(Me.btnVerify)
        Me.Panel1.Controls.Add(Me.txtAuthenticationCode)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(165, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(236, 135)
        Me.Panel1.TabIndex = 7
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(123, 91)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 32)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.ToolTipText = "Log in to the Application with the username and password."
        '
        'lblResend
        '
        Me.lblResend.AutoSize = True
        Me.lblResend.Location = New System.Drawing.Point(38, 74)
        Me.lblResend.Name = "lblResend"
        Me.lblResend.Size = New System.Drawing.Size(127, 13)
        Me.lblResend.TabIndex = 5
        Me.lblResend.TabStop = True
        Me.lblResend.Text = "Resend Verification Code"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.LogoPictureBox)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(165, 135)
        Me.Panel2.TabIndex = 8
        '
        'FENSALIXTwoFactorAuthentication
        '
        Me.AcceptButton = Me.btnVerify
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(401, 135)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FENSALIXTwoFactorAuthentication"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Code Verification Form"
        Me.TopMost = True
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents LogoPictureBox As System.Windows.Forms.PictureBox
    Public WithEvents AuthenticationLabel As Label
    Public WithEvents btnVerify As Janus.Windows.EditControls.UIButton
    Public WithEvents txtAuthenticationCode As Janus.Windows.GridEX.EditControls.EditBox
    Public WithEvents Label1 As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents lblResend As LinkLabel
    Public WithEvents btnCancel As Janus.Windows.EditControls.UIButton
End Class
