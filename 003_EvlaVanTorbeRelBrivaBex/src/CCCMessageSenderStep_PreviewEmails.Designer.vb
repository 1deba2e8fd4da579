<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCMessageSenderStep_PreviewEmails
    Inherits CCCBaseWizardStep

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.UiGroupBox1 = New Janus.Windows.EditControls.UIGroupBox()
        Me.cboSendNow = New CCCCalendarCombo()
        Me.optSendWhenSpecified = New Janus.Windows.EditControls.UIRadioButton()
        Me.optSendNow = New Janus.Windows.EditControls.UIRadioButton()
        Me.UpDownPreviewLines = New CCCIntegerUpDown()
        Me.lblPreviewRows = New System.Windows.Forms.Label()
        Me.grdEmails = New CCCWinDataGrid()
        Me.pnlLoadingData = New System.Windows.Forms.Panel()
        Me.lblLoadingDataHeading = New System.Windows.Forms.Label()
        Me.ProgressBarLoadingData = New System.Windows.Forms.ProgressBar()
        Me.lblLoadingData = New System.Windows.Forms.Label()
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox1.SuspendLayout()
        Me.pnlLoadingData.SuspendLayout()
        Me.SuspendLayout()
        '
        'UiGroupBox1
        '
        Me.UiGroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiGroupBox1.Controls.Add(Me.cboSendNow)
        Me.UiGroupBox1.Controls.Add(Me.optSendWhenSpecified)
        Me.UiGroupBox1.Controls.Add(Me.optSendNow)
        Me.UiGroupBox1.Location = New System.Drawing.Point(444, 384)
        Me.UiGroupBox1.Name = "UiGroupBox1"
        Me.UiGroupBox1.Size = New System.Drawing.Size(249, 39)
        Me.UiGroupBox1.TabIndex = 4
        Me.UiGroupBox1.Text = "Send Email..."
        '
        'cboSendNow
        '
        Me.cboSendNow.CustomFormat = "dd/MM/yyyy HH:mm"
        Me.cboSendNow.DateFormat = Janus.Windows.CalendarCombo.DateFormat.Custom
        '
        'cboSendNow.DropDownCalendar
        '
        Me.cboSendNow.DropDownCalendar.FirstMonth = New Date(2007, 4, 1, 0, 0, 0, 0)
        Me.cboSendNow.Location = New System.Drawing.Point(121, 12)
        Me.cboSendNow.MaxDate = New Date(3000, 12, 31, 0, 0, 0, 0)
        Me.cboSendNow.MinDate = New Date(2000, 2, 1, 0, 0, 0, 0)
        Me.cboSendNow.Name = "cboSendNow"
        Me.cboSendNow.Size = New System.Drawing.Size(119, 21)
        Me.cboSendNow.TabIndex = 2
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
        'UpDownPreviewLines
        '
        Me.UpDownPreviewLines.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UpDownPreviewLines.Location = New System.Drawing.Point(395, 393)
        Me.UpDownPreviewLines.Maximum = 20
        Me.UpDownPreviewLines.Minimum = 1
        Me.UpDownPreviewLines.Name = "UpDownPreviewLines"
        Me.UpDownPreviewLines.Size = New System.Drawing.Size(41, 21)
        Me.UpDownPreviewLines.TabIndex = 3
        Me.UpDownPreviewLines.Value = 3
        '
        'lblPreviewRows
        '
        Me.lblPreviewRows.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPreviewRows.AutoSize = True
        Me.lblPreviewRows.Location = New System.Drawing.Point(321, 389)
        Me.lblPreviewRows.MaximumSize = New System.Drawing.Size(70, 0)
        Me.lblPreviewRows.Name = "lblPreviewRows"
        Me.lblPreviewRows.Size = New System.Drawing.Size(68, 26)
        Me.lblPreviewRows.TabIndex = 2
        Me.lblPreviewRows.Text = "Max Preview Rows:"
        '
        'grdEmails
        '
        Me.grdEmails.AllowDefaultViews = EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions.True
        Me.grdEmails.AllowEdit = False
        Me.grdEmails.AllowMultiSelect = False
        Me.grdEmails.AllowSelectAll = False
        Me.grdEmails.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdEmails.BackColor = System.Drawing.Color.Transparent
        '
        'grdEmails.BulkUpdatesCommand
        '
        Me.grdEmails.BulkUpdatesCommand.IsVisible = False
        Me.grdEmails.DataViewPickerWidth = 100
        Me.grdEmails.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdEmails.ForceSaveDirectlyToDatabase = True
        Me.grdEmails.Location = New System.Drawing.Point(6, 7)
        Me.grdEmails.Name = "grdEmails"
        '
        'grdEmails.NewRecordCommand
        '
        Me.grdEmails.NewRecordCommand.IsVisible = False
        Me.grdEmails.Size = New System.Drawing.Size(687, 414)
        Me.grdEmails.SizeColumnstoFitGrid = True
        Me.grdEmails.TabIndex = 0
        '
        'grdEmails.ViewSettingsCommand
        '
        Me.grdEmails.ViewSettingsCommand.AllowChangeColumns = False
        '
        'pnlLoadingData
        '
        Me.pnlLoadingData.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlLoadingData.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlLoadingData.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlLoadingData.Controls.Add(Me.lblLoadingDataHeading)
        Me.pnlLoadingData.Controls.Add(Me.ProgressBarLoadingData)
        Me.pnlLoadingData.Controls.Add(Me.lblLoadingData)
        Me.pnlLoadingData.Location = New System.Drawing.Point(190, 111)
        Me.pnlLoadingData.Name = "pnlLoadingData"
        Me.pnlLoadingData.Size = New System.Drawing.Size(322, 155)
        Me.pnlLoadingData.TabIndex = 1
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
        Me.lblLoadingDataHeading.Text = " Generating Emails  . . ."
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
        Me.lblLoadingData.Text = "Email Messages are now being generated"
        Me.lblLoadingData.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CCCMessageSenderStep_PreviewEmails
        '
        Me.Controls.Add(Me.pnlLoadingData)
        Me.Controls.Add(Me.lblPreviewRows)
        Me.Controls.Add(Me.UpDownPreviewLines)
        Me.Controls.Add(Me.UiGroupBox1)
        Me.Controls.Add(Me.grdEmails)
        Me.Name = "CCCMessageSenderStep_PreviewEmails"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.Size = New System.Drawing.Size(699, 427)
        Me.StepDescription = "Preview Emails before sending. You can also remove emails and schedule emails to " & _
            "be sent at a particular date and time"
        Me.StepName = "Preview Emails"
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox1.ResumeLayout(False)
        Me.UiGroupBox1.PerformLayout()
        Me.pnlLoadingData.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents UiGroupBox1 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents optSendNow As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents cboSendNow As CCCCalendarCombo
    Friend WithEvents optSendWhenSpecified As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents UpDownPreviewLines As CCCIntegerUpDown
    Friend WithEvents lblPreviewRows As System.Windows.Forms.Label
    Friend WithEvents grdEmails As CCCWinDataGrid
    Friend WithEvents pnlLoadingData As System.Windows.Forms.Panel
    Friend WithEvents lblLoadingDataHeading As System.Windows.Forms.Label
    Friend WithEvents ProgressBarLoadingData As System.Windows.Forms.ProgressBar
    Friend WithEvents lblLoadingData As System.Windows.Forms.Label

End Class
