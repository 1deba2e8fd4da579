<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXChangePasswordForm
    Inherits CCCbaseForm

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
        Me.components = New System.ComponentModel.Container()
        Me.btnCancel = New Janus.Windows.EditControls.UIButton()
        Me.btnOK = New Janus.Windows.EditControls.UIButton()
        Me.txtPassword = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.PasswordLabel = New System.Windows.Forms.Label()
        Me.txtNewPassword = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtNewPasswordConfirm = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.pnlOldPassword = New System.Windows.Forms.Panel()
        Me.pnlNewPassword = New System.Windows.Forms.Panel()
        Me.FensalixPasswordStrengthMeter1 = New FENSALIXPasswordStrengthMeter()
        Me.lblPasswordLimits = New System.Windows.Forms.Label()
        Me.pnlPasswordLimits = New System.Windows.Forms.Panel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlOldPassword.SuspendLayout()
        Me.pnlNewPassword.SuspendLayout()
        Me.pnlPasswordLimits.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(310, 261)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 32)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.ToolTipText = "Cancel the changes and close form"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(208, 261)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 32)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "&OK"
        Me.btnOK.ToolTipText = "Confirm change password"
        '
        'txtPassword
        '
        Me.txtPassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPassword.Location = New System.Drawing.Point(140, 6)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(264, 21)
        Me.txtPassword.TabIndex = 1
        '
        'PasswordLabel
        '
        Me.PasswordLabel.AutoSize = True
        Me.PasswordLabel.Location = New System.Drawing.Point(3, 10)
        Me.PasswordLabel.Name = "PasswordLabel"
        Me.PasswordLabel.Size = New System.Drawing.Size(97, 13)
        Me.PasswordLabel.TabIndex = 0
        Me.PasswordLabel.Text = "Current &Password:"
        Me.PasswordLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtNewPassword
        '
        Me.txtNewPassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNewPassword.Location = New System.Drawing.Point(140, 7)
        Me.txtNewPassword.Name = "txtNewPassword"
        Me.txtNewPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtNewPassword.Size = New System.Drawing.Size(265, 21)
        Me.txtNewPassword.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(81, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "New Password:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtNewPasswordConfirm
        '
        Me.txtNewPasswordConfirm.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNewPasswordConfirm.Location = New System.Drawing.Point(140, 34)
        Me.txtNewPasswordConfirm.Name = "txtNewPasswordConfirm"
        Me.txtNewPasswordConfirm.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtNewPasswordConfirm.Size = New System.Drawing.Size(265, 21)
        Me.txtNewPasswordConfirm.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(121, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Confirm New Password:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMessage
        '
        Me.lblMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMessage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMessage.Location = New System.Drawing.Point(3, 3)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(403, 30)
        Me.lblMessage.TabIndex = 0
        Me.lblMessage.Text = "Please enter your old password and also a new password..." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'pnlOldPassword
        '
        Me.pnlOldPassword.Controls.Add(Me.txtPassword)
        Me.pnlOldPassword.Controls.Add(Me.PasswordLabel)
        Me.pnlOldPassword.Location = New System.Drawing.Point(1, 36)
        Me.pnlOldPassword.Name = "pnlOldPassword"
        Me.pnlOldPassword.Size = New System.Drawing.Size(405, 35)
        Me.pnlOldPassword.TabIndex = 1
        '
        'pnlNewPassword
        '
        Me.pnlNewPassword.Controls.Add(Me.FensalixPasswordStrengthMeter1)
        Me.pnlNewPassword.Controls.Add(Me.txtNewPassword)
        Me.pnlNewPassword.Controls.Add(Me.Label1)
        Me.pnlNewPassword.Controls.Add(Me.txtNewPasswordConfirm)
        Me.pnlNewPassword.Controls.Add(Me.Label2)
        Me.pnlNewPassword.Location = New System.Drawing.Point(1, 76)
        Me.pnlNewPassword.Name = "pnlNewPassword"
        Me.pnlNewPassword.Size = New System.Drawing.Size(405, 128)
        Me.pnlNewPassword.TabIndex = 2
        '
        'FensalixPasswordStrengthMeter1
        '
        Me.FensalixPasswordStrengthMeter1.Location = New System.Drawing.Point(9, 71)
        Me.FensalixPasswordStrengthMeter1.Name = "FensalixPasswordStrengthMeter1"
        Me.FensalixPasswordStrengthMeter1.Password = ""
        Me.FensalixPasswordStrengthMeter1.Size = New System.Drawing.Size(390, 50)
        Me.FensalixPasswordStrengthMeter1.TabIndex = 4
        Me.FensalixPasswordStrengthMeter1.Username = ""
        '
        'lblPasswordLimits
        '
        Me.lblPasswordLimits.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPasswordLimits.AutoEllipsis = True
        Me.lblPasswordLimits.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPasswordLimits.Location = New System.Drawing.Point(4, 7)
        Me.lblPasswordLimits.Name = "lblPasswordLimits"
        Me.lblPasswordLimits.Size = New System.Drawing.Size(398, 37)
        Me.lblPasswordLimits.TabIndex = 5
        Me.lblPasswordLimits.Text = "Password Limits"
        '
        'pnlPasswordLimits
        '
        Me.pnlPasswordLimits.Controls.Add(Me.lblPasswordLimits)
        Me.pnlPasswordLimits.Location = New System.Drawing.Point(1, 207)
        Me.pnlPasswordLimits.Name = "pnlPasswordLimits"
        Me.pnlPasswordLimits.Size = New System.Drawing.Size(405, 51)
        Me.pnlPasswordLimits.TabIndex = 6
        '
        'FENSALIXChangePasswordForm
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(411, 299)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlPasswordLimits)
        Me.Controls.Add(Me.pnlOldPassword)
        Me.Controls.Add(Me.pnlNewPassword)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FENSALIXChangePasswordForm"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Change Password"
        Me.pnlOldPassword.ResumeLayout(False)
        Me.pnlOldPassword.PerformLayout()
        Me.pnlNewPassword.ResumeLayout(False)
        Me.pnlNewPassword.PerformLayout()
        Me.pnlPasswordLimits.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCancel As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnOK As Janus.Windows.EditControls.UIButton
    Friend WithEvents txtPassword As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents PasswordLabel As System.Windows.Forms.Label
    Friend WithEvents txtNewPassword As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtNewPasswordConfirm As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents pnlOldPassword As System.Windows.Forms.Panel
    Friend WithEvents pnlNewPassword As System.Windows.Forms.Panel
    Friend WithEvents FensalixPasswordStrengthMeter1 As FENSALIXPasswordStrengthMeter
    Friend WithEvents lblPasswordLimits As System.Windows.Forms.Label
    Friend WithEvents pnlPasswordLimits As System.Windows.Forms.Panel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

End Class
