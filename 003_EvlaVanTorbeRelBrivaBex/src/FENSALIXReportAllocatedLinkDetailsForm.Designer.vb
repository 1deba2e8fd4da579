<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXReportAllocatedLinkDetailsForm
	Inherits FENSALIXReportAllocatedLinkDetailsFormInner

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
		Dim ControlExtensionProperites1 As ControlExtensionProperites = New ControlExtensionProperites()
		Dim ControlExtensionProperites2 As ControlExtensionProperites = New ControlExtensionProperites()
		Me.DataSourceLinkIDCCCField = New FENSALIXField()
		Me.ChildKeyFieldsFensalixField = New FENSALIXField()
		Me.SuspendLayout()
		'
		'DetailsToolbar
		'
		Me.DetailsToolbar.Location = New System.Drawing.Point(3, 120)
		Me.DetailsToolbar.Size = New System.Drawing.Size(464, 38)
		'
		'DataSourceLinkIDCCCField
		'
		Me.DataSourceLinkIDCCCField.ColumnNameForBinding = "DataSourceLinkID"
		Me.DataSourceLinkIDCCCField.Location = New System.Drawing.Point(6, 6)
		Me.DataSourceLinkIDCCCField.Name = "DataSourceLinkIDCCCField"
		Me.DataSourceLinkIDCCCField.Size = New System.Drawing.Size(445, 23)
		Me.DataSourceLinkIDCCCField.TabIndex = 1003
		Me.DataSourceLinkIDCCCField.Tag = ControlExtensionProperites1
		'
		'ChildKeyFieldsFensalixField
		'
		Me.ChildKeyFieldsFensalixField.ColumnNameForBinding = "ChildKeyFields"
		Me.ChildKeyFieldsFensalixField.Location = New System.Drawing.Point(6, 35)
		Me.ChildKeyFieldsFensalixField.Name = "ChildKeyFieldsFensalixField"
		Me.ChildKeyFieldsFensalixField.Size = New System.Drawing.Size(445, 23)
		Me.ChildKeyFieldsFensalixField.TabIndex = 1004
		Me.ChildKeyFieldsFensalixField.Tag = ControlExtensionProperites2
		'
		'FENSALIXReportAllocatedLinkDetailsForm
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.ClientSize = New System.Drawing.Size(470, 161)
		Me.Controls.Add(Me.ChildKeyFieldsFensalixField)
		Me.Controls.Add(Me.DataSourceLinkIDCCCField)
		Me.DisplayFullAuditDetails = Global.EvlaVan.TorbeRel.VallaDor.FullAuditDetails.Yes
		Me.Name = "FENSALIXReportAllocatedLinkDetailsForm"
		Me.ShowDetailsToolbar = True
		Me.Text = "FENSALIXReportAllocatedLinkDetailsForm"
		Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
		Me.Controls.SetChildIndex(Me.DataSourceLinkIDCCCField, 0)
		Me.Controls.SetChildIndex(Me.ChildKeyFieldsFensalixField, 0)
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents DataSourceLinkIDCCCField As FENSALIXField
	Friend WithEvents ChildKeyFieldsFensalixField As FENSALIXField
End Class
