<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXMessageSenderStep_Envelope_Recipients
	Inherits FENSALIXBaseWizardStep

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
		Me.ReceipantUpDown = New EvlaVan.TorbeRel.BrivaBex.FENSALIXUpDown()
		Me.grdRecipients = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
		Me.SuspendLayout()
		'
		'ReceipantUpDown
		'
		Me.ReceipantUpDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.ReceipantUpDown.BackColor = System.Drawing.Color.Transparent
		Me.ReceipantUpDown.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ReceipantUpDown.Location = New System.Drawing.Point(668, 15)
		Me.ReceipantUpDown.MaximumSize = New System.Drawing.Size(26, 52)
		Me.ReceipantUpDown.MinimumSize = New System.Drawing.Size(26, 52)
		Me.ReceipantUpDown.Name = "ReceipantUpDown"
		Me.ReceipantUpDown.Size = New System.Drawing.Size(26, 52)
		Me.ReceipantUpDown.TabIndex = 41
		'
		'grdRecipients
		'
		Me.grdRecipients.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.grdRecipients.BackColor = System.Drawing.Color.Transparent
		Me.grdRecipients.BulkUpdatesCommand.IsEnabled = False
		Me.grdRecipients.BulkUpdatesCommand.IsVisible = False
		Me.grdRecipients.DisplayDataSourceOptionsCommand.IsVisible = False
		Me.grdRecipients.ExportToExcelCommand.IsVisible = False
		Me.grdRecipients.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.grdRecipients.Location = New System.Drawing.Point(4, 15)
		Me.grdRecipients.Name = "grdRecipients"
		Me.grdRecipients.Size = New System.Drawing.Size(665, 396)
		Me.grdRecipients.SizeColumnstoFitGrid = True
		Me.grdRecipients.TabIndex = 40
		Me.grdRecipients.ViewSettingsCommand.AllowChangeColumns = False
		Me.grdRecipients.ViewSettingsCommand.AllowConditionalFormatting = False
		Me.grdRecipients.ViewSettingsCommand.AllowFiltering = False
		Me.grdRecipients.ViewSettingsCommand.AllowSavingLoadingViews = False
		Me.grdRecipients.ViewSettingsCommand.AllowSettingsRestoreDefault = False
		Me.grdRecipients.ViewSettingsCommand.AllowSorting = False
		'
		'FENSALIXMessageSenderStep_Envelope_Recipients
		'
		Me.Controls.Add(Me.ReceipantUpDown)
		Me.Controls.Add(Me.grdRecipients)
		Me.Name = "FENSALIXMessageSenderStep_Envelope_Recipients"
		Me.Padding = New System.Windows.Forms.Padding(3)
		Me.Size = New System.Drawing.Size(699, 427)
		Me.StepName = "Recipients"
		Me.StepDescription = "List of recipient records that will be generated when Sending Envelopes."
		Me.ResumeLayout(False)

	End Sub

	Protected WithEvents ReceipantUpDown As FENSALIXUpDown
	Public WithEvents grdRecipients As FENSALIXWinDataGrid
End Class
