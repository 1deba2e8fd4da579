' Provides the bulk-update dialog: the user picks data columns and the values to write into them,
' then applies them to the rows of the calling grid or to a data source, saves and reloads update
' definitions, or runs saved update-plus-filter pairs. Initialise must run before the form loads,
' because OnLoadSafe reads the permission flags and the table that it stores. The columns grid is
' bound straight to the action definition's column table, so grid edits become the definition that
' Apply validates, test-runs, confirms and executes inside a transaction scope. A successful
' update or a rollback makes OnClosed ask the calling grid to reload.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXActionDataUpdatesForm
    Inherits CCCbaseForm


    ''' <summary>
    ''' Shared by every instance of the form, so each call to Initialise on any instance overwrites
    ''' it with that call's view.
    ''' </summary>
    Private Shared m_viewOriginal As FENSALIXDataViewDataSet
    ''' <summary>
    ''' The action whose ActionDefinition the columns grid edits; Apply, Save and Load all work
    ''' through it.
    ''' </summary>
    Private m_DataUpdateAction As FENSALIXDataUpdateAction
    Private m_view As FENSALIXDataViewDataSet
    Private m_table As FENSALIXDataTable
    Private m_DataListCalledFrom As ICCCDataGrid
    ''' <summary>
    ''' Set after a successful update. OnClosed reads it to decide whether the calling grid must
    ''' reload.
    ''' </summary>
    Private m_HasUpdatedData As Boolean = False
    ''' <summary>
    ''' Taken from the view in Initialise, then passed to the save dialog and offered as the extra
    ''' help context.
    ''' </summary>
    Private m_DataSourceID As Nullable(Of Guid)
    Private m_strContextName As String
    ''' <summary>
    ''' These flags are only stored by Initialise; HideShowControls applies them when the form
    ''' loads, so setting them after load has no effect on the tabs and buttons.
    ''' </summary>
    Private m_blnAllowSavingLoadActions As Boolean
    Private m_blnAllowUndos As Boolean
    Private m_blnAllowNewActions As Boolean
    Private m_blnAllowActionsToBeApplied As Boolean
    Private m_blnAllowSavedFilteredActions As Boolean
    Private m_blnSaveActionOnClose As Boolean
    Private m_InMemoryUpdatesOnly As Boolean

    Public ReadOnly Property DataUpdateAction As FENSALIXDataUpdateAction
        Get
            Return m_DataUpdateAction
        End Get
    End Property

    Public ReadOnly Property BulkUpdateDataSourceID() As Nullable(Of Guid)
        Get
            Return m_DataSourceID
        End Get
    End Property

    '*********************************************************************
    ' The respective action(s) is/are defined here.  They should be the 
    ' definitions of the action(s) that the user wants to perform.
    ' IMPORTANT: This is should be a copy of the in-memory grid data for 
    ' columns to update. 
    ' This is so as not to impact on any other processes that may need the 
    ' original data sent in
    '*********************************************************************

    Public Sub Initialise(ByVal DataListCalledFrom As ICCCDataGrid, ByVal DataUpdateAction As FENSALIXDataUpdateAction, ByVal table As FENSALIXDataTable, ByVal view As FENSALIXDataViewDataSet, ByVal ContextName As String, ByVal AllowNewActions As Boolean, ByVal AllowActionsToBeApplied As Boolean, ByVal AllowSavedFilteredActions As Boolean, ByVal AllowSavingLoadingActions As Boolean, ByVal AllowUndos As Boolean, ByVal SaveActionOnClose As Boolean)
        ' Reads view.View before anything else, so a view of Nothing fails here before any field
        ' is set.
        m_DataSourceID = view.View.DataSourceID
        m_viewOriginal = view
        m_strContextName = ContextName
        m_DataUpdateAction = DataUpdateAction
        Me.m_table = table
        Me.m_view = view
        Me.m_DataListCalledFrom = DataListCalledFrom
        m_blnAllowSavingLoadActions = AllowSavingLoadingActions
        m_blnAllowUndos = AllowUndos
        m_blnAllowNewActions = AllowNewActions
        m_blnAllowActionsToBeApplied = AllowActionsToBeApplied
        m_blnAllowSavedFilteredActions = AllowSavedFilteredActions
        m_blnSaveActionOnClose = SaveActionOnClose

        ' Runs only after m_DataListCalledFrom has been stored, because the label text depends on
        ' whether a calling grid exists.
        SetLabelToRowCount()

        ' Set the datasource for the Grid
        ' The grid's lost design-time layout showed the column to update first (Apply reads it from the first cell), then its value.
        If GridUpdateColumns.RootTable.Columns.Count = 0 Then
            For Each ColumnName As String In {"DBColumnName", "ValueExpressionType", "ValueExpression"}
                GridUpdateColumns.RootTable.Columns.Add(ColumnName)
            Next
        End If
        ' The grid edits the definition's own column table rather than a copy, so rows added,
        ' edited or removed here are exactly what Apply, Save and SetupSavedActionsGrid later read
        ' through ActionDataUpdateDataSet.
        GridUpdateColumns.SetDataBinding(m_DataUpdateAction.ActionDefinition.FENSALIX_ActionDataUpdateColumn, "")
        ' Turned on after the binding, on the same table the grid now shows.
        m_DataUpdateAction.ActionDefinition.FENSALIX_ActionDataUpdateColumn.AllowAutoUpdateColumns = True

        ' Set the caption from the calling Grid, or from the data source
        If m_DataListCalledFrom IsNot Nothing Then
            ' An empty caption from the calling grid falls back to the table's data source name;
            ' for example, a caption of "Orders" gives the title "Bulk Update (Orders)".
            If m_DataListCalledFrom.GetDataCaption.Length > 0 Then
                Me.Text = String.Format("Bulk Update ({0})", m_DataListCalledFrom.GetDataCaption)
            Else
                Me.Text = String.Format("Bulk Update ({0})", m_table.DataSourceName)
            End If
        Else
            ' If the correct form cannot be set by the above section
            Me.Text = String.Format("Bulk Update ({0})", m_table.DataSourceName)
        End If

        ' Set from the same ActionDefinition that ActionDataUpdateDataSet returns, and exposed as
        ' EditableCopyOfView.
        m_viewEditableCopy = DataUpdateAction.ActionDefinition
        ' If any of the columns on the Grid cannot be edited (are not audit columns) then
        ' add to a list to disable for selection here
        Dim lstNonAuditColumns As New List(Of String)(FENSALIXDataSetLibrary.AuditColumnNames)
        Dim objFENSALIXAvailableColumnList As ICCCAvailableColumnList = m_view.GetAvailableColumnList
        For Each objColumn As ICCCAvailableColumn In objFENSALIXAvailableColumnList.GetAllColumns()
            If Not objColumn.IsEditable Then
                lstNonAuditColumns.Add(objColumn.ColumnName)
            End If
        Next

        'Set up the 'DBColumnName' custom editor 
        Dim objAvailableColumns As FENSALIXGridColumnCustomEditorAvailableColumns = FENSALIXObjectFactory.CreateObject(Of FENSALIXGridColumnCustomEditorAvailableColumns)(Me)
        ' The editor offers the view's columns in Editable permission mode and holds back those in
        ' lstNonAuditColumns.
        objAvailableColumns.Initialise(GridUpdateColumns, "DBColumnName", m_view, lstNonAuditColumns, AvailableColumnPermissionMode.Editable, False)
        ' The editor objects made here are added to the base form's ItemsToDispose list, as the
        ' two editors further down are.
        ItemsToDispose.Add(objAvailableColumns)

        ' Add a Column to the 'Columns to Update' as this based on the Grid columns.  
        ' The new column is based on the Grid Column
        If DataListCalledFrom IsNot Nothing AndAlso DataListCalledFrom.SelectedColumn IsNot Nothing Then
            ' Only a bound data column selected in the calling grid is pre-added; any other
            ' selected column is ignored. The CType requires SelectedColumn to be a
            ' FENSALIXDataColumn.
            If CType(DataListCalledFrom.SelectedColumn, FENSALIXDataColumn).ColumnType = ColumnType.DBColumn Then
                ' The new row gets its defaults in the same three steps, auto, linked and custom,
                ' that GridUpdateColumns_AddingRecord uses for rows the user adds. It starts as an
                ' empty hard-coded value with ValueIsNull unset.
                Dim drColumnsToUpdate As FENSALIX_ActionDataUpdateColumnRow = TryCast(GridUpdateColumns.DataSource, FENSALIX_ActionDataUpdateColumnDataTable).NewRow
                ' The selected column's ToString text becomes the column name, which the first
                ' grid cell must later match in Apply.
                drColumnsToUpdate.DBColumnName = DataListCalledFrom.SelectedColumn.ToString
                drColumnsToUpdate.ValueExpression = ""
                drColumnsToUpdate.ValueExpressionType = ColumnType.HardCodedValue
                drColumnsToUpdate.ValueIsNull = Nothing
                drColumnsToUpdate.Table.AutoDefaultValues(drColumnsToUpdate)
                drColumnsToUpdate.Table.SetLinkedColumnValuesFromDataSet(drColumnsToUpdate)
                drColumnsToUpdate.Table.CustomDefaultValues(drColumnsToUpdate)
                ' AddRow puts the row into the bound table, so it shows in the grid as the first
                ' column to update.
                drColumnsToUpdate.Table.AddRow(drColumnsToUpdate)
            End If
        End If

        ' Get the expression editor 'viewsettings' custom editor ...
        Dim vsCustomEditor As FENSALIXGridColumnCustomEditorViewSettings = FENSALIXObjectFactory.CreateObject(Of FENSALIXGridColumnCustomEditorViewSettings)(Me)

        Dim blnAllowValueExpressionParameters As Boolean

        ' The same answer decides both whether the value editor allows parameters and whether the
        ' type editor does, below.
        If Me.m_DataUpdateAction.GetInMemoryUpdatesOnly(table) Then
            ' If working in-memory as for a grid then param values don't
            ' apply as nothing is stored
            blnAllowValueExpressionParameters = False
        Else
            blnAllowValueExpressionParameters = True
        End If

        ' Initialize the 'ValueExpression' custom editor ...
        vsCustomEditor.Initialise(GridUpdateColumns, "ValueExpression", "ValueExpressionType", "", "DBColumnName", m_view.GetAvailableColumnList, blnAllowValueExpressionParameters, m_view)
        ItemsToDispose.Add(vsCustomEditor)

        ' The value's kind is shown and picked by its caption, as in the View Settings filter grid.
        Dim typeCustomEditor As FENSALIXGridColumnCustomEditorExpressionType = FENSALIXObjectFactory.CreateObject(Of FENSALIXGridColumnCustomEditorExpressionType)(Me)
        typeCustomEditor.Initialise(GridUpdateColumns, "ValueExpressionType", "", blnAllowValueExpressionParameters)
        ItemsToDispose.Add(typeCustomEditor)

        ' The label colour follows the background's lightness: L below 0.5 (for example 0.2, a
        ' dark theme) gives HotPink for contrast, and anything from 0.5 up gives DarkMagenta.
        Dim clrBackground As CCCHSLColour = CCCHSLColour.RGB_to_HSL(BrivaBexStandardAppearanceLibrary.ControlBackgroundColour)

        If clrBackground.L < 0.5 Then
            lblSystemFilter.ForeColor = Color.HotPink
        Else
            lblSystemFilter.ForeColor = Color.DarkMagenta
        End If

        ' The validation option exists only when the form is opened from a grid. It is enabled
        ' only for users with the override permission; for them the explanatory text is put ahead
        ' of the permission note.
        If Me.m_DataListCalledFrom IsNot Nothing Then
            chkIncludeValidationTooltip.Tooltip = "NOTE: The user must have the 'Bulk Update Validation Override' permission to be able to use this option"
            If FENSALIXBrokenRulesList.GetDoesUserHaveOverrideStrictPermissions(Nothing) Then
                chkIncludeValidationTooltip.Tooltip = "If un-ticked, then applying the Update will NOT run any system or user defined validation rules. " & vbCrLf &
                    "NOTE: Not using the validation rules is better for performance." & vbCrLf &
                    chkIncludeValidationTooltip.Tooltip
                chkIncludeValidation.Enabled = True
            Else
                chkIncludeValidation.Enabled = False
            End If
        Else
            chkIncludeValidation.Visible = False
            chkIncludeValidationTooltip.Visible = False
        End If

        ' In-memory updates write no Action Log entry, so the comments box is disabled; otherwise
        ' its text becomes the transaction's log comments in Apply.
        If Me.m_DataUpdateAction.GetInMemoryUpdatesOnly(Me.m_table) Then
            Me.txtComments.Enabled = False
            Me.txtCommentsFensalixTooltip.Tooltip = "The Bulk Updates will just make changes on the In-memory data held in the Grid. The many Bulk Updates that you can do will NOT be added to the 'Action Log' Data Source so no comments can be recorded. "
        Else
            Me.txtComments.Enabled = True
            Me.txtCommentsFensalixTooltip.Tooltip = "The Bulk Updates will have changes updated directly to the database. Each separate Bulk Update will also be recorded in the 'Action Log' Data Source with these comments. "
        End If
        ' Hides the row-choice group when there is no calling grid, so this must follow every use
        ' of the grid's layout above.
        Me.SetupRowCountOptions()

        ' Sets the button images, the Apply button's standard appearance and the form icon.
        btnApply.Image = BrivaBexResourcesLibrary.BulkUpdateAction
        BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(Me.btnApply)
        btnApplySavedFilteredUpdate.Image = BrivaBexResourcesLibrary.BulkUpdatesAction
        FENSALIXFormLibrary.SetFormIcon(Me, BrivaBexResourcesLibrary.BulkUpdate)

    End Sub


    ''' <summary>
    ''' Shadows the base method and can be overridden. When the new right-hand command layout is on,
    ''' it swaps the OK and Cancel positions if OK is to the left; for example OK at X=100 and
    ''' Cancel at X=200 end up with OK at 200 and Cancel at 100. If either button cannot be found by
    ''' name, nothing changes.
    ''' </summary>
    Protected Shadows Overridable Sub SwitchOKCancelIfNeeded()
        If BrivaBexStandardAppearanceLibrary.UseNewStyleRHSForCommands Then
            Dim btnOK As Janus.Windows.EditControls.UIButton = FENSALIXFormLibrary.FindControl(Of Janus.Windows.EditControls.UIButton)(Me, "btnOK")
            Dim btnCancel As Janus.Windows.EditControls.UIButton = FENSALIXFormLibrary.FindControl(Of Janus.Windows.EditControls.UIButton)(Me, "btnCancel")
            If btnOK IsNot Nothing AndAlso btnCancel IsNot Nothing Then
                If btnOK.Location.X < btnCancel.Location.X Then
                    ' No swap when OK is hidden and Cancel is visible, so a lone visible Cancel,
                    ' which is the case when applying is allowed, keeps its place.
                    If btnOK.Visible OrElse Not btnCancel.Visible Then
                        Dim pntLocation As Point = btnOK.Location
                        btnOK.Location = btnCancel.Location
                        btnCancel.Location = pntLocation
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the row-count label, which reads optAllRows.Checked to choose between the
    ''' visible-record count and the selected-row count.
    ''' </summary>
    Private Sub optSelectedRows_CheckedChanged(sender As Object, e As EventArgs) Handles optSelectedRows.CheckedChanged
        SetLabelToRowCount()
    End Sub

    ''' <summary>
    ''' With a calling grid, the two options show its current counts. Without one, the group is
    ''' hidden and the columns grid grows upward into its space; for example a group at Top 10 and a
    ''' grid at Top 60 with Height 200 leave the grid at Top 10 with Height 250.
    ''' </summary>
    Private Sub SetupRowCountOptions()
        If m_DataListCalledFrom IsNot Nothing Then
            optAllRows.Text = "All Visible Rows: " & m_DataListCalledFrom.RecordCount
            optSelectedRows.Text = "Selected Rows: " & m_DataListCalledFrom.SelectedRows.Count

        Else
            grpRowsToUpdate.Visible = False
            grpRowsToUpdateFensalixTooltip.Visible = False
            ' Height must change before Top, since the added amount is the distance measured from
            ' the grid's old Top.
            GridUpdateColumns.Height += GridUpdateColumns.Top - grpRowsToUpdate.Top
            GridUpdateColumns.Top = grpRowsToUpdate.Top
        End If
    End Sub

    Private m_viewEditableCopy As FENSALIXActionDataUpdateDataSet

    Public ReadOnly Property EditableCopyOfView() As FENSALIXActionDataUpdateDataSet
        Get
            Return m_viewEditableCopy
        End Get
    End Property

    Public ReadOnly Property GetTable() As FENSALIXDataTable
        Get
            Return m_table
        End Get
    End Property


    ''' <summary>
    ''' Runs after Initialise, so m_table and the permission flags are already set when the saved
    ''' filtered grid loads and the tabs are shown or hidden.
    ''' </summary>
    Protected Overrides Sub OnLoadSafe(e As EventArgs)
        MyBase.OnLoadSafe(e)
        LoadSavedFilteredUpdateGrid()
        HideShowControls()
    End Sub

    ''' <summary>
    ''' Returns Nothing when there is no calling grid and an empty array when the calling view has
    ''' no main view row. Otherwise it returns the filter rows that are not user editable and belong
    ''' to that main view's DataViewID.
    ''' </summary>
    Private ReadOnly Property GetSystemFilterRows() As FENSALIX_DataView_FilterExpressionRow()
        Get
            Dim drSystemFilter As DataRow() = Nothing
            If m_DataListCalledFrom IsNot Nothing Then
                Dim drView As FENSALIX_DataViewRow = Me.m_DataListCalledFrom.DataView.GetMainDataViewRow
                Dim nullID As New Nullable(Of Guid)
                If drView IsNot Nothing Then
                    nullID = drView.DataViewID
                End If
                If nullID.HasValue Then
                    With Me.m_DataListCalledFrom.DataView.Filters
                        ' Builds a DataTable.Select expression from the typed column names,
                        ' matching a user-editable flag of 0 and the view ID as a quoted GUID
                        ' string.
                        drSystemFilter = .Select(.IsUserEditableColumn.ColumnName & " = 0 AND " & .DataViewIDColumn.ColumnName & "= '" & nullID.Value.ToString & "'")
                    End With
                Else
                    drSystemFilter = New FENSALIX_DataView_FilterExpressionRow() {}
                End If
            End If
            Return drSystemFilter
        End Get
    End Property
    ''' <summary>
    ''' Shares lblSystemFilter with the row-count text; which text shows depends on the last tab
    ''' selected. A Nothing or empty result clears the label.
    ''' </summary>
    Private Sub SetLabelToSystemFilter()
        Dim drSystemFilter As FENSALIX_DataView_FilterExpressionRow() = Me.GetSystemFilterRows
        If drSystemFilter IsNot Nothing AndAlso drSystemFilter.Length > 0 Then
            Me.lblSystemFilter.Text = "System Filters: "
            ' The comma-separated description of the system filters is added after the prefix.
            Me.lblSystemFilter.Text &= Me.m_DataListCalledFrom.DataView.GetFilterDescription(drSystemFilter, True, ", ")
        Else
            Me.lblSystemFilter.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Also sets the Apply tooltip to say whether all filtered rows or only the selected rows will
    ''' be changed. The count is read at the moment of the call and is not kept current afterwards.
    ''' </summary>
    Private Sub SetLabelToRowCount()

        If m_DataListCalledFrom IsNot Nothing Then
            If optAllRows.Checked = True Then
                btnApply.ToolTipText = "Update the filtered data according to the 'Columns to Update' specified."
                lblSystemFilter.Text = "Number of Rows to be Updated: " & Me.m_DataListCalledFrom.RecordCount
            Else
                btnApply.ToolTipText = "Update only the selected rows in the Grid according to the 'Columns to Update' specified."
                lblSystemFilter.Text = "Number of Rows to be Updated: " & Me.m_DataListCalledFrom.SelectedRows.Count
            End If
        Else
            lblSystemFilter.Text = ""
        End If
    End Sub

    Private Sub SetLabelToBlank()
        lblSystemFilter.Text = ""
    End Sub

    ''' <summary>
    ''' OK is the opposite of Apply: when applying is not allowed, OK is shown and opens the save
    ''' dialog instead; when it is allowed, Cancel is renamed Close.
    ''' </summary>
    Private Sub HideShowControls()
        pagHistoryAndUndo.TabVisible = m_blnAllowUndos
        pagSavedUpdates.TabVisible = m_blnAllowSavingLoadActions
        pagColumns.TabVisible = m_blnAllowNewActions
        pagSavedFilteredUpdateDefinitions.TabVisible = m_blnAllowSavedFilteredActions
        btnApply.Visible = m_blnAllowActionsToBeApplied
        btnOK.Visible = Not m_blnAllowActionsToBeApplied

        If m_blnAllowActionsToBeApplied Then
            btnCancel.Text = "&Close"
        End If
        ' Runs after the visibility changes because the swap decision depends on which of OK and
        ' Cancel are visible.
        SwitchOKCancelIfNeeded()
    End Sub

    ''' <summary>
    ''' Opens the save dialog without saving or closing anything here. Closing after a save happens
    ''' in the OnActionSaved handler when m_blnSaveActionOnClose is set.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        m_frmFENSALIXActionDataUpdatesSave = New FENSALIXActionDataUpdatesFormSave(Me, Me.m_DataSourceID)
        FENSALIXFormOpener.OpenFormModal(m_frmFENSALIXActionDataUpdatesSave, Me)
    End Sub

    ''' <summary>
    ''' The calling grid reloads if this form changed data or if a rollback happened on the history
    ''' page. Without a calling grid nothing is refreshed.
    ''' </summary>
    Protected Overrides Sub OnClosed(e As EventArgs)
        If m_HasUpdatedData OrElse FensalixBulkUpdateHistoryAndUndo.HasRollbackOccurred Then
            If m_DataListCalledFrom IsNot Nothing Then
                m_DataListCalledFrom.ReloadListToShowChangedData()
            End If
        End If
        MyBase.OnClosed(e)
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Public ReadOnly Property ActionDataUpdateDataSet() As FENSALIXActionDataUpdateDataSet
        Get
            Return Me.m_DataUpdateAction.ActionDefinition
        End Get
    End Property

    ''' <summary>
    ''' The shared label is cleared first, then the newly selected page fills it or loads its own
    ''' content. The history page is reinitialised each time it is selected.
    ''' </summary>
    Private Sub tabs_SelectedTabChanged(ByVal sender As Object, ByVal e As Janus.Windows.UI.Tab.TabEventArgs) Handles tabs.SelectedTabChanged
        SetLabelToBlank()
        If e.Page Is pagHistoryAndUndo Then
            FensalixBulkUpdateHistoryAndUndo.InitialiseBulkUpdateHistoryAndUndo(m_strContextName, Me.m_table.DataSourceID)
        ElseIf e.Page Is pagSavedUpdates Then
            SetupSavedActionsGrid()
        ElseIf e.Page Is pagSavedFilteredUpdateDefinitions Then
            SetLabelToSystemFilter()
        ElseIf e.Page Is pagColumns Then
            SetLabelToRowCount()
        End If
    End Sub

    ''' <summary>
    ''' Adds the bulk-update data source as extra help context, or Nothing when the view gave no ID.
    ''' </summary>
    Public Overrides Function GetHelpAdditionalContextDataSourceIDs() As IEnumerable(Of Guid)
        If BulkUpdateDataSourceID.HasValue Then
            Return {BulkUpdateDataSourceID.Value}
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Runs in this order: check that columns are present, drop definition rows no longer in the
    ''' grid, validate the definition, count rows with a test run, ask the user, run validation
    ''' rules, then execute inside a transaction scope.
    ''' </summary>
    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        Dim blnExists As Boolean = False
        Dim lstColumnsToDelete As New List(Of FENSALIX_ActionDataUpdateColumnRow)

        ' A grid with one row or fewer is treated as having no column to update, and the check
        ' happens before anything else runs.
        If GridUpdateColumns.RowCount <= 1 Then
            FENSALIXMessagePresentation.ShowMessage("You must select at least one column to update.", "Invalid Update", Me, btnApply, MessageIconType.ErrorMessage)
            Exit Sub
        End If

        ' Any undeleted definition row whose column name appears in no grid row's first cell is
        ' collected for removal. Rows are removed only after the loop, since removing them while
        ' enumerating the same Rows collection would change it under the loop.
        For Each r As FENSALIX_ActionDataUpdateColumnRow In ActionDataUpdateDataSet.Tables("FENSALIX_ActionDataUpdateColumn").Rows
            If Not r Is Nothing AndAlso r.RowState <> DataRowState.Deleted Then
                If Not r.DBColumnName Is Nothing Then
                    blnExists = False
                    For Each gridRow As Janus.Windows.GridEX.GridEXRow In GridUpdateColumns.GetRows
                        ' The first cell's Value is compared as an object, so a cell holding
                        ' something other than the same string never matches.
                        If r.DBColumnName.Equals(gridRow.Cells(0).Value) Then
                            blnExists = True
                            Exit For
                        End If
                    Next
                    If Not blnExists Then
                        lstColumnsToDelete.Add(r)
                    End If
                End If
            End If
        Next
        For Each cr As FENSALIX_ActionDataUpdateColumnRow In lstColumnsToDelete
            ' Rows.Remove detaches the row outright instead of marking it Deleted, so it no longer
            ' shows in any later count or save of the table.
            ActionDataUpdateDataSet.Tables("FENSALIX_ActionDataUpdateColumn").Rows.Remove(cr)
        Next
        Dim bl As New FENSALIXBrokenRulesList
        bl.AppendRules(ActionDataUpdateDataSet.Validate)
        If bl.IsAllValid Then
            Try
                Me.Cursor = Cursors.WaitCursor

                ' The checkbox's Checked value is copied even when the checkbox is hidden or
                ' disabled.
                m_DataUpdateAction.IncludeValidation = Me.chkIncludeValidation.Checked

                ' Do a test run of the bulk update in order to determine to the number of rows affected
                ' We also pass in information about which rows are selected (if the check box is ticked)
                Dim intNumberRowsBeingUpdated As Integer = m_DataUpdateAction.TestExecuteAction(Me.m_table, Me.m_view, m_DataListCalledFrom?.SelectedRows, Me.optSelectedRows.Checked)
                If intNumberRowsBeingUpdated = 0 Then
                    Me.Cursor = Cursors.Default
                    Dim strWarningMsg As String = "No rows will be updated."
                    ' The extra explanation is added only when the calling grid has records,
                    ' because then zero means the values already match.
                    If m_DataListCalledFrom IsNot Nothing AndAlso m_DataListCalledFrom.RecordCount > 0 Then
                        strWarningMsg &= vbCrLf & "All rows to be updated already contain the specified value(s)."
                    End If
                    FENSALIXMessagePresentation.ShowMessage(strWarningMsg, "Unable to perform update", Me.FindForm, btnApply, MessageIconType.WarningMessage, MessageType.FadingMessage)
                    Exit Sub
                Else
                    If Not FENSALIXMessagePresentation.ShowAskQuestion(intNumberRowsBeingUpdated & " row(s) will be updated, continue? ", "Confirm Update", Me.FindForm, btnApply) Then
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                End If

                Me.Cursor = Cursors.WaitCursor
                ' The execution context covers both rule validation and execution. The test run
                ' above happens outside it.
                Using New FENSALIXExecutionContext("BulkUpdates")
                    Dim ValidationRules As FENSALIXBrokenRulesList
                    ValidationRules = m_DataUpdateAction.ValidateAction(Me.m_table, Me.m_view, m_DataListCalledFrom?.SelectedRows, Me.optSelectedRows.Checked)

                    ' The list returned after the user has been consulted, not the original,
                    ' decides whether the update goes ahead.
                    ValidationRules = FENSALIXMessagePresentation.CheckValidationRulesWithUser(ValidationRules, "Bulk Updates", m_table.DataSourceDefinitionRow.Caption, Me, btnApply)
                    If FENSALIXBrokenRulesList.GetRulesAreAllValid(ValidationRules) Then
                        Me.Cursor = Cursors.WaitCursor
                        Try

                            ' LogComments is set before execution, and Complete is reached only if
                            ' ExecuteAction returns normally; an exception skips it and leaves
                            ' m_HasUpdatedData unchanged.
                            Using objTrans As New FENSALIXTransactionScope
                                objTrans.LogComments = Me.txtComments.Text
                                m_DataUpdateAction.ExecuteAction(Me.m_table, Me.m_view, m_DataListCalledFrom?.SelectedRows, Me.optSelectedRows.Checked)

                                objTrans.Complete(m_strContextName)
                            End Using
                            ' Indicate that the caller should refresh if necessary
                            m_HasUpdatedData = True

                        Finally
                            Me.Cursor = Cursors.Default
                        End Try
                        ' The value count is the number of definition rows times the rows updated;
                        ' for example 3 columns over 40 rows reports "120 values in 40 rows".
                        FENSALIXMessagePresentation.ShowMessage("Successfully updated " & ActionDataUpdateDataSet.FENSALIX_ActionDataUpdateColumn.Count * m_DataUpdateAction.NumberRowsLastUpdated & " values in " & m_DataUpdateAction.NumberRowsLastUpdated & " rows.", "Success", Me.FindForm, btnApply, MessageIconType.InfoMessage, MessageType.FadingMessage)
                        ' The OK sound is played twice in a row.
                        FENSALIXSoundPlayer.PlayOKSound()
                        FENSALIXSoundPlayer.PlayOKSound()
                    Else
                        Me.Cursor = Cursors.Default
                    End If
                End Using

            Catch ex As FENSALIXBusinessException
                ' Business exceptions become a message to the user; any other exception is
                ' rethrown. The Finally block still restores the cursor in both cases.
                FENSALIXMessagePresentation.ShowMessage(ex.Message, "Bulk Update not completed due to invalid data", Me.FindForm, btnApply)
            Catch ex1 As Exception
                Throw
            Finally
                Me.Cursor = Cursors.Default
            End Try
        Else
            ' Reached when the definition itself fails validation, before any test run or database
            ' work.
            FENSALIXMessagePresentation.ShowMessage("Could not execute the update for the following reasons:" & vbCrLf & bl.GetBrokenRulesText, "Unable to perform update", Me, btnApply)
        End If
    End Sub

    Private Function GetAvailableColumns() As ICCCAvailableColumnList
        Return m_view.GetAvailableColumnList
    End Function

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        ' Deletes the grid's current row, which removes it from the bound definition table.
        GridUpdateColumns.Delete()
    End Sub

    Private Sub btnRemoveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveAll.Click
        ' Keeps selecting the first row and deleting it until the grid has no records, so every
        ' row is removed whatever row was current.
        While GridUpdateColumns.RecordCount > 0
            GridUpdateColumns.Row = 0
            GridUpdateColumns.Delete()
        End While
    End Sub

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property SelectedDataUpdateColumnRow() As FENSALIX_ActionDataUpdateColumnRow
        Get
            ' A Row below zero means no current row, and the property then returns Nothing;
            ' otherwise it returns the typed data row behind the grid's current row.
            If GridUpdateColumns.Row >= 0 Then
                Return FENSALIXJanusGridExLibrary.FindDataRowForGridRow(GridUpdateColumns.GetRow)
            End If
            Return Nothing
        End Get
    End Property


    Private Sub GridUpdateColumns_AddingRecord(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles GridUpdateColumns.AddingRecord
        ' Fills a newly added row with defaults in the same order as the pre-added row in
        ' Initialise: auto, then linked, then custom.
        Dim dr As FENSALIX_ActionDataUpdateColumnRow = FENSALIXJanusGridExLibrary.FindDataRowForGridRow(GridUpdateColumns.GetRow)
        dr.Table.AutoDefaultValues(dr)
        dr.Table.SetLinkedColumnValuesFromDataSet(dr)
        dr.Table.CustomDefaultValues(dr)
    End Sub

    Private Sub GridUpdateColumns_EditingCell(sender As Object, e As Janus.Windows.GridEX.EditingCellEventArgs) Handles GridUpdateColumns.EditingCell
        ' If the row is being inserted and the column being edited is not the updates column 
        ' then cancel editing if no column has been selected 
        If Not e.Column.DataMember.Equals("DBColumnName") Then
            If SelectedDataUpdateColumnRow Is Nothing OrElse SelectedDataUpdateColumnRow.IsNull("DBColumnName") Then
                e.Cancel = True
                Exit Sub
            End If
        End If

        If e.Column.DataMember = "ValueExpression" Then
            ' ValueIsNull is nullable: only an explicit True blocks editing the value, while
            ' Nothing or False allow it.
            If SelectedDataUpdateColumnRow.ValueIsNull.HasValue Then
                If SelectedDataUpdateColumnRow.ValueIsNull.Value Then
                    ' Cancel editing if the column is set to null
                    e.Cancel = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' UpdateData runs first so the edited text is written to the data row before ValueExpression
    ''' is read below.
    ''' </summary>
    Private Sub GridUpdateColumns_CellEdited(sender As Object, e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridUpdateColumns.CellEdited
        Try
            ' Hmmm, yes but for datetime need to convert to the format the field is held as
            ' in the data.  In this case we need to ensure that the expression is replaced
            ' with a datetime in the format that the database field expects
            ' otherwise any of the updates will not work later on ....
            GridUpdateColumns.UpdateData()
            Dim gxRow As Janus.Windows.GridEX.GridEXRow = e.Column.GridEX.CurrentRow
            If gxRow.DataRow IsNot Nothing Then
                Dim dataRow As DataRow = TryCast(gxRow.DataRow, DataRowView).Row
                If dataRow IsNot Nothing Then
                    Dim row As FENSALIX_ActionDataUpdateColumnRow = TryCast(dataRow, FENSALIX_ActionDataUpdateColumnRow)
                    If row IsNot Nothing AndAlso row.DBColumnName IsNot Nothing Then
                        Dim value As String = row.ValueExpression
                        If Not FENSALIXBlankLibrary.IsBlank(value) Then
                            ' The column's field type and TextFieldFormat come from the view's
                            ' available column matching the row's column name.
                            Dim objColumn As ICCCAvailableColumn = Me.GetAvailableColumns.FindByColumnName(row.DBColumnName)
                            Dim typeField As Type = FENSALIXFieldLibrary.GetFieldType(objColumn)
                            If typeField IsNot Nothing AndAlso typeField.Name.Equals("DateTime") Then
                                ' Only hard-coded values for DateTime fields are rewritten;
                                ' expressions and parameters are left as typed.
                                If row.ValueExpressionType.HasValue AndAlso row.ValueExpressionType = ColumnType.HardCodedValue Then
                                    ' Text that cannot be read as a date makes Convert.ToDateTime
                                    ' throw, and the Catch below passes the exception on.
                                    Dim dtDate As DateTime = Convert.ToDateTime(value)
                                    If Not FENSALIXBlankLibrary.IsBlank(objColumn.TextFieldFormat) Then
                                        ' With a TextFieldFormat the date is rewritten in that
                                        ' format; without one, Convert.ToString uses the current
                                        ' culture's default date and time text.
                                        row.ValueExpression = dtDate.ToString(objColumn.TextFieldFormat)
                                    Else
                                        row.ValueExpression = Convert.ToString(dtDate)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The definition is validated before the save dialog opens. On failure the Columns page is
    ''' selected so the user sees the rows the reported rules refer to.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim bl As New FENSALIXBrokenRulesList
        bl.AppendRules(ActionDataUpdateDataSet.Validate)
        If bl.IsAllValid Then
            Me.m_frmFENSALIXActionDataUpdatesSave = New FENSALIXActionDataUpdatesFormSave(Me, m_DataSourceID)
            FENSALIXFormOpener.OpenFormModal(m_frmFENSALIXActionDataUpdatesSave, Me)
        Else
            tabs.SelectedTab = pagColumns
            FENSALIXMessagePresentation.ShowMessage("Could not save the update definition for the following reasons:" & vbCrLf & bl.GetBrokenRulesText, "Unable to save update definition", Me, btnSave)
        End If
    End Sub


    ''' <summary>
    ''' Declared WithEvents so the dialog's OnActionSaved event reaches the handler below. Both the
    ''' OK and Save buttons assign a new dialog here.
    ''' </summary>
    Private WithEvents m_frmFENSALIXActionDataUpdatesSave As FENSALIXActionDataUpdatesFormSave

    ''' <summary>
    ''' Raised again to this form's owners once a save succeeds, with the containing form as sender
    ''' and the dialog's event arguments passed through.
    ''' </summary>
    Friend Event OnActionSaved(ByVal Sender As Object, ByVal e As FENSALIXActionSavedEventArgs)

    ''' <summary>
    ''' Acts only when the dialog's DialogResult is OK: it confirms the save, refreshes the saved
    ''' list, raises OnActionSaved, and closes this form if SaveActionOnClose was requested.
    ''' </summary>
    Private Sub FENSALIXActionDataUpdatesForm_ChildFormClosed(sender As Object, e As FENSALIXActionSavedEventArgs) Handles m_frmFENSALIXActionDataUpdatesSave.OnActionSaved
        Dim frm As FENSALIXActionDataUpdatesFormSave = TryCast(sender, FENSALIXActionDataUpdatesFormSave)
        If frm IsNot Nothing Then
            If frm.DialogResult = DialogResult.OK Then
                ' If a definition was successfully saved then reload the saved definitions grid
                Dim strSavedActionName As String = frm.SavedUpdateName
                FENSALIXMessagePresentation.ShowMessage("Successfully saved action '" & strSavedActionName & "'", "Action Saved", Me.FindForm, btnSave, MessageIconType.InfoMessage)
                SetupSavedActionsGrid()
                RaiseEvent OnActionSaved(Me.FindForm, e)
                If m_blnSaveActionOnClose Then
                    Me.Close()
                End If
            End If
        End If
    End Sub

    Private Sub btnLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoad.Click
        ' When GridSaved has no current row, dr is Nothing and nothing is loaded.
        Dim dr As FENSALIX_ActionDataUpdateRow = FENSALIXJanusGridExLibrary.FindDataRowForGridRow(GridSaved.GetRow)
        Dim dsc As New FENSALIXActionDataUpdateDataSet
        If dr IsNot Nothing Then
            dsc.Load(dr.ActionDataUpdateID.Value)
            ' Clear and Merge refill the existing dataset in place rather than replacing it, so
            ' GridUpdateColumns, which is bound to its FENSALIX_ActionDataUpdateColumn table,
            ' shows the loaded rows. The loaded columns replace everything currently in the grid.
            ActionDataUpdateDataSet.Clear()
            ActionDataUpdateDataSet.Merge(dsc)
            FENSALIXMessagePresentation.ShowMessage("Loaded action '" & dr.ActionDataUpdateName & "'", "Load Success", Me.FindForm, btnLoad, MessageIconType.InfoMessage, MessageType.FadingMessage)
            SetupSavedActionsGrid()
        End If
    End Sub

    ''' <summary>
    ''' Created is checked so that a change made while the form is still being built does not query
    ''' saved actions too early.
    ''' </summary>
    Private Sub optActionsUser_CheckedChanged(sender As Object, e As EventArgs) Handles optActionsUser.CheckedChanged
        If Me.Created Then
            SetupSavedActionsGrid()
        End If
    End Sub

    ''' <summary>
    ''' A definition still used by a saved filtered action cannot be deleted; ActionExists is
    ''' checked only after the user confirms.
    ''' </summary>
    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Dim dr As FENSALIX_ActionDataUpdateRow = FENSALIXJanusGridExLibrary.FindDataRowForGridRow(GridSaved.GetRow)
        If dr IsNot Nothing Then
            If FENSALIXMessagePresentation.ShowAskQuestion("Really delete the definition '" & dr("ActionDataUpdateName").ToString & "'?", "Confirm Delete", Me, btnDelete) Then
                If Not FENSALIX_ActionWithFilterDataTable.ActionExists(dr.ActionDataUpdateID.Value) Then
                    FENSALIXActionDataUpdateDataSet.DeleteDataView(dr.ActionDataUpdateID.Value)
                    SetupSavedActionsGrid()
                Else
                    FENSALIXMessagePresentation.ShowMessage("The selected Saved Action is part of a Saved Filtered Action and cannot be deleted. The Saved Filtered Action must be deleted first.", "Cannot Delete Action", Me.FindForm, Me.btnDelete, MessageIconType.InfoMessage)
                End If
            End If
        End If
    End Sub

#Region "Click event to handle"


    ''' <summary>
    ''' The count uses CurrentRows, so rows marked Deleted do not count, and Save is enabled only
    ''' when at least one column remains. The saved list is then queried again for this data source.
    ''' </summary>
    Private Sub SetupSavedActionsGrid()
        Dim intColumnsToUpdateCount As Integer = 0
        If ActionDataUpdateDataSet IsNot Nothing Then
            intColumnsToUpdateCount = ActionDataUpdateDataSet.FENSALIX_ActionDataUpdateColumn.Select(DataViewRowState.CurrentRows).Length
        End If
        btnSave.Enabled = intColumnsToUpdateCount > 0
        lblItemCount.Text = intColumnsToUpdateCount.ToString & " Columns to Update"

        Dim dt As FENSALIX_ActionDataUpdateDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_ActionDataUpdateDataTable)(Me)
        Dim dv As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dt)
        dv.Columns.AddAllColumns(False, False)
        dv.Filters.SetColumnFilter(dt.DataSourceIDColumn, Me.m_table.DataSourceID)
        If optActionsUser.Checked Then

            ' The bracket groups the two conditions, so "my" actions means not shared and created
            ' by the current user, combined with the data source and saved-action filters.
            dv.Filters.StartBracketBlock()
            dv.Filters.AddRow(LogicAndOr.And, dt.IsSharedColumn, FilterOperator.OperatorEquals, False, False)
            dv.Filters.AddRow(LogicAndOr.And, dt.CreatedByColumn, FilterOperator.OperatorEquals, FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing), False)
            dv.Filters.EndBracketBlock()
        Else
            ' When the option is not checked, only shared definitions are listed.
            dv.Filters.SetColumnFilter(dt.IsSharedColumn, True)
        End If

        ' Only rows flagged as saved actions are listed, whichever ownership option is chosen.
        dv.Filters.SetColumnFilter(dt.IsSavedActionColumn, True)

        ' Loads the table through its adapter using the filters built above.
        dt.TableAdapter.Load(dt, dv)

        GridSaved.SetDataBinding(dt, "")
        ' The first definition is made current so Load and Delete have a row to act on.
        If GridSaved.RecordCount > 0 Then
            GridSaved.Row = 0
        End If
    End Sub

    ''' <summary>
    ''' Lists the saved filtered actions for this data source in ascending order of name, showing
    ''' the filtered action, update and view names, and attaches the command button.
    ''' </summary>
    Private Sub LoadSavedFilteredUpdateGrid()
        Dim dataTable As FENSALIX_ActionWithFilterDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_ActionWithFilterDataTable)()
        Dim dataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dataTable)
        dataView.Columns.AddDBColumns(False, False)
        dataView.Columns.EnsureColumnsAreSelected(True, False, dataTable.ActionWithFilterNameColumn, dataTable.ActionDataUpdateNameColumn, dataTable.DataViewNameColumn)
        dataView.Filters.SetColumnFilter(dataTable.DataSourceIDColumn, Me.m_table.DataSourceID)
        dataView.SortOrders.SetColumnSortOrder(SortDirection.Ascending, dataTable.ActionWithFilterNameColumn)
        grdSavedFilteredUpdates.SetDataSource(dataTable, dataView)

        grdSavedFilteredUpdates.AddCustomButtons(btnOtheBulkUpdatesCmds)
        ' Commands are set up after the button has been added to the grid, because
        ' SetupUpdatesCommands fills that button.
        SetupUpdatesCommands()
    End Sub

    ''' <summary>
    ''' Events on the grid's command list are suspended while the Import and Export commands are
    ''' added, then turned back on. The same two commands also fill the custom button's menu.
    ''' </summary>
    Protected Overridable Sub SetupUpdatesCommands()
        Dim commandList As FENSALIXCommandList = grdSavedFilteredUpdates.GetCommands(True)
        commandList.SuspendEvents = True
        commandList.EnsureCommandIsAdded(Me.ImportBulkUpdateCommand)
        commandList.EnsureCommandIsAdded(Me.ExportBulkUpdateCommand)

        Dim updateCommandList As List(Of ICCCCommand) = New List(Of ICCCCommand)
        updateCommandList.Add(Me.ImportBulkUpdateCommand)
        updateCommandList.Add(Me.ExportBulkUpdateCommand)
        btnOtheBulkUpdatesCmds.SetCommands(grdSavedFilteredUpdates, updateCommandList)

        commandList.SuspendEvents = False
    End Sub

    Private m_cmdImportBulkUpdateCommand As FENSALIXImportBulkUpdateCommand
    Private m_cmdExportBulkUpdateCommand As FENSALIXExportBulkUpdateCommand

    ''' <summary>
    ''' Creates its command once, on first read, as a system command, and keeps it after that. The
    ''' setter replaces it, and Nothing makes the next read create a new one.
    ''' </summary>
    <System.ComponentModel.Category("Commands"), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public Property ImportBulkUpdateCommand() As FENSALIXImportBulkUpdateCommand
        Get
            If m_cmdImportBulkUpdateCommand Is Nothing Then
                Dim cmd As FENSALIXImportBulkUpdateCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXImportBulkUpdateCommand)(Me)
                cmd.IsSystemCommand = True
                m_cmdImportBulkUpdateCommand = cmd
            End If
            Return m_cmdImportBulkUpdateCommand
        End Get
        Set(ByVal Value As FENSALIXImportBulkUpdateCommand)
            m_cmdImportBulkUpdateCommand = Value
        End Set
    End Property


    ''' <summary>
    ''' Follows the same lazy creation and replacement rules as ImportBulkUpdateCommand.
    ''' </summary>
    <System.ComponentModel.Category("Commands"), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public Property ExportBulkUpdateCommand() As FENSALIXExportBulkUpdateCommand
        Get
            If m_cmdExportBulkUpdateCommand Is Nothing Then
                Dim cmd As FENSALIXExportBulkUpdateCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXExportBulkUpdateCommand)(Me)
                cmd.IsSystemCommand = True
                m_cmdExportBulkUpdateCommand = cmd
            End If
            Return m_cmdExportBulkUpdateCommand
        End Get
        Set(ByVal Value As FENSALIXExportBulkUpdateCommand)
            m_cmdExportBulkUpdateCommand = Value
        End Set
    End Property


    ''' <summary>
    ''' New saved filtered actions are tied to this form's data source by default.
    ''' </summary>
    Private Sub grdSavedFilteredUpdates_CustomDefaultValues(ByVal sender As Object, ByVal e As FENSALIXDataRowEventArgs) Handles grdSavedFilteredUpdates.CustomDefaultValues
        Dim row As FENSALIX_ActionWithFilterRow = TryCast(e.Row, FENSALIX_ActionWithFilterRow)
        If row IsNot Nothing Then
            row.DataSourceID = Me.m_table.DataSourceID
        End If
    End Sub

    Private Sub btnApplySavedFilteredUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApplySavedFilteredUpdate.Click
        ' Does nothing unless at least one saved filtered action is selected.
        If grdSavedFilteredUpdates.SelectedRows.Length > 0 Then
            Dim clsBrokenRules As New FENSALIXBrokenRulesList
            Dim lstUpdateActions As List(Of FENSALIXDataUpdateActionWithFilter) = GetListOfSavedActionsWithFilters()
            Using New FENSALIXExecutionContext("BulkUpdates")
                ' Every selected definition is validated before any test run, so one invalid
                ' definition stops the whole run.
                For Each objActionWithFilter As FENSALIXDataUpdateActionWithFilter In lstUpdateActions
                    clsBrokenRules.AppendRules(objActionWithFilter.DataUpdateAction.ActionDefinition.Validate)
                Next
                If clsBrokenRules.IsAllValid Then

                    Try
                        Me.Cursor = Cursors.WaitCursor
                        Dim intNumberRowsBeingUpdated As Integer = 0
                        Dim strMsg As String = ""

                        For Each objActionWithFilter As FENSALIXDataUpdateActionWithFilter In lstUpdateActions
                            intNumberRowsBeingUpdated = objActionWithFilter.DataUpdateAction.TestExecuteAction(Me.m_table, objActionWithFilter.SavedFilter, Nothing, False)
                            ' Each action adds one line, for example " - 12 rows will be updated
                            ' in Saved Filtered Action Monthly", and the counts come from test
                            ' runs against each action's own saved filter.
                            strMsg &= " - " & intNumberRowsBeingUpdated & " rows will be updated in Saved Filtered Action " & objActionWithFilter.FilteredActionName & vbCr
                        Next
                        ' TrimEnd with the CR and LF characters removes the vbCr left after the
                        ' last line.
                        strMsg = strMsg.TrimEnd(vbCrLf.ToCharArray)
                        If FENSALIXMessagePresentation.ShowAskQuestion("Please confirm that you would like to run the selected " & lstUpdateActions.Count.ToString & " saved filtered actions: " & vbCrLf & strMsg, "Confirm Update", Me, btnApplySavedFilteredUpdate) Then
                            Dim intActualRowsUpdated As Integer = 0
                            Dim intActualColumnsUpdated As Integer = 0
                            For Each objActionWithFilter As FENSALIXDataUpdateActionWithFilter In lstUpdateActions

                                ' Each action gets its own transaction scope, completed before the
                                ' next action starts, and all of them share the saved-definition
                                ' comments.
                                Using objTrans As New FENSALIXTransactionScope
                                    objTrans.LogComments = txtCommentsSavedDef.Text
                                    objActionWithFilter.DataUpdateAction.ExecuteAction(Me.m_table, objActionWithFilter.SavedFilter, Nothing, False)
                                    intActualRowsUpdated += objActionWithFilter.DataUpdateAction.NumberRowsLastUpdated
                                    ' Totals add up for each action its definition rows times the
                                    ' rows it updated; for example 2 columns over 10 rows plus 1
                                    ' column over 5 rows gives 25 values in 15 rows.
                                    intActualColumnsUpdated += objActionWithFilter.DataUpdateAction.ActionDefinition.FENSALIX_ActionDataUpdateColumn.Count * objActionWithFilter.DataUpdateAction.NumberRowsLastUpdated
                                    objTrans.Complete(m_strContextName)
                                End Using
                            Next
                            FENSALIXMessagePresentation.ShowMessage("Successfully updated " & intActualColumnsUpdated.ToString & " values in " & intActualRowsUpdated.ToString & " rows.", "Success", Me, btnApply, MessageIconType.InfoMessage, MessageType.FadingMessage)
                            FENSALIXSoundPlayer.PlayOKSound()
                            FENSALIXSoundPlayer.PlayOKSound()
                            m_HasUpdatedData = True
                        End If
                    Catch ex As Exception
                        If FENSALIXEnvironmentLibrary.ShouldOptimiseForDebugging() Then Throw
                        FENSALIXMessagePresentation.ShowExceptionMessage(ex, Me, btnApplySavedFilteredUpdate)
                    Finally
                        Me.Cursor = Cursors.Default
                    End Try
                Else
                    FENSALIXMessagePresentation.ShowValidationMessage(clsBrokenRules, Me, btnApplySavedFilteredUpdate)
                End If

            End Using

        End If
    End Sub
    ''' <summary>
    ''' Builds one action-plus-filter pair for each selected row. Each pair loads its update
    ''' definition and its saved view against this form's table, and CreateFilteredDataUpdateAction
    ''' wraps the definition in an action.
    ''' </summary>
    Private Function GetListOfSavedActionsWithFilters() As List(Of FENSALIXDataUpdateActionWithFilter)
        Dim lstDataUpdateActionWithFilter As New List(Of FENSALIXDataUpdateActionWithFilter)
        For Each drAction As FENSALIX_ActionWithFilterRow In grdSavedFilteredUpdates.SelectedRows
            Dim dstCustomUpdateAction As New FENSALIXActionDataUpdateDataSet
            Dim dstFilter As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(Me.m_table)
            dstCustomUpdateAction.Load(drAction.ActionDataUpdateID.Value)
            dstFilter.Load(drAction.DataViewID.Value)
            ' The loaded view is marked as not saved.
            dstFilter.View(0).IsSavedView = False
            Dim drSystemFilter As FENSALIX_DataView_FilterExpressionRow() = Me.GetSystemFilterRows
            If drSystemFilter IsNot Nothing AndAlso drSystemFilter.Length > 0 Then
                ' The calling view's system filters are appended, so a saved filter never reaches
                ' rows outside the calling grid's system restrictions.
                dstFilter.Filters.ImportFilterRows(drSystemFilter, True)
            End If
            Dim UpdateAction As FENSALIXDataUpdateAction = CreateFilteredDataUpdateAction(dstCustomUpdateAction)
            lstDataUpdateActionWithFilter.Add(New FENSALIXDataUpdateActionWithFilter(UpdateAction, dstFilter, drAction.ActionWithFilterName))
        Next
        Return lstDataUpdateActionWithFilter
    End Function

    ''' <summary>
    ''' Can be overridden. The new action takes its in-memory setting from the form's main action
    ''' and its validation choice from the current checkbox state.
    ''' </summary>
    Protected Overridable Function CreateFilteredDataUpdateAction(ActionDefinition As FENSALIXActionDataUpdateDataSet) As FENSALIXDataUpdateAction
        Dim objUpdateAction As FENSALIXDataUpdateAction = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataUpdateAction)(Me)
        objUpdateAction.Initialise(ActionDefinition, m_DataUpdateAction.InMemoryUpdatesOnly, Me.chkIncludeValidation.Checked)
        Return objUpdateAction
    End Function

    ''' <summary>
    ''' Holds an update action, the filter view it runs against and the saved filtered action's
    ''' name, which is used in the confirmation message.
    ''' </summary>
    Protected Friend Class FENSALIXDataUpdateActionWithFilter
        Private m_DataUpdateAction As FENSALIXDataUpdateAction
        Private m_dstFilter As FENSALIXDataViewDataSet
        Private m_strFilteredActionName As String
        Public Property DataUpdateAction() As FENSALIXDataUpdateAction
            Get
                Return m_DataUpdateAction
            End Get
            Set(value As FENSALIXDataUpdateAction)
                m_DataUpdateAction = value
            End Set
        End Property

        Public Property SavedFilter() As FENSALIXDataViewDataSet
            Get
                Return m_dstFilter
            End Get
            Set(value As FENSALIXDataViewDataSet)
                m_dstFilter = value
            End Set
        End Property

        Public Property FilteredActionName As String
            Get
                Return m_strFilteredActionName
            End Get
            Set(ByVal value As String)
                m_strFilteredActionName = value
            End Set
        End Property

        Public Sub New(DataUpdateAction As FENSALIXDataUpdateAction, SavedFilter As FENSALIXDataViewDataSet, ActionName As String)
            Me.m_DataUpdateAction = DataUpdateAction
            Me.m_dstFilter = SavedFilter
            Me.m_strFilteredActionName = ActionName
        End Sub
    End Class

#End Region

End Class
