' Backs the details form for one field layout: choosing its data source, allocating that source's
' columns as ordered fields per tab, and, for custom data source layouts, ordering its grids.
' InitialiseFormForDataRow sets up the fields grid first, then the data source combo, then the
' available column list, which reads both the combo and the fields grid. Every edit handler checks
' the UserEditPermission flag that initialisation sets. Validation copies the combo value into the
' row and checks each field's data source. Saving can also write the whole data set as a JSON
' file.
Imports Janus.Windows.UI.Tab
Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCFieldLayoutDetails
    Inherits CCCbaseDetailsForm(Of CCC_FieldLayoutRow, CCCFieldLayoutDataSet)

    Public Sub New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        btnPreview.Image = BrivaBexResourcesLibrary.PrintPreview
        btnPermissions.Image = BrivaBexResourcesLibrary.Permissions

        ' The fixed-layout flag field is shown only when running in the development environment.
        Me.IsFixedCccField.Visible = CCCEnvironmentLibrary.IsDevelopmentEnvironment

    End Sub

    ''' <summary>
    ''' Set on each row initialisation from the edit permission on field layout fields. It starts
    ''' False, so the allocate, remove and move handlers do nothing until a row has been
    ''' initialised.
    ''' </summary>
    Private UserEditPermission As Boolean = False
    Public Overrides Sub InitialiseFormForDataRow(ByVal Row As CCC_FieldLayoutRow, ByVal MakeFieldsReadOnly As Boolean)
        MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)

        TooltipFieldLayoutArea.Tooltip = Row.FieldLayoutAreaDetailedDescription

        ' The fields grid must be set up before SetUpAvailableColumnList, which builds its
        ' exclusion list from the fields grid's table.
        SetupFieldGrid()

        SetupGridsGrid()

        UserEditPermission = CCCPermissionsLibrary.DoesUserHavePermission(CCCAuthenticationLibrary.GetCurrentUserName(Nothing), "_CCC_FieldLayoutField", "Edit", PermissionObjectType.DataSource, False)


        ' With edit permission, the available and allocated grids are linked to the allocate
        ' control. Without it, that link is cleared and the allocate and up/down buttons are
        ' turned off.
        If UserEditPermission Then

            ColumnAllocateUnallocate.SetAvailableAllocatedGrids(Me.grdDataSourceColumns.grdSearch, Me.grdFields, True, True)

        Else

            ColumnAllocateUnallocate.ClearAvailableAllocatedGrid()

            ColumnAllocateUnallocate.AllocateUnallocateButtons = False
            ColumnUpDown.UpDownButtons = False

        End If

        SetUpAvailableDataSourceList()


        SetUpAvailableColumnList()

        ' Permissions are only offered for a custom data source layout that has already been
        ' saved, because a row in the Added state has no stored record to attach permissions to.
        btnPermissions.Enabled = ((Row.RowState <> DataRowState.Added) AndAlso DataRow.IsCustomDataSourceFieldLayout)

        ' The setup steps above write values such as field captions and the combo selection.
        ' Clearing the flag here means simply opening the form does not mark the data as edited.
        DataSet.HasUserEditedData = False

    End Sub

    Public Overrides Sub AddColumnsForLoadingRowToEdit(ByVal v As CCCDataViewDataSet, ByVal SelectedRow As CCCDataRow)

        MyBase.AddColumnsForLoadingRowToEdit(v, SelectedRow)

        ' Loads every column of the row being edited, not just the ones the base class adds.
        v.Columns.AddAllColumns()

    End Sub

    Private Sub SetupFieldGrid()

        Dim t As CCC_FieldLayoutFieldDataTable = DataSet.FieldLayoutField

        Dim v As CCCDataViewDataSet = grdFields.GetView(t)

        'Only do this once
        If grdFields.GetNeedsToBeInitialised Then

            t.AddColumnsForLoadingRowToEdit(v)

            v.Columns.EnsureColumnIsSelected(True, False, t.TabNameColumn).ColumnTotalAggregationTypeID = AggregateFunction.None


            v.Columns.EnsureColumnsAreSelected(False, False, _
                                                t.DataSourceIDColumn, _
                                                t.DataSourceNameColumn, _
                                                t.DataSourceColumnNameColumn)

            v.Columns.EnsureColumnsAreSelected(True, False, _
                                                t.DataSourceColumnCaptionColumn, _
                                                t.FieldOrderColumn)



            v.Columns.EnsureColumnIsSelected(True, True, t.FieldOrderColumn)

            ' Fields are sorted by tab, then by field order, then by column name, so each tab's
            ' fields appear together in order.
            v.SortOrders.SetColumnsSortOrder(SortDirection.Ascending, t.TabNameColumn, t.FieldOrderColumn, t.DataSourceColumnNameColumn)

        End If


        ' The view is limited to the fields of the current layout. This filter is set again on
        ' each call so that a different row gets its own fields.
        v.Filters.SetColumnFilter(t.FieldLayoutIDColumn, DataRow.FieldLayoutID)

        ' When reloading is allowed, the fields come from the database through the view. Otherwise
        ' they are already in the data set from JSON, and only their captions are refreshed from
        ' the metadata.
        If DataSet.AllowReloadData Then
            t.Load(v)
        Else
            UpdateAfterLoadedFromJSON()
        End If

        For Each r As CCC_FieldLayoutFieldRow In t.Rows

            ' Column names beginning with an underscore get a caption built from the name. For
            ' example, "_CustomerName" loses the underscore to give "CustomerName". The regex puts
            ' a space before each capital, giving " Customer Name", and Trim gives "Customer
            ' Name".
            If r.DataSourceColumnName <> Nothing _
                AndAlso r.DataSourceColumnName.StartsWith("_") Then

                Dim CaptionText As String = r.DataSourceColumnName.Substring(1, r.DataSourceColumnName.Length - 1)
                r.DataSourceColumnCaption = RegularExpressions.Regex.Replace(CaptionText, "[A-Z]", " ${0}").Trim

            End If

        Next

        grdFields.SetDataSource(t, v)

    End Sub

    Public Sub UpdateAfterLoadedFromJSON()

        ' Only the first layout row in the data set is used to find the data source.
        Dim fl As CCC_FieldLayoutRow = (From r In DataSet.FieldLayout Select r).FirstOrDefault

        Dim dataSourceID As Guid?
        If fl IsNot Nothing Then
            If fl.DataSourceID IsNot Nothing Then
                dataSourceID = fl.DataSourceID
            End If
        End If

        Dim d As CCCDataSourceDataSet = CCCMetaData.FindDataSource(dataSourceID.GetValueOrDefault)

        If d IsNot Nothing Then

            For Each r As CCC_FieldLayoutFieldRow In DataSet.FieldLayoutField

                ' Each field's caption is replaced by the current caption of the matching column
                ' in the layout's data source. Fields with no matching column keep their caption.
                Dim c As ICCCAvailableColumn = d.FindByColumnName(r.DataSourceColumnName)

                If c IsNot Nothing Then
                    r.DataSourceColumnCaption = c.Caption
                End If


            Next

        End If


    End Sub

    Protected Overridable Sub SetUpAvailableDataSourceList()

        Dim l As CCC_DataSourceDataTable = CCCObjectFactory.CreateObject(Of CCC_DataSourceDataTable)(Me)
        Dim v As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataViewForDescriptionColumns(l)

        Dim DefaultDataSourceID As Guid? = Nothing

        ' With a data source already set on the row, it becomes the default choice, and the list
        ' shows only standard, non-temporary sources.
        If DataRow.DataSourceID IsNot Nothing Then
            DefaultDataSourceID = DataRow.DataSourceID
            v.Filters.SetColumnFilter(l.IsTempTableColumn, False)
            v.Filters.SetColumnFilter(l.DataSourceObjectTypeColumn, DataSourceObjectType.Standard)


        Else

            ' Without a data source on the row, the list is limited to the area's comma-separated
            ' data source list when that list is not empty. Otherwise it falls back to standard,
            ' non-temporary sources.
            If Len(DataRow.FieldLayoutAreaDataSources) > 0 Then
                v.Filters.SetColumnFilter(l.DataSourceIDColumn, DataRow.FieldLayoutAreaDataSources, FilterOperator.OperatorInList)
            Else
                v.Filters.SetColumnFilter(l.IsTempTableColumn, False)
                v.Filters.SetColumnFilter(l.DataSourceObjectTypeColumn, DataSourceObjectType.Standard)
            End If

            Dim arr As String() = Nothing

            If Len(DataRow.FieldLayoutAreaDataSources) > 0 Then
                arr = DataRow.FieldLayoutAreaDataSources.Split(","c)
            End If

            Dim DataSource As CCCDataSourceDataSet = Nothing

            ' The first entry of the area's list is looked up, and its data source ID becomes the
            ' default. If the lookup fails, no default is selected.
            If arr IsNot Nothing AndAlso arr.Count > 0 Then
                DataSource = CCCMetaData.FindDataSource(arr(0))
                DefaultDataSourceID = Nothing

                If DataSource IsNot Nothing Then
                    If DataSource.DataSourceRow IsNot Nothing Then
                        DefaultDataSourceID = DataSource.DataSourceRow.DataSourceID
                    End If
                End If

            End If


        End If

        Dim Lookup As New CCCLookup(l, v, l.DataSourceIDColumn)

        cboDataSources.Lookup = Lookup

        If DefaultDataSourceID IsNot Nothing Then
            ' This assignment raises SelectedValueChanged. That handler skips its work while
            ' IsInitialisingFormForDataRow is set.
            cboDataSources.SelectedValue = DefaultDataSourceID.Value
        Else
            cboDataSources.SelectedValue = Nothing
        End If


        ' The data source label is bold only for a new custom data source layout.
        If DataRow.IsCustomDataSourceFieldLayout AndAlso DataRow.RowState = DataRowState.Added Then
            lblDataSource.Font = New Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Else
            lblDataSource.Font = New Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        End If

        ' The data source can be changed only on a new row or on a layout that is not a custom
        ' data source layout. A saved custom layout keeps its source.
        cboDataSources.Enabled = (DataRow.RowState = DataRowState.Added OrElse Not DataRow.IsCustomDataSourceFieldLayout)

    End Sub

    Protected Overridable Sub SetUpAvailableColumnList()

        ' The combo value is converted to a nullable Guid. With no selection, the available column
        ' grid is hidden instead of being filled.
        Dim dataSourceID As Guid? = EvlaVan.TorbeRel.VallaDor.FENSALIXDataTypeConverter.Convert(Of Guid?)(cboDataSources.SelectedValue)

        If dataSourceID IsNot Nothing Then

            Dim ds As CCCDataSourceDataSet = CCCMetaData.GetDataSource(dataSourceID.Value)

            grdDataSourceColumns.Visible = True


            ' The column names already allocated on the fields grid are passed to the available
            ' column grid together with the data source.
            Dim FieldsOnGrid As List(Of String) = CCCDataSetLibrary.GetListOfValuesFromColumnAndRows(Of String)(DataSet.FieldLayoutField.DataSourceColumnNameColumn, grdFields.DataTable.Select)


            grdDataSourceColumns.Initialise(ds, FieldsOnGrid, True, grdDataSourceColumns.ChooseByCategory, False, Nothing, Nothing, "")

        Else
            grdDataSourceColumns.Visible = False
        End If

    End Sub

    Private Sub grdFields_CustomDefaultValues(sender As Object, e As CCCDataRowEventArgs) Handles grdFields.CustomDefaultValues

        ' The currently selected field, if any, supplies the tab for the new row. That way a row
        ' added while a field is selected joins that field's tab.
        Dim r As CCC_FieldLayoutFieldRow = TryCast(grdFields.SelectedRow, CCC_FieldLayoutFieldRow)

        Dim nr As CCC_FieldLayoutFieldRow = TryCast(e.Row, CCC_FieldLayoutFieldRow)


        nr.FieldLayoutID = DataRow.FieldLayoutID


        If r IsNot Nothing Then
            nr.TabName = r.TabName
        End If


        Dim MaxOrder As CCC_FieldLayoutFieldRow

        ' The non-deleted rows in the new row's tab are ordered by FieldOrder, and the last one
        ' holds the highest order. For example, orders 1, 3 and 2 give the row with 3, so the new
        ' row gets 4. An empty tab gives 1.
        MaxOrder = (From ro In DataSet.FieldLayoutField Select ro Where ro.RowState <> DataRowState.Deleted AndAlso ro.TabName = nr.TabName Order By ro.FieldOrder).LastOrDefault

        If MaxOrder IsNot Nothing Then
            ' NoBlank is given 0 for the last row's order before 1 is added.
            nr.FieldOrder = NoBlank(MaxOrder.FieldOrder, 0) + 1
        Else
            nr.FieldOrder = 1
        End If


    End Sub

    Sub ColumnAllocateUnallocate_AllocateUnallocate(sender As Object, e As CCCAllocateUnallocate.FENSALIXAllocateUnallocateEventArgs) Handles ColumnAllocateUnallocate.AllocateUnallocate
        'Add or Remove Columns

        If UserEditPermission Then
            AllocateUnallocateFields(e.Direction)
        End If

    End Sub

    Protected Overridable Sub AllocateUnallocateFields(ByVal Direction As CCCDataSetLibrary.CCCMoveAllocatedRows)

        Dim t As CCC_FieldLayoutFieldDataTable = grdFields.DataTable

        Dim r As CCC_FieldLayoutFieldRow = TryCast(grdFields.SelectedRow, CCC_FieldLayoutFieldRow)

        If Direction = CCCDataSetLibrary.CCCMoveAllocatedRows.AllocateSelectedRow Then

            'Add 

            Dim fld As CCC_FieldLayoutFieldDataTable = DataSet.FieldLayoutField

            ' One field row is created for each column selected in the available grid. Each row
            ' takes its tab from the selected field row.
            For Each col As ICCCAvailableColumn In Me.grdDataSourceColumns.grdSearch.SelectedRows

                Dim fldRow As CCC_FieldLayoutFieldRow = fld.NewRow
                fldRow.DataSourceID = col.DataSourceID
                fldRow.DataSourceColumnName = col.ColumnName
                fldRow.FieldLayoutID = DataRow.FieldLayoutID
                fldRow.KeepOnPreviousLine = False
                fldRow.DataSourceColumnCaption = col.Caption

                If r IsNot Nothing Then
                    fldRow.TabName = r.TabName
                End If


                Dim LastFieldInTab As CCC_FieldLayoutFieldRow
                ' Each new row is added before the next one's order is worked out. So two columns
                ' added to a tab whose highest order is 4 get orders 5 and 6.
                LastFieldInTab = (From ro In fld Select ro Where ro.RowState <> DataRowState.Deleted AndAlso ro.TabName = fldRow.TabName Order By ro.FieldOrder).LastOrDefault

                If LastFieldInTab IsNot Nothing Then
                    fldRow.FieldOrder = NoBlank(LastFieldInTab.FieldOrder, 0) + 1
                Else
                    fldRow.FieldOrder = 1
                End If


                fld.AddRow(fldRow)

            Next

        Else
            RemoveField()
        End If

        ' After allocating or removing, the available column list is rebuilt so it reflects the
        ' fields now on the grid.
        SetUpAvailableColumnList()

    End Sub

    Private Sub ColumnUpDown_UpDown(sender As Object, e As CCCUpDown.FENSALIXUpDownEventArgs) Handles ColumnUpDown.UpDown

        If UserEditPermission Then
            Dim r As CCC_FieldLayoutFieldRow = TryCast(grdFields.SelectedRow, CCC_FieldLayoutFieldRow)

            Dim t As CCC_FieldLayoutFieldDataTable = grdFields.GetTable(Of CCC_FieldLayoutFieldDataTable)()


            Dim TabName As String = ""

            If r IsNot Nothing Then
                TabName = Trim(r.TabName)
            End If

            ' The move is limited to rows in the selected field's tab, so orders are swapped only
            ' within one tab. A blank tab matches rows whose tab is empty or null. Single quotes
            ' in a tab name are doubled for the filter expression.
            If TabName = "" Then
                CCCJanusGridExLibrary.MoveOrderedSelectedRows(grdFields.DataGrid, "FieldOrder", e.Direction, t.TabNameColumn.ColumnName & "='' OR " & t.TabNameColumn.ColumnName & " IS NULL")
            Else
                CCCJanusGridExLibrary.MoveOrderedSelectedRows(grdFields.DataGrid, "FieldOrder", e.Direction, t.TabNameColumn.ColumnName & "='" & TabName.Replace("'", "''") & "'")
            End If

        End If

    End Sub

    Private Sub RemoveField()

        ' Selected rows are marked deleted, not removed. Deleted rows are left out of later order
        ' and permission calculations by their RowState checks.
        For Each r As CCCDataRow In grdFields.SelectedRows
            r.Delete()
        Next

        grdFields.Refresh()

    End Sub


    ''' <summary>
    ''' Deletion is done through RemoveField and the column list is refreshed. The grid's own delete
    ''' command is then cancelled, so only this deletion applies.
    ''' </summary>
    Private Sub grdFields_DeleteCommandExecuting(sender As Object, e As CCCCommandCancelEventArgs) Handles grdFields.DeleteCommandExecuting
        RemoveField()

        SetUpAvailableColumnList()

        e.Cancel = True
    End Sub

    Private Sub cboDataSources_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboDataSources.SelectedValueChanged

        ' Changes made while the form is initialising are ignored. After that, a new selection
        ' rebuilds the column list. For custom data source layouts, the selection is also stored
        ' as the row's DataSourceID.
        If Not IsInitialisingFormForDataRow Then
            SetUpAvailableColumnList()

            If DataRow.IsCustomDataSourceFieldLayout Then
                DataRow.DataSourceID = CCCDataTypeConverter.TryConvert(Of Guid?)(cboDataSources.SelectedValue)
            End If
        End If

    End Sub

    Private Sub FieldLayoutAreaIDCccField_ValueChanged(sender As Object, e As EventArgs) Handles FieldLayoutAreaIDCccField.ValueChanged

        If Not IsInitialisingFormForDataRow Then
            Dim FieldLayoutArea As CCC_FieldLayoutAreaRow

            FieldLayoutArea = TryCast(FieldLayoutAreaIDCccField.LookupControl, CCCMultiColumnComboSearchable).GetSelectedRow(Of CCC_FieldLayoutAreaRow)()

            ' The selected area's data source list is copied onto the row, or an empty string when
            ' no area is selected. The data source list is then rebuilt from it.
            DataRow.SetItemDataIfChanged(DataRow.Table.FieldLayoutAreaDataSourcesColumn, If(FieldLayoutArea Is Nothing, "", FieldLayoutArea.DataSources))
            TooltipFieldLayoutArea.Tooltip = FieldLayoutArea?.DetailedDescription

            SetUpAvailableDataSourceList()

        End If

    End Sub


    Private Sub btnAddDefault_Click(sender As Object, e As EventArgs) Handles btnAddDefault.Click

        Dim N As Integer = 0

        ' Adds the data source's columns that are not yet on the layout, in the order returned by
        ' LoadFields_OrderedColumns. With no data source, or none found, nothing is added and N
        ' stays 0.
        If DataRow.DataSourceID IsNot Nothing Then

            Dim ds As CCCDataSourceDataSet = CCCMetaData.FindDataSource(DataRow.DataSourceID.GetValueOrDefault)

            If ds IsNot Nothing Then

                Dim fld As CCC_FieldLayoutFieldDataTable = DataSet.FieldLayoutField

                Dim NewOrder As Integer = 1

                ' New orders start after the highest order on any field, across all tabs. For
                ' example, existing orders 2 and 5 make the first added field 6.
                For Each r As CCC_FieldLayoutFieldRow In fld.Select()


                    If r.FieldOrder IsNot Nothing Then
                        If r.FieldOrder.Value >= NewOrder Then
                            NewOrder = r.FieldOrder.Value + 1
                        End If
                    End If
                Next

                For Each Col In DataSet.LoadFields_OrderedColumns(ds)

                    ' A column is skipped if any existing field has the same column name.
                    Dim c As Integer = (From r In fld.Select Where r.DataSourceColumnName = Col.DataSourceColumnName Select r).Count

                    If c = 0 Then

                        Dim NewRow As CCC_FieldLayoutFieldRow = fld.NewRowFromDsc(Col)
                        NewRow.FieldLayoutID = DataRow.FieldLayoutID
                        NewRow.FieldOrder = NewOrder
                        NewOrder += 1

                        N += 1

                        fld.AddRow(NewRow)
                    End If

                Next
            End If
        End If

        ' The count is reported even when it is zero.
        CCCMessagePresentation.ShowMessage(N & " Fields were added for you." & vbCrLf & vbCrLf & "NOTE: It adds column that will be saved to the database and adds them in order of: " & vbCrLf & "  Description Columns, Required Fields, Field Order and then Caption", "Added Fields", Me, btnAddDefault, MessageIconType.InfoMessage)

    End Sub

    Private Sub btnPreview_Click(sender As Object, e As EventArgs) Handles btnPreview.Click

        ' The layout must pass validation before a preview is opened.
        Dim b As CCCBrokenRulesList = ValidateForm()
        If b.IsAllValid Then
            PreviewFieldLayout()
        Else
            CCCMessagePresentation.ShowMessage("Unable to Preview Field Layout:" & vbCrLf & b.GetBrokenRulesText, "Field Layout Invalid", Me, btnPreview)
        End If

    End Sub

    Protected Overridable Sub PreviewFieldLayout()

        ' A custom data source layout is previewed in the data source form, which is set up from
        ' the whole data set after the grids grid has finished loading.
        If DataRow.IsCustomDataSourceFieldLayout Then
            Dim f As CCCFieldLayoutDataSource = CCCObjectFactory.CreateObject(Of CCCFieldLayoutDataSource)(Me)

            grdGrids.LoadData()
            grdGrids.WaitForDataToLoad() 'just in case, else doesn't know there are rows

            f.Setup(DataSet)

            CCCFormOpener.OpenFormMDI(f)

        Else

            Dim f As CCCFieldLayoutPreview = CCCObjectFactory.CreateObject(Of CCCFieldLayoutPreview)(Me)

            f.ctl.FieldLayout = DataSet

            Dim ds As New CCCDataSet
            Dim Layout As CCC_FieldLayoutRow = (From r In DataSet.FieldLayout).FirstOrDefault
            Dim strDataSources As String = Layout.FieldLayoutAreaDataSources

            Dim FirstRow As CCCDataRow = Nothing

            ' For other layouts, one table is built for each non-empty entry in the area's data
            ' source list. Each table holds a single row of default values, and the first such row
            ' is used to initialise the preview.
            Dim arr As String() = If(Len(strDataSources) > 0, strDataSources.Split(","c), New String() {})

            For Each DataSoureceName As String In arr
                If Len(DataSoureceName) = 0 Then Continue For

                Dim dt As CCCDataTable = CCCDataTableFactory.CreateDataTable(CCCMetaData.FindDataSource(DataSoureceName))

                Dim r As CCCDataRow = dt.NewRowWithDefaults

                dt.Rows.Add(r)

                ds.Tables.Add(dt)

                If FirstRow Is Nothing Then FirstRow = r

            Next

            ' An area with no data sources leaves no row to preview, so a message is shown
            ' instead.
            If FirstRow Is Nothing Then
                CCCMessagePresentation.ShowMessage("Unable to Preview Field Layout: the Field Layout Area has no Data Sources.", "Field Layout Invalid", Me, btnPreview)
                Exit Sub
            End If


            f.Text = "Field Layout Preview: " & Layout.FieldLayoutName & " (" & Layout.FieldLayoutArea & ")"

            f.ctl.EnsureIsSetup()

            f.ctl.CallToInitialiseFormForDataRow(FirstRow, False)

            OpenChildForm(f)

        End If

    End Sub


    Private Sub btnPermissions_Click(sender As Object, e As EventArgs) Handles btnPermissions.Click

        ' The layout has to validate first, because the message at 525 states that the data must
        ' be saved before permissions can be viewed.
        Dim b As CCCBrokenRulesList = ValidateForm()
        If b.IsAllValid Then
            EditPermissions()
        Else
            CCCMessagePresentation.ShowMessage("Unable to Save Data (Needed before can view permissions):" & vbCrLf & b.GetBrokenRulesText, "Field Layout Invalid", Me, btnPermissions)
        End If


    End Sub

    Protected Overridable Sub EditPermissions()

        ' The permission records for the layout are created if needed. The one whose primary key
        ' is the layout ID is then loaded and shown read-only through a single-row navigator.
        CCCFieldLayoutDataSet.EnsurePermssionRecordsForFieldLayoutAreThere(DataRow)

        Dim f As CCCPermissionActionDetails = CCCObjectFactory.CreateObject(Of CCCPermissionActionDetails)(Me)
        Dim nav As CCCDummyDataGridNavigator = New CCCDummyDataGridNavigator

        Dim p As CCC_Permission_ObjectActionDataTable = CCCObjectFactory.CreateObject(Of CCC_Permission_ObjectActionDataTable)(Me)
        Dim v As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataViewForSinglePrimaryKey(p, DataRow.FieldLayoutID.GetValueOrDefault)

        p.Load(v)

        nav.Initialise(p.Select.FirstOrDefault, True)

        f.InitialiseForm(FormDataMode.ReadOnlyRecord, nav)

        OpenChildForm(f)

    End Sub

    Private Sub CCCFieldLayoutDetails_ChildFormClosed(sender As Object, e As CCCFormClosedEventArgs) Handles Me.ChildFormClosed

        ' Closing a child form turns the allocate and up/down buttons back on or off according to
        ' the edit permission.
        ColumnAllocateUnallocate.AllocateUnallocateButtons = UserEditPermission
        ColumnUpDown.UpDownButtons = UserEditPermission

    End Sub


    Protected Overridable Sub SetupGridsGrid()

        ' The grids tab exists only for custom data source layouts. For other layouts it is hidden
        ' and the grids grid is not set up.
        If Not DataRow.IsCustomDataSourceFieldLayout Then
            tabGrids.TabVisible = False
        Else

            tabGrids.TabVisible = True

            With grdGrids

                Dim t As CCC_FieldLayoutGridDataTable = DataSet.FieldLayoutGrid
                Dim v As CCCDataViewDataSet = .GetView(t)

                'Only do this once
                If .GetNeedsToBeInitialised Then

                    t.AddColumnsForLoadingRowToEdit(v)
                    v.Columns.EnsureColumnsAreSelected(True, False, t.TabNameColumn, t.GridDataSourceLinkColumn)
                    v.Columns.EnsureColumnsAreSelected(True, True, t.TabOrderColumn)
                    ' Grids are shown in TabOrder, which the up/down buttons change.
                    v.SortOrders.SetColumnSortOrder(SortDirection.Ascending, t.TabOrderColumn)

                End If

                v.Filters.SetColumnFilter(t.FieldLayoutIDColumn, DataRow.FieldLayoutID)

                .SetDataSource(t, v)

            End With

        End If

    End Sub

    Private Sub GridUpDown_UpDown(sender As Object, e As CCCUpDown.FENSALIXUpDownEventArgs) Handles GridUpDown.UpDown
        If UserEditPermission Then
            Dim t As CCC_FieldLayoutGridDataTable = grdGrids.GetTable(Of CCC_FieldLayoutGridDataTable)()
            ' Unlike field moves, grid moves use no tab filter, so TabOrder is shifted across all
            ' of the layout's grids.
            CCCJanusGridExLibrary.MoveOrderedSelectedRows(grdGrids.DataGrid, t.TabOrderColumn.ColumnName, e.Direction)
        End If
    End Sub


    Protected Friend Overrides Function ValidateForm() As CCCBrokenRulesList

        ' The combo value is written to the row before base validation, so that the rules and the
        ' checks below see the current selection.
        If DataRow.IsCustomDataSourceFieldLayout Then
            DataRow.DataSourceID = CCCDataTypeConverter.TryConvert(Of Guid?)(cboDataSources.SelectedValue)
        End If

        Dim BrokenRules As CCCBrokenRulesList = MyBase.ValidateForm

        If BrokenRules.IsAllValid Then

            If DataRow.IsCustomDataSourceFieldLayout Then

                Dim ds As CCCDataSourceDataSet = CCCMetaData.FindDataSource(DataRow.DataSourceID.GetValueOrDefault)

                If ds IsNot Nothing AndAlso ds.DataSourceRow IsNot Nothing Then

                    Dim dsRow As CCC_DataSourceRow = ds.DataSourceRow

                    ' The schema of the data source's object is read. If reading it throws, the
                    ' schema stays Nothing and the view check is skipped.
                    Dim di As CCCDatabaseConnectInfo = CCCDatabaseConnectInfoList.FindDatabaseConnectInfo(dsRow, True)

                    Dim s As CCCDatabaseSchemaDataSet = Nothing
                    Try
                        s = CCCbaseSharedReplaceableLibrary(Of CCCDatabaseSchemaLibrary).GetInstance().GetSchema(di, dsRow.DataSourceName, True)
                    Catch ex As Exception

                    End Try


                    If s IsNot Nothing Then

                        ' Check for a View is OK 
                        Dim t As CCCDatabaseSchemaDataSet.DBTablesRow = (From r As CCCDatabaseSchemaDataSet.DBTablesRow In s.DBTables Select r).FirstOrDefault

                        If t IsNot Nothing AndAlso t.IsView Then
                            BrokenRules.Add("The selected Data Source '" & dsRow.DataSourceName & "' cannot be edited. It is a view in the database and only tables in the database can have their data updated.", EnforcementLevel.StrictEnforcement)
                        End If

                    End If

                End If

            End If

        End If

        If BrokenRules.IsAllValid Then

            Dim fldTable As CCC_FieldLayoutFieldDataTable = DataSet.FieldLayoutField
            ' Each remaining field whose data source ID is not among the data set's available data
            ' source IDs gets a strict rule. Fields with no data source ID are not checked.
            Dim dsIDs As IEnumerable(Of Guid) = DataSet.GetAvilableDataSourceIDs

            For Each r As CCC_FieldLayoutFieldRow In fldTable.Select

                If r.DataSourceID IsNot Nothing Then
                    If Not dsIDs.Contains(r.DataSourceID.GetValueOrDefault) Then

                        ' The message uses the data source's name when it can be found, and the ID
                        ' text otherwise. The column is named by its caption and column name, or
                        ' by its column name alone when there is no caption.
                        Dim dsName As String = r.DataSourceID.ToString

                        Dim ds As CCCDataSourceDataSet = CCCMetaData.FindDataSource(r.DataSourceID.GetValueOrDefault)

                        If ds IsNot Nothing Then
                            dsName = ds?.DataSourceRow?.DataSourceName
                        End If

                        Dim colName As String = r.DataSourceColumnCaption

                        If Len(colName) > 0 Then
                            colName = "'" & colName & "' (" & r.DataSourceColumnName & ")"

                        Else
                            colName = "'" & r.DataSourceColumnName & "'"
                        End If


                        BrokenRules.Add("The selected Data Source Column " & colName & " is for Data Source '" & dsName & "' which is not for the correct Data Source.", EnforcementLevel.StrictEnforcement)


                    End If
                End If
            Next

        End If


        Return BrokenRules

    End Function


    Protected Friend Overrides Function StoreChangesIfValid(IgnoreDataConflicts As Boolean) As CCCBrokenRulesList

        ' Bulk insert is used only for fixed layouts when embedding fixed layouts in JSON is
        ' enabled. The flag is set on the data set before the base save reads it.
        Dim DoBulkInsert As Boolean = CCCFeatures.CanEmbedFixedFieldLayoutsInJSON AndAlso DataRow.IsFixed.GetValueOrDefault

        DataSet.UseBulkInsertSave = DoBulkInsert

        Dim br As CCCBrokenRulesList = MyBase.StoreChangesIfValid(IgnoreDataConflicts)

        If DoBulkInsert AndAlso br.IsAllValid Then
            ' The file is written after the base save, only when that save passed. Its errors are
            ' added to the same list.
            br.AppendRules(SaveToFile)
        End If

        Return br

    End Function


    Protected Friend Overridable Function SaveToFile() As CCCBrokenRulesList

        Dim br As New CCCBrokenRulesList()
        Dim ds As CCCFieldLayoutDataSet = DataSet
        Dim r As CCC_FieldLayoutRow = DataRow

        Try

            ' The whole data set, not only the layout row, is serialised to JSON.
            Dim Str As String = CCCDataSerializationLibraryJSON.GetStringFromValue(ds, True)

            Dim DirName As String = CCCFeatures.GetEmbeddedFieldLayoutFolder()

            ' The file name joins the layout name, its ID and ".cccfl.json", for example
            ' "Main.<id>.cccfl.json". Saving the same layout again overwrites its file.
            Dim FileName As String = Path.Combine(DirName, r.FieldLayoutName & "." & r.FieldLayoutID.ToString & ".cccfl.json")

            ' CreateDirectory does nothing if the folder already exists, so it is safe to call on
            ' every save.
            Directory.CreateDirectory(DirName)

            File.WriteAllText(FileName, Str)


        Catch ex As Exception

            ' Any exception while serialising or writing becomes a single strict rule that names
            ' the file.
            br.Add(New CCCBrokenRule("Error Saving to " & NoBlank(r.FieldLayoutName, "(unknown)") & ".cccfl.json", EnforcementLevel.StrictEnforcement))

        End Try


        Return br


    End Function


End Class
