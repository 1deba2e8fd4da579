<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXNoteDetails
    Inherits EvlaVan.TorbeRel.BrivaBex.FENSALIXNoteDetailsFormInner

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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXNoteDetails))
        Me.FENSALIX_NoteDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.fldIsConfidential = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.fldIsAlert = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.fldNote = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.fldAssignedTo = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.grpTODO = New Janus.Windows.EditControls.UIGroupBox()
        Me.fldIsCompleted = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.fldCompleteDate = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.fldDueDate = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.CategoriesFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.tabMain = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab()
        Me.pgDetails = New Janus.Windows.UI.Tab.UITabPage()
        Me.DataSourceFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.ColourFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.RowDescriptionFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.FensalixTooltip1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip()
        Me.pgPermissionGroups = New Janus.Windows.UI.Tab.UITabPage()
        Me.FensalixTooltip2 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip()
        Me.grdObjectGroups = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        CType(Me.FENSALIX_NoteDataTableBindingSource,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.grpTODO,System.ComponentModel.ISupportInitialize).BeginInit
        Me.grpTODO.SuspendLayout
        CType(Me.tabMain,System.ComponentModel.ISupportInitialize).BeginInit
        Me.tabMain.SuspendLayout
        Me.pgDetails.SuspendLayout
        Me.pgPermissionGroups.SuspendLayout
        Me.SuspendLayout
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 350)
        Me.DetailsToolbar.Size = New System.Drawing.Size(651, 38)
        '
        'FENSALIX_NoteDataTableBindingSource
        '
        Me.FENSALIX_NoteDataTableBindingSource.DataSource = GetType(EvlaVan.TorbeRel.VallaDor.FENSALIX_NoteDataTable)
        '
        'fldIsConfidential
        '
        Me.fldIsConfidential.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.fldIsConfidential.CaptionOverride = Nothing
        Me.fldIsConfidential.ColumnNameForBinding = "IsConfidential"
        Me.fldIsConfidential.CustomDataControlTooltipTextShowIcon = true
        Me.fldIsConfidential.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.fldIsConfidential.LabelWidth = 100
        Me.fldIsConfidential.Location = New System.Drawing.Point(6, 283)
        Me.fldIsConfidential.Name = "fldIsConfidential"
        Me.fldIsConfidential.Size = New System.Drawing.Size(132, 21)
        Me.fldIsConfidential.TabIndex = 4
        '
        'fldIsAlert
        '
        Me.fldIsAlert.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.fldIsAlert.CaptionOverride = Nothing
        Me.fldIsAlert.ColumnNameForBinding = "IsAlert"
        Me.fldIsAlert.CustomDataControlTooltipTextShowIcon = true
        Me.fldIsAlert.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.fldIsAlert.LabelWidth = 55
        Me.fldIsAlert.Location = New System.Drawing.Point(149, 283)
        Me.fldIsAlert.Name = "fldIsAlert"
        Me.fldIsAlert.Size = New System.Drawing.Size(87, 21)
        Me.fldIsAlert.TabIndex = 5
        '
        'fldNote
        '
        Me.fldNote.AllowMultiLine = true
        Me.fldNote.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom)  _
            Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.fldNote.AutoHeight = false
        Me.fldNote.AutoWidth = false
        Me.fldNote.CaptionOverride = Nothing
        Me.fldNote.ColumnNameForBinding = "Note"
        Me.fldNote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.fldNote.LabelWidth = 100
        Me.fldNote.Location = New System.Drawing.Point(9, 33)
        Me.fldNote.Name = "fldNote"
        Me.fldNote.Size = New System.Drawing.Size(628, 157)
        Me.fldNote.SpellCheckingOverride = true
        Me.fldNote.TabIndex = 1
        '
        'fldAssignedTo
        '
        Me.fldAssignedTo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.fldAssignedTo.AutoWidth = false
        Me.fldAssignedTo.CaptionOverride = "Assigned To"
        Me.fldAssignedTo.ColumnNameForBinding = "AssignedToSystemUserID"
        Me.fldAssignedTo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.fldAssignedTo.LabelWidth = 100
        Me.fldAssignedTo.Location = New System.Drawing.Point(9, 196)
        Me.fldAssignedTo.Name = "fldAssignedTo"
        Me.fldAssignedTo.Size = New System.Drawing.Size(604, 21)
        Me.fldAssignedTo.TabIndex = 2
        '
        'grpTODO
        '
        Me.grpTODO.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.grpTODO.BackColor = System.Drawing.Color.Transparent
        Me.grpTODO.Controls.Add(Me.fldIsCompleted)
        Me.grpTODO.Controls.Add(Me.fldCompleteDate)
        Me.grpTODO.Controls.Add(Me.fldDueDate)
        Me.grpTODO.Location = New System.Drawing.Point(9, 223)
        Me.grpTODO.Name = "grpTODO"
        Me.grpTODO.Size = New System.Drawing.Size(628, 49)
        Me.grpTODO.TabIndex = 3
        Me.grpTODO.Text = "TODO"
        '
        'fldIsCompleted
        '
        Me.fldIsCompleted.CaptionOverride = "Is Completed"
        Me.fldIsCompleted.ColumnNameForBinding = "IsComplete"
        Me.fldIsCompleted.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.fldIsCompleted.LabelWidth = 100
        Me.fldIsCompleted.Location = New System.Drawing.Point(215, 17)
        Me.fldIsCompleted.Name = "fldIsCompleted"
        Me.fldIsCompleted.Size = New System.Drawing.Size(121, 21)
        Me.fldIsCompleted.TabIndex = 1
        '
        'fldCompleteDate
        '
        Me.fldCompleteDate.CaptionOverride = "Complete Date"
        Me.fldCompleteDate.ColumnNameForBinding = "CompleteDate"
        Me.fldCompleteDate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.fldCompleteDate.LabelWidth = 90
        Me.fldCompleteDate.Location = New System.Drawing.Point(342, 17)
        Me.fldCompleteDate.Name = "fldCompleteDate"
        Me.fldCompleteDate.Size = New System.Drawing.Size(191, 21)
        Me.fldCompleteDate.TabIndex = 2
        '
        'fldDueDate
        '
        Me.fldDueDate.CaptionOverride = "Due Date"
        Me.fldDueDate.ColumnNameForBinding = "DueDate"
        Me.fldDueDate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.fldDueDate.LabelWidth = 90
        Me.fldDueDate.Location = New System.Drawing.Point(10, 17)
        Me.fldDueDate.Name = "fldDueDate"
        Me.fldDueDate.Size = New System.Drawing.Size(199, 21)
        Me.fldDueDate.TabIndex = 0
        '
        'CategoriesFENSALIXField
        '
        Me.CategoriesFENSALIXField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.CategoriesFENSALIXField.AutoWidth = false
        Me.CategoriesFENSALIXField.ColumnNameForBinding = "Categories"
        Me.CategoriesFENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.CategoriesFENSALIXField.LabelWidth = 70
        Me.CategoriesFENSALIXField.Location = New System.Drawing.Point(243, 283)
        Me.CategoriesFENSALIXField.Name = "CategoriesFENSALIXField"
        Me.CategoriesFENSALIXField.Size = New System.Drawing.Size(229, 21)
        Me.CategoriesFENSALIXField.TabIndex = 6
        '
        'tabMain
        '
        Me.tabMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom)  _
            Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.tabMain.BackColor = System.Drawing.Color.Transparent
        Me.tabMain.FirstTabOffset = 3
        Me.tabMain.Location = New System.Drawing.Point(6, 6)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.Size = New System.Drawing.Size(645, 338)
        Me.tabMain.TabIndex = 1001
        Me.tabMain.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pgDetails, Me.pgPermissionGroups})
        Me.tabMain.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'pgDetails
        '
        Me.pgDetails.Controls.Add(Me.DataSourceFensalixField)
        Me.pgDetails.Controls.Add(Me.ColourFensalixField)
        Me.pgDetails.Controls.Add(Me.RowDescriptionFENSALIXField)
        Me.pgDetails.Controls.Add(Me.FensalixTooltip1)
        Me.pgDetails.Controls.Add(Me.fldNote)
        Me.pgDetails.Controls.Add(Me.CategoriesFENSALIXField)
        Me.pgDetails.Controls.Add(Me.fldAssignedTo)
        Me.pgDetails.Controls.Add(Me.grpTODO)
        Me.pgDetails.Controls.Add(Me.fldIsConfidential)
        Me.pgDetails.Controls.Add(Me.fldIsAlert)
        Me.pgDetails.Location = New System.Drawing.Point(1, 21)
        Me.pgDetails.Name = "pgDetails"
        Me.pgDetails.Padding = New System.Windows.Forms.Padding(3)
        Me.pgDetails.Size = New System.Drawing.Size(643, 316)
        Me.pgDetails.TabStop = true
        Me.pgDetails.Text = "Details"
        '
        'DataSourceFensalixField
        '
        Me.DataSourceFensalixField.AutoWidth = false
        Me.DataSourceFensalixField.ColumnNameForBinding = "DataSource"
        Me.DataSourceFensalixField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.DataSourceFensalixField.IsReadOnlyOverride = true
        Me.DataSourceFensalixField.LabelWidth = 100
        Me.DataSourceFensalixField.Location = New System.Drawing.Point(9, 6)
        Me.DataSourceFensalixField.Name = "DataSourceFensalixField"
        Me.DataSourceFensalixField.Size = New System.Drawing.Size(263, 21)
        Me.DataSourceFensalixField.TabIndex = 11
        '
        'ColourFensalixField
        '
        Me.ColourFensalixField.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.ColourFensalixField.ColumnNameForBinding = "Colour"
        Me.ColourFensalixField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.ColourFensalixField.LabelWidth = 45
        Me.ColourFensalixField.Location = New System.Drawing.Point(481, 283)
        Me.ColourFensalixField.Name = "ColourFensalixField"
        Me.ColourFensalixField.Size = New System.Drawing.Size(156, 26)
        Me.ColourFensalixField.TabIndex = 3
        '
        'RowDescriptionFENSALIXField
        '
        Me.RowDescriptionFENSALIXField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.RowDescriptionFENSALIXField.AutoWidth = false
        Me.RowDescriptionFENSALIXField.ColumnNameForBinding = "RowDescription"
        Me.RowDescriptionFENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.RowDescriptionFENSALIXField.IsReadOnlyOverride = true
        Me.RowDescriptionFENSALIXField.LabelWidth = 100
        Me.RowDescriptionFENSALIXField.Location = New System.Drawing.Point(278, 6)
        Me.RowDescriptionFENSALIXField.Name = "RowDescriptionFENSALIXField"
        Me.RowDescriptionFENSALIXField.Size = New System.Drawing.Size(335, 21)
        Me.RowDescriptionFENSALIXField.TabIndex = 10
        '
        'FensalixTooltip1
        '
        Me.FensalixTooltip1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.FensalixTooltip1.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTooltip1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FensalixTooltip1.Location = New System.Drawing.Point(618, 198)
        Me.FensalixTooltip1.MaximumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.MinimumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.Name = "FensalixTooltip1"
        Me.FensalixTooltip1.Size = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.TabIndex = 9
        Me.FensalixTooltip1.Tooltip = resources.GetString("FensalixTooltip1.Tooltip")
        '
        'pgPermissionGroups
        '
        Me.pgPermissionGroups.Controls.Add(Me.FensalixTooltip2)
        Me.pgPermissionGroups.Controls.Add(Me.grdObjectGroups)
        Me.pgPermissionGroups.Location = New System.Drawing.Point(1, 21)
        Me.pgPermissionGroups.Name = "pgPermissionGroups"
        Me.pgPermissionGroups.Padding = New System.Windows.Forms.Padding(3)
        Me.pgPermissionGroups.Size = New System.Drawing.Size(643, 316)
        Me.pgPermissionGroups.TabStop = true
        Me.pgPermissionGroups.Text = "Permission Groups"
        '
        'FensalixTooltip2
        '
        Me.FensalixTooltip2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.FensalixTooltip2.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTooltip2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FensalixTooltip2.Location = New System.Drawing.Point(619, 292)
        Me.FensalixTooltip2.MaximumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip2.MinimumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip2.Name = "FensalixTooltip2"
        Me.FensalixTooltip2.Size = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip2.TabIndex = 10
        Me.FensalixTooltip2.Tooltip = resources.GetString("FensalixTooltip2.Tooltip")
        '
        'grdObjectGroups
        '
        Me.grdObjectGroups.AllowEdit = false
        Me.grdObjectGroups.AllowMultiSelect = false
        Me.grdObjectGroups.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom)  _
            Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.grdObjectGroups.BackColor = System.Drawing.Color.Transparent
        Me.grdObjectGroups.BulkUpdatesCommand.IsVisible = false
        Me.grdObjectGroups.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.grdObjectGroups.Location = New System.Drawing.Point(6, 6)
        Me.grdObjectGroups.Name = "grdObjectGroups"
        Me.grdObjectGroups.NewRecordCommand.DataEntryFormName = "CCCAssignObjectActionToGroup"
        Me.grdObjectGroups.Size = New System.Drawing.Size(631, 304)
        Me.grdObjectGroups.SizeColumnstoFitGrid = true
        Me.grdObjectGroups.TabIndex = 11
        Me.grdObjectGroups.UseRecentItems = false
        Me.grdObjectGroups.ViewDetailsCommand.DataEntryFormName = ""
        Me.grdObjectGroups.ViewSettingsCommand.AllowChangeColumns = false
        Me.grdObjectGroups.ViewSettingsCommand.AllowFiltering = false
        Me.grdObjectGroups.ViewSettingsCommand.AllowSavingLoadingViews = false
        Me.grdObjectGroups.ViewSettingsCommand.AllowSorting = false
        '
        'AddAnotherCommand
        '
        Me.AddAnotherCommand.IsVisible = false
        '
        'FENSALIXNoteDetails
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(657, 391)
        Me.ContextType = EvlaVan.TorbeRel.BrivaBex.ContextType.IgnoreMeImNotHere
        Me.Controls.Add(Me.tabMain)
        Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.Yes
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.MaximiseWhenOpening = false
        Me.MinimumSize = New System.Drawing.Size(583, 317)
        Me.Name = "FENSALIXNoteDetails"
        Me.ShowDetailsToolbar = true
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.Text = "Note"
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.tabMain, 0)
        CType(Me.FENSALIX_NoteDataTableBindingSource,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.grpTODO,System.ComponentModel.ISupportInitialize).EndInit
        Me.grpTODO.ResumeLayout(false)
        CType(Me.tabMain,System.ComponentModel.ISupportInitialize).EndInit
        Me.tabMain.ResumeLayout(false)
        Me.pgDetails.ResumeLayout(false)
        Me.pgPermissionGroups.ResumeLayout(false)
        Me.ResumeLayout(false)

End Sub

    Friend WithEvents FENSALIX_NoteDataTableBindingSource As System.Windows.Forms.BindingSource
    Public WithEvents fldIsAlert As EvlaVan.TorbeRel.BrivaBex.CCCField
    Public WithEvents fldNote As EvlaVan.TorbeRel.BrivaBex.CCCField
    Public WithEvents fldIsConfidential As EvlaVan.TorbeRel.BrivaBex.CCCField
    Public WithEvents fldAssignedTo As EvlaVan.TorbeRel.BrivaBex.CCCField
    Public WithEvents grpTODO As Janus.Windows.EditControls.UIGroupBox
    Public WithEvents fldDueDate As EvlaVan.TorbeRel.BrivaBex.CCCField
    Public WithEvents fldIsCompleted As EvlaVan.TorbeRel.BrivaBex.CCCField
    Public WithEvents fldCompleteDate As EvlaVan.TorbeRel.BrivaBex.CCCField
    Public WithEvents CategoriesFENSALIXField As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents tabMain As EvlaVan.TorbeRel.BrivaBex.FENSALIXTab
    Friend WithEvents pgDetails As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents pgPermissionGroups As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents FensalixTooltip1 As EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip
    Friend WithEvents FensalixTooltip2 As EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip
    Public WithEvents grdObjectGroups As EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid
    Public WithEvents RowDescriptionFENSALIXField As EvlaVan.TorbeRel.BrivaBex.CCCField
    Public WithEvents ColourFensalixField As EvlaVan.TorbeRel.BrivaBex.CCCField
    Public WithEvents DataSourceFensalixField As EvlaVan.TorbeRel.BrivaBex.CCCField

End Class
