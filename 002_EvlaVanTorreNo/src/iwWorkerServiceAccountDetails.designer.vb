<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class iwWorkerServiceAccountDetails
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
        Me.lblStartWarning = New System.Windows.Forms.Label()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.lblStartService = New System.Windows.Forms.Label()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.lblUserName = New System.Windows.Forms.Label()
        Me.optUser = New iwRadioButton()
        Me.optLocalSystem = New iwRadioButton()
        Me.chkStartService = New iwCheckBox()
        Me.txtPassword = New iwTextBox()
        Me.lblLogOnAs = New iwLabel()
        Me.txtUserName = New iwTextBox()
        Me.SuspendLayout()
        '
        'lblStartWarning
        '
        Me.lblStartWarning.AutoSize = True
        Me.lblStartWarning.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStartWarning.Location = New System.Drawing.Point(211, 119)
        Me.lblStartWarning.Name = "lblStartWarning"
        Me.lblStartWarning.Size = New System.Drawing.Size(384, 13)
        Me.lblStartWarning.TabIndex = 10
        Me.lblStartWarning.Text = "IMPORTANT: You must manually start the service after the install has finished."
        '
        'lblInfo
        '
        Me.lblInfo.AutoSize = True
        Me.lblInfo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.Location = New System.Drawing.Point(427, 62)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(166, 13)
        Me.lblInfo.TabIndex = 5
        Me.lblInfo.Text = "For example 'DOMAIN\Username'"
        '
        'lblStartService
        '
        Me.lblStartService.AutoSize = True
        Me.lblStartService.Location = New System.Drawing.Point(38, 119)
        Me.lblStartService.Name = "lblStartService"
        Me.lblStartService.Size = New System.Drawing.Size(126, 13)
        Me.lblStartService.TabIndex = 8
        Me.lblStartService.Text = "Start Service After Install:"
        '
        'lblPassword
        '
        Me.lblPassword.AutoSize = True
        Me.lblPassword.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPassword.Location = New System.Drawing.Point(189, 89)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(57, 13)
        Me.lblPassword.TabIndex = 6
        Me.lblPassword.Text = "Password:"
        '
        'lblUserName
        '
        Me.lblUserName.AutoSize = True
        Me.lblUserName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserName.Location = New System.Drawing.Point(189, 61)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(59, 13)
        Me.lblUserName.TabIndex = 3
        Me.lblUserName.Text = "Username:"
        '
        'optUser
        '
        Me.optUser.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optUser.FriendlyName = ""
        Me.optUser.InstallVar = "$UseThisAccount"
        Me.optUser.Location = New System.Drawing.Point(41, 55)
        Me.optUser.Name = "optUser"
        Me.optUser.Size = New System.Drawing.Size(128, 23)
        Me.optUser.TabIndex = 2
        Me.optUser.Text = "Use This Account:"
        '
        'optLocalSystem
        '
        Me.optLocalSystem.Checked = True
        Me.optLocalSystem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optLocalSystem.FriendlyName = ""
        Me.optLocalSystem.InstallVar = "$UseLocalSystem"
        Me.optLocalSystem.Location = New System.Drawing.Point(41, 26)
        Me.optLocalSystem.Name = "optLocalSystem"
        Me.optLocalSystem.Size = New System.Drawing.Size(166, 23)
        Me.optLocalSystem.TabIndex = 1
        Me.optLocalSystem.TabStop = True
        Me.optLocalSystem.Text = "Use Local System Account"
        '
        'chkStartService
        '
        Me.chkStartService.Checked = True
        Me.chkStartService.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkStartService.FriendlyName = "Start Service After Install"
        Me.chkStartService.InstallVar = "$StartService"
        Me.chkStartService.Location = New System.Drawing.Point(192, 114)
        Me.chkStartService.Name = "chkStartService"
        Me.chkStartService.Size = New System.Drawing.Size(15, 23)
        Me.chkStartService.TabIndex = 9
        '
        'txtPassword
        '
        Me.txtPassword.Enabled = False
        Me.txtPassword.FriendlyName = "Password"
        Me.txtPassword.InstallVar = "$ServicePassword"
        Me.txtPassword.IsRequired = False
        Me.txtPassword.Location = New System.Drawing.Point(267, 85)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(154, 20)
        Me.txtPassword.TabIndex = 7
        '
        'lblLogOnAs
        '
        Me.lblLogOnAs.AutoSize = True
        Me.lblLogOnAs.Location = New System.Drawing.Point(6, 6)
        Me.lblLogOnAs.Name = "lblLogOnAs"
        Me.lblLogOnAs.Size = New System.Drawing.Size(435, 13)
        Me.lblLogOnAs.TabIndex = 0
        Me.lblLogOnAs.Text = "Enter the Security Account details under which the $ProductName Worker Service wi" &
    "ll run."
        '
        'txtUserName
        '
        Me.txtUserName.Enabled = False
        Me.txtUserName.FriendlyName = "Username"
        Me.txtUserName.InstallVar = "$ServiceUsername"
        Me.txtUserName.IsRequired = False
        Me.txtUserName.Location = New System.Drawing.Point(267, 58)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(154, 20)
        Me.txtUserName.TabIndex = 4
        '
        'iwWorkerServiceAccountDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblStartWarning)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.optUser)
        Me.Controls.Add(Me.optLocalSystem)
        Me.Controls.Add(Me.lblStartService)
        Me.Controls.Add(Me.chkStartService)
        Me.Controls.Add(Me.lblPassword)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.lblLogOnAs)
        Me.Controls.Add(Me.lblUserName)
        Me.Controls.Add(Me.txtUserName)
        Me.Name = "iwWorkerServiceAccountDetails"
        Me.Size = New System.Drawing.Size(602, 144)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Protected WithEvents lblStartWarning As System.Windows.Forms.Label
    Protected WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents optUser As iwRadioButton
    Friend WithEvents optLocalSystem As iwRadioButton
    Protected WithEvents lblStartService As System.Windows.Forms.Label
    Protected WithEvents chkStartService As iwCheckBox
    Protected WithEvents lblPassword As System.Windows.Forms.Label
    Protected WithEvents txtPassword As iwTextBox
    Friend WithEvents lblLogOnAs As iwLabel
    Protected WithEvents lblUserName As System.Windows.Forms.Label
    Protected WithEvents txtUserName As iwTextBox

End Class
