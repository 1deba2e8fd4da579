<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class iwServerConnectionDetails
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim UiComboBoxItem1 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem2 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Me.lblAuthentication = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblLogin = New System.Windows.Forms.Label()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.cboUseWindowsAuthentication = New Janus.Windows.EditControls.UIComboBox()
        Me.txtPassword = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.txtLogin = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.cboServerName = New Janus.Windows.EditControls.UIComboBox()
        Me.chkUseCompassDefault = New System.Windows.Forms.CheckBox()
        Me.tblPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.tblPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblAuthentication
        '
        Me.lblAuthentication.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblAuthentication.AutoSize = True
        Me.lblAuthentication.Location = New System.Drawing.Point(3, 34)
        Me.lblAuthentication.Name = "lblAuthentication"
        Me.lblAuthentication.Size = New System.Drawing.Size(81, 13)
        Me.lblAuthentication.TabIndex = 2
        Me.lblAuthentication.Text = "Authentication:"
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 7)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(73, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Server Name:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblLogin
        '
        Me.lblLogin.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblLogin.AutoSize = True
        Me.lblLogin.Location = New System.Drawing.Point(20, 88)
        Me.lblLogin.Margin = New System.Windows.Forms.Padding(20, 0, 3, 0)
        Me.lblLogin.Name = "lblLogin"
        Me.lblLogin.Size = New System.Drawing.Size(36, 13)
        Me.lblLogin.TabIndex = 5
        Me.lblLogin.Text = "Login:"
        '
        'lblPassword
        '
        Me.lblPassword.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblPassword.AutoSize = True
        Me.lblPassword.Location = New System.Drawing.Point(20, 115)
        Me.lblPassword.Margin = New System.Windows.Forms.Padding(20, 0, 3, 0)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(57, 13)
        Me.lblPassword.TabIndex = 7
        Me.lblPassword.Text = "Password:"
        '
        'cboUseWindowsAuthentication
        '
        Me.cboUseWindowsAuthentication.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboUseWindowsAuthentication.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        UiComboBoxItem1.FormatStyle.Alpha = 0
        UiComboBoxItem1.IsSeparator = False
        UiComboBoxItem1.Text = "Windows Authentication"
        UiComboBoxItem1.Value = "True"
        UiComboBoxItem2.FormatStyle.Alpha = 0
        UiComboBoxItem2.IsSeparator = False
        UiComboBoxItem2.Text = "SQL Server Authentication"
        UiComboBoxItem2.Value = "False"
        Me.cboUseWindowsAuthentication.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UiComboBoxItem1, UiComboBoxItem2})
        Me.cboUseWindowsAuthentication.Location = New System.Drawing.Point(108, 30)
        Me.cboUseWindowsAuthentication.Name = "cboUseWindowsAuthentication"
        Me.cboUseWindowsAuthentication.Size = New System.Drawing.Size(242, 21)
        Me.cboUseWindowsAuthentication.TabIndex = 3
        '
        'txtPassword
        '
        Me.txtPassword.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtPassword.Location = New System.Drawing.Point(125, 111)
        Me.txtPassword.Margin = New System.Windows.Forms.Padding(20, 3, 3, 3)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(225, 21)
        Me.txtPassword.TabIndex = 8
        '
        'txtLogin
        '
        Me.txtLogin.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtLogin.Location = New System.Drawing.Point(125, 84)
        Me.txtLogin.Margin = New System.Windows.Forms.Padding(20, 3, 3, 3)
        Me.txtLogin.Name = "txtLogin"
        Me.txtLogin.Size = New System.Drawing.Size(225, 21)
        Me.txtLogin.TabIndex = 6
        '
        'cboServerName
        '
        Me.cboServerName.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboServerName.Location = New System.Drawing.Point(108, 3)
        Me.cboServerName.Name = "cboServerName"
        Me.cboServerName.Size = New System.Drawing.Size(242, 21)
        Me.cboServerName.TabIndex = 1
        '
        'chkUseCompassDefault
        '
        Me.chkUseCompassDefault.AutoSize = True
        Me.tblPanel.SetColumnSpan(Me.chkUseCompassDefault, 2)
        Me.chkUseCompassDefault.Location = New System.Drawing.Point(20, 59)
        Me.chkUseCompassDefault.Margin = New System.Windows.Forms.Padding(20, 5, 5, 5)
        Me.chkUseCompassDefault.Name = "chkUseCompassDefault"
        Me.chkUseCompassDefault.Size = New System.Drawing.Size(290, 17)
        Me.chkUseCompassDefault.TabIndex = 4
        Me.chkUseCompassDefault.Text = "Use <product> default SQL server authentication login"
        Me.chkUseCompassDefault.UseVisualStyleBackColor = True
        '
        'tblPanel
        '
        Me.tblPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tblPanel.ColumnCount = 2
        Me.tblPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.tblPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.tblPanel.Controls.Add(Me.txtLogin, 1, 3)
        Me.tblPanel.Controls.Add(Me.txtPassword, 1, 4)
        Me.tblPanel.Controls.Add(Me.Label6, 0, 0)
        Me.tblPanel.Controls.Add(Me.lblPassword, 0, 4)
        Me.tblPanel.Controls.Add(Me.lblLogin, 0, 3)
        Me.tblPanel.Controls.Add(Me.cboServerName, 1, 0)
        Me.tblPanel.Controls.Add(Me.cboUseWindowsAuthentication, 1, 1)
        Me.tblPanel.Controls.Add(Me.lblAuthentication, 0, 1)
        Me.tblPanel.Controls.Add(Me.chkUseCompassDefault, 0, 2)
        Me.tblPanel.Location = New System.Drawing.Point(0, 0)
        Me.tblPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.tblPanel.Name = "tblPanel"
        Me.tblPanel.RowCount = 6
        Me.tblPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblPanel.Size = New System.Drawing.Size(353, 138)
        Me.tblPanel.TabIndex = 0
        '
        'iwServerConnectionDetails
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.tblPanel)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "iwServerConnectionDetails"
        Me.Size = New System.Drawing.Size(353, 138)
        Me.tblPanel.ResumeLayout(False)
        Me.tblPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cboUseWindowsAuthentication As Janus.Windows.EditControls.UIComboBox
    Protected WithEvents lblAuthentication As Label
    Protected WithEvents Label6 As Label
    Protected WithEvents lblLogin As Label
    Protected WithEvents txtPassword As Janus.Windows.GridEX.EditControls.EditBox
    Protected WithEvents txtLogin As Janus.Windows.GridEX.EditControls.EditBox
    Protected WithEvents lblPassword As Label
    Public WithEvents cboServerName As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents chkUseCompassDefault As CheckBox
    Friend WithEvents tblPanel As TableLayoutPanel
End Class
