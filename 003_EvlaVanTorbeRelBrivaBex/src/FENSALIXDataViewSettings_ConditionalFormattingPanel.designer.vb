<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FENSALIXDataViewSettings_ConditionalFormattingPanel
	Inherits CCCbaseUserControl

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
		Dim GridConditionalFormatting_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXDataViewSettings_ConditionalFormattingPanel))
		Me.btnRemoveAllConditionalFormat = New Janus.Windows.EditControls.UIButton()
		Me.btnRemoveConditionalFormat = New Janus.Windows.EditControls.UIButton()
		Me.GridConditionalFormatting = New Janus.Windows.GridEX.GridEX()
		Me.ConditionalFormattingUpDown = New FENSALIXUpDown()
		CType(Me.GridConditionalFormatting, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'btnRemoveAllConditionalFormat
		'
		Me.btnRemoveAllConditionalFormat.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.btnRemoveAllConditionalFormat.Location = New System.Drawing.Point(102, 572)
		Me.btnRemoveAllConditionalFormat.Name = "btnRemoveAllConditionalFormat"
		Me.btnRemoveAllConditionalFormat.Size = New System.Drawing.Size(96, 32)
		Me.btnRemoveAllConditionalFormat.TabIndex = 3
		Me.btnRemoveAllConditionalFormat.Text = "Re&move All"
		'
		'btnRemoveConditionalFormat
		'
		Me.btnRemoveConditionalFormat.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.btnRemoveConditionalFormat.Location = New System.Drawing.Point(0, 572)
		Me.btnRemoveConditionalFormat.Name = "btnRemoveConditionalFormat"
		Me.btnRemoveConditionalFormat.Size = New System.Drawing.Size(96, 32)
		Me.btnRemoveConditionalFormat.TabIndex = 2
		Me.btnRemoveConditionalFormat.Text = "&Remove"
		'
		'GridConditionalFormatting
		'
		Me.GridConditionalFormatting.AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.[True]
		Me.GridConditionalFormatting.AllowCardSizing = False
		Me.GridConditionalFormatting.AllowColumnDrag = False
		Me.GridConditionalFormatting.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.[True]
		Me.GridConditionalFormatting.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
						Or System.Windows.Forms.AnchorStyles.Left) _
						Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.GridConditionalFormatting.AutoEdit = True
		Me.GridConditionalFormatting.AutomaticSort = False
		Me.GridConditionalFormatting.ColumnAutoResize = True
		GridConditionalFormatting_DesignTimeLayout.LayoutString = resources.GetString("GridConditionalFormatting_DesignTimeLayout.LayoutString")
		Me.GridConditionalFormatting.DesignTimeLayout = GridConditionalFormatting_DesignTimeLayout
		Me.GridConditionalFormatting.EditorsControlStyle.HoverBaseColor = System.Drawing.SystemColors.Control
		Me.GridConditionalFormatting.FocusCellFormatStyle.BackColor = System.Drawing.Color.White
		Me.GridConditionalFormatting.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.GridConditionalFormatting.GroupByBoxVisible = False
		Me.GridConditionalFormatting.HideSelection = Janus.Windows.GridEX.HideSelection.[True]
		Me.GridConditionalFormatting.Location = New System.Drawing.Point(0, 0)
		Me.GridConditionalFormatting.Name = "GridConditionalFormatting"
		Me.GridConditionalFormatting.SelectedInactiveFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
		Me.GridConditionalFormatting.SelectedInactiveFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
		Me.GridConditionalFormatting.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection
		Me.GridConditionalFormatting.Size = New System.Drawing.Size(719, 569)
		Me.GridConditionalFormatting.TabIndex = 0
		'
		'ConditionalFormattingUpDown
		'
		Me.ConditionalFormattingUpDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.ConditionalFormattingUpDown.BackColor = System.Drawing.Color.Transparent
		Me.ConditionalFormattingUpDown.Location = New System.Drawing.Point(719, 22)
		Me.ConditionalFormattingUpDown.MaximumSize = New System.Drawing.Size(26, 52)
		Me.ConditionalFormattingUpDown.MinimumSize = New System.Drawing.Size(26, 52)
		Me.ConditionalFormattingUpDown.Name = "ConditionalFormattingUpDown"
		Me.ConditionalFormattingUpDown.Size = New System.Drawing.Size(26, 52)
		Me.ConditionalFormattingUpDown.TabIndex = 1
		'
		'FENSALIXDataViewSettings_ConditionalFormattingPanel
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.Color.Transparent
		Me.Controls.Add(Me.btnRemoveAllConditionalFormat)
		Me.Controls.Add(Me.btnRemoveConditionalFormat)
		Me.Controls.Add(Me.ConditionalFormattingUpDown)
		Me.Controls.Add(Me.GridConditionalFormatting)
		Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Name = "FENSALIXDataViewSettings_ConditionalFormattingPanel"
		Me.Size = New System.Drawing.Size(745, 604)
		CType(Me.GridConditionalFormatting, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents btnRemoveAllConditionalFormat As Janus.Windows.EditControls.UIButton
	Friend WithEvents btnRemoveConditionalFormat As Janus.Windows.EditControls.UIButton
	Friend WithEvents ConditionalFormattingUpDown As FENSALIXUpDown
	Friend WithEvents GridConditionalFormatting As Janus.Windows.GridEX.GridEX

End Class
