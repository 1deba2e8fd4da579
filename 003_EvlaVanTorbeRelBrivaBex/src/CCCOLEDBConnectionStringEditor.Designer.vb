<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCOLEDBConnectionStringEditor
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
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CCCOLEDBConnectionStringEditor))
        Me.chkIncludesRowHeader = New Janus.Windows.EditControls.UICheckBox()
        Me.lblDatabaseName = New System.Windows.Forms.Label()
        Me.txtDatabaseName = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.btnTest = New Janus.Windows.EditControls.UIButton()
        Me.grpAuthentication = New Janus.Windows.EditControls.UIGroupBox()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.txtPassword = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.lblUsername = New System.Windows.Forms.Label()
        Me.txtUsername = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.chkUseTrustedAuthentication = New Janus.Windows.EditControls.UICheckBox()
        Me.lblDataSource = New System.Windows.Forms.Label()
        Me.btnSelectFile = New Janus.Windows.EditControls.UIButton()
        Me.txtDataSource = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.lblConnectionString = New System.Windows.Forms.Label()
        Me.txtConnectionString = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.cboConnectionType = New Janus.Windows.GridEX.EditControls.MultiColumnCombo()
        Me.lblConnectionType = New System.Windows.Forms.Label()
        Me.lblFileNameFormat = New System.Windows.Forms.Label()
        Me.txtFileNameFormat = New Janus.Windows.GridEX.EditControls.EditBox()
        CType(Me.grpAuthentication, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAuthentication.SuspendLayout()
        CType(Me.cboConnectionType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkIncludesRowHeader
        '
        Me.chkIncludesRowHeader.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkIncludesRowHeader.Location = New System.Drawing.Point(381, 57)
        Me.chkIncludesRowHeader.Name = "chkIncludesRowHeader"
        Me.chkIncludesRowHeader.Size = New System.Drawing.Size(149, 23)
        Me.chkIncludesRowHeader.TabIndex = 7
        Me.chkIncludesRowHeader.Text = "File Includes Row Header"
        '
        'lblDatabaseName
        '
        Me.lblDatabaseName.AutoSize = True
        Me.lblDatabaseName.Location = New System.Drawing.Point(4, 113)
        Me.lblDatabaseName.Name = "lblDatabaseName"
        Me.lblDatabaseName.Size = New System.Drawing.Size(87, 13)
        Me.lblDatabaseName.TabIndex = 10
        Me.lblDatabaseName.Text = "Database Name:"
        '
        'txtDatabaseName
        '
        Me.txtDatabaseName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDatabaseName.Location = New System.Drawing.Point(104, 110)
        Me.txtDatabaseName.Name = "txtDatabaseName"
        Me.txtDatabaseName.Size = New System.Drawing.Size(426, 20)
        Me.txtDatabaseName.TabIndex = 11
        '
        'btnTest
        '
        Me.btnTest.Location = New System.Drawing.Point(419, 33)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(96, 32)
        Me.btnTest.TabIndex = 5
        Me.btnTest.Text = "&Test..."
        Me.btnTest.ToolTipText = "Test connection"
        '
        'grpAuthentication
        '
        Me.grpAuthentication.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpAuthentication.Controls.Add(Me.lblPassword)
        Me.grpAuthentication.Controls.Add(Me.txtPassword)
        Me.grpAuthentication.Controls.Add(Me.lblUsername)
        Me.grpAuthentication.Controls.Add(Me.btnTest)
        Me.grpAuthentication.Controls.Add(Me.txtUsername)
        Me.grpAuthentication.Controls.Add(Me.chkUseTrustedAuthentication)
        Me.grpAuthentication.Location = New System.Drawing.Point(7, 136)
        Me.grpAuthentication.Name = "grpAuthentication"
        Me.grpAuthentication.Size = New System.Drawing.Size(523, 66)
        Me.grpAuthentication.TabIndex = 12
        Me.grpAuthentication.Text = "Authentication"
        '
        'lblPassword
        '
        Me.lblPassword.AutoSize = True
        Me.lblPassword.Location = New System.Drawing.Point(233, 42)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(56, 13)
        Me.lblPassword.TabIndex = 3
        Me.lblPassword.Text = "Password:"
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(295, 39)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(117, 20)
        Me.txtPassword.TabIndex = 4
        '
        'lblUsername
        '
        Me.lblUsername.AutoSize = True
        Me.lblUsername.Location = New System.Drawing.Point(45, 42)
        Me.lblUsername.Name = "lblUsername"
        Me.lblUsername.Size = New System.Drawing.Size(58, 13)
        Me.lblUsername.TabIndex = 1
        Me.lblUsername.Text = "Username:"
        '
        'txtUsername
        '
        Me.txtUsername.Location = New System.Drawing.Point(110, 38)
        Me.txtUsername.Name = "txtUsername"
        Me.txtUsername.Size = New System.Drawing.Size(117, 20)
        Me.txtUsername.TabIndex = 2
        '
        'chkUseTrustedAuthentication
        '
        Me.chkUseTrustedAuthentication.Location = New System.Drawing.Point(6, 14)
        Me.chkUseTrustedAuthentication.Name = "chkUseTrustedAuthentication"
        Me.chkUseTrustedAuthentication.Size = New System.Drawing.Size(167, 23)
        Me.chkUseTrustedAuthentication.TabIndex = 0
        Me.chkUseTrustedAuthentication.Text = "Use Trusted Authentication"
        '
        'lblDataSource
        '
        Me.lblDataSource.AutoSize = True
        Me.lblDataSource.Location = New System.Drawing.Point(4, 61)
        Me.lblDataSource.Name = "lblDataSource"
        Me.lblDataSource.Size = New System.Drawing.Size(70, 13)
        Me.lblDataSource.TabIndex = 4
        Me.lblDataSource.Text = "Data Source:"
        '
        'btnSelectFile
        '
        Me.btnSelectFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSelectFile.Location = New System.Drawing.Point(331, 59)
        Me.btnSelectFile.Name = "btnSelectFile"
        Me.btnSelectFile.Size = New System.Drawing.Size(25, 20)
        Me.btnSelectFile.TabIndex = 6
        Me.btnSelectFile.Text = "..."
        Me.btnSelectFile.ToolTipText = "Select data source"
        '
        'txtDataSource
        '
        Me.txtDataSource.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDataSource.Location = New System.Drawing.Point(104, 58)
        Me.txtDataSource.Name = "txtDataSource"
        Me.txtDataSource.Size = New System.Drawing.Size(221, 20)
        Me.txtDataSource.TabIndex = 5
        '
        'lblConnectionString
        '
        Me.lblConnectionString.AutoSize = True
        Me.lblConnectionString.Location = New System.Drawing.Point(2, 35)
        Me.lblConnectionString.Name = "lblConnectionString"
        Me.lblConnectionString.Size = New System.Drawing.Size(94, 13)
        Me.lblConnectionString.TabIndex = 2
        Me.lblConnectionString.Text = "Connection String:"
        '
        'txtConnectionString
        '
        Me.txtConnectionString.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtConnectionString.Location = New System.Drawing.Point(104, 31)
        Me.txtConnectionString.Name = "txtConnectionString"
        Me.txtConnectionString.Size = New System.Drawing.Size(426, 20)
        Me.txtConnectionString.TabIndex = 3
        '
        'cboConnectionType
        '
        Me.cboConnectionType.ComboStyle = Janus.Windows.GridEX.ComboStyle.DropDownList
        GridEXLayout1.LayoutString = resources.GetString("cboConnectionType_DesignTimeLayout.LayoutString")
        Me.cboConnectionType.DesignTimeLayout = GridEXLayout1
        Me.cboConnectionType.DisplayMember = "ConnectionType"
        Me.cboConnectionType.Location = New System.Drawing.Point(104, 4)
        Me.cboConnectionType.Name = "cboConnectionType"
        Me.cboConnectionType.SelectedIndex = -1
        Me.cboConnectionType.SelectedItem = Nothing
        Me.cboConnectionType.Size = New System.Drawing.Size(142, 20)
        Me.cboConnectionType.TabIndex = 1
        Me.cboConnectionType.ValueMember = "ConnectionType"
        '
        'lblConnectionType
        '
        Me.lblConnectionType.AutoSize = True
        Me.lblConnectionType.Location = New System.Drawing.Point(2, 8)
        Me.lblConnectionType.Name = "lblConnectionType"
        Me.lblConnectionType.Size = New System.Drawing.Size(79, 13)
        Me.lblConnectionType.TabIndex = 0
        Me.lblConnectionType.Text = "Source Format:"
        '
        'lblFileNameFormat
        '
        Me.lblFileNameFormat.AutoSize = True
        Me.lblFileNameFormat.Location = New System.Drawing.Point(4, 87)
        Me.lblFileNameFormat.Name = "lblFileNameFormat"
        Me.lblFileNameFormat.Size = New System.Drawing.Size(92, 13)
        Me.lblFileNameFormat.TabIndex = 8
        Me.lblFileNameFormat.Text = "File Name Format:"
        '
        'txtFileNameFormat
        '
        Me.txtFileNameFormat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFileNameFormat.Location = New System.Drawing.Point(104, 84)
        Me.txtFileNameFormat.Name = "txtFileNameFormat"
        Me.txtFileNameFormat.Size = New System.Drawing.Size(426, 20)
        Me.txtFileNameFormat.TabIndex = 9
        '
        'CCCOLEDBConnectionStringEditor
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.txtFileNameFormat)
        Me.Controls.Add(Me.lblFileNameFormat)
        Me.Controls.Add(Me.chkIncludesRowHeader)
        Me.Controls.Add(Me.lblDatabaseName)
        Me.Controls.Add(Me.txtDatabaseName)
        Me.Controls.Add(Me.grpAuthentication)
        Me.Controls.Add(Me.lblDataSource)
        Me.Controls.Add(Me.btnSelectFile)
        Me.Controls.Add(Me.txtDataSource)
        Me.Controls.Add(Me.lblConnectionString)
        Me.Controls.Add(Me.txtConnectionString)
        Me.Controls.Add(Me.cboConnectionType)
        Me.Controls.Add(Me.lblConnectionType)
        Me.Name = "CCCOLEDBConnectionStringEditor"
        Me.Size = New System.Drawing.Size(533, 205)
        CType(Me.grpAuthentication, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAuthentication.ResumeLayout(False)
        Me.grpAuthentication.PerformLayout()
        CType(Me.cboConnectionType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkIncludesRowHeader As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents lblDatabaseName As System.Windows.Forms.Label
    Friend WithEvents txtDatabaseName As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents btnTest As Janus.Windows.EditControls.UIButton
    Friend WithEvents grpAuthentication As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents txtPassword As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents lblUsername As System.Windows.Forms.Label
    Friend WithEvents txtUsername As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents chkUseTrustedAuthentication As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents lblDataSource As System.Windows.Forms.Label
    Friend WithEvents btnSelectFile As Janus.Windows.EditControls.UIButton
    Friend WithEvents txtDataSource As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents lblConnectionString As System.Windows.Forms.Label
    Friend WithEvents txtConnectionString As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents cboConnectionType As Janus.Windows.GridEX.EditControls.MultiColumnCombo
    Friend WithEvents lblConnectionType As System.Windows.Forms.Label
    Friend WithEvents lblFileNameFormat As System.Windows.Forms.Label
    Friend WithEvents txtFileNameFormat As Janus.Windows.GridEX.EditControls.EditBox

End Class
