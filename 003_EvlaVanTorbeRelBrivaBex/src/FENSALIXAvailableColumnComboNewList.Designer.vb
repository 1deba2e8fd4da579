Partial Class FENSALIXAvailableColumnComboNewList
    Inherits FENSALIXMultiColumnComboSearchableList

    Friend WithEvents chkShowInvisible As FENSALIXCheckBox
    Friend WithEvents btnAscending As FENSALIXButton
    Friend WithEvents btnCategories As FENSALIXButton
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents cboDataSourcePicker As FENSALIXMultiColumnComboSearchable

    'Required by the Windows Form Designer
    Private Sub InitializeComponent()
        Me.cboDataSourcePicker = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnComboSearchable()
        Me.chkShowInvisible = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.btnAscending = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.btnCategories = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.SuspendLayout()
        '
        'grdSearch
        '
        Me.grdSearch.BulkUpdatesCommand.IsEnabled = False
        Me.grdSearch.BulkUpdatesCommand.IsVisible = False
        Me.grdSearch.DeleteCommand.IsEnabled = False
        Me.grdSearch.DeleteCommand.IsVisible = False
        Me.grdSearch.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdSearch.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdSearch.ExportToExcelCommand.IsEnabled = False
        Me.grdSearch.ExportToExcelCommand.IsVisible = False
        Me.grdSearch.Location = New System.Drawing.Point(0, 29)
        Me.grdSearch.NewRecordCommand.IsEnabled = False
        Me.grdSearch.NewRecordCommand.IsVisible = False
        Me.grdSearch.ShowColumnTotals = EvlaVan.TorbeRel.VallaDor.ShowColumnTotalsMode.GroupTotalsOnly
        Me.grdSearch.Size = New System.Drawing.Size(208, 263)
        Me.grdSearch.ViewDetailsCommand.IsEnabled = False
        Me.grdSearch.ViewDetailsCommand.IsVisible = False
        Me.grdSearch.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdSearch.ViewSettingsCommand.AllowConditionalFormatting = False
        Me.grdSearch.ViewSettingsCommand.AllowFiltering = False
        Me.grdSearch.ViewSettingsCommand.AllowLinkedDataSourceColumns = False
        Me.grdSearch.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdSearch.ViewSettingsCommand.AllowSettingsRestoreDefault = False
        Me.grdSearch.ViewSettingsCommand.IsEnabled = False
        Me.grdSearch.ViewSettingsCommand.IsVisible = False
        Me.grdSearch.ViewSettingsCommand.SelectingViewsIsEnabled = False
        '
        'cboDataSourcePicker
        '
        Me.cboDataSourcePicker.AcceptsReturn = True
        Me.cboDataSourcePicker.AcceptsTab = True
        Me.cboDataSourcePicker.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDataSourcePicker.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.Ellipsis
        Me.cboDataSourcePicker.Location = New System.Drawing.Point(56, 4)
        Me.cboDataSourcePicker.Name = "cboDataSourcePicker"
        Me.cboDataSourcePicker.Size = New System.Drawing.Size(112, 21)
        Me.cboDataSourcePicker.TabIndex = 2
        '
        'chkShowInvisible
        '
        Me.chkShowInvisible.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkShowInvisible.Location = New System.Drawing.Point(171, 5)
        Me.chkShowInvisible.Name = "chkShowInvisible"
        Me.chkShowInvisible.ShowFocusRectangle = False
        Me.chkShowInvisible.Size = New System.Drawing.Size(35, 18)
        Me.chkShowInvisible.TabIndex = 4
        Me.chkShowInvisible.ToolTipText = "Show Invisible Columns. (Columns not flagged as 'Is Visible')"
        '
        'btnAscending
        '
        Me.btnAscending.Enabled = False
        Me.btnAscending.Location = New System.Drawing.Point(1, 1)
        Me.btnAscending.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnAscending.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnAscending.Name = "btnAscending"
        Me.btnAscending.Size = New System.Drawing.Size(26, 26)
        Me.btnAscending.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.SmallSquare
        Me.btnAscending.TabIndex = 5
        Me.btnAscending.ToolTipText = "Sort By Column Name"
        '
        'btnCategories
        '
        Me.btnCategories.Location = New System.Drawing.Point(28, 1)
        Me.btnCategories.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnCategories.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnCategories.Name = "btnCategories"
        Me.btnCategories.Size = New System.Drawing.Size(26, 26)
        Me.btnCategories.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.SmallSquare
        Me.btnCategories.TabIndex = 6
        Me.btnCategories.ToolTipText = "Show Columns in Categories"
        '
        'FENSALIXAvailableColumnComboNewList
        '
        Me.ClientSize = New System.Drawing.Size(208, 293)
        Me.Controls.Add(Me.btnAscending)
        Me.Controls.Add(Me.btnCategories)
        Me.Controls.Add(Me.chkShowInvisible)
        Me.Controls.Add(Me.cboDataSourcePicker)
        Me.Name = "FENSALIXAvailableColumnComboNewList"
        Me.Controls.SetChildIndex(Me.grdSearch, 0)
        Me.Controls.SetChildIndex(Me.cboDataSourcePicker, 0)
        Me.Controls.SetChildIndex(Me.chkShowInvisible, 0)
        Me.Controls.SetChildIndex(Me.btnCategories, 0)
        Me.Controls.SetChildIndex(Me.btnAscending, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
