' Shared helpers that connect Janus GridEX grids with ADO.NET rows. They turn selected grid items
' into DataRows, either in click order or in grid position order. They find grid rows from
' DataRows, through a DataRowView or by comparing primary keys, and build filter conditions from
' column DataMembers to find records. MoveOrderedSelectedRows checks the edges, hands the selected
' rows to MoveOrderedRows in grid order, then shifts the current row and the selection by one.
' Other helpers fill lists from enums, set up lookup grids, format durations and add or remove
' groups, restoring GroupTotals afterwards.
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.EditControls
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.VallaDor.CCCDataSetLibrary

Public Class FENSALIXJanusGridExLibrary

    ''' <summary>
    ''' Any exception while reading the item's row is swallowed and returned as Nothing, so callers
    ''' see "no row" instead of an error.
    ''' </summary>
    Public Shared Function FindDataRowForSelectedItem(SelectedItem As GridEXSelectedItem) As DataRow
        Try
            Return FindDataRowForGridRow(SelectedItem.GetRow())
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' A Nothing grid row returns Nothing before DataRow is read; otherwise the bound item in
    ''' GridRow.DataRow is passed to FindDataRow for conversion.
    ''' </summary>
    Public Shared Function FindDataRowForGridRow(GridRow As GridEXRow) As DataRow
        If GridRow Is Nothing Then Return Nothing
        Return FindDataRow(GridRow.DataRow)
    End Function

    ''' <summary>
    ''' Converts selected Gridrows to datarows, in the order that they were clicked.
    ''' </summary>
    Public Shared Function GetDataRowsFromSelectedItemsInOrderClicked(SelectedItems As GridEXSelectedItemCollection) As DataRow()
        FENSALIXCheck.CheckNotNothing(SelectedItems, "SelectedItems")

        ' Items with no DataRow are skipped, so the array can be shorter than the selection; order
        ' follows the collection index.
        Dim list As New List(Of DataRow)(SelectedItems.Count)
        For c = 0 To SelectedItems.Count - 1
            Dim row = FindDataRowForSelectedItem(SelectedItems(c))
            If row IsNot Nothing Then list.Add(row)
        Next
        Return list.ToArray()
    End Function

    ''' <summary>
    ''' Converts selected Gridrows to datarows, in the order that they appear in the grid.
    ''' </summary>
    Public Shared Function GetDataRowsFromSelectedItems(SelectedItems As GridEXSelectedItemCollection) As DataRow()
        FENSALIXCheck.CheckNotNothing(SelectedItems, "SelectedItems")
        ' Keys are grid positions, so sorting by key gives top-to-bottom order: items selected at
        ' positions 5, 2, 8 come back as the rows at 2, 5, 8. Two items with the same Position
        ' would make Dictionary.Add throw.
        Dim temp As New Dictionary(Of Integer, DataRow)(SelectedItems.Count)
        For c = 0 To SelectedItems.Count - 1
            Dim si = SelectedItems(c)
            Dim tempdr = FindDataRowForSelectedItem(si)
            If tempdr IsNot Nothing Then temp.Add(si.Position, tempdr)
        Next
        Dim list As New List(Of DataRow)(SelectedItems.Count)
        For Each kvp In temp.OrderBy(Function(p) p.Key)
            list.Add(kvp.Value)
        Next
        Return list.ToArray()
    End Function

    ''' <summary>
    ''' Same ordering as GetDataRowsFromSelectedItems, for a plain array. A Nothing element yields
    ''' no DataRow and is skipped before its Position is read.
    ''' </summary>
    Public Shared Function GetDataRowsFromRowCollection(Items As GridEXRow()) As DataRow()
        FENSALIXCheck.CheckNotNothing(Items, "SelectedItems")
        Dim temp As New Dictionary(Of Integer, DataRow)(Items.Count)
        For c = 0 To Items.Length - 1
            Dim si = Items(c)
            Dim tempdr = FindDataRowForGridRow(si)
            If tempdr IsNot Nothing Then temp.Add(si.Position, tempdr)
        Next
        Dim list As New List(Of DataRow)(Items.Count)
        For Each kvp In temp.OrderBy(Function(p) p.Key)
            list.Add(kvp.Value)
        Next
        Return list.ToArray()
    End Function

    ''' <summary>
    ''' Returns the bound items as they are, without FindDataRow conversion and without the
    ''' exception guard of FindDataRowForSelectedItem; Nothing items are left out.
    ''' </summary>
    Public Shared Function GetDataItemsFromSelectedItems(SelectedItems As GridEXSelectedItemCollection) As Object()
        FENSALIXCheck.CheckNotNothing(SelectedItems, "SelectedItems")
        Dim list As New List(Of Object)(SelectedItems.Count)
        For c = 0 To SelectedItems.Count - 1
            Dim row = SelectedItems(c).GetRow.DataRow
            If row IsNot Nothing Then list.Add(row)
        Next
        Return list.ToArray()
    End Function

    ''' <summary>
    ''' Searches for the row within the grid.
    ''' </summary>
    ''' <param name="Grid">Grid to search in.</param>
    ''' <param name="row">Dataview row, dataviewrowview or DataRow</param>
    ''' <returns>Gridrow if found, nothing if not.</returns>
    Public Shared Function FindGridRowFromDataRow(Grid As GridEX, row As Object) As GridEXRow
        FENSALIXCheck.CheckNotNothing(Grid, "Grid")
        ' Both casts are tried. Any other type leaves both Nothing, and the result is Nothing.
        Dim DataRowView As DataRowView = TryCast(row, DataRowView)
        Dim DataRow As DataRow = TryCast(row, DataRow)
        Dim dv As DataView = TryCast(Grid.DataSource, DataView)
        Dim result As GridEXRow = Nothing
        If (DataRowView IsNot Nothing) Then
            result = Grid.GetRow(DataRowView)
        ElseIf ((DataRow IsNot Nothing) AndAlso (dv IsNot Nothing)) Then
            For Each TempRow As DataRowView In dv
                If GetIsPrimaryKeyEqual(TempRow.Row, DataRow) Then
                    result = Grid.GetRow(TempRow)
                    Exit For
                End If
            Next
        End If
        Return result
    End Function

    ''' <summary>
    ''' Finds the position in the grid of the specified datarow.
    ''' </summary>
    ''' <param name="Grid">Grid to examine.</param>
    ''' <param name="row">Row to look for.</param>
    ''' <returns>Index position, or -1 if not found.</returns>
    Public Shared Function GetGridPositionFromDataRow(Grid As GridEX, row As Object) As Integer
        ' -1 is the not-found value; otherwise the GridEX row's own Position is returned.
        Dim foundRow = FindGridRowFromDataRow(Grid, row)
        If foundRow Is Nothing Then Return -1
        Return foundRow.Position
    End Function


    ''' <summary>
    ''' Attempts to locate the specified row by a unique code, and a value.
    ''' </summary>
    ''' <param name="Grid">Gridex to search in.</param>
    ''' <param name="KeyColumnName">Data member to look for.</param>
    ''' <param name="KeyColumnValue">Object to look at.</param>
    ''' <returns>True if found, false it not.</returns>
    Public Shared Function FindRow(Grid As GridEX, KeyColumnName As String, KeyColumnValue As Object) As Boolean
        FENSALIXCheck.CheckNotNothing(Grid, "Grid")

        ' An empty grid returns False without looking up the column. The column is matched by
        ' DataMember, ignoring case, not by column key.
        If Grid.RecordCount > 0 Then
            Dim fc As New GridEXFilterCondition
            Dim c = FindColumnForDataMember(Grid, KeyColumnName)
            If c Is Nothing Then Return False
            fc.AddCondition(LogicalOperator.And, New GridEXFilterCondition(c, ConditionOperator.Equal, KeyColumnValue))
            Return Grid.Find(fc, -1, 1)
        End If
        Return False
    End Function

    ''' <summary>
    ''' Used to find a row/record in the grid, using a datarow with a defined primary key.
    ''' </summary>
    ''' <param name="Grid">Grid to search.</param>
    ''' <param name="RowToFind">Row to find (must have a primary key).</param>
    ''' <returns>True if found, false if not.</returns>
    Public Shared Function FindRow(Grid As GridEX, RowToFind As DataRow) As Boolean
        FENSALIXCheck.CheckNotNothing(Grid, "Grid")
        FENSALIXCheck.CheckNotNothing(RowToFind, "RowToFind")
        Dim mf As DataColumn()
        ' PrimaryKey is read through FENSALIXDataTable when possible. A member redeclared
        ' there is bound by the static type, so it would not be reached through DataTable.
        Dim ct = TryCast(RowToFind.Table, FENSALIXDataTable)
        If ct IsNot Nothing Then
            mf = ct.PrimaryKey
        Else
            mf = RowToFind.Table.PrimaryKey
        End If
        ' A table with no primary key returns False.
        If Grid.RecordCount > 0 AndAlso mf.Length > 0 Then
            Dim fc As New GridEXFilterCondition
            ' One equality condition per key column, joined with And, so every part of a composite
            ' key must match. If any key column has no grid column, the whole search returns False
            ' rather than matching on fewer parts.
            For Each dc In mf
                Dim c = FindColumnForDataMember(Grid, dc.ColumnName)
                If c Is Nothing Then Return False
                fc.AddCondition(LogicalOperator.And, New GridEXFilterCondition(c, ConditionOperator.Equal, GetRowItemData(RowToFind, dc)))
            Next
            Return Grid.Find(fc, -1, 1)
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Finds the column in the GridEX for a specific datamember name.
    ''' </summary>
    ''' <param name="Grid">Grid to search.</param>
    ''' <param name="Datamember">Datum to find.</param>
    ''' <returns>Returns the column, or nothing if not found.</returns>
    Public Shared Function FindColumnForDataMember(Grid As GridEX, Datamember As String) As GridEXColumn
        FENSALIXCheck.CheckNotNothing(Grid, "Grid")
        ' Only RootTable columns are searched, and the first case-insensitive match is returned.
        For Each c As GridEXColumn In Grid.RootTable.Columns
            If String.Equals(c.DataMember, Datamember, StringComparison.OrdinalIgnoreCase) Then Return c

        Next
        Return Nothing
    End Function

    Public Shared Sub MoveOrderedSelectedRows(Grid As GridEX, OrderColumnName As String, Direction As FENSALIXMoveOrderedRows)
        ' Overload with no extra row filter.
        MoveOrderedSelectedRows(Grid, OrderColumnName, Direction, Nothing)
    End Sub

    Public Shared Sub MoveOrderedSelectedRows(Grid As GridEX, OrderColumnName As String, Direction As FENSALIXMoveOrderedRows, AdditionalRowFilter As String)
        FENSALIXCheck.CheckNotNothing(Grid, "Grid")
        ' A grid with fewer than two rows has nothing to move.
        If Grid.RowCount > 1 Then
            Dim CurrentGridPos = Grid.Row
            ' Positions are captured before the move, because reordering changes which rows sit at
            ' each position.
            Dim oldPositions As New List(Of Integer)

            For Each Item As GridEXSelectedItem In Grid.SelectedItems
                oldPositions.Add(Item.Position)
            Next

            Dim LastRow = Grid.RowCount - 1
            ' If any selected item already sits at the edge it would move past, the whole move is
            ' abandoned. For example, rows 0 and 3 selected and moved up: nothing happens, so the
            ' selected rows keep their spacing.
            For Each item As GridEXSelectedItem In Grid.SelectedItems
                If item.Position = LastRow AndAlso Direction = FENSALIXMoveOrderedRows.MoveItemDownList Then Exit Sub
                If item.Position = 0 AndAlso Direction = FENSALIXMoveOrderedRows.MoveItemUpList Then Exit Sub
            Next
            ' Rows are passed in grid order, not click order.
            MoveOrderedRows(GetDataRowsFromSelectedItems(Grid.SelectedItems), OrderColumnName, Direction, AdditionalRowFilter)

            ' The current row follows the move by one position in the same direction.
            If Direction = FENSALIXMoveOrderedRows.MoveItemDownList Then
                Grid.Row = CurrentGridPos + 1
            Else
                Grid.Row = CurrentGridPos - 1
            End If

            Grid.SelectedItems.Clear()
            For Each Pos In oldPositions
                If Direction = FENSALIXMoveOrderedRows.MoveItemDownList Then
                    Pos = Pos + 1
                Else
                    Pos = Pos - 1
                End If
                ' Clamps to the grid: an old position 9 in a 10-row grid moved down gives 10,
                ' which becomes 9. An empty grid gives -1, which the next check skips.
                Dim rowcount = Grid.RowCount
                If Pos >= rowcount Then
                    Pos = rowcount - 1
                ElseIf Pos < 0 Then
                    Pos = 0
                End If

                If Pos >= 0 Then Grid.SelectedItems.Add(Pos)

            Next


        End If
    End Sub

    ''' <summary>
    ''' Clamps the target: 15 in a 10-row grid becomes 9 and -3 becomes 0. Nothing moves in an empty
    ''' grid or when already on the target. Errors from setting Row are swallowed.
    ''' </summary>
    Public Shared Sub MoveToNearestRow(Grid As GridEX, RowNumber As Integer)
        FENSALIXCheck.CheckNotNothing(Grid, "Grid")
        Try
            Dim newTargetRow As Integer = 0
            If RowNumber < 0 Then
                newTargetRow = 0
            ElseIf RowNumber > (Grid.RowCount - 1) Then
                newTargetRow = Grid.RowCount - 1
            Else
                newTargetRow = RowNumber
            End If
            If Grid.RowCount > 0 AndAlso Grid.Row <> newTargetRow Then
                Grid.Row = newTargetRow


            End If
        Catch ex As Exception
        End Try

    End Sub

    Public Shared Sub SetDataBindingKeepRowPosition(Grid As GridEX, DataSource As Object, DataMember As String)
        FENSALIXCheck.CheckNotNothing(Grid, "Grid")
        ' The target is the lower of the current row and the topmost selected position, read
        ' before rebinding in case rebinding changes them.
        Dim targetPosition = Grid.Row
        For Each SelectedItem As GridEXSelectedItem In Grid.SelectedItems
            If SelectedItem.Position < targetPosition Then targetPosition = SelectedItem.Position
        Next
        Grid.SetDataBinding(DataSource, DataMember)
        Try
            Grid.Refetch()
        Catch ex As Exception
            'don't care
        End Try
        ' MoveToNearestRow clamps the target, so a smaller new data set still lands on a valid
        ' row.
        MoveToNearestRow(Grid, targetPosition)
    End Sub

    Public Shared Sub SelectAll(Grid As GridEX)
        FENSALIXCheck.CheckNotNothing(Grid, "Grid")
        ' Grids with selection turned off are left alone. Existing selections are not cleared
        ' first; every position is added.
        If Grid.SelectionMode <> SelectionMode.None Then

            For c = 0 To Grid.RowCount - 1
                Grid.SelectedItems.Add(c)
            Next
        End If
    End Sub


    ''' <summary>
    ''' Each member is added with its name as text and its value converted to the enum's underlying
    ''' type, such as Integer, so the value compares with numeric data rather than enum values.
    ''' ShowNiceCaption passes the name through ChangeNameToFriendlyName.
    ''' </summary>
    Public Shared Sub AddItemsFromEnum(DropDownList As UIComboBox, EnumType As Type, ShowNiceCaption As Boolean)
        For Each e In System.Enum.GetValues(EnumType)
            Dim name = System.Enum.GetName(EnumType, e)
            If ShowNiceCaption Then name = FENSALIXStringLibrary.ChangeNameToFriendlyName(name)
            DropDownList.Items.Add(name, Convert.ChangeType(e, System.Enum.GetUnderlyingType(EnumType)))
        Next
    End Sub

    Public Shared Sub AddItemsFromEnum(DropDownList As UIComboBox, EnumType As Type)
        AddItemsFromEnum(DropDownList, EnumType, False)
    End Sub

    Public Shared Sub AddItemsFromEnum(ValueList As GridEXValueListItemCollection, EnumType As Type)
        For Each e In System.Enum.GetValues(EnumType)
            ' The value-list Add takes the value first and the text second, the reverse of the
            ' UIComboBox call; names are shown without the friendly-name change.
            ValueList.Add(Convert.ChangeType(e, System.Enum.GetUnderlyingType(EnumType)), System.Enum.GetName(EnumType, e))
        Next
    End Sub

    Public Shared Sub LoadGridFromLookup(ByVal grid As GridEX, ByVal l As FENSALIXLookup)
        FENSALIXCheck.CheckNotNothing(grid, "grid")
        FENSALIXCheck.CheckNotNothing(l, "l")


        ' Fills the lookup's table through its own adapter before building the grid.
        ' InitialiseGridFromLookup alone does no loading.
        l.DataTable.TableAdapter.Load(l.DataTable, l.DataView)
        InitialiseGridFromLookup(grid, l)
    End Sub

    Public Shared Sub InitialiseGridFromLookup(ByVal grid As GridEX, ByVal l As FENSALIXLookup)
        InitialiseGridFromLookup(grid, l, True)
    End Sub

    Public Shared Sub InitialiseGridFromLookup(ByVal grid As GridEX, ByVal l As FENSALIXLookup, blnShouldUsePermissionsForLookupDropdown As Boolean)
        FENSALIXCheck.CheckNotNothing(grid, "grid")
        FENSALIXCheck.CheckNotNothing(l, "l")

        ' Existing grid columns are cleared only when the view has ordered columns; otherwise an
        ' exception is thrown and the grid is left as it was.
        Dim cols = l.DataView.Columns.SelectOrdered.ToArray
        If cols.Length > 0 Then
            grid.CurrentTable.Columns.Clear()
            For Each col In cols
                ' The permissions flag is passed inverted as AddColumn's fourth argument.
                FENSALIXDataViewJanusGridExLibrary.AddColumn(grid.CurrentTable, col, True, (blnShouldUsePermissionsForLookupDropdown = False))
            Next
        Else
            Throw New FENSALIXTechnicalException("Cannot create a lookup, the data source has no description columns defined")
        End If

        FENSALIXDataViewJanusGridExLibrary.AddSortKeys(grid, l.DataView)

        ' Binding comes last, after columns and sort keys are in place, and binds to the DataTable
        ' rather than the DataView.
        grid.SetDataBinding(l.DataTable, "")
    End Sub

    Public Shared Sub ExpandDropDownColumnsToFit(ByVal cbo As MultiColumnCombo)
        Dim g = cbo.DropDownList
        Dim ccbowidth = cbo.Width
        ' Auto-resize is turned off so the scaled widths set below are kept.
        g.ColumnAutoResize = False
        Dim Total As Integer = 0
        For Each c As GridEXColumn In g.RootTable.Columns
            If c.Visible Then Total += c.Width
        Next
        ' Visible columns are widened in proportion only when their total is narrower than the
        ' combo minus 2. For a 300-wide combo with columns 100 and 50, f is 2 and they become 200
        ' and 100. Wider sets are never shrunk, and hidden columns are ignored.
        If Total > 0 AndAlso Total < ccbowidth - 2 Then
            Dim f = ccbowidth / Total
            For Each c As GridEXColumn In g.RootTable.Columns
                If c.Visible Then c.Width = CInt(c.Width * f)
            Next
        End If
    End Sub

    Public Shared Sub SelectItemsFromRowCollection(grid As GridEX, rows() As Object)
        ' Selection is replaced, not extended. Rows not found in the grid are skipped; each lookup
        ' may scan the whole view.
        grid.SelectedItems.Clear()
        For Each cust In rows
            Dim row = cust
            Dim r = GetGridPositionFromDataRow(grid, row)
            If r >= 0 Then grid.SelectedItems.Add(r)
        Next
    End Sub

    Public Shared Sub OnGridFormattingRow_FormatTimeDuration(ColumnName As String, e As RowLoadEventArgs)
        ' Cells with no such column, blank values or values that fail conversion keep their
        ' existing text.
        If e.Row.Table.Columns.Contains(ColumnName) Then
            Try
                Dim val = e.Row.Cells(ColumnName).Value
                If Not FENSALIXBlankLibrary.IsBlank(val) Then
                    ' The value is in seconds. 5430 shows "1 hr(s) 30 min(s)", because the
                    ' remainder 1830 is divided by 60 with the fraction dropped. Exactly 3600
                    ' falls to the minutes branch as "60 min(s)".
                    If CDec(val) > 3600 Then
                        e.Row.Cells(ColumnName).Text = Convert.ToInt32(Math.Truncate((CDec(val) / 3600))) & " hr(s) " & ((CInt(val) Mod 3600) \ 60) & " min(s)"
                    ElseIf CDec(val) > 60 Then
                        e.Row.Cells(ColumnName).Text = Convert.ToInt32(Math.Truncate((CDec(val) / 60))) & " min(s)"
                    Else
                        ' Values up to 60 show as seconds; CInt rounds half to even, so 59.5 shows
                        ' "60 sec(s)".
                        e.Row.Cells(ColumnName).Text = CInt(val) & " sec(s)"
                    End If
                End If

            Catch ex As Exception
            End Try


        End If
    End Sub

    Public Shared Sub SetupGridExGroup(ByVal Grid As GridEX, ByVal ShowByGrouping As Boolean, ByVal GroupingColumnName As String, ByVal HideGroupPrefix As Boolean)

        If ShowByGrouping Then
            ' The grouping is added as a custom group in ascending order.
            AddGridExGroup(Grid, HideGroupPrefix, True, GroupingColumnName, SortOrder.Ascending)
        Else
            ' Removes only custom groups and groups not of type FENSALIXJanusGridExGroup;
            ' other groups stay.
            ClearGridExGroups(Grid)
        End If

    End Sub

    Public Shared Function AddGridExGroup(ByVal Grid As GridEX, ByVal HideGroupPrefix As Boolean, AddAsCustomGroup As Boolean, ByVal GroupingColumnName As String, SortOrder As SortOrder) As FENSALIXJanusGridExGroup
        Dim grp As FENSALIXJanusGridExGroup = Nothing

        ' The group row colour is set even when the column is missing.
        Grid.GroupRowFormatStyle.ForeColor = BrivaBexStandardAppearanceLibrary.GridHeaderForeColour

        Dim GridTable As GridEXTable = Grid.Tables.Item(0)
        ' Only the first table is checked; a missing column adds nothing and Nothing is returned.
        If GridTable.Columns.Contains(GroupingColumnName) Then


            Dim GroupColumn As GridEXColumn = GridTable.Columns(GroupingColumnName)
            grp = New FENSALIXJanusGridExGroup(GroupColumn, SortOrder)
            grp.IsCustomGroup = AddAsCustomGroup
            If HideGroupPrefix Then
                grp.GroupPrefix = ""
            End If
            GridTable.Groups.Add(grp)
        End If
        Return grp
    End Function

    Public Shared Sub ClearGridExGroups(ByVal Grid As GridEX)
        ' Removes custom groups and any groups not of type FENSALIXJanusGridExGroup, for every
        ' column.
        ClearGridExGroups(Grid, True, False)
    End Sub


    Friend Shared Sub ClearGridExGroups(ByVal Grid As GridEX, ByVal blnRemoveCustomGroups As Boolean, ByVal blnRemoveNonCustomGroups As Boolean)
        ClearGridExGroups(Grid, blnRemoveCustomGroups, blnRemoveNonCustomGroups, Nothing)
    End Sub

    Friend Shared Sub ClearGridExGroups(ByVal Grid As GridEX, ByVal blnRemoveCustomGroups As Boolean, ByVal blnRemoveNonCustomGroups As Boolean, KeyToRemove As String)
        ' Group totals are switched off while groups are removed; the Finally block restores the
        ' previous level even if removal throws.
        Dim TotalsLevel = Grid.GroupTotals
        Try
            Grid.GroupTotals = GroupTotals.None

            Dim GridTable As GridEXTable = Grid.Tables.Item(0)
            Dim i As Integer = 0

            ' The index moves on only when nothing is removed, because RemoveAt shifts the later
            ' groups down into slot i.
            While i < GridTable.Groups.Count
                Dim g = TryCast(GridTable.Groups(i), FENSALIXJanusGridExGroup)
                ' Groups that are not FENSALIXJanusGridExGroup always qualify for removal,
                ' whatever the two flags say.
                If g Is Nothing OrElse (g.IsCustomGroup AndAlso blnRemoveCustomGroups) OrElse (Not g.IsCustomGroup AndAlso blnRemoveNonCustomGroups) Then
                    ' A Nothing or empty key removes every group that qualifies; otherwise only
                    ' groups whose column key matches, ignoring case.
                    If Len(KeyToRemove) = 0 OrElse String.Compare(GridTable.Groups(i).Column.Key, KeyToRemove, StringComparison.OrdinalIgnoreCase) = 0 Then
                        GridTable.Groups.RemoveAt(i)
                    Else
                        i = i + 1
                    End If
                Else
                    i = i + 1
                End If
            End While
        Finally
            Grid.GroupTotals = TotalsLevel
        End Try

    End Sub

End Class
