' Lets the user configure a report's matrix (pivot table) columns. It defaults the orientation,
' sets aggregation types on the report's column rows, and shows those rows in a grid grouped into
' grouping, pivot and statistical sections. The user can reorder columns within a section and pick
' each column's aggregation function. Changing an aggregation re-sorts the column order and marks
' the form edited. Saving first checks every column's aggregation type against the data source
' definition and only calls the base store when all rules pass.
Imports EvlaVan.TorbeRel.VallaDor
Imports Janus.Windows.GridEX

Public Class FENSALIXReportBuilder_EditMatrixReportColumns

#Region "Constructors"

    ''' <summary>
    ''' Attaches the custom-editor hook with AddHandler after InitializeComponent, so the
    ''' designer-created grid already exists when the handler is attached.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        AddHandler grdAvailableColumns.CreateGridColumnCustomEditor, AddressOf grdAvailableColumns_CreateGridColumnCustomEditor

    End Sub

#End Region

#Region "Methods"

#Region "Form setup and teardown"

    Public Overrides Sub InitialiseFormForDataRow(Row As FENSALIX_ReportRow, MakeFieldsReadOnly As Boolean)

        ' Supplies a horizontal-stats orientation before the base initialisation runs, so the base
        ' always receives a row with an orientation set.
        If Not Row.MatrixOrientationID.HasValue Then Row.MatrixOrientationID = MatrixOrientation.HorizontalStats

        MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)

        Text = "Configure Matrix (Pivot Table) Columns"
        ' Aggregation types are set before SetUpGrid so the grid's conditional groups have values
        ' to match against.
        DataSet.Columns.SetMatrixColumnAggregationTypes()

        SetUpGrid()

    End Sub

#End Region

#Region "Populate grid"

    Protected Overridable Sub SetUpGrid()

        With DataSet.Columns
            .HasLoadedData = True
            ' The view shows primary keys, caption, show-by-default, both order columns and the
            ' aggregation column. It sorts by matrix column type order, then report column order,
            ' so rows inside each section appear in report order.
            Dim View As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(DataSet.Columns)
            With View
                .Columns.AddPKColumns()
                .Columns.EnsureColumnIsSelected(True, False, DataSet.Columns.CaptionColumn)
                .Columns.EnsureColumnIsSelected(True, False, DataSet.Columns.ShowByDefaultColumn)
                .Columns.EnsureColumnIsSelected(False, False, DataSet.Columns.MatrixColumnTypeOrderColumn)
                .Columns.EnsureColumnIsSelected(False, False, DataSet.Columns.ReportColumnOrderColumn)
                .Columns.EnsureColumnIsSelected(True, True, DataSet.Columns.MatrixAggregationTypeIDColumn)
                .SortOrders.SetColumnSortOrder(SortDirection.Ascending, DataSet.Columns.MatrixColumnTypeOrderColumn)
                .SortOrders.SetColumnSortOrder(SortDirection.Ascending, DataSet.Columns.ReportColumnOrderColumn)
            End With

            grdAvailableColumns.SetDataSource(DataSet.Columns, View)
            With grdAvailableColumns.DataGrid.RootTable
                Dim AggregateColumn As GridEXColumn = .Columns(DataSet.Columns.MatrixAggregationTypeIDColumn.ColumnName)
                ' Together the three conditions cover every value: Group rows, Pivot rows, and all
                ' remaining aggregation values under Statistical Columns, which uses NotIsOneOf on
                ' the Group and Pivot list. A row therefore appears in exactly one section.
                Dim GroupingColumnsGroup As New GridEXCustomGroupRow("Grouping Columns", New Janus.Windows.GridEX.GridEXFilterCondition(AggregateColumn, Janus.Windows.GridEX.ConditionOperator.Equal, VallaDor.AggregateFunction.Group))
                Dim PivotColumnsGroup As New GridEXCustomGroupRow("Pivot Columns", New Janus.Windows.GridEX.GridEXFilterCondition(AggregateColumn, Janus.Windows.GridEX.ConditionOperator.Equal, VallaDor.AggregateFunction.Pivot))
                Dim StatisticalAggrFunctions As New List(Of VallaDor.AggregateFunction)
                StatisticalAggrFunctions.Add(VallaDor.AggregateFunction.Group)
                StatisticalAggrFunctions.Add(VallaDor.AggregateFunction.Pivot)
                Dim StatisticalColumnsGroup As New GridEXCustomGroupRow("Statistical Columns", New Janus.Windows.GridEX.GridEXFilterCondition(AggregateColumn, Janus.Windows.GridEX.ConditionOperator.NotIsOneOf, StatisticalAggrFunctions))
                Dim CustomGroup As New GridEXCustomGroup
                CustomGroup.CustomGroupType = Janus.Windows.GridEX.CustomGroupType.ConditionalGroupRows
                CustomGroup.GroupRows.Add(GroupingColumnsGroup)
                CustomGroup.GroupRows.Add(PivotColumnsGroup)
                CustomGroup.GroupRows.Add(StatisticalColumnsGroup)
                Dim Group As New GridEXGroup(CustomGroup)
                .Groups.Add(Group)
            End With
        End With

    End Sub

#End Region

#Region "Pivot Column Order"

    Private Sub ColumnUpDown_UpDown(sender As Object, e As FENSALIXUpDown.FENSALIXUpDownEventArgs) Handles ColumnUpDown.UpDown

        UpDownReportColumn(e.Direction)

    End Sub

    ''' <summary>
    ''' Moves the selected records one place only when the neighbouring row is also a record. This
    ''' keeps a column from crossing a section header into another group.
    ''' </summary>
    Protected Overridable Sub UpDownReportColumn(Direction As FENSALIXDataSetLibrary.CCCMoveOrderedRows)

        Dim UpdateRows = True

        Dim AdjacentRow As Integer
        Dim SelectedItems = grdAvailableColumns.DataGrid.SelectedItems
        ' Nothing moves when the selection is empty or includes any group header or other
        ' non-record row.
        If SelectedItems.Count = 0 Then Exit Sub
        For Each item As GridEXSelectedItem In SelectedItems
            If item.RowType <> Janus.Windows.GridEX.RowType.Record Then Exit Sub
        Next
        If Direction = FENSALIXDataSetLibrary.CCCMoveOrderedRows.MoveItemDownList Then
            ' Moving down checks the row after the last selected one. For example, if rows 3 and 4
            ' are selected and row 5 is a section header, or row 4 is the grid's last row, the
            ' move is skipped.
            AdjacentRow = SelectedItems(SelectedItems.Count - 1).Position + 1
            If AdjacentRow <= grdAvailableColumns.DataGrid.RowCount - 1 Then
                If grdAvailableColumns.DataGrid.GetRow(AdjacentRow).RowType <> Janus.Windows.GridEX.RowType.Record Then
                    UpdateRows = False
                End If
            Else
                UpdateRows = False
            End If
        Else
            ' Moving up checks the row just before the first selected item in the same way.
            AdjacentRow = SelectedItems(0).Position - 1
            If grdAvailableColumns.DataGrid.GetRow(AdjacentRow).RowType <> Janus.Windows.GridEX.RowType.Record Then
                UpdateRows = False
            End If
        End If

        If UpdateRows Then
            ' Only runs after the neighbour check has passed; the library call rewrites the report
            ' column order values of the selected rows in the given direction.
            FENSALIXJanusGridExLibrary.MoveOrderedSelectedRows(grdAvailableColumns.DataGrid, DataSet.Columns.ReportColumnOrderColumn.ColumnName, Direction)
            HasUserEditedData = True
        End If

    End Sub

    ''' <summary>The matrix aggregation is picked from the aggregate functions, less the custom ones.</summary>
    Private Sub grdAvailableColumns_CreateGridColumnCustomEditor(ByVal sender As Object, ByVal e As FENSALIXCreateGridColumnCustomEditorEventArgs)
        If e.EditableColumnName = DataSet.Columns.MatrixAggregationTypeIDColumn.ColumnName Then
            Dim editor As FENSALIXGridColumnCustomEditorEnumLookup(Of VallaDor.AggregateFunction) = FENSALIXObjectFactory.CreateObject(Of FENSALIXGridColumnCustomEditorEnumLookup(Of VallaDor.AggregateFunction))(Me)
            editor.Initialise(e.Grid, e.EditableColumnName, VallaDor.AggregateFunction.Custom, VallaDor.AggregateFunction.CustomSQL)
            e.EditableColumnCustomEditor = editor
        End If
    End Sub

    ''' <summary>
    ''' Changing a column's aggregation can move it to a different section, so the stored order is
    ''' re-sorted to match and the form is flagged as edited.
    ''' </summary>
    Private Sub grdAvailableColumns_ValueUpdated(sender As Object, e As FENSALIXDataRowDataColumnChangeEventArgs) Handles grdAvailableColumns.ValueUpdated

        If e.Column.ColumnName = DataSet.Columns.MatrixAggregationTypeIDColumn.ColumnName Then
            DataSet.Columns.SortMatrixColumnOrder()
            HasUserEditedData = True
        End If

    End Sub

#End Region

#Region "Validation"

    ''' <summary>
    ''' Returns an empty list when every column passes. Old errors are cleared first so that only
    ''' the current failures remain. Each column row is then validated against the data source
    ''' definition, and its failed rules are appended.
    ''' </summary>
    Protected Overridable Function ValidateMatrixColumns() As FENSALIXBrokenRulesList

        ValidateMatrixColumns = New FENSALIXBrokenRulesList

        With DataSet
            .Columns.ClearValidationErrors()
            Dim ColumnRows = .Columns.Select
            For Each Column In ColumnRows
                Dim BrokenRules = .Columns.ValidateReportColumnMatrixAggregationTypes(.GetDataSourceDefinition, Column)
                If Not BrokenRules.IsAllValid Then ValidateMatrixColumns.AppendRules(BrokenRules)
            Next
        End With

    End Function

#End Region

#Region "Edit mode controls"

    ''' <summary>
    ''' Validate Broken Rules for the form
    ''' </summary>
    Protected Friend Overrides Function ValidateForm() As FENSALIXBrokenRulesList

        ' Form-level validation adds no rules here; the matrix rules are checked in
        ' StoreChangesIfValid instead.
        Return Nothing

    End Function

    Protected Friend Overrides Function StoreChangesIfValid(IgnoreDataConflicts As Boolean) As FENSALIXBrokenRulesList

        'Ensure previous brokenrules are cleared first
        Dim AggregationColumnBrokenRules = ValidateMatrixColumns()
        ' The changes are stored only when all rules pass.
        If Not AggregationColumnBrokenRules.IsAllValid Then Return AggregationColumnBrokenRules

        ' Reached only when every column's aggregation type is valid; the base class then stores
        ' the changes and applies its own checks.
        Return MyBase.StoreChangesIfValid(IgnoreDataConflicts)

    End Function

#End Region

#End Region

End Class

''' <summary>
''' Closes the generic details-form base over the report row and report dataset types and declares
''' no members of its own.
''' </summary>
Public Class FENSALIXReportBuilder_EditMatrixReportColumnsInner
    Inherits CCCbaseDetailsForm(Of FENSALIX_ReportRow, FENSALIXReportDataSet)

End Class
