<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCImportDefinitionBuilderStep_FileOptions
    Inherits EvlaVan.TorbeRel.BrivaBex.FENSALIXBaseWizardStep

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
        Me.components = New System.ComponentModel.Container()
        Dim cboImportSourceType_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CCCImportDefinitionBuilderStep_FileOptions))
        Me.grpFileType = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.optMultipleLine = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optSingleLine = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.CccFileOptions_FileType1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXFileOptions_FileType()
        Me.OLEDBType_Connection = New EvlaVan.TorbeRel.BrivaBex.FENSALIXFileOptions_OLEDBType()
        Me.grpImportSource = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.CccRequiredFieldIcon1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRequiredFieldIcon()
        Me.cboImportSourceType = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnCombo()
        Me.lblImportSourceType = New System.Windows.Forms.Label()
        Me.chkIsFixed = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.grpAdvanced = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.chkAllowMultipleFilesPerSession = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.grpWhenImporting = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.optWhenImportingUserCannotModifyConnectionString = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optWhenImportingAllowUserToModifyConnectionString = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optWhenImportingPromptForConnection = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.grpDevelopmentEnvironmentOnly = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.txtOptionPanel = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtCustomController = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.chkCustomController = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.CccFileOptions_XmlType1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXFileOptions_XmlType()
        CType(Me.grpFileType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFileType.SuspendLayout()
        CType(Me.grpImportSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpImportSource.SuspendLayout()
        CType(Me.cboImportSourceType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpAdvanced, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAdvanced.SuspendLayout()
        CType(Me.grpWhenImporting, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpWhenImporting.SuspendLayout()
        CType(Me.grpDevelopmentEnvironmentOnly, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDevelopmentEnvironmentOnly.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpFileType
        '
        Me.grpFileType.BindableValue = Nothing
        Me.grpFileType.Controls.Add(Me.optMultipleLine)
        Me.grpFileType.Controls.Add(Me.optSingleLine)
        Me.grpFileType.Location = New System.Drawing.Point(12, 15)
        Me.grpFileType.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.grpFileType.Name = "grpFileType"
        Me.grpFileType.Size = New System.Drawing.Size(267, 36)
        Me.grpFileType.TabIndex = 0
        Me.grpFileType.Text = "Import data into"
        '
        'optMultipleLine
        '
        Me.optMultipleLine.AutoSize = True
        Me.optMultipleLine.Location = New System.Drawing.Point(127, 13)
        Me.optMultipleLine.Name = "optMultipleLine"
        Me.optMultipleLine.Size = New System.Drawing.Size(119, 18)
        Me.optMultipleLine.TabIndex = 1
        Me.optMultipleLine.Text = "Multiple Destinations"
        '
        'optSingleLine
        '
        Me.optSingleLine.AutoSize = True
        Me.optSingleLine.Checked = True
        Me.optSingleLine.Location = New System.Drawing.Point(9, 13)
        Me.optSingleLine.Name = "optSingleLine"
        Me.optSingleLine.Size = New System.Drawing.Size(106, 18)
        Me.optSingleLine.TabIndex = 0
        Me.optSingleLine.TabStop = True
        Me.optSingleLine.Text = "Single Destination"
        '
        'CccFileOptions_FileType1
        '
        Me.CccFileOptions_FileType1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CccFileOptions_FileType1.Location = New System.Drawing.Point(10, 51)
        Me.CccFileOptions_FileType1.Name = "CccFileOptions_FileType1"
        Me.CccFileOptions_FileType1.Size = New System.Drawing.Size(686, 214)
        Me.CccFileOptions_FileType1.TabIndex = 1
        '
        'OLEDBType_Connection
        '
        Me.OLEDBType_Connection.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OLEDBType_Connection.ConnectionTypeReadonlyOverride = False
        Me.OLEDBType_Connection.Location = New System.Drawing.Point(10, 49)
        Me.OLEDBType_Connection.Name = "OLEDBType_Connection"
        Me.OLEDBType_Connection.ShowRequiredFieldsAsOptional = False
        Me.OLEDBType_Connection.Size = New System.Drawing.Size(686, 236)
        Me.OLEDBType_Connection.TabIndex = 1
        '
        'grpImportSource
        '
        Me.grpImportSource.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpImportSource.BindableValue = Nothing
        Me.grpImportSource.Controls.Add(Me.CccRequiredFieldIcon1)
        Me.grpImportSource.Controls.Add(Me.cboImportSourceType)
        Me.grpImportSource.Controls.Add(Me.lblImportSourceType)
        Me.grpImportSource.Location = New System.Drawing.Point(10, 4)
        Me.grpImportSource.Name = "grpImportSource"
        Me.grpImportSource.Size = New System.Drawing.Size(686, 39)
        Me.grpImportSource.TabIndex = 0
        Me.grpImportSource.Text = "Import Source"
        '
        'CccRequiredFieldIcon1
        '
        Me.CccRequiredFieldIcon1.Location = New System.Drawing.Point(131, 17)
        Me.CccRequiredFieldIcon1.MaximumSize = New System.Drawing.Size(10, 10)
        Me.CccRequiredFieldIcon1.MinimumSize = New System.Drawing.Size(10, 10)
        Me.CccRequiredFieldIcon1.Name = "CccRequiredFieldIcon1"
        Me.CccRequiredFieldIcon1.Size = New System.Drawing.Size(10, 10)
        Me.CccRequiredFieldIcon1.TabIndex = 16
        '
        'cboImportSourceType
        '
        cboImportSourceType_DesignTimeLayout.LayoutString = resources.GetString("cboImportSourceType_DesignTimeLayout.LayoutString")
        Me.cboImportSourceType.DesignTimeLayout = cboImportSourceType_DesignTimeLayout
        Me.cboImportSourceType.DisplayMember = "ImportSourceTypeDescription"
        Me.cboImportSourceType.Location = New System.Drawing.Point(144, 12)
        Me.cboImportSourceType.Name = "cboImportSourceType"
        Me.cboImportSourceType.SelectedIndex = -1
        Me.cboImportSourceType.SelectedItem = Nothing
        Me.cboImportSourceType.Size = New System.Drawing.Size(250, 21)
        Me.cboImportSourceType.TabIndex = 1
        Me.cboImportSourceType.ValueMember = "ImportSourceType"
        '
        'lblImportSourceType
        '
        Me.lblImportSourceType.AutoSize = True
        Me.lblImportSourceType.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImportSourceType.Location = New System.Drawing.Point(15, 17)
        Me.lblImportSourceType.Name = "lblImportSourceType"
        Me.lblImportSourceType.Size = New System.Drawing.Size(93, 13)
        Me.lblImportSourceType.TabIndex = 15
        Me.lblImportSourceType.Text = "Source Format:"
        '
        'chkIsFixed
        '
        Me.chkIsFixed.Location = New System.Drawing.Point(12, 20)
        Me.chkIsFixed.Name = "chkIsFixed"
        Me.chkIsFixed.Size = New System.Drawing.Size(99, 23)
        Me.chkIsFixed.TabIndex = 17
        Me.chkIsFixed.Text = "Is Fixed:"
        '
        'grpAdvanced
        '
        Me.grpAdvanced.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpAdvanced.BindableValue = Nothing
        Me.grpAdvanced.Controls.Add(Me.chkAllowMultipleFilesPerSession)
        Me.grpAdvanced.Controls.Add(Me.grpWhenImporting)
        Me.grpAdvanced.Controls.Add(Me.grpFileType)
        Me.grpAdvanced.Location = New System.Drawing.Point(10, 517)
        Me.grpAdvanced.Name = "grpAdvanced"
        Me.grpAdvanced.Padding = New System.Windows.Forms.Padding(3)
        Me.grpAdvanced.Size = New System.Drawing.Size(686, 77)
        Me.grpAdvanced.TabIndex = 3
        Me.grpAdvanced.Text = "Advanced"
        '
        'chkAllowMultipleFilesPerSession
        '
        Me.chkAllowMultipleFilesPerSession.Location = New System.Drawing.Point(12, 53)
        Me.chkAllowMultipleFilesPerSession.Name = "chkAllowMultipleFilesPerSession"
        Me.chkAllowMultipleFilesPerSession.Size = New System.Drawing.Size(426, 19)
        Me.chkAllowMultipleFilesPerSession.TabIndex = 18
        Me.chkAllowMultipleFilesPerSession.Text = "Allow User to add multiple imports of this type during a single import session"
        '
        'grpWhenImporting
        '
        Me.grpWhenImporting.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpWhenImporting.BindableValue = Nothing
        Me.grpWhenImporting.Controls.Add(Me.optWhenImportingUserCannotModifyConnectionString)
        Me.grpWhenImporting.Controls.Add(Me.optWhenImportingAllowUserToModifyConnectionString)
        Me.grpWhenImporting.Controls.Add(Me.optWhenImportingPromptForConnection)
        Me.grpWhenImporting.Location = New System.Drawing.Point(287, 15)
        Me.grpWhenImporting.Name = "grpWhenImporting"
        Me.grpWhenImporting.Size = New System.Drawing.Size(391, 36)
        Me.grpWhenImporting.TabIndex = 1
        Me.grpWhenImporting.Text = "End-user access to Connection details\Filename..."
        '
        'optWhenImportingUserCannotModifyConnectionString
        '
        Me.optWhenImportingUserCannotModifyConnectionString.AutoSize = True
        Me.optWhenImportingUserCannotModifyConnectionString.Location = New System.Drawing.Point(209, 13)
        Me.optWhenImportingUserCannotModifyConnectionString.Name = "optWhenImportingUserCannotModifyConnectionString"
        Me.optWhenImportingUserCannotModifyConnectionString.Size = New System.Drawing.Size(91, 18)
        Me.optWhenImportingUserCannotModifyConnectionString.TabIndex = 2
        Me.optWhenImportingUserCannotModifyConnectionString.Text = "Cannot modify"
        '
        'optWhenImportingAllowUserToModifyConnectionString
        '
        Me.optWhenImportingAllowUserToModifyConnectionString.AutoSize = True
        Me.optWhenImportingAllowUserToModifyConnectionString.Location = New System.Drawing.Point(115, 13)
        Me.optWhenImportingAllowUserToModifyConnectionString.Name = "optWhenImportingAllowUserToModifyConnectionString"
        Me.optWhenImportingAllowUserToModifyConnectionString.Size = New System.Drawing.Size(81, 18)
        Me.optWhenImportingAllowUserToModifyConnectionString.TabIndex = 1
        Me.optWhenImportingAllowUserToModifyConnectionString.Text = "Allow modify"
        '
        'optWhenImportingPromptForConnection
        '
        Me.optWhenImportingPromptForConnection.AutoSize = True
        Me.optWhenImportingPromptForConnection.Location = New System.Drawing.Point(9, 13)
        Me.optWhenImportingPromptForConnection.Name = "optWhenImportingPromptForConnection"
        Me.optWhenImportingPromptForConnection.Size = New System.Drawing.Size(95, 18)
        Me.optWhenImportingPromptForConnection.TabIndex = 0
        Me.optWhenImportingPromptForConnection.Text = "Prompt for new"
        '
        'grpDevelopmentEnvironmentOnly
        '
        Me.grpDevelopmentEnvironmentOnly.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpDevelopmentEnvironmentOnly.BindableValue = Nothing
        Me.grpDevelopmentEnvironmentOnly.Controls.Add(Me.txtOptionPanel)
        Me.grpDevelopmentEnvironmentOnly.Controls.Add(Me.Label2)
        Me.grpDevelopmentEnvironmentOnly.Controls.Add(Me.chkIsFixed)
        Me.grpDevelopmentEnvironmentOnly.Controls.Add(Me.txtCustomController)
        Me.grpDevelopmentEnvironmentOnly.Controls.Add(Me.chkCustomController)
        Me.grpDevelopmentEnvironmentOnly.Location = New System.Drawing.Point(10, 406)
        Me.grpDevelopmentEnvironmentOnly.Name = "grpDevelopmentEnvironmentOnly"
        Me.grpDevelopmentEnvironmentOnly.Size = New System.Drawing.Size(686, 108)
        Me.grpDevelopmentEnvironmentOnly.TabIndex = 2
        Me.grpDevelopmentEnvironmentOnly.Text = "Development Environment Only"
        '
        'txtOptionPanel
        '
        Me.txtOptionPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOptionPanel.Location = New System.Drawing.Point(144, 79)
        Me.txtOptionPanel.Name = "txtOptionPanel"
        Me.txtOptionPanel.Size = New System.Drawing.Size(533, 21)
        Me.txtOptionPanel.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 83)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(102, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Option Panel Name:"
        '
        'txtCustomController
        '
        Me.txtCustomController.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCustomController.Enabled = False
        Me.txtCustomController.Location = New System.Drawing.Point(144, 52)
        Me.txtCustomController.Name = "txtCustomController"
        Me.txtCustomController.Size = New System.Drawing.Size(533, 21)
        Me.txtCustomController.TabIndex = 2
        '
        'chkCustomController
        '
        Me.chkCustomController.Location = New System.Drawing.Point(12, 50)
        Me.chkCustomController.Name = "chkCustomController"
        Me.chkCustomController.Size = New System.Drawing.Size(126, 23)
        Me.chkCustomController.TabIndex = 1
        Me.chkCustomController.Text = "Use Custom Controller"
        '
        'CccFileOptions_XmlType1
        '
        Me.CccFileOptions_XmlType1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CccFileOptions_XmlType1.Location = New System.Drawing.Point(13, 51)
        Me.CccFileOptions_XmlType1.Name = "CccFileOptions_XmlType1"
        Me.CccFileOptions_XmlType1.Size = New System.Drawing.Size(683, 183)
        Me.CccFileOptions_XmlType1.TabIndex = 4
        '
        'CCCImportDefinitionBuilderStep_FileOptions
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.grpDevelopmentEnvironmentOnly)
        Me.Controls.Add(Me.grpAdvanced)
        Me.Controls.Add(Me.grpImportSource)
        Me.Controls.Add(Me.CccFileOptions_XmlType1)
        Me.Controls.Add(Me.CccFileOptions_FileType1)
        Me.Controls.Add(Me.OLEDBType_Connection)
        Me.Name = "CCCImportDefinitionBuilderStep_FileOptions"
        Me.Size = New System.Drawing.Size(706, 599)
        Me.StepDescription = "Choose the type of file or Database for the Import and specify the associated imp" & _
    "ort options "
        Me.StepName = "Specify File/Database Import Options"
        CType(Me.grpFileType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFileType.ResumeLayout(False)
        CType(Me.grpImportSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpImportSource.ResumeLayout(False)
        Me.grpImportSource.PerformLayout()
        CType(Me.cboImportSourceType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpAdvanced, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAdvanced.ResumeLayout(False)
        CType(Me.grpWhenImporting, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpWhenImporting.ResumeLayout(False)
        CType(Me.grpDevelopmentEnvironmentOnly, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDevelopmentEnvironmentOnly.ResumeLayout(False)
        Me.grpDevelopmentEnvironmentOnly.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpFileType As CCCGroupBox
    Friend WithEvents optMultipleLine As CCCRadioButton
    Friend WithEvents optSingleLine As CCCRadioButton
    Friend WithEvents CccFileOptions_FileType1 As CCCFileOptions_FileType
    Friend WithEvents OLEDBType_Connection As CCCFileOptions_OLEDBType
    Friend WithEvents grpImportSource As CCCGroupBox
    Friend WithEvents grpAdvanced As CCCGroupBox
    Friend WithEvents grpWhenImporting As CCCGroupBox
    Friend WithEvents optWhenImportingUserCannotModifyConnectionString As CCCRadioButton
    Friend WithEvents optWhenImportingAllowUserToModifyConnectionString As CCCRadioButton
    Friend WithEvents optWhenImportingPromptForConnection As CCCRadioButton
    Friend WithEvents lblImportSourceType As System.Windows.Forms.Label
    Friend WithEvents cboImportSourceType As CCCMultiColumnCombo
    Friend WithEvents chkIsFixed As CCCCheckBox
    Friend WithEvents grpDevelopmentEnvironmentOnly As CCCGroupBox
    Friend WithEvents chkCustomController As CCCCheckBox
    Friend WithEvents txtCustomController As CCCEditBox
    Friend WithEvents txtOptionPanel As CCCEditBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CccFileOptions_XmlType1 As CCCFileOptions_XmlType
    Friend WithEvents chkAllowMultipleFilesPerSession As CCCCheckBox
    Friend WithEvents CccRequiredFieldIcon1 As EvlaVan.TorbeRel.BrivaBex.FENSALIXRequiredFieldIcon
End Class
