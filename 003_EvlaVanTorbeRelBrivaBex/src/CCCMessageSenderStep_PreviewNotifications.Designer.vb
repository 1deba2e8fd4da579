<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCMessageSenderStep_PreviewNotifications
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
        Me.grdNotifications = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.lblPreviewRows = New System.Windows.Forms.Label()
        Me.UpDownPreviewLines = New EvlaVan.TorbeRel.BrivaBex.FENSALIXIntegerUpDown()
        Me.SuspendLayout()
        '
        'grdNotifications
        '
        Me.grdNotifications.AllowEdit = False
        Me.grdNotifications.AllowMultiSelect = False
        Me.grdNotifications.AllowSelectAll = False
        Me.grdNotifications.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdNotifications.BackColor = System.Drawing.Color.Transparent
        Me.grdNotifications.BulkUpdatesCommand.IsVisible = False
        Me.grdNotifications.DataViewPickerWidth = 100
        Me.grdNotifications.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdNotifications.Location = New System.Drawing.Point(6, 8)
        Me.grdNotifications.Name = "grdNotifications"
        Me.grdNotifications.NewRecordCommand.IsVisible = False
        Me.grdNotifications.Size = New System.Drawing.Size(687, 413)
        Me.grdNotifications.SizeColumnstoFitGrid = True
        Me.grdNotifications.TabIndex = 0
        Me.grdNotifications.ViewSettingsCommand.AllowChangeColumns = False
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
        'CCCMessageSenderStep_PreviewNotifications
        '
        Me.Controls.Add(Me.lblPreviewRows)
        Me.Controls.Add(Me.UpDownPreviewLines)
        Me.Controls.Add(Me.grdNotifications)
        Me.Name = "CCCMessageSenderStep_PreviewNotifications"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.Size = New System.Drawing.Size(699, 427)
        Me.StepDescription = "Preview Notification messages before sending. You can also remove or edit indivi" &
    "dual messages."
        Me.StepName = "Preview Notifications"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents grdNotifications As CCCWinDataGrid
    Friend WithEvents lblPreviewRows As Label
    Friend WithEvents UpDownPreviewLines As CCCIntegerUpDown
End Class
