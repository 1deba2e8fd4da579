Imports EvlaVan.TorbeRel.VallaDor
Imports Common = EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Provides methods for accessing and navigating data
''' rows within a FENSALIXDataGrid control
''' </summary>
''' <remarks>
''' These methods are implemented as an interface to enable the 
''' FENSALIXDataEntryForm form to have a reference to the data grid
''' for the form and not perform the actions itself.
''' </remarks>
Public Interface ICCCDataGrid
    Inherits ICCCCommandOwner

    ''' <summary>
    ''' Because this interface inherits ICCCCommandOwner, every grid also provides GetCommands and
    ''' FindForm.
    ''' </summary>
    Function SetCurrentItem(ByVal CurrentItem As Object) As Boolean
    Sub ReloadCurrentRowToShowChangedData()
    Sub ReloadSingleRowToShowChangedData(ByVal Row As Common.FENSALIXDataRow)
    Sub ReloadListToShowChangedData()
    ReadOnly Property AllowReloadData() As Boolean
    ReadOnly Property ShouldReloadFormWhenNavigate() As Boolean
    ReadOnly Property IsEndOfData() As Boolean
    ReadOnly Property IsBeginningOfData() As Boolean
    ReadOnly Property IsCurrentlyEditingData() As Boolean
    Sub MoveNext()

    ''' <summary>
    ''' Moves to the previous datarow in the data grid
    ''' </summary>
    Sub MovePrevious()

    ''' <summary>
    ''' Switches to Edit Mode on the current record.
    ''' </summary>
    Sub EditCurrentRecord()

    ''' <summary>
    ''' Moves to the nearest row available in the dataview based on the Primary Key values
    ''' as represented by the row number supplied
    ''' </summary>
    ''' <remarks>
    ''' Will ignore any errors that occur thrown by Value__Changing events that return cancel.
    ''' </remarks>
    ''' <param name="RowNumber"></param>
    Sub MoveToNearestRow(ByVal RowNumber As Integer)

    ''' <summary>
    ''' Provides access to the Selected DataRow
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    ReadOnly Property SelectedRow() As Common.FENSALIXDataRow
    ''' <summary>
    ''' Single and multiple selection are reported as separate flags rather than as a count.
    ''' </summary>
    ReadOnly Property IsSingleRecordSelected() As Boolean

    ''' <summary>
    ''' Collection of Selected DataRows (if any)
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    ReadOnly Property SelectedRows() As Common.FENSALIXDataRow()
    ReadOnly Property AreMultipleRecordsSelected() As Boolean

    ''' <summary>
    ''' Provides access to the SelectedColumn (if any)
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    ReadOnly Property SelectedColumn() As DataColumn
    ReadOnly Property SelectedColumnIsBlankedOut() As Boolean

    Function GetContextName() As String

    Function GetDataCaption() As String
    ''' <summary>
    ''' The requesting entry form is passed along with the row that gets the defaults.
    ''' </summary>
    Sub SetDefaultValues(ByVal Row As Common.FENSALIXDataRow, ByVal DataEntryForm As ICCCDataEntryForm)
    Function FindRow(ByVal PKValue As Object, ByVal StartAtTopOfList As Boolean, ByVal AllowReloadingOfDataToFind As Boolean) As Boolean
    Sub SetDataViewAsChanged(ByVal EnsureAllDataRowsAreLoaded As Boolean)
    ReadOnly Property RecordCount As Integer
    ReadOnly Property IsSearchMode() As Boolean
    ''' <summary>
    ''' Nullable, so callers must handle Nothing.
    ''' </summary>
    ReadOnly Property ScreenID() As Guid?
    'This should only be overridden to disable pane docking features etc at this stage.
    ReadOnly Property ShouldDisableSettingOfCategories() As Boolean
    ReadOnly Property SelectedRowNumber() As Integer
    ReadOnly Property DataTable() As FENSALIXDataTable
    ReadOnly Property DataView() As FENSALIXDataViewDataSet
    ReadOnly Property PreventAddingDataToParentForm() As Boolean
End Interface

''' <summary>
''' Provides methods for accessing and navigating data
''' rows within a FENSALIXDataGrid control
''' </summary>
''' <remarks>
''' These methods are implemented as an interface to enable the 
''' FENSALIXDataEntryForm form to have a reference to the data grid
''' for the form and not perform the actions itself.
''' </remarks>
Public Interface ICCCDataGridNavigator
    Inherits ICCCDataGrid

    ''' <summary>
    ''' The navigator inherits ICCCDataGrid and is given a grid here, so it exposes the same members
    ''' as the grid it wraps.
    ''' </summary>
    Sub Initialise(ByVal DataGrid As ICCCDataGrid)
    ''' <summary>
    ''' Which row is returned depends on the FormDataMode: ReadOnlyRecord, EditRecord or NewRecord.
    ''' </summary>
    Function GetEditableRow(ByVal FormDataMode As FormDataMode, ByVal DataEntryForm As ICCCDataEntryForm) As FENSALIXDataRow
    Function GetCurrentDataRowForEditing(ByVal DataEntryForm As ICCCDataEntryForm, ByVal SelectedRow As Common.FENSALIXDataRow) As Common.FENSALIXDataRow
    ''' <summary>
    ''' The target table is passed explicitly instead of being taken from the grid.
    ''' </summary>
    Function GetNewDataRow(ByVal DataEntryForm As ICCCDataEntryForm, ByVal DataTable As Common.CCCDataTable) As Common.FENSALIXDataRow

    ''' <summary>
    ''' ICCCDataEntryForm.OnCreateDataSet is documented to run before a new dataset is created, so
    ''' mappings added there belong in datasets built here.
    ''' </summary>
    Function CreateDataSet(ByVal DataEntryForm As ICCCDataEntryForm) As FENSALIXDataSet
End Interface
