' Fills Janus MultiColumnCombo controls with rows and column layouts, either from a
' metadata-driven lookup or from column, list, message and expression-type sources. LoadComboBox
' loads the lookup's table if it has no data yet, then passes it to InitialiseComboBox, which
' cleans line breaks from the display column and hands the grid setup to
' FENSALIXJanusGridExLibrary. The Build…DropDownList methods bind a source, add a hidden key
' column and a visible caption column to the dropdown, and point ValueMember and DisplayMember at
' them. The class holds no state of its own, so every call works only on the combo and data it is
' given.
Option Strict On
Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXLookupFieldLibrary
    ''' <summary>
    ''' Loads data only when the lookup's table reports none loaded, so repeated calls for the same
    ''' lookup reuse the rows already fetched and only redo the combo setup.
    ''' </summary>
    Public Shared Sub LoadComboBox(ByVal cbo As Janus.Windows.GridEX.EditControls.MultiColumnCombo, ByVal l As VallaDor.FENSALIXLookup)
        ' check that this object has been passed
        VallaDor.CCCCheck.CheckNotNothing(cbo, "cbo")
        ' check that the lookup dataview has been built as we will automatically load the data if it has not 
        ' already been loaded
        VallaDor.CCCCheck.CheckNotNothing(l, "l")

        ' InitialiseComboBox later uses LookupValueMember as the combo's ValueMember, so it must
        ' be one of the dataview's columns.
        VallaDor.CCCCheck.CheckCondition(l.DataView.Columns.ContainsColumn(l.LookupValueMember), "The LookupValueMember specified in the lookup must also be contained in the DataView")

        If Not l.DataTable.HasLoadedData Then
            ' Binding is suspended while the table is emptied and refilled so the dropdown list
            ' does not follow each intermediate change, and it is resumed once the load has
            ' finished.
            cbo.DropDownList.SuspendBinding()
            ' The table is emptied first so the load starts from no rows.
            l.DataTable.Clear()
            l.DataTable.TableAdapter.Load(l.DataTable, l.DataView)
            cbo.DropDownList.ResumeBinding()
        End If

        InitialiseComboBox(cbo, l)
    End Sub

    ''' <summary>
    ''' Replaces each line feed and each carriage return in one string column with a space. For
    ''' example, "A" &amp; vbCrLf &amp; "B" becomes "A  B", with two spaces. It does nothing when
    ''' the table is Nothing or empty, when the column is absent, or when the column is not a
    ''' String.
    ''' </summary>
    Private Shared Sub ReplaceLookupDataCRLFWithSpaces(ByVal l As VallaDor.FENSALIXLookup, ByVal colColumnToUpdate As VallaDor.FENSALIX_DataView_ColumnRow)
        ' check that we have a table
        If Not l.DataTable Is Nothing AndAlso l.DataTable.Rows.Count > 0 Then
            ' get the column
            If l.DataTable.Columns.Contains(colColumnToUpdate.DataViewColumnName) Then
                Dim dc As DataColumn = l.DataTable.Columns(colColumnToUpdate.DataViewColumnName)


                If dc.DataType = GetType(String) Then
                    Dim cr As VallaDor.FENSALIXDataRow

                    For Each cr In l.DataTable.Rows
                        ' Null cells are skipped because CStr cannot convert DBNull.
                        If Not cr.IsNull(dc) Then
                            Dim sOrig As String = CStr(cr(dc))
                            Dim sNew As String
                            ' first replace any carriage returns
                            sNew = sOrig.Replace(vbLf, " ")
                            sNew = sNew.Replace(vbCr, " ")
                            ' now update the record, being carefull to not set the row as updated unnecessarily
                            If sNew <> sOrig Then
                                cr(dc) = sNew
                            End If
                        End If
                    Next
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' The first visible dataview column becomes the display column and LookupValueMember becomes
    ''' the value column. The display text is stripped of line breaks so each entry shows on one
    ''' line, and the grid layout and binding come from InitialiseGridFromLookup.
    ''' </summary>
    Private Shared Sub InitialiseComboBox(ByVal cbo As Janus.Windows.GridEX.EditControls.MultiColumnCombo, ByVal l As VallaDor.FENSALIXLookup)
        ' check that this object has been passed
        VallaDor.CCCCheck.CheckNotNothing(cbo, "cbo")
        ' check that the lookup dataview has been built as we will automatically load the data if it has not 
        ' already been loaded
        VallaDor.CCCCheck.CheckNotNothing(l, "l")
        VallaDor.CCCCheck.CheckCondition(l.DataView.Columns.ContainsColumn(l.LookupValueMember), "The LookupValueMember specified in the lookup must also be contained in the DataView")

        cbo.ValueMember = l.LookupValueMember

        Dim colVisibleColumns() As VallaDor.FENSALIX_DataView_ColumnRow = l.DataView.Columns.SelectVisibleColumns.ToArray

        ' At least one visible column is required because element 0 is used below as the display
        ' member and as the column to clean.
        VallaDor.CCCCheck.CheckCondition(colVisibleColumns.Length > 0, "No Visible columns have been specified for the lookup for drop down list '{0}'. Check metadata for data source '{1}'.", cbo.Name, l.DataTable.DataSourceName)

        ' check if we need to replace any carraige returns with spaces
        If l.DataTable.Columns(colVisibleColumns(0).DataViewColumnName).DataType = GetType(String) Then
            ReplaceLookupDataCRLFWithSpaces(l, colVisibleColumns(0))
        End If
        ' Permissions are applied by default. Only a FENSALIXMultiColumnCombo can turn them off.
        Dim bShouldUsePermissions As Boolean = True
        ' For a plain MultiColumnCombo TryCast gives Nothing, so permissions stay on; only the
        ' derived combo can switch them off.
        Dim MCComboBox As FENSALIXMultiColumnCombo = TryCast(cbo, FENSALIXMultiColumnCombo)
        ' get the option
        If Not MCComboBox Is Nothing Then
            bShouldUsePermissions = MCComboBox.ShouldUsePermissionsForLookupDropdown
        End If
        ' now initialise the dropdownlist (which will set the databinding too)
        Call FENSALIXJanusGridExLibrary.InitialiseGridFromLookup(cbo.DropDownList, l, bShouldUsePermissions)
        ' DisplayMember is set after the dropdown grid has been initialised and bound.
        cbo.DisplayMember = colVisibleColumns(0).DataViewColumnName
    End Sub

    Public Shared Sub BuildColumnDropDownList(ByVal cbo As Janus.Windows.GridEX.EditControls.MultiColumnCombo, ByVal AvailableColumns As VallaDor.ICCCAvailableColumnList)
        ' Passing an empty name and no type means no row filter is built, so every available
        ' column is listed.
        BuildColumnDropDownList(cbo, AvailableColumns, "", Nothing)
    End Sub

    Public Shared Sub BuildColumnDropDownList(ByVal cbo As Janus.Windows.GridEX.EditControls.MultiColumnCombo, ByVal AvailableColumns As VallaDor.ICCCAvailableColumnList, ByVal ColumnName As String, ByVal ColumnDataType As System.Type)
        VallaDor.CCCCheck.CheckNotNothing(cbo, "cbo")
        VallaDor.CCCCheck.CheckNotNothing(AvailableColumns, "AvailableColumns")
        cbo.AutoSize = False

        Dim sFilter As String = ""

        ' Len treats Nothing as zero, so a Nothing ColumnName excludes nothing, just like an empty
        ' one.
        If Len(ColumnName) > 0 Then
            sFilter = "NOT [DataViewColumnName] = '" & ColumnName & "'"
        End If

        ' Example: ColumnName "Amount" with compatible columns Price and Qty gives "NOT
        ' [DataViewColumnName] = 'Amount' AND [DataViewColumnName] IN ('Price','Qty')". With no
        ' compatible columns the last part becomes "1 = 0", and the list is empty.
        If ColumnDataType IsNot Nothing Then
            Dim listColumnNames As List(Of String) = GetListOfCompatibleColumns(ColumnDataType, AvailableColumns)
            ' The names already come wrapped in single quotes from GetListOfCompatibleColumns, so
            ' joining them with commas produces a valid IN list.
            Dim sColumnNames As String = String.Join(",", listColumnNames)
            If Len(sFilter) > 0 Then
                sFilter &= " AND "
            End If
            If Len(sColumnNames) > 0 Then
                sFilter &= String.Format("[DataViewColumnName] IN ({0})", sColumnNames)
            Else
                ' No column converts to the type, so the filter matches no rows.
                sFilter &= "1 = 0"
            End If
        End If

        ' The filter is applied as a RowFilter on a new DataView over the column table, with no
        ' sort and only current rows.
        Dim dvSales As New DataView(AvailableColumns.GetColumnsAsTable(False, Nothing), sFilter, "", DataViewRowState.CurrentRows)

        cbo.SetDataBinding(dvSales, "")

        ' The key column stays hidden and serves as ValueMember, so the combo's value is the
        ' column name while the user sees only its caption.
        Dim gcKey As Janus.Windows.GridEX.GridEXColumn = cbo.DropDownList.Columns.Add("DataViewColumnName", Janus.Windows.GridEX.ColumnType.Text, Janus.Windows.GridEX.EditType.NoEdit)
        gcKey.Visible = False

        Dim gcCaption As Janus.Windows.GridEX.GridEXColumn = cbo.DropDownList.Columns.Add("Caption", Janus.Windows.GridEX.ColumnType.Text, Janus.Windows.GridEX.EditType.NoEdit)
        gcCaption.Caption = "Column Name"
        gcCaption.Width = 200
        gcCaption.AllowSize = False

        cbo.ValueMember = gcKey.Key
        cbo.DisplayMember = gcCaption.Key
    End Sub

    ''' <summary>
    ''' Returns the quoted name of each column whose CodeDataType, once converted to a Type, can be
    ''' implicitly converted to CompatibleDataType. The quotes make the names ready for a DataView
    ''' IN filter.
    ''' </summary>
    Public Shared Function GetListOfCompatibleColumns(ByVal CompatibleDataType As Type, ByVal AvailableColumns As VallaDor.ICCCAvailableColumnList) As List(Of String)
        Dim listColumnNames As New List(Of String)

        For Each col As VallaDor.ICCCAvailableColumn In AvailableColumns.GetAllColumns
            If VallaDor.FENSALIXDataTypeConverter.AllowImplicitConvert(VallaDor.FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(col.CodeDataType), CompatibleDataType, False) Then
                listColumnNames.Add("'" & col.ColumnName & "'")
            End If
        Next

        Return listColumnNames
    End Function

    ''' <summary>
    ''' The exact complement of GetListOfCompatibleColumns, with names quoted the same way.
    ''' </summary>
    Public Shared Function GetListOfNotCompatibleColumns(ByVal CompatibleDataType As Type, ByVal AvailableColumns As VallaDor.ICCCAvailableColumnList) As List(Of String)
        Dim listColumnNames As New List(Of String)

        For Each col As VallaDor.ICCCAvailableColumn In AvailableColumns.GetAllColumns
            If Not VallaDor.FENSALIXDataTypeConverter.AllowImplicitConvert(VallaDor.FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(col.CodeDataType), CompatibleDataType, False) Then
                listColumnNames.Add("'" & col.ColumnName & "'")
            End If
        Next

        Return listColumnNames
    End Function

    ''' <summary>
    ''' Builds a dropdown list of all lists for the datasource
    ''' </summary>
    ''' <param name="cbo">combobox to set</param>
    ''' <param name="DataSourceID">ID of the datasource to find the lists for</param>
    ''' <remarks></remarks>
    Public Shared Sub BuildFilterListDropDownList(ByVal cbo As Janus.Windows.GridEX.EditControls.MultiColumnCombo, ByVal DataSourceID As System.Guid)
        VallaDor.CCCCheck.CheckNotNothing(cbo, "cbo")
        cbo.AutoSize = False
        cbo.ComboStyle = Janus.Windows.GridEX.ComboStyle.DropDownList

        ' Select with an empty filter returns every list row, sorted by list name, and the combo
        ' is bound to that row array.
        Dim tableLists As VallaDor.CCC_ListDataTable = VallaDor.FENSALIXListLibrary.FindLists(DataSourceID)

        cbo.SetDataBinding(tableLists.Select("", tableLists.ListNameColumn.ColumnName), "")

        Dim gcKey As Janus.Windows.GridEX.GridEXColumn = cbo.DropDownList.Columns.Add("ListID", Janus.Windows.GridEX.ColumnType.Text, Janus.Windows.GridEX.EditType.NoEdit)
        gcKey.Visible = False
        gcKey.Key = "ListID"

        Dim gcCaption As Janus.Windows.GridEX.GridEXColumn = cbo.DropDownList.Columns.Add("ListName", Janus.Windows.GridEX.ColumnType.Text, Janus.Windows.GridEX.EditType.NoEdit)
        gcCaption.Caption = "List Name"
        gcCaption.Width = 350
        gcCaption.AllowSize = False
        gcCaption.Key = "ListName"

        cbo.ValueMember = gcKey.Key
        cbo.DisplayMember = gcCaption.Key

    End Sub


    ''' <summary>
    ''' Binds the combo to reports flagged as messages, sorted by name, with only the ID and name
    ''' columns ensured in the selection. The value is the ReportID and the text is the ReportName.
    ''' </summary>
    Public Shared Sub BuildSentMessagesListDropDownList(ByVal cbo As Janus.Windows.GridEX.EditControls.MultiColumnCombo, ByVal DataSourceID As System.Guid)
        VallaDor.CCCCheck.CheckNotNothing(cbo, "cbo")
        cbo.AutoSize = False
        cbo.ComboStyle = Janus.Windows.GridEX.ComboStyle.DropDownList

        Dim tableMessage As FENSALIX_ReportDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_ReportDataTable)()
        Dim ds As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(tableMessage)
        ds.Columns.EnsureColumnsAreSelected(False, False, tableMessage.ReportIDColumn, tableMessage.ReportNameColumn)
        ds.Filters.SetColumnFilter(tableMessage.IsMessageColumn, True)
        ds.SortOrders.SetColumnsSortOrder(SortDirection.Ascending, tableMessage.ReportNameColumn)

        ' The table is filled using the dataview's filter, sort and columns before binding, so the
        ' combo sees the finished rows.
        tableMessage.TableAdapter.Load(tableMessage, ds)

        cbo.SetDataBinding(tableMessage, "")

        Dim gcKey As Janus.Windows.GridEX.GridEXColumn = cbo.DropDownList.Columns.Add("ReportID", Janus.Windows.GridEX.ColumnType.Text, Janus.Windows.GridEX.EditType.NoEdit)
        gcKey.Visible = False
        gcKey.Key = "ReportID"

        Dim gcCaption As Janus.Windows.GridEX.GridEXColumn = cbo.DropDownList.Columns.Add("ReportName", Janus.Windows.GridEX.ColumnType.Text, Janus.Windows.GridEX.EditType.NoEdit)
        gcCaption.Caption = "Message Name"
        gcCaption.Width = 350
        gcCaption.AllowSize = False
        gcCaption.Key = "ReportName"

        cbo.ValueMember = gcKey.Key
        cbo.DisplayMember = gcCaption.Key

    End Sub


    ' NOTE Values as per FENSALIXConstants ExpressionType
    Public Shared Function GetExpressionTypeText(ByVal Value As Integer) As String
        ' Queries the reference table afresh on each call, filtered to the expression type ID
        ' equal to Value. It returns that row's caption, or falls back to the number as text, so 7
        ' with no matching row returns "7".
        Dim sReturnValue As String

        ' get the type
        Dim tableType As FENSALIX_Reference_ColumnTypeDataTable
        Dim dsType As FENSALIXDataViewDataSet

        tableType = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Reference_ColumnTypeDataTable)()
        dsType = FENSALIXDataViewDataSet.CreateDataView(tableType)

        dsType.Columns.AddAllColumns(True, False)

        dsType.Filters.AddRow(LogicAndOr.[And], tableType.DataViewFilterExpressionTypeIDColumn, FilterOperator.OperatorEquals, Value, False)
        tableType.TableAdapter.Load(tableType, dsType)

        ' Falls back to the number when no row matches, and also when more than one row matches.
        If tableType.Rows.Count = 1 Then
            sReturnValue = tableType(0).Caption
        Else
            sReturnValue = CStr(Value)
        End If

        Return sReturnValue
    End Function

    Public Shared Sub BuildExpressionTypeDropDownList(ByVal ForExistsClause As Boolean, ByVal GridAllowReloadData As Boolean, ByVal ForSQLExpression As Boolean, ByVal cbo As Janus.Windows.GridEX.EditControls.MultiColumnCombo)
        VallaDor.CCCCheck.CheckNotNothing(cbo, "cbo")

        cbo.AutoSize = False
        cbo.ComboStyle = Janus.Windows.GridEX.ComboStyle.DropDownList

        ' get the lookup
        Dim tableExpressionType As FENSALIX_Reference_ColumnTypeDataTable = FENSALIX_Reference_ColumnTypeDataTable.BuildLookup(ForExistsClause, GridAllowReloadData, ForSQLExpression)

        cbo.SetDataBinding(tableExpressionType, "")

        Dim gcKey As Janus.Windows.GridEX.GridEXColumn = cbo.DropDownList.Columns.Add("DataViewFilterExpressionTypeID", Janus.Windows.GridEX.ColumnType.Text, Janus.Windows.GridEX.EditType.NoEdit)
        gcKey.Visible = False
        gcKey.Key = "DataViewFilterExpressionTypeID"

        Dim gcCaption As Janus.Windows.GridEX.GridEXColumn = cbo.DropDownList.Columns.Add("Caption", Janus.Windows.GridEX.ColumnType.Text, Janus.Windows.GridEX.EditType.NoEdit)
        gcCaption.Caption = "Expression Type"
        gcCaption.Width = 140
        gcCaption.AllowSize = False
        gcCaption.Key = "Caption"

        ' These literals must match the keys given to the columns above, or the combo cannot
        ' resolve its value and text.
        cbo.ValueMember = "DataViewFilterExpressionTypeID"
        cbo.DisplayMember = "Caption"
    End Sub

    Public Shared Sub BuildColumnDropDownList(ByVal cbo As Janus.Windows.GridEX.EditControls.MultiColumnCombo, ByVal DataSourceDefinition As VallaDor.CCCDataSourceDataSet)
        ' With an empty name and no type, Select receives an empty filter and returns every column
        ' row.
        BuildColumnDropDownList(cbo, DataSourceDefinition, "", Nothing)
    End Sub

    Public Shared Sub BuildColumnDropDownList(ByVal cbo As Janus.Windows.GridEX.EditControls.MultiColumnCombo, ByVal DataSourceDefinition As VallaDor.CCCDataSourceDataSet, ByVal ColumnName As String, ByVal ColumnDataType As System.Type)
        VallaDor.CCCCheck.CheckNotNothing(cbo, "cbo")
        cbo.AutoSize = False
        cbo.ComboStyle = Janus.Windows.GridEX.ComboStyle.DropDownList

        Dim sFilter As String = ""

        ' The filter applies only when both a name and a type are given. Like '*Decimal' matches
        ' any CodeDataType ending in the type's short Name, for example "System.Decimal", and the
        ' named column itself is excluded.
        If Len(ColumnName) > 0 AndAlso ColumnDataType IsNot Nothing Then
            sFilter = "NOT [DataViewColumnName] = '" & ColumnName & "' AND [CodeDataType] Like '*" & ColumnDataType.Name & "'"
        End If

        cbo.SetDataBinding(DataSourceDefinition.Columns.Select(sFilter), "")

        ' Unlike the AvailableColumns overload, this one keys on DataSourceColumnName; that column
        ' is hidden but still serves as ValueMember.
        cbo.DropDownList.Columns.Add(DataSourceDefinition.Columns.DataSourceColumnNameColumn.ColumnName, Janus.Windows.GridEX.ColumnType.Text, Janus.Windows.GridEX.EditType.NoEdit).Visible = False

        Dim gcCaption As Janus.Windows.GridEX.GridEXColumn = cbo.DropDownList.Columns.Add(DataSourceDefinition.Columns.CaptionColumn.ColumnName, Janus.Windows.GridEX.ColumnType.Text, Janus.Windows.GridEX.EditType.NoEdit)
        gcCaption.Caption = "Column Name"
        gcCaption.Width = 200
        gcCaption.AllowSize = False

        cbo.ValueMember = DataSourceDefinition.Columns.DataSourceColumnNameColumn.ColumnName
        cbo.DisplayMember = DataSourceDefinition.Columns.CaptionColumn.ColumnName
    End Sub

End Class
