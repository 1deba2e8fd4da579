<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCFieldLayoutDetails
    Inherits EvlaVan.TorbeRel.BrivaBex.CCCbaseDetailsForm(Of EvlaVan.TorbeRel.VallaDor.FENSALIX_FieldLayoutRow, EvlaVan.TorbeRel.VallaDor.CCCFieldLayoutDataSet)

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
        Dim CCCFieldLayoutGridNameCccField_ExtenderProperites As Global.EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New Global.EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim CCCFieldLayoutGridAreaIDCccField_ExtenderProperites As Global.EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New Global.EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim FieldLayoutNameCccField_ExtenderProperites As Global.EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New Global.EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim IsEnabledCccField_ExtenderProperites As Global.EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New Global.EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim FieldLayoutOrderCccField_ExtenderProperites As Global.EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New Global.EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim FieldLayoutAreaIDCccField_ExtenderProperites As Global.EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New Global.EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim FieldLayoutSystemIDdCccField_ExtenderProperites As Global.EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New Global.EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Me.tabDetails = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab()
        Me.UiTabPage1 = New Janus.Windows.UI.Tab.UITabPage()
        Me.ScreenExtraInfoCccField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.btnPermissions = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.TooltipFieldLayoutArea = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip()
        Me.pnlFields = New System.Windows.Forms.Panel()
        Me.btnAddDefault = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.ColumnUpDown = New EvlaVan.TorbeRel.BrivaBex.FENSALIXUpDown()
        Me.lblDataSource = New System.Windows.Forms.Label()
        Me.btnPreview = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.ColumnAllocateUnallocate = New EvlaVan.TorbeRel.BrivaBex.FENSALIXAllocateUnallocate()
        Me.cboDataSources = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnComboSearchable()
        Me.grdDataSourceColumns = New EvlaVan.TorbeRel.BrivaBex.FENSALIXAvailableColumnListNew()
        Me.grdFields = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.IsEnabledCccField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.FieldLayoutOrderCccField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.FieldLayoutAreaIDCccField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.FieldLayoutNameCccField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.tabGrids = New Janus.Windows.UI.Tab.UITabPage()
        Me.GridUpDown = New EvlaVan.TorbeRel.BrivaBex.FENSALIXUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grdGrids = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.IsFixedCccField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        CType(Me.tabDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabDetails.SuspendLayout()
        Me.UiTabPage1.SuspendLayout()
        Me.pnlFields.SuspendLayout()
        Me.tabGrids.SuspendLayout()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(1, 474)
        Me.DetailsToolbar.Size = New System.Drawing.Size(798, 38)
        '
        'tabDetails
        '
        Me.tabDetails.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tabDetails.BackColor = System.Drawing.Color.Transparent
        Me.tabDetails.Location = New System.Drawing.Point(4, 4)
        Me.tabDetails.Name = "tabDetails"
        Me.tabDetails.Size = New System.Drawing.Size(792, 464)
        Me.tabDetails.TabIndex = 0
        Me.tabDetails.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.UiTabPage1, Me.tabGrids})
        Me.tabDetails.Tag = CCCFieldLayoutGridNameCccField_ExtenderProperites
        Me.tabDetails.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.VisualStudio2005
        '
        'UiTabPage1
        '
        Me.UiTabPage1.Controls.Add(Me.IsFixedCccField)
        Me.UiTabPage1.Controls.Add(Me.ScreenExtraInfoCccField)
        Me.UiTabPage1.Controls.Add(Me.btnPermissions)
        Me.UiTabPage1.Controls.Add(Me.TooltipFieldLayoutArea)
        Me.UiTabPage1.Controls.Add(Me.pnlFields)
        Me.UiTabPage1.Controls.Add(Me.IsEnabledCccField)
        Me.UiTabPage1.Controls.Add(Me.FieldLayoutOrderCccField)
        Me.UiTabPage1.Controls.Add(Me.FieldLayoutAreaIDCccField)
        Me.UiTabPage1.Controls.Add(Me.FieldLayoutNameCccField)
        Me.UiTabPage1.Location = New System.Drawing.Point(1, 21)
        Me.UiTabPage1.Name = "UiTabPage1"
        Me.UiTabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.UiTabPage1.Size = New System.Drawing.Size(790, 442)
        Me.UiTabPage1.TabStop = True
        Me.UiTabPage1.Text = "Details"
        '
        'ScreenExtraInfoCccField
        '
        Me.ScreenExtraInfoCccField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ScreenExtraInfoCccField.AutoWidth = False
        Me.ScreenExtraInfoCccField.ColumnNameForBinding = "ScreenExtraInfo"
        Me.ScreenExtraInfoCccField.LabelWidth = 120
        Me.ScreenExtraInfoCccField.Location = New System.Drawing.Point(6, 65)
        Me.ScreenExtraInfoCccField.Name = "ScreenExtraInfoCccField"
        Me.ScreenExtraInfoCccField.Size = New System.Drawing.Size(602, 23)
        Me.ScreenExtraInfoCccField.TabIndex = 46
        Me.ScreenExtraInfoCccField.Tag = CCCFieldLayoutGridAreaIDCccField_ExtenderProperites
        '
        'btnPermissions
        '
        Me.btnPermissions.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPermissions.Location = New System.Drawing.Point(682, 63)
        Me.btnPermissions.Name = "btnPermissions"
        Me.btnPermissions.Size = New System.Drawing.Size(96, 32)
        Me.btnPermissions.TabIndex = 48
        Me.btnPermissions.Text = "Permissions"
        Me.btnPermissions.ToolTipText = "Open the screen to preview the fields"
        '
        'TooltipFieldLayoutArea
        '
        Me.TooltipFieldLayoutArea.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TooltipFieldLayoutArea.BackColor = System.Drawing.Color.Transparent
        Me.TooltipFieldLayoutArea.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.TooltipFieldLayoutArea.Location = New System.Drawing.Point(590, 7)
        Me.TooltipFieldLayoutArea.MaximumSize = New System.Drawing.Size(18, 18)
        Me.TooltipFieldLayoutArea.MinimumSize = New System.Drawing.Size(18, 18)
        Me.TooltipFieldLayoutArea.Name = "TooltipFieldLayoutArea"
        Me.TooltipFieldLayoutArea.Size = New System.Drawing.Size(18, 18)
        Me.TooltipFieldLayoutArea.TabIndex = 45
        Me.TooltipFieldLayoutArea.Tooltip = Nothing
        '
        'pnlFields
        '
        Me.pnlFields.Controls.Add(Me.btnAddDefault)
        Me.pnlFields.Controls.Add(Me.ColumnUpDown)
        Me.pnlFields.Controls.Add(Me.lblDataSource)
        Me.pnlFields.Controls.Add(Me.btnPreview)
        Me.pnlFields.Controls.Add(Me.ColumnAllocateUnallocate)
        Me.pnlFields.Controls.Add(Me.cboDataSources)
        Me.pnlFields.Controls.Add(Me.grdDataSourceColumns)
        Me.pnlFields.Controls.Add(Me.grdFields)
        Me.pnlFields.Location = New System.Drawing.Point(0, 101)
        Me.pnlFields.Name = "pnlFields"
        Me.pnlFields.Size = New System.Drawing.Size(790, 341)
        Me.pnlFields.TabIndex = 44
        '
        'btnAddDefault
        '
        Me.btnAddDefault.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAddDefault.Location = New System.Drawing.Point(586, 303)
        Me.btnAddDefault.Name = "btnAddDefault"
        Me.btnAddDefault.Size = New System.Drawing.Size(96, 32)
        Me.btnAddDefault.TabIndex = 50
        Me.btnAddDefault.Text = "Add Default"
        Me.btnAddDefault.ToolTipText = "Add Default List of Columns"
        '
        'ColumnUpDown
        '
        Me.ColumnUpDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ColumnUpDown.BackColor = System.Drawing.Color.Transparent
        Me.ColumnUpDown.Location = New System.Drawing.Point(763, 30)
        Me.ColumnUpDown.MaximumSize = New System.Drawing.Size(26, 52)
        Me.ColumnUpDown.MinimumSize = New System.Drawing.Size(26, 52)
        Me.ColumnUpDown.Name = "ColumnUpDown"
        Me.ColumnUpDown.Size = New System.Drawing.Size(26, 52)
        Me.ColumnUpDown.TabIndex = 49
        '
        'lblDataSource
        '
        Me.lblDataSource.AutoSize = True
        Me.lblDataSource.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataSource.Location = New System.Drawing.Point(7, 8)
        Me.lblDataSource.Name = "lblDataSource"
        Me.lblDataSource.Size = New System.Drawing.Size(70, 13)
        Me.lblDataSource.TabIndex = 47
        Me.lblDataSource.Text = "Data Source:"
        '
        'btnPreview
        '
        Me.btnPreview.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnPreview.Location = New System.Drawing.Point(688, 303)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(96, 32)
        Me.btnPreview.TabIndex = 46
        Me.btnPreview.Text = "Preview"
        Me.btnPreview.ToolTipText = "Open the screen to preview the fields"
        '
        'ColumnAllocateUnallocate
        '
        Me.ColumnAllocateUnallocate.BackColor = System.Drawing.Color.Transparent
        Me.ColumnAllocateUnallocate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ColumnAllocateUnallocate.Location = New System.Drawing.Point(349, 133)
        Me.ColumnAllocateUnallocate.MaximumSize = New System.Drawing.Size(26, 52)
        Me.ColumnAllocateUnallocate.MinimumSize = New System.Drawing.Size(26, 52)
        Me.ColumnAllocateUnallocate.Name = "ColumnAllocateUnallocate"
        Me.ColumnAllocateUnallocate.Size = New System.Drawing.Size(26, 52)
        Me.ColumnAllocateUnallocate.TabIndex = 39
        '
        'cboDataSources
        '
        Me.cboDataSources.AcceptsReturn = True
        Me.cboDataSources.AcceptsTab = True
        Me.cboDataSources.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.Combo
        Me.cboDataSources.Location = New System.Drawing.Point(126, 3)
        Me.cboDataSources.Name = "cboDataSources"
        Me.cboDataSources.Size = New System.Drawing.Size(215, 21)
        Me.cboDataSources.TabIndex = 41
        '
        'grdDataSourceColumns
        '
        Me.grdDataSourceColumns.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grdDataSourceColumns.BackColor = System.Drawing.Color.Transparent
        Me.grdDataSourceColumns.Location = New System.Drawing.Point(3, 30)
        Me.grdDataSourceColumns.Name = "grdDataSourceColumns"
        Me.grdDataSourceColumns.Size = New System.Drawing.Size(340, 308)
        Me.grdDataSourceColumns.TabIndex = 5
        '
        'grdFields
        '
        Me.grdFields.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdFields.BackColor = System.Drawing.Color.Transparent
        Me.grdFields.BulkUpdatesCommand.IsEnabled = False
        Me.grdFields.BulkUpdatesCommand.IsVisible = False
        Me.grdFields.Location = New System.Drawing.Point(381, 3)
        Me.grdFields.Name = "grdFields"
        Me.grdFields.Size = New System.Drawing.Size(379, 335)
        Me.grdFields.SizeColumnstoFitGrid = True
        Me.grdFields.TabIndex = 1
        Me.grdFields.ViewSettingsCommand.IsEnabled = False
        Me.grdFields.ViewSettingsCommand.IsVisible = False
        '
        'IsEnabledCccField
        '
        Me.IsEnabledCccField.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IsEnabledCccField.ColumnNameForBinding = "IsEnabled"
        Me.IsEnabledCccField.LabelWidth = 115
        Me.IsEnabledCccField.Location = New System.Drawing.Point(614, 6)
        Me.IsEnabledCccField.Name = "IsEnabledCccField"
        Me.IsEnabledCccField.Size = New System.Drawing.Size(137, 23)
        Me.IsEnabledCccField.TabIndex = 43
        Me.IsEnabledCccField.Tag = FieldLayoutNameCccField_ExtenderProperites
        '
        'FieldLayoutOrderCccField
        '
        Me.FieldLayoutOrderCccField.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FieldLayoutOrderCccField.ColumnNameForBinding = "FieldLayoutOrder"
        Me.FieldLayoutOrderCccField.LabelWidth = 115
        Me.FieldLayoutOrderCccField.Location = New System.Drawing.Point(614, 35)
        Me.FieldLayoutOrderCccField.Name = "FieldLayoutOrderCccField"
        Me.FieldLayoutOrderCccField.Size = New System.Drawing.Size(164, 23)
        Me.FieldLayoutOrderCccField.TabIndex = 42
        Me.FieldLayoutOrderCccField.Tag = IsEnabledCccField_ExtenderProperites
        '
        'FieldLayoutAreaIDCccField
        '
        Me.FieldLayoutAreaIDCccField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FieldLayoutAreaIDCccField.ColumnNameForBinding = "FieldLayoutAreaID"
        Me.FieldLayoutAreaIDCccField.LabelWidth = 120
        Me.FieldLayoutAreaIDCccField.Location = New System.Drawing.Point(6, 7)
        Me.FieldLayoutAreaIDCccField.Name = "FieldLayoutAreaIDCccField"
        Me.FieldLayoutAreaIDCccField.Size = New System.Drawing.Size(578, 23)
        Me.FieldLayoutAreaIDCccField.TabIndex = 2
        Me.FieldLayoutAreaIDCccField.Tag = FieldLayoutOrderCccField_ExtenderProperites
        '
        'FieldLayoutNameCccField
        '
        Me.FieldLayoutNameCccField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FieldLayoutNameCccField.AutoWidth = False
        Me.FieldLayoutNameCccField.ColumnNameForBinding = "FieldLayoutName"
        Me.FieldLayoutNameCccField.LabelWidth = 120
        Me.FieldLayoutNameCccField.Location = New System.Drawing.Point(6, 36)
        Me.FieldLayoutNameCccField.Name = "FieldLayoutNameCccField"
        Me.FieldLayoutNameCccField.Size = New System.Drawing.Size(602, 23)
        Me.FieldLayoutNameCccField.TabIndex = 0
        Me.FieldLayoutNameCccField.Tag = FieldLayoutAreaIDCccField_ExtenderProperites
        '
        'tabGrids
        '
        Me.tabGrids.Controls.Add(Me.GridUpDown)
        Me.tabGrids.Controls.Add(Me.Label1)
        Me.tabGrids.Controls.Add(Me.grdGrids)
        Me.tabGrids.Location = New System.Drawing.Point(1, 21)
        Me.tabGrids.Name = "tabGrids"
        Me.tabGrids.Padding = New System.Windows.Forms.Padding(3)
        Me.tabGrids.Size = New System.Drawing.Size(790, 442)
        Me.tabGrids.TabStop = True
        Me.tabGrids.Text = "Grids"
        '
        'GridUpDown
        '
        Me.GridUpDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridUpDown.BackColor = System.Drawing.Color.Transparent
        Me.GridUpDown.Location = New System.Drawing.Point(758, 43)
        Me.GridUpDown.MaximumSize = New System.Drawing.Size(26, 52)
        Me.GridUpDown.MinimumSize = New System.Drawing.Size(26, 52)
        Me.GridUpDown.Name = "GridUpDown"
        Me.GridUpDown.Size = New System.Drawing.Size(26, 52)
        Me.GridUpDown.TabIndex = 50
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(137, 13)
        Me.Label1.TabIndex = 48
        Me.Label1.Text = "Grids showing Child Data..."
        '
        'grdGrids
        '
        Me.grdGrids.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdGrids.BackColor = System.Drawing.Color.Transparent
        Me.grdGrids.BulkUpdatesCommand.IsEnabled = False
        Me.grdGrids.BulkUpdatesCommand.IsVisible = False
        Me.grdGrids.Location = New System.Drawing.Point(6, 24)
        Me.grdGrids.Name = "grdGrids"
        Me.grdGrids.Size = New System.Drawing.Size(749, 412)
        Me.grdGrids.SizeColumnstoFitGrid = True
        Me.grdGrids.TabIndex = 2
        Me.grdGrids.ViewSettingsCommand.IsEnabled = False
        Me.grdGrids.ViewSettingsCommand.IsVisible = False
        '
        'IsFixedCccField
        '
        Me.IsFixedCccField.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IsFixedCccField.ColumnNameForBinding = "IsFixed"
        Me.IsFixedCccField.LabelWidth = 50
        Me.IsFixedCccField.Location = New System.Drawing.Point(614, 65)
        Me.IsFixedCccField.Name = "IsFixedCccField"
        Me.IsFixedCccField.Size = New System.Drawing.Size(68, 23)
        Me.IsFixedCccField.TabIndex = 49
        Me.IsFixedCccField.Tag = FieldLayoutSystemIDdCccField_ExtenderProperites
        '
        'CCCFieldLayoutDetails
        '
        Me.AddAnotherCommand.IsEnabled = False
        Me.AddAnotherCommand.IsVisible = False
        Me.ApplyCommand.IsEnabled = False
        Me.ApplyCommand.IsVisible = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(800, 513)
        Me.Controls.Add(Me.tabDetails)
        Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.Yes
        Me.Name = "CCCFieldLayoutDetails"
        Me.Padding = New System.Windows.Forms.Padding(1)
        Me.ShowDetailsToolbar = True
        Me.Text = "FormLayoutDetails"
        Me.Controls.SetChildIndex(Me.tabDetails, 0)
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        CType(Me.tabDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabDetails.ResumeLayout(False)
        Me.UiTabPage1.ResumeLayout(False)
        Me.pnlFields.ResumeLayout(False)
        Me.pnlFields.PerformLayout()
        Me.tabGrids.ResumeLayout(False)
        Me.tabGrids.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabDetails As EvlaVan.TorbeRel.BrivaBex.FENSALIXTab
    Friend WithEvents UiTabPage1 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents FieldLayoutNameCccField As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents grdFields As EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid
    Friend WithEvents FieldLayoutAreaIDCccField As EvlaVan.TorbeRel.BrivaBex.CCCField
    Public WithEvents grdDataSourceColumns As EvlaVan.TorbeRel.BrivaBex.FENSALIXAvailableColumnListNew
    Protected WithEvents ColumnAllocateUnallocate As EvlaVan.TorbeRel.BrivaBex.FENSALIXAllocateUnallocate
    Friend WithEvents cboDataSources As EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnComboSearchable
    Friend WithEvents FieldLayoutOrderCccField As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents IsEnabledCccField As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents pnlFields As System.Windows.Forms.Panel
    Friend WithEvents TooltipFieldLayoutArea As EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip
    Friend WithEvents btnPreview As EvlaVan.TorbeRel.BrivaBex.FENSALIXButton
    Friend WithEvents lblDataSource As System.Windows.Forms.Label
    Friend WithEvents btnPermissions As EvlaVan.TorbeRel.BrivaBex.FENSALIXButton
    Friend WithEvents tabGrids As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents grdGrids As CCCWinDataGrid
    Friend WithEvents Label1 As Label
    Friend WithEvents ColumnUpDown As CCCUpDown
    Friend WithEvents GridUpDown As CCCUpDown
    Friend WithEvents ScreenExtraInfoCccField As CCCField
    Friend WithEvents btnAddDefault As CCCButton
    Friend WithEvents IsFixedCccField As CCCField
End Class
