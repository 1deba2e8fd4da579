<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXMessageSenderStep_PreviewMessage
	Inherits BrivaBex.FENSALIXBaseWizardStep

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
        Dim ControlExtentionProperites3 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Me.grdMessage = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.pnlLoadingData = New System.Windows.Forms.Panel()
        Me.lblLoadingDataHeading = New System.Windows.Forms.Label()
        Me.ProgressBarLoadingData = New System.Windows.Forms.ProgressBar()
        Me.lblLoadingData = New System.Windows.Forms.Label()
        Me.UiGroupBox1 = New Janus.Windows.EditControls.UIGroupBox()
        Me.cboSendNow = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCalendarCombo()
        Me.optSendWhenSpecified = New Janus.Windows.EditControls.UIRadioButton()
        Me.optSendNow = New Janus.Windows.EditControls.UIRadioButton()
        Me.pnlLoadingData.SuspendLayout()
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'grdMessage
        '
        Me.grdMessage.AllowEdit = False
        Me.grdMessage.AllowMultiSelect = False
        Me.grdMessage.AllowSelectAll = False
        Me.grdMessage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdMessage.BackColor = System.Drawing.Color.Transparent
        Me.grdMessage.DataViewPickerWidth = 100
        Me.grdMessage.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdMessage.ForceSaveDirectlyToDatabase = True
        Me.grdMessage.Location = New System.Drawing.Point(9, 8)
        Me.grdMessage.Name = "grdMessage"
        Me.grdMessage.NewRecordCommand.IsVisible = False
        Me.grdMessage.Size = New System.Drawing.Size(687, 413)
        Me.grdMessage.SizeColumnstoFitGrid = True
        Me.grdMessage.TabIndex = 1
        Me.grdMessage.ViewSettingsCommand.AllowChangeColumns = False
        '
        'pnlLoadingData
        '
        Me.pnlLoadingData.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlLoadingData.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlLoadingData.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlLoadingData.Controls.Add(Me.lblLoadingDataHeading)
        Me.pnlLoadingData.Controls.Add(Me.ProgressBarLoadingData)
        Me.pnlLoadingData.Controls.Add(Me.lblLoadingData)
        Me.pnlLoadingData.Location = New System.Drawing.Point(191, 137)
        Me.pnlLoadingData.Name = "pnlLoadingData"
        Me.pnlLoadingData.Size = New System.Drawing.Size(322, 155)
        Me.pnlLoadingData.TabIndex = 2
        Me.pnlLoadingData.Visible = False
        '
        'lblLoadingDataHeading
        '
        Me.lblLoadingDataHeading.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLoadingDataHeading.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.lblLoadingDataHeading.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoadingDataHeading.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lblLoadingDataHeading.Location = New System.Drawing.Point(20, 16)
        Me.lblLoadingDataHeading.Name = "lblLoadingDataHeading"
        Me.lblLoadingDataHeading.Size = New System.Drawing.Size(280, 28)
        Me.lblLoadingDataHeading.TabIndex = 0
        Me.lblLoadingDataHeading.Text = " Generating Teams Messages  . . ."
        Me.lblLoadingDataHeading.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ProgressBarLoadingData
        '
        Me.ProgressBarLoadingData.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBarLoadingData.Location = New System.Drawing.Point(21, 118)
        Me.ProgressBarLoadingData.Name = "ProgressBarLoadingData"
        Me.ProgressBarLoadingData.Size = New System.Drawing.Size(279, 19)
        Me.ProgressBarLoadingData.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBarLoadingData.TabIndex = 2
        '
        'lblLoadingData
        '
        Me.lblLoadingData.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLoadingData.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lblLoadingData.Location = New System.Drawing.Point(35, 51)
        Me.lblLoadingData.Name = "lblLoadingData"
        Me.lblLoadingData.Size = New System.Drawing.Size(254, 58)
        Me.lblLoadingData.TabIndex = 1
        Me.lblLoadingData.Text = "Teams Messages are now being generated"
        Me.lblLoadingData.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UiGroupBox1
        '
        Me.UiGroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiGroupBox1.Controls.Add(Me.cboSendNow)
        Me.UiGroupBox1.Controls.Add(Me.optSendWhenSpecified)
        Me.UiGroupBox1.Controls.Add(Me.optSendNow)
        Me.UiGroupBox1.Location = New System.Drawing.Point(447, 384)
        Me.UiGroupBox1.Name = "UiGroupBox1"
        Me.UiGroupBox1.Size = New System.Drawing.Size(249, 39)
        Me.UiGroupBox1.TabIndex = 5
        Me.UiGroupBox1.Text = "Send Message..."
        '
        'cboSendNow
        '
        Me.cboSendNow.CustomFormat = "dd/MM/yyyy HH:mm"
        Me.cboSendNow.DateFormat = Janus.Windows.CalendarCombo.DateFormat.Custom
        Me.cboSendNow.DropDownCalendar.FirstMonth = New Date(2007, 4, 1, 0, 0, 0, 0)
        Me.cboSendNow.Location = New System.Drawing.Point(121, 12)
        Me.cboSendNow.MaxDate = New Date(3000, 12, 31, 0, 0, 0, 0)
        Me.cboSendNow.MinDate = New Date(2000, 2, 1, 0, 0, 0, 0)
        Me.cboSendNow.Name = "cboSendNow"
        Me.cboSendNow.Size = New System.Drawing.Size(119, 21)
        Me.cboSendNow.TabIndex = 2
        Me.cboSendNow.Tag = ControlExtentionProperites3
        '
        'optSendWhenSpecified
        '
        Me.optSendWhenSpecified.Location = New System.Drawing.Point(69, 14)
        Me.optSendWhenSpecified.Name = "optSendWhenSpecified"
        Me.optSendWhenSpecified.Size = New System.Drawing.Size(57, 18)
        Me.optSendWhenSpecified.TabIndex = 1
        Me.optSendWhenSpecified.Text = "Later:"
        '
        'optSendNow
        '
        Me.optSendNow.Location = New System.Drawing.Point(12, 14)
        Me.optSendNow.Name = "optSendNow"
        Me.optSendNow.Size = New System.Drawing.Size(56, 18)
        Me.optSendNow.TabIndex = 0
        Me.optSendNow.Text = "Now"
        '
        'FENSALIXMessageSenderStep_PreviewMessage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.UiGroupBox1)
        Me.Controls.Add(Me.pnlLoadingData)
        Me.Controls.Add(Me.grdMessage)
        Me.Name = "FENSALIXMessageSenderStep_PreviewMessage"
        Me.StepDescription = "Preview Messages before sending."
        Me.StepName = "Preview Teams Messages"
        Me.pnlLoadingData.ResumeLayout(False)
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox1.ResumeLayout(False)
        Me.UiGroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grdMessage As EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid
    Friend WithEvents pnlLoadingData As System.Windows.Forms.Panel
    Friend WithEvents lblLoadingDataHeading As System.Windows.Forms.Label
    Friend WithEvents ProgressBarLoadingData As System.Windows.Forms.ProgressBar
    Friend WithEvents lblLoadingData As System.Windows.Forms.Label
    Friend WithEvents UiGroupBox1 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents cboSendNow As EvlaVan.TorbeRel.BrivaBex.FENSALIXCalendarCombo
    Friend WithEvents optSendWhenSpecified As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optSendNow As Janus.Windows.EditControls.UIRadioButton
End Class
