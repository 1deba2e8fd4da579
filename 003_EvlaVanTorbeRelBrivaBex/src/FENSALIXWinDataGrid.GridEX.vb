' Hosts a Janus GridEX inside this user control and turns its events into the control's own
' behaviour and view state. CreateJanusGrid builds the grid with a checkbox selector column and a
' "btnDetails" column, and AddEventHandlersToInternalGrid routes the grid's events to the handlers
' here. Mouse handlers find the clicked column and pass it to the find panel, to column-click
' events or to the details command. Sort and column-move events mark the view as customised and
' copy the grid's sort keys into m_view. Scrolling and collapsing rows load more data once the end
' of partially loaded data comes into view. Most handlers return early while m_blnIsLoadingGrid or
' m_blnIsSelectingItemsInGrid is set, so those flags must be set around bulk loads and
' programmatic selection to keep events from firing part-way through.
Imports EvlaVan.TorbeRel.VallaDor
Imports Janus.Windows.GridEX
Imports Janus.Data
Imports System.ComponentModel

Partial Public Class FENSALIXWinDataGrid
    Inherits CCCbaseSystemUserControl

#Region " Declarations "

    ''' <summary>
    ''' Backing field for CAFControlsCellFormatting; in this file it is only stored and returned.
    ''' </summary>
    Private _CAFControlsCellFormatting As Boolean

#End Region

#Region " Selecting items in the grid "

    ''' <summary>
    ''' A right-click on a header or cell first makes the column under the pointer the current
    ''' column, so a context menu opened afterwards acts on that column; every click is then
    ''' re-raised as this control's MouseDown.
    ''' </summary>
    Private Sub DataGrid_MouseDown(sender As Object, e As MouseEventArgs)
        'Ensure the correct cell is selected before invoking a context menu
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim ptClicked As System.Drawing.Point
            ' Control.MousePosition is in screen coordinates, so it is converted to the grid's
            ' client space, which HitTest and ColumnFromPoint expect.
            ptClicked = m_DataGrid.PointToClient(Control.MousePosition)

            Select Case m_DataGrid.HitTest(ptClicked.X, ptClicked.Y)
                Case GridArea.ColumnHeader, GridArea.Cell
                    m_DataGrid.CurrentColumn = m_DataGrid.ColumnFromPoint(ptClicked.X, ptClicked.Y)
            End Select
        End If

        ' Raised after CurrentColumn is updated, so listeners already see the clicked column.
        Me.OnMouseDown(e)
    End Sub

    ''' <summary>
    ''' Copies the grid's sort into m_view after the user changes it. The keys are added in the
    ''' grid's key order, so multi-column priority is kept: grid keys Name ascending then Date
    ''' descending become Name Ascending then Date Descending in the view. Nothing happens when
    ''' there is no view.
    ''' </summary>
    Private Sub DataGrid_SortKeysChanged(ByVal sender As Object, ByVal e As EventArgs)
        If Not IsNothing(m_view) Then
            MarkSelectedViewAsCustomised()

            ' Cleared first so the loop below rebuilds the user sort orders from the grid's
            ' current keys alone.
            m_view.SortOrders.RemoveAllUserExpressions()
            'Update the view column by column
            If DataGrid.RootTable.SortKeys.Count > 0 Then
                For Each skItem As GridEXSortKey In DataGrid.RootTable.SortKeys
                    If skItem.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending Then
                        m_view.SortOrders.SetColumnSortOrder(SortDirection.Ascending, skItem.Column.Key, True)
                    Else
                        m_view.SortOrders.SetColumnSortOrder(SortDirection.Descending, skItem.Column.Key, True)
                    End If
                Next
            End If

            ' Selection moves to the first row after a re-sort instead of keeping a row number
            ' that now points at a different record.
            If Me.RecordCount > 0 Then
                Me.SelectedRowNumber = 0
            End If

            ' While the grid is loading, or with only part of the data fetched, the data is
            ' reloaded with LoadMinimal and no row kept selected, so the new sort is applied
            ' through a reload.
            If m_blnIsLoadingGrid = True OrElse Me.IsDataPartiallyloaded = True Then
                'Force a reload
                Me.LoadData(LoadDataOption.LoadMinimal, KeepRowSelected.None)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Ignored during loads and programmatic selection so bulk changes do not raise
    ''' SelectedRowChanged once per row; otherwise SetUpControls(False) runs before the event is
    ''' raised.
    ''' </summary>
    Private Sub DataGrid_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs)
        If m_blnIsLoadingGrid = True OrElse m_blnIsSelectingItemsInGrid = True Then
            Return
        End If

        SetUpControls(False)

        'Raise the SelectedRowChanged event
        OnSelectedRowChanged()
    End Sub

    ''' <summary>
    ''' Outside a load, the aggregate (total) row is filled from the database when
    ''' AlwaysGetAggregatesFromDatabase is set or when only part of the data is loaded. The
    ''' LoadingRow event is raised for every row except during programmatic selection.
    ''' </summary>
    Private Sub DataGrid_LoadingRow(ByVal sender As Object, ByVal e As RowLoadEventArgs)

        If m_blnIsSelectingItemsInGrid = True Then Return

        If e.Row.RowType = RowType.AggregateRow AndAlso _
            (Me.AlwaysGetAggregatesFromDatabase = True Or Me.IsDataPartiallyloaded = True) AndAlso _
                Not m_blnIsLoadingGrid Then

            Me.LoadAggregateRowFromDB(e.Row)
        End If

        RaiseEvent LoadingRow(sender, e)
    End Sub

    ''' <summary>
    ''' Returns True only when the column's Tag is a String equal to "hide_data"; no tag, a tag of
    ''' another type or any other text gives False. col must not be Nothing.
    ''' </summary>
    Public Shared Function DoesColumnNeedBlankingOut(ByVal col As GridEXColumn) As Boolean
        FENSALIXCheck.CheckNotNothing(col, "col")
        Return Not col.Tag Is Nothing AndAlso col.Tag.GetType.Equals(GetType(String)) AndAlso CType(col.Tag, String) = "hide_data"
    End Function

    ''' <summary>
    ''' Group aggregate cells lose their enclosing parentheses before anything else, so that step
    ''' also runs during programmatic selection. The two early returns below skip raising
    ''' FormattingRow.
    ''' </summary>
    Private Sub DataGrid_FormattingRow(ByVal sender As Object, ByVal e As RowLoadEventArgs)

        If e.Row.RowType = RowType.GroupAggregateRow Then
            For Each col As GridEXColumn In e.Row.Table.Columns
                Dim cell As GridEXCell = e.Row.Cells(col)
                If Len(cell.Text) > 0 AndAlso col.AggregateFunction <> Janus.Windows.GridEX.AggregateFunction.None Then
                    cell.Text = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(cell.Text, "(", ")")
                End If
            Next
        End If

        If m_blnIsSelectingItemsInGrid Then Return

        If Me.m_DataGrid.RootTable.Columns.Count = 0 Then
            Return
        End If

        'Blank out some fields
        If m_blnMustBlankOutAtleast1Field Then

            For Each col As GridEXColumn In e.Row.Table.Columns
                ' Set cell text to blank, for controls which have been marked as dimmed
                If FENSALIXWinDataGrid.DoesColumnNeedBlankingOut(col) Then
                    ' Ordinary rows are always masked; in the total row only a cell that has a
                    ' value is masked, so an empty total stays blank; group aggregate rows are
                    ' left as they are.
                    If Not e.Row.RowType = RowType.GroupAggregateRow AndAlso _
                            (e.Row.RowType <> RowType.AggregateRow OrElse e.Row.Cells(col).Value IsNot Nothing) Then
                        e.Row.Cells(col).Text = "******"
                    End If
                End If
                ' For info-icon columns on ordinary rows with text, the full text goes into a
                ' wrapped tooltip and the icon is drawn; the cell text itself is kept.
                If Me.m_ColumnsWithInfoIcon.Contains(col.Index) Then
                    Dim cell As GridEXCell = e.Row.Cells(col.Index)

                    If Not e.Row.RowType = RowType.GroupAggregateRow AndAlso _
                            (e.Row.RowType <> RowType.AggregateRow) AndAlso
                            Len(cell.Text) > 0 Then
                        cell.ToolTipText = FENSALIXStringLibrary.WrapLines(cell.Text)
                        cell.Image = InfoIcon
                    End If
                End If
            Next col
        End If

        RaiseEvent FormattingRow(sender, e)
    End Sub

    ''' <summary>
    ''' Loaded from the image store on first use and cached in m_InfoIcon, so later rows reuse the
    ''' same image.
    ''' </summary>
    Private ReadOnly Property InfoIcon As System.Drawing.Image
        Get
            If m_InfoIcon Is Nothing Then
                m_InfoIcon = FENSALIXImageStore.GetImage(FENSALIXImageStore.ImageType.IconInfo)
            End If
            Return Me.m_InfoIcon
        End Get
    End Property

    Private Sub DataGrid_DragLeave(ByVal sender As Object, e As EventArgs)
        Me.OnDragLeave(e)
    End Sub

    'Read in more data once the user has scrolled down to the end
    Private Sub DataGrid_Scroll(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Ignored during a full load or a single-row reload, so a scroll cannot start another load
        ' while one is running.
        If Not Me.m_blnIsLoadingGrid AndAlso Not Me.m_blnIsReloadingSingleRow Then
            LoadDataIfGridHasReachedTheEnd()
        End If
    End Sub

    ''' <summary>
    ''' Collapsing rows can bring the last row into view without any scrolling, so the same end
    ''' check runs here.
    ''' </summary>
    Private Sub m_DataGrid_RowCollapsed(sender As Object, e As RowActionEventArgs) Handles m_DataGrid.RowCollapsed
        LoadDataIfGridHasReachedTheEnd()
    End Sub

    ''' <summary>
    ''' Requests the next batch with LoadMore, keeping the row position, only when the end is
    ''' visible, the grid may load data and the data is only partly loaded.
    ''' </summary>
    Private Sub LoadDataIfGridHasReachedTheEnd()
        Dim blnHasReachedTheEnd As Boolean

        blnHasReachedTheEnd = GetHasGridIsNearTheEnd()

        If GetCanGridLoadData() Then
            If blnHasReachedTheEnd AndAlso Me.IsDataPartiallyloaded Then
                Me.LoadData(LoadDataOption.LoadMore, KeepRowSelected.RowPosition)
            End If
        End If
    End Sub

    ''' <summary>
    ''' With 100 rows the check is lastVisibleRow &gt; 98, so it is true once row 99, the last row,
    ''' is visible. -1, no visible row, also counts as the end, which covers an empty grid.
    ''' </summary>
    Private Function GetHasGridIsNearTheEnd() As Boolean
        Dim lastVisibleRow As Integer = Me.m_DataGrid.LastVisibleRow(True)
        Dim rowCount As Integer = Me.m_DataGrid.RowCount
        Return lastVisibleRow > rowCount - 2 OrElse lastVisibleRow = -1
    End Function

    ''' <summary>
    ''' A last visible row at or beyond rowCount - 1 counts as the end; with 100 rows that means row
    ''' 99 is visible.
    ''' </summary>
    Private Function GetHasGridReachedTheEnd() As Boolean
        ' http://www.codeproject.com/KB/show/Janus.aspx?Grid_Dot_NET_Tips_and_Tricks
        Dim lastVisibleRow As Integer = Me.m_DataGrid.LastVisibleRow(False)
        Dim rowCount As Integer = Me.m_DataGrid.RowCount
        Dim firstVisibleRow As Integer = Me.m_DataGrid.VerticalScrollPosition
        Dim firstVisibleColumn As Integer = Me.m_DataGrid.HorizontalScrollPosition

        Dim hScrollBarVisible As Boolean = Me.m_DataGrid.HorizontalScroll.Visible
        Dim visibleRectangle As Rectangle = Me.m_DataGrid.ClientRectangle
        Dim blnHasReachedTheEnd As Boolean
        If m_DataGrid.TotalRow = InheritableBoolean.True Then
            'The last row is a total row
            blnHasReachedTheEnd = lastVisibleRow >= rowCount - 1 OrElse lastVisibleRow = -1
        Else
            'The last row is not a total row
            blnHasReachedTheEnd = lastVisibleRow >= rowCount - 1 OrElse lastVisibleRow = -1
        End If

        ' Reaching the end counts only when the data table does not allow reloading or the grid is
        ' in the complete state.
        Return blnHasReachedTheEnd AndAlso (Not Me.DataTable.AllowReloadData OrElse Me.InternalGridState = GridState.GridState4_Complete)
    End Function

    ''' <summary>
    ''' Loading is allowed when AllowReloadData is set, or for a first load: a DataTable exists, has
    ''' not loaded data and has no rows. With no DataTable and no reload allowed the result is
    ''' False.
    ''' </summary>
    Private Function GetCanGridLoadData() As Boolean
        Return Me.AllowReloadData OrElse (Not Me.DataTable Is Nothing AndAlso _
                Not Me.DataTable.HasLoadedData AndAlso Me.DataTable.Rows.Count = 0)
    End Function

    ''' <summary>
    ''' Handles single clicks only; double clicks go to DataGrid_MouseDoubleClick. A left click on a
    ''' details cell runs the details command. A click on a data cell selects that column in the
    ''' find panel and raises ClickColumn. A header click clears m_SelectedItems.
    ''' </summary>
    Private Sub DataGrid_MouseClick(sender As Object, e As MouseEventArgs)
        If e.Clicks > 1 Then Return
        Dim bs As MouseButtons = e.Button

        OnMouseClick(e)

        Dim HitType As GridArea
        Dim col As GridEXColumn
        Dim blnOpenDetailsForm As Boolean = False
        Dim strClickedColName As String = ""
        ' A NullReferenceException from hit testing is swallowed; strClickedColName then keeps
        ' whatever it held, and an empty name makes the later steps do nothing.
        Try
            HitType = DataGrid.HitTest
            col = DataGrid.ColumnFromPoint
            If Not col Is Nothing AndAlso col IsNot Nothing Then
                strClickedColName = col.Key
            End If

            ' "btnDetails" is the key given to the details column in CreateJanusGrid.
            If strClickedColName = "btnDetails" Then
                'Assume this column can only be the details button
                If HitType = GridArea.Cell Then
                    'The user has hit the button - open the details form
                    blnOpenDetailsForm = True
                End If
            ElseIf HitType = GridArea.Cell Then
                'If the user has clicked on a data column find out the name of that column
                If Not col Is Nothing Then
                    ' Only a visible column with a DataMember has its Key replaced; any other
                    ' column keeps its Key, which is then used below as the column name.
                    With col
                        If .Visible = True AndAlso Len(.DataMember) > 0 Then
                            strClickedColName = .DataMember
                        End If
                    End With
                End If
            ElseIf HitType = GridArea.FilterRow Then

            ElseIf HitType = GridArea.ColumnHeader Then
                ' Clicking a column header clears the stored selected items.
                m_SelectedItems.Clear()
            End If

        Catch ex As NullReferenceException
            'do nothing

        End Try

        ' The details form opens only for the left button; a right click on the details cell falls
        ' through to the else branch, where the name check skips it.
        If (blnOpenDetailsForm And e.Button = Windows.Forms.MouseButtons.Left) Then
            ' If the user hits the details button, definitely open the details form
            ' regardless of the setting in the database
            Try
                UserAttemptingToExecuteDetailsCommand()
            Catch oEx As Exception
                ' When optimising for debugging the exception is rethrown so it surfaces;
                ' otherwise it is shown to the user.
                If FENSALIXEnvironmentLibrary.ShouldOptimiseForDebugging Then Throw
                FENSALIXMessagePresentation.ShowExceptionMessage(oEx, Me.FindForm, Me)
            End Try
        Else

            If Len(strClickedColName) > 0 AndAlso strClickedColName <> "btnDetails" Then

                ' If the user has clicked the check box or a data column
                If m_FindPanel IsNot Nothing Then
                    ' A failure to select the find column is ignored so the ClickColumn event
                    ' below is still raised.
                    Try
                        m_FindPanel.SelectFindColumn(strClickedColName)
                    Catch ex As Exception
                        ' Do nothing
                    End Try
                End If

                If Not DataTable Is Nothing Then
                    ' TryCast gives Nothing when the column is not a FENSALIXDataColumn, and
                    ' ClickColumn is still raised with that Nothing column.
                    Dim col2 As FENSALIXDataColumn = TryCast(DataTable.Columns(strClickedColName), FENSALIXDataColumn)
                    Dim eColumnChange As New DataColumnChangeEventArgs(Me.SelectedRow, col2, Nothing)
                    OnClickColumn(New FENSALIXColumnClickedEventArgs(Me.SelectedRow, col2, bs))
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' An enabled command runs; a visible but disabled one shows a fading warning; a hidden one
    ''' does nothing.
    ''' </summary>
    Private Sub UserAttemptingToExecuteDetailsCommand()
        If Me.ViewDetailsCommand.GetIsEnabled Then
            Me.ViewDetailsCommand.Execute(Nothing)
        ElseIf Me.ViewDetailsCommand.GetIsVisible Then
            FENSALIXMessagePresentation.ShowMessage("Viewing details is not enabled", "Details command disabled",
                                               Me.FindForm, Me, MessageIconType.WarningMessage,
                                               MessageType.FadingMessage)
        End If
    End Sub

    ''' <summary>
    ''' Unlike a single click, this raises DoubleClickColumn only when the DataTable contains the
    ''' clicked column and it is a FENSALIXDataColumn. A subscriber that sets Handled stops the
    ''' details form from opening; otherwise the form opens only when DoubleClickToOpenDetailsForm
    ''' is set.
    ''' </summary>
    Private Sub DataGrid_MouseDoubleClick(sender As Object, e As MouseEventArgs)
        Me.OnMouseDoubleClick(e)

        Dim HitArea As GridArea
        Dim bs As MouseButtons = e.Button

        Dim strClickedColName As String = ""
        ' Once the grid is disposed only OnMouseDoubleClick above runs.
        If Not m_DataGrid.IsDisposed Then
            HitArea = m_DataGrid.HitTest
            Try
                Dim col As GridEXColumn = m_DataGrid.ColumnFromPoint
                If Not col Is Nothing AndAlso col IsNot Nothing Then
                    strClickedColName = col.Key
                End If

                If strClickedColName <> "btnDetails" AndAlso _
                        HitArea = GridArea.Cell AndAlso Not col Is Nothing Then

                    'If the user has clicked on a data column find out the name of that column
                    With col
                        If .Visible = True AndAlso Len(.DataMember) > 0 Then
                            strClickedColName = .DataMember
                        End If
                    End With
                End If
            Catch oEx As NullReferenceException
                'do nothing
            End Try

            If Len(strClickedColName) > 0 AndAlso
                    HitArea = GridArea.Cell Then

                Dim eColumnChange As New DataColumnChangeEventArgs(Me.SelectedRow, Nothing, Nothing)

                Dim col2 As FENSALIXDataColumn = Nothing
                If Not Me.DataTable Is Nothing Then
                    If Me.DataTable.Columns.Contains(strClickedColName) Then
                        col2 = TryCast(Me.DataTable.Columns(strClickedColName), FENSALIXDataColumn)
                    End If
                End If

                If Not col2 Is Nothing Then
                    Dim ea As New FENSALIXColumnClickedEventArgs(Me.SelectedRow, col2, bs)
                    Me.OnDoubleClickColumn(ea)
                    ' Handled lets a DoubleClickColumn subscriber replace the default details
                    ' action.
                    If Not ea.Handled Then
                        Try
                            If DoubleClickToOpenDetailsForm Then UserAttemptingToExecuteDetailsCommand()
                        Catch oEx As Exception
                            If FENSALIXEnvironmentLibrary.ShouldOptimiseForDebugging Then Throw
                            FENSALIXMessagePresentation.ShowExceptionMessage(oEx, Me.FindForm, Me)
                        End Try
                    End If
                End If

            End If
        End If

    End Sub

    Private Sub DataGrid_MouseEnter(sender As Object, e As EventArgs)
        Me.OnMouseEnter(e)
    End Sub

    Private Sub DataGrid_MouseHover(sender As Object, e As EventArgs)
        Me.OnMouseHover(e)
    End Sub

    Private Sub DataGrid_MouseLeave(sender As Object, e As EventArgs)
        Me.OnMouseLeave(e)
    End Sub

    ''' <summary>
    ''' Dragging a column to a new position counts as a view change, just as re-sorting does.
    ''' </summary>
    Private Sub DataGrid_ColumnMoved(sender As Object, e As ColumnActionEventArgs)
        MarkSelectedViewAsCustomised()
    End Sub

#End Region

#Region " Properties and Methods "

    ''' <summary>
    ''' In GridState2 (has data source, grid not yet set up) the getter first calls
    ''' EnsureGridIsSetup(True), so outside callers get a set-up grid. The handlers here use
    ''' m_DataGrid directly, which skips that step.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property DataGrid As GridEX
        Get
            Select Case Me.InternalGridState
                Case GridState.GridState2_HasDataSource_AwaitingSetupJanusGrid
                    Me.EnsureGridIsSetup(True)
            End Select
            Return Me.m_DataGrid
        End Get
    End Property

    ''' <summary>
    ''' Overridable factory for the inner grid. When the root table has no columns it adds the
    ''' checkbox selector column and then the details column, so both come before any columns added
    ''' later. Standard appearance is then applied and SetupMenu is called before the grid is
    ''' returned.
    ''' </summary>
    Protected Overridable Function CreateJanusGrid() As GridEX
        Dim grid As New GridEX With {
            .EnterKeyBehavior = EnterKeyBehavior.TabToNextControl,
            .Dock = DockStyle.Fill,
            .BorderStyle = BorderStyle.None,
            .CellToolTip = CellToolTip.ShowEllipsesOnly,
            .GroupByBoxVisible = False,
            .RowHeaders = InheritableBoolean.True,
            .SelectionMode = SelectionMode.MultipleSelection,
            .UpdateMode = UpdateMode.CurrentCellValidation
            }

        With grid
            ' Makes sure a root table exists before its properties are set below.
            If .RootTable Is Nothing Then .RootTable = New GridEXTable()
            With .RootTable
                .AllowAddNew = InheritableBoolean.False
                .AllowDelete = InheritableBoolean.False
                .CellToolTip = CellToolTip.ShowEllipsesOnly
                .RowHeaderWidth = 18
                .RowHeight = 20
                .HeaderLines = Me.HeaderLines
                .HeaderFormatStyle.LineAlignment = Janus.Windows.GridEX.TextAlignment.Center
                ' Only an empty root table gets the two fixed columns, so a table that already has
                ' columns never gets duplicates.
                If .Columns.Count = 0 Then

                    ' Keyed by m_strSelectedCheckboxName; HasSelectedCheckbox and
                    ' SetDataGridAllowViewCheckBox look the column up by this key. ActAsSelector
                    ' links its check state to row selection.
                    m_CheckBoxColumn = New GridEXColumn(m_strSelectedCheckboxName)
                    With m_CheckBoxColumn
                        .ButtonDisplayMode = CellButtonDisplayMode.ShowOnlyInEditMode
                        .AllowDrag = False
                        .AllowGroup = False
                        .AllowRemove = InheritableBoolean.False
                        .AllowSize = False
                        .AllowSort = False
                        .CellToolTip = CellToolTip.UseCellToolTipText
                        .HeaderToolTip = "Click header to toggle check box values for all rows"
                        .Width = 20
                        .Selectable = True
                        .ActAsSelector = True
                        .EditType = EditType.CheckBox
                    End With ' col
                    .Columns.Add(m_CheckBoxColumn)

                    ' The "btnDetails" key is what the click handlers and
                    ' SetDataGridAllowViewDetails look for; the column is NoEdit and not
                    ' selectable.
                    m_DetailsButtonColumn = New GridEXColumn("btnDetails")
                    With m_DetailsButtonColumn
                        .ButtonDisplayMode = CellButtonDisplayMode.ShowOnlyInEditMode
                        .ButtonText = "..."
                        .Caption = ""
                        .TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                        .ButtonStyle = ButtonStyle.ComboButton
                        .AllowDrag = False
                        .AllowGroup = False
                        .AllowRemove = InheritableBoolean.False
                        .AllowSize = False
                        .AllowSort = False
                        .CellToolTip = CellToolTip.UseCellToolTipText
                        .CellToolTipText = "Open a details form for this record."
                        .Width = 22
                        .EditType = EditType.NoEdit
                        .Selectable = False
                    End With ' col

                    .Columns.Add(m_DetailsButtonColumn)

                End If
            End With
        End With

        With grid
            .VisualStyle = BrivaBexStandardAppearanceLibrary.GridVisualStyle

            ' Standard properties
            BrivaBexStandardAppearanceLibrary.SetStandardGridProperties(grid)

            ' Set after SetStandardGridProperties, so this control's alternating-colour setting is
            ' the one kept even if the standard call also sets it.
            .AlternatingColors = Me.UseAlternatingColours
        End With

        'Setup the details arrows menu
        SetupMenu()

        Return grid
    End Function

    ''' <summary>
    ''' True only when the grid and its root table exist and hold a column keyed by
    ''' m_strSelectedCheckboxName.
    ''' </summary>
    <Browsable(False)>
    Private ReadOnly Property HasSelectedCheckbox As Boolean
        Get
            If Not m_DataGrid Is Nothing AndAlso Not m_DataGrid.RootTable Is Nothing AndAlso
                    m_DataGrid.RootTable.Columns.Contains(m_strSelectedCheckboxName) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

#Region " Appearance "

    ''' <summary>
    ''' Applies the shared colours to the grid and panels; the grid is skipped when it has not been
    ''' created yet, and the panels are styled either way.
    ''' </summary>
    Public Sub SetStandardAppearance() Implements IBrivaBexStandardAppearanceLibraryCustomAppearance.SetStandardAppearance
        If Not m_DataGrid Is Nothing Then
            BrivaBexStandardAppearanceLibrary.SetStandardGridProperties(m_DataGrid)
        End If

        Me.TableLayoutPanel1.BackColor = BrivaBexStandardAppearanceLibrary.ControlBackgroundColour
        Me.uiPanelGrid.BackColor = BrivaBexStandardAppearanceLibrary.ControlBackgroundColour
        Me.uiPanelGrid.ForeColor = BrivaBexStandardAppearanceLibrary.ControlTextColour
        Me.uiPanelGrid.InnerContainerFormatStyle.BackColor = BrivaBexStandardAppearanceLibrary.ControlBackgroundColour
        Me.uiPanelGrid.InnerContainerFormatStyle.ForeColor = BrivaBexStandardAppearanceLibrary.ControlTextColour

        BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(Me.TableLayoutPanel1)
        BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(Me.pnlSearchButtons)
        Me.pnlLoadingData.BackColor = BrivaBexStandardAppearanceLibrary.ControlBackgroundColour
        Me.pnlLoadingData.ForeColor = BrivaBexStandardAppearanceLibrary.ReadOnlyColourFieldText
        Me.lblLoadingData.ForeColor = BrivaBexStandardAppearanceLibrary.ReadOnlyColourFieldText
        Me.lblLoadingDataHeading.BackColor = BrivaBexStandardAppearanceLibrary.TabHighlightColour
        Me.lblLoadingDataHeading.ForeColor = BrivaBexStandardAppearanceLibrary.TabHighlightTextColour
    End Sub

#End Region

    ''' <summary>
    ''' Applies per-view settings: sorting and column dragging from ViewSettingsCommand, single or
    ''' multiple selection from m_AllowMultiSelect, and the visibility of the details and checkbox
    ''' columns. Does nothing before the grid exists.
    ''' </summary>
    Protected Overridable Sub SetupGridProperties()
        If Not Me.m_DataGrid Is Nothing Then

            With m_DataGrid
                .EnsureVisible()

                .AutomaticSort = Me.ViewSettingsCommand.AllowSorting
                .AllowColumnDrag = Me.ViewSettingsCommand.AllowChangeColumns

                ' Set up edit mode
                If m_AllowMultiSelect Then
                    .SelectionMode = SelectionMode.MultipleSelection
                Else
                    .SelectionMode = SelectionMode.SingleSelection

                End If
            End With ' m_DataGrid

            SetDataGridAllowViewDetails(Me.ViewDetailsCommand.IsVisible)
            SetDataGridAllowViewCheckBox(m_blnIncludeCheckBoxes)
        End If
    End Sub

    ''' <summary>
    ''' Every call adds each handler again, so it must run once per grid; a second call on the same
    ''' grid would make every handler run twice per event.
    ''' </summary>
    Protected Overridable Sub AddEventHandlersToInternalGrid(ByVal grid As GridEX)
        AddHandler grid.CellUpdated, AddressOf DataGrid_CellUpdated
        AddHandler grid.Click, AddressOf DataGrid_Click
        AddHandler grid.ColumnMoved, AddressOf DataGrid_ColumnMoved
        AddHandler grid.DoubleClick, AddressOf DataGrid_DoubleClick
        AddHandler grid.DragLeave, AddressOf DataGrid_DragLeave
        AddHandler grid.EditModeChanged, AddressOf Me.DataGrid_EditModeChanged
        AddHandler grid.FormattingRow, AddressOf DataGrid_FormattingRow
        AddHandler grid.KeyDown, AddressOf DataGrid_KeyDown
        AddHandler grid.LoadingRow, AddressOf DataGrid_LoadingRow
        AddHandler grid.MouseClick, AddressOf DataGrid_MouseClick
        AddHandler grid.MouseDoubleClick, AddressOf DataGrid_MouseDoubleClick
        AddHandler grid.MouseDown, AddressOf DataGrid_MouseDown
        AddHandler grid.MouseEnter, AddressOf DataGrid_MouseEnter
        AddHandler grid.MouseHover, AddressOf DataGrid_MouseHover
        AddHandler grid.MouseLeave, AddressOf DataGrid_MouseLeave
        AddHandler grid.SelectionChanged, AddressOf DataGrid_SelectionChanged
        AddHandler grid.SortKeysChanged, AddressOf DataGrid_SortKeysChanged
        AddHandler grid.EditingCell, AddressOf DataGrid_EditingCell
        AddHandler grid.Scroll, AddressOf DataGrid_Scroll
        AddHandler grid.DrawGridArea, AddressOf DataGrid_DrawGridArea
    End Sub

    ''' <summary>
    ''' Shows or hides the details column; does nothing when the grid, its root table or the column
    ''' is missing.
    ''' </summary>
    Protected Overridable Sub SetDataGridAllowViewDetails(ByVal AllowViewDetails As Boolean)
        If Not m_DataGrid Is Nothing AndAlso Not m_DataGrid.RootTable Is Nothing AndAlso m_DataGrid.RootTable.Columns.Contains("btnDetails") Then
            m_DataGrid.RootTable.Columns("btnDetails").Visible = AllowViewDetails
        End If
    End Sub

    ''' <summary>
    ''' Same as SetDataGridAllowViewDetails, but for the checkbox column.
    ''' </summary>
    Protected Overridable Sub SetDataGridAllowViewCheckBox(ByVal AllowViewCheckBox As Boolean)
        If Not m_DataGrid Is Nothing AndAlso Not m_DataGrid.RootTable Is Nothing AndAlso HasSelectedCheckbox() Then
            m_DataGrid.RootTable.Columns(m_strSelectedCheckboxName).Visible = AllowViewCheckBox
        End If
    End Sub

    ''' <summary>
    ''' Delegates to the library only when the grid, its root table and a view all exist.
    ''' </summary>
    Protected Friend Overridable Sub AddSortKeys()
        If Not Me.m_DataGrid Is Nothing AndAlso Me.m_DataGrid.RootTable IsNot Nothing AndAlso Me.m_view IsNot Nothing Then
            FENSALIXDataViewJanusGridExLibrary.AddSortKeys(Me.m_DataGrid, Me.m_view)
        End If
    End Sub

    ''' <summary>
    ''' The getter returns 0 when there is no grid. The setter is ignored for an empty grid;
    ''' otherwise it moves the current row and scrolls it into view, as DataGrid_SortKeysChanged
    ''' does with 0.
    ''' </summary>
    <Browsable(False)>
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public Property SelectedRowNumber() As Integer
        Get
            If m_DataGrid Is Nothing Then Return 0

            Return m_DataGrid.Row
        End Get
        Set(value As Integer)
            If Not m_DataGrid Is Nothing AndAlso m_DataGrid.RowCount > 0 Then
                m_DataGrid.Row = value
                m_DataGrid.EnsureVisible(value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' A view counts as a report when it has a report definition; no view means False.
    ''' </summary>
    Protected Friend ReadOnly Property IsReport As Boolean
        Get
            Return Not Me.m_view Is Nothing AndAlso Not Me.m_view.GetReportDefinition Is Nothing
        End Get
    End Property

    ''' <summary>
    ''' DefaultValue(False) lets the designer skip serialising the property while it is False.
    ''' </summary>
    <System.ComponentModel.DefaultValue(False)>
    Public Property CAFControlsCellFormatting() As Boolean
        Get
            Return _CAFControlsCellFormatting
        End Get
        Set(ByVal value As Boolean)
            _CAFControlsCellFormatting = value
        End Set
    End Property

#End Region

End Class
