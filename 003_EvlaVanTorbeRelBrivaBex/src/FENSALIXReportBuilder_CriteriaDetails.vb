' Provides a Windows Forms details form for one report criteria expression row. The form sets
' which columns the criterion filters on (report, data source or custom), how its values are
' looked up (default, data source or value list), the selection-count limits, a links grid, and a
' default value that is either picked or written as an expression. InitialiseFormForDataRow loads
' the original report's user views and sets the column radio buttons from the row's filter target.
' It then builds the column combo and the dependent options. The change handlers re-run those same
' setup steps, but only once the form is created and not initialising. The two pick buttons
' validate under an "IgnoreDefaultValue" execution context, store changes and open child forms,
' and OnChildFormClosed writes the expression editor's result back to the row.
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' The generic base binds the form to a criteria expression row and the report dataset, and
''' supplies the DataRow and DataSet members used throughout.
''' </summary>
Public Class FENSALIXReportBuilder_CriteriaDetails
    Inherits CCCbaseDetailsForm(Of VallaDor.CCC_DataView_CriteriaExpressionRow, FENSALIXReportDataSet)

    ''' <summary>
    ''' Filled by InitialiseFormForDataRow from the original report's criteria setup. It is Nothing
    ''' before that, which is why several methods test it first.
    ''' </summary>
    Private m_UserViews As FENSALIXReportUserViews
    ''' <summary>
    ''' The most original report dataset. GetAvailableColumns uses it as the source of the column
    ''' lists for the report and data-source targets.
    ''' </summary>
    Private m_OriginalReport As FENSALIXReportDataSet
#Region " Constructors "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        optCriteriaTypeDefault.OptionValue = 0
        optDataSourceLookup.OptionValue = 1
        optValueListLookup.OptionValue = 2
        FensalixAvailableColumnComboNew1.ShowAllColumnsByDefault = True
    End Sub

#End Region

#Region " Properties "
    ''' <summary>
    ''' Returns Nothing until InitialiseFormForDataRow has run; ValidateForm checks for that before
    ''' asking it for the criteria column.
    ''' </summary>
    Public ReadOnly Property UserViews As FENSALIXReportUserViews
        Get
            Return m_UserViews
        End Get
    End Property
#End Region
    ''' <summary>
    ''' Copies the column-source radio choice onto the row. Report uses the report's own data view
    ''' and report ID, while DataSource and Custom both use the data source's data view and clear
    ''' the report ID. If no radio button is checked, the row is left unchanged.
    ''' </summary>
    Protected Overridable Sub SetGetCriteriaTypeFromFields()
        Dim DataSourceDataViewRow = DataSet.FindDataViewRowForReportDataSource()
        Dim ReportDataViewRow = DataSet.FindDataViewRowForReport()
        ' Only the Report branch uses this ID.
        Dim ReportIDofCriteriaToUse = DataSet.ReportRow.ReportID

        If optColumnsReport.Checked Then

            DataRow.DataViewID = ReportDataViewRow.DataViewID
            DataRow.DataViewReportID = ReportIDofCriteriaToUse
            DataRow.CriteriaFilterTarget = VallaDor.CriteriaFilterTarget.Report
        ElseIf optColumnsDataSource.Checked Then

            DataRow.DataViewID = DataSourceDataViewRow.DataViewID
            DataRow.DataViewReportID = Nothing
            DataRow.CriteriaFilterTarget = VallaDor.CriteriaFilterTarget.DataSource
        ElseIf optColumnsCustom.Checked Then

            DataRow.DataViewID = DataSourceDataViewRow.DataViewID
            DataRow.DataViewReportID = Nothing
            DataRow.CriteriaFilterTarget = VallaDor.CriteriaFilterTarget.Custom

            ' A custom target is not tied to a listed column, so the combo selection is cleared.
            FensalixAvailableColumnComboNew1.SelectedValue = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Defaults the criteria type, binds through the base, loads the user views, maps the stored
    ''' filter target onto the radio buttons, then rebuilds the column combo and options.
    ''' </summary>
    Public Overrides Sub InitialiseFormForDataRow(ByVal Row As VallaDor.CCC_DataView_CriteriaExpressionRow, ByVal MakeFieldsReadOnly As Boolean)

        ' Set before base binding so the bound controls see UseDefault rather than an empty value.
        If Not Row.CriteriaTypeID.HasValue Then
            Row.CriteriaTypeID = CriteriaTypeOverride.UseDefault
        End If

        MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)

        ' Must run before SetupColumnOptions below, which reads m_UserViews.
        m_OriginalReport = TryCast(DataSet.GetMostOriginalDataSet(), FENSALIXReportDataSet)
        m_UserViews = m_OriginalReport.InitialiseAndSetupCriteria(Nothing, Nothing, True)

        ' The combo is restored from Expression1 only for DataSource and Report targets. A missing
        ' target selects the data-source radio but leaves the combo empty, and a custom target
        ' also leaves it empty.
        Dim SetCriteriaColumn = True
        If Not DataRow.CriteriaFilterTarget.HasValue Then
            optColumnsReport.Checked = False
            optColumnsDataSource.Checked = True
            optColumnsCustom.Checked = False

            SetCriteriaColumn = False
        ElseIf DataRow.CriteriaFilterTarget = VallaDor.CriteriaFilterTarget.DataSource Then
            optColumnsReport.Checked = False
            optColumnsDataSource.Checked = True
            optColumnsCustom.Checked = False
        ElseIf DataRow.CriteriaFilterTarget = VallaDor.CriteriaFilterTarget.Report Then
            optColumnsReport.Checked = True
            optColumnsDataSource.Checked = False
            optColumnsCustom.Checked = False
        Else
            optColumnsReport.Checked = False
            optColumnsDataSource.Checked = False
            optColumnsCustom.Checked = True

            SetCriteriaColumn = False
        End If

        ' SetColumnLookup fills the combo for the chosen radio first, so Expression1 can be
        ' selected afterwards from a list that contains it.
        SetColumnLookup()
        SetupColumnOptions()

        If SetCriteriaColumn Then
            FensalixAvailableColumnComboNew1.SelectedValue = Row.Expression1
        End If


    End Sub


    ''' <summary>
    ''' Works out the effective and default criteria types from the user views. It falls back to
    ''' TextPicker when the views are missing, and also when they raise a technical exception, which
    ''' is shown against the criteria-type group. The results drive the visibility of the min/max,
    ''' links, single-value and default-value controls.
    ''' </summary>
    Private Sub SetupColumnOptions()
        Dim CriteriaType = VallaDor.CriteriaType.TextPicker
        Dim DefaultCriteriaType = CriteriaType
        If m_UserViews IsNot Nothing Then
            Try
                CriteriaType = m_UserViews.GetCriteriaType(DataRow, True)
                DefaultCriteriaType = m_UserViews.GetCriteriaDefaultType(DataRow)
            Catch ex As VallaDor.FENSALIXTechnicalException
                FENSALIXMessagePresentation.ShowExceptionMessage(ex, Me, grpCriteriaType)
            End Try
        End If
        ' The min/max panel and the links tab appear only for the Lookup criteria type.
        pnlMinMaxValues.Visible = (CriteriaType = VallaDor.CriteriaType.Lookup)
        pagLinks.TabVisible = (CriteriaType = VallaDor.CriteriaType.Lookup)

        ' Builds a suffix naming where the column is defined, and only when Expression1 is not
        ' blank. For example, a target of 2 with Expression1 "Amount" gives " (As Defined in
        ' Report Column 'Amount')". Any target other than 1 or 2, including no target, gets the
        ' custom-criteria wording.
        Dim Target As CriteriaFilterTarget? = DataRow.CriteriaFilterTarget
        Dim Location As String = ""
        If Not FENSALIXBlankLibrary.IsBlank(DataRow.Expression1) Then
            Select Case If(Target Is Nothing, CType(Nothing, Integer?), CInt(Target))
                Case 1
                    Location = "Data Source Column '" & DataRow.Expression1 & "'"
                Case 2
                    Location = "Report Column '" & DataRow.Expression1 & "'"
                Case Else
                    Location = "Custom Criteria '" & DataRow.Expression1 & "'"
            End Select

            Location = " (As Defined in " & Location & ")"
        End If

        ' The default option's caption is the friendly name of the default type followed by the
        ' location suffix, or by nothing when Expression1 is blank.
        optCriteriaTypeDefault.Text = FENSALIXStringLibrary.ChangeNameToFriendlyName(DefaultCriteriaType.ToString) & Location

        ' A missing target is compared here as the enum's default value. Setting both
        ' IsVisibleOverride and Visible keeps the override and the actual visibility in step.
        If Target.GetValueOrDefault() <> CriteriaFilterTarget.Custom AndAlso
                 (CriteriaType = VallaDor.CriteriaType.Lookup _
                 Or CriteriaType = VallaDor.CriteriaType.Lookup _
                 Or CriteriaType = VallaDor.CriteriaType.Lookup) Then
            NeedToSelectJustASingleValueFensalixField.IsVisibleOverride = AutoBoolean.Yes
            NeedToSelectJustASingleValueFensalixField.Visible = True
        Else
            NeedToSelectJustASingleValueFensalixField.IsVisibleOverride = AutoBoolean.No
            NeedToSelectJustASingleValueFensalixField.Visible = False
        End If

        SetupMinValues(CriteriaType)



        ' Lookup sources are reloaded each time the column changes, before their visibility is
        ' set.
        LoadAllLookupFields()
        SetupLookupFields()
        SetupGrid()

        ' Picks the default-value radio from the stored row. An expression type selects
        ' Expression; otherwise non-empty display values select Picker, and anything else selects
        ' None. SetupDefaultValue then shows the matching controls.
        Select Case DataRow.Expression2Type
            Case VallaDor.ColumnType.ExpressionColumn
                optDefaultValueExpression.Checked = True
            Case Else
                If Len(DataRow.Expression2DisplayValues) > 0 Then
                    optDefaultValuePicker.Checked = True
                Else
                    optDefaultValueNone.Checked = True
                End If
        End Select

        SetupDefaultValue()
    End Sub

    ''' <summary>
    ''' Besides returning rules, this writes the radio choice into the row, so the later checks and
    ''' GetAvailableColumn see the current target. Some callers run it only for that side effect.
    ''' </summary>
    Protected Friend Overrides Function ValidateForm() As VallaDor.FENSALIXBrokenRulesList
        Dim CurrentRules = MyBase.ValidateForm()
        SetGetCriteriaTypeFromFields()

        'Need to check this value to stop lots of error messages while the NewRecordCommand is being run
        If Not FENSALIXExecutionContext.Contains("IgnoreDefaultValue") Then
            ' Picker mode needs a value. Expression mode needs an operator and an expression, plus
            ' the extra operator checks below.
            If optDefaultValuePicker.Checked Then
                FENSALIXValidationLibrary.ValidateNotBlank(Expression2DisplayValuesFensalixField_Value.Value, "Default Value", EnforcementLevel.StrictEnforcement, CurrentRules)
            ElseIf optDefaultValueExpression.Checked Then
                FENSALIXValidationLibrary.ValidateNotBlank(OperatorFensalixField.Value, "Operator", EnforcementLevel.StrictEnforcement, CurrentRules)
                FENSALIXValidationLibrary.ValidateNotBlank(Expression2DisplayValuesFensalixField_Expression.Value, "Default Value", EnforcementLevel.StrictEnforcement, CurrentRules)

                ' Not In List combined with an upper limit on selected items is a strict error.
                If DataRow._Operator = FilterOperator.OperatorNotInList Then
                    If DataRow.MaxValues IsNot Nothing Then
                        CurrentRules.Add("Not In List is not applicable if you have set an upper limit of the number of criteria items that can be selected", EnforcementLevel.StrictEnforcement)
                    End If
                End If
                ' The operator compatibility warning runs only when no earlier rule failed, so a
                ' blank operator never reaches it.
                If CurrentRules.IsAllValid Then
                    Dim Operators = TryCast(OperatorFensalixField.Lookup.DataTable, FENSALIX_Reference_FilterOperatorDataTable)
                    ValidateDefaultValue(DataRow, m_UserViews, Operators, CurrentRules)
                End If

            End If
        End If

        ' For value-list lookups, warns when the column's data type cannot be implicitly converted
        ' from String. The check is skipped when the column or its code data type is missing.
        If optValueListLookup.Checked Then
            If UserViews IsNot Nothing Then
                Dim Column = UserViews.GetAvailableColumn(DataRow)
                If Column IsNot Nothing AndAlso Len(Column.CodeDataType) > 0 Then
                    Dim CriteriaType = FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(Column.CodeDataType)
                    If Not FENSALIXDataTypeConverter.AllowImplicitConvert(CriteriaType, GetType(String), False) Then
                        CurrentRules.Add("The data type of the Criteria Column (" & CriteriaType.Name & ") might not be compatible with the Values in the Lookup Value Lists (These are all strings)" & vbCrLf & _
                                         "(Please make sure that all the Values in the Value List are of the correct '" & CriteriaType.Name & "' format otherwise users may get errors while trying to run the Report)", EnforcementLevel.WarningEnforcement)
                    End If
                End If
            End If
        End If
        Return CurrentRules
    End Function

    ''' <summary>
    ''' Chooses the set of allowed operators from the criteria type the user views report for the
    ''' row, and passes it on. Types that match no case fall back to Equals, NotEquals and IsBlank.
    ''' </summary>
    Private Sub ValidateDefaultValue(ByVal row As FENSALIX_DataView_CriteriaExpressionRow, ByVal ReportUserViews As FENSALIXReportUserViews, ByVal Operators As FENSALIX_Reference_FilterOperatorDataTable, ByVal Rules As FENSALIXBrokenRulesList)

        Select Case ReportUserViews.GetCriteriaType(row, True)

            Case CriteriaType.Lookup
                ValidateDefaultValueForType(row, Operators, Rules, FilterOperator.OperatorInList, FilterOperator.OperatorNotInList)

            Case CriteriaType.Lookup
                ValidateDefaultValueForType(row, Operators, Rules, FilterOperator.OperatorLike, FilterOperator.OperatorLessThan, FilterOperator.OperatorGreaterThan, FilterOperator.OperatorIsBlank, FilterOperator.OperatorLessThanOrEquals, FilterOperator.OperatorGreaterThanOrEquals, FilterOperator.OperatorEquals)

            Case CriteriaType.Lookup
                ValidateDefaultValueForType(row, Operators, Rules, FilterOperator.OperatorLike, FilterOperator.OperatorEquals, FilterOperator.OperatorLessThan, FilterOperator.OperatorGreaterThan, FilterOperator.OperatorIsBlank)

            Case CriteriaType.Lookup
                ValidateDefaultValueForType(row, Operators, Rules, FilterOperator.OperatorEquals, FilterOperator.OperatorIsBlank)

            Case Else
                ValidateDefaultValueForType(row, Operators, Rules, FilterOperator.OperatorEquals, FilterOperator.OperatorNotEquals, FilterOperator.OperatorIsBlank)
        End Select

    End Sub

    ''' <summary>
    ''' Adds a warning, never a strict error, only when an operator is set and is not among the
    ''' allowed ones. The list in the message is joined with commas and uses each operator's
    ''' ShortDescription from the reference table. When an operator has no row there, it uses the
    ''' enum name with "Operator" removed, for example OperatorIsBlank becomes "IsBlank".
    ''' </summary>
    Private Sub ValidateDefaultValueForType(ByVal row As FENSALIX_DataView_CriteriaExpressionRow, ByVal Operators As FENSALIX_Reference_FilterOperatorDataTable, ByVal Rules As FENSALIXBrokenRulesList, ByVal ParamArray AllowedOperators() As FilterOperator)

        If row._Operator.HasValue AndAlso AllowedOperators.Count(Function(o) o = row._Operator.Value) = 0 Then
            Dim AllowedList = ""
            For Each op In AllowedOperators
                If Len(AllowedList) > 0 Then
                    AllowedList &= ","
                End If
                Dim OperatorRow = Operators.FindByFilterOperator(op)
                If OperatorRow Is Nothing Then
                    AllowedList &= op.ToString.Replace("Operator", "")
                Else
                    AllowedList &= OperatorRow.ShortDescription
                End If
            Next
            Dim operatorName = Operators.FindByFilterOperator(row._Operator.Value).ShortDescription
            Rules.Add("The selected operator is '" & operatorName & "' but in order to allow report users to more easily change criteria it's best to use the operators that are available by default for that criteria (" & AllowedList & ").", EnforcementLevel.WarningEnforcement)
        End If

    End Sub

    ''' <summary>
    ''' Reacts only to values the user types, so binding updates during load don't reset the minimum
    ''' selection count.
    ''' </summary>
    Private Sub IsRequiredCheckBox_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles IsRequiredFensalixField.ValueChanged
        If IsRequiredFensalixField.IsUserEnteringValue Then
            Dim CriteriaType = VallaDor.CriteriaType.TextPicker
            If m_UserViews IsNot Nothing Then
                CriteriaType = m_UserViews.GetCriteriaType(DataRow, True)
            End If
            SetupMinValues(CriteriaType)
        End If
    End Sub
    ''' <summary>
    ''' Has an effect only for the Lookup type. When required, the minimum is enabled and at least
    ''' 1, so a value of 0 becomes 1 and 3 stays 3. When not required, it is forced to 0 and
    ''' disabled. In each branch the order of steps keeps Value within Minimum.
    ''' </summary>
    Private Sub SetupMinValues(ByVal Type As VallaDor.CriteriaType)
        If Type = VallaDor.CriteriaType.Lookup Then
            If DataRow.IsRequired Then
                txtMinValues.Enabled = True
                If txtMinValues.Value <= 1 Then
                    txtMinValues.Value = 1
                End If
                txtMinValues.Minimum = 1
            Else
                txtMinValues.Minimum = 0
                txtMinValues.Value = 0
                txtMinValues.Enabled = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' A row that has no ID yet filters on the ID type's default value.
    ''' </summary>
    Private Sub SetupGrid()
        'This is so that we only show criteria values for this criteria and not for all the LinkedToDataViewCriteriaColumnID
        Dim linksSQL = DataSet.CriteriaLinks
        Dim dv = FENSALIXDataViewDataSet.CreateDataView(linksSQL)

        ' Makes sure the linked criteria column is among the selected columns of the view.
        dv.Columns.EnsureColumnsAreSelected(True, False, linksSQL.LinkedToDataViewCriteriaColumn)
        dv.Filters.SetColumnFilter(linksSQL.DataViewCriteriaExpressionIDColumn, DataRow.DataViewCriteriaExpressionID.GetValueOrDefault())

        grdCriteriaLinks.SetDataSource(linksSQL, dv)
    End Sub

    ''' <summary>
    ''' New link rows take the current criteria's ID, which keeps them inside the grid's filter.
    ''' </summary>
    Private Sub grdCriteriaLinks_CustomDefaultValues(ByVal sender As Object, ByVal e As FENSALIXDataRowEventArgs) Handles grdCriteriaLinks.CustomDefaultValues
        Dim row = TryCast(e.Row, FENSALIX_DataView_CriteriaLinkRow)
        If row IsNot Nothing Then
            row.DataViewCriteriaExpressionID = DataRow.DataViewCriteriaExpressionID
        End If
    End Sub
#Region " Lookup Fields "

    ''' <summary>
    ''' The order matters: the data sources read the database combo, and the columns read the
    ''' selected data source.
    ''' </summary>
    Private Sub LoadAllLookupFields()
        SetupLookupColumnsDatabaseList()
        SetupLookupDataSources()
        SetupLookupColumns()
    End Sub
    ''' <summary>
    ''' Only enabled database connections are offered.
    ''' </summary>
    Private Sub SetupLookupColumnsDatabaseList()
        Dim DBs = FENSALIXDatabaseConnectInfoList.GetDatabaseConnectInfos()
        Dim EnabledDBs = DBs.Where(Function(db) db.IsEnabled).ToArray()
        cboDatabase.DataSource = EnabledDBs
    End Sub
    ''' <summary>
    ''' Resolves the database from the combo, falling back to the default database when none is
    ''' chosen. A data-source list, sorted by caption and keyed by data source ID, is built only for
    ''' the main database. Other databases, or a failed load (which is logged), leave the lookup as
    ''' Nothing.
    ''' </summary>
    Private Sub SetupLookupDataSources()
        Dim LogicalDatabaseName As String = Nothing
        If cboDatabase.Value IsNot Nothing AndAlso cboDatabase.Value IsNot DBNull.Value Then
            LogicalDatabaseName = CStr(cboDatabase.Value)
        End If
        Dim DBInfo As FENSALIXDatabaseConnectInfo = Nothing
        If Len(LogicalDatabaseName) > 0 Then
            DBInfo = FENSALIXDatabaseConnectInfoList.FindDatabaseConnectInfo(LogicalDatabaseName)
        Else
            DBInfo = FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo
        End If

        Dim ds As FENSALIXLookup = Nothing


        If DBInfo IsNot Nothing Then

            Dim dt As FENSALIX_DataSourceDataTable
            Dim dv As FENSALIXDataViewDataSet = Nothing
            If DBInfo.IsCAFMainDataBase() Then


                dt = FENSALIXObjectFactory.CreateObject(Of VallaDor.CCC_DataSourceDataTable)()
                Try
                    dv = VallaDor.FENSALIXDataViewDataSet.CreateDataView(dt)
                    ' Primary key columns are added so the lookup rows can be identified.
                    dv.Columns.AddPKColumns()
                    dv.Columns.EnsureColumnsAreSelected(True, False, dt.CaptionColumn)
                    dv.Columns.EnsureColumnsAreSelected(False, False, dt.DataSourceNameColumn)
                    dv.SortOrders.SetColumnSortOrder(VallaDor.SortDirection.Ascending, dt.CaptionColumn)


                    dt.TableAdapter.LoadFromOtherDatabase(dt, dv, DBInfo)
                    dt.AllowReloadData = False
                Catch ex As Exception
                    dt = Nothing

                    VallaDor.FENSALIXApplicationLoggingLibrary.WriteException(ex, "SetupLookupDataSources where DBInfo.IsCAFMainDataBase=True", Nothing)
                End Try
            Else
                dt = Nothing
            End If

            If dt IsNot Nothing AndAlso dv IsNot Nothing Then
                ds = New FENSALIXLookup(dt, dv, dt.DataSourceIDColumn)
            End If
        End If

        cboLookupDataSource.Lookup = ds
        If cboLookupDataSource.SelectedValue Is Nothing Then
            If cboLookupDataSource.SelectedValue IsNot Nothing Then
                cboLookupDataSource.SelectedValue = Nothing
            End If
        End If


    End Sub

    ''' <summary>
    ''' Returns the data source's column table, or Nothing when the metadata has no such data
    ''' source.
    ''' </summary>
    Private Function FindDataSourceColumnTable(ByVal DataSourceID As Guid, ByVal strLogicalDatabaseName As String) As FENSALIX_DataSource_ColumnDataTable
        Dim DataSource = FENSALIXMetaData.FindDataSource(DataSourceID, strLogicalDatabaseName, Nothing, Nothing)
        If DataSource IsNot Nothing Then
            Return DataSource.Columns
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Builds two lookups for the selected data source: its columns, keyed by column name, and its
    ''' saved data views. For the main database it first tries the named database, then retries
    ''' without a name when nothing is found or an exception occurs. Other databases use no name at
    ''' all.
    ''' </summary>
    Private Sub SetupLookupColumns()
        Dim LogicalDatabaseName As String = Nothing
        If cboDatabase.Value IsNot Nothing AndAlso cboDatabase.Value IsNot DBNull.Value Then
            LogicalDatabaseName = CStr(cboDatabase.Value)
        End If
        Dim DBInfo As FENSALIXDatabaseConnectInfo = Nothing
        If Len(LogicalDatabaseName) > 0 Then
            DBInfo = FENSALIXDatabaseConnectInfoList.FindDatabaseConnectInfo(LogicalDatabaseName)
        Else
            DBInfo = FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo
        End If

        Dim DataSourceID = FENSALIXDataTypeConverter.TryConvert(Of Guid?)(cboLookupDataSource.SelectedValue)

        Dim lookup As FENSALIXLookup = Nothing

        If DBInfo IsNot Nothing AndAlso DataSourceID.HasValue Then

            Dim dt As FENSALIX_DataSource_ColumnDataTable
            If DBInfo.IsCAFMainDataBase() Then
                Try
                    dt = FindDataSourceColumnTable(DataSourceID.Value, LogicalDatabaseName)
                    If dt Is Nothing Then
                        dt = FindDataSourceColumnTable(DataSourceID.Value, Nothing)
                    End If

                Catch ex As Exception
                    dt = FindDataSourceColumnTable(DataSourceID.Value, Nothing)

                End Try
            Else
                dt = FindDataSourceColumnTable(DataSourceID.Value, Nothing)
            End If

            If dt IsNot Nothing Then
                Dim dv = FENSALIXDataViewDataSet.CreateDataView(dt)
                dv.Columns.EnsureColumnsAreSelected(True, False, dt.CaptionColumn)
                ' The descriptive text is shown as a narrow, 30-wide indicator-icon column next to
                ' the caption.
                Dim Col = dv.Columns.EnsureColumnIsSelected(True, False, dt.DescriptiveTextColumn)
                Col.UseIndicatorIcon = True
                Col.ColumnWidth = 30
                dv.SortOrders.SetColumnSortOrder(VallaDor.SortDirection.Ascending, dt.CaptionColumn)
                lookup = New FENSALIXLookup(dt, dv, dt.DataSourceColumnNameColumn)
            End If

            cboLookupDataSourceColumnName.Lookup = lookup
        End If
        cboLookupDataSourceColumnName.Lookup = lookup

        ' The data-view lookup is built even when no data source is selected.
        Dim dtDataViews = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataViewDataTable)(Me)

        Dim dsDataViews = FENSALIXDataViewDataSet.CreateDataViewDefault(dtDataViews)
        dsDataViews.Filters.SetColumnFilter(dtDataViews.DataSourceIDColumn, DataSourceID.GetValueOrDefault())
        ' Only saved, shared views of the chosen data source are listed.
        dsDataViews.Filters.SetColumnFilter(dtDataViews.IsSavedViewColumn, True)
        dsDataViews.Filters.SetColumnFilter(dtDataViews.IsSharedViewColumn, True)
        ' The bracket makes this (IncludesFilter = True Or IncludesColumns = True), ANDed with the
        ' filters above.
        dsDataViews.Filters.StartBracketBlock()
        dsDataViews.Filters.AddRow(LogicAndOr.[and], dtDataViews.IncludesFilterColumn, FilterOperator.OperatorEquals, True, False)
        dsDataViews.Filters.AddRow(LogicAndOr.[or], dtDataViews.IncludesColumnsColumn, FilterOperator.OperatorEquals, True, False)
        dsDataViews.Filters.EndBracketBlock()

        Dim lookupDataView = New FENSALIXLookup(dtDataViews, dsDataViews)

        LookupFilterDataViewIDFensalixField.Lookup = lookupDataView
    End Sub

    ''' <summary>
    ''' Changing the database rebuilds only the data-source list.
    ''' </summary>
    Private Sub cboDatabase_ValueChanged(sender As System.Object, e As System.EventArgs) Handles cboDatabase.ValueChanged
        SetupLookupDataSources()
    End Sub

    ''' <summary>
    ''' Skipped while binding during load, because SetupColumnOptions already calls
    ''' SetupLookupFields.
    ''' </summary>
    Private Sub grpCriteriaType_BindableValueChanged(sender As Object, e As EventArgs) Handles grpCriteriaType.BindableValueChanged
        If Created AndAlso Not IsInitialisingFormForDataRow Then
            SetupLookupFields()
        End If
    End Sub
    ''' <summary>
    ''' The custom criteria type field appears only for the default option on a custom target with
    ''' no Expression1. The database, data-source, column and filter-view controls follow the
    ''' data-source lookup option, and the value-list field follows the value-list option.
    ''' </summary>
    Private Sub SetupLookupFields()

        CustomCriteriaTypeFensalixField.Visible = optCriteriaTypeDefault.Checked AndAlso DataRow.CriteriaFilterTarget.GetValueOrDefault() = CriteriaFilterTarget.Custom AndAlso Len(DataRow.Expression1) = 0

        cboDatabase.Visible = optDataSourceLookup.Checked
        cboLookupDataSource.Visible = optDataSourceLookup.Checked
        cboLookupDataSourceColumnName.Visible = optDataSourceLookup.Checked
        lblLookupColumn.Visible = optDataSourceLookup.Checked
        LookupFilterDataViewIDFensalixField.Visible = optDataSourceLookup.Checked

        LookupValueListIDFensalixField.Visible = optValueListLookup.Checked
    End Sub

    ''' <summary>
    ''' Opens the value-list maintenance list and details form through the combo, so value lists can
    ''' be edited from here.
    ''' </summary>
    Private Sub LookupValueListIDFensalixField_FindButtonClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles LookupValueListIDFensalixField.FindButtonClicked
        Dim frm = New FENSALIXGenericMaintenanceListAndDetailsForm(Of FENSALIX_ValueListDataTable, FENSALIXValueListDetailsForm)
        LookupValueListIDFensalixField.MaintainDataForCombo(frm)
    End Sub

    ''' <summary>
    ''' Skipped during initialisation, because LoadAllLookupFields builds the columns itself.
    ''' </summary>
    Private Sub cboLookupDataSourceName_ValueChanged(sender As System.Object, e As System.EventArgs) Handles cboLookupDataSource.SelectedValueChanged
        If Not IsInitialisingFormForDataRow Then
            SetupLookupColumns()
        End If
    End Sub

#End Region
#Region "Pick Value "

    ''' <summary>
    ''' Validates without the default-value checks and stores the changes when only warnings remain.
    ''' Only a fully valid result goes on; any other result is shown at the button. Switching from
    ''' expression mode to a hard-coded value clears the expression, display text and operator
    ''' before the criteria picker opens.
    ''' </summary>
    Private Sub btnDefaultValue_Click(sender As System.Object, e As System.EventArgs) Handles btnDefaultValue.Click
        Using DefaultValue = New FENSALIXExecutionContext("IgnoreDefaultValue")
            Dim ValidationRules = ValidateForm()
            If ValidationRules.IsAllValidAllowWarnings Then
                ValidationRules = StoreChangesIfValid(True)
            End If

            If ValidationRules.IsAllValid Then

                If DataRow.Expression2Type = ColumnType.ExpressionColumn Then
                    DataRow.Expression2Type = ColumnType.HardCodedValue
                    DataRow.Expression2 = Nothing
                    DataRow.Expression2DisplayValues = Nothing
                    DataRow._Operator = Nothing
                End If

                GetAvailableColumns()
                Dim frm = FENSALIXCriteriaFormFactory.CreateCriteriaForm(DataRow, m_UserViews)

                OpenChildForm(frm)

                ' The picker is initialised with the row and user views after it is opened.
                frm.Initialise(DataRow, m_UserViews)

            Else
                FENSALIXMessagePresentation.ShowValidationMessage(ValidationRules, Me, btnDefaultValue)
            End If
        End Using
    End Sub
#End Region
#Region "Pick Expression"
    ''' <summary>
    ''' The same save-first flow as the default-value button, in reverse: a hard-coded value is
    ''' cleared and switched to expression mode. The column's data type goes to the editor when the
    ''' user views know it, along with the current operator.
    ''' </summary>
    Private Sub btnExpression_Click(sender As System.Object, e As System.EventArgs) Handles btnExpression.Click
        Using DefaultValue = New FENSALIXExecutionContext("IgnoreDefaultValue")
            Dim ValidationRules = ValidateForm()
            If ValidationRules.IsAllValidAllowWarnings Then
                ValidationRules = StoreChangesIfValid(True)
            End If
            If ValidationRules.IsAllValid Then
                If DataRow.Expression2Type = ColumnType.HardCodedValue Then
                    DataRow.Expression2Type = ColumnType.ExpressionColumn
                    DataRow.Expression2 = Nothing
                    DataRow.Expression2DisplayValues = Nothing
                    DataRow._Operator = Nothing
                End If
                Dim expressionPicker = FENSALIXObjectFactory.CreateObject(Of FENSALIXExpressionFieldEdit)()

                Dim ColumnDataType As Type = Nothing
                Dim AvailableColumn = m_UserViews.GetAvailableColumn(DataRow)
                If AvailableColumn IsNot Nothing AndAlso Len(AvailableColumn.CodeDataType) > 0 Then
                    ColumnDataType = FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(AvailableColumn.CodeDataType)
                End If

                Dim [Operator] = FENSALIXDataTypeConverter.Convert(Of FilterOperator)(OperatorFensalixField.Value)
                expressionPicker.Initialise(DataRow.Expression2, Nothing, ColumnType.ExpressionColumn, ColumnDataType, Nothing, Nothing, Nothing, Nothing, Nothing, [Operator])
                OpenChildForm(expressionPicker)
            Else
                FENSALIXMessagePresentation.ShowValidationMessage(ValidationRules, Me, btnExpression)
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Handles only the expression editor, and only when it closes with OK. It stores the
    ''' expression, stores "Expression:" plus the text as the display value, and defaults the
    ''' operator to Equals. The currency manager refresh makes the bound controls show the new
    ''' values.
    ''' </summary>
    Protected Overrides Sub OnChildFormClosed(sender As Object, e As FENSALIXFormClosedEventArgs)
        Dim EditForm = TryCast(sender, FENSALIXExpressionFieldEdit)
        If EditForm IsNot Nothing Then
            If EditForm.DialogResult = DialogResult.OK Then

                DataRow.Expression2 = EditForm.ExpressionText
                DataRow.Expression2DisplayValues = "Expression:" & EditForm.ExpressionText
                DataRow.Expression2Type = ColumnType.ExpressionColumn

                If DataRow._Operator Is Nothing Then
                    DataRow._Operator = FilterOperator.OperatorEquals
                End If
                FENSALIX_DataView_CriteriaExpressionBindingSource.CurrencyManager.Refresh()
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Switching default-value mode discards the old value and operator. None and Picker are both
    ''' stored as a hard-coded value, and Expression as an expression column. EndEdit commits the
    ''' row, and the two bindings are re-read so the operator and expression fields show the cleared
    ''' values.
    ''' </summary>
    Private Sub grpDefaultValue_BindableValueChanged(sender As Object, e As EventArgs) Handles grpDefaultValue.BindableValueChanged
        If Created AndAlso Not IsInitialisingFormForDataRow Then
            DataRow.Expression2 = Nothing
            DataRow.Expression2DisplayValues = Nothing
            DataRow._Operator = Nothing
            If optDefaultValueNone.Checked Then
                DataRow.Expression2Type = ColumnType.HardCodedValue
            ElseIf optDefaultValuePicker.Checked Then
                DataRow.Expression2Type = ColumnType.HardCodedValue
            Else
                DataRow.Expression2Type = ColumnType.ExpressionColumn
            End If
            DataRow.EndEdit()
            OperatorFensalixField.DataBindings(0).ReadValue()
            Expression2DisplayValuesFensalixField_Expression.DataBindings(0).ReadValue()

            SetupDefaultValue()
        End If
    End Sub

    ''' <summary>
    ''' None hides every default-value control. Picker shows the value field and the pick button.
    ''' Expression shows the operator, the expression field and the expression button.
    ''' </summary>
    Private Sub SetupDefaultValue()
        If optDefaultValueNone.Checked Then

            OperatorFensalixField.Visible = False
            Expression2DisplayValuesFensalixField_Value.Visible = False
            Expression2DisplayValuesFensalixField_Expression.Visible = False

            btnDefaultValue.Visible = False
            btnExpression.Visible = False
        ElseIf optDefaultValuePicker.Checked Then

            OperatorFensalixField.Visible = False
            Expression2DisplayValuesFensalixField_Value.Visible = True
            Expression2DisplayValuesFensalixField_Expression.Visible = False

            btnDefaultValue.Visible = True
            btnExpression.Visible = False
        Else
            OperatorFensalixField.Visible = True
            Expression2DisplayValuesFensalixField_Value.Visible = False
            Expression2DisplayValuesFensalixField_Expression.Visible = True

            btnDefaultValue.Visible = False
            btnExpression.Visible = True
        End If
    End Sub

#Region " Column Expression Picker  and column combo handling"

    ''' <summary>
    ''' Returns the data source definition for the data-source target, the report itself for the
    ''' report target, and Nothing for custom.
    ''' </summary>
    Private Function GetAvailableColumns() As ICCCAvailableColumnList
        Dim list As ICCCAvailableColumnList
        If optColumnsDataSource.Checked Then
            list = m_OriginalReport.DataSourceDefinition
        ElseIf optColumnsReport.Checked Then
            list = m_OriginalReport
        Else
            list = Nothing
        End If
        Return list
    End Function
    ''' <summary>
    ''' Unchecking a radio also raises CheckedChanged, so only the newly checked one acts. It writes
    ''' the target to the row before rebuilding the combo and options, which read that target.
    ''' </summary>
    Private Sub optColumns_CheckedChanged(sender As Object, e As EventArgs) Handles optColumnsCustom.CheckedChanged, optColumnsReport.CheckedChanged, optColumnsDataSource.CheckedChanged
        If Created AndAlso Not IsInitialisingFormForDataRow Then
            Dim this = TryCast(sender, FENSALIXRadioButton)
            If this IsNot Nothing AndAlso this.Checked Then
                SetGetCriteriaTypeFromFields()
                SetColumnLookup()

                SetupColumnOptions()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stores the chosen column in Expression1. ValidateForm is called only to write the current
    ''' target to the row, and its rules are discarded.
    ''' </summary>
    Private Sub FensalixAvailableColumnComboNew1_SelectedValueChanged(sender As Object, e As EventArgs) Handles FensalixAvailableColumnComboNew1.SelectedValueChanged
        If Created AndAlso Not IsInitialisingFormForDataRow Then
            DataRow.Expression1 = FENSALIXDataTypeConverter.Convert(Of String)(FensalixAvailableColumnComboNew1.SelectedValue)

            ValidateForm()
            SetupColumnOptions()

            ' The calculated criteria type and lookup are cleared so they are not left over from
            ' the previous column.
            DataRow.CalculatedCriteriaType = Nothing
            DataRow.CalculatedCriteriaLookup = Nothing

            ' The criteria name becomes the column's AlternativeCaption when that is non-empty,
            ' otherwise its Caption, and is empty when no column row is selected.
            Dim Row = FensalixAvailableColumnComboNew1.GetSelectedRow(Of FENSALIX_DataSource_ColumnRow)()
            If Row IsNot Nothing Then
                CriteriaNameFensalixField.Value = Row.Caption
                If Len(Row.AlternativeCaption) > 0 Then
                    CriteriaNameFensalixField.Value = Row.AlternativeCaption
                End If
            Else
                CriteriaNameFensalixField.Value = ""
            End If


        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the column combo from the list for the current radio; a custom target passes
    ''' Nothing.
    ''' </summary>
    Private Sub SetColumnLookup()
        Dim availableColumns = GetAvailableColumns()
        FensalixAvailableColumnComboNew1.Initialise(availableColumns, Nothing, AvailableColumnPermissionMode.Default, True)
    End Sub

#End Region
End Class
