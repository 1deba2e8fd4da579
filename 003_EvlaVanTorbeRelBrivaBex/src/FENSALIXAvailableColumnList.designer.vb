<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FENSALIXAvailableColumnList
    Inherits CCCbaseSystemUserControl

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
        Me.components = New System.ComponentModel.Container()
        Dim GridAvailableColumns_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXAvailableColumnList))
        Dim cboDataSourcePicker_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.GridAvailableColumns = New Janus.Windows.GridEX.GridEX()
        Me.CategoriesPanel = New System.Windows.Forms.Panel()
        Me.txtSearch = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.chkShowInvisible = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.btnAscending = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.btnCategories = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.DataSourcePickerPanel = New System.Windows.Forms.Panel()
        Me.cboDataSourcePicker = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnCombo()
        CType(Me.GridAvailableColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CategoriesPanel.SuspendLayout()
        Me.DataSourcePickerPanel.SuspendLayout()
        CType(Me.cboDataSourcePicker, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridAvailableColumns
        '
        Me.GridAvailableColumns.AllowCardSizing = False
        Me.GridAvailableColumns.AllowColumnDrag = False
        Me.GridAvailableColumns.ColumnAutoResize = True
        GridAvailableColumns_DesignTimeLayout.LayoutString = resources.GetString("GridAvailableColumns_DesignTimeLayout.LayoutString")
        Me.GridAvailableColumns.DesignTimeLayout = GridAvailableColumns_DesignTimeLayout
        Me.GridAvailableColumns.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridAvailableColumns.FocusCellDisplayMode = Janus.Windows.GridEX.FocusCellDisplayMode.UseFormatStyle
        Me.GridAvailableColumns.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.GridAvailableColumns.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.GridAvailableColumns.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridAvailableColumns.GroupByBoxVisible = False
        Me.GridAvailableColumns.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.GridAvailableColumns.Location = New System.Drawing.Point(0, 54)
        Me.GridAvailableColumns.Name = "GridAvailableColumns"
        Me.GridAvailableColumns.SelectedInactiveFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.GridAvailableColumns.SelectedInactiveFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.GridAvailableColumns.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection
        Me.GridAvailableColumns.Size = New System.Drawing.Size(255, 396)
        Me.GridAvailableColumns.TabIndex = 2
        '
        'CategoriesPanel
        '
        Me.CategoriesPanel.BackColor = System.Drawing.Color.Transparent
        Me.CategoriesPanel.Controls.Add(Me.txtSearch)
        Me.CategoriesPanel.Controls.Add(Me.chkShowInvisible)
        Me.CategoriesPanel.Controls.Add(Me.btnAscending)
        Me.CategoriesPanel.Controls.Add(Me.btnCategories)
        Me.CategoriesPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.CategoriesPanel.Location = New System.Drawing.Point(0, 0)
        Me.CategoriesPanel.Name = "CategoriesPanel"
        Me.CategoriesPanel.Size = New System.Drawing.Size(255, 28)
        Me.CategoriesPanel.TabIndex = 0
        '
        'txtSearch
        '
        Me.txtSearch.AcceptsReturn = True
        Me.txtSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSearch.ButtonFont = New System.Drawing.Font("Symbol", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.txtSearch.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.txtSearch.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSearch.HasClearButton = EvlaVan.TorbeRel.VallaDor.AutoBoolean.Automatic
        Me.txtSearch.Location = New System.Drawing.Point(60, 3)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(151, 21)
        Me.txtSearch.TabIndex = 2
        Me.txtSearch.WatermarkText = "Column Search"
        '
        'chkShowInvisible
        '
        Me.chkShowInvisible.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkShowInvisible.Location = New System.Drawing.Point(217, 3)
        Me.chkShowInvisible.Name = "chkShowInvisible"
        Me.chkShowInvisible.ShowFocusRectangle = False
        Me.chkShowInvisible.Size = New System.Drawing.Size(37, 22)
        Me.chkShowInvisible.TabIndex = 3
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
        Me.btnAscending.TabIndex = 0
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
        Me.btnCategories.TabIndex = 1
        Me.btnCategories.ToolTipText = "Show Columns in Categories"
        '
        'DataSourcePickerPanel
        '
        Me.DataSourcePickerPanel.Controls.Add(Me.cboDataSourcePicker)
        Me.DataSourcePickerPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.DataSourcePickerPanel.Location = New System.Drawing.Point(0, 28)
        Me.DataSourcePickerPanel.Name = "DataSourcePickerPanel"
        Me.DataSourcePickerPanel.Size = New System.Drawing.Size(255, 26)
        Me.DataSourcePickerPanel.TabIndex = 1
        '
        'cboDataSourcePicker
        '
        Me.cboDataSourcePicker.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDataSourcePicker.ComboStyle = Janus.Windows.GridEX.ComboStyle.DropDownList
        Me.cboDataSourcePicker.ControlStyle.HoverBaseColor = System.Drawing.SystemColors.GradientInactiveCaption
        cboDataSourcePicker_DesignTimeLayout.LayoutString = resources.GetString("cboDataSourcePicker_DesignTimeLayout.LayoutString")
        Me.cboDataSourcePicker.DesignTimeLayout = cboDataSourcePicker_DesignTimeLayout
        Me.cboDataSourcePicker.Location = New System.Drawing.Point(1, 2)
        Me.cboDataSourcePicker.Name = "cboDataSourcePicker"
        Me.cboDataSourcePicker.SelectedIndex = -1
        Me.cboDataSourcePicker.SelectedItem = Nothing
        Me.cboDataSourcePicker.Size = New System.Drawing.Size(253, 20)
        Me.cboDataSourcePicker.TabIndex = 0
        '
        'FENSALIXAvailableColumnList
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.GridAvailableColumns)
        Me.Controls.Add(Me.DataSourcePickerPanel)
        Me.Controls.Add(Me.CategoriesPanel)
        Me.Name = "FENSALIXAvailableColumnList"
        Me.Size = New System.Drawing.Size(255, 450)
        CType(Me.GridAvailableColumns, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CategoriesPanel.ResumeLayout(False)
        Me.CategoriesPanel.PerformLayout()
        Me.DataSourcePickerPanel.ResumeLayout(False)
        Me.DataSourcePickerPanel.PerformLayout()
        CType(Me.cboDataSourcePicker, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GridAvailableColumns As Janus.Windows.GridEX.GridEX
    Friend WithEvents CategoriesPanel As Panel
    Friend WithEvents btnCategories As FENSALIXButton
    Friend WithEvents chkShowInvisible As FENSALIXCheckBox
    Friend WithEvents btnAscending As FENSALIXButton
    Friend WithEvents DataSourcePickerPanel As Panel
    Friend WithEvents cboDataSourcePicker As FENSALIXMultiColumnCombo
    Friend WithEvents txtSearch As FENSALIXEditBox
End Class
