Option Explicit On
Option Strict On

Partial Public Class FENSALIXDataViewSettings

    Inherits FENSALIXDataViewSettingsInner

    Public WithEvents optContextAllScreens As FENSALIXRadioButton
    Friend WithEvents txtCurrentContext As FENSALIXEditBox
    Friend WithEvents lblCurrentContext As Label
    Friend WithEvents AllocateUnallocatePermissions As FENSALIXAllocateUnallocate
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents pnlAvailablePermissions As Panel
    Friend WithEvents pnlViewPermissions As Panel
    Friend WithEvents lblPermissionGroups As Label
    Friend WithEvents lblPermissionsGroupsAllocated As Label
    Friend WithEvents UserNameFensalixField As FENSALIXField
    Friend WithEvents ViewContextFensalixFieldRequiredFieldIcon As FENSALIXRequiredFieldIcon
    Friend WithEvents Label6 As Label
    Friend WithEvents FensalixTooltip1 As FENSALIXTooltip
    Friend WithEvents Panel1 As Panel
    Friend WithEvents InfoTableLayoutPanel As TableLayoutPanel
    Friend WithEvents pnlFiltering As Panel
    Friend WithEvents pnlReport As Panel
    Friend WithEvents pnlDataSource As Panel
    Friend WithEvents tabViews As FENSALIXTab
    Friend WithEvents pagSavedViews As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents pagDefaultViews As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents grdDefaultViews As FENSALIXWinDataGrid
    Friend WithEvents lblDefaultViewsPermission As Label
    Friend WithEvents FensalixTooltip2 As FENSALIXTooltip
    Friend WithEvents lblUserToFilterFor As Label
    Friend WithEvents cboSelectedUserID As FENSALIXMultiColumnComboSearchable
    Public WithEvents chkFilterForCurrentContextOnlySavedViews As FENSALIXCheckBox
    Public WithEvents chkFilterForCurrentContextOnlyDefaultViews As FENSALIXCheckBox
    Friend WithEvents grdViewUsage As FENSALIXWinDataGrid
    Friend WithEvents UserToFilterForDefaultViewFensalixTooltip As FENSALIXTooltip
    Friend WithEvents pnlInfo As Panel
    Friend WithEvents Label5 As Label
    Friend WithEvents txtInfoReport As FENSALIXEditBox
    Public WithEvents IncludesConditionalFormattingFENSALIXField As FENSALIXField
    Public WithEvents IncludesSortOrderFENSALIXField As FENSALIXField
    Public WithEvents IncludesFilterFENSALIXField As FENSALIXField
    Public WithEvents IncludesColumnsFENSALIXField As FENSALIXField
    Public WithEvents IsFilterFixedFensalixField As FENSALIXField
    Public WithEvents grpSavedViewIncludes As FENSALIXGroupBox
    Public WithEvents grpDefaultView As FENSALIXGroupBox
    Public WithEvents IsMyDefaultViewFensalixField As FENSALIXField
    Public WithEvents IsSharedDefaultViewFensalixField As FENSALIXField
    Public WithEvents IsAvailableInViewPickerFENSALIXField As FENSALIXField
    Public WithEvents ViewContextFensalixField As FENSALIXField
    Public WithEvents optViewSettingsShared As FENSALIXRadioButton
    Public WithEvents optViewSettingsMy As FENSALIXRadioButton
    Public WithEvents grdViewPermissions As FENSALIXWinDataGrid
    Public WithEvents grdAvailablePermissions As FENSALIXWinDataGrid
    Public WithEvents optViewSettingsSomeoneElse As FENSALIXRadioButton
    Public WithEvents FensalixTooltipViewSettingsSomeoneElse As FENSALIXTooltip
    Public WithEvents FensalixTooltipSharedSavedViews As FENSALIXTooltip
    Public WithEvents PermissionsTableLayoutPanel As TableLayoutPanel
    Public WithEvents DataViewInfoFENSALIXField As FENSALIXField
    Public WithEvents DataViewNameFENSALIXField As FENSALIXField
    Public WithEvents optViewSaveNew As FENSALIXRadioButton
    Public WithEvents optViewSaveCurrent As FENSALIXRadioButton
    Public WithEvents CurrentScreenFensalixTooltip As FENSALIXTooltip
    Public WithEvents TabControl As FENSALIXTab
    Public WithEvents pagColumnSelection As Janus.Windows.UI.Tab.UITabPage
End Class
