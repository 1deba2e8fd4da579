<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXActionDataUpdatesFormSave
    Inherits CCCbaseForm

    'Form overrides dispose to clean up the component list.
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
        Dim GridSavedUpdates_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXActionDataUpdatesFormSave))
        Me.btnCancel = New Janus.Windows.EditControls.UIButton()
        Me.btnOK = New Janus.Windows.EditControls.UIButton()
        Me.grpUpdateType = New Janus.Windows.EditControls.UIGroupBox()
        Me.GridSavedUpdates = New Janus.Windows.GridEX.GridEX()
        Me.optUpdatesSystem = New Janus.Windows.EditControls.UIRadioButton()
        Me.optUpdatesMy = New Janus.Windows.EditControls.UIRadioButton()
        Me.txtUpdateName = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.lblSaveAs = New System.Windows.Forms.Label()
        CType(Me.grpUpdateType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpUpdateType.SuspendLayout()
        CType(Me.GridSavedUpdates, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(449, 351)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 32)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "&Cancel"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(347, 351)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 32)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "&OK"
        '
        'grpUpdateType
        '
        Me.grpUpdateType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grpUpdateType.BackColor = System.Drawing.Color.Transparent
        Me.grpUpdateType.Controls.Add(Me.GridSavedUpdates)
        Me.grpUpdateType.Controls.Add(Me.optUpdatesSystem)
        Me.grpUpdateType.Controls.Add(Me.optUpdatesMy)
        Me.grpUpdateType.Location = New System.Drawing.Point(6, 31)
        Me.grpUpdateType.Name = "grpUpdateType"
        Me.grpUpdateType.Size = New System.Drawing.Size(539, 314)
        Me.grpUpdateType.TabIndex = 10
        Me.grpUpdateType.Text = "Update Type"
        '
        'GridSavedUpdates
        '
        Me.GridSavedUpdates.AllowCardSizing = False
        Me.GridSavedUpdates.AllowColumnDrag = False
        Me.GridSavedUpdates.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GridSavedUpdates.AutomaticSort = False
        Me.GridSavedUpdates.ColumnAutoResize = True
        GridSavedUpdates_DesignTimeLayout.LayoutString = resources.GetString("GridSavedUpdates_DesignTimeLayout.LayoutString")
        Me.GridSavedUpdates.DesignTimeLayout = GridSavedUpdates_DesignTimeLayout
        Me.GridSavedUpdates.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.GridSavedUpdates.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.GridSavedUpdates.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GridSavedUpdates.GroupByBoxVisible = False
        Me.GridSavedUpdates.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridSavedUpdates.Location = New System.Drawing.Point(8, 40)
        Me.GridSavedUpdates.Name = "GridSavedUpdates"
        Me.GridSavedUpdates.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridSavedUpdates.SelectedInactiveFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.GridSavedUpdates.SelectedInactiveFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.GridSavedUpdates.Size = New System.Drawing.Size(523, 266)
        Me.GridSavedUpdates.TabIndex = 2
        '
        'optUpdatesSystem
        '
        Me.optUpdatesSystem.Location = New System.Drawing.Point(146, 16)
        Me.optUpdatesSystem.Name = "optUpdatesSystem"
        Me.optUpdatesSystem.Size = New System.Drawing.Size(149, 18)
        Me.optUpdatesSystem.TabIndex = 1
        Me.optUpdatesSystem.Text = "Shared Saved Bulk Updates"
        '
        'optUpdatesMy
        '
        Me.optUpdatesMy.Checked = True
        Me.optUpdatesMy.Location = New System.Drawing.Point(11, 16)
        Me.optUpdatesMy.Name = "optUpdatesMy"
        Me.optUpdatesMy.Size = New System.Drawing.Size(129, 18)
        Me.optUpdatesMy.TabIndex = 0
        Me.optUpdatesMy.TabStop = True
        Me.optUpdatesMy.Text = "My Saved Bulk Updates"
        '
        'txtUpdateName
        '
        Me.txtUpdateName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUpdateName.Location = New System.Drawing.Point(102, 3)
        Me.txtUpdateName.Name = "txtUpdateName"
        Me.txtUpdateName.Size = New System.Drawing.Size(443, 21)
        Me.txtUpdateName.TabIndex = 9
        Me.txtUpdateName.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'lblSaveAs
        '
        Me.lblSaveAs.Location = New System.Drawing.Point(6, 3)
        Me.lblSaveAs.Name = "lblSaveAs"
        Me.lblSaveAs.Size = New System.Drawing.Size(90, 24)
        Me.lblSaveAs.TabIndex = 11
        Me.lblSaveAs.Text = "Save Update As:"
        Me.lblSaveAs.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FENSALIXActionDataUpdatesFormSave
        '
        Me.AcceptButton = Me.btnOK
        Me.AllowFeatureUsageLogging = False
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(551, 389)
        Me.ContextType = EvlaVan.TorbeRel.BrivaBex.ContextType.IgnoreMeImNotHere
        Me.ControlBox = False
        Me.Controls.Add(Me.grpUpdateType)
        Me.Controls.Add(Me.txtUpdateName)
        Me.Controls.Add(Me.lblSaveAs)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "FENSALIXActionDataUpdatesFormSave"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Save Bulk Update Definition"
        CType(Me.grpUpdateType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpUpdateType.ResumeLayout(False)
        CType(Me.GridSavedUpdates, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCancel As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnOK As Janus.Windows.EditControls.UIButton
    Friend WithEvents grpUpdateType As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents GridSavedUpdates As Janus.Windows.GridEX.GridEX
    Friend WithEvents optUpdatesSystem As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optUpdatesMy As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents txtUpdateName As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents lblSaveAs As System.Windows.Forms.Label
End Class
