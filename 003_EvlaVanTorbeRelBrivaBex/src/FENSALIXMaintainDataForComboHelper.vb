' Opens a maintenance form for a lookup combo and, when the user confirms, writes the chosen row's
' key, or a comma-separated list of keys, back into the combo's SelectedValue.
' MaintainDataForCombo stores the form in one of two event-bound fields, depending on whether it
' is a FENSALIXBaseSearchForm. FindCurrentGrid reads those fields to reach the form's grid. Plain
' forms report the choice through FormClosing, unless the form was cancelled; search forms report
' it through their OK button event. After the open call, the combo's current value is located in
' the grid unless NotPerformSetCurrentValueAction is set.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXMaintainDataForComboHelper

#Region "properties"
    Public Property combo() As ICCCLookupControl

    ''' <summary>
    ''' When True, several selected rows are joined into a comma-separated key list, and such a list
    ''' in SelectedValue is used as an in-list filter to preselect rows.
    ''' </summary>
    Public Property SupportsMultipleRows As Boolean = False

    ''' <summary>
    ''' Only one of these two fields is set per call: search forms go in the second and all other
    ''' forms in the first, so each event handler fires only for its own kind of form.
    ''' </summary>
    Private WithEvents m_MaintainDataForComboForm As CCCbaseForm
    Private WithEvents m_MaintainDataForComboForm_FENSALIXBaseSearchForm As FENSALIXBaseSearchForm

    ''' <summary>
    ''' When True, the step that locates the combo's current value in the form's grid is skipped
    ''' after opening.
    ''' </summary>
    Public Property NotPerformSetCurrentValueAction As Boolean = False
#End Region '"properties"

#Region "methods"
    Public Sub MaintainDataForCombo(ByVal MaintenanceForm As CCCbaseForm, ByVal OptionalTextToFind As String)
        Call MaintainDataForCombo(MaintenanceForm, OptionalTextToFind, Nothing)
    End Sub

    ''' <summary>
    ''' Dereferences the search-form field directly, so the last MaintainDataForCombo call must have
    ''' used a FENSALIXBaseSearchForm.
    ''' </summary>
    Public Sub RemoveHandlerForMaintainDataForComboForm()
        RemoveHandler Me.m_MaintainDataForComboForm_FENSALIXBaseSearchForm.OKButton_Clicked, AddressOf FENSALIXBaseSearchForm_OKButtonClicked
    End Sub

    Public Sub MaintainDataForCombo(ByVal MaintenanceForm As CCCbaseForm, ByVal OptionalTextToFind As String, ByVal OptionalColumnToFindOn As String)
        FENSALIXCheck.CheckNotNothing(MaintenanceForm, "MaintenanceForm")

        ' Clearing both fields first detaches the previous form's WithEvents handlers and stops
        ' FindCurrentGrid from picking up a stale form.
        Me.m_MaintainDataForComboForm = Nothing
        Me.m_MaintainDataForComboForm_FENSALIXBaseSearchForm = Nothing

        Me.m_MaintainDataForComboForm_FENSALIXBaseSearchForm = TryCast(MaintenanceForm, FENSALIXBaseSearchForm)
        If Me.m_MaintainDataForComboForm_FENSALIXBaseSearchForm Is Nothing Then
            Me.m_MaintainDataForComboForm = MaintenanceForm
            FENSALIXFormOpener.OpenFormModal(Me.m_MaintainDataForComboForm, Me.FindParentForm())
        Else
            Me.m_MaintainDataForComboForm_FENSALIXBaseSearchForm.ButtonPanelVisible = True
            FENSALIXFormOpener.OpenFormModal(Me.m_MaintainDataForComboForm_FENSALIXBaseSearchForm, Me.FindParentForm())
        End If

        If Not Me.NotPerformSetCurrentValueAction Then
            Call SelectCurrentValueInMaintenanceForm(OptionalTextToFind, OptionalColumnToFindOn)
        End If

    End Sub

    ''' <summary>
    ''' Returns the form that hosts the combo. It returns Nothing when the combo is not a Control or
    ''' sits on no form.
    ''' </summary>
    Private Function FindParentForm() As System.Windows.Forms.Form
        Dim ctrl As System.Windows.Forms.Control

        ctrl = TryCast(Me.combo, System.Windows.Forms.Control)
        If ctrl IsNot Nothing Then
            Return ctrl.FindForm()
        Else
            Return Nothing
        End If

    End Function

    Private Sub m_MaintainDataForComboForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles m_MaintainDataForComboForm.FormClosing
        If Me.m_MaintainDataForComboForm IsNot Nothing Then

            ' Any result except Cancel, including None, copies the grid selection back into the
            ' combo.
            If Me.m_MaintainDataForComboForm.DialogResult <> Windows.Forms.DialogResult.Cancel Then
                Call SetSelectedItem()
            End If
        End If
    End Sub

    Public Sub FENSALIXBaseSearchForm_OKButtonClicked() Handles m_MaintainDataForComboForm_FENSALIXBaseSearchForm.OKButton_Clicked
        SetSelectedItem()
    End Sub

    ''' <summary>
    ''' With SupportsMultipleRows set and more than one row selected, the row keys are joined, so
    ''' keys 4, 7 and 9 give "4,7,9". Otherwise the single SelectedRow's key is used. With no
    ''' selection, the combo is left unchanged.
    ''' </summary>
    Private Sub SetSelectedItem()
        Dim grid As FENSALIXWinDataGrid


        grid = Me.FindCurrentGrid()

        If grid IsNot Nothing Then

            ' see if there is a row selected

            Dim SelectedRows As FENSALIXDataRow() = grid.SelectedRows

            If Me.SupportsMultipleRows AndAlso SelectedRows.Count > 1 Then
                Dim ValueList As String = ""

                For Each CurrentRow As FENSALIXDataRow In SelectedRows
                    ' A comma goes before every key except the first.
                    If Len(ValueList) > 0 Then ValueList &= ","

                    ValueList &= FENSALIXDataTypeConverter.Convert(Of String)(CurrentRow.RowPrimaryKey)
                Next

                If Len(ValueList) > 0 Then
                    Me.combo.SelectedValue = ValueList
                End If
            Else
                Dim row As FENSALIXDataRow = Nothing

                row = grid.SelectedRow
                If row IsNot Nothing Then
                    Me.combo.SelectedValue = row.RowPrimaryKey
                End If
            End If

        End If

    End Sub

    Private Sub SelectCurrentValueInMaintenanceForm(ByVal OptionalTextToFind As String, ByVal OptionalColumnToFindOn As String)
        Dim grid As FENSALIXWinDataGrid

        grid = Me.FindCurrentGrid()

        If grid IsNot Nothing Then
            ' set the current row in the list to show the selected item
            If Me.SupportsMultipleRows AndAlso grid.DataTable.PrimaryKey.Length = 1 Then

                ' change the secondary lookup to the filter on primary key, then set the filter, then set the selected value

                Dim SelectedValueAsString As String = FENSALIXDataTypeConverter.Convert(Of String)(Me.combo.SelectedValue)

                ' Runs only when the value is non-empty and WaitForDataToLoad returns True. The
                ' key list, such as "4,7,9", becomes an in-list filter on the single key column,
                ' and every matching row is selected in the grid. Composite keys take the
                ' single-value path below instead.
                If Len(SelectedValueAsString) > 0 Then

                    If grid.WaitForDataToLoad Then

                        Dim PrimaryKeyColumn As DataColumn = grid.DataTable.PrimaryKey(0)
                        Dim DataView As DataTable = grid.DataTable

                        Dim FilterManager As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(grid.DataTable)
                        FilterManager.Filters.SetColumnFilter(PrimaryKeyColumn, SelectedValueAsString, FilterOperator.OperatorInList)
                        Dim rows() As DataRow = grid.DataTable.Select(FilterManager)

                        FENSALIXJanusGridExLibrary.SelectItemsFromRowCollection(grid.DataGrid, rows)
                    End If

                End If

            Else
                ' Single-value path: first tries a direct row lookup by the combo's value, and
                ' only if that fails searches by text built from OptionalTextToFind and the
                ' combo's displayed Text.
                If Len(FENSALIXDataTypeConverter.Convert(Of String)(Me.combo.SelectedValue)) > 0 Then
                    If Not grid.FindRow(Me.combo.SelectedValue, True, True) Then

                        ' need to perform a find
                        Dim TextToLookFor As String = FENSALIXBlankLibrary.NoBlank(OptionalTextToFind, Me.combo.Text)

                        If grid.WaitForDataToLoad Then

                            ' Uses a Contains match on the named column. When no column is named,
                            ' it matches on the first visible column of the combo's lookup;
                            ' without a lookup or data view, no search happens.
                            If Len(OptionalColumnToFindOn) > 0 Then
                                ' we have a column to select on
                                grid.PerformFind(OptionalColumnToFindOn, ComparisonMethod.Contains, TextToLookFor, True, True)
                            Else
                                ' we don't have a column to find on so find on the first visible column in the lookup
                                If Me.combo.Lookup IsNot Nothing AndAlso Me.combo.Lookup.DataView IsNot Nothing Then
                                    ' find the first visible column
                                    Dim ColumnList As FENSALIX_DataView_ColumnRow() = Me.combo.Lookup.DataView.Columns.SelectVisibleColumns().ToArray()
                                    ' Fails with a message naming the data source when the lookup
                                    ' has no visible columns, since ColumnList(0) would not exist.
                                    FENSALIXCheck.CheckCondition(ColumnList.Length > 0, "No Visible columns have been specified for the lookup for a drop down list. Check metadata for data source '{0}'.", Me.combo.Lookup.DataTable.DataSourceName)

                                    grid.PerformFind(ColumnList(0).DataViewColumnName, ComparisonMethod.Contains, TextToLookFor, True, True)
                                End If
                            End If

                        End If
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' The search-form field is checked last, so it would win if both were set.
    ''' MaintainDataForCombo sets only one, so the grid comes from the form that was opened. Returns
    ''' Nothing if that form's grid is not a FENSALIXWinDataGrid.
    ''' </summary>
    Private Function FindCurrentGrid() As FENSALIXWinDataGrid
        Dim grid As FENSALIXWinDataGrid = Nothing

        If Me.m_MaintainDataForComboForm IsNot Nothing Then
            grid = TryCast(Me.m_MaintainDataForComboForm.FindGrid(), FENSALIXWinDataGrid)
        End If

        If Me.m_MaintainDataForComboForm_FENSALIXBaseSearchForm IsNot Nothing Then
            grid = TryCast(Me.m_MaintainDataForComboForm_FENSALIXBaseSearchForm.FindGrid(), FENSALIXWinDataGrid)
        End If

        Return grid

    End Function

#End Region '"methods"


End Class
