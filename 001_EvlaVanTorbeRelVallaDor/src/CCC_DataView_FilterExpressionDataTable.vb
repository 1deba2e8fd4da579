Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Imports System.Text.RegularExpressions

''' <summary>
''' Class used to represent The CCC_DataView_FilterExpression table.
''' </summary>
Public Class CCC_DataView_FilterExpressionDataTable
    Inherits baseCCC_DataView_FilterExpressionDataTable

    ''' <summary>
    ''' Opening brackets from StartBracketBlock wait here for the next row that AddBracketsToFilter
    ''' is applied to. Example: two StartBracketBlock calls leave "((" here, and the next new row
    ''' starts with "((".
    ''' </summary>
    Private m_StartBrackets As String
    ''' <summary>
    ''' Closing brackets are written onto a row in the same call that sets them, so this is empty
    ''' between calls.
    ''' </summary>
    Private m_EndBrackets As String
    Private m_AutoBlankFilters As Boolean
    Private m_DefaultFilterOperatorDefaultValue As FilterOperator = FilterOperator.OperatorEquals
    ''' <summary>
    ''' Zero means the counter has not yet been seeded from the table; see SetNextExpressionOrder.
    ''' </summary>
    Private m_intNextExpressionOrder As Int16 = 0


    Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub


    <Obsolete("Use CCCObjectFactory to create this DataTable")>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' The Boolean only gives a constructor signature without the Obsolete attribute; its value is
    ''' ignored.
    ''' </summary>
    Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
    End Sub


    ''' <summary>
    ''' Keeps the other columns of a filter row consistent when one of them changes. Auto-update is
    ''' switched off while this handler writes to the row and switched back on at the end.
    ''' </summary>
    Protected Overrides Sub CustomAutoUpdateColumn(e As CCCDataColumnChangeEventArgs(Of CCC_DataView_FilterExpressionRow))
        Me.AllowAutoUpdateColumns = False

        With e.Row
            ' A new column starts from FilterOperatorDefaultValue and an empty hard-coded value;
            ' nothing chosen for the previous column is kept.
            If e.Column Is Expression1Column Then
                ._Operator = Me.FilterOperatorDefaultValue
                .Expression2Type = ColumnType.HardCodedValue
                .Expression2 = Nothing
            ElseIf e.Column Is _OperatorColumn Then
                ' Exists, Not Exists and None use no column. Unless the value type is one that
                ' needs an Exists operator (linked column, list, data used in message, person sent
                ' message), the column and value are cleared.
                If Not (Me.DoesFilterOperatorRequireExpression1(._Operator)) Then
                    If Not (Me.DoesExpression2TypeNeedExistsOperator(.Expression2Type)) Then
                        'The operator doesn't use a column, so the column and the value are reset
                        .Expression2Type = ColumnType.List
                        .Expression1 = Nothing
                        .Expression2 = Nothing
                    End If
                ' Not = Or Blank is always stored with an SQL-only expression value type.
                ElseIf ._Operator = FilterOperator.OperatorNotEqualsAllowBlank Then
                    .Expression2Type = ColumnType.SQLOnlyExpressionColumn
                ElseIf (.Expression2Type.HasValue AndAlso Me.DoesExpression2TypeNeedExistsOperator(.Expression2Type)) Then
                    'No longer need an Exists operator, so reset the Expression2Type to hard coded value
                    .Expression2Type = ColumnType.HardCodedValue
                    .Expression2 = Nothing
                End If

                ' These checks run after the block above, so they see any value type it has just
                ' set. Example: choosing None first sets the type to List and clears the column
                ' and value; the last branch here then sets the type to SQLOnlyExpressionColumn.
                If ._Operator.HasValue AndAlso
                   (._Operator = FilterOperator.OperatorIsBlank OrElse ._Operator = FilterOperator.OperatorNotIsBlank) Then
                    .Expression2Type = ColumnType.HardCodedValue
                    .Expression2 = Nothing
                ' Like and Not Like with a non-empty hard-coded value that holds no wildcard get a
                ' trailing "*", so "Smith" becomes "Smith*". A value that already holds "*", "%",
                ' "?" or "_" is left as it is.
                ElseIf ._Operator.HasValue AndAlso
                       (._Operator = FilterOperator.OperatorLike OrElse ._Operator = FilterOperator.OperatorNotLike) AndAlso
                       .Expression2Type.HasValue AndAlso (.Expression2Type.Value = ColumnType.HardCodedValue AndAlso Len(.Expression2) > 0 AndAlso .Expression2.IndexOfAny({"*"c, "%"c, "?"c, "_"c}) >= 0) = False AndAlso
                       Len(.Expression2) > 0 AndAlso .Expression2Type = ColumnType.HardCodedValue Then
                    .Expression2 = .Expression2 & "*"
                ElseIf ._Operator.HasValue AndAlso ._Operator = FilterOperator.OperatorNone Then
                    .Expression2Type = ColumnType.SQLOnlyExpressionColumn
                End If
            ElseIf e.Column Is Expression2TypeColumn Then
                'When the type is changed the value is reset
                .Expression2 = Nothing
            ElseIf e.Column Is Expression2Column Then
                If Len(.Expression2) > 0 Then
                    ' A hard-coded value holding any of "*", "%", "?" or "_" moves Equals to Like
                    ' and Not Equals to Not Like. "_" counts too, so a value such as "first_name"
                    ' typed with Equals also becomes a Like filter.
                    If .Expression2Type.HasValue AndAlso (.Expression2Type.Value = ColumnType.HardCodedValue AndAlso Len(.Expression2) > 0 AndAlso .Expression2.IndexOfAny({"*"c, "%"c, "?"c, "_"c}) >= 0) Then
                        If ._Operator.HasValue AndAlso ._Operator = FilterOperator.OperatorNotEquals Then
                            ._Operator = FilterOperator.OperatorNotLike
                        End If
                        If ._Operator.HasValue AndAlso ._Operator = FilterOperator.OperatorEquals Then
                            ._Operator = FilterOperator.OperatorLike
                        End If
                    End If

                End If
            ElseIf e.Column Is DataViewIDColumn AndAlso e.Row.RowState = DataRowState.Modified Then
                ' Only a row that has an Original version can be read this way; ADO.NET Added rows
                ' have none, which is why this branch is limited to Modified rows.
                Dim OldValue As Guid = CType(e.Row.Item(DataViewIDColumn, DataRowVersion.Original), Guid)
                Dim NewValue As Guid = CType(e.ProposedValue, Guid)
                ' Every filter in the table that links to the old DataViewID is repointed to the
                ' new one, so links keep working after the view ID changes.
                For Each FilterRow As CCC_DataView_FilterExpressionRow In Me
                    If FilterRow.LinkedFilterDataViewID.HasValue Then
                        If FilterRow.LinkedFilterDataViewID.Value = OldValue Then
                            FilterRow.LinkedFilterDataViewID = NewValue
                        End If
                    End If
                Next
            End If
        End With

        Me.AllowAutoUpdateColumns = True
    End Sub


    ''' <summary>
    ''' Used for new rows and whenever the column of a row changes.
    ''' </summary>
    Public Property FilterOperatorDefaultValue As FilterOperator
        Get
            Return m_DefaultFilterOperatorDefaultValue
        End Get
        Set(value As FilterOperator)
            m_DefaultFilterOperatorDefaultValue = value
        End Set
    End Property


    ''' <summary>
    ''' Defaults for a new row. ExpressionOrder comes from the running counter, and any brackets
    ''' waiting from StartBracketBlock are attached last, after all other defaults.
    ''' </summary>
    Public Overrides Sub CustomDefaultValues(Row As CCC_DataView_FilterExpressionRow)
        '*** Validate Parameters ********************
        CCCCheck.CheckNotNothing(Row, "Row")

        With Row
            .DataViewFilterExpressionID = Guid.NewGuid
            .StartBrackets = ""
            .EndBrackets = ""
            ._Operator = Me.FilterOperatorDefaultValue
            .ExpressionAndOr = LogicAndOr.And
            ' Without a dataset the row is not user editable.
            .IsUserEditable = Me.DataSet IsNot Nothing AndAlso Me.DataSet.IsUserEditableDefaultValue
            .Expression2Type = ColumnType.HardCodedValue
            .IsPartOfFixedFilter = False
            Me.SetNextExpressionOrder(Row)
            ' DataViewID is only defaulted when a main data view row exists; otherwise it stays
            ' unset.
            If Me.DataViewTable IsNot Nothing AndAlso Me.DataViewTable.Count > 0 AndAlso Me.DataViewTable.GetMainDataViewRow IsNot Nothing Then
                .DataViewID = Me.DataViewTable.GetMainDataViewRow.DataViewID
            End If

        End With

        Me.AddBracketsToFilter(Row)

    End Sub

    ''' <summary>
    ''' Pick lists for editing a filter row. Columns without a case here keep the base lookup.
    ''' </summary>
    Public Overrides Function CreateLookup(Column As CCCDataColumn, Row As CCC_DataView_FilterExpressionRow, ViewFromGrid As CCCDataViewDataSet, LookupDatabaseLogicalName As String) As CCCLookup
        Dim lkp As CCCLookup = MyBase.CreateLookup(Column, Row, ViewFromGrid, LookupDatabaseLogicalName)

        If Column Is Expression2Column Then
            ' For a list value, the options are the columns of the lists data source whose code
            ' data type matches the lists-table column named by Expression1. If the data source or
            ' that column is not found, the base lookup is returned unchanged.
            If Row.Expression2Type = ColumnType.List Then
                Dim UserProps As CCCUserProps = CCCLookupFactory.GetUserProps(Row, ViewFromGrid, Column)
                Dim ListsDataSource As CCCDataSourceDataSet = CCCMetaData.FindDataSource(Guid.Parse("57E5734D-E9F0-49EB-9B22-92CA121C753E"), Nothing, UserProps)
                If ListsDataSource IsNot Nothing Then
                    Dim ListsCCCDataTable As CCCDataTable = CCCDataTableFactory.CreateDataTable(ListsDataSource)
                    Dim ListNameCCCDataColumn As CCCDataColumn = TryCast(ListsCCCDataTable.Columns(Row.Expression1), CCCDataColumn)
                    If ListNameCCCDataColumn IsNot Nothing Then
                        Dim ColumnsList As ICCCAvailableColumnList = ListsCCCDataTable.ColumnInfoList
                        Dim OptionsForLookup As New Dictionary(Of Object, String)
                        For Each CurrentColumnCCCDataSourceColumn As ICCCAvailableColumn In ColumnsList.GetAllColumns
                            If CurrentColumnCCCDataSourceColumn.CodeDataType = ListNameCCCDataColumn.DataType.FullName Then
                                OptionsForLookup.Add(CurrentColumnCCCDataSourceColumn.ColumnName, CurrentColumnCCCDataSourceColumn.Caption)
                            End If
                        Next
                        lkp = CCCLookupFactory.GetSimpleLookup("Value", "Description", OptionsForLookup, False, "ColumnLookup")
                    End If
                End If
            End If
        ElseIf Column Is _OperatorColumn Then
            Dim FilterOperatorsTable As CCC_Reference_FilterOperatorDataTable = CCCMetaData.GetFilterOperators

            ' The metadata table is marked as loaded and not reloadable before the view is built
            ' over it.
            FilterOperatorsTable.HasLoadedData = True
            FilterOperatorsTable.AllowReloadData = False

            Dim BuiltViewDataSet As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(FilterOperatorsTable)
            BuiltViewDataSet.Columns.AddAllColumns()


            ' Requests under this API route get only the short description column; all others also
            ' get the long description.
            If CCCExecutionContext.ContainsWhere("/api/dataLookupForDataRow/*") Then
                BuiltViewDataSet.Columns.EnsureColumnsAreSelected(True, False, FilterOperatorsTable.ShortDescriptionColumn)
            Else
                BuiltViewDataSet.Columns.EnsureColumnsAreSelected(True, False, FilterOperatorsTable.ShortDescriptionColumn, FilterOperatorsTable.DescriptionColumn)
            End If
            lkp = New CCCLookup(FilterOperatorsTable, BuiltViewDataSet, FilterOperatorsTable._OperatorColumn)
        ElseIf Column Is StartBracketsColumn Then
            ' Ten nesting levels are offered, from one to ten opening brackets, each value shown
            ' as itself.
            Dim BeginBracketsList As New Dictionary(Of Object, String)

            BeginBracketsList.Add("(", "(")
            BeginBracketsList.Add("((", "((")
            BeginBracketsList.Add("(((", "(((")
            BeginBracketsList.Add("((((", "((((")
            BeginBracketsList.Add("(((((", "(((((")
            BeginBracketsList.Add("((((((", "((((((")
            BeginBracketsList.Add("(((((((", "(((((((")
            BeginBracketsList.Add("((((((((", "((((((((")
            BeginBracketsList.Add("(((((((((", "(((((((((")
            BeginBracketsList.Add("((((((((((", "((((((((((")

            lkp = CCCLookupFactory.GetSimpleLookup("Value", "Description", BeginBracketsList, False, "Start Brackets")
        ElseIf Column Is EndBracketsColumn Then
            ' The same ten levels for closing brackets.
            Dim EndBracketsList As New Dictionary(Of Object, String)

            EndBracketsList.Add(")", ")")
            EndBracketsList.Add("))", "))")
            EndBracketsList.Add(")))", ")))")
            EndBracketsList.Add("))))", "))))")
            EndBracketsList.Add(")))))", ")))))")
            EndBracketsList.Add("))))))", "))))))")
            EndBracketsList.Add(")))))))", ")))))))")
            EndBracketsList.Add("))))))))", "))))))))")
            EndBracketsList.Add(")))))))))", ")))))))))")
            EndBracketsList.Add("))))))))))", "))))))))))")

            lkp = CCCLookupFactory.GetSimpleLookup("Value", "Description", EndBracketsList, False, "End Brackets")
        End If

        Return lkp
    End Function


    ''' <summary>
    ''' Validation runs in stages, and each stage only runs while the row has no broken rules. A row
    ''' therefore reports the messages of its first failing stage only; a missing column, for
    ''' example, is reported without the date-range check that would follow.
    ''' </summary>
    Public Overrides Sub CustomValidateRow(Row As CCC_DataView_FilterExpressionRow)

        '*** Validate Parameters ********************
        CCCCheck.CheckNotNothing(Row, "Row")
        '*** Perform Validations ********************

        Dim acList As ICCCAvailableColumnList = Me.GetAvailableColumnList

        Dim dsCorrespondingDataSourceDefinition As CCCDataSourceDataSet = Nothing
        If acList IsNot Nothing Then
            dsCorrespondingDataSourceDefinition = acList.DataSourceDefinition
        End If

        If Row.BrokenRules.IsAllValid AndAlso Me.DataSet IsNot Nothing Then
            ' Rules for in-memory ADO.NET filtering.
            If Me.DataSet.FilterIsADONET Then
                If Row.Expression2Type = ColumnType.HardCodedValue AndAlso Row._Operator <> FilterOperator.OperatorLike AndAlso Row._Operator <> FilterOperator.OperatorNotLike Then
                    'This is good
                ElseIf Row.Expression2Type = ColumnType.HardCodedValue AndAlso (Row._Operator = FilterOperator.OperatorLike OrElse Row._Operator = FilterOperator.OperatorNotLike) Then
                    ' Only Like and Not Like values are checked here; a wildcard in the middle of
                    ' the value, as in 'a*b', is rejected.
                    If Len(Row.Expression2) > 0 AndAlso Not CCCStringLibrary.IsFilterExpressionValidForADONET(Row.Expression2) Then
                        Row.BrokenRules.Add("The filter expression '" & Row.Expression2 & "' is invalid. Wildcard characters are not allowed in the middle of a string. For example, 'a*b' is not allowed.", EnforcementLevel.StrictEnforcement)
                    End If
                End If

                ' None is rejected for in-memory filtering.
                If Row._Operator = FilterOperator.OperatorNone Then
                    Row.BrokenRules.Add("Invalid Filter Operator for ADO.NET in-memory filtering.")
                End If
            End If
        End If


        If Row.BrokenRules.IsAllValid Then
            ' The column is required for every operator except Exists, Not Exists and None. It is
            ' not required when the operator is unset.
            If Me.DoesFilterOperatorRequireExpression1(Row._Operator) Then
                CCCDataTableValidation.ValidateNotBlank(Row, Row.Table.Expression1Column, "Column", EnforcementLevel.StrictEnforcement, Row.BrokenRules)
            End If

            ' A value and its type are required except for Is Blank, Is Not Blank and Search For,
            ' and for Exists or Not Exists on a linked column. A linked column needs
            ' LinkedFilterDataViewID instead.
            If Me.DoesFilterOperatorRequireExpression2(Row._Operator, Row.Expression2Type) Then
                CCCDataTableValidation.ValidateNotBlank(Row, Row.Table.Expression2Column, "Value", EnforcementLevel.StrictEnforcement, Row.BrokenRules)

                CCCDataTableValidation.ValidateNotBlank(Row, Row.Table.Expression2TypeColumn, "Value Type", EnforcementLevel.StrictEnforcement, Row.BrokenRules)

            ElseIf (Row.Expression2Type.HasValue AndAlso Row.Expression2Type = ColumnType.LinkedColumn) AndAlso (Row._Operator.Value = FilterOperator.OperatorExists OrElse Row._Operator.Value = FilterOperator.OperatorNotExists) Then
                'For linked filters, the Linked FDVID should not be blank.
                CCCDataTableValidation.ValidateNotBlank(Row, Row.Table.LinkedFilterDataViewIDColumn, "Value", EnforcementLevel.StrictEnforcement, Row.BrokenRules)
            End If

            ' The first filter needs no And/Or; every later one does.
            If Row.ExpressionOrder > 1 Then
                CCCDataTableValidation.ValidateNotBlank(Row, Row.Table.ExpressionAndOrColumn, "And/Or", EnforcementLevel.StrictEnforcement, Row.BrokenRules)
            End If

            If Row.BrokenRules.IsAllValid Then

                ' The value is formatted as a trial. An exception from the writer becomes a broken
                ' rule, with the column caption added when the column is known.
                Dim sqlWriter As CCCSQLLanguageWriter = CCCObjectFactory.CreateObject(Of CCCSQLLanguageWriter)
                Dim CodeDataTypeOfExpression1 As Type

                Dim ac As ICCCAvailableColumn = Nothing
                If Len(Row.Expression1) > 0 Then
                    If Me.DataSet IsNot Nothing Then
                        ac = Me.DataSet.FindAvailableColumnInfo(Row.Expression1)
                    ElseIf acList IsNot Nothing Then
                        ac = acList.FindByColumnName(Row.Expression1)
                    End If
                End If

                Dim rptDS As CCCReportDataSet = Nothing
                If Row.Table.DataSet IsNot Nothing Then
                    rptDS = Row.Table.DataSet.GetReportDefinition
                End If

                Dim reportColumn As CCC_Report_ColumnRow = Nothing

                If rptDS IsNot Nothing AndAlso ac IsNot Nothing Then
                    reportColumn = rptDS.Columns.FindByCaption(ac.ColumnName)
                End If

                ' The value is formatted as a string when the column is unknown, has no code data
                ' type, or is a report column with its own expression text. Otherwise the column's
                ' own type is used.
                If (reportColumn Is Nothing OrElse Not reportColumn.IsReportColumnExpressionTextSet) AndAlso ac IsNot Nothing AndAlso Len(ac.CodeDataType) > 0 Then
                    CodeDataTypeOfExpression1 = CCCFieldLibrary.FENSALIXConvertDataTypeFromString(ac.CodeDataType)
                Else
                    CodeDataTypeOfExpression1 = GetType(String)
                End If

                Dim additionalInfo As String = ""
                If ac IsNot Nothing Then
                    additionalInfo = " (Column: " & ac.Caption & ")"
                End If

                Try
                    sqlWriter.FormatColumnExpression(Row.Expression2, Row.Expression2Type.GetValueOrDefault, CodeDataTypeOfExpression1, Row._Operator.GetValueOrDefault)
                Catch ex As Exception
                    Row.BrokenRules.Add(ex.Message & additionalInfo)
                End Try

                ' Outside in-memory filtering, a report column of ExpressionColumn type is
                ' rejected as the filter column.
                If Me.DataSet IsNot Nothing AndAlso Not Me.DataSet.FilterIsADONET AndAlso reportColumn IsNot Nothing Then
                    If reportColumn.ColumnExpressionType = ColumnType.ExpressionColumn Then
                        Row.BrokenRules.Add("Filtering on this ADO.NET Expression column is not allowed " & additionalInfo)
                    End If
                End If

                ' When this table belongs to a report dataset, the report column is looked up
                ' again by Expression1, so the same rule applies there regardless of the filtering
                ' mode.
                Dim CCCRptDS As CCCReportDataSet = TryCast(MyBase.DataSet, CCCReportDataSet)

                If CCCRptDS IsNot Nothing Then
                    reportColumn = CCCRptDS.Columns.FindByCaption(Row.Expression1)
                    If reportColumn IsNot Nothing Then
                        If reportColumn.ColumnExpressionType = ColumnType.ExpressionColumn Then
                            Row.BrokenRules.Add("Filtering on this ADO.NET Expression column is not allowed (Column: " & reportColumn.Caption & ")")
                        End If
                    End If
                End If
            End If
        End If


        If Row.BrokenRules.IsAllValid Then
            Dim ac As ICCCAvailableColumn = Nothing
            If Len(Row.Expression1) > 0 Then
                If Me.DataSet IsNot Nothing Then
                    ac = Me.DataSet.FindAvailableColumnInfo(Row.Expression1)
                ElseIf acList IsNot Nothing Then
                    ac = acList.FindByColumnName(Row.Expression1)
                End If
            End If

            Dim CodeDataTypeOfExpression1 As Type = Nothing
            If ac IsNot Nothing AndAlso Len(ac.CodeDataType) > 0 Then
                CodeDataTypeOfExpression1 = CCCFieldLibrary.FENSALIXConvertDataTypeFromString(ac.CodeDataType)
            End If

            If CodeDataTypeOfExpression1 IsNot Nothing Then
                If CodeDataTypeOfExpression1 Is GetType(DateTime) OrElse CodeDataTypeOfExpression1 Is GetType(Date) Then
                    ' Date range is checked only for hard-coded values compared directly (=, Not
                    ' =, <, >, <=, >=, Not = Or Blank) on date columns.
                    If Len(Row.Expression2) > 0 AndAlso Me.DoesFilterOperatorMakeDirectComparisons(Row._Operator) Then
                        If Row.Expression2Type IsNot Nothing AndAlso Row.Expression2Type = ColumnType.HardCodedValue Then
                            Dim ColCaption As String = CCCDataSetLibrary.GetCaptionForColumn(Row.Table.Expression2Column)
                            Row.BrokenRules.Add(CCCDataTableValidation.ValidateDateWithinRange(Row.Expression2, ColCaption))
                        End If
                    End If
                End If
            End If

        End If

        If Row.BrokenRules.IsAllValid Then
            ' Every column the filter refers to must be available to the data view: the filter
            ' column, a DB column used as the value, and each column name found inside an SQL-only
            ' expression.
            If Me.DoesFilterOperatorRequireExpression1(Row._Operator) Then
                CCCDataViewDataSet.ValidateColumnIsAvailable(Row.Expression1, Row.DataViewID.GetValueOrDefault, "Filter Expression Column", Me.DataSet, Row.BrokenRules, EnforcementLevel.StrictEnforcement)
            End If

            If Row.Expression2Type IsNot Nothing AndAlso Row.Expression2Type = ColumnType.DBColumn Then
                CCCDataViewDataSet.ValidateColumnIsAvailable(Row.Expression2, Row.DataViewID.GetValueOrDefault, "Filter Expression Column 2", Me.DataSet, Row.BrokenRules, EnforcementLevel.StrictEnforcement)
            End If

            If DoesFilterOperatorRequireExpression2(Row._Operator, Row.Expression2Type) AndAlso
                    Row.Expression2Type IsNot Nothing AndAlso Row.Expression2Type = ColumnType.SQLOnlyExpressionColumn Then
                If Len(Row.Expression2) > 0 AndAlso dsCorrespondingDataSourceDefinition IsNot Nothing Then
                    For Each ColName As String In CCCFieldLibrary.GetColumnNamesFromExpression(Row.Expression2, dsCorrespondingDataSourceDefinition)
                        CCCDataViewDataSet.ValidateColumnIsAvailable(ColName, Row.DataViewID.GetValueOrDefault, "Column used in Filter Expression", Me.DataSet, Row.BrokenRules, EnforcementLevel.StrictEnforcement)
                    Next
                End If
            End If

        End If

        If Row.BrokenRules.IsAllValid Then
            ' Exists on data used in a message is rejected when the data source gives no single
            ' primary key column name.
            If (Row._Operator = FilterOperator.OperatorExists OrElse Row._Operator = FilterOperator.OperatorNotExists) AndAlso
                Row.Expression2Type = ColumnType.DataUsedInMessage AndAlso
                dsCorrespondingDataSourceDefinition IsNot Nothing AndAlso
                Len(dsCorrespondingDataSourceDefinition.Columns.FindSinglePrimaryKeyColumnName()) = 0 Then
                Row.BrokenRules.Add("Data used in message is not a valid filter because the data source doesn't have a single key column")
            End If

        End If
    End Sub


    ''' <summary>
    ''' After the per-row rules, brackets are checked over the main data view's filters in
    ''' SelectOrdered order. This runs only when the dataset's exact type is CCCDataViewDataSet;
    ''' GetType compares exact types, so a type derived from it is skipped.
    ''' </summary>
    Public Overrides Function Validate(ValidateUnchangedRowsAlso As Boolean) As CCCBrokenRulesList
        Dim lstBrokenRules As CCCBrokenRulesList = MyBase.Validate(ValidateUnchangedRowsAlso)

        If Me.DataSet IsNot Nothing Then
            If Me.DataSet.GetType Is GetType(CCCDataViewDataSet) Then
                lstBrokenRules.AppendRules(ValidateBrackets(SelectOrdered(Me.DataSet.GetMainDataViewRow())))
            End If
        End If

        Return lstBrokenRules
    End Function


    ''' <summary>
    ''' Nothing when there is no data view dataset or it has no main data view row.
    ''' </summary>
    Public ReadOnly Property MainDataViewID As Guid?
        Get
            Dim onlyDV As CCCDataViewDataSet = Me.DataSet
            If onlyDV IsNot Nothing Then
                Dim mainDVR As CCC_DataViewRow = onlyDV.GetMainDataViewRow()
                If mainDVR IsNot Nothing Then
                    Return mainDVR.DataViewID
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
    End Property


    ''' <summary>
    ''' Nothing when the table is not in a CCCDataViewDataSet.
    ''' </summary>
    Public ReadOnly Property DataSet() As CCCDataViewDataSet
        Get
            Return TryCast(MyBase.DataSet, CCCDataViewDataSet)
        End Get
    End Property

    Public ReadOnly Property DataViewTable() As CCC_DataViewDataTable
        Get
            Dim dt As CCC_DataViewDataTable = Nothing
            If MyBase.DataSet IsNot Nothing AndAlso MyBase.DataSet.Tables.Contains("FENSALIX_DataView") Then
                dt = TryCast(MyBase.DataSet.Tables("FENSALIX_DataView"), CCC_DataViewDataTable)
            End If

            Return dt
        End Get
    End Property


    ''' <summary>
    ''' Without a CCC_DataView table the result is Guid.Empty, since Nothing converts to the empty
    ''' Guid.
    ''' </summary>
    Private Function GetDataSourceID() As Guid
        If Me.DataViewTable IsNot Nothing Then
            Return Me.DataViewTable.GetMainDataViewRow.DataSourceID.Value
        End If

        Return Nothing
    End Function

#Region "Function to tell if Filters exist within the DataView"
    ''' <summary>
    ''' Quickly checks if Filters are part of msg use and already exist in a DV to avoid duplicate filters from being added.
    ''' </summary>
    ''' <param name="FilterIDs">FilterExpressionIDs used to check whether they exist in a DV</param>
    ''' <returns>This function returns a boolean value where True shows all FilterIDs exist &amp; False shows one or more FilterIDs don't exist.</returns>
    Public Function DoAllFiltersExist(FilterIDs As List(Of Guid)) As Boolean
        ' The loop below returns False as soon as an ID in FilterIDs has no row in this table,
        ' and True for an empty list. An empty Guid in the list throws before any row is looked
        ' at.
        CCCCheck.CheckNotNothing(FilterIDs, "FilterIDs")
        For Each FilterID As Guid In FilterIDs
            CCCCheck.CheckCondition(FilterID <> Guid.Empty, "At least one of the FilterIDs in 'FilterIDs' was empty")
        Next
        For Each FilterID As Guid In FilterIDs
            If Me.FindByDataViewFilterExpressionID(FilterID) Is Nothing Then
                Return False
            End If
        Next
        Return True
    End Function
#End Region

    ''' <summary>
    ''' Given two filters this function checks whether or not a LinkID then links the FilterIDs.
    ''' </summary>
    ''' <param name="ParentFilterID">First Filter that contains a Linked FilterID.</param>
    ''' <param name="ChildFilterID">Second Filter that is getting Linked to the First Filter.</param>
    Public Sub LinkFilters(ParentFilterID As Guid, ChildFilterID As Guid)
        '*** Validate Parameters ********************
        CCCCheck.CheckGuidNotEmpty(ParentFilterID, "ParentFilter")
        CCCCheck.CheckGuidNotEmpty(ChildFilterID, "ChildFilter")

        '*** Perform Actions ********************
        Dim SearchFilterIDs As New List(Of Guid)
        SearchFilterIDs.Clear()
        SearchFilterIDs.Add(ParentFilterID)
        SearchFilterIDs.Add(ChildFilterID)

        Dim bolFiltersExist As Boolean = DoAllFiltersExist(SearchFilterIDs)

        ' On success the parent row's LinkedFilterDataViewID holds the child's
        ' DataViewFilterExpressionID.
        CCCCheck.CheckCondition(bolFiltersExist, "Either the Parent or Child filter did not exist")

        'Link the Parent to the Child using Linked FilterDataViewID and FilterExpressionID
        Me.FindByDataViewFilterExpressionID(ParentFilterID).LinkedFilterDataViewID = ChildFilterID

    End Sub

    Private ReadOnly Property GetAvailableColumnList() As ICCCAvailableColumnList
        Get
            If Me.DataSet IsNot Nothing Then
                Return Me.DataSet.GetAvailableColumnList
            Else
                Return Nothing
            End If
        End Get
    End Property

#Region "AutoBlankFilters"

    Public Property AutoBlankFilters() As Boolean
        Get
            Return Me.m_AutoBlankFilters
        End Get
        Set(ByVal Value As Boolean)
            Me.m_AutoBlankFilters = Value
        End Set
    End Property

    ''' <summary>
    ''' With AutoBlankFilters on and a value that is blank or only spaces, = becomes Is Blank, and
    ''' Not = and Not = Or Blank become Is Not Blank. Other operators are left unchanged.
    ''' </summary>
    Public Sub AutoBlankFilter(row As CCC_DataView_FilterExpressionRow)
        '*** Validate Parameters ********************
        Call CCCCheck.CheckNotNothing(row, "row")

        If Me.AutoBlankFilters AndAlso CCCBlankLibrary.IsBlankIgnoreSpaces(row.Expression2) Then
            If row._Operator.Value = FilterOperator.OperatorEquals Then
                row._Operator = FilterOperator.OperatorIsBlank
            ElseIf row._Operator.Value = FilterOperator.OperatorNotEquals Then
                row._Operator = FilterOperator.OperatorNotIsBlank
            ElseIf row._Operator.Value = FilterOperator.OperatorNotEqualsAllowBlank Then
                row._Operator = FilterOperator.OperatorNotIsBlank
            End If
        End If

    End Sub
#End Region

    Public ReadOnly Property HasUserFilter() As Boolean
        Get
            For Each Row As CCC_DataView_FilterExpressionRow In Me.Select
                If Row.IsUserEditable = True Then
                    Return True
                End If
            Next

            Return False
        End Get
    End Property


    Public ReadOnly Property HasPartOfAFixedFilter() As Boolean
        Get
            For Each Row As CCC_DataView_FilterExpressionRow In Me.Select
                If Row.IsPartOfFixedFilter = True Then
                    Return True
                End If
            Next

            Return False
        End Get
    End Property


    ''' <summary>
    ''' The next order is seeded only once, from the highest ExpressionOrder already in the table
    ''' plus one, or 1 when the table is empty or no row has an order. After that it only counts up.
    ''' Rows added or removed later by other paths do not reseed it. Example: existing orders 1, 3
    ''' and 7 give the next three rows 8, 9 and 10.
    ''' </summary>
    Public Sub SetNextExpressionOrder(row As CCC_DataView_FilterExpressionRow)
        If m_intNextExpressionOrder = 0 Then
            If Me.Count = 0 Then
                m_intNextExpressionOrder = 1
            Else
                Dim MaxExpressionOrder As Int16? = Me.FindMaxExpressionOrder

                If MaxExpressionOrder Is Nothing Then
                    m_intNextExpressionOrder = 1
                Else
                    m_intNextExpressionOrder = MaxExpressionOrder.Value + 1
                End If
            End If
        End If

        row.ExpressionOrder = m_intNextExpressionOrder
        m_intNextExpressionOrder += 1
    End Sub

    Public ReadOnly Property FindMaxExpressionOrder() As Int16?
        Get
            FindMaxExpressionOrder = Nothing

            For Each filterExpression As CCC_DataView_FilterExpressionRow In Me
                If filterExpression.ExpressionOrder IsNot Nothing Then
                    If FindMaxExpressionOrder Is Nothing OrElse
                        filterExpression.ExpressionOrder > FindMaxExpressionOrder Then
                        FindMaxExpressionOrder = filterExpression.ExpressionOrder
                    End If
                End If
            Next
        End Get
    End Property

    Public Shared Sub RepairColumnNames(f As CCC_DataView_FilterExpressionRow, repairer As CCCColumnNameRepairer)
        ' Nothing is repaired when Expression1 is empty, not even Expression2.
        If Len(f.Expression1) > 0 Then
            Dim ColName As String = repairer.RepairColumnName(f.Expression1, Nothing)

            ' Names are written back only when they differ other than by case, so a case-only
            ' difference keeps the stored spelling.
            If String.Compare(f.Expression1, ColName, StringComparison.OrdinalIgnoreCase) <> 0 Then
                f.Expression1 = ColName
            End If

            ' Expression2 is repaired as a column name for DB columns and as an expression for
            ' expression and SQL-only types. Hard-coded values are never touched.
            If f.Expression2Type = ColumnType.DBColumn Then
                ColName = repairer.RepairColumnName(f.Expression2, Nothing)

                If String.Compare(f.Expression2, ColName, StringComparison.OrdinalIgnoreCase) <> 0 Then
                    f.Expression2 = ColName
                End If
            ElseIf f.Expression2Type = ColumnType.ExpressionColumn OrElse
                f.Expression2Type = ColumnType.SQLOnlyExpressionColumn Then
                Dim strNewExpression As String = repairer.RepairExpression(f.Expression2)

                If String.Compare(f.Expression2, strNewExpression, StringComparison.OrdinalIgnoreCase) <> 0 Then
                    f.Expression2 = strNewExpression
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' A user-editable filter counts as advanced when it has brackets, uses Or, uses Exists or Not
    ''' Exists, or has a value type other than hard-coded value or linked column. Filters that are
    ''' not user editable never count.
    ''' </summary>
    Public ReadOnly Property HasAdvancedFilters() As Boolean
        Get
            Return Me.Select().Where(Function(r)
                                         Return r.IsUserEditable.GetValueOrDefault AndAlso
                                                (Len(r.StartBrackets) > 0 OrElse
                                                 Len(r.EndBrackets) > 0 OrElse
                                                 r.ExpressionAndOr.GetValueOrDefault = LogicAndOr.Or OrElse
                                                 r._Operator.GetValueOrDefault = FilterOperator.OperatorExists OrElse
                                                 r._Operator.GetValueOrDefault = FilterOperator.OperatorNotExists OrElse
                                                 (r.Expression2Type.GetValueOrDefault <> ColumnType.LinkedColumn AndAlso
                                                  r.Expression2Type.GetValueOrDefault <> ColumnType.HardCodedValue))
                                     End Function).Count > 0
        End Get
    End Property

    ''' <summary>
    ''' Exists, Not Exists, None and Search For have no text here and give "".
    ''' </summary>
    Public Shared Function FilterOperatorGetDisplayExpression(Value As FilterOperator) As String
        Select Case Value
            Case FilterOperator.OperatorEquals
                Return "="
            Case FilterOperator.OperatorNotEquals
                Return "Not ="
            Case FilterOperator.OperatorGreaterThan
                Return ">"
            Case FilterOperator.OperatorGreaterThanOrEquals
                Return ">="
            Case FilterOperator.OperatorLessThan
                Return "<"
            Case FilterOperator.OperatorLessThanOrEquals
                Return "<="
            Case FilterOperator.OperatorInList
                Return "In List"
            Case FilterOperator.OperatorNotInList
                Return "Not In List"
            Case FilterOperator.OperatorIsBlank
                Return "Is Blank"
            Case FilterOperator.OperatorNotIsBlank
                Return "Is Not Blank"
            Case FilterOperator.OperatorLike
                Return "Like"
            Case FilterOperator.OperatorNotLike
                Return "Not Like"
            Case FilterOperator.OperatorNotEqualsAllowBlank
                Return "Not = Or Blank"
            Case Else
                Return ""
        End Select
    End Function

    Public Shared Function DoesFilterOperatorIncludeNegative(Value As FilterOperator?) As Boolean
        If Value IsNot Nothing Then
            Select Case Value.Value
                Case FilterOperator.OperatorNotEquals, FilterOperator.OperatorNotLike, FilterOperator.OperatorNotInList,
                    FilterOperator.OperatorNotIsBlank, FilterOperator.OperatorNotExists, FilterOperator.OperatorNotEqualsAllowBlank
                    Return True
                Case Else
                    Return False
            End Select
        End If
        Return False
    End Function

    Public Shared Function DoesFilterOperatorMakeDirectComparisons(Value As FilterOperator?) As Boolean
        If Value IsNot Nothing Then
            Select Case Value.Value
                Case FilterOperator.OperatorEquals, FilterOperator.OperatorNotEquals, FilterOperator.OperatorGreaterThan, FilterOperator.OperatorGreaterThanOrEquals,
                    FilterOperator.OperatorLessThan, FilterOperator.OperatorLessThanOrEquals, FilterOperator.OperatorNotEqualsAllowBlank
                    Return True
                Case Else
                    Return False
            End Select
        End If
        Return False
    End Function

    Public Shared Property ColumnNamesNotToIncludeInSQLParameters As String() = {CCCDataTable.CategoryColumnName}

    ''' <summary>
    ''' Used by the SQL Writer to determine if a filter (on the client) in a DW exists where or not where it can be  filtered server-side with filter/get
    ''' </summary>
    ''' <param name="Value">FilterOperator for the filter expression</param>
    ''' <returns>Boolean indicating whether this filter can be used  server-side</returns>
    Public Overloads Shared Function DoesFilterWorkInSQLParameters(Value As FilterOperator?, col As ICCCAvailableColumn) As Boolean
        ' A filter on any column in ColumnNamesNotToIncludeInSQLParameters, compared ignoring
        ' case, never qualifies; otherwise only direct-comparison operators do. Example: = on the
        ' category column gives False, and Like on any column gives False.
        Dim bolOperatorReturnValue As Boolean = True

        If col IsNot Nothing Then
            'Only check for "CategoryName" column if the column is not null/nothing
            For Each colName As String In ColumnNamesNotToIncludeInSQLParameters
                If String.Equals(colName, col.ColumnName, StringComparison.OrdinalIgnoreCase) Then
                    bolOperatorReturnValue = False
                    Exit For
                End If
            Next
        End If

        Return bolOperatorReturnValue AndAlso DoesFilterOperatorMakeDirectComparisons(Value)
    End Function

    Public Shared Function DoesFilterOperatorRequireExpression1(Value As FilterOperator?) As Boolean
        If Value IsNot Nothing Then
            Select Case Value.Value
                Case FilterOperator.OperatorExists, FilterOperator.OperatorNotExists,
                    FilterOperator.OperatorNone
                    Return False
                Case Else
                    Return True
            End Select
        End If
        Return False
    End Function

    ''' <summary>
    ''' An unset operator needs no value.
    ''' </summary>
    Public Shared Function DoesFilterOperatorRequireExpression2(Value As FilterOperator?, ExpressionType As ColumnType?) As Boolean
        If Value IsNot Nothing Then
            Select Case Value.Value
                Case FilterOperator.OperatorIsBlank, FilterOperator.OperatorNotIsBlank,
                    FilterOperator.OperatorSearchFor
                    Return False
                ' Exists and Not Exists need a value only when it holds a list or report ID (List,
                ' DataUsedInMessage, PersonSentMessage). A linked column takes its link from
                ' LinkedFilterDataViewID instead.
                Case FilterOperator.OperatorExists, FilterOperator.OperatorNotExists
                    If ExpressionType IsNot Nothing AndAlso
                        (ExpressionType.Value = ColumnType.List OrElse ExpressionType.Value = ColumnType.DataUsedInMessage OrElse ExpressionType.Value = ColumnType.PersonSentMessage) Then
                        Return True
                    End If
                    Return False
                Case Else
                    Return True
            End Select
        End If
        Return False
    End Function

    ''' <summary>
    ''' These value types go only with Exists or Not Exists. CustomAutoUpdateColumn uses this to
    ''' decide whether to keep or reset the value type when the operator changes.
    ''' </summary>
    Public Shared Function DoesExpression2TypeNeedExistsOperator(Expression2Type As ColumnType?) As Boolean
        If Expression2Type IsNot Nothing Then
            Select Case Expression2Type.Value
                Case ColumnType.LinkedColumn, ColumnType.List, ColumnType.DataUsedInMessage, ColumnType.PersonSentMessage
                    Return True
                Case Else
                    Return False
            End Select
        End If
        Return False
    End Function

    Public Shared Function GetDescriptionForExistsInSentMessagesValue(Value As String) As String
        Dim ResultText As String = Value
        Dim CCCRptDS As CCCReportDataSet = Nothing
        ' Only the first 36 characters, the length of a GUID in hyphenated form, are read as the
        ' report ID, and anything after them is ignored. A shorter value gives the unknown-message
        ' text; 36 leading characters that are not a GUID make New Guid throw FormatException.
        If Len(ResultText) >= 36 Then
            ResultText = ResultText.Substring(0, 36)
            CCCRptDS = CCCMetaData.FindReport(New Guid(ResultText))
        End If
        If CCCRptDS IsNot Nothing Then
            Return CCCRptDS.ReportRow.ReportName
        Else
            Return "(New/Unknown Message)"
        End If
    End Function

    ''' <summary>
    ''' Imports the filter rows given into the DataView.
    ''' </summary>
    ''' <param name="rows">The filter expressions to import</param>
    ''' <remarks>
    ''' This method imports the rows specified in the order specified.  Each
    ''' new filter is placed below the current filters and an AND is used between
    ''' each filter that doesn't have a Linked table.  The command order ensures
    ''' that the filters are not moved in the case where there are filters on the
    ''' desitination DataView.</remarks>
    Public Sub ImportFilterRows(rows As IEnumerable(Of CCC_DataView_FilterExpressionRow), UseBracketsToSeparateFilters As Boolean, GenerateNewPKValues As Boolean, ImportAsFixedSystemFilter As Boolean, DataViewID As Guid?)
        ' BeginLoadData switches off ADO.NET notifications, index maintenance and constraints
        ' until EndLoadData, which checks constraints again across the imported rows.
        Me.BeginLoadData()
        'First seperate the import to ensure that all added rows remain together
        UseBracketsToSeparateFilters = UseBracketsToSeparateFilters AndAlso Me.Count > 0

        If rows IsNot Nothing Then
            If UseBracketsToSeparateFilters Then
                Me.StartBracketBlock()
            End If

            For Each r As CCC_DataView_FilterExpressionRow In rows
                ' Plain rows are copied through NewRow, which assigns the next ExpressionOrder, so
                ' imported rows land after the existing filters in input order.
                If r.LinkID Is Nothing Then
                    'No link, just import the row
                    Dim newRow As CCC_DataView_FilterExpressionRow = Me.NewRow(r, GenerateNewPKValues)
                    If DataViewID IsNot Nothing Then
                        newRow.DataViewID = DataViewID
                    End If
                    If ImportAsFixedSystemFilter Then
                        newRow.IsUserEditable = False
                        newRow.IsPartOfFixedFilter = True
                    End If
                    Me.AddRow(newRow)
                Else
                    'This is a link, we must re-link in the target table
                    Dim LinkedFilter As CCCDataViewDataSet = r.Table.DataSet
                    'Note: We only copy one level of the linked filter at a time (because remember we are in a loop)
                    'We E.G if the target filter has 2 links, we only copy the first link.
                    'The other links will be added in the next pass of the loop.
                    Dim lr As CCC_DataView_FilterExpressionRow
                    If r._Operator IsNot Nothing Then
                        ' A link row is rebuilt with AddRow, which imports the linked data view
                        ' and its filters into this dataset. The link is made for the main data
                        ' view and then moved to DataViewID when one is given.
                        lr = AddRow(r.LinkID.Value, r.LinkedFilterDataViewID.Value, LinkedFilter, DataViewTable.GetMainDataViewRow().DataViewID.Value, False, r._Operator.Value)
                    Else
                        lr = AddRow(r.LinkID.Value, r.LinkedFilterDataViewID.Value, LinkedFilter, DataViewTable.GetMainDataViewRow().DataViewID.Value, False)
                    End If
                    If DataViewID IsNot Nothing Then
                        lr.DataViewID = DataViewID
                    End If
                    lr.IsUserEditable = r.IsUserEditable.Value
                    If ImportAsFixedSystemFilter Then
                        lr.IsUserEditable = False
                        lr.IsPartOfFixedFilter = True
                    Else
                        lr.IsUserEditable = r.IsUserEditable.Value
                    End If
                    ' And/Or is copied from the source row because AddRow sets none.
                    lr.ExpressionAndOr = r.ExpressionAndOr
                End If
            Next

            If UseBracketsToSeparateFilters Then
                Me.EndBracketBlock()
            End If
        End If
        Me.EndLoadData()
    End Sub

    ''' <summary>
    ''' Imports the filter rows given into the DataView.
    ''' </summary>
    ''' <param name="rows">The filter expressions to import</param>
    ''' <remarks>
    ''' This method imports the rows specified in the order specified.  Each
    ''' new filter is placed below the current filters and an AND is used between
    ''' each filter that doesn't have a Linked table.  The command order ensures
    ''' that the filters are not moved in the case where there are filters on the
    ''' desitination DataView.</remarks>
    Public Sub ImportFilterRows(rows As IEnumerable(Of CCC_DataView_FilterExpressionRow), UseBracketsToSeparateFilters As Boolean, GenerateNewPKValues As Boolean)
        Me.ImportFilterRows(rows, UseBracketsToSeparateFilters, GenerateNewPKValues, False, Nothing)
    End Sub

    ''' <summary>
    ''' Imports the filter rows given into the DataView.
    ''' </summary>
    ''' <param name="rows">The filter expressions to import</param>
    ''' <remarks>
    ''' This method imports the rows specified in the order specified.  Each
    ''' new filter is placed below the current filters and an AND is used between
    ''' each filter that doesn't have a Linked table.  The command order ensures
    ''' that the filters are not moved in the case where there are filters on the
    ''' desitination DataView.</remarks>
    Public Sub ImportFilterRows(rows As IEnumerable(Of CCC_DataView_FilterExpressionRow), UseBracketsToSeparateFilters As Boolean)
        ' This overload always generates new filter IDs.
        Me.ImportFilterRows(rows, UseBracketsToSeparateFilters, True, False, Nothing)
    End Sub

    ''' <summary>
    ''' Creates a new row with the given rows values.
    ''' </summary>
    ''' <param name="rowToCopyFrom">The filter row to base the new row off</param>
    ''' <param name="GenerateNewPKValues">True if a new DataViewFilterExpressionID should be used.  False is the original ID is to be kept.</param>
    ''' <returns>This function returns a new filter expression row</returns>
    Public Overloads Function NewRow(rowToCopyFrom As CCC_DataView_FilterExpressionRow, GenerateNewPKValues As Boolean) As CCC_DataView_FilterExpressionRow
        '*** Validate Parameters ********************
        Call CCCCheck.CheckNotNothing(rowToCopyFrom, "rowToCopyFrom")

        '*** Perform Actions ********************
        Dim CopiedRow As CCC_DataView_FilterExpressionRow = MyBase.NewRowWithoutDefaults()

        ' Columns are matched by name, so a row from a table with a different schema copies only
        ' the shared columns.
        For Each oldColumn As CCCDataColumn In rowToCopyFrom.Table.GetCCCColumns(False)
            Dim newColumn As CCCDataColumn = Me.FindColumn(oldColumn.ColumnName, True)

            If newColumn IsNot Nothing Then
                'Ignore any columns on the old values that don't exist on the new values
                CopiedRow(newColumn) = rowToCopyFrom(oldColumn)
            End If
        Next

        With CopiedRow
            ' ExpressionOrder is reassigned in both branches; the source row's order is never
            ' kept.
            If GenerateNewPKValues Then
                .DataViewFilterExpressionID = Guid.NewGuid
                'DoNotModify - SetNextExpressionOrder must be called after the default values are set
                SetNextExpressionOrder(CopiedRow)
            Else
                .DataViewFilterExpressionID = rowToCopyFrom.DataViewFilterExpressionID

                'DoNotModify - SetNextExpressionOrder must be called after the default values are set
                SetNextExpressionOrder(CopiedRow)
            End If

            If Me.DataViewTable IsNot Nothing Then
                CopiedRow.DataViewID = Me.DataViewTable.GetDataViewIDForChildRow(CopiedRow.DataViewID)
            End If
        End With
        'If the row is part of a filter linking to another table then set the DataViewID to IDForChildRow
        AddBracketsToFilter(CopiedRow)
        If Me.DataViewTable IsNot Nothing Then
            CopiedRow.DataViewID = Me.DataViewTable.GetDataViewIDForChildRow(CopiedRow.DataViewID)
        End If

        Return CopiedRow
    End Function

    ''' <summary>
    ''' Create a new row with the given SQL filter expression.
    ''' </summary>
    ''' <param name="ExpressionServerSQL">The SQL expression that the filter expression should be</param>
    ''' <returns>This function returns a new filter expression created with the given SQL</returns>
    ''' <remarks>This can be used to add filter based on system functions. e.g. Default this view to my emails</remarks>
    <Obsolete("Please use the new and better named NewSQLExpressionRow method.")>
    Public Overloads Function NewRow(ExpressionServerSQL As String) As CCC_DataView_FilterExpressionRow
        Return NewSQLExpressionRow(ExpressionServerSQL)
    End Function

    ''' <summary>
    ''' Create a new row with the given SQL filter expression.
    ''' </summary>
    ''' <param name="ExpressionServerSQL">The SQL expression that the filter expression should be</param>
    ''' <returns>This function returns a new filter expression created with the given SQL</returns>
    ''' <remarks>This can be used to add filter based on system functions. e.g. Default this view to my emails</remarks>
    Public Function NewSQLExpressionRow(ExpressionServerSQL As String) As CCC_DataView_FilterExpressionRow

        '*** Validate Parameters ********************
        Call CCCCheck.CheckNotBlank(ExpressionServerSQL, "ExpressionServerSQL")
        '*** Perform Actions ********************
        NewSQLExpressionRow = NewRow()
        NewSQLExpressionRow.Expression2 = ExpressionServerSQL
        NewSQLExpressionRow.Expression2Type = ColumnType.SQLOnlyExpressionColumn
        NewSQLExpressionRow.IsUserEditable = False

        NewSQLExpressionRow._Operator = FilterOperator.OperatorNone

        '*** Optimised Validation *******************
        '   Nothing to validate
        '*** Return Value ***************************
        '   Nothing to return

    End Function

    ''' <summary>
    ''' Adds a filter expression built from the given SQL.
    ''' </summary>
    ''' <param name="ExpressionServerSQL">The SQL expression to add as a filter</param>
    ''' <returns>This function returns a new filter expression created with the given SQL</returns>
    ''' <remarks>This can be used to add filter based on system functions. e.g. Default this view to my emails</remarks>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Overloads Function AddRow(ExpressionServerSQL As String) As CCC_DataView_FilterExpressionRow
        Return AddSQLExpression(ExpressionServerSQL)
    End Function

    ''' <summary>
    ''' Adds a filter expression built from the given SQL.
    ''' </summary>
    ''' <param name="ExpressionServerSQL">The SQL expression to add as a filter</param>
    ''' <returns>This function returns a new filter expression created with the given SQL</returns>
    Public Function AddSQLExpression(ExpressionServerSQL As String) As CCC_DataView_FilterExpressionRow
        AddSQLExpression = NewSQLExpressionRow(ExpressionServerSQL)
        AddRow(AddSQLExpression)
    End Function


    ''' <summary>
    ''' Adds a filter expression built from the given SQL.
    ''' </summary>
    ''' <param name="LogicAndOr">The logic between this filter and the previous one</param>
    ''' <param name="ExpressionServerSQL">The SQL expression to add as a filter</param>
    ''' <returns>This function returns a new filter expression created with the given SQL</returns>
    Public Function AddSQLExpression(LogicAndOr As LogicAndOr, ExpressionServerSQL As String) As CCC_DataView_FilterExpressionRow
        AddSQLExpression = NewSQLExpressionRow(ExpressionServerSQL)
        AddRow(AddSQLExpression)
        AddSQLExpression.ExpressionAndOr = LogicAndOr
    End Function

    ''' <summary>
    ''' Creates a new filter row for the given filter.
    ''' </summary>
    ''' <param name="LogicAndOr">The value of LogicAndOr</param>
    ''' <param name="Expression1">The value of Expression1</param>
    ''' <param name="Operator">The value of _Operator</param>
    ''' <param name="Expression2">The value of Expression2</param>
    ''' <param name="Expression2Type">The value of Expression2Type</param>
    ''' <param name="IsUserEditable">True if the expression is editable by user only (not system data for DataDictionary)</param>
    ''' <returns>This functions returns a new filter expression row, built using the given parameters</returns>
    Public Overloads Function NewRow(LogicAndOr As LogicAndOr,
                           Expression1 As String,
                           [Operator] As FilterOperator,
                           Expression2 As String,
                           Expression2Type As ColumnType,
                           IsUserEditable As Boolean) As CCC_DataView_FilterExpressionRow
        '*** Validate Parameters ********************
        '   Nothing to validate
        '*** Perform Actions ********************
        'Use base NewRow for speed - it is known that no defaults are required here
        NewRow = MyBase.NewRowWithMinimumDefaults()
        ' This method sets no ExpressionOrder, brackets or DataViewID; SetColumnFilter, for
        ' example, sets ExpressionOrder itself.
        NewRow.DataViewFilterExpressionID = Guid.NewGuid()
        NewRow.ExpressionAndOr = LogicAndOr
        ' The assignments follow the column-change rules in CustomAutoUpdateColumn: a new
        ' Expression1 resets the operator, type and value, a new operator can reset the type and
        ' value, and a new type clears the value. In this order none of the later values is wiped
        ' by an earlier one.
        NewRow.Expression1 = Expression1
        NewRow._Operator = [Operator]
        NewRow.Expression2Type = Expression2Type
        NewRow.Expression2 = Expression2
        NewRow.IsUserEditable = IsUserEditable

        '*** Optimised Validation *******************
        '   Nothing to validate
        '*** Return Value ***************************
        '   Nothing to return
    End Function

    ''' <summary>
    ''' Adds a filter on a column; the operator defaults to equals, and whether the user may edit it
    ''' follows the data set's IsUserEditableDefaultValue.
    ''' </summary>
    Public Overloads Function AddRow(LogicAndOr As LogicAndOr,
                           Column1 As System.Data.DataColumn,
                           Optional [Operator] As FilterOperator = FilterOperator.OperatorEquals,
                           Optional Value As Object = Nothing) As CCC_DataView_FilterExpressionRow
        Return AddRow(LogicAndOr, Column1, [Operator], Value, Me.DataSet IsNot Nothing AndAlso Me.DataSet.IsUserEditableDefaultValue)
    End Function

    ''' <summary>
    ''' Adds a new row given the given filter information.
    ''' </summary>
    ''' <param name="LogicAndOr">The value of LogicAndOr</param>
    ''' <param name="Column1">The column to compare</param>
    ''' <param name="Operator">The value of _Operator</param>
    ''' <param name="Value">The value of Expression2</param>
    ''' <param name="IsUserEditable">True if the expression is editable by user only (not system data for DataDictionary)</param>
    ''' <returns>This function returns the filter created with the given information</returns>
    ''' <remarks>Any filter values are converted to a string using formatter. Please use other overload with Object values if you do not want this behaviour</remarks>
    Public Overloads Function AddRow(LogicAndOr As LogicAndOr,
                           Column1 As System.Data.DataColumn,
                           [Operator] As FilterOperator,
                           Value As Object,
                           IsUserEditable As Boolean) As CCC_DataView_FilterExpressionRow

        '*** Validate Parameters ********************
        Call CCCCheck.CheckNotNothing(Column1, "Column1")
        '   Value, Value2 and ValueList will be validated when used
        '*** Perform Actions ********************
        CheckColumn(Column1)
        AddRow = AddRow(LogicAndOr, Column1.ColumnName, [Operator], Value, IsUserEditable)

        '*** Optimised Validation *******************
        '   Nothing - completely validated via AddRow() above
        '*** Return Value ***************************
        '   Return the value calculated above via AddRow()
    End Function

    ''' <summary>
    ''' Adds a new row given the given filter information.
    ''' </summary>
    ''' <param name="LogicAndOr">The value of LogicAndOr</param>
    ''' <param name="Column1">The column to compare</param>
    ''' <param name="Operator">The value of _Operator</param>
    ''' <param name="Value">The value of Expression2</param>
    ''' <param name="IsUserEditable">True if the expression is editable by user only (not system data for DataDictionary)</param>
    ''' <returns>This function returns the filter created with the given information</returns>
    ''' <remarks>Any filter values are converted to a string using formatter. Please use other overload with Object values if you do not want this behaviour</remarks>
    Public Overloads Function AddRow(LogicAndOr As LogicAndOr,
                           Column1 As String,
                           [Operator] As FilterOperator,
                           Value As Object,
                           IsUserEditable As Boolean) As CCC_DataView_FilterExpressionRow

        '*** Validate Parameters ********************
        Call CCCCheck.CheckNotNothing(Column1, "Column1")
        ' A value is required unless the operator is a blank test or AutoBlankFilters is on; in
        ' the latter case AutoBlankFilter below may turn a blank value into a blank test.
        If [Operator] <> FilterOperator.OperatorIsBlank AndAlso [Operator] <> FilterOperator.OperatorNotIsBlank AndAlso Not Me.AutoBlankFilters Then
            Call CCCCheck.CheckNotNothing(Value, "Value")
        End If
        If Value IsNot Nothing Then
            ' Only the exact types DataColumn and CCCDataColumn are rejected; GetType compares
            ' exact types, so a type derived from them passes.
            Call CCCCheck.CheckCondition(Value.GetType IsNot GetType(Data.DataColumn) AndAlso Value.GetType IsNot GetType(CCCDataColumn),
                                          "Cannot use this function overload with a column specified for Value (Use the alternate function overload)")
        End If
        '   Value, Value2 and ValueList will be validated when used
        '*** Perform Actions ********************
        Dim Expression2 As String = CCCDataTypeConverter.Convert(Of String)(Value)

        AddRow = NewRow(LogicAndOr, Column1, [Operator], Expression2, ColumnType.HardCodedValue, IsUserEditable)
        ' The blank conversion is made before the row joins the table.
        AutoBlankFilter(AddRow)
        AddRow(AddRow)
        '*** Optimised Validation *******************
        '   Nothing - completely validated via AddRow() above
        '*** Return Value ***************************
        '   Return the value calculated above via AddRow()
    End Function

    ''' <summary>
    ''' Creates and adds a new row for the given joined DataView/Filters.
    ''' </summary>
    ''' <param name="LinkID">The value of the LinkID</param>
    ''' <param name="LinkedFilterDataViewID">The value of the LinkedFilterDataViewID</param>
    ''' <param name="LinkedFilter">The filter that will be related to this filter</param>
    ''' <returns>This function returns the new filter expression row</returns>
    ''' <remarks>Assumes this filter is not user editable</remarks>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Overloads Function AddRow(LinkID As Guid,
                           LinkedFilterDataViewID As Guid,
                           LinkedFilter As CCCDataViewDataSet) As CCC_DataView_FilterExpressionRow
        Return AddRow(LinkID, LinkedFilterDataViewID, LinkedFilter, DataViewTable.GetMainDataViewRow().DataViewID.Value)
    End Function

    ''' <summary>
    ''' Creates and adds a new row for the given joined DataView/Filters.
    ''' </summary>
    ''' <param name="LinkID">The value of the LinkID</param>
    ''' <param name="LinkedFilterDataViewID">The value of the LinkedFilterDataViewID</param>
    ''' <param name="LinkedFilter">The filter that will be related to this filter</param>
    ''' <param name="IsUserEditable">True if the expression is editable by user only (not system data for DataDictionary)</param>
    ''' <returns>This function returns the new filter expression row</returns>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Overloads Function AddRow(LinkID As Guid,
                           LinkedFilterDataViewID As Guid,
                           LinkedFilter As CCCDataViewDataSet,
                           IsUserEditable As Boolean) As CCC_DataView_FilterExpressionRow
        Return AddRow(LinkID, LinkedFilterDataViewID, LinkedFilter, DataViewTable.GetMainDataViewRow().DataViewID.Value, IsUserEditable)
    End Function

    ''' <summary>
    ''' Creates and adds a new row for the given joined DataView/Filters.
    ''' </summary>
    ''' <param name="LinkID">The value of the LinkID</param>
    ''' <param name="LinkedFilterDataViewID">The value of the LinkedFilterDataViewID</param>
    ''' <param name="LinkedFilter">The filter that will be related to this filter</param>
    ''' <param name="AddToThisDataViewID">The DataVIewID that this filter is defined for</param>
    ''' <returns>This function returns the new filter expression row</returns>
    ''' <remarks>Assumes this filter is not user editable</remarks>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Overloads Function AddRow(LinkID As Guid,
                           LinkedFilterDataViewID As Guid,
                           LinkedFilter As CCCDataViewDataSet,
                           AddToThisDataViewID As Guid) As CCC_DataView_FilterExpressionRow
        Return AddRow(LinkID, LinkedFilterDataViewID, LinkedFilter, AddToThisDataViewID, False)
    End Function

    ''' <summary>
    ''' Creates and adds a new row for the given joined DataView/Filters.
    ''' </summary>
    ''' <param name="LinkID">The value of the LinkID</param>
    ''' <param name="LinkedFilterDataViewID">The value of the LinkedFilterDataViewID</param>
    ''' <param name="LinkedFilter">The filter that will be related to this filter</param>
    ''' <param name="AddToThisDataViewID">The DataVIewID that this filter is defined for</param>
    ''' <param name="IsUserEditable">True if the expression is editable by user only (not system data for DataDictionary)</param>
    ''' <returns>This function returns the new filter expression row</returns>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Overloads Function AddRow(LinkID As Guid,
                           LinkedFilterDataViewID As Guid,
                           LinkedFilter As CCCDataViewDataSet,
                           AddToThisDataViewID As Guid,
                           IsUserEditable As Boolean) As CCC_DataView_FilterExpressionRow
        Return AddRow(LinkID, LinkedFilterDataViewID, LinkedFilter, AddToThisDataViewID, IsUserEditable, FilterOperator.OperatorExists)
    End Function

    ''' <summary>
    ''' Creates and adds a new row for the given joined DataView/Filters.
    ''' </summary>
    ''' <param name="LinkID">The value of the LinkID</param>
    ''' <param name="LinkedFilterDataViewID">The value of the LinkedFilterDataViewID</param>
    ''' <param name="LinkedFilter">The filter that will be related to this filter</param>
    ''' <param name="AddToThisDataViewID">The DataVIewID that this filter is defined for</param>
    ''' <param name="IsUserEditable">True if the expression is editable by user only (not system data for DataDictionary)</param>
    ''' <returns>This function returns the new filter expression row</returns>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Overloads Function AddRow(LinkID As Guid,
                           LinkedFilterDataViewID As Guid,
                           LinkedFilter As CCCDataViewDataSet,
                           AddToThisDataViewID As Guid,
                           IsUserEditable As Boolean,
                           [Operator] As FilterOperator) As CCC_DataView_FilterExpressionRow
        '*** Validate Parameters ********************
        CCCCheck.CheckNotNothing(LinkedFilter, "LinkedFilter")

        ' Only Exists and Not Exists are allowed for a link row.
        Call CCCCheck.CheckCondition([Operator] = FilterOperator.OperatorExists OrElse [Operator] = FilterOperator.OperatorNotExists,
                                     "[Operator] must be either 'OperatorExists or 'OperatorNotExists'")
        '*** Perform Actions ********************
        'Merge the linked dv into this dv
        Dim dv1 As CCC_DataViewRow
        dv1 = LinkedFilter.View.FindByDataViewID(LinkedFilterDataViewID)

        ' The linked view must be found in the linked dataset; otherwise a technical exception is
        ' thrown before this dataset is changed.
        If dv1 Is Nothing Then
            Throw New CCCTechnicalException("Cannot find linked data view for ID " & LinkedFilterDataViewID.ToString())
        End If

        Dim NewlyAddedFilter As CCC_DataView_FilterExpressionRow = Me.NewRow()

        NewlyAddedFilter.LinkID = LinkID
        NewlyAddedFilter.LinkedFilterDataViewID = dv1.DataViewID
        NewlyAddedFilter.Expression2Type = ColumnType.LinkedColumn
        NewlyAddedFilter._Operator = [Operator]
        'Apply the same ID to this filter so it will record that it needs it views changed
        NewlyAddedFilter.DataViewID = AddToThisDataViewID
        NewlyAddedFilter.IsUserEditable = IsUserEditable

        Dim DataViewDS As CCCDataViewDataSet = TryCast(MyBase.DataSet, CCCDataViewDataSet)
        Dim ReportDS As CCCReportDataSet = TryCast(MyBase.DataSet, CCCReportDataSet)
        If DataViewDS IsNot Nothing Then
            With DataViewDS
                .View.ImportRow(dv1)
                ' The imported view is named "Linked Data View " followed by its view ID.
                .View.FindByDataViewID(dv1.DataViewID.GetValueOrDefault).DataViewName = "Linked Data View " & dv1.DataViewID.GetValueOrDefault.ToString
                .CopyLocalValues(LinkedFilter)
            End With
        ElseIf ReportDS IsNot Nothing Then
            ' The report path imports the view row only; local values are copied only for a data
            ' view dataset.
            With ReportDS
                .Views.ImportRow(dv1)
                .Views.FindByDataViewID(dv1.DataViewID.GetValueOrDefault).DataViewName = "Linked Data View " & dv1.DataViewID.GetValueOrDefault.ToString
            End With
        End If

        ' The linked view's filters are merged in SelectOrdered order. Nested links recurse
        ' through this same method, so deeper views and their filters are merged first, and the
        ' link row itself is added last, after all the filters it depends on.
        Dim FiltersInOrder As IEnumerable(Of CCC_DataView_FilterExpressionRow) = LinkedFilter.Filters.SelectOrdered(dv1)
        'Merge the linked filter expressions into this dv
        For Each fr In FiltersInOrder
            If fr.LinkID IsNot Nothing AndAlso fr.LinkedFilterDataViewID IsNot Nothing Then
                'So we are a Link come on in
                If fr._Operator IsNot Nothing Then
                    AddRow(fr.LinkID.Value, fr.LinkedFilterDataViewID.Value, LinkedFilter, fr.DataViewID.Value, False, fr._Operator.Value)
                Else
                    AddRow(fr.LinkID.Value, fr.LinkedFilterDataViewID.Value, LinkedFilter, fr.DataViewID.Value, False)
                End If
            Else
                ImportRow(fr)
            End If
        Next
        'Add the link
        AddRow(NewlyAddedFilter)

        Return NewlyAddedFilter
    End Function

    ''' <summary>
    ''' Creates and adds a new row for the given joined DataView/Filters.
    ''' </summary>
    ''' <param name="LinkedFilter">The filter that will be related to this filter</param>
    ''' <returns>This function returns the new filter expression row</returns>
    ''' <remarks>Use this overload of AddLinkedFilter if the datasets share a common datasource via multiple links</remarks>
    Public Function AddLinkedFilter(LinkedFilter As CCCDataViewDataSet) As CCC_DataView_FilterExpressionRow
        '*** Validate Parameters ********************
        Dim CurrentDataView As CCCDataViewDataSet = Me.DataSet
        Call CCCCheck.CheckNotNothing(CurrentDataView, "CCCDataViewDataSet")
        '   DataViewTable & MainDataViewRow validated when used
        '*** Perform Actions ********************
        Dim CorrespondingDataSourceDefinition As CCCDataSourceDataSet = CurrentDataView.GetDataSourceDefinition()
        Call CCCCheck.CheckNotNothing(CorrespondingDataSourceDefinition, "DataView.GetDataSourceDefinition")


        Dim LinkedFiltermainDataView As CCC_DataViewRow = LinkedFilter.View.GetMainDataViewRow
        Dim MainDataView As CCC_DataViewRow = Me.DataViewTable.GetMainDataViewRow

        Dim ParentDataSourceID As Guid? = MainDataView.DataSourceID
        Dim ChildDataSourceID As Guid? = LinkedFiltermainDataView.DataSourceID
        ' The link may be stored either way round: parent-to-child is tried first, then the
        ' reverse. The check below throws when neither exists.
        Dim DataSourceLink As CCC_DataSource_LinkRow = CorrespondingDataSourceDefinition.Links.Where(
                Function(r)
                    Return r.ParentDataSourceID.GetValueOrDefault = ParentDataSourceID.GetValueOrDefault AndAlso r.ChildDataSourceID.GetValueOrDefault = ChildDataSourceID.GetValueOrDefault
                End Function).FirstOrDefault
        If DataSourceLink Is Nothing Then
            DataSourceLink = CorrespondingDataSourceDefinition.Links.Where(
                Function(r)
                    Return r.ParentDataSourceID.GetValueOrDefault = ChildDataSourceID.GetValueOrDefault AndAlso r.ChildDataSourceID.GetValueOrDefault = ParentDataSourceID.GetValueOrDefault
                End Function).FirstOrDefault
        End If
        CCCCheck.CheckNotNothing(DataSourceLink, "Link between the Main Data Source for the DataView and the Data Source for the Linked Filter")

        AddLinkedFilter = AddLinkedFilter(LinkedFilter, DataSourceLink.DataSourceLinkID.GetValueOrDefault)
    End Function

    ''' <summary>
    ''' Creates and adds a new row for the given joined DataView/Filters.
    ''' </summary>
    ''' <param name="LinkedFilter">The filter that will be related to this filter</param>
    ''' <param name="DataSourceLinkID">The name used as CCC_DataSource_Link.ParentDataSourceID.CCC_Reference_DataSource_Link.LinkName or CCC_DataSource_Link.ChildDataSourceID.CCC_Reference_DataSource_Link.LinkName.
    ''' If both ChildDataSourceID and ParentDataSourceID have the same value, you want this variable to be CCC_DataSource_Link.ChildFieldName</param>
    ''' <returns>This function returns the new filter expression row</returns>
    ''' <remarks>Use this overload of AddLinkedFilter if the datasets share a common datasource via multiple links</remarks>
    Public Function AddLinkedFilter(LinkedFilter As CCCDataViewDataSet, DataSourceLinkID As Guid) As CCC_DataView_FilterExpressionRow
        '*** Validate Parameters ********************
        CCCCheck.CheckNotNothing(LinkedFilter, "LinkedFilter")
        '   DataSet, DataViewTable & MainDataViewRow validated when used
        '*** Perform Actions ********************
        Dim LinkedFiltermainDataView As CCC_DataViewRow = LinkedFilter.View.GetMainDataViewRow
        Dim MainDataView As CCC_DataViewRow = DataViewTable.GetMainDataViewRow

        'Merge the linked dv into this dv
        Dim NewlyAddedFilter As CCC_DataView_FilterExpressionRow = NewRow()

        NewlyAddedFilter.LinkID = DataSourceLinkID
        NewlyAddedFilter.LinkedFilterDataViewID = LinkedFiltermainDataView.DataViewID
        NewlyAddedFilter.Expression2Type = ColumnType.LinkedColumn
        NewlyAddedFilter._Operator = FilterOperator.OperatorExists
        'Apply the same ID to this filter so it will record that it needs it views changed
        NewlyAddedFilter.DataViewID = CType(MainDataView.DataViewID, Guid)
        ' A filter added this way is never user editable and always uses Exists.
        NewlyAddedFilter.IsUserEditable = False


        With Me.DataSet
            .View.ImportRow(LinkedFiltermainDataView)
            .View.FindByDataViewID(LinkedFiltermainDataView.DataViewID.GetValueOrDefault).DataViewName = "Linked Data View " & LinkedFiltermainDataView.DataViewID.GetValueOrDefault.ToString
            .CopyLocalValues(LinkedFilter)
        End With

        Dim FiltersInOrder As IEnumerable(Of CCC_DataView_FilterExpressionRow) = LinkedFilter.Filters.SelectOrdered(LinkedFiltermainDataView)
        'Merge the linked filter expressions into this dv
        For Each fr In FiltersInOrder
            If fr.LinkID IsNot Nothing AndAlso fr.LinkedFilterDataViewID IsNot Nothing Then
                'So we are a Link come on in
                If fr._Operator IsNot Nothing Then
                    AddRow(fr.LinkID.Value, fr.LinkedFilterDataViewID.Value, LinkedFilter, fr.DataViewID.Value, False, fr._Operator.Value)
                Else
                    AddRow(fr.LinkID.Value, fr.LinkedFilterDataViewID.Value, LinkedFilter, fr.DataViewID.Value, False)
                End If
            Else
                ImportRow(fr)
            End If
        Next

        AddRow(NewlyAddedFilter)

        AddLinkedFilter = NewlyAddedFilter
        '*** Optimised Validation *******************
        '   Nothing - completely validated when used
        '*** Return Value ***************************
        '   Return the value calculated above
    End Function

    ''' <summary>
    ''' Only Exists and Not Exists are accepted. Expression2 holds the list ID in Guid string form.
    ''' </summary>
    Public Overloads Function AddRow(ListID As Guid, FilterOperator As FilterOperator) As CCC_DataView_FilterExpressionRow

        Select Case FilterOperator
            Case FilterOperator.OperatorExists, FilterOperator.OperatorNotExists
                Dim NewlyAddedFilter As CCC_DataView_FilterExpressionRow


                NewlyAddedFilter = NewRow()
                NewlyAddedFilter.Expression2Type = ColumnType.List
                NewlyAddedFilter.Expression2 = ListID.ToString
                NewlyAddedFilter._Operator = FilterOperator

                AddRow(NewlyAddedFilter)
                Return NewlyAddedFilter

            Case Else
                Throw New CCCTechnicalException("Must only use Exists or Not Exists operator when adding a filter expression for a list", Nothing)

        End Select

    End Function

    ''' <summary>
    ''' The report ID goes into Expression2 and ReportExistsType sets its value type. The row is
    ''' tied to the main data view when there is a dataset.
    ''' </summary>
    Public Overloads Function AddRow(ReportID As Guid, FilterOperator As FilterOperator, ReportExistsType As ColumnType) As CCC_DataView_FilterExpressionRow
        Select Case FilterOperator
            Case FilterOperator.OperatorExists, FilterOperator.OperatorNotExists
                Dim NewlyAddedFilter As CCC_DataView_FilterExpressionRow

                NewlyAddedFilter = NewRow()
                NewlyAddedFilter.Expression2Type = ReportExistsType
                NewlyAddedFilter.Expression2 = ReportID.ToString
                NewlyAddedFilter._Operator = FilterOperator
                If Me.DataSet IsNot Nothing Then
                    NewlyAddedFilter.DataViewID = Me.DataSet.GetMainDataViewRow.DataViewID
                End If
                AddRow(NewlyAddedFilter)
                Return NewlyAddedFilter

            Case Else
                Throw New CCCTechnicalException("Must only use Exists or Not Exists operator when adding a filter expression for a list", Nothing)
        End Select
    End Function

    ''' <summary>
    ''' Adds search columns for the text specified in SearchText to multiple value related columns.
    ''' </summary>
    ''' <param name="Table">The table that the columns belong to</param>
    ''' <param name="SearchText">The text to search on</param>
    ''' <remarks>Any whitespace at the start or end of SearchText and any double spaces are ignored</remarks>
    Public Sub AddSearchColumns(Table As CCCDataTable, SearchText As String)
        'Get the user defined search columns
        Dim DataSourceColumns As New List(Of CCCDataColumn)
        Dim DV As CCCDataViewDataSet = Me.DataSet

        DataSourceColumns.AddRange(Table.GetSearchColumns)

        ' When the table defines no search columns, every visible column of the data view is
        ' searched instead.
        If DataSourceColumns.Count = 0 Then
            For Each vc As CCC_DataView_ColumnRow In DV.Columns
                If vc.IsVisible = True Then
                    DataSourceColumns.Add(TryCast(Table.Columns(vc.DataViewColumnName), CCCDataColumn))
                End If
            Next
        End If

        AddSearchColumns(DataSourceColumns, SearchText)
    End Sub


    ''' <summary>
    ''' Adds search columns for the text specified in SearchText to multiple value related columns.
    ''' </summary>
    ''' <param name="Columns">The column to search on</param>
    ''' <param name="SearchText">The text to search on</param>
    ''' <remarks>Any whitespace at the start or end of SearchText and any double spaces are ignored</remarks>
    Public Sub AddSearchColumns(Columns As IEnumerable(Of CCCDataColumn), SearchText As String, Optional RemoveAllSearchExpressions As Boolean = True)
        ' By default earlier search filters are cleared first, so a new search replaces the old
        ' one instead of adding to it.
        If RemoveAllSearchExpressions = True Then
            Me.RemoveAllSearchExpressions()
        End If

        Dim StringColumns As New List(Of CCCDataColumn)
        Dim OtherColumns As New List(Of CCCDataColumn)

        Dim CategoryColumnsFilters As IEnumerable(Of CCC_DataView_FilterExpressionRow) = Me.DataSet.Criteria.GetCriteriaRowsAsFilters

        For Each SingleColumnForSearchColumns As CCCDataColumn In Columns
            Dim doesSearchColumnExistWithCurrentColumn As Boolean = False
            Dim CriteriaExistsFilterExpressionRow As CCC_DataView_FilterExpressionRow = Nothing

            If CategoryColumnsFilters IsNot Nothing Then
                CriteriaExistsFilterExpressionRow = CategoryColumnsFilters.Where(
                                Function(r)
                                    Return String.Equals(r.Expression1, SingleColumnForSearchColumns.ColumnName, StringComparison.OrdinalIgnoreCase)
                                End Function).FirstOrDefault
            End If

            ' A column that already has a criteria filter is not searched.
            If CriteriaExistsFilterExpressionRow IsNot Nothing Then
                doesSearchColumnExistWithCurrentColumn = True
            End If

            If Not doesSearchColumnExistWithCurrentColumn Then
                If SingleColumnForSearchColumns.DataType Is CCCTypeLibrary.StringType Then
                    StringColumns.Add(SingleColumnForSearchColumns)
                Else
                    OtherColumns.Add(SingleColumnForSearchColumns)
                End If
            End If
        Next


        ' Double spaces are collapsed in a single pass, so a run of four spaces still leaves two.
        ' The empty words that Split then gives are skipped for non-string columns.
        SearchText = SearchText.Replace("  ", " ").Trim

        If Len(SearchText) > 0 Then
            Dim eachSearchText As New List(Of String)(SearchText.Split(" "c))
            Dim udmList As New List(Of String)(eachSearchText)

            'For other columns, the value may need to be adjusted for formating...

            For Each SingleColumnForSearchColumns As CCCDataColumn In OtherColumns
                For Each aValue As String In eachSearchText.ToArray
                    aValue = Trim(aValue)
                    If Len(aValue) > 0 AndAlso CCCDataTypeConverter.TryConvert(aValue, SingleColumnForSearchColumns.DataType) IsNot Nothing Then
                        AddRow(LogicAndOr.And, SingleColumnForSearchColumns, FilterOperator.OperatorSearchFor, aValue, False)
                        ' Remove drops only the first matching word, and only once even when
                        ' several columns accept it.
                        udmList.Remove(aValue)
                    End If
                Next
            Next

            Dim workingValueString As String = String.Join(" ", udmList)

            For Each SingleColumnForSearchColumns As CCCDataColumn In StringColumns
                AddRow(LogicAndOr.And, SingleColumnForSearchColumns, FilterOperator.OperatorSearchFor, workingValueString, False)
            Next

            ' With more than one column, the Search For row on the first column passed has its
            ' SearchForFactor raised from 1 to 2. Other factor values are left alone.
            If Columns.Count > 1 Then
                Dim criteriaset As CCC_DataView_FilterExpressionRow = Me.Select().Where(Function(r) r._Operator = FilterOperator.OperatorSearchFor AndAlso String.Equals(r.Expression1, Columns(0).DataSourceColumnInfo.ColumnName, StringComparison.OrdinalIgnoreCase)).FirstOrDefault

                If criteriaset IsNot Nothing Then
                    If criteriaset.SearchForFactor = 1 Then
                        criteriaset.SearchForFactor = 2
                    End If
                End If

            End If
        End If
    End Sub

    Public Sub RemoveAllUserExpressions()
        RemoveAllUserExpressions(True)
    End Sub

    ''' <summary>
    ''' Scope is the main data view's filters when there is one, otherwise every row. With True,
    ''' fixed-filter rows are removed too, even when they are not user editable.
    ''' </summary>
    Public Sub RemoveAllUserExpressions(AlsoRemoveFiltersThatArePartOfFixedFilter As Boolean)
        Dim Filters As IEnumerable(Of CCC_DataView_FilterExpressionRow)

        If DataViewTable IsNot Nothing AndAlso DataViewTable.GetMainDataViewRow IsNot Nothing Then
            Filters = Me.SelectOrdered(DataViewTable.GetMainDataViewRow)
        Else
            Filters = Me
        End If

        Dim SelectExpressions As IEnumerable(Of CCC_DataView_FilterExpressionRow)
        If AlsoRemoveFiltersThatArePartOfFixedFilter Then
            SelectExpressions = Filters.Where(Function(Expression)
                                                  Return Expression.IsUserEditable.GetValueOrDefault OrElse Expression.IsPartOfFixedFilter.GetValueOrDefault
                                              End Function)
        Else
            SelectExpressions = Filters.Where(Function(Expression)
                                                  Return Expression.IsUserEditable.GetValueOrDefault
                                              End Function)
        End If

        RemoveRows(SelectExpressions)
    End Sub

    Public Sub RemoveAllSearchExpressions()
        Dim Filters As IEnumerable(Of CCC_DataView_FilterExpressionRow)

        If DataViewTable IsNot Nothing AndAlso DataViewTable.GetMainDataViewRow IsNot Nothing Then
            Filters = Me.SelectOrdered(DataViewTable.GetMainDataViewRow)
        Else
            Filters = Me
        End If


        Dim SelectExpressions As IEnumerable(Of CCC_DataView_FilterExpressionRow)
        SelectExpressions = Filters.Where(Function(Expression)
                                              Return Expression._Operator = FilterOperator.OperatorSearchFor
                                          End Function)

        RemoveRows(SelectExpressions)
    End Sub

    Public Function GetCountOfSearchExpressions() As Integer
        Dim CountOfSearchCriteria As Integer = 0

        For Each row As CCC_DataView_FilterExpressionRow In Me
            If row._Operator = FilterOperator.OperatorSearchFor Then
                CountOfSearchCriteria += 1
            End If
        Next

        Return CountOfSearchCriteria
    End Function

    Public Sub DeleteAllUserExpressions()
        Dim Filters As IEnumerable(Of CCC_DataView_FilterExpressionRow)

        If DataViewTable IsNot Nothing AndAlso DataViewTable.GetMainDataViewRow IsNot Nothing Then
            Filters = Me.SelectOrdered(DataViewTable.GetMainDataViewRow)
        Else
            Filters = Me
        End If

        Dim SelectExpressions As IEnumerable(Of CCC_DataView_FilterExpressionRow)
        SelectExpressions = Filters.Where(Function(Expression)
                                              Return Expression.IsUserEditable = True
                                          End Function)

        ' Rows are passed to DeleteRows rather than RemoveRows. Fixed-filter rows that are not
        ' user editable are not touched.
        DeleteRows(SelectExpressions)
    End Sub

    Protected Overrides Sub OnRowDeleting(e As DataRowChangeEventArgs)
        MyBase.OnRowDeleting(e)
        Dim CurrentFilter As CCC_DataView_FilterExpressionRow = TryCast(e.Row, CCC_DataView_FilterExpressionRow)

        If CurrentFilter IsNot Nothing Then
            ' Deleting a link row also removes its linked filter, by LinkedFilterDataViewID, from
            ' a data view dataset.
            If CurrentFilter.LinkedFilterDataViewID IsNot Nothing Then
                Dim DataViewID As Guid = CurrentFilter.LinkedFilterDataViewID.Value

                Dim DVDataSet As ICCCDataViewDataSet = TryCast(MyBase.DataSet, ICCCDataViewDataSet)

                If DVDataSet IsNot Nothing Then
                    DVDataSet.RemoveFilter(DataViewID)
                End If
            End If
        End If
    End Sub


    Protected Overrides Sub OnRowDeleted(e As DataRowChangeEventArgs)
        MyBase.OnRowDeleted(e)

    End Sub

    Public Sub RemoveAllNonUserExpressions()
        Dim Filters As IEnumerable(Of CCC_DataView_FilterExpressionRow)

        If DataViewTable IsNot Nothing AndAlso DataViewTable.GetMainDataViewRow IsNot Nothing Then
            Filters = Me.SelectOrdered(DataViewTable.GetMainDataViewRow)
        Else
            Filters = Me
        End If

        Dim SelectExpressions As IEnumerable(Of CCC_DataView_FilterExpressionRow)
        SelectExpressions = Filters.Where(Function(Expression)
                                              ' Search For rows are kept even though they are not
                                              ' user editable.
                                              Return Expression.IsUserEditable.GetValueOrDefault = False AndAlso Expression._Operator.GetValueOrDefault <> FilterOperator.OperatorSearchFor
                                          End Function)

        RemoveRows(SelectExpressions)
    End Sub

    ''' <summary>
    ''' Removes the filter for the given column
    ''' </summary>
    ''' <param name="Column">The column to remove the filter for</param>
    ''' <remarks>Removes only rows that are not user editable and with a null BracketsType</remarks>
    Public Sub RemoveColumnFilter(Column As Data.DataColumn)

        '*** Validate Parameters ********************
        Call CCCCheck.CheckNotNothing(Column, "Column")
        '   ColumnName validated when used
        '*** Perform Actions ********************
        RemoveColumnFilter(Column.ColumnName)
        '*** Optimised Validation *******************
        '   Nothing - completely validated when used
        '*** Return Value ***************************
        '   Nothing to return
    End Sub

    ''' <summary>
    ''' Removes the filter for the given column name
    ''' </summary>
    ''' <param name="ColumnName">The name of the column to remove the filter for</param>
    Public Sub RemoveColumnFilter(ColumnName As String)
        ' Only the non-user-editable filter on the column is found and removed; user-editable
        ' filters on the same column stay.
        Dim ColumnFilterExpression As CCC_DataView_FilterExpressionRow = GetColumnFilter(ColumnName, False)

        If ColumnFilterExpression IsNot Nothing Then
            RemoveRow(ColumnFilterExpression)
        End If
    End Sub

    Private Shared s_SplitOROperatorRegex As Regex = Nothing

    Private Shared ReadOnly Property SplitOROperatorRegex As Regex
        Get
            If s_SplitOROperatorRegex Is Nothing Then
                ' The group in "\s(OR)\s" is capturing, and Regex.Split returns captured text
                ' among the pieces. "A OR B" splits into "A", "OR", "B", which is why callers drop
                ' the "OR" items afterwards. Matching ignores case, so "a or b" splits the same
                ' way.
                s_SplitOROperatorRegex = New Regex("\s(OR)\s", RegexOptions.IgnoreCase)
            End If

            Return s_SplitOROperatorRegex
        End Get
    End Property

    Private Shared Function ExpressionIsNegated(strFilterExpression As String) As Boolean
        ' Only a leading "NOT " with its trailing space counts, after trimming. Callers then strip
        ' exactly those four characters.
        Return Len(strFilterExpression) > 0 AndAlso Trim(strFilterExpression).StartsWith("NOT ", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Given a Filter Expression, removes operators (=, &lt;&gt;, &gt;, &lt;, &lt;=, &gt;=, OR and NOT).
    ''' </summary>
    ''' <param name="Expression">Expression that may contain operators</param>
    Friend Shared Sub RemoveOperatorFromExpression(ByRef Expression As CCC_DataView_FilterExpressionRow)
        Dim blnReturnValueIsNegated As Boolean = ExpressionIsNegated(Expression.Expression2)

        With Expression
            If blnReturnValueIsNegated Then
                .Expression2 = .Expression2.TrimStart.Remove(0, 4).TrimStart
            End If

            ' Two-character operators are tested before one-character ones, so "<=10" becomes Less
            ' Than Or Equals "10" rather than Less Than "=10".
            If Trim(.Expression2).StartsWith("<=", StringComparison.Ordinal) Then
                ' Replace removes every occurrence of the operator text, not only the leading one.
                .Expression2 = .Expression2.Replace("<=", "").TrimStart
                ._Operator = FilterOperator.OperatorLessThanOrEquals
            ElseIf Trim(.Expression2).StartsWith(">=", StringComparison.Ordinal) Then
                .Expression2 = .Expression2.Replace(">=", "").TrimStart
                ._Operator = FilterOperator.OperatorGreaterThanOrEquals
            ElseIf Trim(.Expression2).StartsWith(">", StringComparison.Ordinal) Then
                .Expression2 = .Expression2.Replace(">", "").TrimStart
                ._Operator = FilterOperator.OperatorGreaterThan
            ElseIf Trim(.Expression2).StartsWith("<", StringComparison.Ordinal) Then
                .Expression2 = .Expression2.Replace("<", "").TrimStart
                ._Operator = FilterOperator.OperatorLessThan
            ' A value holding " OR " becomes one list value. "A OR B" gives In List, or Not In
            ' List when the expression began with "NOT ".
            ElseIf .Expression2.IndexOf(" OR ", StringComparison.OrdinalIgnoreCase) >= 0 Then
                Dim ary As String() = SplitOROperatorRegex.Split(.Expression2)
                Dim UDMList As New List(Of String)

                For Each Item As String In ary
                    If Not String.Equals(Item, "OR", StringComparison.OrdinalIgnoreCase) Then UDMList.Add(Item)
                Next

                .Expression2 = CCCStringEscapingLibrary.ConcatenateString(UDMList.ToArray)

                If blnReturnValueIsNegated Then
                    ._Operator = FilterOperator.OperatorNotInList
                Else
                    ._Operator = FilterOperator.OperatorInList
                End If
            ElseIf blnReturnValueIsNegated Then
                ._Operator = FilterOperator.OperatorNotEquals
            End If
        End With
    End Sub


    Public Sub SetPrimaryKeyFilter(Row As Data.DataRow)
        '*** Validate Parameters ********************
        Call CCCCheck.CheckNotNothing(Row, "Row")
        Dim CorrespondingDataTable As CCCDataTable = TryCast(Row.Table, CCCDataTable)
        Call CCCCheck.CheckCondition(CorrespondingDataTable IsNot Nothing, "Row must belong to a CCCDataTable")
        '*** Perform Actions ********************
        Dim RowVersion As DataRowVersion

        'The actual value of the primary key might have been changed.
        'Therefore if their is an original version, we should use that
        'to perform the filter
        If Row.RowState = DataRowState.Deleted OrElse Row.RowState = DataRowState.Modified Then
            RowVersion = DataRowVersion.Original
        Else
            RowVersion = DataRowVersion.Default
        End If

        For Each pkCol As Data.DataColumn In CorrespondingDataTable.PrimaryKey
            ' Key parts flagged here are appended with AddRow, each as a new row. Other key parts
            ' go through SetColumnFilter, which updates an existing filter on the same column.
            If CCCDataTableValidation.GetIsColumnPartOfMultiplePKAndValueIsEmptyString(Row, pkCol, RowVersion) Then
                AddRow(LogicAndOr.And, pkCol, FilterOperator.OperatorEquals, Row(pkCol.ColumnName, RowVersion), False)
            Else
                SetColumnFilter(pkCol, Row(pkCol.ColumnName, RowVersion), FilterOperator.OperatorEquals)
            End If
        Next
    End Sub

    Public Function SetColumnFilter(Column As Data.DataColumn,
                         Value As Object,
                         [Operator] As FilterOperator) As CCC_DataView_FilterExpressionRow
        '*** Validate Parameters ********************
        Call CCCCheck.CheckNotNothing(Column, "Column")
        '   ColumnDataType, Column, Value and Value2 validated in functions below
        '*** Perform Actions ********************
        CheckColumn(Column)
        Dim ac As ICCCAvailableColumn = Nothing
        Dim CCCColumn As CCCDataColumn = TryCast(Column, CCCDataColumn)

        If CCCColumn IsNot Nothing Then
            ac = CCCColumn.GetAvailableColumn
        End If

        Return SetColumnFilter(Column.ColumnName, Column.DataType, Value, [Operator], Guid.Empty, ac)
    End Function

    Public Function SetColumnFilter(Column As Data.DataColumn,
                         Value As Object) As CCC_DataView_FilterExpressionRow
        '*** Validate Parameters ********************
        Call CCCCheck.CheckNotNothing(Column, "Column")
        '   ColumnDataType, Column, Value and Value2 validated in functions below
        '*** Perform Actions ********************
        CheckColumn(Column)
        SetColumnFilter = SetColumnFilter(Column.ColumnName, Column.DataType, Value, FilterOperator.OperatorEquals)

        '*** Optimised Validation *******************
        '   Nothing - completely validated in SetColumnFilter(Column, DataType, Value, OperatorEquals)
        '*** Return Value ***************************
        '   Return the value that was calculated earlier
    End Function


    Public Function SetOrRemoveColumnFilter(Column As System.Data.DataColumn, Value As Object, [Operator] As FilterOperator) As CCC_DataView_FilterExpressionRow

        Dim blnIsValueBlank As Boolean
        ' For list operators, a value is blank when it enumerates no items. A String is itself
        ' enumerable, so "" counts as blank and "abc" as three items.
        If [Operator] = FilterOperator.OperatorNotInList OrElse [Operator] = FilterOperator.OperatorInList Then
            Dim lstList As System.Collections.IEnumerable = TryCast(Value, System.Collections.IEnumerable)
            Dim intCount As Integer = 0
            If lstList IsNot Nothing Then
                For Each vItem In lstList
                    intCount += 1
                Next

                blnIsValueBlank = (intCount = 0)
            Else
                blnIsValueBlank = CCCBlankLibrary.IsBlank(Value)
            End If
        Else
            blnIsValueBlank = CCCBlankLibrary.IsBlank(Value)
        End If

        ' A blank value removes the non-user-editable filter on the column and returns Nothing.
        If blnIsValueBlank Then
            'Remove provides required functionality
            RemoveColumnFilter(Column)
            Return Nothing
        Else
            'Could still be validated by SetColumnFilter
            Return SetColumnFilter(Column, Value, [Operator])
        End If
    End Function

    Public Function SetOrRemoveColumnFilter(Column As System.Data.DataColumn, Value As Object) As CCC_DataView_FilterExpressionRow
        Return SetOrRemoveColumnFilter(Column, Value, FilterOperator.OperatorEquals)
    End Function

    ''' <summary>
    ''' Plain DataColumns are not checked. A CCCDataColumn must come from a table of the same data
    ''' source as the main data view.
    ''' </summary>
    Private Sub CheckColumn(Column As System.Data.DataColumn)
        Dim ccccolumn As CCCDataColumn = TryCast(Column, CCCDataColumn)
        If ccccolumn IsNot Nothing Then
            'Only try to compare if it's a CCCDataColumn
            Call CCCCheck.CheckCondition(ccccolumn.Table.DataSourceID = Me.GetDataSourceID,
                                         "Column '" & Column.ColumnName & "' is not for a table of the same data source as the DataView")
        End If
    End Sub

    Public Function SetColumnFilter(ColumnName As String,
                                ColumnDataType As System.Type,
                                Value As Object,
                                [Operator] As FilterOperator) As CCC_DataView_FilterExpressionRow

        Return SetColumnFilter(ColumnName, ColumnDataType, Value, [Operator], Guid.Empty, Nothing)
    End Function

    ''' <summary>
    ''' Sets the single filter for a column, or updates it in place. It fails while a
    ''' StartBracketBlock "(" is waiting, since the row built here never takes waiting brackets.
    ''' </summary>
    Public Function SetColumnFilter(ColumnName As String,
                                    ColumnDataType As System.Type,
                                    Value As Object,
                                    [Operator] As FilterOperator,
                                    ParentFilterID As Guid,
                                    OptionalAvailableColumn As ICCCAvailableColumn) As CCC_DataView_FilterExpressionRow

        '*** Validate Parameters ********************
        '   Compare must be within range
        '   Value must be within range
        '*** Perform Actions ********************

        Call CCCCheck.CheckCondition(Len(m_StartBrackets) = 0, "SetColumnFilter cannot be used in conjunction with StartBracketBlock")

        Dim IsUserEditable As Boolean = Me.DataSet IsNot Nothing AndAlso Me.DataSet.IsUserEditableDefaultValue

        ' With AutoBlankFilters on, a blank string value turns = into Is Blank and Not = into Is
        ' Not Blank. Other operators and non-string columns are left unchanged.
        If Me.AutoBlankFilters AndAlso ColumnDataType Is GetType(String) AndAlso CCCBlankLibrary.IsBlank(Value) Then
            If [Operator] = FilterOperator.OperatorEquals Then
                [Operator] = FilterOperator.OperatorIsBlank
            ElseIf [Operator] = FilterOperator.OperatorNotEquals Then
                [Operator] = FilterOperator.OperatorNotIsBlank
            End If
        End If

        Dim sqlWriter As CCCSQLLanguageWriter = CCCSQLLanguageWriter.CreateSQLWriterForADONET
        Dim ExpressionText As String
        Dim AvailCol As ICCCAvailableColumn = OptionalAvailableColumn

        If AvailCol Is Nothing Then
            AvailCol = Me.DataSet.FindAvailableColumnInfo(ColumnName)
        End If

        ' The column's code data type is used only when no data type was passed in.
        If AvailCol IsNot Nothing AndAlso ColumnDataType Is Nothing Then
            ColumnDataType = CCCFieldLibrary.FENSALIXConvertDataTypeFromString(AvailCol.CodeDataType)
        End If


        ' Without any data type, the value is converted to a string as it is, with no formatting.
        If ColumnDataType IsNot Nothing Then
            ExpressionText = sqlWriter.SQLLanguageFormatter.FormatFilterValue(ColumnDataType, Value, [Operator], False, AvailCol, False)
        Else
            ExpressionText = CCCDataTypeConverter.Convert(Of String)(Value)
        End If


        ' An existing filter is matched by column name and the same IsUserEditable value. Only its
        ' value and operator change; its order, And/Or and brackets stay.
        Dim ColumnFilterExpression As CCC_DataView_FilterExpressionRow = GetColumnFilter(ColumnName, IsUserEditable)

        If ColumnFilterExpression Is Nothing Then
            Dim ExpressionRow As CCC_DataView_FilterExpressionRow = NewRow(LogicAndOr.And,
                                                   ColumnName, [Operator],
                                                   ExpressionText,
                                                   ColumnType.HardCodedValue,
                                                   IsUserEditable)

            ' -1 puts the new row ahead of every other filter in its IsUserEditable group in
            ' SelectOrdered, and marks it for SelectFiltersSystemAndNotInBrackets. The row is also
            ' inserted at position 0 of Rows.
            ExpressionRow.ExpressionOrder = CShort(-1)
            Me.Rows.InsertAt(ExpressionRow, 0)
            If ParentFilterID <> Guid.Empty Then
                LinkFilters(ParentFilterID, ExpressionRow.DataViewFilterExpressionID.Value)
            End If

            Return ExpressionRow
        Else
            ColumnFilterExpression.Expression2 = ExpressionText
            ColumnFilterExpression._Operator = [Operator]
            Return ColumnFilterExpression
        End If

    End Function

    ''' <summary>
    ''' Matches the column name and IsUserEditable exactly, limited to the main data view when there
    ''' is one. The first match in table order wins.
    ''' </summary>
    Public Function GetColumnFilter(ColumnName As String, IsUserEditable As Boolean) As CCC_DataView_FilterExpressionRow
        Dim oVDVID = MainDataViewID
        Dim ColFilterExpResults As IEnumerable(Of CCC_DataView_FilterExpressionRow)
        If oVDVID IsNot Nothing Then
            ColFilterExpResults = Me.Where(Function(Expression)
                                               Return Expression.Expression1 = ColumnName AndAlso
               Expression.IsUserEditable = IsUserEditable AndAlso
               Expression.DataViewID = oVDVID.Value

                                           End Function)
        Else
            ColFilterExpResults = Me.Where(Function(Expression)
                                               Return Expression.Expression1 = ColumnName AndAlso
               Expression.IsUserEditable = IsUserEditable
                                           End Function)

        End If

        If ColFilterExpResults.Count = 0 Then
            Return Nothing
        Else
            Return ColFilterExpResults.First
        End If

    End Function

    ''' <summary>
    ''' Ordering a nullable Boolean puts Nothing first, then False, then True, so rows with
    ''' IsUserEditable False come before user-editable rows. ExpressionOrder then orders each group,
    ''' and the -1 rows from SetColumnFilter come first within theirs.
    ''' </summary>
    Public Function SelectOrdered() As IEnumerable(Of CCC_DataView_FilterExpressionRow)

        '*** Validate Parameters ********************
        '   Nothing to validate
        '*** Perform Actions ********************
        'This could still return a DBNull for DefaultViewID
        '   User editable filters are before non user editable filters
        '   All filters lower on the list are after higher filters

        Return Me.OrderBy(Function(filterExpression) filterExpression.IsUserEditable).
                ThenBy(Function(filterExpression) filterExpression.ExpressionOrder)

    End Function

    ''' <summary>
    ''' Only rows with IsUserEditable True pass the Where, so the OrderBy on it changes nothing and
    ''' ExpressionOrder alone decides the order.
    ''' </summary>
    Public Function SelectOrderedUserEditable(DataViewID As Guid) As IEnumerable(Of CCC_DataView_FilterExpressionRow)
        Return Me.Where(Function(filterExpression) filterExpression.DataViewID = DataViewID AndAlso filterExpression.IsUserEditable = True).
                OrderBy(Function(filterExpression) filterExpression.IsUserEditable).
                ThenBy(Function(filterExpression) filterExpression.ExpressionOrder)
    End Function


    Public Function SelectOrdered(DataViewID As Guid) As IEnumerable(Of CCC_DataView_FilterExpressionRow)

        '*** Validate Parameters ********************
        '   DataViewID valiated when used
        '*** Perform Actions ********************
        'This could still return a DBNull for DefaultViewID
        '   User editable filters are before non user editable filters
        '   All filters lower on the list are after higher filters

        Return Me.Where(Function(filterExpression) filterExpression.DataViewID = DataViewID).
            OrderBy(Function(filterExpression) filterExpression.IsUserEditable).
            ThenBy(Function(filterExpression) filterExpression.ExpressionOrder)
    End Function

    Public Function SelectOrdered(DataViewRow As CCC_DataViewRow) As IEnumerable(Of CCC_DataView_FilterExpressionRow)
        '*** Validate Parameters ********************
        Call CCCCheck.CheckNotNothing(DataViewRow, "DataViewRow")
        '   DataViewRow is validated when it is used
        SelectOrdered = SelectOrdered(DataViewRow.DataViewID.GetValueOrDefault)
        '*** Optimised Validation *******************
        '   Validated via SelectOrdered(CCCGuid) above
        '*** Return Value ***************************
        '   Returned above via SelectOrdered(CCCGuid) above
    End Function

    ''' <summary>
    ''' Rows with ExpressionOrder -1 are those SetColumnFilter inserted;
    ''' SelectFiltersSystemAndInBrackets returns the other system rows. Ties are broken by column
    ''' name.
    ''' </summary>
    Public Function SelectFiltersSystemAndNotInBrackets() As IEnumerable(Of CCC_DataView_FilterExpressionRow)
        Dim mainDataViewIDValue As Guid = Me.DataSet.GetMainDataViewRow.DataViewID.GetValueOrDefault
        Return Me.Select.Where(Function(r) r.DataViewID = mainDataViewIDValue AndAlso
                           r.IsUserEditable = False AndAlso
                           r.ExpressionOrder = -1) _
                           .OrderBy(Function(r) r.ExpressionOrder).
                           ThenBy(Function(r) r.Expression1)

    End Function

    Public Function SelectFiltersSystemAndInBrackets() As IEnumerable(Of CCC_DataView_FilterExpressionRow)
        Dim mainDataViewIDValue As Guid = Me.DataSet.GetMainDataViewRow.DataViewID.GetValueOrDefault
        Return Me.Select.Where(Function(r) r.DataViewID = mainDataViewIDValue AndAlso
                           r.IsUserEditable = False AndAlso
                           r.ExpressionOrder <> -1) _
                           .OrderBy(Function(r) r.ExpressionOrder).
                           ThenBy(Function(r) r.Expression1)
    End Function

    ''' <summary>
    ''' Selects the filter expression rows ordered.  User Editable column is
    ''' sorted first and the the Expression order.
    ''' </summary>
    ''' <param name="DataViewID">The DataViewID to search on</param>
    ''' <returns>This function returns the ordered filter expression rows</returns>
    ''' <remarks>Should only be used for special cases of the DataView/Criteria.  Typically developers should use DataView.Criteria.SelectOrdered instead</remarks>
    <Obsolete("Please don't use the filter overload it's very slow")>
    Public Function SelectOrdered(DataViewID As Guid, filter As String) As IEnumerable(Of CCC_DataView_FilterExpressionRow)
        '*** Validate Parameters ********************
        '   DataViewID validated when used
        '*** Perform Actions *****************

        'We should respect the filter
        If Len(filter) = 0 Then
            'This could still return a DBNull for DefaultViewID
            '   User editable filters are before non user editable filters
            '   All filters lower on the list are after higher filters
            SelectOrdered = SelectOrdered(DataViewID)
        Else
            ' The string filter goes through DataTable.Select, sorted by IsUserEditable then
            ' ExpressionOrder, and the DataViewID match is applied afterwards in memory.
            Dim ret As CCC_DataView_FilterExpressionRow() = SelectOrdered(filter)

            If ret.Length = 0 Then
                SelectOrdered = ret
            Else
                ' The list is only created on the first match; with no match an empty array is
                ' returned.
                Dim lstFilterExpressions As New Lazy(Of List(Of CCC_DataView_FilterExpressionRow))

                For Each expressionRow As CCC_DataView_FilterExpressionRow In ret
                    If expressionRow.DataViewID = DataViewID Then
                        lstFilterExpressions.Value.Add(expressionRow)
                    End If
                Next

                If lstFilterExpressions.IsValueCreated Then
                    SelectOrdered = lstFilterExpressions.Value.ToArray()
                Else
                    SelectOrdered = New CCC_DataView_FilterExpressionRow() {}
                End If
            End If

        End If
        '*** Optimised Validation *******************
        '   Nothing - completely validated via SelectOrdered(CCCGuid) above
        '*** Return Value ***************************
        '   Return the value calculated above
    End Function

    ''' <summary>
    ''' Selects the filter expression rows ordered.  User Editable column is
    ''' sorted first and the the Expression order.
    ''' </summary>
    ''' <param name="DataViewRow">The DataViewRow to search on</param>
    ''' <returns>This function returns the ordered filter expression rows</returns>
    ''' <remarks>Should only be used for special cases of the DataView/Criteria.  Typically developers should use DataView.Criteria.SelectOrdered instead</remarks>
    <Obsolete("Please don't use the filter overload it's very slow")>
    Public Function SelectOrdered(DataViewRow As CCC_DataViewRow, filter As String) As IEnumerable(Of CCC_DataView_FilterExpressionRow)
        '*** Validate Parameters ********************
        Call CCCCheck.CheckNotNothing(DataViewRow, "DataViewRow")
        '   DataViewRow is validated when it is used
        '*** Perform Actions *****************
        SelectOrdered = SelectOrdered(DataViewRow.DataViewID.GetValueOrDefault, filter)
        '*** Optimised Validation ********************
        '   Nothing - completely validated via SelectOrdered(CCCGuid) above
        '*** Return Value ****************************
        'Return the value calculated above by SelectOrdered(CCCGuid)
    End Function

    ''' <summary>
    ''' Selects the filter expression rows ordered.  User Editable column is
    ''' sorted first and the the Expression order.
    ''' </summary>
    ''' <param name="filter">The filter to use to find the rows</param>
    ''' <returns>This function returns the ordered filter expression rows</returns>
    ''' <remarks>Should only be used for special cases of the DataView/Criteria.  Typically developers should use DataView.Criteria.SelectOrdered instead</remarks>
    <Obsolete("Please don't use the filter overload it's very slow")>
    Public Function SelectOrdered(filter As String) As CCC_DataView_FilterExpressionRow()
        '*** Validate Parameters ********************
        '   Nothing to validate
        '*** Perform Actions ********************
        SelectOrdered = Me.Select(filter, Me.IsUserEditableColumn.ColumnName & " ASC, " & Me.ExpressionOrderColumn.ColumnName)
        '*** Optimised Validation *******************
        '   Nothing - completely validated via Select(CCCFilterExpressionRowFilter, CCCFilterExpressionRowSort) above
        '*** Return Value ***************************
        '   Nothing - returned above by Select(CCCFilterExpressionRowFilter, CCCFilterExpressionRowSort)
    End Function

    ''' <summary>
    ''' Walks the rows in the order given, counting each "(" as +1 and each ")" as -1. Example:
    ''' "((", ")", ")" runs 2, 1, 0 and passes; ")", "(" runs -1, 0 and reports the first row. Every
    ''' row at which the running count is below zero adds its own rule, and a non-zero total at the
    ''' end adds one more.
    ''' </summary>
    Friend Shared Function ValidateBrackets(rows As IEnumerable(Of CCC_DataView_FilterExpressionRow)) As CCCBrokenRulesList
        '*** Validate Parameters ********************
        '   Nothing to validate
        '*** Perform Actions ********************
        ValidateBrackets = New CCCBrokenRulesList()
        Dim intRunningTotalOfBrackets As Integer

        Dim f As CCC_DataView_FilterExpressionRow
        Dim i As Integer = 0

        For Each f In rows
            ' i is the 1-based position of the row in the given sequence, not its ExpressionOrder.
            i += 1
            intRunningTotalOfBrackets += Len(f.StartBrackets)
            intRunningTotalOfBrackets -= Len(f.EndBrackets)

            If intRunningTotalOfBrackets < 0 Then
                ValidateBrackets.Add("Running count of open brackets in Filter Expression " & i.ToString & " is " & intRunningTotalOfBrackets & " (This count shouldn't ever be -ve. i.e. Brackets must be opened before they are closed.)", EnforcementLevel.StrictEnforcement)
            End If
        Next

        If intRunningTotalOfBrackets <> 0 Then
            ValidateBrackets.Add("Total count of open brackets in the Filter Expressions is " & intRunningTotalOfBrackets & " (The total count should always be 0. i.e. Every bracket that is opened must also be closed later on.)", EnforcementLevel.StrictEnforcement)
        End If

        '*** Optimisied Validation *******************
        '   Nothing - validated in calculating of the return value
        '*** Return Value ***************************
        '   Return the value calculated above
    End Function

    ''' <summary>
    ''' Appends the waiting brackets and clears them, so each StartBracketBlock "(" lands on exactly
    ''' one row. A row that already has brackets keeps them and gets the waiting ones after them: a
    ''' copied "(" plus a waiting "(" gives "((".
    ''' </summary>
    Private Sub AddBracketsToFilter(row As CCC_DataView_FilterExpressionRow)
        ' Only Nothing is turned into an empty string; an existing value is kept so the waiting
        ' brackets can be appended to it.
        If (Len(row.StartBrackets) = 0) AndAlso row.StartBrackets Is Nothing Then
            row.StartBrackets = ""
        End If

        row.StartBrackets &= m_StartBrackets
        m_StartBrackets = ""

        If (Len(row.EndBrackets) = 0) AndAlso row.EndBrackets Is Nothing Then
            row.EndBrackets = ""
        End If

        row.EndBrackets &= m_EndBrackets
        m_EndBrackets = ""
    End Sub

    ''' <summary>
    ''' Gets the count of start brackets in the filter expressions.
    ''' </summary>
    ''' <returns>This function returns the count of start brackets</returns>
    Public Function GetCountOfStartBrackets() As Integer
        Dim row As CCC_DataView_FilterExpressionRow

        For Each row In Me
            GetCountOfStartBrackets += Len(row.StartBrackets)
        Next

        ' Waiting brackets that are not yet on a row are counted too, which is what allows
        ' EndBracketBlock to cancel an empty block.
        GetCountOfStartBrackets += Len(m_StartBrackets)
    End Function

    ''' <summary>
    ''' Gets the count of end brackets in the filter expressions.
    ''' </summary>
    ''' <returns>This function returns the count of end brackets</returns>
    Public Function GetCountOfEndBrackets() As Integer
        ' Closing brackets never wait between calls, so only the rows are counted.
        Dim row As CCC_DataView_FilterExpressionRow

        For Each row In Me
            GetCountOfEndBrackets += Len(row.EndBrackets)
        Next

    End Function

    ''' <summary>
    ''' Starts a bracket block in the filters.
    ''' </summary>
    ''' <remarks>
    ''' This signifies that the next filter added (or the next "filter block" added) should have
    ''' brackets around it.  In other words, the next filters added will be grouped together
    ''' and separated by brackets
    ''' </remarks>
    Public Sub StartBracketBlock()
        m_StartBrackets &= "("
    End Sub

    ''' <summary>
    ''' Ends a bracket block in the filters.
    ''' </summary>
    ''' <remarks>
    ''' This signifies that the last filter added (or the last "filter block" added) should have
    ''' ending brackets after it.  In other words, the last filter(s) added will be grouped together
    ''' and separated by brackets.  There needs to be at least one filter to end a bracket block after.
    ''' If there is no filters then the starting brackets last added are removed.
    ''' </remarks>
    Public Sub EndBracketBlock()
        ' The check counts waiting opening brackets as well as those already on rows. That lets a
        ' block be closed even before any row has taken its "(".
        CCCCheck.CheckCondition(Me.GetCountOfStartBrackets > Me.GetCountOfEndBrackets, "Cannot add an more End Brackets than Start Brackets.")

        ' A "(" still waiting means no row was added since the block started. Dropping it cancels
        ' the empty block instead of writing a ")" onto a row with no matching "(".
        If Len(m_StartBrackets) > 0 Then
            m_StartBrackets = m_StartBrackets.Substring(0, Len(m_StartBrackets) - 1)
        Else
            ' The ")" goes onto the last row by position in Rows, not necessarily the row with the
            ' highest ExpressionOrder. SetColumnFilter, for example, inserts its rows at position
            ' 0.
            m_EndBrackets &= ")"
            AddBracketsToFilter(Me.Item(Me.Count - 1))
        End If
    End Sub

#Region "Overrides for methods that rely on the DataDictionary"
    Public Overrides Sub DefaultValuesFromMetaData(Row As CCCDataRow)
        '*** No Actions ************************
        'We don't need any default values from meta data because this can vary depending
        'on the type of column this filter is being added for (e.g. List, Report, DB datatype)
    End Sub


    Public Overrides Sub SetLinkedColumns(Row As CCCDataRow, ColumnsAlreadyLoaded() As CCCDataColumn, LinkedColumnsNeeded() As CCCDataColumn)
        '*** No Actions ************************
        'No linked columns exist for this table (it is new and anyway no views or forms are built from this table).
    End Sub

    Public Overrides Function PerformTableDataDrivenValidation() As CCCBrokenRulesList
        'Nothing to do.  The save happens on the server in the service layer using 
        'The data it has relevant to the datasource/datasource field at the time of the save.
        Return Nothing
    End Function

    Public Overrides Function GetRowCountForDataTableChanges(recordStates As DataViewRowState) As Integer
        'Ignore the row if this is called from the reportwizard. This makes sure that save to server code doesn't try to save
        'in tables that are temporary in nature.
        If TypeOf MyBase.DataSet() Is CCCReportDataSet Then
            Return 0
        Else
            Return MyBase.GetRowCountForDataTableChanges(recordStates)
        End If
    End Function

#End Region

#Region "Grid Right Clicks On Particular Columns"
    ''' <summary>
    ''' When the user's own filters on the main view number more than one and any of them uses Or,
    ''' the whole set is wrapped in one pair of brackets. A filter added after it with And then
    ''' applies to all of them. Example: A Or B, then a right-click on C, gives (A Or B) And C. Each
    ''' call adds another pair.
    ''' </summary>
    Public Sub AddBracketsForRightClickFilter()
        If Me.DataSet IsNot Nothing Then
            Dim filtersUserOwned As CCC_DataView_FilterExpressionRow() = Me.SelectOrderedUserEditable(Me.DataSet.GetMainDataViewRow.DataViewID.GetValueOrDefault).ToArray()

            If filtersUserOwned IsNot Nothing AndAlso filtersUserOwned.Length > 1 Then
                Dim bitFilterIsOR As Boolean = False

                'check is any filter has an OR in it? If it does, we need to place brackets in.

                For Each filterExpression As CCC_DataView_FilterExpressionRow In filtersUserOwned
                    If filterExpression.ExpressionAndOr = LogicAndOr.Or Then
                        bitFilterIsOR = True
                        Exit For
                    End If
                Next

                If bitFilterIsOR Then
                    'add a set of drops in. 1 starting drop on the first highlited one, and a ending bracket on the last.
                    filtersUserOwned(0).StartBrackets += "("
                    filtersUserOwned(filtersUserOwned.Length - 1).EndBrackets += ")"
                End If
            End If
        End If
    End Sub


    Public Sub AddFilterExpressionForGridRightClickFilter(strColumnName As String, strFilterExpression As String, blnClearCurrentFilters As Boolean)
        'Add new filters
        Dim blnSuppressBlanks As Boolean = Me.AutoBlankFilters

        ' AutoBlankFilters is forced on for the whole call, so a blank cell value becomes Is
        ' Blank. It is restored in Finally even when validation throws.
        Me.AutoBlankFilters = True
        Try
            If blnClearCurrentFilters Then
                ' False keeps the fixed-filter rows when the user's filters are cleared.
                Me.RemoveAllUserExpressions(False)
            End If

            AddBracketsForRightClickFilter()

            Dim frFilterrows As CCC_DataView_FilterExpressionRow() = FindRowsToAddAsFilters(strColumnName, strFilterExpression)

            If frFilterrows IsNot Nothing AndAlso frFilterrows.Length > 0 Then
                ' Every row is validated before any is added, so an invalid expression adds
                ' nothing and throws CCCDataValidationException carrying all the rules.
                Dim lstValidationRules As New CCCBrokenRulesList()
                For Each row In frFilterrows
                    lstValidationRules.AppendRules(ValidateRow(row))
                Next
                If lstValidationRules.IsAllValid Then
                    For Each row In frFilterrows
                        AddRow(row)

                    Next
                Else
                    Throw New CCCDataValidationException("The filter you attempted to apply was not valid", lstValidationRules, Nothing)
                End If
            End If
        Finally
            Me.AutoBlankFilters = blnSuppressBlanks
        End Try
    End Sub
    ''' <summary>
    ''' Determines if an expression case (OR, Between) needs to be adjusted to deal with the grid limitations
    ''' </summary>
    ''' <param name="strFilterExpression">Expression to determine if it needs to be adjusted</param>
    Private Shared Function FindExpressionOperatorModifier(strFilterExpression As String) As ModifierTypeEnum
        ' OR is checked before BETWEEN, so an expression holding both is handled as an OR list.
        ' BETWEEN counts at the start or with spaces on both sides, ignoring case.
        If strFilterExpression.IndexOf(" OR ", StringComparison.OrdinalIgnoreCase) >= 0 Then
            Return ModifierTypeEnum.ModifierOR
        ElseIf strFilterExpression.IndexOf(" BETWEEN ", StringComparison.OrdinalIgnoreCase) >= 0 _
            OrElse strFilterExpression.IndexOf("BETWEEN ", StringComparison.OrdinalIgnoreCase) = 0 Then
            Return ModifierTypeEnum.ModifierBETWEEN
        Else
            Return ModifierTypeEnum.NoModifier
        End If
    End Function


    'Returns the value of the row or row to add from this filter
    Private Function FindRowsToAddAsFilters(strColumnName As String, strFilterExpression As String) As CCC_DataView_FilterExpressionRow()
        ' The caller's auto-update setting is saved here and restored in Finally. OR and BETWEEN
        ' build their rows with auto-update off, while the plain case turns it on.
        Dim blnSuppressUpdates As Boolean = Me.AllowAutoUpdateColumns

        Try
            Dim ModifierType As ModifierTypeEnum = FindExpressionOperatorModifier(strFilterExpression)
            ' Wildcards are looked for in the whole expression before it is split, with "_"
            ' included.
            Dim blnIsWildCardSearch As Boolean = Len(strFilterExpression) <> 0 AndAlso
                                                 strFilterExpression.IndexOfAny({"*"c, "%"c, "?"c, "_"c}) >= 0

            Select Case ModifierType
                Case ModifierTypeEnum.ModifierOR
                    Me.AllowAutoUpdateColumns = False

                    'The accursed OR's.  How these are handled largely depends on how the user has changed the individual filters.
                    Dim blnFirstOperatorIsNegated As Boolean = Me.ExpressionIsNegated(strFilterExpression)

                    If blnFirstOperatorIsNegated Then
                        strFilterExpression = strFilterExpression.TrimStart.Remove(0, 4).TrimStart
                    End If

                    Dim ary As String() = SplitOROperatorRegex.Split(strFilterExpression)

                    'If we have a wildcard inside the OR expression then we have to treat everything as a separate expression
                    'else does not work correctly.
                    If blnIsWildCardSearch Then
                        Dim lstRows As New List(Of CCC_DataView_FilterExpressionRow)
                        Dim intNextExpressionLogic As LogicAndOr = LogicAndOr.And
                        Dim currentOperator As FilterOperator = FilterOperator.OperatorLike

                        If blnFirstOperatorIsNegated Then
                            currentOperator = FilterOperator.OperatorNotLike
                        End If

                        For Each Item As String In ary
                            If Not String.Equals(Item, "OR", StringComparison.OrdinalIgnoreCase) Then
                                Dim frRow As CCC_DataView_FilterExpressionRow = Me.NewRow(intNextExpressionLogic, strColumnName, currentOperator, Item, ColumnType.HardCodedValue, True)

                                If Not blnFirstOperatorIsNegated Then intNextExpressionLogic = LogicAndOr.Or
                                lstRows.Add(frRow)
                            End If
                        Next

                        ' More than one row is wrapped in one pair of brackets, so the chain stays
                        ' apart from the other filters.
                        If lstRows.Count > 1 Then
                            lstRows(0).StartBrackets += "("
                            lstRows(lstRows.Count - 1).EndBrackets += ")"
                        End If

                        Return lstRows.ToArray()
                    Else
                        Dim UDMList As New List(Of String)
                        ' Without wildcards, the OR values become a single In List or Not In List
                        ' row.
                        Dim WorkingFilterExpression As CCC_DataView_FilterExpressionRow = Me.NewRow(LogicAndOr.And, strColumnName, FilterOperator.OperatorEquals, strFilterExpression, ColumnType.HardCodedValue, True)

                        For Each Item As String In ary
                            If Not String.Equals(Item, "OR", StringComparison.OrdinalIgnoreCase) Then UDMList.Add(Item)
                        Next

                        WorkingFilterExpression.Expression2 = CCCStringEscapingLibrary.ConcatenateString(UDMList.ToArray)
                        If blnFirstOperatorIsNegated Then
                            WorkingFilterExpression._Operator = FilterOperator.OperatorNotInList
                        Else
                            WorkingFilterExpression._Operator = FilterOperator.OperatorInList
                        End If

                        Return New CCC_DataView_FilterExpressionRow() {WorkingFilterExpression}
                    End If

                Case ModifierTypeEnum.ModifierBETWEEN
                    Me.AllowAutoUpdateColumns = False

                    Dim blnBetweenOperatorIsNegated As Boolean = Me.ExpressionIsNegated(strFilterExpression)

                    If blnBetweenOperatorIsNegated Then
                        strFilterExpression = strFilterExpression.TrimStart.Remove(0, 4).TrimStart
                    End If

                    Dim intBetweenOperatorLocation As Integer = strFilterExpression.IndexOf("BETWEEN ", StringComparison.OrdinalIgnoreCase)

                    Call CCCCheck.CheckCondition(intBetweenOperatorLocation >= 0, "intBetweenOperatorLocation must be at least 0")
                    ' Example: "BETWEEN 1 AND 10" leaves "1 AND 10". The text before " AND " is
                    ' the lower bound, and the text five characters after its start is the upper
                    ' bound.
                    strFilterExpression = Trim(strFilterExpression.Remove(intBetweenOperatorLocation, Len("BETWEEN")))

                    Dim intANDOperatorLocation As Integer = strFilterExpression.IndexOf(" AND ", StringComparison.OrdinalIgnoreCase)

                    ' When " AND " is missing or at position 0, Nothing is returned, and the
                    ' caller adds nothing.
                    If intANDOperatorLocation > 0 Then
                        Dim value1 As String = strFilterExpression.Substring(0, intANDOperatorLocation)
                        Dim value2 As String = strFilterExpression.Substring(intANDOperatorLocation + 5)
                        Dim filter1 As CCC_DataView_FilterExpressionRow
                        Dim filter2 As CCC_DataView_FilterExpressionRow

                        ' NOT BETWEEN becomes (< low Or > high), and BETWEEN becomes (>= low And
                        ' <= high), with both bounds inclusive.
                        If blnBetweenOperatorIsNegated Then
                            filter1 = Me.NewRow(LogicAndOr.And, strColumnName, FilterOperator.OperatorLessThan, value1, ColumnType.HardCodedValue, True)
                            filter2 = Me.NewRow(LogicAndOr.Or, strColumnName, FilterOperator.OperatorGreaterThan, value2, ColumnType.HardCodedValue, True)
                        Else
                            filter1 = Me.NewRow(LogicAndOr.And, strColumnName, FilterOperator.OperatorGreaterThanOrEquals, value1, ColumnType.HardCodedValue, True)
                            filter2 = Me.NewRow(LogicAndOr.And, strColumnName, FilterOperator.OperatorLessThanOrEquals, value2, ColumnType.HardCodedValue, True)
                        End If

                        filter1.StartBrackets &= "("
                        filter2.EndBrackets &= ")"

                        Return New CCC_DataView_FilterExpressionRow() {filter1, filter2}
                    Else
                        Return Nothing 'typically we are here because the column is 'criteria' for a report columm that returns no rows
                    End If

                Case Else
                    Me.AllowAutoUpdateColumns = True

                    Dim frColFilter As CCC_DataView_FilterExpressionRow = Me.NewRow(LogicAndOr.And, strColumnName, FilterOperator.OperatorEquals, strFilterExpression, ColumnType.HardCodedValue, True)

                    'Either their is an OR, >, < or NOT in the normal expression
                    Dim blnExpressionHasOperators As Boolean = Len(strFilterExpression) > 0 AndAlso
                       (strFilterExpression.IndexOfAny({"<"c, ">"c}) >= 0 OrElse strFilterExpression.IndexOf("NOT ", StringComparison.OrdinalIgnoreCase) >= 0 OrElse strFilterExpression.IndexOf(" OR ", StringComparison.OrdinalIgnoreCase) >= 0)

                    'GOV-3487/SUP-1126 Negated <= and other operators on the grid rt clicks
                    If Me.ExpressionIsNegated(strFilterExpression) AndAlso frColFilter._Operator = FilterOperator.OperatorLike Then
                        Me.RemoveOperatorFromExpression(frColFilter)
                        frColFilter._Operator = FilterOperator.OperatorNotLike
                    ElseIf blnExpressionHasOperators Then
                        ' Values with "<", ">", "NOT " anywhere, or " OR " have the operator text
                        ' stripped and turned into the filter operator.
                        Me.RemoveOperatorFromExpression(frColFilter)
                    End If

                    Return New CCC_DataView_FilterExpressionRow() {frColFilter}
            End Select
        Finally
            Me.AllowAutoUpdateColumns = blnSuppressUpdates
        End Try
    End Function

    Private Enum ModifierTypeEnum As Integer
        ModifierOR = 0
        ModifierBETWEEN = 1
        NoModifier = 2
    End Enum

#End Region


    ''' <summary>
    ''' Imports the filter rows given into the DataView.
    ''' </summary>
    ''' <param name="rows">The filter expressions to import</param>
    Public Sub ImportFilterRows(rows As IEnumerable(Of CCC_DataView_FilterExpressionRow), UseBracketsToSeparateFilters As Boolean, GenerateNewPKValues As Boolean, ImportAsFixedSystemFilter As Boolean)
        Me.ImportFilterRows(rows, UseBracketsToSeparateFilters, GenerateNewPKValues, ImportAsFixedSystemFilter, Nothing)
    End Sub


End Class
