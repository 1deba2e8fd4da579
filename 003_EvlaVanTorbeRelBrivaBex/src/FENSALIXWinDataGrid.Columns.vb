' Builds and maintains the Janus GridEX columns of this grid from the current data view.
' AddColumns clears the root table's totals, format conditions and custom editors. It then either
' lays out report heading columns with report-driven totals, or has the library build the columns
' and adds group totals from the data view rows. After that it sets frozen columns, width fitting,
' grouping, indicator icons and the self-referencing hierarchy. Column widths move both ways: a
' user's drag is written back into the data view column row, and a client size change reruns the
' fit whenever IsOKToResizeColumnsToFitGridInCode allows it.
#Region "Namespaces"
Imports EvlaVan.TorbeRel.VallaDor
Imports Janus.Windows.GridEX
#End Region

Partial Public Class FENSALIXWinDataGrid
    Inherits CCCbaseSystemUserControl
    Implements ICCCDataGrid, ICCCCommandOwner, IBrivaBexStandardAppearanceLibraryCustomAppearance

    'Implement ICCCbindableControl here so this class meets the requirements
    'of a data source
    Implements ICCCBindableControl
    Implements ICCCGridColumnCustomEditorProvider

#Region "Member Variables"

#End Region

#Region "Non-Designer Properties"

    ''' <summary>
    ''' Backed by m_StopSetColumnValuesFromDatabase. When True, AddColumns_CheckLoadedColumns does
    ''' not fetch values for grid columns that were never loaded from the database.
    ''' </summary>
    <System.ComponentModel.DefaultValue(False),
    System.ComponentModel.Description("Allow user to Stop set column values from database")>
    Public Property StopSetColumnValuesFromDatabase As Boolean
        Get
            Return m_StopSetColumnValuesFromDatabase
        End Get
        Set(value As Boolean)
            m_StopSetColumnValuesFromDatabase = value
        End Set
    End Property

#End Region

#Region "Non-Interface Methods"
    ''' <summary>
    ''' Does nothing unless the grid, its root table and m_view all exist. The order matters:
    ''' totals, format conditions and custom editors are cleared before columns are regenerated, so
    ''' nothing from a previous build is added twice. Frozen columns, sizing, grouping and icons
    ''' come after the columns exist, and self-reference setup runs last because it walks every grid
    ''' column and needs the expand column to be present.
    ''' </summary>
    Protected Overridable Sub AddColumns()
        If m_DataGrid IsNot Nothing AndAlso
                m_DataGrid.RootTable IsNot Nothing AndAlso
                m_view IsNot Nothing Then

            ' ReportDataSet may be Nothing. Together with ShowHeadings, that decides which path
            ' builds the columns, and later it also decides whether the data view's grouping
            ' columns are applied at all.
            Dim ReportDataSet As FENSALIXReportDataSet = m_view.GetReportDefinition()

            If m_ViewDefault IsNot Nothing AndAlso
                    m_view IsNot Nothing AndAlso
                    IsReport = False Then

                ' For views that are not reports, any column attributes missing from m_view are
                ' filled in from the system default view before any grid column is built.
                m_view.Columns.EnsureColumnAttributesFromSystemViewArePresent(m_ViewDefault)

            End If

            Dim ColumnRow As FENSALIX_DataViewRow

            ' Get default totals from underlying report
            m_DataGrid.RootTable.GroupHeaderTotals.Clear()
            '****************************************************************************************
            ' Clear our format conditions for the table as we need to regenerate all of them
            ' from the various settings like column click group, sort columns, etc. as well as
            ' any data view settings
            '****************************************************************************************
            m_DataGrid.RootTable.FormatConditions.Clear()
            Dim blnShouldTurnOffSystemFormatting As Boolean

            ' Editors from an earlier build are dropped before the columns are regenerated. Me is
            ' passed to the library call below as the custom editor provider.
            ClearGridColumnCustomEditors()

            ' GetValueOrDefault treats a missing setting as False, so system formatting stays on
            ' unless the main view row explicitly asks to turn it off.
            blnShouldTurnOffSystemFormatting = m_view.GetMainDataViewRow().ShouldTurnOffSystemFormatting().GetValueOrDefault()

            If ShowHeadings AndAlso ReportDataSet IsNot Nothing Then

                AddColumnsForHeadings(m_DataGrid,
                                      ReportDataSet,
                                      m_view,
                                      m_table,
                                      blnShouldTurnOffSystemFormatting)

                ' Report grand totals switch on a total row pinned to the bottom of the grid.
                ' PaperHasGrandTotals and PaperHasHeading are read with .Value, so the first
                ' report row must carry values for both.
                If ReportDataSet.Report().Item(0).PaperHasGrandTotals.Value Then
                    m_DataGrid.TotalRow = InheritableBoolean.True
                    m_DataGrid.TotalRowPosition = TotalRowPosition.BottomFixed
                Else
                    m_DataGrid.TotalRow = InheritableBoolean.False
                End If

                If ReportDataSet.Report().Item(0).PaperHasHeading.Value Then
                    ' Heading totals appear only when this setting is above zero. A missing value
                    ' reads as 0, so no group header totals are added.
                    If ReportDataSet.Report().Item(0).PaperShowTotalsOnHeading.GetValueOrDefault() > 0 Then
                        For Each ReportColumn As FENSALIX_Report_ColumnRow In ReportDataSet.Columns.SelectOrdered("")
                            If ReportColumn.ColumnTotalAggregationTypeID IsNot Nothing Then
                                ' Report columns are matched to grid columns by Caption, while the
                                ' data view path below matches by DataViewColumnName. A caption
                                ' with no matching grid column is skipped.
                                Dim gridColumn As GridEXColumn = m_DataGrid.RootTable.Columns(ReportColumn.Caption)

                                If gridColumn IsNot Nothing Then
                                    Dim GroupHeaderTotal As New GridEXGroupHeaderTotal(gridColumn,
                                    GetAggregateFunction(ReportColumn.ColumnTotalAggregationTypeID))

                                    GroupHeaderTotal.ColumnAlign = gridColumn
                                    GroupHeaderTotal.FormatStyle = New GridEXFormatStyle()
                                    GroupHeaderTotal.FormatStyle.Appearance = Janus.Windows.GridEX.Appearance.Flat
                                    ' The column's text format is wrapped as a composite format;
                                    ' for example "N2" becomes "{0:N2}", so a total of 1234.5
                                    ' shows as 1,234.50 in an invariant-style culture. Count
                                    ' totals keep the default formatting, because a format meant
                                    ' for the column's values need not suit a count.
                                    If Len(ReportColumn.TextFieldFormat) > 0 Then

                                        If ReportColumn.ColumnTotalAggregationTypeID <> VallaDor.AggregateFunction.Count Then
                                            GroupHeaderTotal.TotalFormatMode = FormatMode.UseStringFormat
                                            GroupHeaderTotal.TotalFormatString = "{0:" & ReportColumn.TextFieldFormat & "}"
                                        End If

                                    End If

                                    SetGroupTotalsHeadingFormatting(GroupHeaderTotal, ReportColumn)

                                    m_DataGrid.RootTable.GroupHeaderTotals.Add(GroupHeaderTotal)
                                End If
                            End If
                        Next
                    End If
                End If

            Else
                ' Without headings, the grand total row is changed only for the All and
                ' GrandTotalsOnly modes. For any other mode TotalRow keeps whatever value it
                ' already had.
                If (ShowColumnTotals = ShowColumnTotalsMode.All) OrElse
                (ShowColumnTotals = ShowColumnTotalsMode.GrandTotalsOnly) Then
                    ' The filter treats a null aggregation ID as 0 and counts columns with an ID
                    ' above zero. A single column with any aggregation ID set is enough to turn
                    ' the total row on.
                    If m_view.Columns.Select("IsNull(" & m_view.Columns.ColumnTotalAggregationTypeIDColumn.ColumnName & ",0)>0").Length > 0 Then
                        m_DataGrid.TotalRow = InheritableBoolean.True
                        m_DataGrid.TotalRowPosition = TotalRowPosition.BottomFixed
                    Else
                        m_DataGrid.TotalRow = InheritableBoolean.False
                    End If
                End If

                ' Columns are built as editable only when AllowEdit is set and the current user
                ' also has permission to edit.
                FENSALIXDataViewJanusGridExLibrary.AddColumns(m_DataGrid,
                               m_view,
                               m_table,
                               AllowEdit AndAlso DoesUserHavePermissionToEdit,
                               blnShouldTurnOffSystemFormatting,
                               Me,
                               CAFControlsCellFormatting)

                '' Add totals
                If (ShowColumnTotals = ShowColumnTotalsMode.All) OrElse
                    (ShowColumnTotals = ShowColumnTotalsMode.GroupTotalsOnly) Then

                    ' Group totals skip columns without an AvailableColumn and columns whose field
                    ' permission for the current user is FieldDataHidden, so hidden field values
                    ' do not show up through aggregates.
                    For Each dataViewColumnViewRow As FENSALIX_DataView_ColumnRow In m_view.Columns
                        If dataViewColumnViewRow.AvailableColumn IsNot Nothing AndAlso
                        FENSALIXPermissionsLibrary.GetFieldPermissions(FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing), _
                                                                  dataViewColumnViewRow.AvailableColumn, Nothing) <> FieldPermissions.FieldDataHidden Then

                            If dataViewColumnViewRow.ColumnTotalAggregationTypeID IsNot Nothing Then
                                Dim gridColumn As GridEXColumn = DataGrid.RootTable.Columns(dataViewColumnViewRow.DataViewColumnName)

                                If gridColumn IsNot Nothing Then
                                    ' Aggregation IDs go through GetAggregateFunction. The total
                                    ' is aligned under its own column and drawn flat; the format
                                    ' string is set the same way as in the report path, with Count
                                    ' again excluded.
                                    Dim GroupHeaderTotal As New GridEXGroupHeaderTotal(gridColumn,
                                            GetAggregateFunction(dataViewColumnViewRow.ColumnTotalAggregationTypeID))
                                    GroupHeaderTotal.ColumnAlign = gridColumn
                                    GroupHeaderTotal.FormatStyle = New GridEXFormatStyle()
                                    GroupHeaderTotal.FormatStyle.Appearance = Janus.Windows.GridEX.Appearance.Flat

                                    SetGroupTotalsHeadingFormatting(GroupHeaderTotal, dataViewColumnViewRow.AvailableColumn)

                                    If Len(dataViewColumnViewRow.AvailableColumn.TextFieldFormat) > 0 Then

                                        If dataViewColumnViewRow.ColumnTotalAggregationTypeID <> VallaDor.AggregateFunction.Count Then
                                            GroupHeaderTotal.TotalFormatMode = FormatMode.UseStringFormat
                                            GroupHeaderTotal.TotalFormatString = "{0:" & dataViewColumnViewRow.AvailableColumn.TextFieldFormat & "}"
                                        End If

                                    End If

                                    DataGrid.RootTable.GroupHeaderTotals.Add(GroupHeaderTotal)

                                End If
                            End If
                        End If
                    Next
                End If

            End If

            ' Set once a details-button or selection-checkbox column has been passed, and it stays
            ' True for the rest of the scan.
            Dim ColumnHasCheckBox As Boolean = False

            ColumnRow = m_view.GetMainDataViewRow()

            ' Set which column is frozen
            Dim intLastFrozenColumnNotVisible As Integer = 0

            ' Scans grid columns from the left and counts visible data columns, ignoring the
            ' button and checkbox columns. When the count reaches the view's FrozenColumns
            ' setting, the grid's FrozenColumns becomes the index of that column, so it also
            ' covers any button, checkbox or hidden columns to its left. Example: setting 2 and
            ' columns btnDetails, A (hidden), B, C, D. B makes the count 1, C makes it 2, and at D
            ' 2<=2 holds, giving FrozenColumns = 4. If the condition is never met, FrozenColumns
            ' is left unchanged.
            For gridExColumn As Integer = 0 To m_DataGrid.RootTable.Columns.Count - 1

                'get the first column (starting from the left)
                Dim Col As GridEXColumn = m_DataGrid.RootTable.Columns(gridExColumn)

                'if the column has a key and it's the "btnDetails" key
                'Then I set the flag to true
                'consider the "btnDetails" with the "Name" of the buttons column
                If (Col.Key = "btnDetails" OrElse Col.Key = m_strSelectedCheckboxName) Then

                    ColumnHasCheckBox = True

                End If

                If (Col.Key <> "btnDetails" AndAlso Col.Key <> m_strSelectedCheckboxName) AndAlso Col.Visible Then
                    If ColumnRow.FrozenColumns().GetValueOrDefault() <= intLastFrozenColumnNotVisible Then
                        ' In column-set layout, once a button or checkbox column has been seen,
                        ' only one column is frozen and the scan stops.
                        If m_DataGrid.RootTable.CellLayoutMode = CellLayoutMode.UseColumnSets Then

                            If ColumnHasCheckBox = True Then
                                'When Do not write any value in frozen columns it get the errors
                                m_DataGrid.FrozenColumns = 1

                                Exit For

                            End If

                        End If
                        'When Do not write any value in frozen columns it get the errors
                        m_DataGrid.FrozenColumns = gridExColumn

                        Exit For

                    End If

                    intLastFrozenColumnNotVisible += 1

                End If

            Next

            ' Widths are either computed here or left to Janus ColumnAutoResize, which is driven
            ' by the view's fit-to-grid setting.
            If IsOKToResizeColumnsToFitGridInCode() Then
                SizeColumnstoFitGridIfNeeded()
            Else
                m_DataGrid.ColumnAutoResize = ColumnRow.ShouldSizeColumnstoFitGrid().GetValueOrDefault()
            End If
            ColumnRow = Nothing

            '****************************************************************************************
            ' NOTE: if we do the ordering via Janus, we don't need this sort order stuff
            ' because janus fires the afterColumnSort event which we handle in this class and
            ' get the sort orders from there. If, alternatively, we want to do this ourselves
            ' (see afterColumnSort event below also), we need to add these sort orders. To do this,
            ' however, we MUST clear any existing sort orders because sort orders might get
            ' added twice
            ' Also, if we do the ordering ourselves, and clear the Janus sort order, we will NOT
            ' get the after column sort event
            ' Group By Columns
            '****************************************************************************************
            ClearGridExGroups(m_DataGrid, False, True)

            ' Groups are cleared above in every case, but data view grouping is rebuilt only when
            ' there is no report definition.
            If ReportDataSet Is Nothing Then

                Dim GroupRows() As FENSALIX_DataView_ColumnRow = m_view.Columns.SelectGroupingColumnsOrdered().ToArray()

                If GroupRows IsNot Nothing AndAlso GroupRows.Length > 0 Then
                    For Each DataViewColumnRow As FENSALIX_DataView_ColumnRow In GroupRows

                        ' HideColumnsWhenGrouped is a table-wide flag taken from the view, so
                        ' every pass of this loop sets the same value.
                        If m_view.View().Item(0).ShouldHideGroupedColumns = True Then
                            m_DataGrid.RootTable.HideColumnsWhenGrouped = InheritableBoolean.True
                        Else
                            m_DataGrid.RootTable.HideColumnsWhenGrouped = InheritableBoolean.False
                        End If

                        ' The group direction comes from the view's sort order for that column.
                        ' Any result other than Ascending groups the column descending.
                        If m_view.SortOrders().GetSortOrderForColumn(DataViewColumnRow.DataViewColumnName).GetValueOrDefault() = SortDirection.Ascending Then
                            AddGridExGroup(m_DataGrid, False, False, DataViewColumnRow.DataViewColumnName, Janus.Windows.GridEX.SortOrder.Ascending)
                        Else
                            AddGridExGroup(m_DataGrid, False, False, DataViewColumnRow.DataViewColumnName, Janus.Windows.GridEX.SortOrder.Descending)
                        End If
                    Next
                End If
            End If

            ' Both values are reset before the scan. m_ColumnsWithInfoIcon holds grid column
            ' indexes, so it is rebuilt every time columns are regenerated.
            m_blnMustBlankOutAtleast1Field = False
            m_ColumnsWithInfoIcon.Clear()

            For Each DataViewColumnRow As FENSALIX_DataView_ColumnRow In m_view.Columns.Select()

                If m_DataGrid.RootTable.Columns.Contains(DataViewColumnRow.DataViewColumnName) Then

                    If DataViewColumnRow.UseIndicatorIcon Then

                        ' An indicator-icon column is forced to text, shows its image at the far
                        ' edge, and takes its tooltip from the cell's ToolTipText.
                        With m_DataGrid.RootTable.Columns(DataViewColumnRow.DataViewColumnName)

                            .ColumnType = Janus.Windows.GridEX.ColumnType.Text

                            .CellStyle.ImageHorizontalAlignment = Janus.Windows.GridEX.ImageHorizontalAlignment.Far
                            .CellToolTip = Janus.Windows.GridEX.CellToolTip.UseToolTipText

                            m_ColumnsWithInfoIcon.Add(.Index)

                        End With

                    End If
                End If

            Next

            ' Any icon column already means at least one field must be blanked. Otherwise each
            ' grid column is tested, and the scan stops at the first one that needs blanking.
            m_blnMustBlankOutAtleast1Field = m_ColumnsWithInfoIcon.Count > 0

            If m_blnMustBlankOutAtleast1Field = False Then

                For Each gridExColumn As GridEXColumn In m_DataGrid.RootTable.Columns

                    If DoesColumnNeedBlankingOut(gridExColumn) = True Then

                        m_blnMustBlankOutAtleast1Field = True

                        Exit For

                    End If
                Next

            End If

            ' Self-reference setup comes last because it changes every grid column and refers to
            ' columns built above.
            AddSelfReference()

        End If

    End Sub

    ''' <summary>
    ''' Reloads visible columns that are not yet loaded. This runs only when the table has data,
    ''' the grid does not allow reloading, StopSetColumnValuesFromDatabase is False, and the
    ''' table name starts with neither "_FENSALIX" nor "FENSALIX". Columns flagged
    ''' IsColumnLoadedIgnore are left alone.
    ''' </summary>
    Protected Overridable Sub AddColumns_CheckLoadedColumns()

        ' Check if any of the grid columns are not loaded
        If DataTable IsNot Nothing AndAlso
            DataTable.HasLoadedData Then
            If AllowReloadData = False AndAlso
                m_StopSetColumnValuesFromDatabase = False Then

                If (Not DataTable.TableName.StartsWith("_FENSALIX")) AndAlso
                    (Not DataTable.TableName.StartsWith("FENSALIX")) Then

                    Dim lstNotLoadedColumns As New List(Of String)

                    ' Each unloaded, non-ignored visible column is refreshed row by row through
                    ' the table adapter, so the work grows with rows times unloaded columns.
                    For Each dataViewColumnRow As FENSALIX_DataView_ColumnRow In m_view.Columns.SelectVisibleColumns
                        Dim FENSALIXColumn As FENSALIXDataColumn = DataTable.FindColumn(dataViewColumnRow.DataViewColumnName)
                        If FENSALIXColumn IsNot Nothing AndAlso
                            FENSALIXColumn.IsColumnLoaded = False AndAlso
                            FENSALIXColumn.IsColumnLoadedIgnore = False Then
                            ' Need to reload the column from the database and ALL the rows in the table
                            For intX As Integer = 0 To DataTable.Rows.Count - 1
                                DataTable.TableAdapter.SetColumnValuesFromDatabase(DataTable.Rows(intX), True, FENSALIXColumn)
                                FENSALIXColumn.IsColumnLoaded = True
                            Next
                        End If
                    Next

                    If lstNotLoadedColumns.Count > 0 Then
                        Dim strWarningMessage As String = ""
                        If lstNotLoadedColumns.Count = 1 Then
                            strWarningMessage = "WARNING: The column " & lstNotLoadedColumns(0) & " is being shown in the grid but is not currently loaded."
                        Else
                            strWarningMessage = "WARNING: The column(s) " & String.Join(", ", lstNotLoadedColumns) & " are being shown in the grid but are not currently loaded."
                        End If
                        strWarningMessage &= vbCrLf & vbCrLf & "NOTE: This grid does not allow users to reload the data."
                        FENSALIXMessagePresentation.ShowMessage(strWarningMessage, "Grid Column Warnings", Me.FindForm(), Me)
                    End If
                End If
            End If
        End If

    End Sub

#End Region


#Region "Column Resize"

    ''' <summary>
    ''' Stores the proposed width in the data view column row before refitting, then passes that row
    ''' on so the fit knows which column the user dragged. If no row matches the key, a plain refit
    ''' runs with no column given.
    ''' </summary>
    Private Sub m_DataGrid_SizingColumn(sender As Object, e As Janus.Windows.GridEX.SizingColumnEventArgs) Handles m_DataGrid.SizingColumn

        If e.Column IsNot Nothing AndAlso Len(e.Column.Key) > 0 AndAlso DataTable IsNot Nothing Then

            Dim gridColumn As FENSALIX_DataView_ColumnRow = m_view.Columns.FindByDataViewColumnName(e.Column.Key)

            If gridColumn IsNot Nothing Then
                gridColumn.ColumnWidth = e.ProposedWidth
            End If
            SizeColumnstoFitGridIfNeeded(gridColumn)
        End If

    End Sub

    ''' <summary>
    ''' Every change in client size triggers a refit. The checks inside SizeColumnstoFitGridIfNeeded
    ''' decide whether anything changes.
    ''' </summary>
    Private Sub m_DataGrid_ClientSizeChanged(sender As Object, e As EventArgs) Handles m_DataGrid.ClientSizeChanged
        SizeColumnstoFitGridIfNeeded()
    End Sub

    ''' <summary>
    ''' Runs only when the view asks to fit columns to the grid and code-side resizing is allowed.
    ''' The width handed to UpdateColumnWidthsToFit is the client width plus 1, minus the visible
    ''' details and checkbox column widths, minus 19, clamped at zero, then minus 16 for each group
    ''' that is not custom. Example: client width 800, details column 20 wide and visible, checkbox
    ''' hidden, one group: 801-20-19 = 762, then 762-16 = 746.
    ''' </summary>
    Protected Sub SizeColumnstoFitGridIfNeeded(Optional ByVal OptionalColumn As FENSALIX_DataView_ColumnRow = Nothing)

        If m_view IsNot Nothing AndAlso
                m_DataGrid IsNot Nothing Then

            Dim MainDataViewRow As FENSALIX_DataViewRow

            MainDataViewRow = m_view.GetMainDataViewRow()

            If MainDataViewRow IsNot Nothing Then
                If MainDataViewRow.ShouldSizeColumnstoFitGrid().GetValueOrDefault() AndAlso
                IsOKToResizeColumnsToFitGridInCode() Then

                    Dim intWidth As Integer
                    Dim intHorizScrollOffset As Integer

                    intWidth = m_DataGrid.ClientRectangle.Width()
                    intWidth += 1

                    intHorizScrollOffset = 0

                    If m_DetailsButtonColumn.Visible Then
                        intWidth -= m_DetailsButtonColumn.Width
                    End If

                    If m_CheckBoxColumn.Visible Then
                        intWidth -= m_CheckBoxColumn.Width
                    End If

                    intWidth -= 19

                    If intWidth < 0 Then
                        intWidth = 0
                    End If

                    With m_DataGrid.RootTable

                        For Each Grp In .Groups
                            Dim JanusGroup As FENSALIXJanusGridExGroup = TryCast(Grp, FENSALIXJanusGridExGroup)
                            If JanusGroup IsNot Nothing AndAlso JanusGroup.IsCustomGroup = False Then
                                intWidth -= 16
                            End If
                        Next

                    End With

                    ' UpdateColumnWidthsToFit writes the new widths into the data view column
                    ' rows, and the loop below copies them onto the matching grid columns. A
                    ' missing width becomes 0, and visible rows with no grid column are skipped.
                    m_view.Columns.UpdateColumnWidthsToFit(intWidth, intHorizScrollOffset, OptionalColumn)

                    For Each ColumnRow As FENSALIX_DataView_ColumnRow In m_view.Columns.SelectVisibleColumns()

                        Dim objGridExColumn As GridEXColumn = m_DataGrid.RootTable.Columns(ColumnRow.DataViewColumnName)

                        If objGridExColumn IsNot Nothing Then
                            objGridExColumn.Width = ColumnRow.ColumnWidth.GetValueOrDefault()
                        End If

                    Next ' DataViewColumnRow

                End If
            End If
        End If


    End Sub

    ''' <summary>
    ''' Backs UseJanusBuiltInColumnResize. It defaults to False, so width fitting is done by this
    ''' class unless the property is turned on.
    ''' </summary>
    Private _UseJanusBuiltInColumnResize As Boolean
    ''' <summary>
    ''' This property is used to control if we allow the Janus Column resize or the existin
    ''' code to resize the columns when the grid is resized
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.DefaultValue(False)>
    Public Property UseJanusBuiltInColumnResize As Boolean
        Get
            Return _UseJanusBuiltInColumnResize
        End Get
        Set(value As Boolean)
            _UseJanusBuiltInColumnResize = value
        End Set
    End Property

    ''' <summary>
    ''' Returns False when Janus built-in resizing is chosen, or when any group is not a
    ''' FENSALIXJanusGridExGroup or is a custom group. In those cases the width fitting in this
    ''' class does not run.
    ''' </summary>
    Private ReadOnly Property IsOKToResizeColumnsToFitGridInCode As Boolean
        Get
            If UseJanusBuiltInColumnResize Then
                Return False
            End If
            With m_DataGrid.RootTable()

                ' A grid with no groups passes this check. TryCast yields Nothing for groups of
                ' any other type, which also blocks code-side resizing.
                For Each Grp In .Groups
                    Dim JanusGroup As FENSALIXJanusGridExGroup = TryCast(Grp, FENSALIXJanusGridExGroup)
                    If JanusGroup Is Nothing OrElse JanusGroup.IsCustomGroup = True Then
                        Return False
                    End If
                Next

            End With
            Return True
        End Get
    End Property

#End Region

#Region "Self Referencing Columns"

    ''' <summary>
    ''' Hidden from the designer. AddSelfReference maps this column to Janus ChildDataMember.
    ''' </summary>
    <System.ComponentModel.DefaultValue(CStr(Nothing))> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property SelfReferenceParentIDColumn As FENSALIXDataColumn

    ''' <summary>
    ''' AddSelfReference maps this column to Janus ParentDataMember, which marks the row's own
    ''' identity.
    ''' </summary>
    <System.ComponentModel.DefaultValue(CStr(Nothing))> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property SelfReferenceIDColumn As FENSALIXDataColumn

    ''' <summary>
    ''' Optional. When Nothing, AddSelfReference expands from the first visible data view column,
    ''' ordered by DataViewColumnOrder.
    ''' </summary>
    <System.ComponentModel.DefaultValue(CStr(Nothing))> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property SelfReferenceColumnToExpandFrom As FENSALIXDataColumn

    <System.ComponentModel.DefaultValue(False)> _
    Public Property SelfReferenceAutoExpandRecords As Boolean

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property HasSelfReferenceColumns As Boolean
        Get
            ' Both ID columns must be set for the hierarchy to be built. The expand column is not
            ' needed here.
            Return SelfReferenceParentIDColumn IsNot Nothing _
                AndAlso SelfReferenceIDColumn IsNot Nothing
        End Get
    End Property

    ''' <summary>
    ''' Switches the root table between a self-referencing tree and a flat table. Both branches
    ''' assign the same set of Janus settings, so a previous build's hierarchy state does not carry
    ''' over.
    ''' </summary>
    Private Sub AddSelfReference()

        If m_table IsNot Nothing AndAlso
            m_DataGrid IsNot Nothing AndAlso
            m_DataGrid.RootTable IsNot Nothing AndAlso
            m_view IsNot Nothing Then

            If HasSelfReferenceColumns Then

                ' Janus does not allow grouping on a self referencing column
                For Each objGridExColumn As GridEXColumn In m_DataGrid.RootTable.Columns
                    objGridExColumn.OwnerDrawnMode = ColumnOwnerDrawnMode.None
                Next

                ' Ensure both the parent and child column are loaded in the data view
                m_view.Columns.EnsureColumnIsSelected(False, False, SelfReferenceParentIDColumn)
                m_view.Columns.EnsureColumnIsSelected(False, False, SelfReferenceIDColumn)

                Dim ExpandColumn As FENSALIXDataColumn = SelfReferenceColumnToExpandFrom

                If ExpandColumn Is Nothing Then
                    ' Expand first visible column
                    Dim FirstVisibleColumnRow As FENSALIX_DataView_ColumnRow = (From row In m_view.Columns
                                                                           Where row.IsVisible.GetValueOrDefault()).OrderBy(Function(r) r.DataViewColumnOrder.GetValueOrDefault()).FirstOrDefault()

                    If FirstVisibleColumnRow IsNot Nothing Then
                        ' If the table column is missing or is not a FENSALIXDataColumn, the cast
                        ' yields Nothing and the ExpandColumn assignment below is skipped.
                        ExpandColumn = TryCast(m_table.Columns(FirstVisibleColumnRow.DataViewColumnName), FENSALIXDataColumn)
                        ' Ensure column is selected
                        m_view.Columns.EnsureColumnIsSelected(False, False, ExpandColumn)
                    End If

                End If

                With m_DataGrid.RootTable.SelfReferencingSettings

                    ' The parent-ID column, which is each row's pointer to its parent, goes to
                    ' ChildDataMember, and the row's own ID goes to ParentDataMember. For example,
                    ' a row with ID 7 and parent ID 3 nests under the row whose ID is 3. Rows
                    ' whose parent ID matches no row are shown at the root.
                    .ChildDataMember = SelfReferenceParentIDColumn.ColumnName
                    .ParentDataMember = SelfReferenceIDColumn.ColumnName
                    .AggregationMode = SelfReferencingAggregationMode.AllRows
                    .TreatOrphanRowsAsRoot = True
                    .HierarchicalGroupMode = HierarchicalGroupMode.Show
                    .ParentRootMode = ParentRootMode.Show

                    If ExpandColumn IsNot Nothing Then
                        .ExpandColumn = m_DataGrid.RootTable.Columns(ExpandColumn.ColumnName)
                    End If

                End With

                m_DataGrid.RootTable.HierarchicalMode = HierarchicalMode.SelfReferencing

            Else
                With m_DataGrid.RootTable.SelfReferencingSettings

                    ' Clearing the members and hiding group and root modes returns the table to
                    ' flat display when the ID columns are not both set.
                    .ChildDataMember = ""
                    .ParentDataMember = ""
                    .AggregationMode = SelfReferencingAggregationMode.None
                    .TreatOrphanRowsAsRoot = False
                    .HierarchicalGroupMode = HierarchicalGroupMode.Hide
                    .ParentRootMode = ParentRootMode.Hide

                End With

                m_DataGrid.RootTable.HierarchicalMode = HierarchicalMode.None
            End If

        End If

    End Sub

#End Region

#Region "Format Conditions"

    ''' <summary>
    ''' Clears the table's format conditions before the library regenerates them from the view, so
    ''' repeated calls do not stack conditions. It runs only when the table, grid, root table and
    ''' view all exist.
    ''' </summary>
    Protected Overridable Sub AddFormatConditions()

        If m_table IsNot Nothing AndAlso
            m_DataGrid IsNot Nothing AndAlso
            m_DataGrid.RootTable IsNot Nothing AndAlso
            m_view IsNot Nothing Then

            ''****************************************************************************************
            '' Clear our format conditions for the table as we need to regenerate all of them
            '' from the various settings like column click group, sort columns, etc. as well as
            '' any data view settings
            ''****************************************************************************************
            m_DataGrid.RootTable.FormatConditions.Clear()
            FENSALIXDataViewJanusGridExLibrary.AddFormatConditions(m_DataGrid, m_table, m_view)

        End If

    End Sub

    ''' <summary>
    ''' Removes the grid's format conditions through the library and strips format expressions from
    ''' the data table. It has the same guard as AddFormatConditions, although the library call
    ''' receives the DataGrid and DataTable properties.
    ''' </summary>
    Protected Overridable Sub ClearFormatConditions()

        If m_table IsNot Nothing AndAlso
            m_DataGrid IsNot Nothing AndAlso
                m_DataGrid.RootTable IsNot Nothing AndAlso
                m_view IsNot Nothing Then

            FENSALIXDataViewJanusGridExLibrary.ClearFormatConditions(DataGrid, DataTable)
            FENSALIXDataTableConditionalFormatLibrary.RemoveFormatExpressionsFromTable(m_table)

        End If

    End Sub

#End Region

#Region "Data View"

    ''' <summary>
    ''' Convenience overload that forwards to the fuller DataViewHasChanged with fixed arguments
    ''' False, True, False and KeepRowSelected.None.
    ''' </summary>
    Public Sub DataViewHasChanged()
        DataViewHasChanged(False, True, False, KeepRowSelected.None)
    End Sub

#End Region

End Class
