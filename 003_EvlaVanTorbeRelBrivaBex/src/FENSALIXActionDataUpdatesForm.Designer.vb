<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXActionDataUpdatesForm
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

    Friend WithEvents btnCancel As Janus.Windows.EditControls.UIButton
    Friend WithEvents tabs As FENSALIXTab
    Friend WithEvents pagColumns As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents pagHistoryAndUndo As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents pagSavedUpdates As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents btnRemoveAll As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnRemove As Janus.Windows.EditControls.UIButton
    Friend WithEvents GridSaved As Janus.Windows.GridEX.GridEX
    Friend WithEvents btnSave As Janus.Windows.EditControls.UIButton
    Friend WithEvents UiGroupBox1 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents optActionsSystem As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optActionsUser As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents lblItemCount As Label
    Friend WithEvents btnDelete As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnLoad As Janus.Windows.EditControls.UIButton
    Friend WithEvents FensalixBulkUpdateHistoryAndUndo As FENSALIXBulkUpdateHistoryAndUndo
    Friend WithEvents btnOK As Janus.Windows.EditControls.UIButton
    Friend WithEvents pagSavedFilteredUpdateDefinitions As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents grdSavedFilteredUpdates As FENSALIXWinDataGrid
    Friend WithEvents btnApplySavedFilteredUpdate As Janus.Windows.EditControls.UIButton
    Friend WithEvents lblSystemFilter As Label
    Friend WithEvents grpComments As FENSALIXGroupBox
    Friend WithEvents txtComments As FENSALIXEditBox
    Friend WithEvents FensalixGroupBox1 As FENSALIXGroupBox
    Friend WithEvents txtCommentsSavedDef As FENSALIXEditBox
    Friend WithEvents chkIncludeValidation As FENSALIXCheckBox
    Friend WithEvents chkIncludeValidationTooltip As FENSALIXTooltip
    Friend WithEvents grpRowsToUpdate As FENSALIXGroupBox
    Friend WithEvents grpRowsToUpdateFensalixTooltip As FENSALIXTooltip
    Friend WithEvents txtCommentsFensalixTooltip As FENSALIXTooltip


    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXActionDataUpdatesForm))
        Dim GridUpdateColumns_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridSaved_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.btnApply = New Janus.Windows.EditControls.UIButton()
        Me.btnCancel = New Janus.Windows.EditControls.UIButton()
        Me.tabs = New FENSALIXTab()
        Me.pagColumns = New Janus.Windows.UI.Tab.UITabPage()
        Me.grpRowsToUpdateFensalixTooltip = New FENSALIXTooltip()
        Me.grpRowsToUpdate = New FENSALIXGroupBox()
        Me.optAllRows = New FENSALIXRadioButton()
        Me.optSelectedRows = New FENSALIXRadioButton()
        Me.chkIncludeValidationTooltip = New FENSALIXTooltip()
        Me.chkIncludeValidation = New FENSALIXCheckBox()
        Me.grpComments = New FENSALIXGroupBox()
        Me.txtCommentsFensalixTooltip = New FENSALIXTooltip()
        Me.txtComments = New FENSALIXEditBox()
        Me.btnRemoveAll = New Janus.Windows.EditControls.UIButton()
        Me.btnRemove = New Janus.Windows.EditControls.UIButton()
        Me.GridUpdateColumns = New Janus.Windows.GridEX.GridEX()
        Me.pagHistoryAndUndo = New Janus.Windows.UI.Tab.UITabPage()
        Me.FensalixBulkUpdateHistoryAndUndo = New FENSALIXBulkUpdateHistoryAndUndo()
        Me.pagSavedUpdates = New Janus.Windows.UI.Tab.UITabPage()
        Me.btnDelete = New Janus.Windows.EditControls.UIButton()
        Me.lblItemCount = New System.Windows.Forms.Label()
        Me.UiGroupBox1 = New Janus.Windows.EditControls.UIGroupBox()
        Me.optActionsSystem = New Janus.Windows.EditControls.UIRadioButton()
        Me.optActionsUser = New Janus.Windows.EditControls.UIRadioButton()
        Me.btnSave = New Janus.Windows.EditControls.UIButton()
        Me.btnLoad = New Janus.Windows.EditControls.UIButton()
        Me.GridSaved = New Janus.Windows.GridEX.GridEX()
        Me.pagSavedFilteredUpdateDefinitions = New Janus.Windows.UI.Tab.UITabPage()
        Me.btnOtheBulkUpdatesCmds = New FENSALIXMultiCommandButton()
        Me.FensalixGroupBox1 = New FENSALIXGroupBox()
        Me.txtCommentsSavedDef = New FENSALIXEditBox()
        Me.btnApplySavedFilteredUpdate = New Janus.Windows.EditControls.UIButton()
        Me.grdSavedFilteredUpdates = New FENSALIXWinDataGrid()
        Me.btnOK = New Janus.Windows.EditControls.UIButton()
        Me.lblSystemFilter = New System.Windows.Forms.Label()
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabs.SuspendLayout()
        Me.pagColumns.SuspendLayout()
        CType(Me.grpRowsToUpdate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpRowsToUpdate.SuspendLayout()
        CType(Me.grpComments, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpComments.SuspendLayout()
        CType(Me.GridUpdateColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pagHistoryAndUndo.SuspendLayout()
        Me.pagSavedUpdates.SuspendLayout()
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox1.SuspendLayout()
        CType(Me.GridSaved, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pagSavedFilteredUpdateDefinitions.SuspendLayout()
        CType(Me.FensalixGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FensalixGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnApply
        '
        Me.btnApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnApply.Location = New System.Drawing.Point(516, 360)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(119, 32)
        Me.btnApply.TabIndex = 4
        Me.btnApply.Tag = "IsCoreCommand"
        Me.btnApply.Text = "&Apply Update..."
        Me.btnApply.ToolTipText = "Update the filtered data according to the 'Columns to Update' specified."
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(560, 434)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 32)
        Me.btnCancel.TabIndex = 0
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.ToolTipText = "Close the Updates form."
        '
        'tabs
        '
        Me.tabs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabs.BackColor = System.Drawing.Color.Transparent
        Me.tabs.Location = New System.Drawing.Point(8, 8)
        Me.tabs.Name = "tabs"
        Me.tabs.Size = New System.Drawing.Size(648, 420)
        Me.tabs.TabIndex = 3
        Me.tabs.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pagColumns, Me.pagHistoryAndUndo, Me.pagSavedUpdates, Me.pagSavedFilteredUpdateDefinitions})
        Me.tabs.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'pagColumns
        '
        Me.pagColumns.Controls.Add(Me.grpRowsToUpdateFensalixTooltip)
        Me.pagColumns.Controls.Add(Me.grpRowsToUpdate)
        Me.pagColumns.Controls.Add(Me.chkIncludeValidationTooltip)
        Me.pagColumns.Controls.Add(Me.chkIncludeValidation)
        Me.pagColumns.Controls.Add(Me.grpComments)
        Me.pagColumns.Controls.Add(Me.btnRemoveAll)
        Me.pagColumns.Controls.Add(Me.btnRemove)
        Me.pagColumns.Controls.Add(Me.GridUpdateColumns)
        Me.pagColumns.Controls.Add(Me.btnApply)
        Me.pagColumns.Location = New System.Drawing.Point(1, 21)
        Me.pagColumns.Name = "pagColumns"
        Me.pagColumns.Padding = New System.Windows.Forms.Padding(3)
        Me.pagColumns.Size = New System.Drawing.Size(646, 398)
        Me.pagColumns.TabStop = True
        Me.pagColumns.Text = "Columns to Update"
        '
        'grpRowsToUpdateFensalixTooltip
        '
        Me.grpRowsToUpdateFensalixTooltip.BackColor = System.Drawing.Color.Transparent
        Me.grpRowsToUpdateFensalixTooltip.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.grpRowsToUpdateFensalixTooltip.Location = New System.Drawing.Point(333, 113)
        Me.grpRowsToUpdateFensalixTooltip.MaximumSize = New System.Drawing.Size(18, 18)
        Me.grpRowsToUpdateFensalixTooltip.MinimumSize = New System.Drawing.Size(18, 18)
        Me.grpRowsToUpdateFensalixTooltip.Name = "grpRowsToUpdateFensalixTooltip"
        Me.grpRowsToUpdateFensalixTooltip.Size = New System.Drawing.Size(18, 18)
        Me.grpRowsToUpdateFensalixTooltip.TabIndex = 9
        Me.grpRowsToUpdateFensalixTooltip.Tooltip = resources.GetString("grpRowsToUpdateFensalixTooltip.Tooltip")
        '
        'grpRowsToUpdate
        '
        Me.grpRowsToUpdate.BackColor = System.Drawing.Color.Transparent
        Me.grpRowsToUpdate.BindableValue = Nothing
        Me.grpRowsToUpdate.Controls.Add(Me.optAllRows)
        Me.grpRowsToUpdate.Controls.Add(Me.optSelectedRows)
        Me.grpRowsToUpdate.Location = New System.Drawing.Point(11, 98)
        Me.grpRowsToUpdate.Name = "grpRowsToUpdate"
        Me.grpRowsToUpdate.Size = New System.Drawing.Size(316, 39)
        Me.grpRowsToUpdate.TabIndex = 8
        Me.grpRowsToUpdate.Text = "Rows to Update"
        '
        'optAllRows
        '
        Me.optAllRows.AutoSize = True
        Me.optAllRows.Checked = True
        Me.optAllRows.Location = New System.Drawing.Point(8, 15)
        Me.optAllRows.Name = "optAllRows"
        Me.optAllRows.Size = New System.Drawing.Size(93, 18)
        Me.optAllRows.TabIndex = 1
        Me.optAllRows.TabStop = True
        Me.optAllRows.Text = "All Visible Rows"
        '
        'optSelectedRows
        '
        Me.optSelectedRows.AutoSize = True
        Me.optSelectedRows.Location = New System.Drawing.Point(163, 15)
        Me.optSelectedRows.Name = "optSelectedRows"
        Me.optSelectedRows.Size = New System.Drawing.Size(116, 18)
        Me.optSelectedRows.TabIndex = 0
        Me.optSelectedRows.Text = "Only Selected Rows"
        '
        'chkIncludeValidationTooltip
        '
        Me.chkIncludeValidationTooltip.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkIncludeValidationTooltip.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeValidationTooltip.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.chkIncludeValidationTooltip.Location = New System.Drawing.Point(481, 367)
        Me.chkIncludeValidationTooltip.MaximumSize = New System.Drawing.Size(18, 18)
        Me.chkIncludeValidationTooltip.MinimumSize = New System.Drawing.Size(18, 18)
        Me.chkIncludeValidationTooltip.Name = "chkIncludeValidationTooltip"
        Me.chkIncludeValidationTooltip.Size = New System.Drawing.Size(18, 18)
        Me.chkIncludeValidationTooltip.TabIndex = 7
        Me.chkIncludeValidationTooltip.Tooltip = Nothing
        '
        'chkIncludeValidation
        '
        Me.chkIncludeValidation.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkIncludeValidation.AutoSize = True
        Me.chkIncludeValidation.Checked = True
        Me.chkIncludeValidation.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIncludeValidation.Location = New System.Drawing.Point(368, 367)
        Me.chkIncludeValidation.Name = "chkIncludeValidation"
        Me.chkIncludeValidation.Size = New System.Drawing.Size(110, 18)
        Me.chkIncludeValidation.TabIndex = 6
        Me.chkIncludeValidation.Text = "Include Validation?"
        '
        'grpComments
        '
        Me.grpComments.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpComments.BackColor = System.Drawing.Color.Transparent
        Me.grpComments.BindableValue = Nothing
        Me.grpComments.Controls.Add(Me.txtCommentsFensalixTooltip)
        Me.grpComments.Controls.Add(Me.txtComments)
        Me.grpComments.Location = New System.Drawing.Point(11, 6)
        Me.grpComments.Name = "grpComments"
        Me.grpComments.Size = New System.Drawing.Size(626, 86)
        Me.grpComments.TabIndex = 5
        Me.grpComments.Text = "Comments for Update"
        '
        'txtCommentsFensalixTooltip
        '
        Me.txtCommentsFensalixTooltip.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCommentsFensalixTooltip.BackColor = System.Drawing.Color.Transparent
        Me.txtCommentsFensalixTooltip.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.txtCommentsFensalixTooltip.Location = New System.Drawing.Point(602, 20)
        Me.txtCommentsFensalixTooltip.MaximumSize = New System.Drawing.Size(18, 18)
        Me.txtCommentsFensalixTooltip.MinimumSize = New System.Drawing.Size(18, 18)
        Me.txtCommentsFensalixTooltip.Name = "txtCommentsFensalixTooltip"
        Me.txtCommentsFensalixTooltip.Size = New System.Drawing.Size(18, 18)
        Me.txtCommentsFensalixTooltip.TabIndex = 10
        Me.txtCommentsFensalixTooltip.Tooltip = resources.GetString("txtCommentsFensalixTooltip.Tooltip")
        '
        'txtComments
        '
        Me.txtComments.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtComments.Location = New System.Drawing.Point(6, 20)
        Me.txtComments.Multiline = True
        Me.txtComments.Name = "txtComments"
        Me.txtComments.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtComments.Size = New System.Drawing.Size(590, 60)
        Me.txtComments.TabIndex = 0
        '
        'btnRemoveAll
        '
        Me.btnRemoveAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRemoveAll.Location = New System.Drawing.Point(115, 360)
        Me.btnRemoveAll.Name = "btnRemoveAll"
        Me.btnRemoveAll.Size = New System.Drawing.Size(96, 32)
        Me.btnRemoveAll.TabIndex = 2
        Me.btnRemoveAll.Text = "&Remove All"
        Me.btnRemoveAll.ToolTipText = "Remove all the 'Columns to Update' records."
        '
        'btnRemove
        '
        Me.btnRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRemove.Location = New System.Drawing.Point(11, 360)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(96, 32)
        Me.btnRemove.TabIndex = 1
        Me.btnRemove.Text = "&Remove"
        Me.btnRemove.ToolTipText = "Remove the selected 'Columns to Update' records."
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
        Me.GridUpdateColumns.Location = New System.Drawing.Point(11, 143)
        Me.GridUpdateColumns.Name = "GridUpdateColumns"
        Me.GridUpdateColumns.NewRowPosition = Janus.Windows.GridEX.NewRowPosition.BottomRow
        Me.GridUpdateColumns.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridUpdateColumns.Size = New System.Drawing.Size(623, 214)
        Me.GridUpdateColumns.TabIndex = 0
        Me.GridUpdateColumns.UpdateMode = Janus.Windows.GridEX.UpdateMode.CellUpdate
        '
        'pagHistoryAndUndo
        '
        Me.pagHistoryAndUndo.Controls.Add(Me.FensalixBulkUpdateHistoryAndUndo)
        Me.pagHistoryAndUndo.Location = New System.Drawing.Point(1, 21)
        Me.pagHistoryAndUndo.Name = "pagHistoryAndUndo"
        Me.pagHistoryAndUndo.Padding = New System.Windows.Forms.Padding(3)
        Me.pagHistoryAndUndo.Size = New System.Drawing.Size(646, 398)
        Me.pagHistoryAndUndo.TabStop = True
        Me.pagHistoryAndUndo.Text = "Update History && Undo"
        '
        'FensalixBulkUpdateHistoryAndUndo
        '
        Me.FensalixBulkUpdateHistoryAndUndo.BackColor = System.Drawing.Color.Transparent
        Me.FensalixBulkUpdateHistoryAndUndo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FensalixBulkUpdateHistoryAndUndo.HasRollbackOccurred = False
        Me.FensalixBulkUpdateHistoryAndUndo.Location = New System.Drawing.Point(3, 3)
        Me.FensalixBulkUpdateHistoryAndUndo.Name = "FensalixBulkUpdateHistoryAndUndo"
        Me.FensalixBulkUpdateHistoryAndUndo.Padding = New System.Windows.Forms.Padding(3)
        Me.FensalixBulkUpdateHistoryAndUndo.Size = New System.Drawing.Size(640, 392)
        Me.FensalixBulkUpdateHistoryAndUndo.TabIndex = 0
        '
        'pagSavedUpdates
        '
        Me.pagSavedUpdates.Controls.Add(Me.btnDelete)
        Me.pagSavedUpdates.Controls.Add(Me.lblItemCount)
        Me.pagSavedUpdates.Controls.Add(Me.UiGroupBox1)
        Me.pagSavedUpdates.Controls.Add(Me.btnSave)
        Me.pagSavedUpdates.Controls.Add(Me.btnLoad)
        Me.pagSavedUpdates.Controls.Add(Me.GridSaved)
        Me.pagSavedUpdates.Location = New System.Drawing.Point(1, 21)
        Me.pagSavedUpdates.Name = "pagSavedUpdates"
        Me.pagSavedUpdates.Padding = New System.Windows.Forms.Padding(3)
        Me.pagSavedUpdates.Size = New System.Drawing.Size(646, 398)
        Me.pagSavedUpdates.TabStop = True
        Me.pagSavedUpdates.Text = "Bulk Updates"
        '
        'btnDelete
        '
        Me.btnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDelete.Location = New System.Drawing.Point(335, 360)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(96, 32)
        Me.btnDelete.TabIndex = 7
        Me.btnDelete.Text = "&Delete..."
        Me.btnDelete.ToolTipText = "Delete the selected definition"
        '
        'lblItemCount
        '
        Me.lblItemCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblItemCount.BackColor = System.Drawing.Color.Transparent
        Me.lblItemCount.Location = New System.Drawing.Point(9, 373)
        Me.lblItemCount.Name = "lblItemCount"
        Me.lblItemCount.Size = New System.Drawing.Size(133, 17)
        Me.lblItemCount.TabIndex = 6
        Me.lblItemCount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'UiGroupBox1
        '
        Me.UiGroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.UiGroupBox1.Controls.Add(Me.optActionsSystem)
        Me.UiGroupBox1.Controls.Add(Me.optActionsUser)
        Me.UiGroupBox1.Location = New System.Drawing.Point(11, 6)
        Me.UiGroupBox1.Name = "UiGroupBox1"
        Me.UiGroupBox1.Size = New System.Drawing.Size(334, 36)
        Me.UiGroupBox1.TabIndex = 5
        Me.UiGroupBox1.Text = "Saved Update Type"
        '
        'optActionsSystem
        '
        Me.optActionsSystem.Location = New System.Drawing.Point(159, 13)
        Me.optActionsSystem.Name = "optActionsSystem"
        Me.optActionsSystem.Size = New System.Drawing.Size(149, 18)
        Me.optActionsSystem.TabIndex = 1
        Me.optActionsSystem.Text = "Shared Saved Bulk Updates"
        '
        'optActionsUser
        '
        Me.optActionsUser.Checked = True
        Me.optActionsUser.Location = New System.Drawing.Point(12, 13)
        Me.optActionsUser.Name = "optActionsUser"
        Me.optActionsUser.Size = New System.Drawing.Size(129, 18)
        Me.optActionsUser.TabIndex = 0
        Me.optActionsUser.TabStop = True
        Me.optActionsUser.Text = "My Saved Bulk Updates"
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Location = New System.Drawing.Point(437, 360)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(96, 32)
        Me.btnSave.TabIndex = 4
        Me.btnSave.Text = "&Save..."
        Me.btnSave.ToolTipText = "Save a named copy of the 'Columns to Update' that can be re-loaded later."
        '
        'btnLoad
        '
        Me.btnLoad.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLoad.Location = New System.Drawing.Point(539, 360)
        Me.btnLoad.Name = "btnLoad"
        Me.btnLoad.Size = New System.Drawing.Size(96, 32)
        Me.btnLoad.TabIndex = 1
        Me.btnLoad.Text = "&Load"
        Me.btnLoad.ToolTipText = "Load the selected Saved update into the 'Columns to Update'"
        '
        'GridSaved
        '
        Me.GridSaved.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridSaved.ColumnAutoResize = True
        GridSaved_DesignTimeLayout.LayoutString = resources.GetString("GridSaved_DesignTimeLayout.LayoutString")
        Me.GridSaved.DesignTimeLayout = GridSaved_DesignTimeLayout
        Me.GridSaved.FocusCellFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.GridSaved.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridSaved.GroupByBoxVisible = False
        Me.GridSaved.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridSaved.Location = New System.Drawing.Point(11, 47)
        Me.GridSaved.Name = "GridSaved"
        Me.GridSaved.Size = New System.Drawing.Size(623, 310)
        Me.GridSaved.TabIndex = 0
        '
        'pagSavedFilteredUpdateDefinitions
        '
        Me.pagSavedFilteredUpdateDefinitions.Controls.Add(Me.btnOtheBulkUpdatesCmds)
        Me.pagSavedFilteredUpdateDefinitions.Controls.Add(Me.FensalixGroupBox1)
        Me.pagSavedFilteredUpdateDefinitions.Controls.Add(Me.btnApplySavedFilteredUpdate)
        Me.pagSavedFilteredUpdateDefinitions.Controls.Add(Me.grdSavedFilteredUpdates)
        Me.pagSavedFilteredUpdateDefinitions.Location = New System.Drawing.Point(1, 21)
        Me.pagSavedFilteredUpdateDefinitions.Name = "pagSavedFilteredUpdateDefinitions"
        Me.pagSavedFilteredUpdateDefinitions.Padding = New System.Windows.Forms.Padding(3)
        Me.pagSavedFilteredUpdateDefinitions.Size = New System.Drawing.Size(646, 398)
        Me.pagSavedFilteredUpdateDefinitions.TabStop = True
        Me.pagSavedFilteredUpdateDefinitions.Text = "Filtered Bulk Updates"
        '
        'btnOtheBulkUpdatesCmds
        '
        Me.btnOtheBulkUpdatesCmds.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOtheBulkUpdatesCmds.ButtonStyle = Janus.Windows.EditControls.ButtonStyle.Menu
        Me.btnOtheBulkUpdatesCmds.Image = CType(resources.GetObject("btnOtheBulkUpdatesCmds.Image"), System.Drawing.Image)
        Me.btnOtheBulkUpdatesCmds.Location = New System.Drawing.Point(413, 360)
        Me.btnOtheBulkUpdatesCmds.MaximumSize = New System.Drawing.Size(40, 32)
        Me.btnOtheBulkUpdatesCmds.MinimumSize = New System.Drawing.Size(40, 32)
        Me.btnOtheBulkUpdatesCmds.Name = "btnOtheBulkUpdatesCmds"
        Me.btnOtheBulkUpdatesCmds.Size = New System.Drawing.Size(40, 32)
        Me.btnOtheBulkUpdatesCmds.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.RegularNarrow
        Me.btnOtheBulkUpdatesCmds.TabIndex = 9
        Me.btnOtheBulkUpdatesCmds.ToolTipText = "Use Drop down command list to execute commands"
        '
        'FensalixGroupBox1
        '
        Me.FensalixGroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FensalixGroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.FensalixGroupBox1.BindableValue = Nothing
        Me.FensalixGroupBox1.Controls.Add(Me.txtCommentsSavedDef)
        Me.FensalixGroupBox1.Location = New System.Drawing.Point(11, 6)
        Me.FensalixGroupBox1.Name = "FensalixGroupBox1"
        Me.FensalixGroupBox1.Size = New System.Drawing.Size(626, 86)
        Me.FensalixGroupBox1.TabIndex = 7
        Me.FensalixGroupBox1.Text = "Comments for Update"
        '
        'txtCommentsSavedDef
        '
        Me.txtCommentsSavedDef.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCommentsSavedDef.Location = New System.Drawing.Point(6, 20)
        Me.txtCommentsSavedDef.Multiline = True
        Me.txtCommentsSavedDef.Name = "txtCommentsSavedDef"
        Me.txtCommentsSavedDef.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtCommentsSavedDef.Size = New System.Drawing.Size(614, 60)
        Me.txtCommentsSavedDef.TabIndex = 0
        '
        'btnApplySavedFilteredUpdate
        '
        Me.btnApplySavedFilteredUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnApplySavedFilteredUpdate.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnApplySavedFilteredUpdate.Location = New System.Drawing.Point(510, 360)
        Me.btnApplySavedFilteredUpdate.Name = "btnApplySavedFilteredUpdate"
        Me.btnApplySavedFilteredUpdate.Size = New System.Drawing.Size(125, 32)
        Me.btnApplySavedFilteredUpdate.TabIndex = 6
        Me.btnApplySavedFilteredUpdate.Text = "&Apply Updates..."
        Me.btnApplySavedFilteredUpdate.ToolTipText = "Applies the selected saved filtered updates"
        '
        'grdSavedFilteredUpdates
        '
        Me.grdSavedFilteredUpdates.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdSavedFilteredUpdates.BackColor = System.Drawing.Color.Transparent
        Me.grdSavedFilteredUpdates.BulkUpdatesCommand.IsEnabled = False
        Me.grdSavedFilteredUpdates.BulkUpdatesCommand.IsVisible = False
        Me.grdSavedFilteredUpdates.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdSavedFilteredUpdates.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdSavedFilteredUpdates.ExportToExcelCommand.IsEnabled = False
        Me.grdSavedFilteredUpdates.ExportToExcelCommand.IsVisible = False
        Me.grdSavedFilteredUpdates.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdSavedFilteredUpdates.Location = New System.Drawing.Point(11, 98)
        Me.grdSavedFilteredUpdates.Name = "grdSavedFilteredUpdates"
        Me.grdSavedFilteredUpdates.Size = New System.Drawing.Size(624, 296)
        Me.grdSavedFilteredUpdates.SizeColumnstoFitGrid = True
        Me.grdSavedFilteredUpdates.TabIndex = 0
        Me.grdSavedFilteredUpdates.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdSavedFilteredUpdates.ViewSettingsCommand.AllowConditionalFormatting = False
        Me.grdSavedFilteredUpdates.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdSavedFilteredUpdates.ViewSettingsCommand.AllowSettingsRestoreDefault = False
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOK.Location = New System.Drawing.Point(458, 434)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 32)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "&OK"
        Me.btnOK.ToolTipText = "Close the Updates form."
        '
        'lblSystemFilter
        '
        Me.lblSystemFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblSystemFilter.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSystemFilter.ForeColor = System.Drawing.Color.DarkMagenta
        Me.lblSystemFilter.Location = New System.Drawing.Point(20, 434)
        Me.lblSystemFilter.Name = "lblSystemFilter"
        Me.lblSystemFilter.Size = New System.Drawing.Size(432, 32)
        Me.lblSystemFilter.TabIndex = 6
        Me.lblSystemFilter.Text = "System Filters to be applied to any Bulk Update:"
        Me.lblSystemFilter.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FENSALIXActionDataUpdatesForm
        '
        Me.AllowFeatureUsageLogging = False
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(662, 472)
        Me.ContextType = EvlaVan.TorbeRel.BrivaBex.ContextType.IgnoreMeImNotHere
        Me.Controls.Add(Me.lblSystemFilter)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.tabs)
        Me.Controls.Add(Me.btnCancel)
        Me.MaximiseWhenOpening = False
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(900, 720)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(600, 429)
        Me.Name = "FENSALIXActionDataUpdatesForm"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.Text = "Bulk Updates"
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabs.ResumeLayout(False)
        Me.pagColumns.ResumeLayout(False)
        CType(Me.grpRowsToUpdate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpRowsToUpdate.ResumeLayout(False)
        CType(Me.grpComments, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpComments.ResumeLayout(False)
        Me.grpComments.PerformLayout()
        CType(Me.GridUpdateColumns, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pagHistoryAndUndo.ResumeLayout(False)
        Me.pagSavedUpdates.ResumeLayout(False)
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox1.ResumeLayout(False)
        CType(Me.GridSaved, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pagSavedFilteredUpdateDefinitions.ResumeLayout(False)
        CType(Me.FensalixGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FensalixGroupBox1.ResumeLayout(False)
        Me.FensalixGroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents GridUpdateColumns As Janus.Windows.GridEX.GridEX
    Public WithEvents btnApply As Janus.Windows.EditControls.UIButton
    Public WithEvents optAllRows As FENSALIXRadioButton
    Public WithEvents optSelectedRows As FENSALIXRadioButton
    Friend WithEvents btnOtheBulkUpdatesCmds As FENSALIXMultiCommandButton
End Class
