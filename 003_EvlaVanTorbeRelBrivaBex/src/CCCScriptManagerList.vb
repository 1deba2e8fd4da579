' A Windows form that lists script definitions, the queue of scripts waiting to run and a history
' of past runs, each in its own grid on a tab control. On load, each grid first gets its commands
' and buttons, then its table, created through the object factory, is bound through a data view
' that picks the columns, sort order, filters and formatting. A label shows whether task and
' script processing is paused, and it is refreshed when the pause/resume child form closes.
' Switching tabs reloads the grid on the newly selected page, using the same refresh commands that
' its buttons hold.
Imports EvlaVan.TorbeRel.VallaDor
Public Class CCCScriptManagerList
    Inherits CCCbaseForm

    ''' <summary>
    ''' Comma-separated status IDs (3 and 4) in the form the in-list filter expects; history rows
    ''' whose StatusID is in this list get red status text.
    ''' </summary>
    Protected ReadOnly Property TaskStatusErrorList() As String
        Get
            Return String.Format("{0},{1}", 3, 4)
        End Get
    End Property

#Region "Form Event Handlers"

    ''' <summary>
    ''' Each grid's commands are wired before its data is bound, and the paused label is set last,
    ''' after every grid is loaded.
    ''' </summary>
    Protected Overrides Sub OnLoadSafe(ByVal e As EventArgs)
        MyBase.OnLoadSafe(e)
        SetupScriptDefinitionGridCommands()
        LoadScriptDefinitionGrid()

        SetupQueuedScriptsGridCommands()
        LoadQueuedScriptsGrid()

        SetupQueuedScriptsHistoryGridCommands()
        LoadScriptHistoryGrid()

        SetProcessingPausedLabel()

    End Sub

    ''' <summary>
    ''' Sets the processing paused label only if some processing is paused.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetProcessingPausedLabel()
        ' Skipped in the designer so that no paused-services lookup runs there.
        If Not CCCEnvironmentLibrary.IsDesignTime() Then
            lblProcessingPaused.Text = CCC_ServicePausedDataTable.GetPausedServicesText(New ServiceType() {ServiceType.TasksAndScripts})
        End If
    End Sub

    Protected Overrides Sub OnChildFormClosed(ByVal sender As Object, ByVal e As CCCFormClosedEventArgs)
        MyBase.OnChildFormClosed(sender, e)
        ' The child form is matched by its opening token string, so the label is reread only after
        ' the pause/resume form closes, since only that form changes the paused state.
        If e.FormOpeningToken = "CCCPauseResumeSendingMessagesForm" Then
            SetProcessingPausedLabel()
        End If
    End Sub

    Public Overrides Sub ThrowExceptionIfFormShouldNotBeOpened()
        ' The feature check runs before the base class checks, so a disabled feature is reported
        ' first.
        If Not CCCFeatures.IsTasksFeatureEnabled Then
            Throw New CCCBusinessException(String.Format("The Scheduling and Triggering feature of this product is not currently enabled (it may not be licenced for use)."))
        End If
        MyBase.ThrowExceptionIfFormShouldNotBeOpened()
    End Sub

#End Region

#Region "Script Definitions Grid Methods"

    Protected Overridable Sub LoadScriptDefinitionGrid()
        ' The factory receives this form, and the grid receives both the table and the view that
        ' shapes it.
        Dim table As CCC_Task_ScriptDefinitionDataTable = CCCObjectFactory.CreateObject(Of CCC_Task_ScriptDefinitionDataTable)(Me)
        Dim datasource As CCCDataViewDataSet = GetScriptDefinitionView(table)
        grdScripts.SetDataSource(table, datasource)
    End Sub

    Protected Overridable Function GetScriptDefinitionView(ByVal table As CCC_Task_ScriptDefinitionDataTable) As CCCDataViewDataSet
        ' Unlike the other two grids, this view starts from the default view and adds every column
        ' of the table.
        Dim returnvalue As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataViewDefault(table)
        returnvalue.Columns.AddAllColumns(False, False)
        Return returnvalue
    End Function

    Protected Overridable Sub SetupScriptDefinitionGridCommands()
        ' Adding new scripts is allowed only when the advanced tasks feature is on; delete stays
        ' available either way.
        grdScripts.NewRecordCommand.IsEnabled = CCCFeatures.IsAdvancedTasksFeatureEnabled
        grdScripts.DeleteCommand = CCCObjectFactory.CreateObject(Of CCCScriptDeleteCommand)(Me)

        ' One command instance is given both to the 96x32 button and to the grid's command list,
        ' so the button and the grid act through the same object.
        Dim executeCommand As CCCScriptManager_Script_ExecuteCommand = CCCObjectFactory.CreateObject(Of CCCScriptManager_Script_ExecuteCommand)()
        Dim executeButton As CCCCommandButton = New CCCCommandButton()
        executeButton.Size = New System.Drawing.Size(96, 32)
        executeButton.Command = executeCommand
        grdScripts.GetCommands(False).EnsureCommandIsAdded(executeCommand)

        grdScripts.AddCustomButtons(New System.Windows.Forms.Control() {executeButton})
        ' The queue grid's delete action is a cancel-script command, assigned here rather than in
        ' the queue grid setup.
        grdScriptQueue.DeleteCommand = CCCObjectFactory.CreateObject(Of CCCCancelScriptCommand)()
    End Sub

#End Region

#Region "Script History Grid Methods"

    Protected Overridable Sub LoadScriptHistoryGrid()
        Dim table As CCC_Task_QueuedScriptHistoryDataTable = CCCObjectFactory.CreateObject(Of CCC_Task_QueuedScriptHistoryDataTable)(Me)
        Dim datasource As CCCDataViewDataSet = GetScriptHistoryView(table)
        grdScriptHistory.SetDataSource(table, datasource)
    End Sub

    Protected Overridable Function GetScriptHistoryView(ByVal table As CCC_Task_QueuedScriptHistoryDataTable) As CCCDataViewDataSet
        Dim returnvalue As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(table)
        returnvalue.Columns.AddPKColumns()
        ' StatusID is selected because the red-status rule below filters on it.
        returnvalue.Columns.EnsureColumnsAreSelected(False, False, table.StatusIDColumn)
        returnvalue.Columns.EnsureColumnsAreSelected(True, False, table.ScriptNameColumn, table.ScriptTypeColumn, table.StartDateColumn, table.EndDateColumn, table.DurationColumn, _
                                                    table.StatusColumn, table.InfoTextColumn, table.ErrorTextColumn, table.CreatedByColumn)

        ' Newest end date first, with ties ordered by script name.
        returnvalue.SortOrders.SetColumnSortOrder(SortDirection.Descending, table.EndDateColumn)
        returnvalue.SortOrders.SetColumnSortOrder(SortDirection.Ascending, table.ScriptNameColumn)

        '' Only show scripts from the past month - there is also a way for user to change that date or remove it all together, but I don't want to lose the value of the
        '' data from before then when they forget they set the date to a different way.
        returnvalue.Filters.AddRow(LogicAndOr.[And], table.EndDateColumn, FilterOperator.OperatorGreaterThanOrEquals, CCCDateTimeLibrary.Now.AddMonths(-1), True)

        ' A separate view over the same table serves only as the match rule for the colour format;
        ' it is not the grid's data.
        Dim colorCriteriaFilters As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(table)
        colorCriteriaFilters.Filters.SetColumnFilter(table.StatusIDColumn, TaskStatusErrorList, FilterOperator.OperatorInList)
        ' Rows matching the criteria view get red coloring on the Status column only.
        returnvalue.Formats.AddRow(System.Drawing.Color.Empty, Color.Red, False, False, False, colorCriteriaFilters, table.StatusColumn)

        Return returnvalue
    End Function

#End Region

#Region "Script History Grid Event Handlers"

    Protected Overridable Sub OnGridScriptHistoryFormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles grdScriptHistory.FormattingRow
        ' The history grid's "Duration" cell is formatted as a time duration each time a row is
        ' formatted.
        CCCJanusGridExLibrary.OnGridFormattingRow_FormatTimeDuration("Duration", e)
    End Sub

#End Region

#Region "Queued Scripts Grid Methods"

    Protected Overridable Sub LoadQueuedScriptsGrid()
        Dim table As CCC_Task_QueuedScriptDataTable = CCCObjectFactory.CreateObject(Of CCC_Task_QueuedScriptDataTable)(Me)
        Dim datasource As CCCDataViewDataSet = GetQueuedScriptsView(table)
        grdScriptQueue.SetDataSource(table, datasource)
    End Sub

    Protected Overridable Function GetQueuedScriptsView(ByVal table As CCC_Task_QueuedScriptDataTable) As CCCDataViewDataSet
        Dim returnvalue As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(table)
        returnvalue.Columns.AddPKColumns()
        returnvalue.Columns.EnsureColumnsAreSelected(True, False, table.ScriptNameColumn, table.StatusColumn, table.ScriptColumn, table.CreatedDateColumn, table.CreatedByColumn)

        ' Oldest queued scripts first, and scripts queued at the same time are ordered by name.
        returnvalue.SortOrders.SetColumnsSortOrder(SortDirection.Ascending, table.CreatedDateColumn, table.ScriptNameColumn)
        returnvalue.Columns.EnsureColumnIsSelected(True, False, table.CreatedByColumn)
        Return returnvalue
    End Function

    Protected Overridable Sub OnGridQueuedScriptFormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles grdScriptQueue.FormattingRow
        ' The grid row wraps a DataRowView, and its underlying Row is the typed queued-script row;
        ' any other kind of row makes this cast throw.
        Dim row As CCC_Task_QueuedScriptRow = CType(CType(e.Row.DataRow, System.Data.DataRowView).Row, CCC_Task_QueuedScriptRow)
        Dim descriptionColumnName As String = row.Table.RowDescriptionColumn.ColumnName
        Dim pkeyColumnName As String = row.Table.RowPrimaryKeyValueColumn.ColumnName

        ' Both column names come from the row's table and must be non-blank before any cell is
        ' looked up by name.
        CCCCheck.CheckNotBlank(descriptionColumnName, "Row Description")
        CCCCheck.CheckNotBlank(pkeyColumnName, "Row Primary Key Value")

        ' The Contains check skips columns that are not part of the grid layout, so looking up a
        ' cell by name cannot fail.
        If e.Row.Table.Columns.Contains(descriptionColumnName) AndAlso CCCBlankLibrary.IsBlank(e.Row.Cells(descriptionColumnName).Value) Then
            '' The 'underlying op' may be blank.  We want this to appear gray so it isn't confused with a real value 
            ''  For example, if the script "Rebooted Server" has an OpName of "", if the description is shown as blank, it will appear like it was not set at all.
            e.Row.Cells(descriptionColumnName).Text = "n/a"
            ' A new style object is made for each cell, so the gray colour stays on that one cell.
            Dim blankStyle As New Janus.Windows.GridEX.GridEXFormatStyle()
            blankStyle.ForeColor = System.Drawing.SystemColors.GrayText
            e.Row.Cells(descriptionColumnName).FormatStyle = blankStyle
        End If
        ' Blank primary key values get the same "n/a" and gray treatment as blank descriptions.
        If e.Row.Table.Columns.Contains(pkeyColumnName) AndAlso CCCBlankLibrary.IsBlank(e.Row.Cells(pkeyColumnName).Value) Then
            '' The 'underlying op pkey' may be blank.  We want this to appear gray so it isn't confused with a real value. 
            e.Row.Cells(pkeyColumnName).Text = "n/a"
            Dim blankStyle As New Janus.Windows.GridEX.GridEXFormatStyle()
            blankStyle.ForeColor = System.Drawing.SystemColors.GrayText
            e.Row.Cells(pkeyColumnName).FormatStyle = blankStyle
        End If
    End Sub


    ''' <summary>
    ''' The refresh and pause/resume commands are each given to a button on the form and added to
    ''' the queue grid's command list; the pause/resume command also receives this form from the
    ''' factory.
    ''' </summary>
    Protected Overridable Sub SetupQueuedScriptsGridCommands()
        Dim refreshCommand As CCCGridRefreshCommand = CCCObjectFactory.CreateObject(Of CCCGridRefreshCommand)()
        Me.btnRefreshCommand.Command = refreshCommand
        grdScriptQueue.GetCommands(False).EnsureCommandIsAdded(refreshCommand)

        Dim pauseResumeCommand As CCCPauseResumeServiceCommand = CCCObjectFactory.CreateObject(Of CCCPauseResumeServiceCommand)(Me)
        Me.btnPauseResumeProcessingScripts.Command = pauseResumeCommand
        grdScriptQueue.GetCommands(False).EnsureCommandIsAdded(pauseResumeCommand)

        ' The two buttons are placed among the queue grid's own buttons.
        grdScriptQueue.AddCustomButtons(New System.Windows.Forms.Control() {btnRefreshCommand, btnPauseResumeProcessingScripts})
    End Sub

#End Region

#Region "Queued Scripts History Grid Methods"

    ''' <summary>
    ''' The history grid gets only a refresh command, on its own button, registered with the grid as
    ''' the queue grid's refresh command is.
    ''' </summary>
    Protected Overridable Sub SetupQueuedScriptsHistoryGridCommands()
        Dim refreshHistoryCommand As CCCGridRefreshCommand = CCCObjectFactory.CreateObject(Of CCCGridRefreshCommand)()
        btnRefreshHistory.Command = refreshHistoryCommand
        grdScriptHistory.GetCommands(False).EnsureCommandIsAdded(refreshHistoryCommand)

        grdScriptHistory.AddCustomButtons(New System.Windows.Forms.Control() {btnRefreshHistory})
    End Sub

#End Region

#Region "Tab Event Handlers"

    Private Sub CccTab1_SelectedTabChanged(sender As Object, e As Janus.Windows.UI.Tab.TabEventArgs) Handles CccTab1.SelectedTabChanged
        ' Tab changes raised before the form is created are ignored, so no refresh runs during
        ' startup.
        If Me.Created Then
            If e.Page Is pagScriptQueue Then
                ' The command is read back from the button; if it is not a grid refresh command,
                ' TryCast yields Nothing and no refresh runs.
                Dim refreshCommand As CCCGridRefreshCommand = TryCast(Me.btnRefreshCommand.Command, CCCGridRefreshCommand)
                If refreshCommand IsNot Nothing Then
                    refreshCommand.Execute(Me)
                End If
            ElseIf e.Page Is pagScriptHistory Then
                Dim refreshCommand As CCCGridRefreshCommand = TryCast(Me.btnRefreshHistory.Command, CCCGridRefreshCommand)
                If refreshCommand IsNot Nothing Then
                    refreshCommand.Execute(Me)
                End If
            ElseIf e.Page Is pagScripts Then
                ' The definitions grid has no refresh command, so its list is reloaded directly.
                Me.grdScripts.ReloadListToShowChangedData()
            End If
        End If
    End Sub


#End Region


End Class
