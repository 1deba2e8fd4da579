<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXAvailableColumnListNew
    Inherits System.Windows.Forms.UserControl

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
        Dim TxtSearch_ExtensionProperites As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim BtnAscending_ExtensionProperites As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim BtnCategories_ExtensionProperites As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim btnInvisible_ExtensionProperites As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim cboDataSourcePicker_ExtensionProperites As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Me.grdSearch = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.txtSearch = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.btnAscending = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.btnCategories = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.chkShowInvisible = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.cboDataSourcePicker = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnComboSearchable()
        Me.SuspendLayout()
        '
        'grdSearch
        '
        Me.grdSearch.AllowDefaultViews = EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions.True
        Me.grdSearch.AllowEdit = False
        Me.grdSearch.AllowFindPanel = False
        Me.grdSearch.AllowListDragDrop = False
        Me.grdSearch.AllowMultiSelect = False
        Me.grdSearch.AllowSearchPanel = False
        Me.grdSearch.AllowSelectAll = False
        Me.grdSearch.AllowUserToShowOrHideFindPanel = False
        Me.grdSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdSearch.BackColor = System.Drawing.Color.Transparent
        Me.grdSearch.BulkUpdatesCommand.IsEnabled = False
        Me.grdSearch.BulkUpdatesCommand.IsVisible = False
        Me.grdSearch.DeleteCommand.IsEnabled = False
        Me.grdSearch.DeleteCommand.IsVisible = False
        Me.grdSearch.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdSearch.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdSearch.ExportToExcelCommand.IsEnabled = False
        Me.grdSearch.ExportToExcelCommand.IsVisible = False
        Me.grdSearch.InitialRowLoadLimit = 100
        Me.grdSearch.Location = New System.Drawing.Point(0, 55)
        Me.grdSearch.Name = "grdSearch"
        Me.grdSearch.NewRecordCommand.IsEnabled = False
        Me.grdSearch.NewRecordCommand.IsVisible = False
        Me.grdSearch.ShowButtonsPanel = False
        Me.grdSearch.ShowRightClickMenu = False
        Me.grdSearch.Size = New System.Drawing.Size(255, 395)
        Me.grdSearch.SizeColumnstoFitGrid = True
        Me.grdSearch.TabIndex = 12
        Me.grdSearch.UseRecentItems = False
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
        'txtSearch
        '
        Me.txtSearch.AcceptsReturn = True
        Me.txtSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSearch.ButtonFont = New System.Drawing.Font("Symbol", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.txtSearch.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Cool
        Me.txtSearch.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSearch.HasClearButton = EvlaVan.TorbeRel.VallaDor.AutoBoolean.Yes
        Me.txtSearch.Location = New System.Drawing.Point(3, 3)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(249, 21)
        Me.txtSearch.TabIndex = 11
        Me.txtSearch.Tag = TxtSearch_ExtensionProperites
        Me.txtSearch.Text = Nothing
        Me.txtSearch.WatermarkText = "Column Search"
        '
        'btnAscending
        '
        Me.btnAscending.Enabled = False
        Me.btnAscending.Location = New System.Drawing.Point(2, 26)
        Me.btnAscending.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnAscending.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnAscending.Name = "btnAscending"
        Me.btnAscending.Size = New System.Drawing.Size(26, 26)
        Me.btnAscending.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.SmallSquare
        Me.btnAscending.TabIndex = 9
        Me.btnAscending.Tag = BtnAscending_ExtensionProperites
        Me.btnAscending.ToolTipText = "Sort By Column Name"
        '
        'btnCategories
        '
        Me.btnCategories.Location = New System.Drawing.Point(29, 26)
        Me.btnCategories.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnCategories.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnCategories.Name = "btnCategories"
        Me.btnCategories.Size = New System.Drawing.Size(26, 26)
        Me.btnCategories.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.SmallSquare
        Me.btnCategories.TabIndex = 10
        Me.btnCategories.Tag = BtnCategories_ExtensionProperites
        Me.btnCategories.ToolTipText = "Show Columns in Categories"
        '
        'chkShowInvisible
        '
        Me.chkShowInvisible.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkShowInvisible.Location = New System.Drawing.Point(218, 30)
        Me.chkShowInvisible.Name = "chkShowInvisible"
        Me.chkShowInvisible.ShowFocusRectangle = False
        Me.chkShowInvisible.Size = New System.Drawing.Size(35, 18)
        Me.chkShowInvisible.TabIndex = 8
        Me.chkShowInvisible.Tag = btnInvisible_ExtensionProperites
        Me.chkShowInvisible.ToolTipText = "Show Invisible Columns. (Columns not flagged as 'Is Visible')"
        '
        'cboDataSourcePicker
        '
        Me.cboDataSourcePicker.AcceptsReturn = True
        Me.cboDataSourcePicker.AcceptsTab = True
        Me.cboDataSourcePicker.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDataSourcePicker.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.Combo
        Me.cboDataSourcePicker.HasClearButton = EvlaVan.TorbeRel.VallaDor.AutoBoolean.Yes
        Me.cboDataSourcePicker.Location = New System.Drawing.Point(57, 29)
        Me.cboDataSourcePicker.Name = "cboDataSourcePicker"
        Me.cboDataSourcePicker.Size = New System.Drawing.Size(155, 20)
        Me.cboDataSourcePicker.TabIndex = 7
        Me.cboDataSourcePicker.Tag = cboDataSourcePicker_ExtensionProperites
        '
        'FENSALIXAvailableColumnListNew
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grdSearch)
        Me.Controls.Add(Me.txtSearch)
        Me.Controls.Add(Me.btnAscending)
        Me.Controls.Add(Me.btnCategories)
        Me.Controls.Add(Me.chkShowInvisible)
        Me.Controls.Add(Me.cboDataSourcePicker)
        Me.Name = "FENSALIXAvailableColumnListNew"
        Me.Size = New System.Drawing.Size(255, 450)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnAscending As FENSALIXButton
    Friend WithEvents btnCategories As FENSALIXButton
    Friend WithEvents chkShowInvisible As FENSALIXCheckBox
    Friend WithEvents cboDataSourcePicker As FENSALIXMultiColumnComboSearchable
    Public WithEvents txtSearch As FENSALIXEditBox
    Public WithEvents grdSearch As FENSALIXWinDataGrid
End Class
