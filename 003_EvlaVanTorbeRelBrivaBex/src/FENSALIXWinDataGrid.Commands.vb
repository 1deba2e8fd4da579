Option Strict On
Option Explicit On
Imports EvlaVan.TorbeRel.VallaDor
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports System.ComponentModel
Imports Janus.Windows.Common
Imports Janus.Windows.UI.CommandBars
Imports System.Windows.Forms
Partial Public Class FENSALIXWinDataGrid
    Inherits CCCbaseSystemUserControl
    Implements ICCCDataGrid
    Implements ICCCCommandOwner
    Implements ICCCBindableControl
    Implements ICCCGridColumnCustomEditorProvider
    Implements IBrivaBexStandardAppearanceLibraryCustomAppearance

    '-----------------------------------
    'Defined variables
    '-----------------------------------


    'when reloading a row with fresh data from the server to update a row on a grid we do not need to 
    'keep re-validating each column. it will only be necessary to loop round when the column value changes
    'and the new value does not already exist in the grid

    'allows sub classes to do further processing before the row is reloaded, or to cancel the reload.
    Public Event ReloadingSingleRow As FENSALIXDataRowLoadEventArgs.FENSALIXDataRowLoadEventHandler
    ''' <summary>
    ''' Handlers can set Cancel on the args to stop the reload.
    ''' </summary>
    Protected Overridable Sub OnReloadingSingleRow(args As FENSALIXDataRowLoadEventArgs)
        RaiseEvent ReloadingSingleRow(Me, args)
    End Sub

    Public Overridable Sub ReloadSingleRowToShowChangedData(Row As FENSALIXDataRow) Implements ICCCDataGrid.ReloadSingleRowToShowChangedData
        CheckHasDataSource()

        If Not Row Is Nothing Then
            If AllowReloadData Then
                Dim DataRowLoadEventArgs As New FENSALIXDataRowLoadEventArgs(Row, Me)
                OnReloadingSingleRow(DataRowLoadEventArgs)
                ' Handlers can cancel the reload. A table with no primary key cannot be filtered
                ' down to one row, so it is not reloaded either.
                If Not DataRowLoadEventArgs.Cancel AndAlso DataTable.PrimaryKey.Length > 0 Then

                    Dim dvds As FENSALIXDataViewDataSet
                    If Not DataView Is Nothing Then
                        dvds = DataView.Copy
                        ' The copy keeps the grid's columns but drops its filters, so the user's
                        ' current filter cannot hide the reloaded row. Only the primary key
                        ' filters added below apply.
                        dvds.Filters.Clear() 'make sure all existing filters are removed
                    Else
                        ' With no data view, a view is built straight from the table's database
                        ' columns.
                        dvds = FENSALIXDataViewDataSet.CreateDataView(DataTable)
                        dvds.Columns.AddDBColumns(False, False)
                    End If
                    Dim missingkeycolumns As New List(Of String)
                    With dvds.Filters
                        'add filters to the data view using the primary keys.
                        For Each col As DataColumn In DataTable.PrimaryKey
                            ' Key values are looked up by column name on the row's own table,
                            ' because the row may come from a data entry form's table rather than
                            ' the grid's.
                            If Row.Table.Columns.Contains(col.ColumnName) Then
                                Dim keyvalue = Row.GetItemData(Row.Table.Columns(col.ColumnName))
                                ' A blank key is matched with IsEmpty rather than compared by
                                ' value.
                                If FENSALIXBlankLibrary.IsBlank(keyvalue) Then
                                    .SetColumnFilter(col, keyvalue, FilterOperator.OperatorIsBlank)
                                Else
                                    .SetColumnFilter(col, keyvalue)
                                End If
                            Else
                                missingkeycolumns.Add(col.ColumnName)
                            End If
                        Next
                    End With
                    ' Throws only when none of the key columns are on the row. If some are
                    ' missing, the filter uses just the keys that were found, and it may then
                    ' match several rows; the one-row check below keeps such a result out of the
                    ' grid.
                    If missingkeycolumns.Count > 0 AndAlso missingkeycolumns.Count = DataTable.PrimaryKey.Length Then
                        Throw New FENSALIXTechnicalException("Unable to reload single row, the key Columns from the grid (" & String.Join(",", missingkeycolumns.ToArray()) & ") were not present in the current row on the data entry form")
                    End If

                    'load a temp row into a temptable
                    Dim td As FENSALIXDataTable = DirectCast(DataTable.Clone, FENSALIXDataTable)
                    ' The load goes into a clone of the table, so the grid's table is not touched
                    ' until the result is known to be a single row.
                    td.TableAdapter.Load(td, dvds)
                    'should only pull back one row as we filtered on primary key
                    'but to be safe, only add it back to the grid if it is only one row.
                    If td.Rows.Count = 1 Then
                        ' While this flag is set, column validation is skipped for the row being
                        ' merged. It must be cleared again straight after the merge.
                        m_blnIsReloadingSingleRow = True
                        Try
                            FENSALIXDataSetLibrary.LoadDataRow(DataTable, td.Rows(0), True, dvds)
                        Finally
                            m_blnIsReloadingSingleRow = False
                        End Try
                    End If
                End If
            Else
                'Not AllowReloadData
                DataTable.SetLinkedColumnValuesFromDatabase(Row, False, ColumnsToLoad.ReloadAlreadyLoadedColumns) 'of the single row, load in any linked column values from the DB
            End If
        End If
        'can't use data changed because it does too much processing
        OnDataChanged()
    End Sub

    Public Overridable Sub ReloadListToShowChangedData() Implements ICCCDataGrid.ReloadListToShowChangedData
        ' With no table nothing is reloaded and OnDataChanged is not raised.
        If Not m_table Is Nothing Then
            If AllowReloadData Then
                ' The list is reloaded with the same row kept selected. The wait makes sure the
                ' data is in place before OnDataChanged runs.
                LoadData(LoadDataOption.LoadMinimal, KeepRowSelected.ExactRow)
                WaitForDataToLoad()
            Else
                'Not AllowReloadData
                SetFilter()
            End If
            'can't use data changed because it does too much processing
            OnDataChanged()
        End If
    End Sub
    ''' <summary>
    ''' Ensures everything has finished loading. if any errors then returns false
    ''' </summary>
    ''' <returns></returns>
    Public Function WaitForDataToLoad() As Boolean
        ' The worker's completion is posted back to the UI thread. Without DoEvents, a call from
        ' the UI thread would never see IsBusy turn False. The 50 ms sleep keeps the loop from
        ' spinning the CPU. Other UI events can run while this waits.
        Do While Me.DataLoadWorker.IsBusy   'cope with a slow server
            Application.DoEvents()
            System.Threading.Thread.Sleep(50)
        Loop
        ' Also returns False if the control was disposed while waiting, for example when the form
        ' closed.
        Return Not IsInError AndAlso Not IsDisposed 'may pass the busy test but if error then would not be able to process the values below.
    End Function

    ''' <summary>
    ''' Used by Query Designer. Transferred to ICCCDataGrid for exposure to the VBA Language
    ''' </summary>
    ''' <value>The position of the selected row within the DataGrid, zero indicates no selection</value>
    ''' <returns>Returns the position of the selected row within the DataGrid, zero indicates no selection</returns>
    ''' <remarks></remarks>
    Private ReadOnly Property IcccSelectedRowNumber() As Integer Implements ICCCDataGrid.SelectedRowNumber
        Get
            Return SelectedRowNumber
        End Get
    End Property

    ''' <summary>
    ''' Set where the grid's rows belong to a parent form that must not gain rows through this grid;
    ''' the add commands then stay disabled.
    ''' </summary>
    <System.ComponentModel.DefaultValue(False)>
    Public Property PreventAddingDataToParentForm As Boolean Implements ICCCDataGrid.PreventAddingDataToParentForm


    'added as columns maybe embedded within tabpages and need to find the form through the form find mechanism used on tabpages
    Public Shadows Function FindForm() As CCCbaseForm Implements ICCCCommandOwner.FindForm
        ' Shadows rather than overrides, so code holding this control as a plain Control still
        ' gets the base FindForm.
        Dim frm As CCCbaseForm = TryCast(MyBase.FindForm, CCCbaseForm)
        If frm Is Nothing Then
            'could be on a MultiColumnCombo that is on a FENSALIXTextbox
            Dim mc As FENSALIXMultiColumnComboSearchableList = FENSALIXFormLibrary.FindParent(Of FENSALIXMultiColumnComboSearchableList)(Me)
            ' Used when the grid sits inside a multi column combo's dropdown. The form is then
            ' taken from the field that owns the combo.
            If Not mc Is Nothing Then
                If Not mc.m_field Is Nothing Then
                    frm = TryCast(mc.m_field.FindForm, CCCbaseForm)
                End If
            End If
        End If
        Return frm
    End Function
#Region "Grouping"
#Region "Help Text"
    <Description("Used to change the ContextName returned in GetContextName and used to filter Saved Views etc... This is useful if you have multiple grids on the same form but with different filters."), DefaultValue(CStr(Nothing))>
    Public Property CustomContextName() As String
        Get
            Return _CustomContextName
        End Get
        Set(ByVal value As String)
            _CustomContextName = value
        End Set
    End Property

#End Region 'Help Text
    Function GetContextName() As String Implements ICCCDataGrid.GetContextName
        ' Lookup order: the custom name, then the ScreenName of a CCCbaseForm, then the Windows
        ' form's Name (or its Text when Name is empty). Returns Nothing when the grid is on no
        ' form.
        If Len(CustomContextName) > 0 Then
            Return CustomContextName
        Else
            Dim frm As CCCbaseForm = FindForm()
            If Not frm Is Nothing Then
                Return frm.ScreenName
            End If
            Dim frmBase As System.Windows.Forms.Form = MyBase.FindForm
            If Not frmBase Is Nothing Then
                Dim strName As String = frmBase.Name
                If Len(strName) = 0 Then strName = frmBase.Text
                Return strName
            End If
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Can be used when seaching for saved views that have matching naming convention. This is important when deciding on fields to share data on
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetContextNamesForDataViewList() As String
        ' Example: "Orders,Order Lines,Order Entry" is context, caption and form text. When the
        ' context name is Nothing, the list starts with an empty entry.
        Dim vlist As String = GetContextName() & "," & GetDataCaption()
        ' This FindForm is the shadowed one, so the form text is added only for a CCCbaseForm.
        Dim frm As System.Windows.Forms.Form = FindForm()
        If Not frm Is Nothing Then
            vlist &= "," & frm.Text
        End If
        Return vlist
    End Function
    ''' <summary>
    ''' returns a listing of comma seperated list of screen names that identify possible compatible data views.
    ''' where the screen name has been defined on the screen then it is prefixed with Screen:
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetScreensAndContextNamesForDataViewList() As String
        Dim vlist As String = GetContextNamesForDataViewList()
        ' Example: "Orders,Order Lines,Order Entry,Screen:Orders,Screen:Order Lines,Screen:Order
        ' Entry". Plain names come first, then the same names prefixed with Screen:.
        Dim vlistScrn As String = "Screen:" & GetContextName() & ",Screen:" & GetDataCaption()
        Dim frm As System.Windows.Forms.Form = FindForm()
        If Not frm Is Nothing Then
            vlistScrn &= ",Screen:" & frm.Text
        End If
        Return vlist & "," & vlistScrn
    End Function

    ''' <summary>
    ''' returns the caption of the data shown in the grid.
    ''' </summary>
    ''' <returns></returns>
    Public Function GetDataCaption() As String Implements ICCCDataGrid.GetDataCaption
        ' A caption set on the control wins. Next comes the data source definition caption, then
        ' the table name. "Data Item" is used when there is no table.
        If Len(m_strDataCaption) > 0 Then Return m_strDataCaption
        If Not m_table Is Nothing Then
            Dim dsd As CCC_DataSourceRow = m_table.DataSourceDefinitionRow
            If Not dsd Is Nothing Then
                Return dsd.Caption
            Else
                Return m_table.TableName
            End If
        End If
        Return "Data Item"
    End Function

    Public Sub SetDefaultValues(Row As FENSALIXDataRow, DataEntryForm As ICCCDataEntryForm) Implements ICCCDataGrid.SetDefaultValues
        ' Linked column defaults are set first, so OnCustomDefaultValues handlers can override
        ' them.
        SetDefaultValuesFromLinkedColumn(Row)
        Dim drea As New FENSALIXDataRowEventArgs(Row, Me, DataEntryForm)
        OnCustomDefaultValues(drea)
    End Sub

    Private Sub EditCurrentRecord() Implements ICCCDataGrid.EditCurrentRecord
        ViewDetailsCommand.Execute(Me, True)
    End Sub

    <Browsable(False)>
    Public ReadOnly Property IsCurrentlyEditingData As Boolean Implements ICCCDataGrid.IsCurrentlyEditingData
        Get
            If m_DataGrid Is Nothing Then Return False
            Return (m_DataGrid.EditMode = Janus.Windows.GridEX.EditMode.EditOn)
        End Get
    End Property
    ''' <summary>
    ''' End edit mode for the grid, thereby updating and validating the data
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub EndEditMode()
        If Not m_DataGrid Is Nothing AndAlso m_DataGrid.EditMode = Janus.Windows.GridEX.EditMode.EditOn Then
            ' Commits the cell being edited, which runs the grid's update and validation.
            m_DataGrid.UpdateData()
        End If
    End Sub

    Private Sub SetDataViewAsChanged(EnsureAllDataRowsAreLoaded As Boolean) Implements ICCCDataGrid.SetDataViewAsChanged
        DataViewHasChanged(False, True, EnsureAllDataRowsAreLoaded, KeepRowSelected.ExactRow)
    End Sub
    Private Function FindSelectedGridExColumn() As GridEXColumn
        Dim gridcol As GridEXColumn
        If Not m_DataGrid Is Nothing Then
            If m_DataGrid.CurrentColumn Is Nothing Then
                Return Nothing
            Else
                gridcol = m_DataGrid.CurrentColumn
            End If
        Else
            Return Nothing
        End If
        Return gridcol
    End Function

    <Browsable(False)>
    Public ReadOnly Property SelectedColumn As DataColumn Implements ICCCDataGrid.SelectedColumn
        Get
            Dim gridCol As GridEXColumn = FindSelectedGridExColumn()
            If Not gridCol Is Nothing Then
                Return DataTable.Columns(gridCol.DataMember)
            Else
                Return Nothing
            End If
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property SelectedColumnIsBlankedOut As Boolean Implements ICCCDataGrid.SelectedColumnIsBlankedOut
        Get
            Dim gridCol As GridEXColumn = FindSelectedGridExColumn()
            If Not gridCol Is Nothing Then
                Return DoesColumnNeedBlankingOut(gridCol)
            Else
                Return False
            End If
        End Get
    End Property
#End Region  'Grouping

#Region "Commands"
    Public Function GetCommands(EnsureCommandsAreSetup As Boolean) As FENSALIXCommandList Implements ICCCCommandOwner.GetCommands
        ' Returns the list without setting it up when EnsureCommandsAreSetup is False.
        If EnsureCommandsAreSetup Then CallSetupCommands()
        Return m_cmds
    End Function
    Public Event DeleteCommandExecuted As FENSALIXCommandEventHandler
    Public Event DeleteCommandExecuting As FENSALIXCommandCancelEventHandler
    Public Event NewRecordCommandExecuted As FENSALIXCommandEventHandler
    Public Event NewRecordCommandExecuting As FENSALIXCommandCancelEventHandler
    Public Event ViewDetailsCommandExecuted As FENSALIXCommandEventHandler
    Public Event ViewDetailsCommandExecuting As FENSALIXCommandCancelEventHandler
#Region "Specific Events For Each Command"
    Protected Overridable Sub OnDeleteCommandExecuted(e As FENSALIXCommandEventArgs)
        RaiseEvent DeleteCommandExecuted(Me, e)
    End Sub

    Protected Overridable Sub OnNewRecordCommandExecuted(e As FENSALIXCommandEventArgs)
        RaiseEvent NewRecordCommandExecuted(Me, e)
    End Sub

    Protected Overridable Sub OnViewDetailsCommandExecuted(e As FENSALIXCommandEventArgs)
        RaiseEvent ViewDetailsCommandExecuted(Me, e)
    End Sub

    Protected Overridable Sub OnDeleteCommandExecuting(e As FENSALIXCommandCancelEventArgs)
        RaiseEvent DeleteCommandExecuting(Me, e)
    End Sub

    Protected Overridable Sub OnNewRecordCommandExecuting(e As FENSALIXCommandCancelEventArgs)
        RaiseEvent NewRecordCommandExecuting(Me, e)
    End Sub

    Protected Overridable Sub OnViewDetailsCommandExecuting(e As FENSALIXCommandCancelEventArgs)
        RaiseEvent ViewDetailsCommandExecuting(Me, e)
    End Sub

#End Region

    ''' <summary>
    ''' after a command has been executed
    ''' </summary>
    ''' <remarks>
    ''' allows a command to perform code that is common to all occasions.
    ''' Overriding code in a control should do additional processing only and call MyBase.OnCommandExecuted before serving any purpose in the subsequent event firings 
    ''' </remarks>
    Public Event CommandExecuted As FENSALIXCommandEventHandler
    Public Overridable Sub OnCommandExecuted(e As FENSALIXCommandEventArgs)
        ' The general event is raised before the command-specific one.
        RaiseEvent CommandExecuted(Me, e)
        ' Reading these properties creates the default command if none is set yet.
        If e.Command Is DeleteCommand Then
            OnDeleteCommandExecuted(e)
        ElseIf e.Command Is NewRecordCommand Then
            OnNewRecordCommandExecuted(e)
        ElseIf e.Command Is ViewDetailsCommand Then
            OnViewDetailsCommandExecuted(e)
        End If
    End Sub
    ''' <summary>
    ''' Fires before a command is executed and allows the execution of the command to be cancelled
    ''' </summary>
    ''' <remarks>
    ''' allows a command to cancel the execution of the command.
    ''' Overriding code in a control should do additional processing only and call MyBase.OnCommandExecuting before serving any purpose in the subsequent event firings 
    ''' </remarks>
    Public Event CommandExecuting As FENSALIXCommandCancelEventHandler 'Fires before a command is executed and allows the execution of the command to be cancelled
    Public Overridable Sub OnCommandExecuting(e As FENSALIXCommandCancelEventArgs)
        ' The same args object reaches both the general and the specific handlers, so a Cancel set
        ' by either is seen by the caller.
        RaiseEvent CommandExecuting(Me, e)
        If e.Command Is DeleteCommand Then
            OnDeleteCommandExecuting(e)
        ElseIf e.Command Is NewRecordCommand Then
            OnNewRecordCommandExecuting(e)
        ElseIf e.Command Is ViewDetailsCommand Then
            OnViewDetailsCommandExecuting(e)
        End If
    End Sub

    Private Sub m_cmds_CommandExecuted(sender As Object, e As FENSALIXCommandEventArgs) Handles m_cmds.CommandExecuted
        OnCommandExecuted(e)
    End Sub

    Private Sub m_cmds_CommandExecuting(sender As Object, e As FENSALIXCommandCancelEventArgs) Handles m_cmds.CommandExecuting
        OnCommandExecuting(e)
    End Sub

    Protected ReadOnly Property Commands As FENSALIXCommandList
        Get
            Return m_cmds
        End Get
    End Property
    Public Overridable Sub SetupCommands()
        m_cmds.EnsureCommandIsAdded(NewRecordCommand)
        m_cmds.EnsureCommandIsAdded(DeleteCommand)
        m_cmds.EnsureCommandIsAdded(ViewDetailsCommand)
        m_cmds.EnsureCommandIsAdded(BulkUpdatesCommand)
        m_cmds.EnsureCommandIsAdded(ViewSettingsCommand)
        m_cmds.EnsureCommandIsAdded(ExportToExcelCommand)
        m_cmds.EnsureCommandIsAdded(DefaultReportCommand)
        m_cmds.EnsureCommandIsAdded(DisplayDataSourceOptionsCommand)
        If Not ViewDetailsCommand Is Nothing Then
            ' Removing before adding keeps the handler attached once, however often SetupCommands
            ' runs.
            RemoveHandler ViewDetailsCommand.CreateDataEntryForm, AddressOf OnCreateDetailsForm
            AddHandler ViewDetailsCommand.CreateDataEntryForm, AddressOf OnCreateDetailsForm
        End If
        If Not NewRecordCommand Is Nothing Then
            RemoveHandler NewRecordCommand.CreateDataEntryForm, AddressOf OnCreateDetailsForm
            AddHandler NewRecordCommand.CreateDataEntryForm, AddressOf OnCreateDetailsForm
        End If
        ' Initialise runs after every command has been added.
        m_cmds.Initialise(DataTable, Me)
    End Sub

    Protected Sub CallSetupCommands()
        ' Events from the command list are suspended while commands are added. Finally turns them
        ' back on even when setup throws, and the exception is rethrown unchanged.
        m_cmds.SuspendEvents = True
        Try
            SetupCommands()
        Catch ex As Exception
            Throw
        Finally
            m_cmds.SuspendEvents = False
        End Try
    End Sub
#Region "Command Button"
#Region "Delete"
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property DeleteButton As Control
        Get
            Return btnDelete
        End Get
    End Property

    ''' <summary>The delete command.</summary>
    ''' <value>When set replaced the existing command with the new command</value>
    ''' <returns>Returns the command (name of the command button and the command button merged into one)</returns>
    <Category("Commands"), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>
    Public Property DeleteCommand() As FENSALIXGridDeleteCommand
        Get
            ' The delete command is created on first read and stored on the button.
            ' IsSystemCommand marks it as the default one.
            If btnDelete.Command Is Nothing Then
                Dim ndcmd As FENSALIXGridDeleteCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXGridDeleteCommand)(Me)
                ndcmd.IsSystemCommand = True
                btnDelete.Command = ndcmd
            End If
            Return DirectCast(btnDelete.Command, FENSALIXGridDeleteCommand)
        End Get
        Set(ByVal value As FENSALIXGridDeleteCommand)
            ' The list must swap out the old instance before the button takes the new one.
            m_cmds.ReplaceCommand(btnDelete.Command, value) 'this also does the dispose of the existing one.
            btnDelete.Command = value
        End Set
    End Property

#End Region
#Region "New"
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property NewRecordButton As Control
        Get
            Return btnNew
        End Get
    End Property

    ''' <summary>The new command.</summary>
    ''' <value>When set replaced the existing command with the new command</value>
    ''' <returns>Returns the command (name of the command button and the command button merged into one)</returns>
    <Category("Commands"), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>
    Public Property NewRecordCommand() As FENSALIXGridNewRecordCommand
        Get
            If btnNew.Command Is Nothing Then
                Dim ndcmd As FENSALIXGridNewRecordCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXGridNewRecordCommand)(Me)
                ndcmd.IsSystemCommand = True
                btnNew.Command = ndcmd
            End If
            ' TryCast here gives Nothing for a command of another type, whereas DeleteCommand's
            ' DirectCast throws InvalidCastException.
            Return TryCast(btnNew.Command, FENSALIXGridNewRecordCommand)
        End Get
        Set(ByVal value As FENSALIXGridNewRecordCommand)
            m_cmds.ReplaceCommand(btnNew.Command, value) 'this also does the dispose of the existing one.
            btnNew.Command = value
        End Set
    End Property
#End Region
#Region "Details"
    ''' <summary>The details command.</summary>
    ''' <value>When set replaced the existing command with the new command</value>
    ''' <returns>Returns the command (name of the command button and the command button merged into one)</returns>
    <Category("Commands"), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>
    Public Property ViewDetailsCommand() As FENSALIXGridDetailsCommand
        Get
            ' Unlike new and delete, the details command has no button and is kept in this field.
            If m_cmdDetails Is Nothing Then
                m_cmdDetails = FENSALIXObjectFactory.CreateObject(Of FENSALIXGridDetailsCommand)(Me)
                m_cmdDetails.IsSystemCommand = True
            End If
            Return m_cmdDetails
        End Get
        Set(ByVal value As FENSALIXGridDetailsCommand)
            m_cmds.ReplaceCommand(m_cmdDetails, value)
            m_cmdDetails = value
        End Set
    End Property
    Private Sub m_cmdDetails_PropertiesChanged(sender As Object, e As EventArgs) Handles m_cmdDetails.PropertiesChanged
        ' Keeps the details button column's visibility in step with the command. It runs only once
        ' the grid and its root table exist.
        If Not m_DataGrid Is Nothing AndAlso Not m_DetailsButtonColumn Is Nothing AndAlso Not m_DataGrid.RootTable Is Nothing Then
            m_DetailsButtonColumn.Visible = m_cmdDetails.GetIsVisible
        End If
    End Sub
#End Region
#Region "View Settings"
#End Region
#End Region
#End Region

End Class
