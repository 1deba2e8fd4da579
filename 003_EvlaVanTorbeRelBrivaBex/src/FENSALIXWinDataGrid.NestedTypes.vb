Option Explicit On
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXCoreEvents
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXDataView
Imports EvlaVan.TorbeRel.CCCSQL
Imports Janus.Windows.CalendarCombo
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.CommandBars
Imports System.Drawing.Design

Imports EvlaVan.TorbeRel.CCCSQL.FENSALIXDataReportLibrary

''' DOCMEMO WinUIStandardAppearanceLibrary
''' <summary>
''' A datagrid for use in TorbeRel applications
''' </summary>
Partial Public Class FENSALIXWinDataGrid
    Inherits CCCbaseSystemUserControl
    Implements ICCCDataGrid, ICCCCommandOwner,
        ICCCBindableControl, ICCCGridColumnCustomEditorProvider,
        IBrivaBexStandardAppearanceLibraryCustomAppearance

    ''' <summary>
    ''' Grid-area drawing is handed to the shared Janus library routine, so colour rules for
    ''' cells stay in one place.
    ''' </summary>
    Private Sub DataGrid_DrawGridArea(sender As Object, e As DrawGridAreaEventArgs)
        FENSALIXDataViewJanusGridExLibrary.DrawDataGridCellGridAreaForColour(e)
    End Sub

    ''' <summary>
    ''' Collection of items that describe the state of this datagrid in terms
    ''' of what rows are selected row, visible, checked, etc.  Intended
    '''  to be used for saving, and then subsequently restoring state of the
    '''  grid
    ''' </summary>
    ''' <remarks>
    ''' Have a look at <see cref="ExportGridRowSelectionState"/> and
    ''' <see cref="ImportGridRowSelectionState"/>
    ''' </remarks>
    Public Class FENSALIXGridRowSelectionState
        Public Property FirstVisibleRowNumber As Integer
        Public Property FirstVisibleRowPKs As Object()
        Public Property SelectedRowNumbers As Integer()
        ''' <summary>
        ''' One key array per selected row; each key is an Object array, so a row key can hold
        ''' several values.
        ''' </summary>
        Public Property SelectedRowsPKsCopy As Object()()
        ''' <summary>
        ''' Nullable, so besides True and False it can stay Nothing when never set.
        ''' </summary>
        Public Property WasAnyRowActuallySelected As Boolean?
        ''' <summary>
        ''' Starts as an empty list, so it is never Nothing unless replaced.
        ''' </summary>
        Public Property CheckedRowsPKs As New List(Of Object())
    End Class

    Public Delegate Sub CreateDragDropHandlerEventHandler(sender As Object, e As DragDropHandlerEventArgs)
    Public Delegate Sub GridKeyDownEventHandler(sender As Object, e As KeyEventArgs)

    ''' <summary>
    ''' The values run in the order of setup: data source, then Janus grid, then data load.
    ''' </summary>
    Private Enum GridState As Integer
        GridState1_NoDataSource_AwaitingSetDataSource = 0
        GridState2_HasDataSource_AwaitingSetupJanusGrid = 1
        GridState3_HasDataSourceAndJanusGrid_AwaitingLoadData = 2
        GridState4_Complete = 3
    End Enum

    Public Enum KeepRowSelected As Integer
        None = 0
        RowPosition = 1
        ExactRow = 2
    End Enum

    Public Enum LoadDataOption As Integer
        LoadMinimal = 0
        LoadMore = 1
        LoadAll = 2
    End Enum

    Public Enum SearchPanelMode As Integer
        None = 0
        ModeFind = 1
        ModeSearch = 2
    End Enum

End Class
