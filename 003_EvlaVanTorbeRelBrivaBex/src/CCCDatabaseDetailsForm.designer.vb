Imports EvlaVan.TorbeRel.VallaDor

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class CCCDatabaseDetailsForm
    Inherits CCCbaseDetailsForm(Of CCC_DatabaseRow, CCCDataSet)

    'Form overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Me.fldDatabaseName = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.CCC_DatabaseDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.fldServerName = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.fldLoginName = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.fldPassword = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.btnTest = New Janus.Windows.EditControls.UIButton()
        Me.lblTestStatus = New System.Windows.Forms.Label()
        Me.grpLoginDetails = New CCCGroupBox()
        Me.chkUseCompassDefaultLogin = New CCCCheckBox()
        Me.optWindowsLogin = New CCCRadioButton()
        Me.optSQLLogin = New CCCRadioButton()
        Me.grpDBDetails = New CCCGroupBox()
        Me.IsEnabledCccField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.IsFixedCccField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.SupportsTasksCccField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.grpAttributes = New CCCGroupBox()
        Me.SupportsReportsCccField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.fldMinVersion_Major = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.fldMinVersion_Minor = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.fldMinVersion_Revision = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        CType(Me.CCC_DatabaseDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpLoginDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLoginDetails.SuspendLayout()
        CType(Me.grpDBDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDBDetails.SuspendLayout()
        CType(Me.grpAttributes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAttributes.SuspendLayout()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 355)
        Me.DetailsToolbar.Size = New System.Drawing.Size(555, 38)
        Me.DetailsToolbar.TabIndex = 7
        '
        'fldDatabaseName
        '
        Me.fldDatabaseName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldDatabaseName.CaptionOverride = Nothing
        Me.fldDatabaseName.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_DatabaseDataTableBindingSource, "DatabaseName", True))
        Me.fldDatabaseName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldDatabaseName.Location = New System.Drawing.Point(6, 50)
        Me.fldDatabaseName.Name = "fldDatabaseName"
        Me.fldDatabaseName.Size = New System.Drawing.Size(534, 21)
        Me.fldDatabaseName.TabIndex = 1
        '
        'CCC_DatabaseDataTableBindingSource
        '
        Me.CCC_DatabaseDataTableBindingSource.DataSource = GetType(EvlaVan.TorbeRel.VallaDor.FENSALIX_DatabaseDataTable)
        '
        'fldServerName
        '
        Me.fldServerName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldServerName.CaptionOverride = Nothing
        Me.fldServerName.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_DatabaseDataTableBindingSource, "ServerName", True))
        Me.fldServerName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldServerName.Location = New System.Drawing.Point(6, 23)
        Me.fldServerName.Name = "fldServerName"
        Me.fldServerName.Size = New System.Drawing.Size(534, 21)
        Me.fldServerName.TabIndex = 0
        '
        'fldLoginName
        '
        Me.fldLoginName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldLoginName.CaptionOverride = Nothing
        Me.fldLoginName.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_DatabaseDataTableBindingSource, "LoginName", True))
        Me.fldLoginName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldLoginName.LabelWidth = 120
        Me.fldLoginName.Location = New System.Drawing.Point(46, 66)
        Me.fldLoginName.Name = "fldLoginName"
        Me.fldLoginName.Size = New System.Drawing.Size(494, 21)
        Me.fldLoginName.TabIndex = 3
        '
        'fldPassword
        '
        Me.fldPassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldPassword.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_DatabaseDataTableBindingSource, "Password", True))
        Me.fldPassword.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldPassword.HideTextWithPasswordChars = True
        Me.fldPassword.LabelWidth = 120
        Me.fldPassword.Location = New System.Drawing.Point(46, 93)
        Me.fldPassword.Name = "fldPassword"
        Me.fldPassword.Size = New System.Drawing.Size(494, 21)
        Me.fldPassword.TabIndex = 4
        '
        'btnTest
        '
        Me.btnTest.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnTest.Location = New System.Drawing.Point(422, 13)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(117, 32)
        Me.btnTest.TabIndex = 1
        Me.btnTest.Text = "Test Connection"
        Me.btnTest.ToolTipText = "Test connecting to the database with specified connection settings"
        '
        'lblTestStatus
        '
        Me.lblTestStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblTestStatus.ForeColor = System.Drawing.Color.DarkOrange
        Me.lblTestStatus.Location = New System.Drawing.Point(294, 46)
        Me.lblTestStatus.Name = "lblTestStatus"
        Me.lblTestStatus.Size = New System.Drawing.Size(245, 17)
        Me.lblTestStatus.TabIndex = 6
        Me.lblTestStatus.Text = "Connection untested"
        Me.lblTestStatus.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpLoginDetails
        '
        Me.grpLoginDetails.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpLoginDetails.BindableValue = Nothing
        Me.grpLoginDetails.Controls.Add(Me.chkUseCompassDefaultLogin)
        Me.grpLoginDetails.Controls.Add(Me.optWindowsLogin)
        Me.grpLoginDetails.Controls.Add(Me.optSQLLogin)
        Me.grpLoginDetails.Controls.Add(Me.fldLoginName)
        Me.grpLoginDetails.Controls.Add(Me.fldPassword)
        Me.grpLoginDetails.Controls.Add(Me.lblTestStatus)
        Me.grpLoginDetails.Controls.Add(Me.btnTest)
        Me.grpLoginDetails.DataBindings.Add(New System.Windows.Forms.Binding("BindableValue", Me.CCC_DatabaseDataTableBindingSource, "UseTrustedConnection", True))
        Me.grpLoginDetails.Location = New System.Drawing.Point(9, 91)
        Me.grpLoginDetails.Name = "grpLoginDetails"
        Me.grpLoginDetails.Size = New System.Drawing.Size(546, 153)
        Me.grpLoginDetails.TabIndex = 1
        Me.grpLoginDetails.Text = "Login Details"
        '
        'chkUseCompassDefaultLogin
        '
        Me.chkUseCompassDefaultLogin.AutoSize = True
        Me.chkUseCompassDefaultLogin.Location = New System.Drawing.Point(49, 43)
        Me.chkUseCompassDefaultLogin.Name = "chkUseCompassDefaultLogin"
        Me.chkUseCompassDefaultLogin.Size = New System.Drawing.Size(148, 18)
        Me.chkUseCompassDefaultLogin.TabIndex = 2
        Me.chkUseCompassDefaultLogin.Text = "Use Compass Default login"
        '
        'optWindowsLogin
        '
        Me.optWindowsLogin.AutoSize = True
        Me.optWindowsLogin.Location = New System.Drawing.Point(13, 130)
        Me.optWindowsLogin.Name = "optWindowsLogin"
        Me.optWindowsLogin.OptionValue = New Integer?(CType(1, Integer))
        Me.optWindowsLogin.Size = New System.Drawing.Size(161, 18)
        Me.optWindowsLogin.TabIndex = 5
        Me.optWindowsLogin.Text = "Windows Trusted Connection"
        '
        'optSQLLogin
        '
        Me.optSQLLogin.AutoSize = True
        Me.optSQLLogin.Location = New System.Drawing.Point(13, 19)
        Me.optSQLLogin.Name = "optSQLLogin"
        Me.optSQLLogin.OptionValue = New Integer?(CType(0, Integer))
        Me.optSQLLogin.Size = New System.Drawing.Size(103, 18)
        Me.optSQLLogin.TabIndex = 0
        Me.optSQLLogin.Text = "SQL Server Login"
        '
        'grpDBDetails
        '
        Me.grpDBDetails.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpDBDetails.BindableValue = Nothing
        Me.grpDBDetails.Controls.Add(Me.fldDatabaseName)
        Me.grpDBDetails.Controls.Add(Me.fldServerName)
        Me.grpDBDetails.Location = New System.Drawing.Point(9, 6)
        Me.grpDBDetails.Name = "grpDBDetails"
        Me.grpDBDetails.Size = New System.Drawing.Size(546, 79)
        Me.grpDBDetails.TabIndex = 0
        Me.grpDBDetails.Text = "Database Details"
        '
        'IsEnabledCccField
        '
        Me.IsEnabledCccField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IsEnabledCccField.CaptionOverride = Nothing
        Me.IsEnabledCccField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_DatabaseDataTableBindingSource, "IsEnabled", True))
        Me.IsEnabledCccField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IsEnabledCccField.LabelWidth = 80
        Me.IsEnabledCccField.Location = New System.Drawing.Point(22, 316)
        Me.IsEnabledCccField.Name = "IsEnabledCccField"
        Me.IsEnabledCccField.Size = New System.Drawing.Size(103, 21)
        Me.IsEnabledCccField.TabIndex = 3
        '
        'IsFixedCccField
        '
        Me.IsFixedCccField.CaptionOverride = Nothing
        Me.IsFixedCccField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_DatabaseDataTableBindingSource, "IsFixed", True))
        Me.IsFixedCccField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IsFixedCccField.IsReadOnlyOverride = True
        Me.IsFixedCccField.LabelWidth = 80
        Me.IsFixedCccField.Location = New System.Drawing.Point(13, 15)
        Me.IsFixedCccField.Name = "IsFixedCccField"
        Me.IsFixedCccField.Size = New System.Drawing.Size(103, 30)
        Me.IsFixedCccField.TabIndex = 0
        '
        'SupportsTasksCccField
        '
        Me.SupportsTasksCccField.CaptionOverride = Nothing
        Me.SupportsTasksCccField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_DatabaseDataTableBindingSource, "SupportsTasks", True))
        Me.SupportsTasksCccField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SupportsTasksCccField.IsReadOnlyOverride = True
        Me.SupportsTasksCccField.LabelWidth = 100
        Me.SupportsTasksCccField.Location = New System.Drawing.Point(163, 15)
        Me.SupportsTasksCccField.Name = "SupportsTasksCccField"
        Me.SupportsTasksCccField.Size = New System.Drawing.Size(123, 30)
        Me.SupportsTasksCccField.TabIndex = 1
        '
        'grpAttributes
        '
        Me.grpAttributes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpAttributes.BindableValue = Nothing
        Me.grpAttributes.Controls.Add(Me.SupportsReportsCccField)
        Me.grpAttributes.Controls.Add(Me.IsFixedCccField)
        Me.grpAttributes.Controls.Add(Me.SupportsTasksCccField)
        Me.grpAttributes.Location = New System.Drawing.Point(9, 255)
        Me.grpAttributes.Name = "grpAttributes"
        Me.grpAttributes.Size = New System.Drawing.Size(546, 47)
        Me.grpAttributes.TabIndex = 2
        Me.grpAttributes.Text = "Attributes"
        '
        'SupportsReportsCccField
        '
        Me.SupportsReportsCccField.CaptionOverride = Nothing
        Me.SupportsReportsCccField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_DatabaseDataTableBindingSource, "SupportsReports", True))
        Me.SupportsReportsCccField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SupportsReportsCccField.IsReadOnlyOverride = True
        Me.SupportsReportsCccField.LabelWidth = 100
        Me.SupportsReportsCccField.Location = New System.Drawing.Point(342, 15)
        Me.SupportsReportsCccField.Name = "SupportsReportsCccField"
        Me.SupportsReportsCccField.Size = New System.Drawing.Size(123, 30)
        Me.SupportsReportsCccField.TabIndex = 2
        '
        'fldMinVersion_Major
        '
        Me.fldMinVersion_Major.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldMinVersion_Major.CaptionOverride = "Minimum Required Version:"
        Me.fldMinVersion_Major.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_DatabaseDataTableBindingSource, "MinMajorVersion", True))
        Me.fldMinVersion_Major.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldMinVersion_Major.IsReadOnlyOverride = True
        Me.fldMinVersion_Major.LabelWidth = 140
        Me.fldMinVersion_Major.Location = New System.Drawing.Point(172, 316)
        Me.fldMinVersion_Major.Name = "fldMinVersion_Major"
        Me.fldMinVersion_Major.Size = New System.Drawing.Size(191, 33)
        Me.fldMinVersion_Major.TabIndex = 4
        '
        'fldMinVersion_Minor
        '
        Me.fldMinVersion_Minor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldMinVersion_Minor.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_DatabaseDataTableBindingSource, "MinMinorVersion", True))
        Me.fldMinVersion_Minor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldMinVersion_Minor.IsReadOnlyOverride = True
        Me.fldMinVersion_Minor.Location = New System.Drawing.Point(369, 316)
        Me.fldMinVersion_Minor.Name = "fldMinVersion_Minor"
        Me.fldMinVersion_Minor.ShowLabel = False
        Me.fldMinVersion_Minor.Size = New System.Drawing.Size(46, 33)
        Me.fldMinVersion_Minor.TabIndex = 5
        '
        'fldMinVersion_Revision
        '
        Me.fldMinVersion_Revision.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldMinVersion_Revision.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_DatabaseDataTableBindingSource, "MinRevision", True))
        Me.fldMinVersion_Revision.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldMinVersion_Revision.IsReadOnlyOverride = True
        Me.fldMinVersion_Revision.Location = New System.Drawing.Point(421, 316)
        Me.fldMinVersion_Revision.Name = "fldMinVersion_Revision"
        Me.fldMinVersion_Revision.ShowLabel = False
        Me.fldMinVersion_Revision.Size = New System.Drawing.Size(46, 33)
        Me.fldMinVersion_Revision.TabIndex = 6
        '
        'CCCDatabaseDetailsForm
        '
        Me.AddAnotherCommand.IsVisible = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(561, 396)
        Me.ContextType = EvlaVan.TorbeRel.BrivaBex.ContextType.NoContext
        Me.Controls.Add(Me.fldMinVersion_Revision)
        Me.Controls.Add(Me.fldMinVersion_Minor)
        Me.Controls.Add(Me.fldMinVersion_Major)
        Me.Controls.Add(Me.grpAttributes)
        Me.Controls.Add(Me.IsEnabledCccField)
        Me.Controls.Add(Me.grpDBDetails)
        Me.Controls.Add(Me.grpLoginDetails)
        Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.Yes
        Me.Name = "CCCDatabaseDetailsForm"
        Me.ShowDetailsToolbar = True
        Me.Text = "Database"
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.grpLoginDetails, 0)
        Me.Controls.SetChildIndex(Me.grpDBDetails, 0)
        Me.Controls.SetChildIndex(Me.IsEnabledCccField, 0)
        Me.Controls.SetChildIndex(Me.grpAttributes, 0)
        Me.Controls.SetChildIndex(Me.fldMinVersion_Major, 0)
        Me.Controls.SetChildIndex(Me.fldMinVersion_Minor, 0)
        Me.Controls.SetChildIndex(Me.fldMinVersion_Revision, 0)
        CType(Me.CCC_DatabaseDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpLoginDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLoginDetails.ResumeLayout(False)
        CType(Me.grpDBDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDBDetails.ResumeLayout(False)
        CType(Me.grpAttributes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAttributes.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents fldDatabaseName As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents fldServerName As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents fldLoginName As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents fldPassword As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents btnTest As Janus.Windows.EditControls.UIButton
    Friend WithEvents lblTestStatus As System.Windows.Forms.Label
    Friend WithEvents grpLoginDetails As EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox
    Friend WithEvents optWindowsLogin As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Friend WithEvents optSQLLogin As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Friend WithEvents chkUseCompassDefaultLogin As EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox
    Friend WithEvents grpDBDetails As EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox
    Public WithEvents CCC_DatabaseDataTableBindingSource As BindingSource
    Friend WithEvents IsEnabledCccField As CCCField
    Friend WithEvents IsFixedCccField As CCCField
    Friend WithEvents SupportsTasksCccField As CCCField
    Friend WithEvents grpAttributes As CCCGroupBox
    Friend WithEvents SupportsReportsCccField As CCCField
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents fldMinVersion_Major As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents fldMinVersion_Minor As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents fldMinVersion_Revision As EvlaVan.TorbeRel.BrivaBex.CCCField
End Class
