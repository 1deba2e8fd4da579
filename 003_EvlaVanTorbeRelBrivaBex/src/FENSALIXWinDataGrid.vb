' Holds the state of a grid user control built around a Janus GridEX. It combines designer-created
' child controls with fields for the bound data, views, row load limits, layout options and owned
' commands. The child controls are command buttons, docked search, grid and button panels, and a
' loading panel with a heading, label and progress bar. The constructor builds these children
' through InitializeComponent. The control starts in the state that awaits a data source. Dispose
' releases the designer container before passing control to the base class.
Imports System.ComponentModel
Imports Janus.Windows.GridEX
Imports System.Resources
Imports System.Threading
Imports System.Drawing.Design
Imports EvlaVan.TorbeRel.VallaDor


<DefaultBindingProperty("MasterLinkColumnValue"), ComplexBindingProperties("DataSource"), ToolboxItem(True), DesignTimeVisible(True)> _
Partial Public Class FENSALIXWinDataGrid
    Inherits CCCbaseSystemUserControl
    Implements ICCCDataGrid
    Implements ICCCCommandOwner
    Implements ICCCBindableControl
    Implements ICCCGridColumnCustomEditorProvider
    Implements IBrivaBexStandardAppearanceLibraryCustomAppearance

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared Friend WithEvents so other code in the assembly can reach these controls and this
    ''' class can handle their events through Handles clauses.
    ''' </summary>
    Friend WithEvents SortAscending2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents SortDescending2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents btnNew As FENSALIXCommandButton
    Friend WithEvents btnDelete As FENSALIXCommandButton
    Friend WithEvents btnBulkUpdates As FENSALIXCommandButton
    Friend WithEvents UiPanelManager1 As Janus.Windows.UI.Dock.UIPanelManager
    Friend WithEvents uiPanelSearch As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelSearchContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents btnSearchClose As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnStartSearch As Janus.Windows.EditControls.UIButton
    Friend WithEvents pnlSearchBox As System.Windows.Forms.Panel
    Friend WithEvents pnlSearchButtons As System.Windows.Forms.Panel
    Friend WithEvents uiPanelMain As Janus.Windows.UI.Dock.UIPanelGroup
    Friend WithEvents uiPanelGrid As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelGridContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents pnlLoadingData As System.Windows.Forms.Panel
    Friend WithEvents lblLoadingDataHeading As System.Windows.Forms.Label
    Friend WithEvents ProgressBarLoadingData As System.Windows.Forms.ProgressBar
    Friend WithEvents lblLoadingData As System.Windows.Forms.Label
    Friend WithEvents uiPanelButtons As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelButtonsContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer

    Private m_blnMustBlankOutAtleast1Field As Boolean = False
    Private m_ColumnsWithInfoIcon As New List(Of Integer)
    Private m_InfoIcon As System.Drawing.Image
    ''' <summary>
    ''' The wrapped Janus grid; WithEvents lets this class subscribe to its events with Handles
    ''' clauses rather than AddHandler calls.
    ''' </summary>
    Private WithEvents m_DataGrid As GridEX

    Private m_lockobject As New Object
    Private m_blnIncludeCheckBoxes As Boolean = False
    ''' <summary>
    ''' Each queue entry is a whole list of rows, so row selections are stored as groups and taken
    ''' back out in first-in, first-out order.
    ''' </summary>
    Private m_SelectedItems As New Queue(Of List(Of GridEXRow))
    Private m_DetailsButtonColumn As GridEXColumn
    Private m_CheckBoxColumn As GridEXColumn
    Private m_strSelectedCheckboxName As String = "chkSelected"

    Private m_StopSetColumnValuesFromDatabase As Boolean = False

    Private m_blnIsSelectingItemsInGrid As Boolean
    Private m_table As FENSALIXDataTable
    Private m_view As FENSALIXDataViewDataSet
    Private m_ViewDefault As FENSALIXDataViewDataSet
    ''' <summary>
    ''' Every new instance begins in the state named for having no data source, and stays there
    ''' until a data source is supplied.
    ''' </summary>
    Private m_InternalGridState As GridState = GridState.GridState1_NoDataSource_AwaitingSetDataSource
    Private m_AutoFindColumn As FENSALIXDataColumn = Nothing
    Private m_dataSource As Object
    Private WithEvents bindingSource As BindingSource
    Private _EditableCopyOfViewAdvancedDataSource As FENSALIXDataViewDataSet
    Private WithEvents m_Form As ICCCDataEntryForm

    Private m_blnGridIsBeingSetupNow As Boolean = False
    Private m_rect As Label
    ''' <summary>
    ''' The initial limit defaults to 250 rows. The two Friend limit fields below have no
    ''' initializer, so they are zero until some code assigns them.
    ''' </summary>
    Private m_intInitialRowLoadLimit As Integer = 250
    Friend m_intRowLoadLimit As Integer
    Friend m_intRowLoadLimitExtraRowsAdded As Integer
    Private m_blnIsLoadingGrid As Boolean
    Private m_GridLoadException As Exception
    Private m_DragDropInitiator As FENSALIXDragDropInitiator = Nothing

    Protected m_StateBeforeLoad As FENSALIXGridRowSelectionState
    ''' <summary>
    ''' Nullable, so Nothing means no load option has been recorded yet, which is distinct from
    ''' every value of the enum.
    ''' </summary>
    Protected m_CurrentLoadDataOption As LoadDataOption? = Nothing

    Protected m_tblGetAggregatesFromDatabase As DataTable
    Private m_LinkValue As Object
    Private m_LinkLastSetValue As Object
    Private m_MasterLinkColumn As FENSALIXDataColumn
    Private m_strBoundColumnName As String
    Private m_strChildLinkBoundColumnName As String
    Private m_lstCustomEditors As New List(Of FENSALIXGridColumnCustomEditor)
    Private m_strDataCaption As String

#Region " New Layout Options "
    Private m_AllowUserToShowOrHideFindPanel As Boolean = True 'Whether the user is allowed to show or hide the find panel
    Private m_blnAllowSearchPanel As Boolean = True
    Private m_blnAllowFindPanel As Boolean = True

    'Other
    Private m_AllowSelectAll As Boolean = True
    Private m_AllowListDragDrop As Boolean = True
    Private m_AllowGeneralDragDrop As Boolean = False
    Private m_AllowEdit As Boolean = True
    Private m_AllowMultiSelect As Boolean = True
    ''' <summary>
    ''' Unlike the other Allow flags here, this one has no initializer, so it starts False.
    ''' </summary>
    Private m_AllowReloadData As Boolean
    Private m_AllowDefaultView As DefaultViewSettingsOptions = DefaultViewSettingsOptions.False

    Private m_ShowColumnTotals As ShowColumnTotalsMode
#End Region
    Private m_blnForceSaveDirectlyToDatabase As Boolean
    Private m_AlwaysGetAggregatesFromDatabase As Boolean = False 'When this is true, intead of finding totals by summing them using the dataset, instead a query is executed on the source database to find the column totals. Used for grids which are not fully loaded, and are too slow to sum in code.
    Private m_UseRecentItems As Boolean = True
    Private m_intHeaderLines As Integer = 1
    Private m_blnSizeColumnstoFitGrid As Boolean
    Private m_blnShowHeadings As Boolean
    Private m_blnShouldReloadFormWhenNavigate As Boolean
    Private m_UseAlternatingColours As Boolean = True
    Private m_blnShouldCreateDetailsFormsAheadOfTime As Boolean = False

    ''' <summary>
    ''' Shared, so this setting is one value for every grid instance in the process; changing it
    ''' through any grid changes it for all of them.
    ''' </summary>
    Private Shared m_blnDoubleClickToOpenDetailsForm As Boolean = True
    Private m_intViewPickerWidth As Integer = 148

    Private m_blnIsSelectedDataViewCustomised As Boolean
    Private m_blnIsReloadingSingleRow As Boolean

    ''' <summary>
    ''' Created together with the instance and declared WithEvents, so the command list's events can
    ''' be handled directly by this control.
    ''' </summary>
    Private WithEvents m_cmds As New FENSALIXCommandList
#Region "Declarations"
    Private Shared m_blnAlwaysShouldUseDefaultViewsbyDefault As Boolean = False
    Private _CustomContextName As String
#End Region

    ''' <summary>
    ''' Only the details and view-settings commands are declared WithEvents; the three command
    ''' fields after them hold their objects without Handles-based event wiring.
    ''' </summary>
    Private WithEvents m_cmdDetails As FENSALIXGridDetailsCommand
    Private WithEvents m_cmdViewSettings As FENSALIXGridViewSettingsCommand
    Private m_cmdDisplayDataSourceOptions As FENSALIXGridShowDataSourceManagerCommand
    Private m_cmdExportToExcel As FENSALIXGridExportToExcelCommand
    Private m_cmdDefaultReport As FENSALIXGridDefaultReportCommand

    Private m_FindPanel As FENSALIXGridFindPanel

    Private m_SearchPanel As FENSALIXGridSearchPanel
    ''' <summary>
    ''' Starts with no search panel mode, and m_SearchPanel is Nothing until one is created.
    ''' </summary>
    Private m_SearchPanelType As SearchPanelMode = SearchPanelMode.None
    Private m_blnStartFindAtTopOfList As Boolean = True
    Private m_DragDropHandler As CCCbaseDragDropHandler = Nothing

    Public Sub New()
        InitializeComponent()
    End Sub

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when the designer created no container-owned components, so it
        ' is checked before use. It is disposed only on explicit disposal (disposing True), not
        ' during finalization, when managed objects may already be gone.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Dispose runs in both cases, so the base control always releases its own
        ' resources whatever the value of disposing.
        MyBase.Dispose(disposing)
    End Sub

End Class
