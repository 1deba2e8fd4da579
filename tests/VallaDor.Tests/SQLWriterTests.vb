''' <summary>
''' 001's SQL writer end to end: a typed table, built from its data source definition, and a data
''' view over it give the SELECT the table adapter sends to SQL Server, and (through the MySQL
''' formatter and FENSALIXChangeSQLServerIntoMySQL, as the command provider does) to MySQL.
''' </summary>
Public Class SQLWriterTests

    Private Const SqlServer As String = "System.Data.SqlClient"
    Private Const MySql As String = "MySql.Data.MySqlClient"

    ''' <summary>The received-SMS table, typed, over a definition made from its own columns.</summary>
    Private Shared Function CreateTable(ByRef Definition As CCCDataSourceDataSet) As FENSALIX_SMSReceivedDataTable
        FENSALIXObjectFactory.InitialiseForAssembly(GetType(CCCDataTable).Assembly, AssemblyType.Common)
        Dim proto As FENSALIX_SMSReceivedDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_SMSReceivedDataTable)()
        Definition = FENSALIXObjectFactory.CreateObject(Of CCCDataSourceDataSet)()
        Definition.DataSource.AddCCC_DataSourceRow(proto.DataSourceID, "_FENSALIX_SMSReceived", "SMS Received")
        For Each col As CCCDataColumn In proto.Columns
            Definition.Columns.Add_CCC_DataSource_ColumnRow(col, True)
        Next
        Definition.Columns.FindByDataSourceColumnName("MobileNo").MaxTextLength = 20
        Return DirectCast(FENSALIXDataTableFactory.CreateDataTable(Definition), FENSALIX_SMSReceivedDataTable)
    End Function

    ''' <summary>The SQL text the program sends for the view, to a database of the given provider.</summary>
    Private Shared Function SelectSQL(Table As CCCDataTable, Definition As CCCDataSourceDataSet, View As FENSALIXDataViewDataSet, ProviderName As String) As String
        Dim db As New FENSALIXDatabaseConnectInfo("Main", "localhost", "ProSuite", True, Nothing, Nothing)
        db.ProviderName = ProviderName
        Table.TableAdapter.SetDBInfo(db)
        Dim sql As String = Table.TableAdapter.BuildSelectCommand(Table, Definition, View, False, db).CommandText
        If ProviderName = MySql Then sql = FENSALIXObjectFactory.CreateObject(Of FENSALIXChangeSQLServerIntoMySQL)().FixSQLServerToMySQL(sql)
        Return String.Join(" ", sql.Split({" "c, vbCr(0), vbLf(0), vbTab(0)}, StringSplitOptions.RemoveEmptyEntries))
    End Function

    <Fact>
    Public Sub TypedTableWithDataView_GivesSelectForSQLServerAndMySQL()
        Dim def As CCCDataSourceDataSet = Nothing
        Dim table = CreateTable(def)
        Dim view = FENSALIXDataViewDataSet.CreateDataView(table)
        view.Columns.EnsureColumnsAreSelected(False, False, table.MobileNoColumn, table.MessageColumn, table.ReceivedDateColumn)
        view.Filters.AddRow(LogicAndOr.And, table.MobileNoColumn, FilterOperator.OperatorEquals, "07700 900123", False)
        view.SortOrders.SetColumnSortOrder(SortDirection.Descending, table.ReceivedDateColumn)

        Assert.Equal("SELECT [_FENSALIX_SMSReceived].[MobileNo] AS [MobileNo], [_FENSALIX_SMSReceived].[Message] AS [Message], [_FENSALIX_SMSReceived].[ReceivedDate] AS [ReceivedDate] " &
                     "FROM [ProSuite]..[_FENSALIX_SMSReceived] As [_FENSALIX_SMSReceived] WITH (NOLOCK) " &
                     "WHERE ([_FENSALIX_SMSReceived].[MobileNo] = '07700 900123') ORDER BY [ReceivedDate] DESC",
                     SelectSQL(table, def, view, SqlServer))

        Assert.Equal("SELECT `_FENSALIX_SMSReceived`.`MobileNo` AS `MobileNo`, `_FENSALIX_SMSReceived`.`Message` AS `Message`, `_FENSALIX_SMSReceived`.`ReceivedDate` AS `ReceivedDate` " &
                     "FROM `ProSuite`.`_FENSALIX_SMSReceived` As `_FENSALIX_SMSReceived` " &
                     "WHERE (`_FENSALIX_SMSReceived`.`MobileNo` = '07700 900123') ORDER BY `ReceivedDate` DESC",
                     SelectSQL(table, def, view, MySql))
    End Sub

    ''' <summary>
    ''' A linked column (one looked up from another table through a key of this one) is read
    ''' through a LEFT JOIN on that key.
    ''' </summary>
    <Fact>
    Public Sub LinkedColumn_IsReadThroughLeftJoinOnItsKey()
        Dim def As CCCDataSourceDataSet = Nothing
        Dim table = CreateTable(def)
        Dim linked = def.Columns.New_CCC_DataSource_ColumnRow("ContactName", Nothing, GetType(String))
        linked.ColumnType = ColumnType.LinkedColumn
        linked.LinkLinkedTable = "_FENSALIX_Contact"
        linked.LinkKeyColumnFromThisDataSource = "MobileNo"
        linked.LinkKeyColumnInLinkedTable = "MobileNumber"
        linked.LinkColumnToUseFromLinkedTable = "Name"
        def.Columns.Add_CCC_DataSource_ColumnRow(linked)
        table = DirectCast(FENSALIXDataTableFactory.CreateDataTable(def), FENSALIX_SMSReceivedDataTable)
        Dim view = FENSALIXDataViewDataSet.CreateDataView(table)
        view.Columns.EnsureColumnsAreSelected(False, False, table.MessageColumn, table.Columns("ContactName"))

        Dim sql As String = SelectSQL(table, def, view, SqlServer)

        Assert.Contains("[_FENSALIX_Contact_MobileNo_link].[Name] AS [ContactName]", sql)
        Assert.Contains("LEFT JOIN [_FENSALIX_Contact] AS [_FENSALIX_Contact_MobileNo_link] WITH (NOLOCK) ON [_FENSALIX_Contact_MobileNo_link].[MobileNumber] = [_FENSALIX_SMSReceived].[MobileNo]", sql)
    End Sub

    ''' <summary>A filter on a column the view has not selected still reaches the WHERE clause.</summary>
    <Fact>
    Public Sub FilterOnUnselectedColumn_IsWritten()
        Dim def As CCCDataSourceDataSet = Nothing
        Dim table = CreateTable(def)
        Dim view = FENSALIXDataViewDataSet.CreateDataView(table)
        view.Columns.EnsureColumnsAreSelected(False, False, table.MessageColumn)
        view.Filters.AddRow(LogicAndOr.And, table.MobileNoColumn, FilterOperator.OperatorEquals, "07700 900123", False)

        Assert.Contains("WHERE ([_FENSALIX_SMSReceived].[MobileNo] = '07700 900123')", SelectSQL(table, def, view, SqlServer))
    End Sub

    ''' <summary>
    ''' A text column filtered to a list holding only a blank still gives its WHERE clause: the column equal to the
    ''' empty text.
    ''' </summary>
    <Fact>
    Public Sub InListFilterOfABlank_OnATextColumn_IsWritten()
        Dim def As CCCDataSourceDataSet = Nothing
        Dim table = CreateTable(def)
        Dim view = FENSALIXDataViewDataSet.CreateDataView(table)
        view.Columns.EnsureColumnsAreSelected(False, False, table.MessageColumn)
        view.Filters.AddRow(LogicAndOr.And, table.MobileNoColumn, FilterOperator.OperatorInList, "", False)

        Assert.Contains("[_FENSALIX_SMSReceived].[MobileNo] = ''", SelectSQL(table, def, view, SqlServer))
    End Sub

    ''' <summary>
    ''' A local value tag is replaced by its value, and by an empty value where the local value is
    ''' Nothing.
    ''' </summary>
    <Fact>
    Public Sub LocalValueTags_AreReplaced_EvenWhereAValueIsNothing()
        Dim def As CCCDataSourceDataSet = Nothing
        Dim table = CreateTable(def)
        Dim view = FENSALIXDataViewDataSet.CreateDataView(table)
        view.Columns.EnsureColumnsAreSelected(False, False, table.MessageColumn)
        view.LocalValues("Mobile") = "07700 900123"
        view.LocalValues("Sender") = Nothing
        view.Filters.AddRow(LogicAndOr.And, table.MobileNoColumn, FilterOperator.OperatorEquals, "<localvalue:Mobile>", False).Expression2Type = ColumnType.SQLOnlyExpressionColumn
        view.Filters.AddRow(LogicAndOr.And, table.MessageColumn, FilterOperator.OperatorEquals, "<localvalue:Sender>", False).Expression2Type = ColumnType.SQLOnlyExpressionColumn

        Assert.EndsWith("WHERE ([_FENSALIX_SMSReceived].[MobileNo] = '07700 900123' AND [_FENSALIX_SMSReceived].[Message] LIKE '')", SelectSQL(table, def, view, SqlServer))
    End Sub

    ''' <summary>With no data view, the select reads every column of the data source.</summary>
    ''' <summary>A data view's user filter is copied into the filter list, made for a caller that has none.</summary>
    <Fact>
    Public Sub UserFilter_IsCopiedIntoANewFilterList()
        Dim def As CCCDataSourceDataSet = Nothing
        Dim table = CreateTable(def)
        Dim view = FENSALIXDataViewDataSet.CreateDataView(table)
        view.Filters.AddRow(LogicAndOr.And, table.MobileNoColumn, FilterOperator.OperatorEquals, "07700 900123", True)
        Dim Filters As List(Of CCCFilterValue) = Nothing

        CCCFilterValue.AddFilterToList(Filters, view)
        Assert.Equal("07700 900123", CStr(Filters.Single().Value))
    End Sub

    <Fact>
    Public Sub NoDataView_SelectsTheDataSourceColumns()
        Dim def As CCCDataSourceDataSet = Nothing
        Dim table = CreateTable(def)

        Assert.Equal("SELECT [_FENSALIX_SMSReceived].[Categories] AS [Categories], [_FENSALIX_SMSReceived].[Message] AS [Message], [_FENSALIX_SMSReceived].[MobileNo] AS [MobileNo], " &
                     "[_FENSALIX_SMSReceived].[ReceivedDate] AS [ReceivedDate], [_FENSALIX_SMSReceived].[SMSReceivedID] AS [SMSReceivedID], [_FENSALIX_SMSReceived].[UniqueMessageID] AS [UniqueMessageID] " &
                     "FROM [ProSuite]..[_FENSALIX_SMSReceived] As [_FENSALIX_SMSReceived] WITH (NOLOCK)",
                     SelectSQL(table, def, Nothing, SqlServer))
    End Sub

    ''' <summary>An editable data source's columns, asked for without its hidden ones, leave those out.</summary>
    <Fact>
    Public Sub EditableDataSource_ColumnsWithoutTheHidden_LeaveThemOut()
        Dim def As CCCDataSourceDataSet = Nothing
        Dim table = CreateTable(def)
        Dim Editable As FENSALIXDataSourceDataSetEditable = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataSourceDataSetEditable)()
        Editable.Columns.Add_CCC_DataSource_ColumnRow(table.MobileNoColumn, True)
        Editable.Columns.Add_CCC_DataSource_ColumnRow(table.MessageColumn, False)

        Assert.Equal({"MobileNo"}, Editable.GetColumnsAsTable(False, Nothing).Select().Select(Function(r) r.DataViewColumnName).ToArray())
        Assert.Equal(2, Editable.GetColumnsAsTable(True, Nothing).Rows.Count)
    End Sub

    ''' <summary>A Double converts implicitly to no date or guid, and text to a Single only for an optimistic caller.</summary>
    <Fact>
    Public Sub ImplicitConversion_FromADoubleOrToASingle_FollowsBothTypes()
        Assert.False(FENSALIXDataTypeConverter.AllowImplicitConvert(GetType(Double), GetType(DateTime), False))
        Assert.False(FENSALIXDataTypeConverter.AllowImplicitConvert(GetType(Double), GetType(Guid), False))
        Assert.False(FENSALIXDataTypeConverter.AllowImplicitConvert(GetType(String), GetType(Single), False))
        Assert.True(FENSALIXDataTypeConverter.AllowImplicitConvert(GetType(String), GetType(Single), True))
        Assert.True(FENSALIXDataTypeConverter.AllowImplicitConvert(GetType(Single), GetType(Double), False))
        Assert.True(FENSALIXDataTypeConverter.AllowImplicitConvert(GetType(Double), GetType(Single), False))
        Assert.True(FENSALIXDataTypeConverter.AllowImplicitConvert(GetType(Double), GetType(Decimal), False))
    End Sub

End Class
