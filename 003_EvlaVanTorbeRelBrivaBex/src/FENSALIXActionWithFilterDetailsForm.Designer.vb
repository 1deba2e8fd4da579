<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXActionWithFilterDetailsForm
    Inherits CCCbaseDetailsForm(Of VallaDor.FENSALIX_ActionWithFilterRow, VallaDor.FENSALIXActionWithFilterDataSet)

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
        Dim fldContainsFilters_ControlExtensionProperites As ControlExtensionProperites = New ControlExtensionProperites()
        Dim FensalixTab1_ControlExtensionProperites As ControlExtensionProperites = New ControlExtensionProperites()
        Dim GridUpdateColumns_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXActionWithFilterDetailsForm))
        Dim FensalixDataViewSettings_FiltersPanel_ControlExtensionProperites As ControlExtensionProperites = New ControlExtensionProperites()
        Me.ActionWithFilterNameFENSALIXField = New FENSALIXField()
        Me.DataSourceIDFensalixField = New FENSALIXField()
        Me.btnNewFilter = New FENSALIXButton()
        Me.btnNewAction = New FENSALIXButton()
        Me.fldDataViewID = New FENSALIXField()
        Me.fldActionDataUpdateID = New FENSALIXField()
        Me.FensalixTab1 = New FENSALIXTab()
        Me.pagUpdates = New Janus.Windows.UI.Tab.UITabPage()
        Me.pnlUpdates = New System.Windows.Forms.Panel()
        Me.GridUpdateColumns = New Janus.Windows.GridEX.GridEX()
        Me.btnRemove = New Janus.Windows.EditControls.UIButton()
        Me.btnRemoveAll = New Janus.Windows.EditControls.UIButton()
        Me.fldContainsUpdates = New FENSALIXField()
        Me.pagFilters = New Janus.Windows.UI.Tab.UITabPage()
        Me.fldContainsFilters = New FENSALIXField()
        Me.FensalixDataViewSettings_FiltersPanel = New FENSALIXDataViewSettings_FiltersPanel()
        CType(Me.FensalixTab1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FensalixTab1.SuspendLayout()
        Me.pagUpdates.SuspendLayout()
        Me.pnlUpdates.SuspendLayout()
        CType(Me.GridUpdateColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pagFilters.SuspendLayout()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 409)
        Me.DetailsToolbar.Size = New System.Drawing.Size(792, 38)
        '
        'ActionWithFilterNameFENSALIXField
        '
        Me.ActionWithFilterNameFENSALIXField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ActionWithFilterNameFENSALIXField.AutoWidth = False
        Me.ActionWithFilterNameFENSALIXField.ColumnNameForBinding = "ActionWithFilterName"
        Me.ActionWithFilterNameFENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ActionWithFilterNameFENSALIXField.IsRequiredFieldOverride = True
        Me.ActionWithFilterNameFENSALIXField.Location = New System.Drawing.Point(6, 10)
        Me.ActionWithFilterNameFENSALIXField.Name = "ActionWithFilterNameFENSALIXField"
        Me.ActionWithFilterNameFENSALIXField.Size = New System.Drawing.Size(786, 21)
        Me.ActionWithFilterNameFENSALIXField.TabIndex = 13
        Me.ActionWithFilterNameFENSALIXField.Tag = ""
        '
        'DataSourceIDFensalixField
        '
        Me.DataSourceIDFensalixField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataSourceIDFensalixField.ColumnNameForBinding = "DataSourceID"
        Me.DataSourceIDFensalixField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataSourceIDFensalixField.IsReadOnlyOverride = True
        Me.DataSourceIDFensalixField.Location = New System.Drawing.Point(6, 37)
        Me.DataSourceIDFensalixField.Name = "DataSourceIDFensalixField"
        Me.DataSourceIDFensalixField.Size = New System.Drawing.Size(786, 21)
        Me.DataSourceIDFensalixField.TabIndex = 14
        Me.DataSourceIDFensalixField.Tag = fldContainsFilters_ControlExtensionProperites
        '
        'btnNewFilter
        '
        Me.btnNewFilter.Location = New System.Drawing.Point(398, 4)
        Me.btnNewFilter.MaximumSize = New System.Drawing.Size(9999, 26)
        Me.btnNewFilter.MinimumSize = New System.Drawing.Size(0, 26)
        Me.btnNewFilter.Name = "btnNewFilter"
        Me.btnNewFilter.Size = New System.Drawing.Size(86, 26)
        Me.btnNewFilter.StandardButtonSize = StandardButtonSize.SmallCustomWidth
        Me.btnNewFilter.TabIndex = 24
        Me.btnNewFilter.Text = "New Filter..."
        '
        'btnNewAction
        '
        Me.btnNewAction.Location = New System.Drawing.Point(398, 4)
        Me.btnNewAction.MaximumSize = New System.Drawing.Size(9999, 26)
        Me.btnNewAction.MinimumSize = New System.Drawing.Size(0, 26)
        Me.btnNewAction.Name = "btnNewAction"
        Me.btnNewAction.Size = New System.Drawing.Size(86, 26)
        Me.btnNewAction.StandardButtonSize = StandardButtonSize.SmallCustomWidth
        Me.btnNewAction.TabIndex = 23
        Me.btnNewAction.Text = "New Action..."
        '
        'fldDataViewID
        '
        Me.fldDataViewID.ColumnNameForBinding = "DataViewID"
        Me.fldDataViewID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldDataViewID.LabelWidth = 100
        Me.fldDataViewID.Location = New System.Drawing.Point(152, 6)
        Me.fldDataViewID.Name = "fldDataViewID"
        Me.fldDataViewID.Size = New System.Drawing.Size(240, 21)
        Me.fldDataViewID.TabIndex = 17
        '
        'fldActionDataUpdateID
        '
        Me.fldActionDataUpdateID.ColumnNameForBinding = "ActionDataUpdateID"
        Me.fldActionDataUpdateID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldActionDataUpdateID.LabelWidth = 100
        Me.fldActionDataUpdateID.Location = New System.Drawing.Point(152, 6)
        Me.fldActionDataUpdateID.Name = "fldActionDataUpdateID"
        Me.fldActionDataUpdateID.Size = New System.Drawing.Size(240, 21)
        Me.fldActionDataUpdateID.TabIndex = 15
        '
        'FensalixTab1
        '
        Me.FensalixTab1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FensalixTab1.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTab1.Location = New System.Drawing.Point(6, 64)
        Me.FensalixTab1.Name = "FensalixTab1"
        Me.FensalixTab1.Size = New System.Drawing.Size(786, 339)
        Me.FensalixTab1.TabIndex = 1002
        Me.FensalixTab1.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pagUpdates, Me.pagFilters})
        Me.FensalixTab1.Tag = FensalixTab1_ControlExtensionProperites
        Me.FensalixTab1.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.OfficeSystem2003
        '
        'pagUpdates
        '
        Me.pagUpdates.Controls.Add(Me.pnlUpdates)
        Me.pagUpdates.Controls.Add(Me.fldContainsUpdates)
        Me.pagUpdates.Controls.Add(Me.btnNewAction)
        Me.pagUpdates.Controls.Add(Me.fldActionDataUpdateID)
        Me.pagUpdates.Location = New System.Drawing.Point(1, 21)
        Me.pagUpdates.Name = "pagUpdates"
        Me.pagUpdates.Padding = New System.Windows.Forms.Padding(3)
        Me.pagUpdates.Size = New System.Drawing.Size(784, 317)
        Me.pagUpdates.TabStop = True
        Me.pagUpdates.Text = "Updates"
        '
        'pnlUpdates
        '
        Me.pnlUpdates.Controls.Add(Me.GridUpdateColumns)
        Me.pnlUpdates.Controls.Add(Me.btnRemove)
        Me.pnlUpdates.Controls.Add(Me.btnRemoveAll)
        Me.pnlUpdates.Location = New System.Drawing.Point(6, 36)
        Me.pnlUpdates.Name = "pnlUpdates"
        Me.pnlUpdates.Size = New System.Drawing.Size(772, 275)
        Me.pnlUpdates.TabIndex = 24
        '
        'GridUpdateColumns
        '
        Me.GridUpdateColumns.AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridUpdateColumns.AllowColumnDrag = False
        Me.GridUpdateColumns.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridUpdateColumns.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridUpdateColumns.AutoEdit = True
        Me.GridUpdateColumns.AutomaticSort = False
        Me.GridUpdateColumns.ColumnAutoResize = True
        GridUpdateColumns_DesignTimeLayout.LayoutString = resources.GetString("GridUpdateColumns_DesignTimeLayout.LayoutString")
        Me.GridUpdateColumns.DesignTimeLayout = GridUpdateColumns_DesignTimeLayout
        Me.GridUpdateColumns.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GridUpdateColumns.GroupByBoxVisible = False
        Me.GridUpdateColumns.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridUpdateColumns.Location = New System.Drawing.Point(0, 0)
        Me.GridUpdateColumns.Name = "GridUpdateColumns"
        Me.GridUpdateColumns.NewRowPosition = Janus.Windows.GridEX.NewRowPosition.BottomRow
        Me.GridUpdateColumns.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridUpdateColumns.Size = New System.Drawing.Size(772, 237)
        Me.GridUpdateColumns.TabIndex = 6
        Me.GridUpdateColumns.UpdateMode = Janus.Windows.GridEX.UpdateMode.CellUpdate
        '
        'btnRemove
        '
        Me.btnRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRemove.Location = New System.Drawing.Point(0, 243)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(96, 32)
        Me.btnRemove.TabIndex = 7
        Me.btnRemove.Text = "&Remove"
        Me.btnRemove.ToolTipText = "Remove the selected 'Columns to Update' records."
        '
        'btnRemoveAll
        '
        Me.btnRemoveAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRemoveAll.Location = New System.Drawing.Point(102, 243)
        Me.btnRemoveAll.Name = "btnRemoveAll"
        Me.btnRemoveAll.Size = New System.Drawing.Size(96, 32)
        Me.btnRemoveAll.TabIndex = 8
        Me.btnRemoveAll.Text = "&Remove All"
        Me.btnRemoveAll.ToolTipText = "Remove all the 'Columns to Update' records."
        '
        'fldContainsUpdates
        '
        Me.fldContainsUpdates.ColumnNameForBinding = "ContainsUpdates"
        Me.fldContainsUpdates.CustomDataControlTooltipTextShowIcon = True
        Me.fldContainsUpdates.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldContainsUpdates.LabelWidth = 100
        Me.fldContainsUpdates.Location = New System.Drawing.Point(6, 6)
        Me.fldContainsUpdates.Name = "fldContainsUpdates"
        Me.fldContainsUpdates.Size = New System.Drawing.Size(140, 21)
        Me.fldContainsUpdates.TabIndex = 16
        '
        'pagFilters
        '
        Me.pagFilters.Controls.Add(Me.fldContainsFilters)
        Me.pagFilters.Controls.Add(Me.FensalixDataViewSettings_FiltersPanel)
        Me.pagFilters.Controls.Add(Me.btnNewFilter)
        Me.pagFilters.Controls.Add(Me.fldDataViewID)
        Me.pagFilters.Location = New System.Drawing.Point(1, 21)
        Me.pagFilters.Name = "pagFilters"
        Me.pagFilters.Padding = New System.Windows.Forms.Padding(3)
        Me.pagFilters.Size = New System.Drawing.Size(784, 317)
        Me.pagFilters.TabStop = True
        Me.pagFilters.Text = "Filters"
        '
        'fldContainsFilters
        '
        Me.fldContainsFilters.ColumnNameForBinding = "ContainsFilters"
        Me.fldContainsFilters.CustomDataControlTooltipTextShowIcon = True
        Me.fldContainsFilters.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldContainsFilters.LabelWidth = 100
        Me.fldContainsFilters.Location = New System.Drawing.Point(6, 6)
        Me.fldContainsFilters.Name = "fldContainsFilters"
        Me.fldContainsFilters.Size = New System.Drawing.Size(140, 21)
        Me.fldContainsFilters.TabIndex = 17
        '
        'FensalixDataViewSettings_FiltersPanel
        '
        Me.FensalixDataViewSettings_FiltersPanel.AllowLinkedDataSourceColumns = True
        Me.FensalixDataViewSettings_FiltersPanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FensalixDataViewSettings_FiltersPanel.BackColor = System.Drawing.Color.Transparent
        Me.FensalixDataViewSettings_FiltersPanel.DataSource = Nothing
        Me.FensalixDataViewSettings_FiltersPanel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FensalixDataViewSettings_FiltersPanel.Location = New System.Drawing.Point(6, 36)
        Me.FensalixDataViewSettings_FiltersPanel.Name = "FensalixDataViewSettings_FiltersPanel"
        Me.FensalixDataViewSettings_FiltersPanel.ReportViewBelongsTo = Nothing
        Me.FensalixDataViewSettings_FiltersPanel.Size = New System.Drawing.Size(772, 275)
        Me.FensalixDataViewSettings_FiltersPanel.TabIndex = 14
        Me.FensalixDataViewSettings_FiltersPanel.Tag = FensalixDataViewSettings_FiltersPanel_ControlExtensionProperites
        '
        'FENSALIXActionWithFilterDetailsForm
        '
        Me.AddAnotherCommand.IsEnabled = False
        Me.AddAnotherCommand.IsVisible = False
        Me.ApplyCommand.IsEnabled = False
        Me.ApplyCommand.IsVisible = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(798, 450)
        Me.Controls.Add(Me.FensalixTab1)
        Me.Controls.Add(Me.DataSourceIDFensalixField)
        Me.Controls.Add(Me.ActionWithFilterNameFENSALIXField)
        Me.DisplayFullAuditDetails = VallaDor.FullAuditDetails.Yes
        Me.Name = "FENSALIXActionWithFilterDetailsForm"
        Me.ShowDetailsToolbar = True
        Me.Text = "FENSALIXActionDataUpdateDetailsForm"
        Me.Controls.SetChildIndex(Me.ActionWithFilterNameFENSALIXField, 0)
        Me.Controls.SetChildIndex(Me.DataSourceIDFensalixField, 0)
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.FensalixTab1, 0)
        CType(Me.FensalixTab1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FensalixTab1.ResumeLayout(False)
        Me.pagUpdates.ResumeLayout(False)
        Me.pnlUpdates.ResumeLayout(False)
        CType(Me.GridUpdateColumns, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pagFilters.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FensalixTab1 As FENSALIXTab
    Friend WithEvents pagUpdates As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents btnRemoveAll As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnRemove As Janus.Windows.EditControls.UIButton
    Public WithEvents GridUpdateColumns As Janus.Windows.GridEX.GridEX
    Friend WithEvents pagFilters As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents FensalixDataViewSettings_FiltersPanel As BrivaBex.FENSALIXDataViewSettings_FiltersPanel
    Friend WithEvents fldDataViewID As BrivaBex.CCCField
    Friend WithEvents fldActionDataUpdateID As BrivaBex.CCCField
    Friend WithEvents DataSourceIDFensalixField As BrivaBex.CCCField
    Friend WithEvents ActionWithFilterNameFENSALIXField As BrivaBex.CCCField
    Friend WithEvents btnNewFilter As BrivaBex.FENSALIXButton
    Friend WithEvents btnNewAction As BrivaBex.FENSALIXButton
    Friend WithEvents fldContainsUpdates As FENSALIXField
    Friend WithEvents fldContainsFilters As FENSALIXField
    Friend WithEvents pnlUpdates As System.Windows.Forms.Panel
End Class
