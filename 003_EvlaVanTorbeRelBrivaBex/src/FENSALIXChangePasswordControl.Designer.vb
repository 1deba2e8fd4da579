<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXChangePasswordControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.lblCurrentyPassword = New System.Windows.Forms.Label()
        Me.txtPassword2 = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.txtCurrentPassword = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.lblConfirmNewPassword = New System.Windows.Forms.Label()
        Me.prgPasswordStrength = New System.Windows.Forms.ProgressBar()
        Me.txtPassword1 = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.lblNewPassword = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblCurrentyPassword
        '
        Me.lblCurrentyPassword.AutoSize = True
        Me.lblCurrentyPassword.Location = New System.Drawing.Point(6, 6)
        Me.lblCurrentyPassword.Name = "lblCurrentyPassword"
        Me.lblCurrentyPassword.Size = New System.Drawing.Size(93, 13)
        Me.lblCurrentyPassword.TabIndex = 9
        Me.lblCurrentyPassword.Text = "Current Password:"
        '
        'txtPassword2
        '
        Me.txtPassword2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPassword2.Location = New System.Drawing.Point(105, 74)
        Me.txtPassword2.Name = "txtPassword2"
        Me.txtPassword2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword2.Size = New System.Drawing.Size(241, 20)
        Me.txtPassword2.TabIndex = 14
        '
        'txtCurrentPassword
        '
        Me.txtCurrentPassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCurrentPassword.Location = New System.Drawing.Point(105, 3)
        Me.txtCurrentPassword.Name = "txtCurrentPassword"
        Me.txtCurrentPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtCurrentPassword.Size = New System.Drawing.Size(241, 20)
        Me.txtCurrentPassword.TabIndex = 12
        '
        'lblConfirmNewPassword
        '
        Me.lblConfirmNewPassword.AutoSize = True
        Me.lblConfirmNewPassword.Location = New System.Drawing.Point(6, 77)
        Me.lblConfirmNewPassword.Name = "lblConfirmNewPassword"
        Me.lblConfirmNewPassword.Size = New System.Drawing.Size(94, 13)
        Me.lblConfirmNewPassword.TabIndex = 10
        Me.lblConfirmNewPassword.Text = "Confirm Password:"
        '
        'prgPasswordStrength
        '
        Me.prgPasswordStrength.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.prgPasswordStrength.ForeColor = System.Drawing.Color.Orange
        Me.prgPasswordStrength.Location = New System.Drawing.Point(105, 55)
        Me.prgPasswordStrength.Name = "prgPasswordStrength"
        Me.prgPasswordStrength.Size = New System.Drawing.Size(241, 13)
        Me.prgPasswordStrength.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.prgPasswordStrength.TabIndex = 11
        Me.prgPasswordStrength.Value = 50
        '
        'txtPassword1
        '
        Me.txtPassword1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPassword1.Location = New System.Drawing.Point(105, 29)
        Me.txtPassword1.Name = "txtPassword1"
        Me.txtPassword1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword1.Size = New System.Drawing.Size(241, 20)
        Me.txtPassword1.TabIndex = 13
        '
        'lblNewPassword
        '
        Me.lblNewPassword.AutoSize = True
        Me.lblNewPassword.Location = New System.Drawing.Point(6, 32)
        Me.lblNewPassword.Name = "lblNewPassword"
        Me.lblNewPassword.Size = New System.Drawing.Size(81, 13)
        Me.lblNewPassword.TabIndex = 8
        Me.lblNewPassword.Text = "New Password:"
        '
        'FENSALIXChangePasswordControl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.lblCurrentyPassword)
        Me.Controls.Add(Me.txtPassword2)
        Me.Controls.Add(Me.txtCurrentPassword)
        Me.Controls.Add(Me.lblConfirmNewPassword)
        Me.Controls.Add(Me.prgPasswordStrength)
        Me.Controls.Add(Me.txtPassword1)
        Me.Controls.Add(Me.lblNewPassword)
        Me.Name = "FENSALIXChangePasswordControl"
        Me.Size = New System.Drawing.Size(349, 103)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblCurrentyPassword As System.Windows.Forms.Label
    Friend WithEvents txtPassword2 As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents txtCurrentPassword As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents lblConfirmNewPassword As System.Windows.Forms.Label
    Friend WithEvents prgPasswordStrength As System.Windows.Forms.ProgressBar
    Friend WithEvents txtPassword1 As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents lblNewPassword As System.Windows.Forms.Label

End Class
