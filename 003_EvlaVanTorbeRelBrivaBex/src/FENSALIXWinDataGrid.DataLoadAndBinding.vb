Imports System.ComponentModel
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.BrivaBex.BrivaBexStandardAppearanceLibrary


Partial Public Class FENSALIXWinDataGrid
 Inherits CCCbaseSystemUserControl
 Implements ICCCDataGrid
 Implements ICCCCommandOwner
 Implements ICCCBindableControl
 Implements ICCCGridColumnCustomEditorProvider
 Implements IBrivaBexStandardAppearanceLibraryCustomAppearance


#Region "Load Data functions"


#Region "Load Data worker - called back when background thread completes"

 Protected Overridable Sub DataLoadWorkerFinishedWithData(ByVal DataJustLoaded As FENSALIXDataTable)
   SyncLock m_lockobject
     Try
       m_DataGrid.SuspendLayout()
       FENSALIXTrace.TraceMessage("About to merge loaded data into grid")
       Dim Watch As Stopwatch = Stopwatch.StartNew()


       If m_table Is Nothing Then
         m_table = DataJustLoaded

         UpdateViewFilterIsADONET()

         FENSALIXTrace.TraceMessage("Set loaded data into grid", Watch)
       Else
         ' A load of a different table type is dropped. The grid still goes on to mark itself
         ' complete and reselect rows below.
         If m_table IsNot Nothing AndAlso Not FENSALIXTypeLibrary.IsSameOrInheritedFrom(DataJustLoaded, m_table.GetType) Then
           'Loaded data is different type.
           'log message
           FENSALIXTrace.TraceMessage("Ignored loaded data due to wrong type of table", Watch)
           'don't do anything else here
         Else
           ' Up to 1000 rows are cleared and merged into the existing table object, so the
           ' current instance stays in place. Larger loads replace the table instead, and the
           ' view filter must then be rebuilt for the new instance.
           If AllowReloadData AndAlso DataJustLoaded.Rows.Count <= 1000 Then
             'use the faster merge function
             m_table.BeginLoadData()
             m_table.Clear()
             m_table.Merge(DataJustLoaded)
             m_table.ExtraRowsAddedAfterLoad = DataJustLoaded.ExtraRowsAddedAfterLoad
             'the ExtraRowsAddedAfterLoad does not get moved across by the Clear and merge methods
             'we manually set it here
             m_table.EndLoadData()
             FENSALIXTrace.TraceMessage("Merged loaded data into grid", Watch)

           Else
             If AllowReloadData Then
               'replace the data wholesale - it is a big change
               m_table = DataJustLoaded
               UpdateViewFilterIsADONET()

               FENSALIXTrace.TraceMessage("Set loaded data into grid", Watch)
             Else
               'WE DO NOT WANT TO CLEAR THE CURRENT TABLE
               'this will happen if reloading the grid after updates and allowreloaddata = false


               'Do a merge if allowreloaddata is false
               m_table.BeginLoadData()
               m_table.Merge(DataJustLoaded)
               m_table.ExtraRowsAddedAfterLoad = DataJustLoaded.ExtraRowsAddedAfterLoad
               'the ExtraRowsAddedAfterLoad does not get moved across by the Clear and merge methods
               'we manually set it here
               m_table.EndLoadData()
               FENSALIXTrace.TraceMessage("Merged loaded data into grid", Watch)
             End If
           End If

         End If

       End If

       ' Setting the complete state here also lets IsInError report any error message already
       ' set.
       InternalGridState = GridState.GridState4_Complete
       AddSortKeys()
       SetFilter()
       AddColumns_CheckLoadedColumns()

       If SelfReferenceAutoExpandRecords Then
         m_DataGrid.ExpandRecords()
       End If


       ' Reselection runs after sorting and filtering so that the stored row numbers and keys
       ' resolve against the final grid order.
       ReselectPreviousRow(m_StateBeforeLoad)
     Catch
       Throw
     Finally
       'because we don't catch errors we must release the lock the grid now for more work
       m_CurrentLoadDataOption = Nothing
       ' Any exception here is swallowed, and the steps after the failing one are skipped. For
       ' example, a failure in HideGridProgressMessage leaves OnGridLoaded uncalled.
       Try
         m_blnIsLoadingGrid = False


         'at this point data has been loaded - hide the progress message
         HideGridProgressMessage()
         ' This pairs with SuspendLayout at the top. It sits in Finally so layout resumes even
         ' when the merge throws.
         m_DataGrid.ResumeLayout(True)
         m_DataGrid.Refresh()
         OnGridLoaded()


         SetUpControls()
         OnSelectedRowChanged()
       Catch ex As Exception
         'this can catch records being updated by value changed events etc.

       End Try
     End Try
   End SyncLock
 End Sub

 ''' <summary>
 ''' A single selection gives a one-element array and multiple selections give one key array per
 ''' row. With no selection the state is left untouched.
 ''' </summary>
 Private Sub SetSelectedRowsDataCopy(ByVal state As FENSALIXGridRowSelectionState)
   If IsSingleRecordSelected Then
     state.SelectedRowsPKsCopy = New Object()() {FENSALIXDataSetLibrary.GetPrimaryKeyValues(SelectedRow)}
   ElseIf AreMultipleRecordsSelected AndAlso SelectedRows IsNot Nothing AndAlso SelectedRows.Length > 0 Then
     Dim lstSelectedRowsPKsCopy As New List(Of Object())
     For Each RowtoAdd As FENSALIXDataRow In SelectedRows
       lstSelectedRowsPKsCopy.Add(FENSALIXDataSetLibrary.GetPrimaryKeyValues(RowtoAdd))
     Next
     state.SelectedRowsPKsCopy = lstSelectedRowsPKsCopy.ToArray
   End If
 End Sub

 ''' <summary>
 ''' These are grid positions (GridEXSelectedItem.Position), not indexes into the data table.
 ''' </summary>
 Private Sub SetSelectedRowNumbers(ByVal state As FENSALIXGridRowSelectionState)
   If IsSingleRecordSelected Then
     state.SelectedRowNumbers = New Integer() {SelectedRowNumber}
   ElseIf AreMultipleRecordsSelected AndAlso m_DataGrid IsNot Nothing AndAlso m_DataGrid.SelectedItems IsNot Nothing Then
     Dim lstSelectedRowNumbers As New List(Of Integer)
     For Each itmSelectedItem As Janus.Windows.GridEX.GridEXSelectedItem In m_DataGrid.SelectedItems
       lstSelectedRowNumbers.Add(itmSelectedItem.Position)
     Next
     state.SelectedRowNumbers = lstSelectedRowNumbers.ToArray
   End If
 End Sub


 ''' <summary>
 ''' With ExactRow but no selected row, neither of the first two branches matches and the state
 ''' returns to record 0.
 ''' </summary>
 Protected Function RememberSelectedRow(ByVal KeepRowSelectedIfPossible As KeepRowSelected) As FENSALIXGridRowSelectionState
   'store the key fields from the current record
   'store the key fields from the visible rows from the grid

   Dim State As New FENSALIXGridRowSelectionState

   If KeepRowSelectedIfPossible = KeepRowSelected.ExactRow AndAlso SelectedRow IsNot Nothing Then
     SetSelectedRowsDataCopy(State)

     'we will remember the exact rows selected
     'if multiple records are selected, we will remember the ROW NUMBERS
     SetSelectedRowNumbers(State)

     If m_DataGrid IsNot Nothing Then
       State.FirstVisibleRowNumber = m_DataGrid.FirstRow
       State.WasAnyRowActuallySelected = m_DataGrid.SelectedItems.Count > 0
       State.CheckedRowsPKs = CheckedRowPKs
     Else
       'this happens from time to time in debug mode and no doubt production mode too when switching views mid load
       State.FirstVisibleRowNumber = 0
       ' Nothing marks the selection as unknown, so ReselectPreviousRow will not clear it.
       State.WasAnyRowActuallySelected = Nothing
       State.CheckedRowsPKs.Clear()
     End If
   ElseIf KeepRowSelectedIfPossible = KeepRowSelected.RowPosition Then
     State.SelectedRowsPKsCopy = Nothing
     'we will remember the ROW NUMBERS
     SetSelectedRowNumbers(State)
     If m_DataGrid IsNot Nothing Then
       State.FirstVisibleRowNumber = m_DataGrid.FirstRow
       'store the first few rows - may eventually be used as hints to select the nearest row
       'only one issue - we actually want the rowNumbers

       Dim datFirstVisibleRow As DataRow = Nothing
       ' Keys are only stored when scrolled past row 0. At row 0, FirstVisibleRowNumber alone is
       ' enough.
       If m_DataGrid.FirstRow > 0 Then
         datFirstVisibleRow = FENSALIXJanusGridExLibrary.FindDataRowForGridRow(m_DataGrid.GetRow(m_DataGrid.FirstRow))
       End If

       If datFirstVisibleRow IsNot Nothing Then
         State.FirstVisibleRowPKs = FENSALIXDataSetLibrary.GetPrimaryKeyValues(datFirstVisibleRow)
       End If

       State.WasAnyRowActuallySelected = m_DataGrid.SelectedItems.Count > 0
       State.CheckedRowsPKs = CheckedRowPKs
     Else
       State.FirstVisibleRowNumber = 0
       State.WasAnyRowActuallySelected = Nothing
       State.CheckedRowsPKs = Nothing
     End If

   Else
     'we will return to record #0
     State.SelectedRowsPKsCopy = Nothing
     State.SelectedRowNumbers = Nothing
     State.FirstVisibleRowNumber = 0
     ' This is False rather than Nothing, so a LoadDataAllRowsAndSelectFirstRow load clears the
     ' selection afterwards.
     State.WasAnyRowActuallySelected = False
     If m_DataGrid IsNot Nothing Then
       State.CheckedRowsPKs = CheckedRowPKs
     Else
       State.CheckedRowsPKs = Nothing
     End If
   End If
   Return State
 End Function


 Private Sub MoveToNearestRowNumbersFromState(ByVal state As FENSALIXGridRowSelectionState)
   If state IsNot Nothing AndAlso state.SelectedRowNumbers IsNot Nothing AndAlso state.SelectedRowNumbers.Length > 0 Then
     If state.SelectedRowNumbers.Length = 1 Then
       'we can not remember the exact row selected - move to the nearest row
       'to the last selected row number
       If state.SelectedRowNumbers(0) >= 0 Then
         'GOTO NEAREST ROW NUMBER
         MoveToNearestRow(state.SelectedRowNumbers(0))
       End If
     Else
       'multiple records were selected. We selected a number of rows
       'so we add each to the new selection.
       MoveToNearestRow(state.SelectedRowNumbers(0))
       If m_DataGrid IsNot Nothing Then
         For i As Integer = 1 To state.SelectedRowNumbers.Length - 1
           'add extra rows to selection.
           'no visible Janus Function to do this
           Dim intRowNumberToSelect As Integer = state.SelectedRowNumbers(i)
           ' The reloaded data can hold fewer rows than before, so positions past the end are
           ' skipped.
           If intRowNumberToSelect >= m_DataGrid.RecordCount Then
             Continue For
           Else
             m_DataGrid.SelectedItems.Add(intRowNumberToSelect)
           End If
         Next
       End If
     End If


   End If
   'e.g. if using change data source where the grid filters etc.
   'then we want to stay at the 1st visible Row
   Dim FirstRowNumberToShow As Integer = state.FirstVisibleRowNumber
   ' The first visible row's keys take precedence over its stored number, so the view stays on
   ' the same record even if rows above it were added or removed.
   If state.FirstVisibleRowPKs IsNot Nothing AndAlso state.FirstVisibleRowPKs.Count > 0 Then
     'find row from PKs
     Dim datFirstRow As FENSALIXDataRow = DataTable.FindMatchingRow(state.FirstVisibleRowPKs)
     If datFirstRow IsNot Nothing Then
       Dim intFirstRowPosition As Integer = FENSALIXJanusGridExLibrary.GetGridPositionFromDataRow(m_DataGrid, datFirstRow)
       If intFirstRowPosition <> -1 Then
         FirstRowNumberToShow = intFirstRowPosition
       End If
     End If
   End If
   ' Row 0 is already shown at the top, so only later rows need EnsureVisible.
   If FirstRowNumberToShow > 0 Then
     m_DataGrid.EnsureVisible(FirstRowNumberToShow)
   End If

 End Sub

 Private Function ReselectPreviousExactRowsFromState(ByVal state As FENSALIXGridRowSelectionState) As Boolean

   If state IsNot Nothing AndAlso state.SelectedRowsPKsCopy IsNot Nothing AndAlso state.SelectedRowsPKsCopy.Length > 0 Then
     ' This relies on SelectedRowNumbers being filled alongside SelectedRowsPKsCopy, one entry
     ' per selected row.
     If state.SelectedRowNumbers.Length = 1 Then
       Try
         Dim datRowToFind As DataRow = DataTable.NewRow
         FENSALIXDataSetLibrary.SetPrimaryKeyValues(datRowToFind, state.SelectedRowsPKsCopy(0))
         Return FindRow(datRowToFind, True, False)
       Catch

       End Try
     Else
       'we may want to avoid the exact rows selected otherwise move to row #1 etc.
       'ie. record has been deleted etc.
       'If we never failed to find a row we would not need to worry about this...
       'find the other rows and add to selection.
       Dim lstRowsToSelect As New List(Of Integer)
       Try
         Try
           ' The extra rows are found first. Each FindRow moves the current row, so
           ' SelectedRowNumber is read straight after each find. The first row is found last so
           ' that it ends up as the current row.
           For i As Integer = 1 To state.SelectedRowNumbers.Length - 1
             Dim datRowToFind As DataRow = DataTable.NewRow
             FENSALIXDataSetLibrary.SetPrimaryKeyValues(datRowToFind, state.SelectedRowsPKsCopy(i))
             If FindRow(datRowToFind, True, False) Then
               lstRowsToSelect.Add(SelectedRowNumber)
             End If
           Next
         Catch ex As Exception
           ' If any extra row fails, all extra rows are dropped, but the first row is still
           ' tried.
           lstRowsToSelect.Clear()
         End Try

         'Move to first selected row
         Dim datRowToFindFirst As DataRow = DataTable.NewRow
         FENSALIXDataSetLibrary.SetPrimaryKeyValues(datRowToFindFirst, state.SelectedRowsPKsCopy(0))
         Dim blnFoundFirst As Boolean = False
         If FindRow(datRowToFindFirst, True, False) Then
           blnFoundFirst = True
         End If

         'add extra rows to selection - reselect previous rows
         'no visible Janus Function to do this
         For Each intRowNumber As Integer In lstRowsToSelect
           If intRowNumber >= m_DataGrid.RecordCount Then
             'do nothing
           Else
             m_DataGrid.SelectedItems.Add(intRowNumber)
           End If
           ' This returns True when any extra row was reselected, even if the first row was not
           ' found.
           blnFoundFirst = True
         Next
         Return blnFoundFirst
       Catch ex As Exception

       End Try
     End If
   End If
   ' Returning False makes the caller fall back to the nearest row numbers.
   Return False
 End Function


 ''' <summary>
 ''' Checked rows are restored first. Then selection is tried in order: exact keys, then row
 ''' numbers, then the first visible row, then row 0.
 ''' </summary>
 Protected Sub ReselectPreviousRow(ByVal state As FENSALIXGridRowSelectionState)
   If state Is Nothing Then
     MoveToNearestRow(0)
   Else
     If state.CheckedRowsPKs IsNot Nothing AndAlso state.CheckedRowsPKs.Count > 0 Then
       CheckRows(state.CheckedRowsPKs)
     End If
     If state.SelectedRowsPKsCopy IsNot Nothing AndAlso state.SelectedRowsPKsCopy.Length > 0 Then
       'GOTO EXACT ROW based on PK values
       Dim blnFoundRow As Boolean = ReselectPreviousExactRowsFromState(state)
       If Not blnFoundRow Then
         MoveToNearestRowNumbersFromState(state)
       End If
     ElseIf state.SelectedRowNumbers IsNot Nothing AndAlso state.SelectedRowNumbers.Length > 0 Then
       MoveToNearestRowNumbersFromState(state)
     Else
       'did we at least get to a visible row?
       If m_DataGrid IsNot Nothing AndAlso state.FirstVisibleRowNumber > 0 Then
         m_DataGrid.EnsureVisible(state.FirstVisibleRowNumber)
       Else
         MoveToNearestRow(0)
       End If
     End If
   End If
   Dim blnWantFISWR = m_CurrentLoadDataOption IsNot Nothing AndAlso m_CurrentLoadDataOption = LoadDataOption.LoadAll

   Dim blnKeepPreviousSelection = blnWantFISWR AndAlso m_DataGrid IsNot Nothing
   ' WasAnyRowActuallySelected is nullable. Nothing means unknown and leaves the selection alone.
   ' An explicit False clears it when loading with LoadDataAllRowsAndSelectFirstRow.
   If blnKeepPreviousSelection AndAlso state IsNot Nothing AndAlso state.WasAnyRowActuallySelected.HasValue AndAlso Not state.WasAnyRowActuallySelected Then
     m_DataGrid.SelectedItems.Clear()
   End If
 End Sub



#End Region


#End Region


#Region "Progress Bar"
 <Browsable(False)>
 <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
 Public Property ErrorMessage As String

 <Browsable(False)>
 Public ReadOnly Property IsInError As Boolean
   Get
     ' Len of Nothing is 0, so a cleared message never counts as an error. A message only counts
     ' once loading is complete.
     Return m_InternalGridState = GridState.GridState4_Complete AndAlso Len(ErrorMessage) > 0
   End Get
 End Property

 Protected Friend Overridable Sub ShowGridErrorMessage(ByVal Header As String, Message As String)
   lblLoadingDataHeading.Text = Header
   lblLoadingData.Text = Message
   ErrorMessage = Message
   ProgressBarLoadingData.Visible = False
   ' With the progress bar hidden, the label grows down to the bar's bottom edge. In progress
   ' mode it stops just above the bar.
   lblLoadingData.Height = ProgressBarLoadingData.Bottom - lblLoadingData.Top - 1
   Me.Cursor = Cursors.Default
   If m_DataGrid IsNot Nothing Then
     m_DataGrid.Enabled = False
   End If
   pnlLoadingData.Visible = True
 End Sub

 Protected Friend Overridable Sub ShowGridProgressMessage(ByVal Header As String, ByVal Message As String, ByVal IsTiedToDataLoadWorker As Boolean)
   lblLoadingDataHeading.Text = Header
   lblLoadingData.Text = Message
   ErrorMessage = Nothing
   ProgressBarLoadingData.Visible = True
   lblLoadingData.Height = ProgressBarLoadingData.Top - lblLoadingData.Top - 1
   Me.Cursor = Cursors.WaitCursor
   ' When tied to the worker, the grid is disabled at once but the panel only appears on a timer
   ' tick if the worker is still busy. This keeps quick loads from flashing. Otherwise the panel
   ' is shown and painted immediately.
   If IsTiedToDataLoadWorker Then
     If m_DataGrid IsNot Nothing Then
       m_DataGrid.Enabled = False
     End If
     DataLoadTimer.Start()
   Else
     pnlLoadingData.Visible = True
     pnlLoadingData.Refresh()
   End If

 End Sub

 Private Sub DataLoadTimer_Tick(sender As System.Object, e As System.EventArgs) Handles DataLoadTimer.Tick
   'This handler is called when the DataLoadTimer started by ShowGridProgressMessage triggers
   If DataLoadWorker.IsBusy Then
     pnlLoadingData.Visible = True
   Else
     HideGridProgressMessage()
   End If
 End Sub

 ''' <summary>
 ''' The timer stops first so that a pending tick cannot show the panel again after it is hidden.
 ''' </summary>
 Protected Friend Overridable Sub HideGridProgressMessage()
   DataLoadTimer.Stop()
   ' In the error state the panel stays up and the grid stays disabled. Only the cursor is reset.
   If Not IsInError Then
     pnlLoadingData.Visible = False
     If m_DataGrid IsNot Nothing Then
       m_DataGrid.Enabled = True
       If DataViewPickerControl.Visible Then
         Try
           m_DataGrid.Focus()
         Catch ex As Exception
           'error may occur when showing the progress message when changing jobs?
         End Try
       End If
     End If
   End If

   Me.Cursor = Cursors.Default

 End Sub
#End Region

#Region "Total row values - load from database"
 Protected Overridable Sub LoadAggregateRowFromDB(ByVal Row As Janus.Windows.GridEX.GridEXRow)
   Dim tblTotalValues As DataTable = GetAggregatesFromDatabase()

   ' Totals are only applied when exactly one row comes back. Otherwise the cells keep their
   ' current text.
   If tblTotalValues IsNot Nothing AndAlso tblTotalValues.Rows.Count = 1 Then
     For Each cellGridCell As Janus.Windows.GridEX.GridEXCell In Row.Cells
       If cellGridCell.Column.AggregateFunction <> Janus.Windows.GridEX.AggregateFunction.None Then
         Try
           ' DataMember names the column in the totals table. A missing column throws, and that
           ' cell is left unchanged.
           Dim objValue As Object = tblTotalValues.Rows(0).Item(cellGridCell.Column.DataMember)
           If Len(cellGridCell.Column.TotalFormatString) > 0 AndAlso cellGridCell.Column.TotalFormatMode = Janus.Windows.GridEX.FormatMode.UseStringFormat Then
             cellGridCell.Text = String.Format(cellGridCell.Column.TotalFormatString, objValue)
           Else
             cellGridCell.Text = objValue.ToString
           End If
         Catch ex As Exception
           'Value not present in table. do nothing here
         End Try
       End If
     Next
   End If
 End Sub

 Protected Overridable Function GetAggregatesFromDatabase() As DataTable
   ' The first non-null result is cached and reused. A Nothing result is retried on the next
   ' call.
   If m_tblGetAggregatesFromDatabase Is Nothing AndAlso DataTable IsNot Nothing AndAlso m_view IsNot Nothing Then
     m_tblGetAggregatesFromDatabase = DataTable.TableAdapter.LoadGrandTotals(DataTable, m_view)
   End If
   Return m_tblGetAggregatesFromDatabase
 End Function

#End Region


#Region "ICCCCommandOwner"


 Public Sub AddCustomButtons(ByVal ParamArray Buttons() As Control)
   ' Existing custom buttons are removed first. Tab order follows argument order from 0, with a
   ' 6-pixel gap to the right of each button.
   CustomButtonsPanel.Controls.Clear()
   Dim TabOrder As Integer = 0
   For Each btnNewButton As Control In Buttons
     btnNewButton.Margin = New Padding(0, 0, 6, 0)
     btnNewButton.TabIndex = TabOrder
     TabOrder += 1

     FENSALIXFormLibrary.AddControl(CustomButtonsPanel, btnNewButton)
   Next
   SetStandardFormAppearance(CustomButtonsPanel)
 End Sub

 Public ReadOnly Property CustomButtons As Control.ControlCollection
   Get
     Return Me.CustomButtonsPanel.Controls
   End Get
 End Property

#End Region

#Region "ICCCBindableControl"

 Public Event MasterLinkColumnValueChanged As EventHandler


 <Browsable(True)>
 <Bindable(True)>
 <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> 'hides the property in the designer
 <Description("The value the Grid is filtered by. (bind this value to a column in the Main form row)")>
 <Category("Data")>
 Property MasterLinkColumnValue As Object
   Get
     Return m_LinkValue
   End Get
   Set(ByVal value As Object)
     m_LinkValue = value
     MasterChildLinkSetColumnFilter()
   End Set
 End Property

 Protected Overridable Sub MasterChildLinkSetColumnFilter()
   ' The filter is only reapplied when the value differs from the last one applied. If m_view is
   ' Nothing, the last value is not recorded, so the next set applies it.
   If m_view IsNot Nothing AndAlso Not FENSALIXDataTypeConverter.IsEqual(m_LinkValue, m_LinkLastSetValue) Then
     Dim datColumn As DataColumn = FindChildLinkBoundColumn()


     If datColumn IsNot Nothing Then
       ' Blank master values filter with the IsBlank operator rather than equality.
       If FENSALIXBlankLibrary.IsBlank(m_LinkValue) Then
         m_view.Filters.SetColumnFilter(datColumn, Nothing, TorbeRel.VallaDor.FilterOperator.OperatorIsBlank)
       Else
         m_view.Filters.SetColumnFilter(datColumn, m_LinkValue)
       End If

       m_LinkLastSetValue = m_LinkValue
     Else
       ' This throws only when a view exists and the value changed, yet no link column can be
       ' found.
       Throw New FENSALIXTechnicalException("Unable to Filter the grid, cannot find column in data to link the Master field to")
     End If

   End If
 End Sub


 <Browsable(False)>
 <Category("Data")>
 <Description("The FENSALIXColumn object that the Grid is bound to.")>
 ReadOnly Property MasterLinkBoundColumn As FENSALIXDataColumn
   Get
     Return m_MasterLinkColumn
   End Get
 End Property

 Function GetBoundColumnName() As String Implements ICCCBindableControl.GetBoundColumnName
   ' An explicit MasterLinkBoundColumnName wins over the field of the MasterLinkColumnValue
   ' binding. With neither, "" is returned.
   If Len(m_strBoundColumnName) > 0 Then
     Return m_strBoundColumnName
   End If
   Dim bndValueBinding As Binding = FindValueDataBinding()
   If bndValueBinding IsNot Nothing Then
     Return bndValueBinding.BindingMemberInfo.BindingField
   End If
   Return ""
 End Function

 <DefaultValue(CStr(Nothing))>
 <Category("Data")>
 Property MasterLinkBoundColumnName() As String
   Get
     Return m_strBoundColumnName
   End Get
   Set(ByVal value As String)
     m_strBoundColumnName = value
   End Set
 End Property


 <DefaultValue(CStr(Nothing))>
 <Category("Data")>
 Property ChildLinkBoundColumnName() As String
   Get
     Return m_strChildLinkBoundColumnName
   End Get
   Set(ByVal value As String)
     m_strChildLinkBoundColumnName = value
   End Set
 End Property

 ''' <summary>
 ''' Without a child link name, the master's bound column name is looked up in the child table, so
 ''' both sides must share that name.
 ''' </summary>
 Private Function FindChildLinkBoundColumn() As DataColumn
   If DataTable IsNot Nothing Then
     If Len(m_strChildLinkBoundColumnName) > 0 Then
       Return DataTable.Columns(m_strChildLinkBoundColumnName)
     Else
       Dim strBoundColumnName As String = GetBoundColumnName()
       Return DataTable.Columns(strBoundColumnName)
     End If
   End If
   Return Nothing
 End Function

 Private Function FindValueDataBinding() As Binding
   For Each bndDataBinding As Binding In Me.DataBindings
     ' The property name is matched without regard to case.
     If String.Equals(bndDataBinding.PropertyName, "MasterLinkColumnValue", StringComparison.OrdinalIgnoreCase) Then
       Return bndDataBinding
     End If
   Next
   Return Nothing
 End Function

 Public Sub InitialiseControl(ByVal dataColumn As FENSALIXDataColumn, ByVal MakeFieldReadOnly As Boolean, ByVal Row As FENSALIXDataRow) Implements ICCCBindableControl.InitialiseControl
   FENSALIXCheck.CheckNotNothing(dataColumn, "dataColumn")
   FENSALIXCheck.CheckNotNothing(Row, "Row")
   ' Row is checked but not kept. Only the column is stored.
   m_MasterLinkColumn = dataColumn
   EnsureControlHasDataBindings()
 End Sub

 Protected Overridable Sub EnsureControlHasDataBindings()
   Dim bndValueBinding As Binding = FindValueDataBinding()
   If bndValueBinding IsNot Nothing Then
     'not ideal to do this in the control code perhaps...
     bndValueBinding.ControlUpdateMode = ControlUpdateMode.OnPropertyChanged
     bndValueBinding.DataSourceUpdateMode = DataSourceUpdateMode.Never
   ElseIf Len(MasterLinkBoundColumnName) > 0 AndAlso m_MasterLinkColumn IsNot Nothing Then
     'control has not been bound to a binding object
     Dim obBindingSource As BindingSource = FENSALIXBindingSourceLibrary.FindBindingSource(m_MasterLinkColumn.Table, FindForm)

     ' The binding is only created when none exists and both a bound column name and a master
     ' column are set.
     Me.DataBindings.Add("MasterLinkColumnValue", obBindingSource, MasterLinkBoundColumnName, False, DataSourceUpdateMode.OnPropertyChanged)
   End If
 End Sub

 ''' <summary>
 ''' A new row gets the current master link value in the link column, matching the filter set in
 ''' MasterChildLinkSetColumnFilter. This is skipped when no link value is set or the row's table
 ''' lacks that column.
 ''' </summary>
 Protected Overridable Sub SetDefaultValuesFromLinkedColumn(ByVal Row As FENSALIXDataRow)
   If m_LinkValue IsNot Nothing Then
     Dim datColumn As DataColumn = FindChildLinkBoundColumn()
     If datColumn IsNot Nothing AndAlso Row.Table.Columns.Contains(datColumn.ColumnName) Then
       Dim datSourceColumn As DataColumn = Row.Table.Columns(datColumn.ColumnName)
       FENSALIXDataSetLibrary.SetRowItemData(Row, datSourceColumn, m_LinkValue)
     End If
   End If
 End Sub

#End Region

#Region "ICCCEditableColumnCustomEditorProvider members"

 Protected Overridable Function GetGridColumnCustomEditor(ByVal e As FENSALIXCreateGridColumnCustomEditorEventArgs) As FENSALIXGridColumnCustomEditor
   OnCreateGridColumnCustomEditor(Me, e)
   Return e.EditableColumnCustomEditor
 End Function

 Private Function ICCCGridColumnCustomEditorProvider_GetGridColumnCustomEditor(e As FENSALIXCreateGridColumnCustomEditorEventArgs) As FENSALIXGridColumnCustomEditor Implements ICCCGridColumnCustomEditorProvider.GetGridColumnCustomEditor
   Return GetGridColumnCustomEditor(e)
 End Function

 <Browsable(False)>
 <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
 Public ReadOnly Property GridColumnCustomEditorList As List(Of FENSALIXGridColumnCustomEditor) Implements ICCCGridColumnCustomEditorProvider.GridColumnCustomEditorList
   Get
     Return m_lstCustomEditors
   End Get
 End Property

#End Region

#Region "Editing"

 'here for Column Editing event
 Private Sub DataGrid_EditingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.EditingCellEventArgs) Handles m_DataGrid.EditingCell
   ' The proposed value is Nothing. Handlers can set Cancel to stop the cell from entering edit
   ' mode.
   Dim args As New FENSALIXDataRowDataColumnChangingEventArgs(New DataColumnChangeEventArgs(SelectedRow, SelectedColumn, Nothing))
   OnColumnEditing(args)
   If args.Cancel Then
     e.Cancel = True
   End If
 End Sub

#End Region

#Region "Global settings"

 <Browsable(False)>
 Public Shared Property DoubleClickToOpenDetailsForm As Boolean
   Get
     Return m_blnDoubleClickToOpenDetailsForm
   End Get
   Set(ByVal value As Boolean)
     m_blnDoubleClickToOpenDetailsForm = value
   End Set
 End Property

 <Browsable(False)>
 Public Shared Property AlwaysShouldUseDefaultViewsbyDefault As Boolean
   Get
     Return m_blnAlwaysShouldUseDefaultViewsbyDefault
   End Get
   Set(ByVal value As Boolean)
     m_blnAlwaysShouldUseDefaultViewsbyDefault = value
   End Set
 End Property
#End Region


End Class
