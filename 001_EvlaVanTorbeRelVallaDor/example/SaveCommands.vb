Imports System.IO

''' <summary>
''' save: rows of a data source inserted, updated and deleted through the framework's table
''' adapter, which validates them and writes the audit trail; audit: the audit trail's rows.
''' </summary>
Public Module SaveCommands

    ''' <summary>
    ''' Each line of the file is an action and its Column=Value pairs, separated by " | ":
    ''' "insert | Surname=Smith | Email=s@example.org" adds a row; "update | Surname=Smith |
    ''' Email=t@example.org" sets the values on the rows the first pair selects; "delete |
    ''' Surname=Smith" deletes the rows it selects. All the changes are saved together.
    ''' </summary>
    Public Function Save(DataSourceName As String, FilePath As String) As Integer
        UserCommands.LoadSystemSettings()
        Dim Definition As CCCDataSourceDataSet = CCCMetaData.FindDataSource(DataSourceName)
        If Definition Is Nothing Then
            Console.WriteLine("No data source named '{0}'", DataSourceName)
            Return 1
        End If
        Dim Table As CCCDataTable = FENSALIXDataTableFactory.CreateDataTable(Definition)
        Dim Actions As New List(Of String())
        For Each Line As String In File.ReadAllLines(FilePath)
            If Line.Trim().Length > 0 Then Actions.Add(Line.Split({" | "}, StringSplitOptions.None))
        Next

        ' The rows that updates and deletes select are loaded first, then every change is made.
        For Each Action As String() In Actions.Where(Function(a) a(0) <> "insert")
            Dim View As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(Table)
            View.Columns.AddAllColumns(False, False)
            View.Filters.SetColumnFilter(Table.Columns(Pair(Action(1))(0)), Pair(Action(1))(1))
            Table.TableAdapter.Load(Table, View)
        Next
        Dim Inserted, Updated, Deleted As Integer
        For Each Action As String() In Actions
            Select Case Action(0)
                Case "insert"
                    Dim Row As DataRow = Table.NewRowWithDefaults()
                    For Each Key As DataColumn In Table.PrimaryKey
                        If Key.DataType Is GetType(Guid) AndAlso Row.IsNull(Key) Then Row(Key) = Guid.NewGuid()
                    Next
                    SetValues(Row, Action.Skip(1))
                    Table.Rows.Add(Row)
                    Inserted += 1
                Case "update", "delete"
                    Dim Selected As String() = Pair(Action(1))
                    For Each Row As DataRow In Table.Select().Where(Function(r) r.RowState <> DataRowState.Added AndAlso String.Equals(CStr(r(Selected(0))), Selected(1)))
                        If Action(0) = "update" Then
                            SetValues(Row, Action.Skip(2))
                            Updated += 1
                        Else
                            Row.Delete()
                            Deleted += 1
                        End If
                    Next
            End Select
        Next
        Try
            Table.TableAdapter.Save(Table)
        Catch ex As FENSALIXDataValidationException
            Console.WriteLine("Save refused: {0}", ex.Message.Trim())
            Return 1
        End Try
        Console.WriteLine("Saved {0}: {1} inserted, {2} updated, {3} deleted", DataSourceName, Inserted, Updated, Deleted)
        Return 0
    End Function

    ''' <summary>
    ''' Prints the audit trail rows, newest first, as the framework's audit trail table loads them.
    ''' </summary>
    Public Function Audit() As Integer
        Dim Trail As FENSALIX_AuditTrailDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_AuditTrailDataTable)()
        Dim View As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(Trail)
        View.Columns.AddAllColumns(False, False)
        View.SortOrders.SetColumnSortOrder(SortDirection.Descending, Trail.AuditTrailIDColumn)
        Trail.TableAdapter.Load(Trail, View)
        For Each Row As FENSALIX_AuditTrailRow In Trail
            Console.WriteLine("{0}  {1}  {2}  {3}  {4}  {5}", Row.AuditTrailID, Row.ModifiedOn, Row.ModifiedBy, Row.ChangeType, Row.TableName, Row.RowDescription)
            Console.WriteLine("    {0}", Row.ChangeInfo)
        Next
        Console.WriteLine("{0} audit trail rows", Trail.Count)
        Return 0
    End Function

    Private Function Pair(Text As String) As String()
        Return Text.Split({"="c}, 2)
    End Function

    Private Sub SetValues(Row As DataRow, Pairs As IEnumerable(Of String))
        For Each Text As String In Pairs
            Dim NameValue As String() = Pair(Text)
            Row(NameValue(0)) = If(NameValue(1).Length = 0, CObj(DBNull.Value), NameValue(1))
        Next
    End Sub

End Module
