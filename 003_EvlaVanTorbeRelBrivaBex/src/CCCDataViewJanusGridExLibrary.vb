' Builds and maintains a Janus GridEX grid from a data view definition: it creates the columns,
' decides which ones can be edited, lays them out in column sets or report heading groups, and
' adds conditional formatting, sort keys and owner-drawn cell painting. Each public Shared entry
' point forwards to an Overridable Core method on the object returned by GetInstance, so a
' replacement instance can change any step. AddColumnsCore calls AddColumnCore once per view
' column, and AddColumnCore applies field permissions before the IsEditable check runs.
' AddFormatConditions adds hidden expression columns that ClearFormatConditions later removes by
' name. All of these methods read and change the grid's RootTable.
Imports Janus.Data
Imports Janus.Windows.CalendarCombo
Imports Janus.Windows.GridEX

''' <summary>
''' Callers use the Shared methods; only the Core methods are Overridable, so behaviour is changed
''' by overriding them rather than the Shared wrappers.
''' </summary>
Public Class CCCDataViewJanusGridExLibrary : Inherits VallaDor.CCCbaseSharedReplaceableLibrary(Of CCCDataViewJanusGridExLibrary)

    Public Sub New()
        ' The parameterless constructor passes False for UseAsLocalInstance; the other constructor
        ' lets the caller choose the value.
        MyBase.New(False)
    End Sub

    Public Sub New(ByVal UseAsLocalInstance As Boolean)
        MyBase.New(UseAsLocalInstance)
    End Sub

#Region "Shared access to instance functions"

    Public Shared Sub AddColumns( _
       ByVal DataGrid As GridEX, _
       ByVal view As VallaDor.FENSALIXDataViewDataSet, _
       ByVal table As DataTable, _
       ByVal AllowEdit As Boolean, _
       ByVal HideSystemFormatting As Boolean, _
       ByVal CustomEditorProvider As ICCCGridColumnCustomEditorProvider, _
       ByVal CAFControlsCellFormatting As Boolean)
        ' Rebuilds every column of the root table from the view. The full sequence and its
        ' ordering rules are in AddColumnsCore.
        GetInstance().AddColumnsCore(DataGrid, view, table, AllowEdit, HideSystemFormatting, CustomEditorProvider, _
                                     CAFControlsCellFormatting)
    End Sub

    Public Shared Sub AddColumnsForHeadings( _
       ByVal DataGrid As GridEX, _
       ByVal Report As VallaDor.CCCReportDataSet, _
       ByVal view As VallaDor.FENSALIXDataViewDataSet, _
       ByVal table As DataTable, _
       ByVal HideSystemFormatting As Boolean)
        ' Builds the grouped report layout described in AddColumnsForHeadingsCore. Unlike
        ' AddColumns, no column is ever made editable.
        GetInstance().AddColumnsForHeadingsCore(DataGrid, Report, view, table, HideSystemFormatting)
    End Sub

    Public Shared Function AddColumn(ByVal t As GridEXTable, ByVal viewcol As VallaDor.FENSALIX_DataView_ColumnRow, ByVal HideSystemFormatting As Boolean) As GridEXColumn
        ' Always applies field permissions, which is the same as passing IgnorePermissions as
        ' False.
        Return AddColumn(t, viewcol, HideSystemFormatting, False)
    End Function

    Public Shared Function AddColumn(ByVal t As GridEXTable, ByVal viewcol As VallaDor.FENSALIX_DataView_ColumnRow, ByVal HideSystemFormatting As Boolean, ByVal IgnorePermissions As Boolean) As GridEXColumn
        ' Always passes False for CAFControlsCellFormatting, so a column added this way is never
        ' switched to owner-drawn mode. It is also left as NoEdit.
        Return GetInstance().AddColumnCore(t, viewcol, HideSystemFormatting, IgnorePermissions, False)
    End Function

    ''' <summary>
    ''' Adds formatting conditions to the DataGrid.
    ''' </summary>
    ''' <param name="DataGrid"></param>
    ''' <param name="view"></param>
    Public Shared Sub AddFormatConditions(ByVal DataGrid As GridEX, ByVal table As VallaDor.CCCDataTable, ByVal view As VallaDor.FENSALIXDataViewDataSet)
        ' Each condition is attached to grid columns looked up by key, so the columns must already
        ' exist; a view column with no matching grid column gets no condition.
        GetInstance().AddFormatConditionsCore(DataGrid, table, view)
    End Sub


    ''' <summary>
    ''' Clears the format conditions added for the given DataGrid.
    ''' </summary>
    ''' <param name="DataGrid"></param>
    ''' <param name="table"></param>
    Public Shared Sub ClearFormatConditions(ByVal DataGrid As GridEX, _
                                            ByVal table As VallaDor.CCCDataTable)
        ' Besides the conditions, this also removes the hidden expression columns that
        ' AddFormatCondition put into the root table.
        GetInstance().ClearFormatConditionsCore(DataGrid, table)
    End Sub


    ''' <summary>
    ''' Adds the sort keys for the given view into the Janus data grid.
    ''' </summary>
    ''' <param name="DataGrid"></param>
    ''' <param name="view"></param>
    Public Shared Sub AddSortKeys(ByVal DataGrid As GridEX, _
                                  ByVal view As VallaDor.FENSALIXDataViewDataSet)
        ' When the view has search expressions, the search score replaces every user sort order;
        ' see AddSortKeysCore.
        GetInstance.AddSortKeysCore(DataGrid, view)
    End Sub

    Public Shared Function GetAggregateFunction(ByVal AgFunc As VallaDor.AggregateFunction) As AggregateFunction
        ' RowCount maps to Janus Count. None, and any value not listed, map to
        ' AggregateFunction.None, so an unknown value shows no total.
        Select Case AgFunc
            Case VallaDor.AggregateFunction.Average
                Return AggregateFunction.Average
            Case VallaDor.AggregateFunction.RowCount
                Return AggregateFunction.Count
            Case VallaDor.AggregateFunction.Maximum
                Return AggregateFunction.Max
            Case VallaDor.AggregateFunction.Minimum
                Return AggregateFunction.Min
            Case VallaDor.AggregateFunction.StandardDeviation
                Return AggregateFunction.StdDev
            Case VallaDor.AggregateFunction.Sum
                Return AggregateFunction.Sum
            Case VallaDor.AggregateFunction.None
                Return AggregateFunction.None
            Case Else
                Return AggregateFunction.None
        End Select
    End Function


    ''' <summary>
    ''' Take the expected formatting for labels and apply it to the total column
    ''' </summary>
    ''' <param name="TotalColumn"></param>
    ''' <param name="col"></param>
    Public Shared Sub SetGroupTotalsHeadingFormatting(ByVal TotalColumn As GridEXGroupHeaderTotal, _
                                                      ByVal col As VallaDor.ICCCAvailableColumn)
        ' Unlike SetColumnFormatting, a missing font name or size falls back to the scaled default
        ' font here.
        GetInstance().SetGroupTotalsHeadingFormattingCore(TotalColumn, col)
    End Sub


#End Region


    ''' <summary>
    ''' Rebuilds the root table in a fixed order. It clears conditions, saves the checkbox and
    ''' details columns and clones the groups, then clears groups before columns. Next it re-adds
    ''' the saved columns and restores the current row, then adds one grid column per ordered view
    ''' column and sets its editability. Finally it restores auto-resize, re-adds the groups against
    ''' the new columns and applies column sets or list layout.
    ''' </summary>
    Protected Overridable Sub AddColumnsCore( _
       ByVal DataGrid As GridEX, _
       ByVal view As VallaDor.FENSALIXDataViewDataSet, _
       ByVal table As DataTable, _
       ByVal AllowEdit As Boolean, _
       ByVal HideSystemFormatting As Boolean, _
       ByVal CustomEditorProvider As ICCCGridColumnCustomEditorProvider, _
       ByVal CAFControlsCellFormatting As Boolean)

        Call VallaDor.CCCCheck.CheckNotNothing(DataGrid, "DataGrid")
        Call VallaDor.CCCCheck.CheckNotNothing(view, "view")
        Call VallaDor.CCCCheck.CheckNotNothing(table, "table")

        Dim root As GridEXTable = DataGrid.RootTable
        ' Binds the root table to the data table by name, so table.TableName must match the member
        ' the grid's data source exposes.
        root.DataMember = table.TableName
        ' Editing is switched on at both table and grid level. Whether a given cell can really be
        ' edited is decided by each column's EditType, which AddColumnCore sets to NoEdit.
        root.AllowEdit = InheritableBoolean.True

        DataGrid.AllowEdit = InheritableBoolean.True

        'need to remove all format conditions
        root.FormatConditions.Clear()
        ' Auto-resize is switched off while columns are removed and re-added, and the saved value
        ' is put back after the column loop.
        Dim ColumnAutoResizeValue As Boolean = DataGrid.ColumnAutoResize
        DataGrid.ColumnAutoResize = False

        'Must keep checkbox and detail columns and re-add them
        'Otherwise they cant be aligned next to each other
        Dim CheckboxColumn As GridEXColumn = root.Columns("chkSelected")
        If CheckboxColumn IsNot Nothing Then
            CheckboxColumn.CellStyle.BackColor = BrivaBexStandardAppearanceLibrary.ReadOnlyColourGridCell
        End If

        Dim DetailsColumn As GridEXColumn = root.Columns("btnDetails")
        If DetailsColumn IsNot Nothing Then
            DetailsColumn.CellStyle.BackColor = BrivaBexStandardAppearanceLibrary.ReadOnlyColourGridCell
        End If

        ' Groups hold references to columns that are about to be cleared. Clones are kept so that
        ' AddGroups can point them at the new columns with the same key.
        Dim oldGroups As New List(Of GridEXGroup)
        For Each grp As GridEXGroup In root.Groups
            oldGroups.Add(grp.Clone)
        Next


        ' The current row is saved before clearing, because clearing columns can move it. It is
        ' put back, clamped to the new row count, after the saved columns are re-added.
        Dim RowToRestoreAfterClear As Integer = DataGrid.Row
        Try
            'sometimes an exception in thrown during group.clear()
            'Cannot access a disposed object.
            'Object name: 'GridEXTable'.

            root.Groups.Clear() 'must do BEFOR Columns.Clear or an error occurs
        Catch ex As Exception

        End Try


        Try
            'If we do not remove the columns then any error occuring during data binding (change column type) is not corrected
            'this then ends up in a formatting exception in styles throwing and error and blanking the screen
            root.Columns.Clear()
        Catch ex As Exception
        End Try

        If CheckboxColumn IsNot Nothing Then
            ' Re-adding the saved columns before the view columns places them ahead of the view
            ' columns in the collection. AddColumnSets later gathers these view-less columns into
            ' the "FixedButtonSet".
            root.Columns.Add(CheckboxColumn)
        End If
        If DetailsColumn IsNot Nothing Then
            root.Columns.Add(DetailsColumn)
        End If

        Try
            ' Clamps the saved row to the last row. For example, a saved row of 10 with 4 rows
            ' gives 3, and with no rows it becomes -1. Any exception from setting DataGrid.Row is
            ' ignored.
            If RowToRestoreAfterClear > DataGrid.RowCount - 1 Then
                RowToRestoreAfterClear = DataGrid.RowCount - 1
            End If

            DataGrid.Row = RowToRestoreAfterClear
        Catch ex As Exception
        End Try


        ' Runs before the loop so that any columns it adds to the view are included in
        ' SelectOrdered and get grid columns.
        view.Columns.AddPKColumns()

        Dim viewcol As VallaDor.FENSALIX_DataView_ColumnRow
        For Each viewcol In view.Columns.SelectOrdered
            ' AddColumnCore may set viewcol.IsEditable to False for read-only or hidden-data
            ' permissions, so it must run before the editability test below.
            Dim gridCol As GridEXColumn = AddColumnCore(root, viewcol, HideSystemFormatting, False, CAFControlsCellFormatting)

            'determine column editability
            If AllowEdit And viewcol.IsEditable.Value Then
                'date field may be edited
                Call MakeColumnEditable(gridCol, viewcol, CustomEditorProvider, view)
            Else
                ' Non-editable columns keep a NoEdit editor. A plain white cell background is
                ' cleared so the grid's own default shows, while any other explicit colour from
                ' SetColumnFormatting is kept.
                gridCol.EditType = EditType.NoEdit
                If gridCol.CellStyle.BackColor = Color.White Then gridCol.CellStyle.BackColor = Nothing
            End If
        Next

        ' The saved auto-resize value is put back only after every column has its width from
        ' AddColumnCore.
        DataGrid.ColumnAutoResize = ColumnAutoResizeValue
        'Add the Grouping in
        Call AddGroups(DataGrid, oldGroups)

        'add the column sets up
        If view.UseColumnSets Then
            ' With column sets the layout comes from AddColumnSets; otherwise the table reverts to
            ' list layout, so a layout left over from an earlier view does not remain.
            Call AddColumnSets(root, view)
        Else
            root.CellLayoutMode = CellLayoutMode.List
        End If

    End Sub

    ''' <summary>
    ''' Re-adds the cloned groups to the rebuilt root table. A column group is pointed at the new
    ''' column with the same key; it is dropped if no such column exists, and an error while adding
    ''' it is ignored. A custom group has the column in each of its row conditions repointed, and
    ''' its add is not wrapped in a Try.
    ''' </summary>
    Protected Overridable Sub AddGroups(ByVal DataGrid As GridEX, ByVal GroupsToAdd As List(Of GridEXGroup))
        Call VallaDor.CCCCheck.CheckNotNothing(DataGrid, "DataGrid")
        Dim root As GridEXTable = DataGrid.RootTable
        For Each grp As GridEXGroup In GroupsToAdd
            'Create deep copy of groups
            If grp.Column IsNot Nothing Then
                Dim newcol As GridEXColumn = root.Columns(grp.Column.Key)
                If newcol IsNot Nothing Then
                    grp.Column = newcol
                    Try
                        root.Groups.Add(grp)
                    Catch ex As Exception
                        'error adding grouping so ignore
                    End Try
                End If
            ElseIf grp.CustomGroup IsNot Nothing Then
                'in order to clone the custom group we have to modify the referance in the customgroup group collection
                'otherwise you get the following error:
                '"Logic Error: column is already in another table."

                For Each x As GridEXCustomGroupRow In grp.CustomGroup.GroupRows
                    ' Looks the column up by key in the new root table, since the cloned condition
                    ' still refers to the column object that was cleared.
                    Dim colx As GridEXColumn = root.Columns(x.Condition.Column.Key)
                    x.Condition.Column = colx
                Next
                root.Groups.Add(grp)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Lays the table out as one row of column sets, walking GridTable.Columns in collection order.
    ''' A visible view column with no ColumnSets value gets its own one-column set, keyed by the
    ''' view row's primary key. Visible view columns that share a ColumnSets name go side by side in
    ''' one set captioned with that name. Visible grid columns not described by the view go into
    ''' "FixedButtonSet" at position 0. Hidden view columns get no set.
    ''' </summary>
    Protected Overridable Sub AddColumnSets(ByVal GridTable As GridEXTable, ByVal CCCView As VallaDor.FENSALIXDataViewDataSet)
        GridTable.ColumnSets.Clear()

        Dim AddedColumnSets As New List(Of GridEXColumnSet)
        Dim ColSet As GridEXColumnSet = New GridEXColumnSet
        Dim HasAddedFixedbuttonSet As Boolean = False

        GridTable.CellLayoutMode = CellLayoutMode.ColumnSets
        GridTable.ColumnSetRowCount = 1

        Dim gridCol As GridEXColumn
        For Each gridCol In GridTable.Columns
            Dim viewCol As VallaDor.FENSALIX_DataView_ColumnRow
            Dim ColumnSetName As String = String.Empty
            viewCol = CCCView.Columns.FindByDataViewColumnName(gridCol.Key)
            If viewCol IsNot Nothing Then
                ' Convert.ToString turns a missing value into an empty string, so such a column is
                ' treated as having no column set.
                ColumnSetName = Convert.ToString(viewCol.ColumnSets)
            End If

            If viewCol IsNot Nothing AndAlso VallaDor.FENSALIXBlankLibrary.IsBlank(ColumnSetName) Then
                'for fields without a column set so that they keep existing column set
                If viewCol.IsVisible Then
                    gridCol = GridTable.Columns(viewCol.DataViewColumnName)
                    ColSet = New GridEXColumnSet
                    ColSet.ColumnCount = 0
                    ColSet.Key = Convert.ToString(viewCol.RowPrimaryKey)
                    ColSet.Caption = ""
                    ColSet.ColumnCount = 1
                    GridTable.ColumnSets.Add(ColSet)
                    ' The single cell takes the column's current width, which AddColumnCore has
                    ' already set.
                    ColSet.SetColumnWidth(0, gridCol.Width)
                    ColSet.Add(gridCol, 0, 0)
                    Continue For
                End If
            ElseIf viewCol IsNot Nothing Then
                'For Column that is in a column set then ensure its in there
                If viewCol.IsVisible AndAlso Not AddedColumnSets.Where(Function(columnset As GridEXColumnSet) columnset.Key = ColumnSetName).Select(Function(x) x).Any Then
                    ColSet = New GridEXColumnSet
                    ColSet.ColumnCount = 0
                    ColSet.Key = ColumnSetName
                    ColSet.Caption = ColumnSetName
                    ColSet.Width = 0
                    GridTable.ColumnSets.Add(ColSet)
                    AddedColumnSets.Add(ColSet)
                End If

                If viewCol.IsVisible Then
                    gridCol = GridTable.Columns(viewCol.DataViewColumnName)
                    ' With no stored width the column keeps the one AddColumnCore gave it.
                    If viewCol.ColumnWidth.HasValue Then gridCol.Width = viewCol.ColumnWidth.Value
                    ColSet = New GridEXColumnSet
                    ColSet = GridTable.ColumnSets(ColumnSetName)
                    ' Each visible member widens its set by one cell, and the new column goes into
                    ' the last cell. For example, the third member raises ColumnCount to 3 and is
                    ' placed at index 2 with its own width.
                    ColSet.ColumnCount += 1
                    ColSet.SetColumnWidth(ColSet.ColumnCount - 1, gridCol.Width)
                    ColSet.Add(gridCol, 0, ColSet.ColumnCount - 1)
                    Continue For
                End If
            End If


            'for table fixedbutton columns that are always on far right set column set top
            If viewCol Is Nothing AndAlso gridCol.Visible Then
                If Not AddedColumnSets.Where(Function(columnset As GridEXColumnSet) columnset.Key = "FixedButtonSet").Select(Function(x) x).Any Then
                    ColSet = New GridEXColumnSet
                    ColSet.ColumnCount = 0
                    ColSet.Key = "FixedButtonSet"
                    ColSet.Caption = ""


                    GridTable.ColumnSets.Add(ColSet)
                    HasAddedFixedbuttonSet = True
                    AddedColumnSets.Add(ColSet)
                End If

                gridCol = gridCol
                ColSet = New GridEXColumnSet
                ColSet = GridTable.ColumnSets("FixedButtonSet")
                ColSet.ColumnCount += 1
                ColSet.Add(gridCol, 0, ColSet.ColumnCount - 1)
                ' Setting Position to 0 after every addition keeps the fixed button set first
                ' among the column sets.
                GridTable.ColumnSets("FixedButtonSet").Position = 0
                Continue For
            End If

        Next


        If HasAddedFixedbuttonSet Then
            ' The fixed set's width is 22 per column, so two button columns give a width of 44.
            ' The individual cells in this set are not given widths.
            GridTable.ColumnSets("FixedButtonSet").Width = GridTable.ColumnSets("FixedButtonSet").ColumnCount * 22
        End If
    End Sub

    ''' <summary>
    ''' Builds a report layout in two passes. First, visible view columns whose aggregation type is
    ''' None are turned into hidden columns gathered into composite custom groups, one group per run
    ''' of equal ReportHeadingLevel. Second, report columns with no heading level are added as
    ''' ordinary visible columns that cannot be grouped, carrying the report's aggregation.
    ''' </summary>
    Protected Overridable Sub AddColumnsForHeadingsCore( _
       ByVal DataGrid As GridEX, _
       ByVal Report As VallaDor.CCCReportDataSet, _
       ByVal view As VallaDor.FENSALIXDataViewDataSet, _
       ByVal table As DataTable, _
       ByVal HideSystemFormatting As Boolean _
      )
        Call VallaDor.CCCCheck.CheckNotNothing(DataGrid, "DataGrid")
        Call VallaDor.CCCCheck.CheckNotNothing(view, "view")
        Call VallaDor.CCCCheck.CheckNotNothing(table, "table")

        Dim CheckboxColumn As GridEXColumn

        'Must keep checkbox and detail columns and re-add them
        CheckboxColumn = DataGrid.RootTable.Columns("btnDetails")
        DataGrid.RootTable.FormatConditions.Clear()
        DataGrid.RootTable.Columns.Clear()
        If CheckboxColumn IsNot Nothing Then DataGrid.RootTable.Columns.Add(CheckboxColumn)

        DataGrid.GroupByBoxVisible = False
        DataGrid.RootTable.AllowGroup = True
        ' The heading columns are hidden and shown through the group rows, and the group-by box is
        ' hidden so users cannot rearrange the groups.
        DataGrid.RootTable.HideColumnsWhenGrouped = InheritableBoolean.True


        Dim LevelList As New List(Of List(Of VallaDor.FENSALIX_Report_ColumnRow))
        Dim LastLevel As Integer = 0
        ' Only columns whose aggregation type is present and equal to None count as headings; a
        ' column with no aggregation value is left out.
        For Each viewCol As VallaDor.FENSALIX_DataView_ColumnRow _
           In view.Columns.SelectVisibleColumns _
              .Where(Function(r) (r.ColumnTotalAggregationTypeID.HasValue AndAlso r.ColumnTotalAggregationTypeID.Value = VallaDor.AggregateFunction.None))

            Dim ReportCol As VallaDor.FENSALIX_Report_ColumnRow = Report.Columns.FindByCaption(viewCol.DataViewColumnName)
            ' Only consecutive columns with the same level share a list. For example, levels 1, 1,
            ' 2, 1 give three lists: [1,1], [2] and [1]. A column with no level starts a new list
            ' and resets LastLevel to 0.
            If ReportCol.ReportHeadingLevel.HasValue AndAlso LastLevel = ReportCol.ReportHeadingLevel.Value Then
                'same heading level so add to existing
                LevelList(LevelList.Count - 1).Add(ReportCol)
            Else
                'Report heading has changed so must create a new one
                LevelList.Add(New List(Of VallaDor.FENSALIX_Report_ColumnRow)(New VallaDor.FENSALIX_Report_ColumnRow() {ReportCol}))
            End If
            LastLevel = ReportCol.ReportHeadingLevel.GetValueOrDefault
        Next

        If LevelList.Count > 0 Then

            ' The indent is set only when there is at least one heading group.
            DataGrid.GroupIndent = 25

            DataGrid.RootTable.CustomGroups.Clear()

            'add one extra for all the non grouping columns
            For i As Integer = 0 To LevelList.Count - 1
                Dim ColGrid As New List(Of GridEXColumn)
                Dim grouporder As VallaDor.SortDirection? = Nothing

                ' Report columns are matched to view columns by caption; any that are missing from
                ' the view are skipped.
                For Each ReportCol As VallaDor.FENSALIX_Report_ColumnRow In LevelList(i)
                    Dim viewCol As VallaDor.FENSALIX_DataView_ColumnRow = view.Columns.FindByDataViewColumnName(ReportCol.Caption)
                    If viewCol IsNot Nothing Then
                        Dim GridCol As GridEXColumn = AddColumn(DataGrid.RootTable, viewCol, HideSystemFormatting)
                        'hide the columns as they are going to be custom grouped
                        GridCol.Visible = False
                        ColGrid.Add(GridCol)

                        'set sort order based on first group
                        If Not grouporder.HasValue Then
                            ' The sort order is taken from the first column for which
                            ' GetSortOrderForColumn returns a value; later columns are asked only
                            ' while it is still empty.
                            grouporder = Report.SortOrders.GetSortOrderForColumn(ReportCol.Caption)
                        End If
                    End If
                Next

                ' A level whose columns were all missing from the view produces no group.
                If ColGrid.Count > 0 Then
                    Dim NewCustomGroup As New GridEXCustomGroup
                    NewCustomGroup.CustomGroupType = CustomGroupType.Composite
                    NewCustomGroup.CompositeColumns = ColGrid.ToArray
                    DataGrid.RootTable.CustomGroups.Add(NewCustomGroup)


                    Dim NewGrouping As New CCCJanusGridExGroup(NewCustomGroup)
                    NewGrouping.IsCustomGroup = True
                    ' The group is sorted descending only when the report says Descending;
                    ' otherwise it keeps the group's default order.
                    If grouporder IsNot Nothing AndAlso grouporder.Value = VallaDor.SortDirection.Descending Then
                        NewGrouping.SortOrder = Janus.Windows.GridEX.SortOrder.Descending
                    End If

                    DataGrid.RootTable.Groups.Add(NewGrouping)
                End If
            Next
        End If

        ' This pass walks every ordered view column, visible or not, but adds only those the
        ' report lists with no heading level. The report column's aggregation is applied after
        ' AddColumn's own, so the report's aggregation takes effect.
        For Each col As VallaDor.FENSALIX_DataView_ColumnRow In view.Columns.SelectOrdered
            Dim ReportCol As VallaDor.FENSALIX_Report_ColumnRow = Report.Columns.FindByCaption(col.DataViewColumnName)
            If ReportCol IsNot Nothing AndAlso ReportCol.ReportHeadingLevel Is Nothing Then
                Dim GridCol As GridEXColumn = AddColumn(DataGrid.RootTable, col, HideSystemFormatting)
                If GridCol IsNot Nothing Then
                    GridCol.AllowGroup = False
                    If ReportCol.ColumnTotalAggregationTypeID IsNot Nothing Then
                        GridCol = SetAggregationColumnFormatting(GridCol, ReportCol.ColumnTotalAggregationTypeID.Value)
                    End If
                End If
            End If
        Next

        Exit Sub

    End Sub

    Protected Overridable Function GetFieldPermissions(ByVal col As VallaDor.ICCCAvailableColumn) As VallaDor.FieldPermissions
        ' Permissions are looked up for the current user; the Nothing arguments are passed through
        ' as they stand.
        Return VallaDor.CCCPermissionsLibrary.GetFieldPermissions(VallaDor.CCCAuthenticationLibrary.GetCurrentUserName(Nothing), col, Nothing)
    End Function

    ''' <summary>
    ''' Creates one grid column for a view column. It sets appearance and binding, with both
    ''' DataMember and Key set to DataViewColumnName, then visibility, column type and permissions.
    ''' The caption and width each use the first available source, then come formatting, tooltip and
    ''' aggregation, and owner drawing when requested. The column is always returned as NoEdit;
    ''' AddColumnsCore switches editing on afterwards.
    ''' </summary>
    Protected Overridable Function AddColumnCore( _
       ByVal t As GridEXTable, _
       ByVal viewcol As VallaDor.FENSALIX_DataView_ColumnRow, _
       ByVal HideSystemFormatting As Boolean, _
       ByVal IgnorePermissions As Boolean, _
       ByVal CAFControlsCellFormatting As Boolean _
      ) As GridEXColumn

        Dim col As VallaDor.ICCCAvailableColumn

        VallaDor.CCCCheck.CheckNotNothing(t, "t")
        VallaDor.CCCCheck.CheckNotNothing(viewcol, "ViewCol")

        col = viewcol.AvailableColumn
        ' Nothing has been added to the table yet when this exception is thrown.
        If col Is Nothing Then
            Throw New VallaDor.FENSALIXTechnicalException(String.Format( _
               "Could not find data source/report column information for view column: {0}", _
               viewcol.Caption))
        End If

        Dim colGrid As GridEXColumn = t.Columns.Add()
        With colGrid
            ' Multi-line columns grow from one to five lines with word wrap. WordWrap also makes
            ' the owner-drawn path break words instead of adding an ellipsis.
            If (viewcol.IsMultiLine) Then
                .MaxLines = 5
                .MinLines = 1
                .WordWrap = True
            End If

            .LineAlignment = TextAlignment.Near

            .BottomMargin = BrivaBexStandardAppearanceLibrary.UseNewStyleGridRowPadding
            .TopMargin = BrivaBexStandardAppearanceLibrary.UseNewStyleGridRowPadding

            .DataMember = viewcol.DataViewColumnName
            .Key = viewcol.DataViewColumnName                           'show System Name
            .Tag = Nothing

            .Visible = viewcol.IsVisible.Value

            ' A stored width of exactly 0 hides the column even when IsVisible is True.
            If viewcol.ColumnWidth IsNot Nothing AndAlso viewcol.ColumnWidth = 0 Then
                .Visible = False
            End If

            .HeaderStyle.Appearance = Appearance.Flat

        End With

        ' The column type is set before the permission check, so the FieldDataHidden case can
        ' override it to plain Text.
        SetColumnType(col, colGrid)

        If Not IgnorePermissions Then
            Select Case GetFieldPermissions(col)
                ' An editable field leaves the column unchanged here.
                Case VallaDor.FieldPermissions.FieldEditable
                    'no further action.
                Case VallaDor.FieldPermissions.FieldDataHidden
                    ' Read-only and hidden-data permissions switch off IsEditable on the view
                    ' row itself. AddColumnsCore reads IsEditable only after this call
                    ' returns, so the permission check must run before the editability check
                    ' there.
                    viewcol.IsEditable = False
                    colGrid.ColumnType = ColumnType.Text
                    ' Hidden-data columns are forced to plain text and tagged "hide_data".
                    colGrid.Tag = ("hide_data")
                Case VallaDor.FieldPermissions.FieldReadonly
                    viewcol.IsEditable = False
                Case Else
                    'nothing changes
            End Select
        End If

        ' AllowSize changes only when the available column defines it; otherwise the grid default
        ' stays.
        If col.CanAdjustFieldWidth IsNot Nothing Then colGrid.AllowSize = col.CanAdjustFieldWidth

        ' The caption comes from the first non-empty source: the view caption, then the available
        ' column caption, then the column name.
        If Len(viewcol.Caption) > 0 Then
            colGrid.Caption = viewcol.Caption

        ElseIf Len(col.Caption) > 0 Then
            colGrid.Caption = col.Caption

        Else
            colGrid.Caption = col.ColumnName

        End If

        ' The width comes from the view, then the available column, and is otherwise guessed from
        ' the caption just chosen, so the guess reflects the final caption.
        If viewcol.ColumnWidth IsNot Nothing Then
            colGrid.Width = viewcol.ColumnWidth
        ElseIf col.ColumnWidth IsNot Nothing Then
            colGrid.Width = col.ColumnWidth
        Else
            colGrid.Width = VallaDor.FENSALIXFieldLibrary.GuessColumnWidthForCaption(colGrid.Caption)
        End If

        ' With system formatting hidden, the cell and header styles keep the grid defaults.
        If Not HideSystemFormatting Then SetColumnFormatting(colGrid, viewcol)

        'set the tooltip on the column custom caption
        Dim TooltipText As String = colGrid.Caption
        ' For example, a view caption "Due" over a column captioned "Due Date" with descriptive
        ' text "When payment is due" gives "Due (Due Date)" followed by a new line and that text.
        If TooltipText <> col.Caption Then TooltipText = TooltipText & " (" & col.Caption & ")"
        If Len(col.DescriptiveText) > 0 Then TooltipText = TooltipText & vbNewLine & col.DescriptiveText
        colGrid.HeaderToolTip = TooltipText

        colGrid.EditType = EditType.NoEdit

        If viewcol.ColumnTotalAggregationTypeID IsNot Nothing Then
            ' Aggregation is applied after SetColumnType so that totals can reuse the column's
            ' format string.
            colGrid = SetAggregationColumnFormatting(colGrid, viewcol.ColumnTotalAggregationTypeID.Value)
        End If

        colGrid.AllowSort = True

        ' Owner drawing is enabled only when the caller asks for it and ShouldCustomDrawGridColumn
        ' agrees. Such cells are then meant to be painted through
        ' DrawDataGridCellGridAreaForColour.
        If CAFControlsCellFormatting AndAlso ShouldCustomDrawGridColumn(colGrid, viewcol) Then
            colGrid.OwnerDrawnMode = ColumnOwnerDrawnMode.All
        End If

        Return colGrid
    End Function

    Private Shared Function ShouldCustomDrawGridColumn(ByVal col As GridEXColumn, viewcol As VallaDor.FENSALIX_DataView_ColumnRow) As Boolean
        ' Only Text columns qualify, which excludes CheckBox and Image columns set by
        ' SetColumnType. Columns showing an indicator icon, and grids with a self-referencing
        ' hierarchy, are also excluded.
        If col.ColumnType = ColumnType.Text AndAlso Not viewcol.UseIndicatorIcon.GetValueOrDefault AndAlso Not GridHasCollapsibleSections(col.GridEX) Then
            Return True
        End If
        Return False
    End Function

    Private Shared Function GridHasCollapsibleSections(ByVal Grid As GridEX) As Boolean
        Dim GridHasCollapsibleSectionsFlag As Boolean = False
        ' A hierarchy counts as collapsible when either the child or the parent data member is
        ' non-empty.
        If Grid.RootTable.SelfReferencingSettings IsNot Nothing Then
            If Len(Grid.RootTable.SelfReferencingSettings.ChildDataMember) > 0 OrElse _
                    Len(Grid.RootTable.SelfReferencingSettings.ParentDataMember) > 0 Then
                GridHasCollapsibleSectionsFlag = True
            End If
        End If

        Return GridHasCollapsibleSectionsFlag
    End Function

    Public Shared Sub DrawDataGridCellGridAreaForColour(ByVal e As DrawGridAreaEventArgs)
        GetInstance().DrawDataGridCellGridAreaForColourCore(e)
    End Sub

    Public Shared Function IsColumnAColourColumn(ByVal col As VallaDor.ICCCAvailableColumn) As Boolean
        Return GetInstance().IsColumnAColourColumnCore(col)
    End Function
    Protected Overridable Function IsColumnAColourColumnCore(ByVal col As VallaDor.ICCCAvailableColumn) As Boolean
        Try
            If col IsNot Nothing Then
                ' A colour column must have the Colour lookup type and a CodeDataType of
                ' "System.Int32", compared without regard to case. Any exception while reading the
                ' column gives False.
                Return col.LookupType IsNot Nothing AndAlso
                    col.LookupType.Value = VallaDor.LookupType.Colour AndAlso
                    String.Equals(col.CodeDataType, "System.Int32", StringComparison.OrdinalIgnoreCase)
            End If
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Converts a matched format condition into a style for owner drawing. It copies the back and
    ''' fore colours, builds the font style from the three TriState flags, always uses Tahoma 8
    ''' point, and takes the alignment from the column. Only TriState.True counts as on. For
    ''' example, bold and underline without italic give Bold Or Underline. The caller owns the new
    ''' Font.
    ''' </summary>
    Protected Overridable Function GetOwnerDrawnCellFormatStyle(ByVal cond As GridEXFormatCondition, ByVal col As VallaDor.ICCCAvailableColumn) As GridEXFormatStyle
        Dim FormatStyle As New GridEXFormatStyle

        FormatStyle.BackColor = cond.FormatStyle.BackColor
        FormatStyle.ForeColor = cond.FormatStyle.ForeColor

        Dim bisBold As Boolean = cond.FormatStyle.FontBold = TriState.True
        Dim bisItalic As Boolean = cond.FormatStyle.FontItalic = TriState.True
        Dim bisUnderline As Boolean = cond.FormatStyle.FontUnderline = TriState.True

        Dim fntStyle As System.Drawing.FontStyle = System.Drawing.FontStyle.Regular
        If bisBold AndAlso bisItalic AndAlso bisUnderline Then
            fntStyle = Drawing.FontStyle.Bold Or Drawing.FontStyle.Italic Or Drawing.FontStyle.Underline
        ElseIf bisBold AndAlso bisItalic AndAlso Not bisUnderline Then
            fntStyle = Drawing.FontStyle.Bold Or Drawing.FontStyle.Italic
        ElseIf bisBold AndAlso Not bisItalic AndAlso Not bisUnderline Then
            fntStyle = Drawing.FontStyle.Bold
        ElseIf bisBold AndAlso Not bisItalic AndAlso bisUnderline Then
            fntStyle = Drawing.FontStyle.Bold Or Drawing.FontStyle.Underline
        ElseIf Not bisBold AndAlso bisItalic AndAlso bisUnderline Then
            fntStyle = Drawing.FontStyle.Italic Or Drawing.FontStyle.Underline
        ElseIf Not bisBold AndAlso bisItalic AndAlso Not bisUnderline Then
            fntStyle = Drawing.FontStyle.Italic
        ElseIf Not bisBold AndAlso Not bisItalic AndAlso bisUnderline Then
            fntStyle = Drawing.FontStyle.Underline
        Else
            fntStyle = Drawing.FontStyle.Regular
        End If

        FormatStyle.Font = New Font("Tahoma", 8, fntStyle, GraphicsUnit.Point)

        If col IsNot Nothing Then
            ' A missing alignment is treated as Left; any value other than Left, Center or Right
            ' leaves the default alignment.
            Select Case col.TextAlignID.GetValueOrDefault(VallaDor.TextAlign.Left)
                Case VallaDor.TextAlign.Right
                    FormatStyle.TextAlignment = TextAlignment.Far
                Case VallaDor.TextAlign.Center
                    FormatStyle.TextAlignment = TextAlignment.Center
                Case VallaDor.TextAlign.Left
                    FormatStyle.TextAlignment = TextAlignment.Near
            End Select
        End If

        Return FormatStyle

    End Function

    ''' <summary>
    ''' Paints cell areas only, and reports through e.Handled, set in the Finally block, whether the
    ''' grid's own drawing should be skipped. Colour columns get the stored colour as background and
    ''' no text. Other columns first try format conditions, then the column's own colours. When
    ''' nothing applies, Handled stays False and the grid draws the cell itself. Exceptions are
    ''' logged, not rethrown.
    ''' </summary>
    Protected Overridable Sub DrawDataGridCellGridAreaForColourCore(ByVal e As DrawGridAreaEventArgs)

        Dim Handled As Boolean = False

        Try
            Dim CellClipped As Boolean = e.Column.WordWrap

            If (e.GridArea = OwnerDrawnArea.Cell) Then

                Dim CellFormatStyle As New GridEXFormatStyle
                CellFormatStyle.BackColor = Color.Transparent
                CellFormatStyle.ForeColor = SystemColors.ControlText
                CellFormatStyle.Font = New Font("Tahoma", 8, FontStyle.Regular, GraphicsUnit.Point)
                CellFormatStyle.TextAlignment = TextAlignment.Near

                Dim DoDefaultTextDraw As Boolean = True

                ' This assumes the grid row is bound to a DataRowView over a FENSALIXDataRow; a
                ' failed cast goes to the outer Catch and leaves the cell to the grid.
                Dim r As VallaDor.FENSALIXDataRow = CType(CType(e.Row.DataRow, DataRowView).Row, VallaDor.FENSALIXDataRow)

                'when is the column ever null?
                If r.Table.Columns.Contains(e.Column.DataMember) Then

                    Dim datacol As DataColumn = r.Table.Columns(e.Column.DataMember)
                    Dim dataSourceCol As VallaDor.CCCDataColumn = Nothing
                    If datacol IsNot Nothing Then dataSourceCol = TryCast(datacol, VallaDor.CCCDataColumn)

                    If dataSourceCol IsNot Nothing Then

                        Dim availablecol As VallaDor.ICCCAvailableColumn = Nothing
                        If dataSourceCol IsNot Nothing Then
                            availablecol = dataSourceCol.GetAvailableColumn
                        End If
                        If IsColumnAColourColumn(availablecol) Then
                            'This is a colour enumeration column.
                            If r(dataSourceCol) IsNot DBNull.Value Then
                                ' The stored integer is read as ARGB. For example, -65536 gives
                                ' opaque red, while 255 has an alpha of 0 and paints transparent.
                                CellFormatStyle.BackColor = Color.FromArgb(CInt(r.Item(dataSourceCol)))
                                DoDefaultTextDraw = False
                                Handled = True
                            End If

                        Else
                            'This is a normal text or numeric column that may have formatting.
                            ' - first check for conditional formatting for the cell.
                            ' - second check for field text formatting.

                            Dim ConditionalFormattingApplied As Boolean = False

                            'Check for available standard/Conditional formatting from our data
                            For Each FormatCondition As Janus.Windows.GridEX.GridEXFormatCondition In e.Table.FormatConditions
                                ' Every condition that matches the row replaces CellFormatStyle,
                                ' even one aimed at another column. The loop stops at the first
                                ' matching condition that targets this column.
                                If FormatCondition.EvaluateRow(e.Row) Then
                                    CellFormatStyle = GetOwnerDrawnCellFormatStyle(FormatCondition, dataSourceCol.DataSourceColumnInfo)

                                    'The conditional formatting has been applied in our context.
                                    If FormatCondition.TargetColumn Is e.Column Then
                                        'if a conditional format condition applies to this column
                                        ConditionalFormattingApplied = True

                                        Exit For
                                    End If
                                End If
                            Next

                            ' If only conditions for other columns matched, the code below still
                            ' runs. It overwrites the colours of the style a condition left
                            ' behind, while the font and alignment from that condition remain.
                            If ConditionalFormattingApplied Then
                                ' - the conditional formatting has already been applied above when the
                                'column formatting format condition was applied

                                Handled = True  'already handled in the for loop above

                            ElseIf (availablecol IsNot Nothing) Then
                                'column has backcolour specific to the column.
                                If availablecol.TextBackColour IsNot Nothing Then
                                    ' Reaching this branch counts as handled only when the column
                                    ' has its own back or font colour; otherwise Handled is
                                    ' unchanged.
                                    CellFormatStyle.BackColor = Color.FromArgb(availablecol.TextBackColour)
                                    Handled = True
                                Else
                                    'need to set to e.BackColour as default background equals
                                    'transparent which messes things up

                                    CellFormatStyle.BackColor = e.BackColor

                                End If

                                'Column has forecolour specific to the column. 
                                If availablecol.TextFontColour IsNot Nothing Then
                                    CellFormatStyle.ForeColor = Color.FromArgb(availablecol.TextFontColour)
                                    Handled = True
                                ElseIf availablecol.TextBackColour IsNot Nothing Then
                                    Handled = True

                                    'ALWAYS set the forecolour if we set a background colour
                                    'This stops colours being picked up by the current skin
                                    CellFormatStyle.ForeColor = e.ForeColor
                                    ' Color.Empty from the event is replaced with black, so text
                                    ' is never drawn with an empty colour over a custom
                                    ' background.
                                    If CellFormatStyle.ForeColor = Color.Empty Then CellFormatStyle.ForeColor = Color.Black

                                Else
                                    CellFormatStyle.ForeColor = e.ForeColor
                                End If
                            End If
                        End If
                    End If
                End If

                If Handled Then
                    'always call the paint background method, even when coloring a cell transparent
                    Dim backBrush As New SolidBrush(CellFormatStyle.BackColor)

                    Try


                        ' The grid background is painted first and then filled with the style's
                        ' back colour, so a transparent colour leaves the grid background visible.
                        Call e.PaintBackground()
                        e.Graphics.FillRectangle(backBrush, e.Bounds)
                        e.Graphics.DrawRectangle(Pens.Transparent, e.Bounds)

                        If DoDefaultTextDraw Then
                            Dim newFormatFlag As TextFormatFlags = TextFormatFlags.Default
                            ' Center maps to horizontal and vertical centring, Far to
                            ' right-aligned and vertically centred, and anything else to
                            ' left-aligned and vertically centred.
                            Select Case CellFormatStyle.TextAlignment
                                Case TextAlignment.Center
                                    newFormatFlag = TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter
                                Case TextAlignment.Far
                                    newFormatFlag = TextFormatFlags.Right Or TextFormatFlags.VerticalCenter
                                Case Else
                                    newFormatFlag = TextFormatFlags.VerticalCenter
                            End Select

                            ' Wrapped columns break between words; all others are cut with an
                            ' ellipsis.
                            If CellClipped Then
                                newFormatFlag = newFormatFlag Or TextFormatFlags.WordBreak
                            Else
                                newFormatFlag = newFormatFlag Or TextFormatFlags.EndEllipsis
                            End If

                            'changed from drawstring to drawtext. Font did not match leading to text running off the cell
                            TextRenderer.DrawText(e.Graphics _
                                                  , e.Row.Cells(e.Column).Text _
                                                  , CellFormatStyle.Font _
                                                  , e.Bounds _
                                                  , CellFormatStyle.ForeColor _
                                                  , newFormatFlag)
                        End If
                    Catch ex As Exception
                        VallaDor.FENSALIXApplicationLoggingLibrary.WriteException(ex)
                    Finally
                        ' The Font created for this call and the brush are disposed even if
                        ' drawing fails.
                        CellFormatStyle.Font.Dispose()
                        backBrush.Dispose()
                    End Try
                End If
            End If

        Catch ex As Exception
            VallaDor.FENSALIXApplicationLoggingLibrary.WriteException(ex)

        Finally
            e.Handled = Handled
        End Try
    End Sub

    ''' <summary>
    ''' Picks the display type. A column with a format string becomes Text using "{0:" plus the
    ''' format plus "}"; for example, "N2" shows 1234.5 as 1,234.50 in an English culture. Boolean
    ''' report columns skip that branch, while non-report booleans become check boxes. Everything
    ''' else is an image when an indicator icon is used, or plain text otherwise.
    ''' </summary>
    Protected Overridable Sub SetColumnType(ByVal col As VallaDor.ICCCAvailableColumn, ByVal colGrid As GridEXColumn)

        Dim Format As String = VallaDor.FENSALIXFieldLibrary.GetFormat(col)
        With colGrid
            If Len(Format) > 0 AndAlso Not (col.IsReportColumn AndAlso col.CodeDataType = "System.Boolean") Then
                .ColumnType = ColumnType.Text
                .FormatMode = FormatMode.UseStringFormat
                .FormatString = "{0:" & Format & "}"

            ElseIf (Not col.IsReportColumn) AndAlso col.CodeDataType = "System.Boolean" Then
                .ColumnType = ColumnType.CheckBox

            Else
                If col.UseIndicatorIcon Then
                    .ColumnType = ColumnType.Image
                    .CellStyle.ImageHorizontalAlignment = ImageHorizontalAlignment.Center
                    'show the tool tip if mouse hovers over the an image for col
                    .CellToolTip = CellToolTip.All
                Else
                    .ColumnType = ColumnType.Text
                    .CellStyle.ImageHorizontalAlignment = ImageHorizontalAlignment.Near
                    'dont show the tooltip if mouse hovers over the a grid column
                    .CellToolTip = CellToolTip.Off
                End If
            End If
        End With
    End Sub


    ''' <summary>
    ''' Copies the available column's cell and header styling onto the grid column. A missing back
    ''' colour clears any existing one, font sizes are multiplied by GetScaleForFonts, and the bold,
    ''' italic and underline flags are only ever turned on. Header font name and size fall back to
    ''' the scaled default font when not set.
    ''' </summary>
    Protected Overridable Sub SetColumnFormatting(ByVal colGrid As GridEXColumn, ByVal viewcol As VallaDor.FENSALIX_DataView_ColumnRow)
        With colGrid
            Dim col As VallaDor.ICCCAvailableColumn = viewcol.AvailableColumn

            If col.TextBackColour IsNot Nothing Then .CellStyle.BackColor = Color.FromArgb(col.TextBackColour)
            If col.TextBackColour Is Nothing Then .CellStyle.BackColor = Nothing

            If col.TextFontColour IsNot Nothing Then .CellStyle.ForeColor = Color.FromArgb(col.TextFontColour)
            ' Text is forced to black when a back colour is set without a font colour and no fore
            ' colour has been set yet, matching the owner-drawn path.
            If col.TextFontColour Is Nothing AndAlso col.TextBackColour IsNot Nothing AndAlso .CellStyle.ForeColor = Color.Empty Then .CellStyle.ForeColor = Color.Black

            If Len(col.TextFontName) > 0 Then .CellStyle.FontName = col.TextFontName
            ' For example, a scale of 1.25 and a stored size of 8 give a cell font size of 10.
            If col.TextFontSize IsNot Nothing Then .CellStyle.FontSize = BrivaBexStandardAppearanceLibrary.GetScaleForFonts() * col.TextFontSize

            If col.TextAlignID IsNot Nothing Then
                Select Case col.TextAlignID.Value
                    Case VallaDor.TextAlign.Left : .CellStyle.TextAlignment = TextAlignment.Near
                    Case VallaDor.TextAlign.Center : .CellStyle.TextAlignment = TextAlignment.Center
                    Case VallaDor.TextAlign.Right : .CellStyle.TextAlignment = TextAlignment.Far
                End Select
            End If

            'now carry on with the font appearance
            If col.TextIsBold Then .CellStyle.FontBold = TriState.True
            If col.TextIsItalic Then .CellStyle.FontItalic = TriState.True
            If col.TextIsUnderline Then .CellStyle.FontUnderline = TriState.True

            'now set up the header label formatting
            If col.LabelBackColour IsNot Nothing Then .HeaderStyle.Appearance = Appearance.Flat : .HeaderStyle.BackColor = Color.FromArgb(col.LabelBackColour)
            'label orientation is not applied because janus is not performing vertical labels correctly
            If col.LabelOrientationID IsNot Nothing Then
            End If

            If col.LabelFontColour IsNot Nothing Then .HeaderStyle.ForeColor = Color.FromArgb(col.LabelFontColour)
            ' Header fonts always receive a name and a size, either from the column or from the
            ' scaled default font.
            If Len(col.LabelFontName) > 0 Then .HeaderStyle.FontName = col.LabelFontName Else .HeaderStyle.FontName = BrivaBexStandardAppearanceLibrary.GetScaledDefaultFont.Name

            If col.LabelFontSize IsNot Nothing Then .HeaderStyle.FontSize = BrivaBexStandardAppearanceLibrary.GetScaleForFonts() * col.LabelFontSize Else .HeaderStyle.FontSize = BrivaBexStandardAppearanceLibrary.GetScaledDefaultFont.Size

            If col.LabelAlignID IsNot Nothing Then
                Select Case col.LabelAlignID.Value
                    Case VallaDor.TextAlign.Left : .HeaderStyle.TextAlignment = TextAlignment.Near
                    Case VallaDor.TextAlign.Center : .HeaderStyle.TextAlignment = TextAlignment.Center
                    Case VallaDor.TextAlign.Right : .HeaderStyle.TextAlignment = TextAlignment.Far
                End Select
            End If

            If col.LabelIsBold Then .HeaderStyle.FontBold = TriState.True
            If col.LabelIsItalic Then .HeaderStyle.FontItalic = TriState.True
            If col.LabelIsUnderline Then .HeaderStyle.FontUnderline = TriState.True

        End With
    End Sub

    ''' <summary>
    ''' Applies the column's text styling to a group header total; missing font name and size fall
    ''' back to the scaled default font.
    ''' </summary>
    Protected Overridable Sub SetGroupTotalsHeadingFormattingCore(ByVal TotalColumn As GridEXGroupHeaderTotal, ByVal col As VallaDor.ICCCAvailableColumn)
        With TotalColumn.FormatStyle
            If col.TextBackColour IsNot Nothing Then
                .BackColor = Color.FromArgb(col.TextBackColour)
            Else
                .BackColor = Nothing
            End If

            If col.TextFontColour IsNot Nothing Then
                .ForeColor = Color.FromArgb(col.TextFontColour)
            ElseIf col.TextBackColour IsNot Nothing AndAlso .ForeColor = Color.Empty Then
                .ForeColor = Color.Black
            End If

            If Len(col.TextFontName) > 0 Then .FontName = col.TextFontName Else .FontName = BrivaBexStandardAppearanceLibrary.GetScaledDefaultFont.Name
            If col.TextFontSize IsNot Nothing Then .FontSize = BrivaBexStandardAppearanceLibrary.GetScaleForFonts() * col.TextFontSize Else .FontSize = BrivaBexStandardAppearanceLibrary.GetScaledDefaultFont.Size

            If col.TextAlignID IsNot Nothing Then
                Select Case col.TextAlignID.Value

                    Case VallaDor.TextAlign.Left
                        .TextAlignment = TextAlignment.Near
                    Case VallaDor.TextAlign.Center
                        .TextAlignment = TextAlignment.Center
                    Case VallaDor.TextAlign.Right
                        .TextAlignment = TextAlignment.Far
                End Select
            End If

            If col.TextIsBold Then .FontBold = TriState.True
            If col.TextIsItalic Then .FontItalic = TriState.True
            If col.TextIsUnderline Then .FontUnderline = TriState.True

        End With
    End Sub

    ''' <summary>
    ''' Maps the aggregate onto the column and chooses how the total is formatted, then returns the
    ''' same column object.
    ''' </summary>
    Protected Overridable Function SetAggregationColumnFormatting(ByVal colGrid As GridEXColumn, ByVal AgFunc As VallaDor.AggregateFunction) As GridEXColumn

        colGrid.AggregateFunction = GetAggregateFunction(AgFunc)

        Select Case colGrid.AggregateFunction
            Case Janus.Windows.GridEX.AggregateFunction.Count
                colGrid.TotalFormatMode = FormatMode.UseStringFormat
                ' Counts are shown with thousands separators; for example, 1234 rows show as
                ' "1,234 row(s)".
                colGrid.TotalFormatString = "{0:N0} row(s)"
            Case Janus.Windows.GridEX.AggregateFunction.Sum, Janus.Windows.GridEX.AggregateFunction.Average, Janus.Windows.GridEX.AggregateFunction.Min, Janus.Windows.GridEX.AggregateFunction.Max, Janus.Windows.GridEX.AggregateFunction.StdDev
                ' Numeric totals reuse the column's own format, so SetColumnType must already have
                ' set FormatString for totals to match the cells.
                colGrid.TotalFormatMode = colGrid.FormatMode
                colGrid.TotalFormatString = colGrid.FormatString
            Case Else
                colGrid.TotalFormatMode = FormatMode.NoFormat
        End Select

        Return colGrid
    End Function


    ''' <summary>
    ''' Makes a column selectable and marks it with the editable colours, then sets up its editor.
    ''' An explicit column colour is kept; only the read-only colour or an empty background is
    ''' replaced.
    ''' </summary>
    Protected Overridable Sub MakeColumnEditable(ByVal GridCol As GridEXColumn, ByVal viewcol As VallaDor.FENSALIX_DataView_ColumnRow, ByVal CustomEditorProvider As ICCCGridColumnCustomEditorProvider, ByVal ViewFromGrid As VallaDor.FENSALIXDataViewDataSet)
        'THIS FUNCTION SETS EDIT CONTROLS ONLY FOR EDITABLE COLUMNS

        Call VallaDor.CCCCheck.CheckNotNothing(GridCol, "GridCol")
        Call VallaDor.CCCCheck.CheckNotNothing(viewcol, "ViewCol")

        Dim EditableCol As VallaDor.ICCCAvailableColumn = viewcol.AvailableColumn

        Dim coltype As Type = VallaDor.FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(EditableCol.CodeDataType)

        If coltype Is Nothing Then coltype = GetType(String)

        With GridCol
            .Selectable = True

            If .CellStyle.BackColor.Equals(BrivaBexStandardAppearanceLibrary.ReadOnlyColourGridCell) OrElse .CellStyle.BackColor.Equals(Color.Empty) Then
                'Set a default background color for a editable column
                .CellStyle.BackColor = BrivaBexStandardAppearanceLibrary.EditableColourField
                .CellStyle.ForeColor = BrivaBexStandardAppearanceLibrary.EditableColourFieldText
            End If

        End With

        ' The editor type is chosen separately from the colours, and a CustomEditorProvider can
        ' take over the choice.
        InitialiseGridColumnCustomEditor(GridCol, EditableCol, CustomEditorProvider, ViewFromGrid)

    End Sub

    ''' <summary>
    ''' Asks CustomEditorProvider for an editor first. If it returns one, this method leaves the
    ''' column's EditType as it was. Otherwise the editor is chosen from the field type: dates use a
    ''' calendar combo, plain text a text box, numbers without a lookup a numeric text box, and
    ''' lookups, the category column and unknown types a custom editor.
    ''' </summary>
    Protected Overridable Sub InitialiseGridColumnCustomEditor(ByVal GridCol As GridEXColumn, ByVal EditableColumn As VallaDor.ICCCAvailableColumn, ByVal CustomEditorProvider As ICCCGridColumnCustomEditorProvider, ByVal ViewFromGrid As VallaDor.FENSALIXDataViewDataSet)
        'We may allow the CustomEditorProvider to provide a custom editor.
        Dim eventArgs As New CCCCreateGridColumnCustomEditorEventArgs(Nothing, GridCol.GridEX, EditableColumn.ColumnName, EditableColumn)

        If CustomEditorProvider IsNot Nothing Then eventArgs.EditableColumnCustomEditor = CustomEditorProvider.GetGridColumnCustomEditor(eventArgs)
        If eventArgs.EditableColumnCustomEditor Is Nothing Then
            'We are not using a custom editor from the CustomEditorProvider.

            Dim coltype As Type = VallaDor.FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(EditableColumn.CodeDataType)

            ' An unknown CodeDataType is treated as String, which falls under the text field
            ' rules.
            If coltype Is Nothing Then coltype = GetType(String)

            Dim ControlType As VallaDor.FENSALIXFieldType = VallaDor.FENSALIXFieldLibrary.GetControlType(coltype)

            With GridCol
                Select Case ControlType
                    Case VallaDor.FENSALIXFieldType.CCCDateField
                        .EditType = EditType.CalendarCombo
                        .ColumnType = ColumnType.Text

                    Case VallaDor.FENSALIXFieldType.CCCTextField
                        If VallaDor.FENSALIXBlankLibrary.IsBlank(EditableColumn.LookupDataSourceName) Then
                            'enter directly. Can we have maxlength?
                            If String.Equals(EditableColumn.ColumnName, VallaDor.CCCDataTable.CategoryColumnName, StringComparison.OrdinalIgnoreCase) Then
                                ' The category column always uses the custom editor, even without
                                ' a lookup source, but still takes MaxLength when set.
                                .EditType = EditType.Custom
                                .ColumnType = ColumnType.Text
                                If EditableColumn.MaxTextLength IsNot Nothing Then
                                    .MaxLength = EditableColumn.MaxTextLength
                                End If
                            Else
                                .EditType = EditType.TextBox
                                .ColumnType = ColumnType.Text

                                If EditableColumn.MaxTextLength IsNot Nothing Then
                                    .MaxLength = EditableColumn.MaxTextLength
                                End If
                            End If
                        Else
                            .EditType = EditType.Custom
                        End If


                    Case VallaDor.FENSALIXFieldType.CCCNumberField
                        If EditableColumn.LookupType Is Nothing Then
                            .EditType = EditType.TextBox
                            ' Plain numbers and percentages get a text box with the "Number" input
                            ' mask; a number with any LookupType uses the custom editor.
                            .InputMask = "Number"
                        Else
                            .EditType = EditType.Custom
                        End If

                    Case VallaDor.FENSALIXFieldType.CCCPercentageField
                        .EditType = EditType.TextBox
                        .InputMask = "Number"

                    Case Else
                        .EditType = EditType.Custom
                End Select

                'Note the section of code that overwrites the BackColor attribute is not used 
                ' in the VFP version of the code as it serves no purpose. That code has not been
                'replicated here.

                If .EditType = EditType.Custom Then
                    'set-up editing. This may include the creation of the control
                    Dim CustomEditor As CCCGridColumnCustomEditor = VallaDor.FENSALIXObjectFactory.CreateObject(Of CCCGridColumnCustomEditor)(Me)
                    ' The custom editor is created through the object factory, so a registered
                    ' replacement type can take its place, and it is bound to the grid, the column
                    ' name and the view.
                    CustomEditor.Initialise(GridCol.GridEX, EditableColumn.ColumnName, ViewFromGrid)
                    eventArgs.EditableColumnCustomEditor = CustomEditor
                End If

            End With
        End If

        'If we selected a data source for the column, add it to the list of custom editors.
        If eventArgs.EditableColumnCustomEditor IsNot Nothing AndAlso CustomEditorProvider IsNot Nothing Then
            ' Editors are recorded only when a provider exists; a built-in custom editor created
            ' without a provider is not added to any list here.
            CustomEditorProvider.GridColumnCustomEditorList.Add(eventArgs.EditableColumnCustomEditor)
        End If
    End Sub

    Private Overloads Sub AddFormatForSearchScoreValue( _
        ByVal dstViewSearch As VallaDor.FENSALIXDataViewDataSet, _
        ByVal intMinScore As Integer, _
        ByVal intMaxScore As Integer, _
        ByVal R As Byte, ByVal G As Byte, ByVal B As Byte, ByVal IsBold As Boolean, _
        ByVal table As VallaDor.CCCDataTable)

        Dim Colour As Color
        ' FromArgb with three components gives an opaque colour, so the search format is never
        ' transparent.
        Colour = Color.FromArgb(CInt(R), CInt(G), CInt(B))

        'Adds formatting for records within a search range
        AddFormatForSearchScoreValue(dstViewSearch, intMinScore, intMaxScore, Colour, IsBold, table)
    End Sub

    ''' <summary>
    ''' Adds a conditional format to dstViewSearch for rows whose search score lies between the two
    ''' bounds, inclusive. The condition is a temporary view over the same table with two AND
    ''' filters. For example, bounds 80 and 100 match scores 80 through 100. A minimum above the
    ''' maximum fails the CheckCondition call.
    ''' </summary>
    Private Overloads Sub AddFormatForSearchScoreValue( _
       ByVal dstViewSearch As VallaDor.FENSALIXDataViewDataSet, _
       ByVal intMinScore As Integer, _
       ByVal intMaxScore As Integer, _
       ByVal Colour As System.Drawing.Color, ByVal IsBold As Boolean, _
       ByVal table As VallaDor.CCCDataTable)

        Call VallaDor.CCCCheck.CheckNotNothing(dstViewSearch, "dstViewSearch")
        Call VallaDor.CCCCheck.CheckNotNothing(table, "table")
        Call VallaDor.CCCCheck.CheckCondition(intMinScore <= intMaxScore, "intMinScore must be no greater than intMaxScore")

        'Adds formatting for records within a search range
        Dim dstTemp As VallaDor.FENSALIXDataViewDataSet = VallaDor.FENSALIXDataViewDataSet.CreateDataView(table)

        dstTemp.Filters.AddRow( _
                VallaDor.LogicAndOr.And, VallaDor.CCCDataTable.SearchScoreColumnName, _
                VallaDor.FilterOperator.OperatorGreaterThanOrEquals, intMinScore, False)
        dstTemp.Filters.AddRow( _
                VallaDor.LogicAndOr.And, VallaDor.CCCDataTable.SearchScoreColumnName, _
                VallaDor.FilterOperator.OperatorLessThanOrEquals, intMaxScore, False)

        dstViewSearch.Formats.AddRow( _
           Color.Empty, Colour, IsBold, False, False, dstTemp, "")
    End Sub

    Protected Overridable Sub AddFormatConditionsCore(ByVal DataGrid As GridEX, ByVal table As VallaDor.CCCDataTable, ByVal UserView As VallaDor.FENSALIXDataViewDataSet)
        Dim formats As IEnumerable(Of VallaDor.FENSALIX_DataView_ConditionalFormattingExpressionRow)
        Dim view As VallaDor.FENSALIXDataViewDataSet
        Dim reportDef As VallaDor.FENSALIXReportDataTable

        ' Nothing happens unless the table, the grid, its root table and the user view are all
        ' present.
        If table IsNot Nothing AndAlso DataGrid IsNot Nothing AndAlso DataGrid.RootTable IsNot Nothing AndAlso UserView IsNot Nothing Then

            Dim ShouldTurnOffSystemFormatting As Boolean = UserView.GetMainDataViewRow.ShouldTurnOffSystemFormatting.GetValueOrDefault
            reportDef = TryCast(table, VallaDor.FENSALIXReportDataTable)

            ' Report tables get a view merged from the report definition unless system formatting
            ' is turned off; in that case only the user view is used.
            If ShouldTurnOffSystemFormatting = False AndAlso reportDef IsNot Nothing Then
                view = reportDef.ReportDefinition.GenerateMergedDataViewForReport(UserView, False)
            Else
                view = UserView
            End If

            If ShouldTurnOffSystemFormatting Then 'only use condidtional formatting that is user editable
                ' When system formatting is off, only user-editable formats are applied; otherwise
                ' all formats are applied in their stored order.
                formats = view.Formats.SelectOrderedUserEditable()
            Else
                formats = view.Formats.SelectOrdered
            End If
            For Each format As VallaDor.FENSALIX_DataView_ConditionalFormattingExpressionRow In formats
                AddFormatCondition(DataGrid, table, view, format)
            Next
        End If
    End Sub

    Protected Overridable Sub AddFormatCondition(ByVal DataGrid As GridEX, _
                                                 ByVal table As VallaDor.CCCDataTable, _
                                                 ByVal view As VallaDor.FENSALIXDataViewDataSet, _
                                                 ByVal row As VallaDor.FENSALIX_DataView_ConditionalFormattingExpressionRow)
        ' The data table is updated for this format row before the hidden expression column and
        ' the condition that tests it for True are created.
        VallaDor.FENSALIXDataTableConditionalFormatLibrary.AddFormatExpressionToTable(table, view, row)

        Dim expressionColumn As GridEXColumn = AddColumnForFormatCondition(DataGrid, row)
        Dim GridFormatCondition As GridEXFormatCondition = CreateFormatCondition(row, expressionColumn)

        'if group is specified then add the condition to all fields in the group
        'else add it to all columns in the view.
        If Len(row.ColumnList) > 0 Then
            Dim colnamelist() As String = row.ColumnList.Split(","c)
            For Each colName As String In colnamelist
                Dim col As VallaDor.FENSALIX_DataView_ColumnRow = view.Columns.FindByDataViewColumnName(colName)
                If col IsNot Nothing Then
                    AddFormatConditionToGridColumn(DataGrid, GridFormatCondition, col)
                End If
            Next
        Else
            Dim colArray As VallaDor.FENSALIX_DataView_ColumnRow() = view.Columns.Select
            For Each col As VallaDor.FENSALIX_DataView_ColumnRow In colArray
                AddFormatConditionToGridColumn(DataGrid, GridFormatCondition, col)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Clones the condition so each target column gets its own copy. The column name is trimmed and
    ''' any enclosing "[" and "]" removed; for example, " [Amount] " becomes "Amount". A name with
    ''' no grid column is skipped.
    ''' </summary>
    Private Shared Sub AddFormatConditionToGridColumn(ByVal DataGrid As GridEX, ByVal format As GridEXFormatCondition, ByVal ViewColumn As VallaDor.FENSALIX_DataView_ColumnRow)
        Dim colName As String = ViewColumn.DataViewColumnName
        colName = colName.Trim()
        colName = VallaDor.CCCStringLibrary.EnsureStringIsNotEnclosed(colName, "[", "]")
        colName = colName.Trim()

        format = format.Clone()
        If DataGrid.RootTable.Columns.Contains(colName) Then
            Dim beforeCol As GridEXColumn = DataGrid.RootTable.Columns(colName)
            format.TargetColumn = beforeCol

            If ViewColumn.IsEditable Then
                'if the column is editable add some transparancy to the format color
                format.FormatStyle.BackColorAlphaMode = AlphaMode.UseAlphaLevel
                Dim alpha As Color = format.FormatStyle.BackColor
                ' Editable columns get 40% of the format's alpha, so an opaque 255 becomes 102 and
                ' the editable background shows through. An unset back colour has alpha 0 and
                ' stays 0.
                Dim newcolour As Color = Color.FromArgb(CInt(alpha.A * 0.4), alpha)
                format.FormatStyle.BackColor = newcolour
            End If

            DataGrid.RootTable.FormatConditions.Add(format)
        End If
    End Sub

    Protected Overridable Function AddColumnForFormatCondition( _
     ByVal DataGrid As GridEX, _
     ByVal row As VallaDor.FENSALIX_DataView_ConditionalFormattingExpressionRow _
    ) As GridEXColumn

        Dim expressionColumnName As String
        expressionColumnName = VallaDor.FENSALIXDataTableConditionalFormatLibrary.GetExpressionName(row)

        Dim expressionColumn As GridEXColumn

        ' An existing expression column is reused, so adding the same format row twice does not
        ' create a duplicate.
        If DataGrid.RootTable.Columns.Contains(expressionColumnName) Then

            expressionColumn = DataGrid.RootTable.Columns(expressionColumnName)

        Else
            ' The expression column is hidden and never editable; it exists only so the filter
            ' condition has a column to test.
            expressionColumn = New GridEXColumn(expressionColumnName, ColumnType.Text, EditType.NoEdit)
            expressionColumn.Visible = False
            DataGrid.RootTable.Columns.Add(expressionColumn)

        End If

        Return expressionColumn
    End Function

    Protected Overridable Function CreateFormatCondition( _
     ByVal row As VallaDor.FENSALIX_DataView_ConditionalFormattingExpressionRow, _
     ByVal expressionColumn As GridEXColumn _
    ) As GridEXFormatCondition
        ' Only colours that are set, and flags that are True, are written; everything else keeps
        ' the condition's default style.
        Dim format As New GridEXFormatCondition

        If row.TextBackColour IsNot Nothing Then format.FormatStyle.BackColor = Color.FromArgb(row.TextBackColour)
        If row.TextFontColour IsNot Nothing Then format.FormatStyle.ForeColor = Color.FromArgb(row.TextFontColour)

        If row.TextIsBold Then
            format.FormatStyle.FontBold = TriState.True
        End If

        If row.TextIsItalic Then
            format.FormatStyle.FontItalic = TriState.True
        End If

        If row.TextIsUnderline Then
            format.FormatStyle.FontUnderline = TriState.True
        End If

        'Filter for expression column = True
        Dim formatFilter As New GridEXFilterCondition
        formatFilter.Column = expressionColumn
        formatFilter.ConditionOperator = ConditionOperator.Equal
        formatFilter.Value1 = True

        format.FilterCondition = formatFilter

        Return format
    End Function

    Protected Overridable Sub ClearFormatConditionsCore(ByVal DataGrid As GridEX, ByVal Table As VallaDor.CCCDataTable)
        ' All root table conditions are cleared, including any not created by AddFormatConditions.
        DataGrid.RootTable.FormatConditions.Clear()

        ' Only columns named by GetConditionColumnNames that are present in the grid are removed.
        For Each colName As String In VallaDor.FENSALIXDataTableConditionalFormatLibrary.GetConditionColumnNames(Table)
            If DataGrid.RootTable.Columns.Contains(colName) Then
                DataGrid.RootTable.Columns.Remove(colName)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Replaces the root table's sort keys. While the view has search expressions, the only key is
    ''' the search score, descending. Otherwise each user-editable sort order becomes a key in
    ''' order. A sort column missing from the grid is first selected in the view and then added
    ''' through AddColumn, which makes it read-only and subject to permissions.
    ''' </summary>
    Protected Overridable Sub AddSortKeysCore(ByVal m_DataGrid As GridEX, ByVal m_view As VallaDor.FENSALIXDataViewDataSet)
        Dim col As GridEXColumn
        If m_DataGrid IsNot Nothing AndAlso m_DataGrid.RootTable IsNot Nothing AndAlso m_view IsNot Nothing Then
            If m_view.Filters.GetCountOfSearchExpressions > 0 Then
                m_DataGrid.RootTable.SortKeys.Clear()
                If m_DataGrid.RootTable.Columns.Contains(VallaDor.CCCDataTable.SearchScoreColumnName) Then
                    col = m_DataGrid.RootTable.Columns(VallaDor.CCCDataTable.SearchScoreColumnName)
                Else
                    ' The score column is added hidden, so the search ordering works without
                    ' showing the score.
                    col = m_DataGrid.RootTable.Columns.Add(VallaDor.CCCDataTable.SearchScoreColumnName)
                    col.Visible = False
                End If
                m_DataGrid.RootTable.SortKeys.Add(New GridEXSortKey(col, Janus.Windows.GridEX.SortOrder.Descending))

            Else
                Dim sortOrderRow As VallaDor.FENSALIX_DataView_SortOrderExpressionRow

                m_DataGrid.RootTable.SortKeys.Clear()
                For Each sortOrderRow In m_view.SortOrders.SelectOrderedUserEditable()
                    If m_DataGrid.RootTable.Columns.Contains(sortOrderRow.DataSourceColumnName) Then
                        col = m_DataGrid.RootTable.Columns(sortOrderRow.DataSourceColumnName)
                    Else
                        ' EnsureColumnIsSelected returns the view column row that AddColumn needs
                        ' for the missing sort column.
                        Dim NewColumnRow As VallaDor.FENSALIX_DataView_ColumnRow = m_view.Columns.EnsureColumnIsSelected(False, False, sortOrderRow.DataSourceColumnName)
                        col = AddColumn(m_DataGrid.RootTable, NewColumnRow, False)
                    End If

                    ' Only Ascending sorts ascending. A missing direction becomes the enum's
                    ' default through GetValueOrDefault and sorts ascending only if that default
                    ' is Ascending; every other value sorts descending.
                    If sortOrderRow.SortDirection.GetValueOrDefault = VallaDor.SortDirection.Ascending Then
                        m_DataGrid.RootTable.SortKeys.Add(New GridEXSortKey(col, Janus.Windows.GridEX.SortOrder.Ascending))
                    Else
                        m_DataGrid.RootTable.SortKeys.Add(New GridEXSortKey(col, Janus.Windows.GridEX.SortOrder.Descending))
                    End If
                Next
            End If
        End If
    End Sub

End Class
