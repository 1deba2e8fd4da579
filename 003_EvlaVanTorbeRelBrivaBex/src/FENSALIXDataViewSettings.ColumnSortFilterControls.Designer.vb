Partial Class FENSALIXDataViewSettings
    Inherits BrivaBex.FENSALIXDataViewSettingsInner

    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents GridColumnSelectionAvailableColumns As FENSALIXAvailableColumnListNew
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ctlAllocColumns As Global.EvlaVan.TorbeRel.BrivaBex.FENSALIXAllocateUnallocate
    Friend WithEvents grdSelectedColumns As FENSALIXWinDataGrid
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ColumnSelectionUpDown As FENSALIXUpDown
    Friend WithEvents ShouldSizeColumnstoFitGridFENSALIXField As FENSALIXField
    Friend WithEvents FrozenColumnsFENSALIXField As FENSALIXField
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents GridSortOrderAvailableColumns As FENSALIXAvailableColumnListNew
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ctlAllocSort As Global.EvlaVan.TorbeRel.BrivaBex.FENSALIXAllocateUnallocate
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents SortOrderUpDown As FENSALIXUpDown
    Friend WithEvents grdSortOrder As FENSALIXWinDataGrid
    Protected Friend WithEvents pnlFilterAdvancedPanel As FENSALIXPanel
    Protected Friend WithEvents grpDataSource As Janus.Windows.EditControls.UIGroupBox
    Protected Friend WithEvents btnDataSourceBrowse As FENSALIXButton
    Protected Friend WithEvents btnDataSourceView As FENSALIXButton
    Protected Friend WithEvents lblViewForReportDataSourceText As System.Windows.Forms.Label
    Protected Friend WithEvents pnlFilterPanel As FENSALIXPanel
    Friend WithEvents lblFilterInfo As System.Windows.Forms.Label
    Friend WithEvents tipFilterInfo As FENSALIXTooltip
    Friend WithEvents FilterUpDown As FENSALIXUpDown
    Protected Friend WithEvents btnAdvanced As Janus.Windows.EditControls.UIButton
    Protected Friend WithEvents btnRemoveFilter As Janus.Windows.EditControls.UIButton
    Protected Friend WithEvents btnRemoveAllFilter As Janus.Windows.EditControls.UIButton
    Protected Friend WithEvents GridFilter As Janus.Windows.GridEX.GridEX
    Friend WithEvents FensalixHelpButton1 As FENSALIXHelpButton
    Friend WithEvents txtInfoFiltering As FENSALIXEditBox
    Friend WithEvents txtInfoDataSource As FENSALIXEditBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Protected Friend WithEvents FensalixDataViewSettings_ConditionalFormattingPanel1 As FENSALIXDataViewSettings_ConditionalFormattingPanel
    Friend WithEvents ShouldTurnOffSystemFormattingFensalixField As FENSALIXField
    Public WithEvents grdSavedViews As FENSALIXWinDataGrid
    Friend WithEvents grpSavedViewOptions As FENSALIXGroupBox
    Friend WithEvents grpViewType As FENSALIXGroupBox
    Friend WithEvents optSystemView As FENSALIXRadioButton
    Friend WithEvents grpViewTypeList As FENSALIXGroupBox
    Friend WithEvents optViewSettingsSharedList As FENSALIXRadioButton
    Friend WithEvents optViewSettingsMyList As FENSALIXRadioButton
    Public WithEvents chkLoadSaveConditionalFormatting As FENSALIXCheckBox
    Public WithEvents chkLoadSaveCriteria As FENSALIXCheckBox
    Public WithEvents chkLoadSaveColumnSelection As FENSALIXCheckBox
    Public WithEvents chkLoadSaveSortOrder As FENSALIXCheckBox
    Public WithEvents chkLoadSaveFilter As FENSALIXCheckBox
    Public WithEvents grpAvailability As FENSALIXGroupBox
    Public WithEvents optContextCurrentScreenOnly As FENSALIXRadioButton
End Class
