Imports EvlaVan.TorbeRel.VallaDor.UserInterface
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' Per-column options table. It supplies defaults, validation, lookups for default values and
''' formats, row creation from source columns, and the display data type that follows from a
''' chosen format.
''' </summary>
Public Class FENSALIX_DataSource_Column_OptionsDataTable
    Inherits baseFENSALIX_DataSource_Column_OptionsDataTable

#Region "Constructors"
    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' The Boolean only tells this overload apart from the obsolete one, and its value is
    ''' unused.
    ''' </summary>
    Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
    End Sub

#End Region

    Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)

        MyBase.JustBuiltSelectCommandText(CommandText)


    End Sub

    Public Overrides Sub AddColumnsForLoadingRowToEdit(View As FENSALIXDataViewDataSet)
        MyBase.AddColumnsForLoadingRowToEdit(View)
        View.Columns.EnsureColumnsAreSelected(False, False,
                                               IsCurrentColumn,
                                               ColumnTypeColumn,
                                               DataSourceColumnNameCaptionColumn,
                                               CodeDataTypeColumn)
    End Sub


    Public Overrides Sub CustomDefaultValues(Row As FENSALIX_DataSource_Column_OptionsRow)
        Row.SupportsSpellChecking = False
        Row.IsReadOnly = False
        Row.IsListOfVals = False
        Row.IsRequiredField = False
        Row.IsHiddenField = False
        ' Empty strings rather than Nothing, so the Len checks in CustomValidateRow and
        ' GetDefaultValueListLookup see no default or caption.
        Row.DefaultValue = ""
        Row.Caption = ""
        Row.IsCurrent = True
        Row.AlternativeCaption = ""
        Row.PermissionsRequired = False
    End Sub

    Public Overrides Sub CustomValidateRow(Row As FENSALIX_DataSource_Column_OptionsRow)

        ' Called after the default checks for required fields, etc. 

        ' This is only called if the column's table's row is changed via SetProposedValue (or when a table is
        ' created via AddRow). This is not called when the dataset's DeserializeTableRow is used (ie by the code
        ' in GetDataSource, DataSourceEditForm, etc.). However, this is called when table options changes are made via the
        ' FENSALIX_DataSource_Column_OptionsForm UI. 

        ' So, do checks in here for valid data only. Do not do any checks for broken rules where the settings in the database could 
        ' previously have been correct using an old stored proc or snapshot that was superceeded. Those checks are run from other procedures.

        Dim DataSource As FENSALIXDataSourceDataSet = FENSALIXMetaData.GetDataSource(Row.DataSourceID.Value, UserProps, Nothing)
        Dim SourceColumn As FENSALIX_DataSource_ColumnRow = DataSource.Columns.FindByDataSourceColumnName(Row.DataSourceColumnName)
        Dim HasDefaultValue As Boolean
        ' Any non-empty default counts as a default here, even when its type could not be
        ' checked. Len of Nothing is 0, so a null default counts as none.
        If Len(Row.DefaultValue) > 0 Then
            HasDefaultValue = True
            Dim DefaultValueDataType As Type
            ' If the column name is not found in the data source, the default value is not
            ' type-checked at all.
            If SourceColumn IsNot Nothing Then
                DefaultValueDataType = FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(Convert.ToString(FENSALIXFieldLibrary.GetFieldType(SourceColumn)))
            Else
                DefaultValueDataType = Nothing
            End If
            If DefaultValueDataType IsNot Nothing Then
                Try
                    ' The converted value is discarded. The call only tests whether the text
                    ' converts to the column's type.
                    Dim DefaultValue As Object = FENSALIXDataTypeConverter.Convert(Row.DefaultValue, DefaultValueDataType)
                Catch ex As Exception
                    Row.BrokenRules.Add("Default value '" & Row.DefaultValue & "' for column '" & Row.DataSourceColumnName & "' is not valid: " & ex.Message)
                End Try
            End If
        End If
        ' The combination and width checks run only when no rule has been broken so far, such
        ' as a default value that cannot be converted. The text length check below runs in
        ' every case.
        If FENSALIXBrokenRulesList.GetRulesAreAllValid(Row.BrokenRules) Then
            ' Each of the four Required checks adds only a Warning. For a given pair of flags,
            ' exactly one of the two messages is added, depending on whether a default exists.
            If Row.IsHiddenField = True AndAlso Row.IsRequiredField = True Then
                If Not HasDefaultValue Then
                    Row.BrokenRules.Add(
                        "The column '" & Row.DataSourceColumnName & "' cannot be both Required and Hidden. The user will not be able to provide the required value.", EnforcementLevel.WarningEnforcement)
                End If
            End If

            If Row.IsHiddenField = True AndAlso Row.IsRequiredField = True Then
                If HasDefaultValue Then
                    Row.BrokenRules.Add(
                        "The column '" & Row.DataSourceColumnName & "' is both Required and Hidden. Since it also has a default value, this is valid, but the user will not be able to change the default value.", EnforcementLevel.WarningEnforcement)
                End If
            End If

            If Row.IsReadOnly = True AndAlso Row.IsRequiredField = True Then
                If Not HasDefaultValue Then
                    Row.BrokenRules.Add(
                        "The column '" & Row.DataSourceColumnName & "' cannot be both Required and ReadOnly. The user will not be able to provide the required value.", EnforcementLevel.WarningEnforcement)
                End If
            End If

            If Row.IsReadOnly = True AndAlso Row.IsRequiredField = True Then
                If HasDefaultValue Then
                    Row.BrokenRules.Add(
                        "The column '" & Row.DataSourceColumnName & "' is both Required and ReadOnly. Since it also has a default value, this is valid, but the user will not be able to change the default value.", EnforcementLevel.WarningEnforcement)
                End If
            End If

            ' A null width reads as 0 and passes. The valid range is 0 to 1000 inclusive.
            If Row.FieldWidth.GetValueOrDefault < 0 OrElse Row.FieldWidth.GetValueOrDefault > 1000 Then
                Row.BrokenRules.Add("The column '" & Row.DataSourceColumnName & "' should have a Field Width from 0-1000.", EnforcementLevel.WarningEnforcement)
            End If
        End If

        If SourceColumn IsNot Nothing AndAlso String.Compare(SourceColumn.CodeDataType, "System.String", StringComparison.OrdinalIgnoreCase) = 0 Then
            ' A null or zero original length means the source gives no limit, so any
            ' MaxTextLength is accepted.
            If SourceColumn.OriginalMaxTextLength.HasValue AndAlso SourceColumn.OriginalMaxTextLength.Value > 0 Then
                ' A null MaxTextLength is not checked. Only values larger than the source
                ' length, such as 60 against 50, are Critical.
                If Row.MaxTextLength.HasValue AndAlso Row.MaxTextLength > SourceColumn.OriginalMaxTextLength.Value Then
                    Row.BrokenRules.Add("Max Text Length cannot be greater than the length specified in the underlying datasource. The maximum value is '" & SourceColumn.OriginalMaxTextLength.Value & "'. The value entered was '" & Row.MaxTextLength.Value & "'", EnforcementLevel.StrictEnforcement)
                End If
            End If
        End If
    End Sub

    Public Function FindByDataSourceColumnName(DataSourceColumnName As String) As FENSALIX_DataSource_Column_OptionsRow

        Dim SQL As New CCCSQLLanguageFormatterADONET
        ' The name is formatted as a filter literal so that it can be used inside the
        ' DataTable.Select expression.
        Dim DataSourceColumnNameValue As String = SQL.FormatFilterValue(GetType(String), DataSourceColumnName, FilterOperator.OperatorEquals, True)
        Dim rows As FENSALIX_DataSource_Column_OptionsRow() = Me.Select(DataSourceColumnNameColumn.ColumnName & "=" & DataSourceColumnNameValue)

        ' Returns Nothing both when no row matches and when the name matches more than one
        ' row.
        If rows.Length = 1 Then
            Return rows(0)
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' For DefaultValue and TextFieldFormat the base lookup is replaced. For the two
    ''' lookup-source columns the base lookup is only filtered or reshaped.
    ''' </summary>
    Public Overrides Function CreateLookup(ByVal Column As FENSALIXDataColumn, Row As FENSALIX_DataSource_Column_OptionsRow, ByVal ViewFromGrid As FENSALIXDataViewDataSet, LookupDatabaseLogicalName As String) As FENSALIXLookup


        Dim Lookup As FENSALIXLookup = MyBase.CreateLookup(Column, Row, ViewFromGrid, LookupDatabaseLogicalName)

        Select Case Column

            Case DefaultValueColumn

                Dim DataSourceDataSet As FENSALIXDataSourceDataSet = FENSALIXMetaData.FindDataSource(Row.DataSourceID.GetValueOrDefault, Me.UserProps, Nothing)
                Dim DataTable As FENSALIXDataTable = Nothing
                If DataSourceDataSet IsNot Nothing Then
                    DataTable = FENSALIXDataTableFactory.CreateDataTable(DataSourceDataSet)
                    Dim DefaultValueLookupDatabaseLogicalName As String = LookupDatabaseLogicalName

                    ' If no database was specified, direct lookup from the first database for this datasource
                    If Len(DefaultValueLookupDatabaseLogicalName) = 0 Then

                        Dim DatabaseConnectInfo As FENSALIXDatabaseConnectInfo = Nothing
                        If DataTable IsNot Nothing Then
                            DatabaseConnectInfo = FENSALIXDatabaseConnectInfoList.FindDatabaseConnectInfo(DataTable, True)
                        End If
                        ' The main system database is never used as the lookup database. In
                        ' that case the name stays blank.
                        If DatabaseConnectInfo IsNot Nothing AndAlso DatabaseConnectInfo IsNot FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo Then

                            DefaultValueLookupDatabaseLogicalName = DatabaseConnectInfo.LogicalDatabaseName
                        End If

                    End If

                    Dim RealColumn As FENSALIXDataColumn = TryCast(DataTable.Columns(Row.DataSourceColumnName), FENSALIXDataColumn)
                    If RealColumn IsNot Nothing Then

                        ' Don't give a lookup for a datatype with a caption - Default values don't
                        ' need a caption, we will just directly show the value of the default value.
                        ' This applies to custom datatypes, however the built-in datatypes don't 
                        ' actually have a caption. So for UDF columns show the datatypes actual values
                        ' (Eg True/False) that aren't just the value and a caption for the second column.

                        Lookup = DataTable.CreateLookup(RealColumn, Nothing, Nothing, DefaultValueLookupDatabaseLogicalName)

                        ' The user-defined value table is not used directly. Its enabled
                        ' values for this column are listed by GetDefaultValueListLookup
                        ' instead.
                        If Lookup Is Nothing OrElse (Lookup IsNot Nothing AndAlso TypeOf (Lookup.DataTable) Is FENSALIX_UserDefinedFieldLookupValuesDataTable) Then

                            Lookup = Me.GetDefaultValueListLookup(Row)

                        End If
                    End If
                End If

            Case TextFieldFormatColumn

                Lookup = GetTextFormatLookup()

            Case LookupDataSourceIDColumn

                Dim LookupDataSourceDataTable As FENSALIX_DataSourceDataTable
                LookupDataSourceDataTable = TryCast(Lookup.DataTable, FENSALIX_DataSourceDataTable)
                ' Temp-table data sources are filtered out of the lookup list.
                Lookup.DataView.Filters.SetColumnFilter(LookupDataSourceDataTable.IsTempTableColumn, False)

            Case LookupDataSourceColumnNameColumn

                Dim LookupColumnDataTable As FENSALIX_DataSource_ColumnDataTable
                LookupColumnDataTable = TryCast(Lookup.DataTable, FENSALIX_DataSource_ColumnDataTable)
                ' Columns and filters are only reset when there is a row to filter by.
                If Row IsNot Nothing Then
                    Lookup.DataView.Columns.Clear()
                    Lookup.DataView.Columns.EnsureColumnsAreSelected(False, False, LookupColumnDataTable.DataSourceIDColumn, LookupColumnDataTable.DataSourceColumnIDColumn, LookupColumnDataTable.DataSourceColumnNameColumn, LookupColumnDataTable.IsPrimaryKeyColumn)
                    Lookup.DataView.Columns.EnsureColumnsAreSelected(True, False, LookupColumnDataTable.CaptionColumn)
                    If Row.LookupDataSourceID.HasValue Then
                        Lookup.DataView.Filters.SetColumnFilter(LookupColumnDataTable.DataSourceIDColumn, Row.LookupDataSourceID)
                    Else
                        ' With no lookup data source chosen, only columns whose DataSourceID
                        ' is blank are listed.
                        Lookup.DataView.Filters.SetColumnFilter(LookupColumnDataTable.DataSourceIDColumn, Nothing, FilterOperator.OperatorIsBlank)
                    End If
                End If

        End Select

        Return Lookup

    End Function
    Protected Overridable Function GetTextFormatLookup() As FENSALIXLookup

        ' The keys are the stored format strings and must match the Case labels in
        ' CustomAutoUpdateColumn, or choosing a format will clear UICodeDataType. Adding a
        ' duplicate key throws.
        Dim LookupLists As New Generic.Dictionary(Of Object, String)()
        LookupLists.Add("dd/MM/yyyy HH:mm", "General Date (dd/MM/yyyy HH:mm)")
        LookupLists.Add("dd/MM/yyyy", "Medium Date (dd/MM/yyyy)")
        LookupLists.Add("dd/MM/yy", "Short Date (dd/MM/yy)")
        LookupLists.Add("HH:mm:ss", "Long Time (HH:mm:ss)")
        LookupLists.Add("HH:mm", "Short Time (HH:mm)")
        LookupLists.Add("#,##0", "General Number (#,##0)")
        LookupLists.Add("£#,##0.00", "Currency (£#,##0.00)")
        LookupLists.Add("#,##0.00", "Decimal (#,##0.00)")
        LookupLists.Add("True/False", "Boolean (True/False)")

        Return FENSALIXLookupFactory.GetSimpleLookup("Value", "Text Format", LookupLists)

    End Function

    Protected Overridable Function GetDefaultValueListLookup(row As FENSALIX_DataSource_Column_OptionsRow) As FENSALIXLookup

        Dim Lookup As FENSALIXLookup = Nothing

        If row IsNot Nothing AndAlso row.Table.DataSet IsNot Nothing Then
            Dim DSE As FENSALIXDataSourceDataSetEditable = TryCast(row.Table.DataSet, FENSALIXDataSourceDataSetEditable)

            If DSE IsNot Nothing Then
                Dim LookupLists As New Dictionary(Of Object, String)()

                Dim View As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(DSE.UserDefinedFieldLookupValues)
                ' create a view which shows only enabled list values or the current default value (so we don't 
                ' create broken rules if we've inactivated a value that is currently being used. 
                View.Filters.StartBracketBlock()
                ' Enabled values, or the value currently used as the default, are shown. This
                ' way a disabled value that is still the default stays valid.
                View.Filters.AddRow(LogicAndOr.And, DSE.UserDefinedFieldLookupValues.IsEnabledColumn, FilterOperator.OperatorEquals, True, False)
                If Len(row.DefaultValue) > 0 Then
                    View.Filters.AddRow(LogicAndOr.Or, DSE.UserDefinedFieldLookupValues.ValueColumn, FilterOperator.OperatorEquals, row.DefaultValue, False)
                End If
                View.Filters.EndBracketBlock()
                Dim WhereClause As String = CCCSQLLanguageWriter.CreateSQLWriterForADONET().BuildWhereClause(View, False, True, Nothing, False)
                ' Only current rows are read, sorted by Value.
                Dim RowsInView() As FENSALIX_UserDefinedFieldLookupValuesRow = DSE.UserDefinedFieldLookupValues.Select(WhereClause, DSE.UserDefinedFieldLookupValues.ValueColumn.ColumnName, DataViewRowState.CurrentRows)

                For Each UDFLookupValue As FENSALIX_UserDefinedFieldLookupValuesRow In RowsInView
                    ' The column name is matched without regard to case. When values repeat,
                    ' the first description in Value order is kept.
                    If String.Equals(UDFLookupValue.DataSourceColumnName, row.DataSourceColumnName, StringComparison.OrdinalIgnoreCase) AndAlso Not LookupLists.ContainsKey(UDFLookupValue.Value) Then

                        LookupLists.Add(UDFLookupValue.Value, UDFLookupValue.Description)

                    End If
                Next
                ' A single blank entry keeps the lookup from being empty when the column has
                ' no list values.
                If LookupLists.Count = 0 Then
                    LookupLists.Add("", "")
                End If

                Lookup = FENSALIXLookupFactory.GetSimpleLookup("Value", "Description", LookupLists, True, "User Defined Field Lookup Values")

            End If
        End If

        Return Lookup
    End Function


    ''' <summary>
    ''' Creates a new row of Options for a source Column into the table
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Function AddRow(ByVal DataSourceColumn As FENSALIX_DataSource_ColumnRow) As FENSALIX_DataSource_Column_OptionsRow

        ' AddRow adds the row to Rows. NewRow below only creates and fills it.
        FENSALIXCheck.CheckNotNothing(DataSourceColumn, "DataSourceColumn")

        ' Create the new row. This may have been overriden in a superclass, so use
        ' the datatable's factory method to create the row.

        Dim Row As FENSALIX_DataSource_Column_OptionsRow = Me.NewRow(DataSourceColumn)

        ' Add it to the table, so that any listeners not directly on this table get informed.

        Me.Rows.Add(Row)

        ' And return it to the caller

        Return Row

    End Function

    ''' <summary>
    ''' Creates a new row of Options for a source Column
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Function NewRow(ByVal DataSourceColumn As FENSALIX_DataSource_ColumnRow) As FENSALIX_DataSource_Column_OptionsRow

        FENSALIXCheck.CheckNotNothing(DataSourceColumn, "DataSourceColumn")

        ' This is the parameterless NewRow of the table, not a call back into this overload.
        Dim Row As FENSALIX_DataSource_Column_OptionsRow = Me.NewRow()

        With Row
            .DataSourceID = DataSourceColumn.DataSourceID
            .DataSourceColumnName = DataSourceColumn.DataSourceColumnName
            .DataSourceColumnNameCaption = DataSourceColumn.Caption
            .ColumnType = DataSourceColumn.ColumnType
            .IsCurrent = True
            ' A null source flag counts as False here and in the lines below.
            .IsRequiredField = DataSourceColumn.DBIsRequired.GetValueOrDefault
            .IsHiddenField = DataSourceColumn.IsHiddenField.GetValueOrDefault
            .IsReadOnly = DataSourceColumn.IsReadOnly.GetValueOrDefault
            .SupportsSpellChecking = DataSourceColumn.SupportsSpellChecking.GetValueOrDefault
            .DefaultValue = ""
            .Caption = ""
            .AlternativeCaption = ""
            .TextCaseID = Nothing  ' default to allow all cases

            ' set the a default for required column type for Primary Keys and Audit Columns
            Select Case DataSourceColumn.ColumnType

                Case EvlaVan.TorbeRel.VallaDor.ColumnType.Unspecified
                    ' primary keys are always required
                    If DataSourceColumn.IsPrimaryKey = True Then
                        .IsRequiredField = True
                    End If
                Case EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn, EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
                    ' Audit columns are disabled and hidden
                    .IsReadOnly = True
                    .IsRequiredField = False
            End Select

            ' set a sensible default for permission requirements. The user can override this
            ' but to set it to none is almost certainly a programmer error

            Select Case DataSourceColumn.AllowPermissions
                ' Any AllowPermissions value not listed leaves PermissionsRequired as NewRow()
                ' left it.
                Case TorbeRel.VallaDor.AllowPermissions.None
                    .PermissionsRequired = False
                Case TorbeRel.VallaDor.AllowPermissions.User
                    .PermissionsRequired = False
                Case TorbeRel.VallaDor.AllowPermissions.SiteManager
                    .PermissionsRequired = True
            End Select

        End With

        ' And return it to the caller

        Return Row

    End Function

    Protected Overrides Sub CustomAutoUpdateColumn(ByVal e As CCCDataColumnChangeEventArgs(Of FENSALIX_DataSource_Column_OptionsRow))

        If e.Column Is Me.TextFieldFormatColumn Then
            ' Auto-update is switched off while DateTimeOptions and UICodeDataType are set, so
            ' these assignments do not re-enter this handler. It is switched back on at the
            ' end.
            Me.AllowAutoUpdateColumns = False

            If FENSALIXBlankLibrary.IsBlank(e.ProposedValue) Then
                e.Row.DateTimeOptions = Nothing
                e.Row.UICodeDataType = Nothing
            Else
                ' The match ignores case, so "hh:mm" or "DD/MM/YY" pick the same branch as the
                ' lookup keys. For example, "HH:mm:ss" gives DateTimeOptions 2 and
                ' System.DateTime.
                Select Case CType(e.ProposedValue, String).ToLower
                    Case "dd/MM/yy".ToLower, "dd/MM/yyyy".ToLower
                        ' Medium or Short Date Formatting. 
                        e.Row.DateTimeOptions = 1
                        e.Row.UICodeDataType = "System.DateTime"
                    Case "HH:mm".ToLower, "HH:mm:ss".ToLower
                        ' Long or Short Time Formatting. 
                        e.Row.DateTimeOptions = 2
                        e.Row.UICodeDataType = "System.DateTime"
                    Case "dd/MM/yyyy HH:mm".ToLower
                        ' General Date Formatting. 
                        e.Row.DateTimeOptions = 3
                        e.Row.UICodeDataType = "System.DateTime"
                    Case "#,##0".ToLower
                        ' General Format. Display the number as it is, but with thousands separators eg 4,589. 
                        e.Row.DateTimeOptions = Nothing
                        e.Row.UICodeDataType = "System.Int32"
                    Case "£#,##0.00".ToLower, "#,##0.00".ToLower
                        ' Decimal formatting defaults to the user number decimal places. 
                        e.Row.DateTimeOptions = Nothing
                        e.Row.UICodeDataType = "System.Decimal"
                    Case "true/false".ToLower
                        e.Row.DateTimeOptions = Nothing
                        e.Row.UICodeDataType = "System.Boolean"
                    ' An unrecognised format clears both values, the same as a blank format.
                    Case Else
                        ' useful as a reset for the UICodeDataType
                        e.Row.DateTimeOptions = Nothing
                        e.Row.UICodeDataType = Nothing
                End Select
            End If

            Me.AllowAutoUpdateColumns = True
        End If

    End Sub

    Public Overrides Function GetAdditionalDataSourcesForInvalidateCache() As String()
        ' when there is a change in this table, several actual tables are updated and we 
        ' should invalidate the cache for these actual tables (in addition to this table)

        Return FENSALIX_DataSourceDataTable.GetDataSourceDataSourcesToInvalidateCache
    End Function


    Public Overrides Sub DefaultValuesFromMetaData(Row As FENSALIXDataRow)
        ' Do nothing for this table since it is a meta data table. The meta editing forms take care of this.
        ' This prevents the defaulting effect in the real database of terms which we may not want at the data level - eg text case.
    End Sub
End Class
