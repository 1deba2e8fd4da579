' Navigators that sit between a data-entry form and a list grid. FENSALIXDataGridNavigator
' forwards most queries and moves to the ICCCDataGrid given to Initialise, and it builds rows for
' the form. For edit or read-only it copies the selected row into a dataset that the form
' supplies. When the form's generic row type differs from the grid's row, the row is loaded again
' by primary key, and a new record is a defaulted row in a copy of the grid's table. The Auto
' subclass sends its fallback reload through its own members, and the Dummy subclass serves one
' row with no grid and raises DataChanged instead of reloading. Initialise must run first, because
' most members use DataGrid without a check.
Imports EvlaVan.TorbeRel.VallaDor

''' <remarks> Class as called by Legacy industry specific overridden FENSALIXDataGrid controls </remarks>
Public Class FENSALIXDataGridNavigator
    Implements ICCCDataGridNavigator

    ''' <summary>
    ''' True by default, so changed rows are reloaded one at a time; False makes
    ''' ReloadSingleRowToShowChangedData reload the whole list.
    ''' </summary>
    Public Sub New()
        ShouldReloadSingleRowToShowChangedData = True
    End Sub

    ''' <summary>
    ''' Target of every forwarding member; it is set only by Initialise.
    ''' </summary>
    Private m_DataGrid As ICCCDataGrid

    Public Sub Initialise(ByVal DataGrid As ICCCDataGrid) Implements ICCCDataGridNavigator.Initialise
        m_DataGrid = DataGrid
    End Sub

    Protected ReadOnly Property DataGrid() As ICCCDataGrid
        Get
            Return m_DataGrid
        End Get
    End Property

    ''' <summary>
    ''' The properties from here on pass the grid's answer through, and they are Overridable so a
    ''' subclass can answer without a grid.
    ''' </summary>
    Public Overridable ReadOnly Property AllowReloadData() As Boolean Implements ICCCDataGrid.AllowReloadData
        Get
            Return DataGrid.AllowReloadData
        End Get
    End Property

    Public Overridable ReadOnly Property AreMultipleRecordsSelected() As Boolean Implements ICCCDataGrid.AreMultipleRecordsSelected
        Get
            Return DataGrid.AreMultipleRecordsSelected
        End Get
    End Property

    Public Overridable ReadOnly Property IsBeginningOfData() As Boolean Implements ICCCDataGrid.IsBeginningOfData
        Get
            Return DataGrid.IsBeginningOfData
        End Get
    End Property

    Public Overridable ReadOnly Property IsCurrentlyEditingData() As Boolean Implements ICCCDataGrid.IsCurrentlyEditingData
        Get
            Return DataGrid.IsCurrentlyEditingData
        End Get
    End Property

    Public Overridable ReadOnly Property IsEndOfData() As Boolean Implements ICCCDataGrid.IsEndOfData
        Get
            Return DataGrid.IsEndOfData
        End Get
    End Property

    Public Overridable ReadOnly Property IsSearchMode() As Boolean Implements ICCCDataGrid.IsSearchMode
        Get
            Return DataGrid.IsSearchMode
        End Get
    End Property

    Public Overridable ReadOnly Property IsSingleRecordSelected() As Boolean Implements ICCCDataGrid.IsSingleRecordSelected
        Get
            Return DataGrid.IsSingleRecordSelected
        End Get
    End Property

    Public Overridable ReadOnly Property ShouldReloadFormWhenNavigate() As Boolean Implements ICCCDataGrid.ShouldReloadFormWhenNavigate
        Get
            'Bug 11651 - let the original SelectedRowChange event be handled by DataGrid rather than navigator
            Return DataGrid.ShouldReloadFormWhenNavigate
        End Get
    End Property

    Public Overridable ReadOnly Property SelectedColumn() As System.Data.DataColumn Implements ICCCDataGrid.SelectedColumn
        Get
            Return DataGrid.SelectedColumn
        End Get
    End Property

    Public ReadOnly Property SelectedColumnIsBlankedOut() As Boolean Implements ICCCDataGrid.SelectedColumnIsBlankedOut
        Get
            Return DataGrid.SelectedColumnIsBlankedOut
        End Get
    End Property

    Public Overridable ReadOnly Property SelectedRow() As FENSALIXDataRow Implements ICCCDataGrid.SelectedRow
        Get
            Return DataGrid.SelectedRow
        End Get
    End Property

    Public Overridable ReadOnly Property SelectedRowNumber() As Integer Implements ICCCDataGrid.SelectedRowNumber
        Get
            Return DataGrid.SelectedRowNumber
        End Get
    End Property

    Public Overridable ReadOnly Property SelectedRows() As FENSALIXDataRow() Implements ICCCDataGrid.SelectedRows
        Get
            Return DataGrid.SelectedRows
        End Get
    End Property

    Public Overridable ReadOnly Property DataTable() As FENSALIXDataTable Implements ICCCDataGrid.DataTable
        Get
            Return DataGrid.DataTable
        End Get
    End Property

    Public Overridable ReadOnly Property DataView() As FENSALIXDataViewDataSet Implements ICCCDataGrid.DataView
        Get
            Return DataGrid.DataView
        End Get
    End Property

    Public Overridable ReadOnly Property RecordCount() As Integer Implements ICCCDataGrid.RecordCount
        Get
            Return DataGrid.RecordCount
        End Get
    End Property

    Public Overridable Function FindForm() As CCCbaseForm Implements ICCCCommandOwner.FindForm
        Return DataGrid.FindForm()
    End Function

    Public Overridable Sub MoveNext() Implements ICCCDataGrid.MoveNext
        DataGrid.MoveNext()
    End Sub

    Public Overridable Sub MovePrevious() Implements ICCCDataGrid.MovePrevious
        DataGrid.MovePrevious()
    End Sub

    Public Overridable Sub MoveToNearestRow(ByVal RowNumber As Integer) Implements ICCCDataGrid.MoveToNearestRow
        DataGrid.MoveToNearestRow(RowNumber)
    End Sub

    ''' <remarks>
    ''' Move to the row corresponding to the currently selected row in another list
    ''' </remarks>
    Public Overridable Function SetCurrentItem(ByVal CurrentItem As Object) As Boolean Implements ICCCDataGrid.SetCurrentItem

        ' A row goes to the grid only when its table has exactly the grid table's class; a row
        ' from any other table class selects the grid's current SelectedRow again, so the position
        ' stays put. A non-row item, or a missing DataTable, is passed on unchanged.
        Dim row As FENSALIXDataRow = TryCast(CurrentItem, FENSALIXDataRow)
        If row IsNot Nothing AndAlso DataTable IsNot Nothing Then
            ' GetType is compared exactly, so a table derived from the grid's table class counts
            ' as a different type.
            If row.Table.GetType Is DataTable.GetType() Then
                Return DataGrid.SetCurrentItem(row)
            Else
                Return DataGrid.SetCurrentItem(SelectedRow)
            End If
        Else
            Return DataGrid.SetCurrentItem(CurrentItem)
        End If

    End Function

    Public Overridable Function FindRow(ByVal PKValue As Object, _
     ByVal StartAtTopOfList As Boolean, _
     ByVal AllowReloadingOfDataToFind As Boolean) As Boolean Implements ICCCDataGrid.FindRow
        Return DataGrid.FindRow(PKValue, StartAtTopOfList, AllowReloadingOfDataToFind)
    End Function

    Public Overridable Sub ReloadListToShowChangedData() Implements ICCCDataGrid.ReloadListToShowChangedData
        DataGrid.ReloadListToShowChangedData()
    End Sub

    Public Property ShouldReloadSingleRowToShowChangedData() As Boolean

    Public Overridable Sub ReloadSingleRowToShowChangedData(ByVal Row As FENSALIXDataRow) Implements ICCCDataGrid.ReloadSingleRowToShowChangedData
        ' A Nothing row, or the flag set off, reloads the whole list. A row from the grid's table
        ' class is reloaded by itself. A row from another class that still has every primary key
        ' column name of the grid's table is also passed on, so the grid can find it by key. Any
        ' other row reloads the grid's current row instead.
        If Row IsNot Nothing AndAlso ShouldReloadSingleRowToShowChangedData Then
            If Row.Table.GetType Is DataTable.GetType() Then
                DataGrid.ReloadSingleRowToShowChangedData(Row)
            ElseIf PrimaryKeyColumnsArePresent(Row) Then
                DataGrid.ReloadSingleRowToShowChangedData(Row)
            Else
                DataGrid.ReloadCurrentRowToShowChangedData()
            End If
        Else
            DataGrid.ReloadListToShowChangedData()
        End If
    End Sub

    ''' <summary>
    ''' True when each primary key column name of the grid's DataTable is in the row's table, and
    ''' also when there is no key; the loop does not stop early, but the result is the same.
    ''' </summary>
    Private Function PrimaryKeyColumnsArePresent(ByVal Row As FENSALIXDataRow) As Boolean
        Dim Result As Boolean = True
        For Each KeyColumn As System.Data.DataColumn In DataTable.PrimaryKey
            If Not Row.Table.Columns.Contains(KeyColumn.ColumnName) Then
                Result = False
            End If
        Next
        Return Result
    End Function

    Public Sub ReloadCurrentRowToShowChangedData() Implements ICCCDataGrid.ReloadCurrentRowToShowChangedData
        ' A Nothing selection ends in a full list reload through the Nothing test in
        ' ReloadSingleRowToShowChangedData.
        Dim row As FENSALIXDataRow = SelectedRow
        ReloadSingleRowToShowChangedData(row)
    End Sub

    Public Overridable Sub SetDataViewAsChanged(ByVal EnsureAllDataRowsAreLoaded As Boolean) Implements ICCCDataGrid.SetDataViewAsChanged
        DataGrid.SetDataViewAsChanged(EnsureAllDataRowsAreLoaded)
    End Sub

    Public Overridable Function GetCommands(ByVal EnsureCommandsAreSetup As Boolean) As FENSALIXCommandList Implements ICCCCommandOwner.GetCommands
        Return DataGrid.GetCommands(EnsureCommandsAreSetup)
    End Function

    Public Overridable Sub EditCurrentRecord() Implements ICCCDataGrid.EditCurrentRecord
        DataGrid.EditCurrentRecord()
    End Sub

    Public Overridable Function GetContextName() As String Implements ICCCDataGrid.GetContextName
        Return DataGrid.GetContextName()
    End Function

    Public Overridable Function GetDataCaption() As String Implements ICCCDataGrid.GetDataCaption
        Return DataGrid.GetDataCaption()
    End Function

    ''' <summary>
    ''' For edit or read-only it returns a copy of the current row, loaded again through the form's
    ''' own table type when needed, and it throws if nothing could be produced. For a new record it
    ''' returns a defaulted new row. Any other mode returns Nothing.
    ''' </summary>
    Public Overridable Function GetEditableRow(ByVal FormDataMode As FormDataMode, ByVal DataEntryForm As ICCCDataEntryForm) As FENSALIXDataRow Implements ICCCDataGridNavigator.GetEditableRow

        Dim Result As FENSALIXDataRow = Nothing

        Select Case FormDataMode
            Case FormDataMode.EditRecord, FormDataMode.ReadOnlyRecord

                Dim CurrentRow As FENSALIXDataRow = Nothing
                ' When reading the grid selection throws, the form's own DataRow becomes the
                ' current row.
                Try
                    CurrentRow = SelectedRow
                Catch ex As Exception
                    CurrentRow = DataEntryForm.DataRow
                End Try

                ' The form's row type is the first generic argument of its immediate base class,
                ' or Nothing when that base is not generic.
                Dim FormRowType As Type = FindDataEntryFormRowType(DataEntryForm)
                Dim CurrentRowType As Type = CurrentRow.GetType()

                ' No reload by key is needed when the form's type is unknown, matches the current
                ' row's runtime type exactly, or is only the general row class.
                If FormRowType Is Nothing OrElse FormRowType Is CurrentRowType OrElse FormRowType Is GetType(FENSALIXDataRow) Then
                    Result = GetCurrentDataRowForEditing(DataEntryForm, CurrentRow)
                Else
                    Dim RowTable As FENSALIXDataTable = Nothing
                    ' The table class name comes from replacing "Row" in the row type's name; for
                    ' example, a type named "CustomerRow" gives "CustomerDataTable".
                    Dim TableName As String = FormRowType.Name.Replace("Row", "DataTable")
                    Dim KeysArePresent As Boolean
                    Try
                        ' Errors from creating the table are swallowed and leave RowTable Nothing,
                        ' so the current row is used as it is.
                        RowTable = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataTable)(TableName, AssemblyType.Any, Nothing)
                    Catch ex As Exception
                    End Try

                    KeysArePresent = False
                    ' A reload is tried only when the created table has a primary key;
                    ' KeysArePresent drops to False if a key column is missing from the current
                    ' row.
                    If RowTable IsNot Nothing AndAlso RowTable.PrimaryKey.Count > 0 Then
                        KeysArePresent = True
                        ' The filter selects the key columns and holds one value filter for each
                        ' key column, built in the loop below.
                        Dim KeyFilter As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(RowTable)
                        KeyFilter.Columns.AddPKColumns()
                        For Each KeyColumn As System.Data.DataColumn In RowTable.PrimaryKey
                            ' Key values are read from the current row (the grid's selection, or
                            ' the form's row) and matched by column name.
                            If CurrentRow.Table.Columns.Contains(KeyColumn.ColumnName) Then
                                Dim KeyValue As Object = CurrentRow.Item(KeyColumn.ColumnName)
                                ' A blank key value would load the wrong row or none, so the load
                                ' stops here with a technical error.
                                If FENSALIXBlankLibrary.IsBlank(KeyValue) Then
                                    Throw New FENSALIXTechnicalException("The key column " & KeyColumn.ColumnName & " was not loaded in the grid, so the details form cannot be loaded")
                                End If
                                KeyFilter.Filters.SetColumnFilter(KeyColumn, KeyValue)
                            Else
                                KeysArePresent = False
                                Exit For
                            End If
                        Next

                        If KeysArePresent Then
                            RowTable.TableAdapter.Load(RowTable, KeyFilter)
                            ' Exactly one matching row is needed; zero rows, or more than one,
                            ' leaves Result Nothing, and the business error below is thrown.
                            If RowTable.Rows.Count = 1 Then
                                Result = GetCurrentDataRowForEditing(DataEntryForm, CType(RowTable.Rows(0), FENSALIXDataRow))
                            End If
                        End If
                    End If

                    ' Covers a table that could not be created, a table with no key, and a key
                    ' column absent from the current row.
                    If Not KeysArePresent Then
                        Result = GetCurrentDataRowForEditing(DataEntryForm, CurrentRow)
                    End If
                End If

                ' Reached in edit and read-only modes whenever no row came back, for example when
                ' the record was deleted after the grid loaded or the copy step returned Nothing.
                If Result Is Nothing Then
                    Dim Message As New System.Text.StringBuilder()
                    Message.AppendLine("The selected row could not be loaded").AppendLine()
                    Message.AppendLine("NOTE: Another user may have deleted the data")
                    Throw New FENSALIXBusinessException(Message.ToString())
                End If

            Case FormDataMode.NewRecord
                ' The navigator's DataTable is used here, not a parameter; the new row's table
                ' then gets extra columns from its data source definition.
                Result = GetNewDataRow(DataEntryForm, DataTable)
                Result.Table.AddDataColumnsFromDataSourceDefinition(False)
        End Select

        Return Result

    End Function

    Private Function FindDataEntryFormRowType(DataEntryForm As ICCCDataEntryForm) As Type
        ' Only the immediate base class is read, so a form two levels below a generic form gives
        ' Nothing.
        Dim tParams() As Type = (DataEntryForm.GetType.BaseType).GetGenericArguments()
        If tParams.Length > 0 Then
            Return tParams(0)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Order of steps: the form's dataset, a copy of the table in it, a row with defaults, the
    ''' form's and then the grid's default values, adding the row, and then the linked column values
    ''' read from the database.
    ''' </summary>
    Public Overridable Function GetNewDataRow(ByVal DataEntryForm As ICCCDataEntryForm, DataTable As FENSALIXDataTable) As FENSALIXDataRow Implements ICCCDataGridNavigator.GetNewDataRow

        Dim dataset As FENSALIXDataSet = CreateDataSet(DataEntryForm)

        'Bug_13047
        Dim ResultTable As FENSALIXDataTable = FENSALIXDataSet.CreateDataSetCopyForOriginalTable(DataTable, _
         If(DataGrid IsNot Nothing, DataGrid.AllowReloadData(), DataTable.AllowReloadData), dataset)
        ' ResultTable is the copy inside the form's dataset, and reload permission comes from the
        ' grid when one is set, otherwise from the original table.
        Dim row As FENSALIXDataRow = ResultTable.NewRowWithDefaults()
        'new bit added in the middle of adding in the Find improvements
        SetDefaultValues(DataEntryForm, row)
        ' Default values are applied while the row is still detached, and it is added only after
        ' that.
        ResultTable.Rows.Add(row)

        ' Moved it here from OnAskUserIfHeAccepts, so that the values are now available there
        SetLinkedColumnValues(row)

        Return row

    End Function

    Protected Overridable Function CreateDataSet(DataEntryForm As ICCCDataEntryForm) As FENSALIXDataSet Implements ICCCDataGridNavigator.CreateDataSet
        'Bug_19404
        'Bug_19585
        Dim e As New FENSALIXCreateDataSetEventArgs()
        ' The form fills in the dataset on the event args, and that dataset is returned as it is.
        DataEntryForm.OnCreateDataSet(e)
        Return e.DataSet
    End Function

    Protected Overridable Sub SetDefaultValues(DataEntryForm As ICCCDataEntryForm, Row As FENSALIXDataRow)
        ' The grid's defaults run last, so where both steps assign the same column, the grid's
        ' value stands.
        SetDefaultValuesFromForm(DataEntryForm, Row)
        SetDefaultValuesFromGrid(Row, DataEntryForm)
    End Sub

    Protected Overridable Sub SetDefaultValuesFromForm(DataEntryForm As ICCCDataEntryForm, Row As FENSALIXDataRow)
        DataEntryForm.OnCustomDefaultValues(New FENSALIXDataRowEventArgs(Row, DataGrid, DataEntryForm))
    End Sub

    Public Overridable Sub SetDefaultValuesFromGrid(Row As FENSALIXDataRow, DataEntryForm As ICCCDataEntryForm) Implements ICCCDataGrid.SetDefaultValues
        DataGrid.SetDefaultValues(Row, DataEntryForm)
    End Sub

    Protected Overridable Sub SetLinkedColumnValues(Row As FENSALIXDataRow)
        ' All linked columns of the new row are read from the database.
        Row.Table.SetLinkedColumnValuesFromDatabase(Row, False, ColumnsToLoad.ReloadAllColumns)
    End Sub

    ''' <summary>
    ''' Builds a filter from the row, lets the form add the columns it needs, copies the row into
    ''' the form's dataset, and then decompresses and decrypts the copy.
    ''' </summary>
    Public Overridable Function GetCurrentDataRowForEditing(ByVal DataEntryForm As ICCCDataEntryForm, SelectedRow As FENSALIXDataRow) As FENSALIXDataRow Implements ICCCDataGridNavigator.GetCurrentDataRowForEditing

        Dim dataset As FENSALIXDataSet = CreateDataSet(DataEntryForm)
        ' Without a grid, reloading is allowed and the SelectedRow argument is used as given.
        Dim AllowReloadData As Boolean = True
        If DataGrid IsNot Nothing Then
            AllowReloadData = DataGrid.AllowReloadData()
            ' A Nothing argument means the grid's current selection is used.
            If SelectedRow Is Nothing Then
                SelectedRow = DataGrid.SelectedRow()
            End If
        End If

        ' 1) Get a FENSALIXDataViewDataSet
        Dim DataView As FENSALIXDataViewDataSet = SelectedRow.GetRowFilter(False, False)

        ' 2) Allow the entry form to add necessary columns
        DataEntryForm.AddColumnsForLoadingRowToEdit(DataView, SelectedRow)

        ' 3) Create data row copy in a temp dataset
        Dim ResultRow As FENSALIXDataRow = FENSALIXDataSet.CreateDataSetCopyForOriginalRow(SelectedRow, AllowReloadData, dataset, DataView)

        'Bug_23373
        If ResultRow IsNot Nothing Then
            ' 4) Ensure all data is loaded
            FENSALIXCompressionLibrary.EnsureDataIsDecompressed(ResultRow, True)

            'Bug_24454
            FENSALIXEncryptionDecryptionLibrary.EnsureDataIsDecrypted(ResultRow, True)
        End If
        ' May be Nothing when the copy could not be made; GetEditableRow turns that into a
        ' business error.
        Return ResultRow

    End Function

    Public ReadOnly Property ScreenID As Guid? Implements ICCCDataGrid.ScreenID
        Get
            ' Reads the field directly instead of the DataGrid property, with the same result.
            Return m_DataGrid.ScreenID
        End Get
    End Property

    Public ReadOnly Property ShouldDisableSettingOfCategories As Boolean Implements ICCCDataGrid.ShouldDisableSettingOfCategories
        Get
            ' With no grid, False is returned instead of forwarding.
            If DataGrid Is Nothing Then
                Return False
            Else
                Return DataGrid.ShouldDisableSettingOfCategories
            End If
        End Get
    End Property

    Public ReadOnly Property PreventAddingDataToParentForm As Boolean Implements ICCCDataGrid.PreventAddingDataToParentForm
        Get
            Return DataGrid.PreventAddingDataToParentForm
        End Get
    End Property
End Class

''' <remarks>This navigator tries to automatically get the correct row on reload</remarks>
Public Class FENSALIXAutoDataGridNavigator(Of R As FENSALIXDataRow, T As FENSALIXDataTable)
    Inherits FENSALIXDataGridNavigator

    ''' <summary>
    ''' The same decisions as the base, but the fallback calls this navigator's
    ''' ReloadCurrentRowToShowChangedData. That call reads SelectedRow and comes back into this
    ''' method instead of asking the grid to reload its own current row.
    ''' </summary>
    Public Overrides Sub ReloadSingleRowToShowChangedData(ByVal Row As FENSALIXDataRow)

        If Row IsNot Nothing AndAlso ShouldReloadSingleRowToShowChangedData Then

            If Row.Table.GetType Is DataTable.GetType() Then
                MyBase.ReloadSingleRowToShowChangedData(Row)
            ElseIf PrimaryKeyColumnsArePresent(Row) Then
                MyBase.ReloadSingleRowToShowChangedData(Row)
            Else
                ReloadCurrentRowToShowChangedData()
            End If

        Else
            MyBase.ReloadListToShowChangedData()
        End If

    End Sub

    ''' <summary>
    ''' Unlike the base, the table types are compared without first checking that DataTable is set.
    ''' </summary>
    Public Overrides Function SetCurrentItem(ByVal CurrentItem As Object) As Boolean
        Dim row As FENSALIXDataRow = TryCast(CurrentItem, FENSALIXDataRow)
        If row IsNot Nothing Then
            If row.Table.GetType Is DataTable.GetType() Then
                Return MyBase.SetCurrentItem(row)
            Else
                Return MyBase.SetCurrentItem(SelectedRow)
            End If
        Else
            Return MyBase.SetCurrentItem(CurrentItem)
        End If
    End Function

    ''' <summary>
    ''' A private copy of the base's key check, with the same rule: every primary key column name of
    ''' DataTable must be in the row's table.
    ''' </summary>
    Private Function PrimaryKeyColumnsArePresent(ByVal Row As FENSALIXDataRow) As Boolean
        Dim Result As Boolean = True
        For Each KeyColumn As System.Data.DataColumn In DataTable.PrimaryKey
            If Not Row.Table.Columns.Contains(KeyColumn.ColumnName) Then
                Result = False
            End If
        Next
        Return Result
    End Function

End Class

''' <summary>
''' Stands in for a grid when a form edits one row. Initialise takes the row and a copy flag,
''' navigation does nothing, the position reads as one record at both start and end, and reload
''' requests raise DataChanged for the owner.
''' </summary>
Public Class FENSALIXDummyDataGridNavigator
    Inherits FENSALIXDataGridNavigator

    ''' <summary>
    ''' Raised by both reload overrides instead of reloading a grid.
    ''' </summary>
    Public Event DataChanged As EventHandler

    Private Sub Initialise(ByVal DataGrid As ICCCDataGrid)

        'Must be implemented otherwise the method in the parent class will get called!

    End Sub

    ''' <summary>
    ''' The single row, used as the selection, as the source of DataTable and, when not copying, as
    ''' the row to edit.
    ''' </summary>
    Private m_row As FENSALIXDataRow

    ''' <summary>
    ''' True sends edit and new requests through the base copying logic; False returns m_row itself,
    ''' so the form's changes land directly on it.
    ''' </summary>
    Private m_CopyRowInNewDataSet As Boolean

    Public Sub Initialise(ByVal DataRow As FENSALIXDataRow, ByVal UseCopyOfDataRowInNewDataSet As Boolean)
        m_row = DataRow
        m_CopyRowInNewDataSet = UseCopyOfDataRowInNewDataSet
    End Sub

    ''' <summary>
    ''' When copying, no grid is set, so the base allows reloading and uses the SelectedRow argument
    ''' as given.
    ''' </summary>
    Public Overrides Function GetCurrentDataRowForEditing(ByVal DataEntryForm As ICCCDataEntryForm, SelectedRow As FENSALIXDataRow) As FENSALIXDataRow

        If m_CopyRowInNewDataSet Then
            Return MyBase.GetCurrentDataRowForEditing(DataEntryForm, SelectedRow)
        Else
            Return m_row
        End If

    End Function

    ''' <summary>
    ''' When copying, the base takes reload permission from the DataTable argument, because no grid
    ''' is set.
    ''' </summary>
    Public Overrides Function GetNewDataRow(ByVal DataEntryForm As ICCCDataEntryForm, DataTable As FENSALIXDataTable) As FENSALIXDataRow

        If m_CopyRowInNewDataSet Then
            Return MyBase.GetNewDataRow(DataEntryForm, DataTable)
        Else
            Return m_row
        End If

    End Function

    Public Overrides Function GetDataCaption() As String
        ' The caption comes from the single row's table definition.
        Return DataTable.DataSourceDefinitionRow.Caption

    End Function

    ''' <summary>
    ''' There is only one row, so moves to another row do nothing.
    ''' </summary>
    Public Overrides Sub MoveNext()

    End Sub

    Public Overrides Sub MovePrevious()

    End Sub

    ''' <summary>
    ''' Always False, because nothing is searched.
    ''' </summary>
    Public Overrides Function FindRow(ByVal PKValue As Object, _
     ByVal StartAtTopOfList As Boolean, _
     ByVal AllowReloadingOfDataToFind As Boolean) As Boolean

        Return False

    End Function

    Public Overrides Sub MoveToNearestRow(ByVal RowNumber As Integer)

    End Sub

    ''' <summary>
    ''' Always True without changing anything, since the single row is always current.
    ''' </summary>
    Public Overrides Function SetCurrentItem(ByVal CurrentItem As Object) As Boolean

        Return True

    End Function

    ''' <summary>
    ''' Raises DataChanged so the owner can refresh itself.
    ''' </summary>
    Public Overrides Sub ReloadListToShowChangedData()
        RaiseEvent DataChanged(Me, New EventArgs)

    End Sub

    Public Overrides Sub ReloadSingleRowToShowChangedData(ByVal Row As FENSALIXDataRow)

        RaiseEvent DataChanged(Me, New EventArgs)

    End Sub

    Public Overrides Sub SetDataViewAsChanged(ByVal EnsureAllDataRowsAreLoaded As Boolean)

    End Sub

    Public Overrides Sub SetDefaultValuesFromGrid(ByVal Row As FENSALIXDataRow, DataEntryForm As ICCCDataEntryForm)

        'Not implemented for the single row situation

    End Sub

    ''' <summary>
    ''' No commands and an empty context name are offered.
    ''' </summary>
    Public Overrides Function GetCommands(ByVal EnsureCommandsAreSetup As Boolean) As FENSALIXCommandList
        Return Nothing
    End Function

    Public Overrides Function GetContextName() As String

        Return ""

    End Function

    ''' <summary>
    ''' Always throws NotSupportedException.
    ''' </summary>
    Public Overrides Sub EditCurrentRecord()

        Throw New System.NotSupportedException

    End Sub

    ''' <summary>
    ''' Based on the row, so the inherited key and table-type checks compare against the row's own
    ''' table.
    ''' </summary>
    Public Overrides ReadOnly Property DataTable() As FENSALIXDataTable
        Get
            Return m_row.Table
        End Get
    End Property

    Public Overrides ReadOnly Property SelectedColumn() As System.Data.DataColumn
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property SelectedRow() As FENSALIXDataRow
        Get
            Return m_row
        End Get
    End Property

    ''' <summary>
    ''' The single row is reported as row 1, and RecordCount below is 1.
    ''' </summary>
    Public Overrides ReadOnly Property SelectedRowNumber() As Integer
        Get
            Return 1
        End Get
    End Property

    Public Overrides ReadOnly Property SelectedRows() As FENSALIXDataRow()
        Get
            Return New FENSALIXDataRow() {m_row}
        End Get
    End Property

    Public Overrides ReadOnly Property IsCurrentlyEditingData() As Boolean
        Get
            Return False

        End Get
    End Property

    Public Overrides Function FindForm() As CCCbaseForm

        Return Nothing

    End Function

    Public Overrides ReadOnly Property DataView() As FENSALIXDataViewDataSet
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property AreMultipleRecordsSelected() As Boolean
        Get
            Return False

        End Get
    End Property

    ''' <summary>
    ''' Reports False, but the base copy path reads reload permission from the grid or the table,
    ''' not from this property.
    ''' </summary>
    Public Overrides ReadOnly Property AllowReloadData() As Boolean
        Get
            Return False

        End Get
    End Property

    Public Overrides ReadOnly Property IsSingleRecordSelected() As Boolean
        Get
            Return True

        End Get
    End Property

    ''' <summary>
    ''' Both the beginning and the end read True, so position checks show nowhere to move.
    ''' </summary>
    Public Overrides ReadOnly Property IsBeginningOfData() As Boolean
        Get
            Return True

        End Get
    End Property

    Public Overrides ReadOnly Property IsEndOfData() As Boolean
        Get
            Return True

        End Get
    End Property

    Public Overrides ReadOnly Property RecordCount() As Integer
        Get
            Return 1

        End Get
    End Property

    Public Overrides ReadOnly Property IsSearchMode() As Boolean
        Get
            Return False

        End Get
    End Property

    ''' <summary>
    ''' Navigation never reloads the form.
    ''' </summary>
    Public Overrides ReadOnly Property ShouldReloadFormWhenNavigate() As Boolean
        Get
            Return False
        End Get
    End Property

End Class
