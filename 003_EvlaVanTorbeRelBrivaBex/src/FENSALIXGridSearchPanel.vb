''' <summary>
''' Provides a search panel over a data grid: a simple mode turns typed text into search expressions
''' across the table's search columns, and an advanced mode lets the user edit filter rows in a
''' grid. All editing happens on a copy of the grid's data view. RunSearch validates that copy, and
''' WriteViewDefinition then rebuilds the original view's search expressions from it and tells the
''' grid its view changed. SetupSearchPanel must run first, because it makes the copy and binds the
''' filter grid. btnAdvanced_Click calls SetupSearchPanel again only to switch modes.
''' </summary>
Public Class FENSALIXGridSearchPanel
    Inherits EvlaVan.TorbeRel.BrivaBex.CCCbaseUserControl
    Private m_table As VallaDor.CCCDataTable
    Private m_viewOriginal As VallaDor.FENSALIXDataViewDataSet

    Private m_GridAllowReloadData As Boolean
    Private m_blnAlreadySetup As Boolean = False
    Private m_ShowAdvanced As Boolean = False

    Private m_WinDataGrid As FENSALIXWinDataGrid


    Public ReadOnly Property SuggestedHeight() As Integer
        Get
            ' In advanced mode the height is 20 per row plus 30, using the largest of the grid
            ' rows, the copy's expressions and the original's expressions. For example, 3, 2 and 4
            ' give 4*20+30 = 110. Simple mode uses a fixed one-line height.
            If m_ShowAdvanced = True Then
                Return Math.Max(GridSearch.RowCount, Math.Max(Me.EditableCopyOfView.Filters.GetCountOfSearchExpressions, m_viewOriginal.Filters.GetCountOfSearchExpressions())) * 20 + 20 + 10
            Else
                Return 23
            End If
        End Get
    End Property


    Public Sub SetupSearchPanel(ByVal tbl As VallaDor.CCCDataTable, ByVal view As VallaDor.FENSALIXDataViewDataSet, ByVal WinDataGrid As FENSALIXWinDataGrid, ByVal GridAllowReloadData As Boolean)
        m_table = tbl
        m_viewOriginal = view
        ' The table and view are stored before this check, so a Nothing table still replaces the
        ' stored view.
        If m_table Is Nothing Then Return

        ' One-time setup. The copy must exist before SetupSearch binds the grid to its filters, so
        ' ReadViewDefinition comes first.
        If m_blnAlreadySetup = False Then
            BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(Me)
            m_WinDataGrid = WinDataGrid
            m_GridAllowReloadData = GridAllowReloadData
            ReadViewDefinition()
            EditableCopyOfView.Filters.AllowAutoUpdateColumns = True

            ' A table with no search columns gives simple text nothing to search, so advanced mode
            ' is forced and the toggle button is disabled.
            If m_table.GetSearchColumns.Count = 0 Then
                m_ShowAdvanced = True
                btnAdvanced.Enabled = False

            End If
            SetupSearch()
        End If

        ' This runs on every call. When no search expressions remain, it adds one NotIsBlank row
        ' per search column. These rows match SetupSearch's row filter, so they appear in the
        ' grid.
        If EditableCopyOfView.Filters.GetCountOfSearchExpressions() = 0 Then
            For Each col In m_table.GetSearchColumns
                EditableCopyOfView.Filters.AddRow(VallaDor.LogicAndOr.And, col, VallaDor.FilterOperator.OperatorNotIsBlank, "", False)
            Next
        End If

        If m_ShowAdvanced = True Then
            txtSearch.Visible = False
            GridSearch.Visible = True
            btnAdvanced.Image = BrivaBexResourcesLibrary.Up    'Note: Changed from .GetImage to avoid ClickOnce package issue
            btnAdvanced.ToolTipText = "Back to simple searching"
        Else
            GridSearch.Visible = False
            txtSearch.Visible = True
            btnAdvanced.Image = BrivaBexResourcesLibrary.Down  'Note: Changed from .GetImage to avoid ClickOnce package issue
            btnAdvanced.ToolTipText = "Show advanced filtering search options"
        End If

        'once everything is setup and panel is shown, then data source is ready to accept changes
        If m_blnAlreadySetup = False Then
            ' Accepting here makes the seeded rows part of the copy's unchanged state.
            EditableCopyOfView.AcceptChanges()
            m_blnAlreadySetup = True
        End If

        If m_ShowAdvanced = True Then
            If GridSearch.RecordCount > 0 Then
                GridSearch.Focus()
                GridSearch.Row = 0
                GridSearch.CurrentColumn = GridSearch.RootTable.Columns("Expression2")
            Else
                ' Same negative row value as in SetupSearch, so that no row is current when the
                ' grid is empty.
                GridSearch.Row = -3
            End If
        End If

    End Sub

    Private Function NeedsToValidateSQL() As Boolean

        ' Returns True when any filter row compares against an SQL-only expression column.
        ' RunSearch only asks for SQL validation when the grid also allows reloading data.
        Return EditableCopyOfView.Filters.Select.Where(Function(r) r.Expression2Type = VallaDor.ColumnType.SQLOnlyExpressionColumn).ToArray.Length > 0
    End Function


    Private Sub ReadViewDefinition()

        ' The copy starts with no pending changes. Rows added later default to not user-editable
        ' with operator NotIsBlank, which is exactly what SetupSearch's row filter shows. New grid
        ' rows therefore stay visible.
        m_viewEditableCopy = CType(m_viewOriginal.Copy, VallaDor.FENSALIXDataViewDataSet)
        m_viewEditableCopy.AcceptChanges()
        m_viewEditableCopy.IsUserEditableDefaultValue = False
        m_viewEditableCopy.Filters.FilterOperatorDefaultValue = VallaDor.FilterOperator.OperatorNotIsBlank


    End Sub
    ''' <summary>
    ''' Rebuilds the original view's search expressions from the panel state, after first removing
    ''' all existing ones. When MarkDataViewAsChanged is set, the grid is then told to reload.
    ''' </summary>
    Protected Friend Sub WriteViewDefinition(ByVal RevertBackToOriginalView As Boolean, ByVal MarkDataViewAsChanged As Boolean)

        If m_viewOriginal Is Nothing Then Return
        m_viewOriginal.Filters.RemoveAllSearchExpressions()

        If m_ShowAdvanced = True Then
            Dim row As VallaDor.FENSALIX_DataView_FilterExpressionRow
            ' Only copy rows whose operator is NotIsBlank are written back. Each goes in as a new
            ' row marked not user-editable.
            For Each row In m_viewEditableCopy.Filters
                If row._Operator = VallaDor.FilterOperator.OperatorNotIsBlank Then
                    Dim newRow As VallaDor.FENSALIX_DataView_FilterExpressionRow = m_viewOriginal.Filters.NewRow(row, True)
                    newRow.IsUserEditable = False
                    m_viewOriginal.Filters.AddRow(newRow)
                End If
            Next
        Else    'Original
            Dim txtText As String = Trim(txtSearch.Text)
            ' Blank or whitespace-only text is treated as a revert. The original then keeps no
            ' search expressions, as if the search were cleared.
            If Not RevertBackToOriginalView AndAlso Len(txtText) > 0 Then

                m_viewOriginal.Filters.AddSearchColumns(m_table, txtSearch.Text)
                ' A text search drops the view's sort orders and groupings and applies the table's
                ' default sort.
                m_viewOriginal.SortOrders.Clear()
                m_viewOriginal.Columns.RemoveGroupings()

                m_table.AddDefaultColumnSortOrder(m_viewOriginal)
            Else
                RevertBackToOriginalView = True
            End If
        End If

        If MarkDataViewAsChanged = True Then

            Dim winDataGrid As FENSALIXWinDataGrid = m_WinDataGrid
            ' In advanced mode this flag is never forced, so it stays whatever the caller passed.
            If RevertBackToOriginalView = True Then
                'As we reverted back to a blank search (to show all), we can merge any changes people had made to the sort order
                m_viewOriginal.SortOrders.Merge(EditableCopyOfView.SortOrders)

                If Not winDataGrid Is Nothing Then
                    winDataGrid.DataViewHasChanged(False, True, False, EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid.KeepRowSelected.ExactRow)
                End If

            Else
                If Not winDataGrid Is Nothing Then

                    winDataGrid.DataViewHasChanged(False, True, False, EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid.KeepRowSelected.None) 'When we run a search, we probably don't want to have a specific row selected as the rows may change
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' If validation fails, a message is shown and the original view stays untouched. On success,
    ''' the first result row is selected and the load is awaited before focus returns to the text
    ''' box.
    ''' </summary>
    Friend Sub RunSearch()

        'First check that all searches are valid (running a validation for each line)
        Dim brl As New VallaDor.FENSALIXBrokenRulesList
        brl.AppendRules(VallaDor.FENSALIXDataViewValidationLibrary.ValidateDataView(m_GridAllowReloadData = True AndAlso NeedsToValidateSQL(), EditableCopyOfView, True, False, False))

        If brl.IsAllValid = True Then
            WriteViewDefinition(False, True)

            If m_WinDataGrid.DataGrid.RowCount > 0 Then
                m_WinDataGrid.SelectedRowNumber = 0
            End If
            m_WinDataGrid.WaitForDataToLoad()


            Me.Focus()
            txtSearch.Focus()
        Else
            FENSALIXMessagePresentation.ShowValidationMessage(brl, Me.FindForm, Me)
        End If

    End Sub

    ''' <summary>
    ''' Returns False before SetupSearchPanel has run, because the copy is still Nothing then.
    ''' </summary>
    Public Function DoesPanelHaveSearchFiltersDefined(ByVal blnIncludeBlankFilters As Boolean) As Boolean
        If Not EditableCopyOfView Is Nothing Then
            Return EditableCopyOfView.DoesFilterContainSearch(blnIncludeBlankFilters)
        End If
        Return False
    End Function


    ''' <summary>
    ''' Only resets text and mode, leaving the written view as it is. The next SetupSearchPanel call
    ''' shows the simple controls.
    ''' </summary>
    Friend Sub ClosingSearchPanel()
        txtSearch.Text = ""
        Me.m_ShowAdvanced = False   'Turned this off after a few users suggested that it was an intuative design
    End Sub

    ''' <summary>
    ''' Empties the copy's expressions, then writes with revert. The original loses its search,
    ''' takes the copy's sort orders, and the grid keeps the exact selected row. The next
    ''' SetupSearchPanel call re-seeds the default rows because the count is then zero.
    ''' </summary>
    Friend Sub ClearSearch()
        EditableCopyOfView.Filters.RemoveAllSearchExpressions()
        WriteViewDefinition(True, True)
    End Sub

    ''' <summary>
    ''' Nothing until ReadViewDefinition runs. It is assigned only there, and the grid, editors and
    ''' validation all work on it.
    ''' </summary>
    Private m_viewEditableCopy As VallaDor.FENSALIXDataViewDataSet
    Public ReadOnly Property EditableCopyOfView() As VallaDor.FENSALIXDataViewDataSet
        Get
            Return m_viewEditableCopy
        End Get
    End Property


    Private Sub LoadFilterOperators()

        Dim dt As VallaDor.CCC_Reference_FilterOperatorDataTable = VallaDor.CCCMetaData.GetFilterOperators(True)

        ' Fills the operator drop-down of the filter grid from the filter operator reference
        ' table.
        Dim dwn As Janus.Windows.GridEX.GridEX = GridSearch.DropDowns("FilterOperator")
        dwn.SetDataBinding(dt, "") 'Warning!!! many controls which are bound to a datasource must be connected to the same DataMember
        BrivaBexStandardAppearanceLibrary.SetStandardGridProperties(dwn)

    End Sub

    Private Sub SetupSearch()

        LoadFilterOperators()


        ' The grid shows only non-user-editable NotIsBlank rows of the main data view, ordered by
        ' ExpressionOrder. Rows outside that filter stay in the copy but are hidden.
        Dim vw As New DataView(EditableCopyOfView.Filters)
        With EditableCopyOfView.Filters
            vw.RowFilter =
                .IsUserEditableColumn.ColumnName & " = False" &
                " AND " & ._OperatorColumn.ColumnName & " = '" & VallaDor.FilterOperator.OperatorNotIsBlank.ToString & "'"
            vw.Sort = .ExpressionOrderColumn.ColumnName
        End With
        With vw
            .RowFilter &= " AND [DataViewID]='" & EditableCopyOfView.GetMainDataViewRow.DataViewID.ToString & "'"   'Had to put this into a single string as dataset confused select caluse
            GridSearch.SetDataBinding(vw, "")
        End With

        ' Custom editors for the field, expression type and value columns. The value editor reads
        ' the Expression2Type, Operator and Expression1 cells of the same row. Each editor is put
        ' into ItemsToDispose.
        Dim Editor_SearchField As FENSALIXGridColumnCustomEditorAvailableColumns = FENSALIXObjectFactory.CreateObject(Of FENSALIXGridColumnCustomEditorAvailableColumns)(Me)
        Editor_SearchField.Initialise(GridSearch, "Expression1", m_viewOriginal, Nothing, VallaDor.AvailableColumnPermissionMode.DataviewListMode, False)
        ItemsToDispose.Add(Editor_SearchField)
        Dim Editor_SearchOperator As FENSALIXGridColumnCustomEditorExpressionType = FENSALIXObjectFactory.CreateObject(Of FENSALIXGridColumnCustomEditorExpressionType)(Me)
        Editor_SearchOperator.Initialise(GridSearch, "Expression2Type", "Operator", m_GridAllowReloadData)
        ItemsToDispose.Add(Editor_SearchOperator)

        Dim Editor_SearchText As FENSALIXGridColumnCustomEditorViewSettings = FENSALIXObjectFactory.CreateObject(Of FENSALIXGridColumnCustomEditorViewSettings)(Me)
        Editor_SearchText.Initialise(GridSearch, "Expression2", "Expression2Type", "Operator", "Expression1", m_viewOriginal.GetAvailableColumnList, False, m_viewOriginal)
        ItemsToDispose.Add(Editor_SearchText)


        GridSearch.Row = -3 'This is so it does not default to the first row's value for field  This will hopefully reduce the amount of people who accidently set up searches and dont realise it (that fail)

        If m_ShowAdvanced = True Then

            GridSearch.Refresh()
        Else
            ' Simple mode starts with empty text, so the first search writes nothing until the
            ' user types.
            txtSearch.Text = ""
        End If


    End Sub

    Public Sub SetFocusToSearchControl()
        If m_ShowAdvanced = True Then
            Me.GridSearch.Focus()
        Else
            Me.txtSearch.Focus()
        End If

    End Sub


    ''' <summary>
    ''' Pushes the finished cell edit into the bound filter row, so the copy already holds it when
    ''' RunSearch validates.
    ''' </summary>
    Private Sub GridSearch_CellEdited(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridSearch.CellEdited
        GridSearch.UpdateData()
    End Sub

    ''' <summary>
    ''' Locks cells until earlier ones are filled. Expression2 needs a field and an operator.
    ''' Expression2Type is locked when the operator is empty, or when the field is empty and the
    ''' operator lacks EXISTS (And binds tighter than Or). Expression1 is locked for any EXISTS
    ''' operator.
    ''' </summary>
    Private Sub GridSearch_EditingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.EditingCellEventArgs) Handles GridSearch.EditingCell
        'Here we want to disable all columns (except the 1st) until a Column is selected from the Datayview

        If e.Column.Key.ToString = "Expression2" AndAlso (GridSearch.GetRow.Cells("Expression1").Text = "" Or GridSearch.GetRow.Cells("Operator").Text = "") AndAlso GridSearch.GetRow.Cells("Operator").Text.ToUpper.Contains("EXISTS") = False Then
            e.Cancel = True
        End If
        If e.Column.Key.ToString = "Expression2Type" AndAlso (GridSearch.GetRow.Cells("Expression1").Text = "" And GridSearch.GetRow.Cells("Operator").Text.ToUpper.Contains("EXISTS") = False Or GridSearch.GetRow.Cells("Operator").Text = "") Then
            e.Cancel = True
        End If
        If e.Column.Key.ToString = "Expression1" AndAlso GridSearch.GetRow.Cells("Operator").Text.ToUpper.Contains("EXISTS") Then
            e.Cancel = True
        End If
    End Sub

    Private Sub GridSearch_AddingRecord(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles GridSearch.AddingRecord
        ' Fills the new filter row's custom defaults, then resizes the panel, because
        ' SuggestedHeight depends on the row count.
        Dim row As VallaDor.FENSALIX_DataView_FilterExpressionRow = FENSALIXJanusGridExLibrary.FindDataRowForGridRow(GridSearch.GetRow)
        row.Table.CustomDefaultValues(row)
        'Now need to run the code below again as it originally is run before the row is added
        m_WinDataGrid.AutoSizePanel()

    End Sub


    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property SelectedFilterRow() As VallaDor.FENSALIX_DataView_FilterExpressionRow
        Get
            ' Returns Nothing while no row is current, for example after Row is set to -3.
            If GridSearch.Row >= 0 Then
                Return FENSALIXJanusGridExLibrary.FindDataRowForGridRow(GridSearch.GetRow)
            End If
            Return Nothing
        End Get
    End Property


    Private Sub GridSearch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridSearch.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            ' Commits any cell still being edited, so the search sees it.
            GridSearch.UpdateData()
            RunSearch()
        End If
    End Sub

    Private Sub txtSearch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSearch.KeyDown
        ' Checked before plain Enter, so Ctrl+Enter opens the first record instead of searching.
        ' Nothing happens if the command is missing or disabled.
        If (e.Control AndAlso e.Alt AndAlso e.KeyCode = Keys.OemPeriod) OrElse (e.Control AndAlso e.KeyCode = Keys.Enter) Then
            'Key combinatin for opening the first record: Ctrl-Alt-> Ctrl-Enter
            If Not m_WinDataGrid.ViewDetailsCommand Is Nothing AndAlso m_WinDataGrid.ViewDetailsCommand.IsEnabled = True Then
                m_WinDataGrid.ViewDetailsCommand.Execute(Me.m_WinDataGrid)
                e.Handled = True
                e.SuppressKeyPress = True

            End If

        ElseIf e.KeyCode = Keys.Enter Then
            RunSearch()
            e.Handled = True
            e.SuppressKeyPress = True
        ElseIf e.KeyCode = Keys.Up Then
            m_WinDataGrid.MovePrevious()
            e.Handled = True
            e.SuppressKeyPress = True
        ElseIf e.KeyCode = Keys.Down Then
            m_WinDataGrid.MoveNext()
            e.Handled = True
            e.SuppressKeyPress = True
        ElseIf e.KeyCode = Keys.Prior Then
            'Page Up
            m_WinDataGrid.MovePreviousPage()
            e.Handled = True
            e.SuppressKeyPress = True
        ElseIf e.KeyCode = Keys.Next Then
            'Page Down
            m_WinDataGrid.MoveNextPage()
            e.Handled = True
            e.SuppressKeyPress = True
        End If

    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' keyData includes modifiers, so only a bare Escape or Enter is caught here. Ctrl+Enter
        ' passes on to the text box handler. Returning True consumes the key.
        If keyData = Keys.Escape Then
            m_WinDataGrid.CloseSearchPanel()

            Return True
        ElseIf keyData = Keys.Enter Then
            RunSearch()
            Return True
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function


    Private Sub btnAdvanced_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdvanced.Click
        ' SetupSearchPanel skips its one-time setup on repeat calls and only switches controls and
        ' re-seeds. The resize follows because SuggestedHeight depends on the mode.
        m_ShowAdvanced = Not m_ShowAdvanced
        SetupSearchPanel(m_table, m_viewOriginal, m_WinDataGrid, m_GridAllowReloadData)
        m_WinDataGrid.AutoSizePanel()
    End Sub


End Class
