<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCMessageSenderStep_PreviewSMS
    Inherits CCCBaseWizardStep

    'Component overrides dispose to clean up the component list.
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
        Me.grdSMS = New CCCWinDataGrid
        Me.lblPreviewRows = New System.Windows.Forms.Label
        Me.UpDownPreviewLines = New CCCIntegerUpDown
        Me.UiGroupBox1 = New Janus.Windows.EditControls.UIGroupBox
        Me.cboSendNow = New CCCCalendarCombo
        Me.optSendWhenSpecified = New Janus.Windows.EditControls.UIRadioButton
        Me.optSendNow = New Janus.Windows.EditControls.UIRadioButton
        Me.chkDeliveryReportRequired = New CCCCheckBox
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'grdSMS
        '
        Me.grdSMS.AllowEdit = False
        Me.grdSMS.AllowMultiSelect = False
        Me.grdSMS.AllowSelectAll = False
        Me.grdSMS.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdSMS.BackColor = System.Drawing.Color.Transparent
        Me.grdSMS.BulkUpdatesCommand.IsVisible = False
        Me.grdSMS.DataViewPickerWidth = 100
        Me.grdSMS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdSMS.ForceSaveDirectlyToDatabase = True
        Me.grdSMS.Location = New System.Drawing.Point(6, 8)
        Me.grdSMS.Name = "grdSMS"
        Me.grdSMS.NewRecordCommand.IsVisible = False
        Me.grdSMS.Size = New System.Drawing.Size(687, 413)
        Me.grdSMS.SizeColumnstoFitGrid = True
        Me.grdSMS.TabIndex = 0
        Me.grdSMS.ViewSettingsCommand.AllowChangeColumns = False
        '
        'lblPreviewRows
        '
        Me.lblPreviewRows.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPreviewRows.Location = New System.Drawing.Point(352, 391)
        Me.lblPreviewRows.Name = "lblPreviewRows"
        Me.lblPreviewRows.Size = New System.Drawing.Size(68, 28)
        Me.lblPreviewRows.TabIndex = 2
        Me.lblPreviewRows.Text = "Max Preview Rows:"
        '
        'UpDownPreviewLines
        '
        Me.UpDownPreviewLines.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UpDownPreviewLines.Location = New System.Drawing.Point(423, 395)
        Me.UpDownPreviewLines.Maximum = 10
        Me.UpDownPreviewLines.Minimum = 3
        Me.UpDownPreviewLines.Name = "UpDownPreviewLines"
        Me.UpDownPreviewLines.Size = New System.Drawing.Size(41, 21)
        Me.UpDownPreviewLines.TabIndex = 3
        Me.UpDownPreviewLines.Value = 3
        '
        'UiGroupBox1
        '
        Me.UiGroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiGroupBox1.Controls.Add(Me.cboSendNow)
        Me.UiGroupBox1.Controls.Add(Me.optSendWhenSpecified)
        Me.UiGroupBox1.Controls.Add(Me.optSendNow)
        Me.UiGroupBox1.Location = New System.Drawing.Point(468, 384)
        Me.UiGroupBox1.Name = "UiGroupBox1"
        Me.UiGroupBox1.Size = New System.Drawing.Size(225, 39)
        Me.UiGroupBox1.TabIndex = 4
        Me.UiGroupBox1.Text = "Send SMS..."
        '
        'cboSendNow
        '
        Me.cboSendNow.CustomFormat = "dd/MM/yyyy HH:mm"
        Me.cboSendNow.DateFormat = CType(4, Janus.Windows.CalendarCombo.DateFormat)
        Me.cboSendNow.DropDownCalendar.FirstMonth = New Date(2007, 4, 1, 0, 0, 0, 0)
        Me.cboSendNow.Location = New System.Drawing.Point(104, 11)
        Me.cboSendNow.Name = "cboSendNow"
        Me.cboSendNow.Size = New System.Drawing.Size(118, 21)
        Me.cboSendNow.TabIndex = 2
        '
        'optSendWhenSpecified
        '
        Me.optSendWhenSpecified.Location = New System.Drawing.Point(55, 13)
        Me.optSendWhenSpecified.Name = "optSendWhenSpecified"
        Me.optSendWhenSpecified.Size = New System.Drawing.Size(49, 18)
        Me.optSendWhenSpecified.TabIndex = 1
        Me.optSendWhenSpecified.Text = "Later:"
        '
        'optSendNow
        '
        Me.optSendNow.Location = New System.Drawing.Point(10, 13)
        Me.optSendNow.Name = "optSendNow"
        Me.optSendNow.Size = New System.Drawing.Size(40, 18)
        Me.optSendNow.TabIndex = 0
        Me.optSendNow.Text = "Now"
        '
        'chkDeliveryReportRequired
        '
        Me.chkDeliveryReportRequired.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkDeliveryReportRequired.Location = New System.Drawing.Point(286, 390)
        Me.chkDeliveryReportRequired.Name = "chkDeliveryReportRequired"
        Me.chkDeliveryReportRequired.Size = New System.Drawing.Size(60, 28)
        Me.chkDeliveryReportRequired.TabIndex = 1
        Me.chkDeliveryReportRequired.Text = "Delivery Report?"
        '
        'CCCMessageSenderStep_PreviewSMS
        '
        Me.Controls.Add(Me.chkDeliveryReportRequired)
        Me.Controls.Add(Me.lblPreviewRows)
        Me.Controls.Add(Me.UpDownPreviewLines)
        Me.Controls.Add(Me.UiGroupBox1)
        Me.Controls.Add(Me.grdSMS)
        Me.Name = "CCCMessageSenderStep_PreviewSMS"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.Size = New System.Drawing.Size(699, 427)
        Me.StepDescription = "Preview SMS before sending. You can also remove messages and schedule them to be " & _
            "sent at a particular date and time"
        Me.StepName = "Preview SMS"
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox1.ResumeLayout(False)
        Me.UiGroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grdSMS As CCCWinDataGrid
    Friend WithEvents lblPreviewRows As System.Windows.Forms.Label
    Friend WithEvents UpDownPreviewLines As CCCIntegerUpDown
    Friend WithEvents UiGroupBox1 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents cboSendNow As CCCCalendarCombo
    Friend WithEvents optSendWhenSpecified As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optSendNow As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents chkDeliveryReportRequired As CCCCheckBox

End Class
