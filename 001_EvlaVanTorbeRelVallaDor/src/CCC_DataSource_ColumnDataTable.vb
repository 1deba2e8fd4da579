''' <summary>
''' Holds the column definition rows of one data source: it creates rows with default values, checks
''' them, and answers ordered or filtered queries over them. Rows are built by the NewRow and
''' New_CCC_DataSource_ColumnRow overloads from a CCCDataColumn, an ICCCAvailableColumn, or a name,
''' expression and type. The Add_ overloads all end in AddRow. CustomValidateRow records problems as
''' broken rules instead of throwing, and ShouldGenerateCode and GetColumnsShouldNeverRemove decide
''' which columns code generation keeps. While IgnoreMetaData is true, FindDataSourceDefinition and
''' SetLinkedColumnValuesFromDataSet skip their base metadata lookups. The primary key list and the
''' name index are built on first use and reused after that.
''' </summary>
Public Class CCC_DataSource_ColumnDataTable
    Inherits baseCCC_DataSource_ColumnDataTable

    <Obsolete("Use CCCObjectFactory to create this DataTable")> _
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Carries no Obsolete attribute, so a derived class can construct the table without the
    ''' warning raised by the public constructor; the Boolean argument is never read.
    ''' </summary>
    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
        MyBase.New()
    End Sub

    Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub


    'whether or not this specific DataSourceColumn records should be saved
    ' in the data source and column screen
    Private _IgnoreMetaData As Boolean

    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    'inorder to prevent a StackOverflowException in CCCMetaData.GetMetaDataForDataSource
    ' we need a way to tell the CCC_DataSource_ColumnDataTable
    ' and related data tables to not try and autoprovide data from meta data
    ' (intellisense, security, etc) if we are currently in the process of gathering it
    Public Property IgnoreMetaData() As Boolean
        Get
            Return _IgnoreMetaData
        End Get
        Set(value As Boolean)
            _IgnoreMetaData = value
        End Set
    End Property

    ''' <summary>
    ''' While IgnoreMetaData is set, the base lookup is bypassed and whatever is already held in
    ''' m_dstDataSourceDefinition is returned, which may be Nothing if nothing was assigned.
    ''' </summary>
    Public Overrides Function FindDataSourceDefinition() As CCCDataSourceDataSet
        If IgnoreMetaData Then
            Return Me.m_dstDataSourceDefinition
        Else
            Return MyBase.FindDataSourceDefinition()
        End If
    End Function

    ''' <summary>
    ''' Builds the row through the base NewRow, not the shadowed typed one, and gives it a fresh
    ''' GUID as its DataSourceColumnID. Unlike CustomDefaultValues, this method leaves GenerateCode,
    ''' FieldWidth and DefaultFieldOrder untouched, but it does set IsListOfVals, IsRequiredField
    ''' and PermissionsRequired.
    ''' </summary>
    Public Overrides Function NewRowWithDefaults() As CCCDataRow
        Dim Row = MyBase.NewRow

        Row.DataSourceColumnID = System.Guid.NewGuid()
        Row.DBIsRequired = False
        Row.IsAutonumber = False
        Row.IsEncrypted = False
        Row.IsPrimaryKey = False
        Row.IsVisible = True
        Row.LabelIsBold = False
        Row.LabelIsItalic = False
        Row.LabelIsUnderline = False
        Row.TextIsBold = False
        Row.TextIsItalic = False
        Row.TextIsUnderline = False

        Row.IsDescriptionColumn = False
        Row.ShouldShowByDefault = False
        Row.ShouldTruncateText = False
        Row.IsHiddenField = False
        Row.SupportsSpellChecking = False
        Row.IsReadOnly = False
        Row.IsListOfVals = False
        Row.IsRequiredField = False
        Row.IsCompressed = False

        Row.IsLinkLinkedTableInnerJoin = False
        Row.ColumnBulkUpdateAvailability = EvlaVan.TorbeRel.VallaDor.ColumnBulkUpdateAvailability.Automatic
        Row.PermissionsRequired = False
        Row.IsUnicodeString = False
        Row.ExcludeInMySQL = False
        Row.HasLocalCopyOfValue = False

        CCCDataSetLibrary.DefaultIDValuesFromSingleParentRows(Row, False)
        ' Runs last because its result depends on the owning data set's data source row, not on
        ' the flags set above.
        SetAllowPermissionsDefaultValue(Row)
        Return Row
    End Function


    ''' <summary>
    ''' The new row is not added to the table. A non-empty expression makes it an ExpressionColumn;
    ''' an empty or Nothing expression (Len gives 0) makes it a DBColumn. Unlike the CCCDataColumn
    ''' overloads, no DefaultFieldOrder is assigned here.
    ''' </summary>
    Public Function New_CCC_DataSource_ColumnRow(ByVal ColumnName As String, ByVal SQLExpressionText As String, ByVal DataType As System.Type) As CCC_DataSource_ColumnRow
        Dim DefRow = NewRow()
        DefRow.DataSourceColumnName = ColumnName
        DefRow.Caption = ColumnName
        DefRow.ColumnExpressionText = SQLExpressionText
        If Len(SQLExpressionText) > 0 Then
            DefRow.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.ExpressionColumn
        Else
            DefRow.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
        End If
        ' Joins namespace and short name, so passing GetType(Integer) stores "System.Int32".
        DefRow.CodeDataType = DataType.Namespace & "." & DataType.Name
        Return DefRow
    End Function

    Public Sub Add_CCC_DataSource_ColumnRow(ByVal Row As CCC_DataSource_ColumnRow)
        AddRow(Row)
    End Sub

    ''' <summary>
    ''' Auto generates code only for DBColumn rows, so Auto combined with ExpressionColumn gives
    ''' False. Always, AlwaysAndNeverRemove and DynamicallyAddedColumn always give True, and every
    ''' other GenerateCode value gives False.
    ''' </summary>
    Public Shared Function ShouldGenerateCode(rowDSC As CCC_DataSource_ColumnRow) As Boolean
        Select Case rowDSC.GenerateCode
            Case TorbeRel.VallaDor.GenerateCode.Auto
                Select Case rowDSC.ColumnType
                    Case TorbeRel.VallaDor.ColumnType.DBColumn
                        Return True
                    Case Else
                        Return False
                End Select
            Case TorbeRel.VallaDor.GenerateCode.Always, TorbeRel.VallaDor.GenerateCode.AlwaysAndNeverRemove, TorbeRel.VallaDor.GenerateCode.DynamicallyAddedColumn
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' The first query keeps code-generated rows that are autonumber, key, description,
    ''' show-by-default or DB-required, plus rows marked AlwaysAndNeverRemove, sorted by name.
    ''' Expression columns with text are then added whatever their GenerateCode setting, along with
    ''' every column their expression definitely references.
    ''' </summary>
    Public Function GetColumnsShouldNeverRemove(ByVal cols As CCC_DataSource_ColumnRow(), ByVal availableCols As TorbeRel.VallaDor.ICCCAvailableColumnList) As List(Of CCC_DataSource_ColumnRow)
        Dim result As New List(Of CCC_DataSource_ColumnRow)

        'add criteria that we will never remove unless user explicitly asks for them to be removed
        result.AddRange((From r In cols
                         Where ShouldGenerateCode(r) AndAlso
                               (r.IsAutonumber = True OrElse
                                r.IsPrimaryKey = True OrElse
                                r.IsDescriptionColumn = True OrElse
                                r.ShouldShowByDefault = True OrElse
                                r.DBIsRequired = True OrElse
                                r.GenerateCode = TorbeRel.VallaDor.GenerateCode.AlwaysAndNeverRemove)
                         Order By r.DataSourceColumnName).ToList())

        'add expression columns
        If (From r In cols
            Where r.ColumnType = TorbeRel.VallaDor.ColumnType.ExpressionColumn AndAlso
                  Len(r.ColumnExpressionText) > 0).Count > 0 Then
            ' Every expression column gets its own pass through this loop. As a result, a column
            ' referenced only by a nested expression column is still picked up when that column is
            ' visited.
            For Each c In (From r In cols
                           Where r.ColumnType = TorbeRel.VallaDor.ColumnType.ExpressionColumn AndAlso
                                 Len(r.ColumnExpressionText) > 0)
                ' The Contains checks keep a column out of the list twice, for example when it
                ' both qualifies by flag and is referenced by an expression.
                If result.Contains(c) = False Then
                    result.Add(c)
                End If

                For Each colname In VallaDor.FENSALIXFieldLibrary.GetDefiniteColumnNamesFromExpression(c.ColumnExpressionText, availableCols)
                    ' A name returned by the expression parser that matches no row in cols is
                    ' silently skipped.
                    Dim col = (From r In cols
                               Where r.DataSourceColumnName = colname).FirstOrDefault
                    If Not col Is Nothing AndAlso result.Contains(col) = False Then
                        result.Add(col)
                    End If
                Next
            Next
            'This increases CPU to process the proc as exp cols are permanent and
            ' will account for this CPU increase when run once.
            'Additionally, the default sort here is what is used as the resultant Column Delta Logic Order.
            'We need to ensure that exp cols are always near the top so we don't compile a formula
            ' on a column that has not already been compiled/generated
            result = (From r In result Order By r.DataSourceColumnName).ToList()
        End If


        ' When there are no expression columns, the list keeps the name order produced by the
        ' first query and no second sort is done.
        Return result
    End Function
    ''' <summary>
    ''' These defaults differ from NewRowWithDefaults: GenerateCode becomes Always,
    ''' CanExpandFieldWidth becomes True, and FieldWidth and DefaultFieldOrder are cleared to
    ''' Nothing. No new DataSourceColumnID is assigned here.
    ''' </summary>
    Public Overrides Sub CustomDefaultValues(ByVal Row As CCC_DataSource_ColumnRow)
        Row.DBIsRequired = False
        Row.IsAutonumber = False
        Row.IsDescriptionColumn = False
        Row.IsEncrypted = False
        Row.IsHiddenField = False
        Row.IsPrimaryKey = False
        Row.IsVisible = True
        Row.IsReadOnly = False
        Row.ShouldShowByDefault = False
        Row.ShouldTruncateText = False
        Row.FieldWidth = Nothing
        Row.DefaultFieldOrder = Nothing
        Row.TextIsBold = False
        Row.TextIsItalic = False
        Row.TextIsUnderline = False
        Row.LabelIsBold = False
        Row.LabelIsItalic = False
        Row.LabelIsUnderline = False
        Row.SupportsSpellChecking = False
        Row.CanExpandFieldWidth = True
        Row.GenerateCode = VallaDor.GenerateCode.Always
        Row.IsCompressed = False
        Row.IsLinkLinkedTableInnerJoin = False
        Row.IsUnicodeString = False
        Row.ColumnBulkUpdateAvailability = ColumnBulkUpdateAvailability.Automatic
        Row.ExcludeInMySQL = False
        Row.HasLocalCopyOfValue = False

        SetAllowPermissionsDefaultValue(Row)
    End Sub
    ''' <summary>
    ''' There are three outcomes. The metadata default is used when the data source allows column
    ''' permissions, and also when the table is not in a CCCDataSourceDataSet or that set has no
    ''' DataSourceRow. None is used only when a data source row exists and disallows column
    ''' permissions.
    ''' </summary>
    Public Sub SetAllowPermissionsDefaultValue(ByVal Row As CCC_DataSource_ColumnRow)
        Dim dsDS As CCCDataSourceDataSet = TryCast(Me.DataSet, CCCDataSourceDataSet)
        If Not dsDS Is Nothing AndAlso Not dsDS.DataSourceRow Is Nothing Then
            If dsDS.DataSourceRow.AllowColumnPermissions Then
                Row.AllowPermissions = CCCBase.CCCbaseSharedReplaceableLibrary(Of TorbeRel.VallaDor.CCCMetaData).GetInstance().GetDefaultValueForFieldLevelPermissionsOnColumns()
            Else
                Row.AllowPermissions = EvlaVan.TorbeRel.VallaDor.AllowPermissions.None
            End If
        Else
            Row.AllowPermissions = CCCBase.CCCbaseSharedReplaceableLibrary(Of TorbeRel.VallaDor.CCCMetaData).GetInstance().GetDefaultValueForFieldLevelPermissionsOnColumns()
        End If
    End Sub


    ''' <summary>
    ''' Problems are added to Row.BrokenRules rather than thrown, and the base rules are collected
    ''' first. A missing ColumnType yields one rule and skips the bulk-update and type-specific
    ''' checks, but the later checks still run.
    ''' </summary>
    Public Overrides Sub CustomValidateRow(ByVal Row As CCC_DataSource_ColumnRow)
        MyBase.CustomValidateRow(Row)

        If Row.ColumnType Is Nothing Then
            Row.BrokenRules.Add("Column Type cannot be blank")
        Else
            ' Produces only a warning. For example, with Auto GenerateCode on an ExpressionColumn,
            ' ShouldGenerateCode is False, so forcing bulk update to Always cannot take effect.
            If Not Row.ColumnBulkUpdateAvailability Is Nothing AndAlso
               Row.ColumnBulkUpdateAvailability = ColumnBulkUpdateAvailability.Always AndAlso
               Not CCC_DataSource_ColumnDataTable.ShouldGenerateCode(Row) Then
                Row.BrokenRules.Add("Bulk Updating is forced to be available but code will not be generated due to the Generate Code option, therefore this column will not be available for bulk updating", TorbeRel.VallaDor.EnforcementLevel.WarningEnforcement)
            End If

            Select Case Row.ColumnType
                Case ColumnType.LinkedColumn
                    ' A linked column needs all four link settings. Each blank or whitespace-only
                    ' one adds its own rule, so a row with none of them set gets four rules.
                    If Row.LinkColumnToUseFromLinkedTable Is Nothing OrElse Row.LinkColumnToUseFromLinkedTable.Trim().Length = 0 Then
                        Row.BrokenRules.Add("Column to use from Linked Table cannot be blank")
                    End If
                    If Row.LinkKeyColumnFromThisDataSource Is Nothing OrElse Row.LinkKeyColumnFromThisDataSource.Trim().Length = 0 Then
                        Row.BrokenRules.Add("Key Column from this data source cannot be blank")
                    End If
                    If Row.LinkKeyColumnInLinkedTable Is Nothing OrElse Row.LinkKeyColumnInLinkedTable.Trim().Length = 0 Then
                        Row.BrokenRules.Add("Key Column in Linked Table cannot be blank")
                    End If
                    If Row.LinkLinkedTable Is Nothing OrElse Row.LinkLinkedTable.Trim().Length = 0 Then
                        Row.BrokenRules.Add("Linked table (or view) cannot be blank")
                    End If
                Case ColumnType.ExpressionColumn, ColumnType.SQLOnlyExpressionColumn
                    If Row.ColumnExpressionText Is Nothing OrElse Row.ColumnExpressionText.Trim.Length = 0 Then
                        Row.BrokenRules.Add("Column Expression Text cannot be blank")
                    End If
            End Select
        End If

        ' Checked for every column type, including rows whose ColumnType is missing.
        If Row.CodeDataType Is Nothing OrElse Row.CodeDataType.Trim.Length = 0 Then
            Row.BrokenRules.Add("Code Data Type cannot be blank")
        End If

        ' The two lookup fields must be set together. For example, a lookup data source name with
        ' a blank key column name yields only the second message.
        If (Row.LookupDataSourceName IsNot Nothing AndAlso Row.LookupDataSourceName.Trim().Length > 0) OrElse (Row.LookupDataSourceColumnName IsNot Nothing AndAlso Row.LookupDataSourceColumnName.Trim().Length > 0) Then
            If Row.LookupDataSourceName Is Nothing OrElse Row.LookupDataSourceName.Trim().Length = 0 Then
                Row.BrokenRules.Add("Lookup data source cannot be blank if lookup key column name is set")
            End If
            If Row.LookupDataSourceColumnName Is Nothing OrElse Row.LookupDataSourceColumnName.Trim.Length = 0 Then
                Row.BrokenRules.Add("Lookup Key Column Name cannot be blank if lookup data source is set")
            End If
        End If

        Dim hasDefault As Boolean
        ' hasDefault is true for any non-empty DefaultValue text, even when the conversion below
        ' fails. It feeds the hidden and read-only checks further down.
        If Len(Row.DefaultValue) > 0 Then
            'make sure value can be converted to DefaultValue
            hasDefault = True
            Dim dataType As System.Type = Nothing
            dataType = CCCFieldLibrary.FENSALIXConvertDataTypeFromString(Row.CodeDataType)
            ' When CodeDataType cannot be resolved to a type, the default value is not tested at
            ' all.
            If Not dataType Is Nothing Then
                Try
                    ' The converted value is discarded. The call only proves that conversion
                    ' succeeds, and any exception's message is copied into the rule text.
                    Dim oConverted = CCCDataTypeConverter.Convert(Row.DefaultValue, dataType)
                Catch ex As Exception
                    Row.BrokenRules.Add("Default value '" & Row.DefaultValue & "' for column '" & Row.DataSourceColumnName & "' is not valid: " & ex.Message)
                End Try
            End If
        End If

        ' This block and the three after it pair Hidden or ReadOnly with DBIsRequired. Without a
        ' default value the pairing is a strict error because the user cannot supply the value;
        ' with a default it is only a warning.
        If Not Row.IsHiddenField Is Nothing AndAlso
           CBool(Row.IsHiddenField) Then
            If Not Row.DBIsRequired Is Nothing AndAlso CBool(Row.DBIsRequired) AndAlso
               hasDefault = False Then
                Row.BrokenRules.Add("The column '" & Row.DataSourceColumnName & "' cannot be both Required and Hidden. The user will not be able to provide the required value.", TorbeRel.VallaDor.EnforcementLevel.StrictEnforcement)
            End If
        End If
        If Not Row.IsHiddenField Is Nothing AndAlso
           CBool(Row.IsHiddenField) Then
            If Not Row.DBIsRequired Is Nothing AndAlso CBool(Row.DBIsRequired) AndAlso
               hasDefault = True Then
                Row.BrokenRules.Add("The column '" & Row.DataSourceColumnName & "' is both Required and Hidden. Since it also has a default value, this is valid, but the user will not be able to change the default value.", TorbeRel.VallaDor.EnforcementLevel.WarningEnforcement)
            End If
        End If
        If Not Row.IsReadOnly Is Nothing AndAlso
           CBool(Row.IsReadOnly) Then
            If Not Row.DBIsRequired Is Nothing AndAlso CBool(Row.DBIsRequired) AndAlso
               hasDefault = False Then
                Row.BrokenRules.Add("The column '" & Row.DataSourceColumnName & "' cannot be both Required and ReadOnly. The user will not be able to provide the required value.", TorbeRel.VallaDor.EnforcementLevel.StrictEnforcement)
            End If
        End If
        If Not Row.IsReadOnly Is Nothing AndAlso
           CBool(Row.IsReadOnly) Then
            If Not Row.DBIsRequired Is Nothing AndAlso CBool(Row.DBIsRequired) AndAlso
               hasDefault = True Then
                Row.BrokenRules.Add("The column '" & Row.DataSourceColumnName & "' is both Required and ReadOnly. Since it also has a default value, this is valid, but the user will not be able to change the default value.", TorbeRel.VallaDor.EnforcementLevel.WarningEnforcement)
            End If
        End If
    End Sub

    'this can be slow so only use it in programming tasks
    Public Shared Function LoadForDataSourceColumnName(ByVal DataSourceID As System.Guid,
                                                       ByVal DataSourceColumnName As String) As CCC_DataSource_ColumnRow
        ' Every call creates a new table through CCCObjectFactory and loads from the database, so
        ' the returned row belongs to that new table, not to this one.
        CCCCheck.CheckNotNothing(DataSourceID, "DataSourceID")
        CCCCheck.CheckNotBlank(DataSourceColumnName, "DataSourceColumnName")

        Dim Table = CCCObjectFactory.CreateObject(Of CCC_DataSource_ColumnDataTable)
        Dim View = CCCDataViewDataSet.CreateDataView(Table)
        View.Columns.AddAllColumns(True)
        View.Filters.SetColumnFilter(Table.DataSourceIDColumn, DataSourceID)
        View.Filters.SetColumnFilter(Table.DataSourceColumnNameColumn, DataSourceColumnName)
        ' The two column filters limit the load to rows matching both the data source ID and the
        ' column name.
        Table.TableAdapter.Load(Table, View)
        ' Both zero matches and more than one match give Nothing.
        If Table.Rows.Count = 1 Then
            Return CType(Table.Rows(0), CCC_DataSource_ColumnRow)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Uses the same list of data sources whose cache is invalidated for the data source table.
    ''' </summary>
    Public Overrides Function GetAdditionalDataSourcesForInvalidateCache() As String()
        Return TorbeRel.VallaDor.CCC_DataSourceDataTable.GetDataSourceDataSourcesToInvalidateCache()
    End Function

    Public Overrides Sub AddColumnsForLoadingRowToEdit(ByVal View As CCCDataViewDataSet)
        ' At design time the base column set is used. Otherwise the metadata library supplies the
        ' columns against the default database connection info.
        If CCCEnvironmentLibrary.IsDesignTime() Then
            MyBase.AddColumnsForLoadingRowToEdit(View)
        Else
            CCCMetaDataLibrary.AddColumnsForDataSourceColumnTable(View.Columns, CCCDatabaseConnectInfo.DefaultDatabaseDBInfo)
        End If
    End Sub

    ''' <summary>
    ''' Filled on the first call to GetPrimaryKeyColumns and returned unchanged on every later call.
    ''' </summary>
    Private m_PrimaryKeyColumns() As CCC_DataSource_ColumnRow

    Public Function GetPrimaryKeyColumns() As IEnumerable(Of CCC_DataSource_ColumnRow)
        If m_PrimaryKeyColumns Is Nothing Then
            ' Rows with no DefaultFieldOrder sort as Int16.MaxValue (32767), so they come last;
            ' ties are broken by column name. For example, keys with orders 2, none and 1 come
            ' back as 1, 2, then the unordered one.
            Dim sel = (From dsc In Me _
                       Where dsc.IsPrimaryKey _
                       Order By IIf(dsc.DefaultFieldOrder.HasValue, dsc.DefaultFieldOrder.GetValueOrDefault, Int16.MaxValue), dsc.DataSourceColumnName)


            m_PrimaryKeyColumns = sel.ToArray
        End If
        Return m_PrimaryKeyColumns
    End Function

    'Sometimes you need to call a column by its database name,
    'this can be handy when there is a simple or composite primary key.
    Public Function FindSinglePrimaryKeyColumnName() As String
        Dim sel = GetPrimaryKeyColumns()
        ' Returns Nothing both when there is no key and when the key is composite.
        If sel.Count = 1 Then
            Return sel.First.DataSourceColumnName
        Else
            Return Nothing
        End If
    End Function
    Public Function IsPrimaryKeyAnIdentityColumn() As Boolean
        Dim sel = GetPrimaryKeyColumns()
        If sel.Count = 1 Then
            ' An unset IsAutonumber counts as False. A composite key is never reported as an
            ' identity.
            Return sel(0).IsAutonumber.GetValueOrDefault()
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Nothing is cached here. The deferred query re-reads the rows each time the result is
    ''' enumerated, using the same order as the primary key list.
    ''' </summary>
    Public Function GetDescriptionColumns() As IEnumerable(Of CCC_DataSource_ColumnRow)
        Dim sel = (From dsc In Me _
                   Where dsc.IsDescriptionColumn _
                   Order By IIf(dsc.DefaultFieldOrder.HasValue, dsc.DefaultFieldOrder.GetValueOrDefault, Int16.MaxValue), dsc.DataSourceColumnName)
        Return sel
    End Function

    Public Function GetDBColumns() As IEnumerable(Of CCC_DataSource_ColumnRow)
        Return GetColumnsByColumnType(ColumnType.DBColumn, False)
    End Function

    ''' <summary>
    ''' With ExcludeType False the method keeps rows of the given type; with True it keeps all other
    ''' types. Rows with no ColumnType are left out in both modes, and results follow the
    ''' SelectOrdered order.
    ''' </summary>
    Public Function GetColumnsByColumnType(ByVal ColumnType As ColumnType, ByVal ExcludeType As Boolean) As IEnumerable(Of CCC_DataSource_ColumnRow)
        Return (From dsc In SelectOrdered()
                Where dsc.ColumnType.HasValue AndAlso
                      CBool(IIf(ExcludeType, Not (dsc.ColumnType.Value = ColumnType), dsc.ColumnType.Value = ColumnType)))
    End Function

    ''' <summary>
    ''' Name index created on the first FindByDataSourceColumnName call and reused after that.
    ''' </summary>
    Private m_Index As FENSALIXDataTableIndex(Of CCC_DataSource_ColumnRow, String)

    ''' <summary>
    ''' Sorts by DefaultFieldOrder, with unset orders treated as 32767, and then by column name.
    ''' </summary>
    Public Function SelectOrdered() As IEnumerable(Of CCC_DataSource_ColumnRow)
        Return (From dsc In Me _
                Order By IIf(dsc.DefaultFieldOrder.HasValue, dsc.DefaultFieldOrder.GetValueOrDefault,
                             Int16.MaxValue), dsc.DataSourceColumnName)
    End Function

    Public Function FindByDataSourceColumnName(ByVal DataSourceColumnName As String) As CCC_DataSource_ColumnRow
        If m_Index Is Nothing Then
            m_Index = New FENSALIXDataTableIndex(Of CCC_DataSource_ColumnRow, String)(Me, DataSourceColumnNameColumn, False)
        End If
        Return m_Index.Find(DataSourceColumnName)
    End Function
    Public Function ContainsColumn(ByVal ColumnName As String) As Boolean
        Return Not FindByDataSourceColumnName(ColumnName) Is Nothing
    End Function

    ''' <summary>
    ''' Unset orders count as 0. Orders 3, 7 and unset give 8, and an empty table gives 1. If the
    ''' maximum is already 32767, CShort overflows and throws.
    ''' </summary>
    Public Function GetNextDefaultFieldOrder() As Int16
        Dim MaxOrder As Int16 = 0
        If Count > 0 Then
            MaxOrder = Max(Function(r As CCC_DataSource_ColumnRow) r.DefaultFieldOrder.GetValueOrDefault())
        End If

        If MaxOrder = 0 Then
            Return 1
        Else
            Return CShort(MaxOrder + 1)
        End If
    End Function

    Public Sub AddColumns(ByVal ParamArray DataColumnsToAdd() As CCCDataColumn)
        AddColumns(True, DataColumnsToAdd)
    End Sub
    Public Sub AddColumns(ByVal MakeColumnsVisible As Boolean, ByVal ParamArray DataColumnsToAdd() As CCCDataColumn)
        CCCCheck.CheckNotNothing(DataColumnsToAdd, "Columns")
        ' Each row is added before the next one is built, so GetNextDefaultFieldOrder sees it.
        ' This gives the added columns consecutive orders.
        For Each Column As CCCDataColumn In DataColumnsToAdd
            Add_CCC_DataSource_ColumnRow(Column, MakeColumnsVisible)
        Next
    End Sub

    Public Sub Add_CCC_DataSource_ColumnRow(ByVal ColumnName As String, ByVal SQLExpressionText As String, ByVal DataType As System.Type)
        Dim DefRow = New_CCC_DataSource_ColumnRow(ColumnName, SQLExpressionText, DataType)
        Add_CCC_DataSource_ColumnRow(DefRow)
    End Sub

    Public Sub Add_CCC_DataSource_ColumnRow(ByVal Column As CCCDataColumn)
        Dim DefRow = New_CCC_DataSource_ColumnRow(Column)
        Add_CCC_DataSource_ColumnRow(DefRow)
    End Sub
    ''' <summary>
    ''' The row is not added, so building two rows without adding the first gives both the same
    ''' DefaultFieldOrder.
    ''' </summary>
    Public Function New_CCC_DataSource_ColumnRow(ByVal Column As CCCDataColumn) As CCC_DataSource_ColumnRow
        Dim Row = NewRow()
        Row.DataSourceColumnName = Column.ColumnName
        Row.Caption = Column.Caption
        Row.CodeDataType = Column.DataType.ToString()
        Row.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
        Row.DefaultFieldOrder = GetNextDefaultFieldOrder()
        Return Row
    End Function
    Public Sub Add_CCC_DataSource_ColumnRow(ByVal Column As CCCDataColumn, ByVal IsVisible As Boolean)
        Dim DefRow = New_CCC_DataSource_ColumnRow(Column, IsVisible)
        Add_CCC_DataSource_ColumnRow(DefRow)
    End Sub
    ''' <summary>
    ''' Same as the single-argument overload except that IsVisible is taken from the caller.
    ''' </summary>
    Public Function New_CCC_DataSource_ColumnRow(ByVal Column As CCCDataColumn, ByVal IsVisible As Boolean) As CCC_DataSource_ColumnRow
        Dim Row = NewRow()
        Row.DataSourceColumnName = Column.ColumnName
        Row.Caption = Column.Caption
        Row.CodeDataType = Column.DataType.ToString()
        Row.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
        Row.DefaultFieldOrder = GetNextDefaultFieldOrder()
        Row.IsVisible = IsVisible
        Return Row
    End Function
    ''' <summary>
    ''' Shadows the base NewRow to return the typed row; the row is not added to the table.
    ''' </summary>
    Public Shadows Function NewRow() As CCC_DataSource_ColumnRow
        Return CType(MyBase.NewRow, CCC_DataSource_ColumnRow)
    End Function

    ' Converts a CCCAvailableColumnRow to a CCC_DataSource_ColumnRow
    ' by simply initializing the row properties from the Column, but
    ' does not yet add the Row to the DataTable
    Public Shadows Function NewRow(ByVal Column As ICCCAvailableColumn) As CCC_DataSource_ColumnRow
        Dim row As CCC_DataSource_ColumnRow = NewRow()

        row.DataSourceColumnName = Column.ColumnName
        row.Caption = Column.Caption
        row.AlternativeCaption = Column.AlternativeCaption
        row.ColumnCategoryText = Column.ColumnCategoryText
        row.DescriptiveText = Column.DescriptiveText
        row.CodeDataType = Column.CodeDataType
        row.CanExpandFieldWidth = Column.CanAdjustFieldWidth
        row.DefaultFieldOrder = Column.ColumnOrder
        row.ColumnType = Column.ColumnType
        row.FieldWidth = Column.ColumnWidth

        row.DataSourceID = Column.DataSourceID
        row.DateTimeOptions = Column.DateTimeOptions
        row.DBIsRequired = Column.DBIsRequired
        row.DefaultValue = Column.DefaultValue
        row.EnumName = Column.EnumName
        row.IsAutonumber = Column.IsAutoNumber
        row.IsCompressed = Column.IsCompressed
        row.IsDescriptionColumn = Column.IsDescriptionColumn
        row.IsHiddenScreenContext = Column.IsHiddenScreenContext
        row.IsPrimaryKey = Column.IsPrimaryKey
        row.IsReadOnlyScreenContext = Column.IsReadOnlyScreenContext
        row.IsRequiredField = Column.IsRequiredField
        row.IsRequiredScreenContext = Column.IsRequiredScreenContext
        row.IsVisible = Column.IsVisible
        row.LookupDatabaseLogicalName = Column.LookupDatabaseLogicalName
        row.LookupDataSourceColumnName = Column.LookupDataSourceColumnName
        row.LookupDataSourceName = Column.LookupDataSourceName
        row.LookupDataViewID = Column.LookupDataViewID
        row.LookupType = Column.LookupType
        row.MaxTextLength = Column.MaxTextLength
        row.PermissionLookupField_Column = Column.PermissionLookupField_Column
        row.PermissionLookupField_Database = Column.PermissionLookupField_Database
        row.PermissionLookupField_Table = Column.PermissionLookupField_Table
        row.PermissionsRequired = Column.PermissionsRequired
        row.RangeMaxValue = Column.RangeMaxValue
        row.RangeMinValue = Column.RangeMinValue
        row.ShouldShowByDefault = Column.ShouldShowByDefault
        row.UseOfflineOrOnlineData = Column.UseOfflineOrOnlineData
        row.ValidationRegex = Column.ValidationRegex
        row.ValidationRegexEnforcementLevel = Column.ValidationRegexEnforcementLevel
        row.ValidationRegexMessage = Column.ValidationRegexMessage
        row.ValidationRegexRuleType = Column.ValidationRegexRuleType

        ' Replaces the category copied earlier. It stays the same when non-empty and is otherwise
        ' derived from the row's flags.
        row.ColumnCategoryText = GetUpdatedColumnCategoryText(Column)

        Return row
    End Function

    ''' <summary>
    ''' The first match wins: existing text, then primary key, then description, then
    ''' show-by-default, then "Other". For example, a key column that is also a description column
    ''' gets "Unique Key". Two of the names begin with a space, and any comparison against them must
    ''' include it.
    ''' </summary>
    Public Shared Function GetUpdatedColumnCategoryText(ByVal Column As ICCCAvailableColumn) As String
        Dim NewCategoryText = ""
        If Len(Column.ColumnCategoryText) > 0 Then
            NewCategoryText = Column.ColumnCategoryText
        ElseIf Column.IsPrimaryKey Then
            NewCategoryText = "Unique Key"
        ElseIf Column.IsDescriptionColumn Then
            NewCategoryText = " Description Columns"
        ElseIf Column.ShouldShowByDefault Then
            NewCategoryText = " Show By Default Columns"
        Else
            NewCategoryText = "Other"
        End If
        Return NewCategoryText
    End Function

    ' Update the ColumnCategoryText for each row according to the logic
    ' that we use for creating categories dynamically on the screen
    Public Sub UpdateColumnCategoryText()
        ' ReadOnly is cleared so the assignments below are allowed. It is not set back afterwards.
        ColumnCategoryTextColumn.ReadOnly = False

        For Each Row In [Select]()
            ' Passing the row as the ICCCAvailableColumn argument means its existing category is
            ' kept when non-empty and derived from its flags only when empty.
            Row.ColumnCategoryText = GetUpdatedColumnCategoryText(Row)
        Next
    End Sub

    Public Overrides Function SetLinkedColumnValuesFromDataSet(Row As CCCDataRow, ColumnsAlreadyLoaded() As CCCDataColumn, ColumnsNeeded() As CCCDataColumn) As CCCDataColumn()
        ' While IgnoreMetaData is set, no linked values are loaded and an empty array is returned
        ' without calling the base method.
        If Me.IgnoreMetaData = False Then
            Return MyBase.SetLinkedColumnValuesFromDataSet(Row, ColumnsAlreadyLoaded, ColumnsNeeded)
        Else
            Return New CCCDataColumn() {}
        End If
    End Function
    ''' <summary>
    ''' The empty override means no metadata-driven default values are applied to rows of this
    ''' table.
    ''' </summary>
    Public Overrides Sub DefaultValuesFromMetaData(Row As CCCDataRow)

    End Sub
End Class
