' Applies a configured bulk update to rows of a CCCDataTable, or works out how many rows it would
' change. ExecuteAction and ValidateAction both go through ExecuteActionCore. It either rewrites
' rows already in memory, or loads matching rows from the database into a schema clone, updates
' them and saves inside a transaction. ExecuteActionInMemoryData walks the update columns in order
' and hands each one to an Update helper by value kind; the Test helpers mirror them without
' writing. The helpers share one flag per row, so a row changed by several columns counts once.
' Initialise must run before any other call.
Imports System.Collections.Generic

''' <summary>
''' Settings come from Initialise, and NumberRowsLastUpdated holds the changed-row count of the last
''' execute or validate call that had update columns.
''' </summary>
Public Class CCCDataUpdateAction
  Inherits CCCAction

#Region "Fields"

  Private m_numrowslastupdated As Integer
  Private m_ActionDefinition As CCCActionDataUpdateDataSet
  ''' <summary>
  ''' Nothing leaves the choice to the table; see GetInMemoryUpdatesOnly.
  ''' </summary>
  Private _InMemoryUpdatesOnly As Boolean?
  ''' <summary>
  ''' When False no rules are produced, and the database path also turns off data validation before
  ''' saving.
  ''' </summary>
  Private _IncludeValidation As Boolean

#End Region

#Region "Properties"

  Public Property InMemoryUpdatesOnly() As Boolean?
    Get
      Return _InMemoryUpdatesOnly
    End Get
    Set(value As Boolean?)
      _InMemoryUpdatesOnly = value
    End Set
  End Property

  Public Property IncludeValidation() As Boolean
    Get
      Return _IncludeValidation
    End Get
    Set(value As Boolean)
      _IncludeValidation = value
    End Set
  End Property

  ''' <summary>
  ''' Counts rows whose value actually changed, not rows touched.
  ''' </summary>
  Public Property NumberRowsLastUpdated As Integer
    Get
      Return m_numrowslastupdated
    End Get
    Set(ByVal Value As Integer)
      m_numrowslastupdated = Value
    End Set
  End Property

#End Region

#Region "Initialise"

  Public Sub New()
    'NOP
  End Sub

  Public Sub Initialise(ByVal ActionDefinition As CCCActionDataUpdateDataSet)
    ' Leaves InMemoryUpdatesOnly as Nothing, so the table decides, and skips validation.
    Initialise(ActionDefinition, Nothing, False)
  End Sub

  Public Sub Initialise(ByVal ActionDefinition As CCCActionDataUpdateDataSet, ByVal InMemoryUpdatesOnly As Boolean?, ByVal IncludeValidation As Boolean)
    m_ActionDefinition = ActionDefinition
    Me.InMemoryUpdatesOnly = InMemoryUpdatesOnly
    Me.IncludeValidation = IncludeValidation
  End Sub

#End Region

#Region "Action Definition"

  Public ReadOnly Property ActionDefinition() As CCCActionDataUpdateDataSet
    Get
      Return m_ActionDefinition
    End Get
  End Property

#End Region

#Region "Validate & Execute Action"

  ' ----------------------------------------------------------------------
  Public Overloads Function ValidateAction(ByVal table As CCCDataTable, ByVal rowfilter As CCCDataViewDataSet) As CCCBrokenRulesList
    ' Runs the update with ValidateOnly set: in-memory work goes to a copy and the database path
    ' saves nothing, so rules come back without the caller's table changing. The result is Nothing
    ' unless IncludeValidation is set.
    Return ExecuteActionCore(table, rowfilter, Nothing, False, True)
  End Function

  ' ----------------------------------------------------------------------
  Public Overrides Function ValidateAction(ByVal table As CCCDataTable, ByVal rowfilter As CCCDataViewDataSet, ByVal SelectedRows() As CCCDataRow, ByVal UseSelectedRows As Boolean) As CCCBrokenRulesList
    Return ExecuteActionCore(table, rowfilter, SelectedRows, UseSelectedRows, True)
  End Function

  ' ----------------------------------------------------------------------
  Public Overloads Sub ExecuteAction(ByVal table As CCCDataTable, ByVal rowfilter As CCCDataViewDataSet)
    ' The rules are dropped here; NumberRowsLastUpdated still carries the count.
    ExecuteActionCore(table, rowfilter, Nothing, False, False)
  End Sub

  ' ----------------------------------------------------------------------
  Public Overrides Sub ExecuteAction(ByVal table As CCCDataTable, ByVal rowfilter As CCCDataViewDataSet, ByVal SelectedRows() As CCCDataRow, ByVal UseSelectedRows As Boolean)
    ExecuteActionCore(table, rowfilter, SelectedRows, UseSelectedRows, False)
  End Sub

  ' ----------------------------------------------------------------------
  Protected Function ExecuteActionCore(ByVal table As CCCDataTable, ByVal rowfilter As CCCDataViewDataSet, ByVal SelectedRows() As CCCDataRow, ByVal UseSelectedRows As Boolean, ByVal ValidateOnly As Boolean) As CCCBrokenRulesList

    ' Table, filter and a matching data source are checked before any row is touched.
    CCCCheck.CheckNotNothing(table, "table")
    CCCCheck.CheckNotNothing(rowfilter, "rowfilter")
    CCCCheck.CheckCondition(table.DataSourceID.Equals(m_ActionDefinition.FENSALIX_ActionDataUpdate.Item(0).DataSourceID), "DataSourceID for table and ActionDefinition don't match.")

    ' All work, including the early Nothing return, runs inside this execution context, which is
    ' disposed on every exit.
    Using SetTargetSession As New CCCExecutionContext("BulkUpdates")

      ' With no update columns nothing is changed, Nothing is returned and NumberRowsLastUpdated
      ' keeps its old value.
      If m_ActionDefinition.FENSALIX_ActionDataUpdateColumn.Count > 0 Then
        If GetInMemoryUpdatesOnly(table) Then
          Dim rules As CCCBrokenRulesList = Nothing

          Dim intsInMemoryData As DataRow()

          If ValidateOnly Then
            Dim t As CCCDataTable
            If UseSelectedRows Then
              ' Clone copies schema only. Importing the selected rows and accepting changes gives
              ' a copy whose rows start unchanged, leaving the caller's rows alone.
              t = table.Clone
              For Each crow As CCCDataRow In SelectedRows
                t.ImportRow(crow)
              Next
              t.AcceptChanges()
              intsInMemoryData = t.Select()
            Else
              ' Copy takes schema and data, so the filter selects rows of the copy, not of the
              ' caller's table.
              t = table.Copy

              intsInMemoryData = t.Select(rowfilter)
            End If

            m_numrowslastupdated = ExecuteActionInMemoryData(ActionDefinition, t, intsInMemoryData)

            If IncludeValidation Then
              rules = t.Validate(False) '(AllowWarnings)
            End If
          Else
            If UseSelectedRows Then
              ' Execute mode writes straight into the caller's rows; selected rows are used as
              ' given, without the row filter.
              intsInMemoryData = SelectedRows
            Else
              intsInMemoryData = table.Select(rowfilter)
            End If

            m_numrowslastupdated = ExecuteActionInMemoryData(ActionDefinition, table, intsInMemoryData)

            If IncludeValidation Then
              rules = table.Validate(False) '(AllowWarnings)
            End If
          End If

          Return rules
        Else

          Dim Rules As CCCBrokenRulesList = Nothing

          ' Load, update and save share one transaction scope, which is completed also in
          ' validate-only mode, where nothing is saved.
          Using te As New CCCTransactionScope
            ' This path works on a fresh schema clone filled from the database, so rows in the
            ' caller's table are never changed here.
            Dim t As CCCDataTable = table.Clone
            Dim v As CCCDataViewDataSet = rowfilter.Copy()

            'Since this may be firing in validateonly mode, we must clone these items to be safe
            UpdateViewWithColumnsNeeded(t, v, ActionDefinition, IncludeValidation)

            ' Selected rows narrow the load only for a single-column key; with a composite or
            ' missing key the copied row filter alone decides which rows load.
            If UseSelectedRows AndAlso t.PrimaryKey.Count = 1 Then
              Dim pk As DataColumn = t.PrimaryKey(0)

              'Clear out any other filters on primary key, and replace them with our list of primary keys in selected rows
              v.Filters.Clear()
              Dim PKList As New List(Of Object)
              For Each sel As CCCDataRow In SelectedRows
                ' Selecting rows with keys 4 and 9 makes the key filter an in-list of 4 and 9.
                PKList.Add(sel.RowPrimaryKey)
              Next
              v.Filters.SetColumnFilter(pk, PKList, FilterOperator.OperatorInList)
            End If

            t.TableAdapter.Load(t, v)

            ' Every loaded row goes through the update.
            m_numrowslastupdated = ExecuteActionInMemoryData(ActionDefinition, t)

            ' Save then runs at the audit trail and action log level.
            t.TableAdapter.AuditTrailLevel = AuditTrailLevel.AuditTrailAndActionLog

            If IncludeValidation Then
              Rules = t.Validate(False) '(AllowWarnings)
            Else
              ' Without validation the table is told to skip data validation before the save.
              t.DisableDataValidation = True
            End If

            ' Saves only in execute mode, and only when the rules pass with warnings allowed.
            If (Not ValidateOnly) AndAlso CCCBrokenRulesList.GetRulesAreAllValidAllowWarnings(Rules) Then
              t.TableAdapter.Save(t)
            End If

            te.Complete()
          End Using

          Return Rules
        End If
      End If

      Return Nothing
    End Using
  End Function

  ' ----------------------------------------------------------------------
  Public Shared Sub UpdateViewWithColumnsNeeded(ByVal t As CCCDataTable, ByVal v As CCCDataViewDataSet, ByVal ActionDefinition As CCCActionDataUpdateDataSet, ByVal IncludeValidation As Boolean)

    ' Reshapes view v so that loading t brings in every column the update and optional validation
    ' need. With validation it keeps the view's columns and adds those for editing a row and for
    ' validating; without, it resets them to key, database and description columns. Referenced
    ' columns of the action definition are added last, so FindColumn can reach target and source
    ' columns after loading.
    v.Formats.RemoveAllNonUserExpressions()
    v.Formats.RemoveAllUserExpressions()

    If IncludeValidation Then
      t.AddColumnsForLoadingRowToEdit(v)

      Dim cols As ICCCAvailableColumn() = t.GetColumnsNeededForValidation()
      v.Columns.EnsureColumnsAreSelected(False, False, cols)
    Else
      v.Columns.Clear()
      v.Columns.AddPKColumns()
      v.Columns.AddDBColumns()
      v.Columns.AddDescriptionColumns()
    End If

    ActionDefinition.EnsureReferencedColumnsAreAddedToView(v)
  End Sub

  ' ----------------------------------------------------------------------
  Public Function TestExecuteAction(ByVal table As CCCDataTable, ByVal rowfilter As CCCDataViewDataSet) As Integer
    Return TestExecuteAction(table, rowfilter, Nothing, False)
  End Function

  ' ----------------------------------------------------------------------
  Public Overridable Function TestExecuteAction(ByVal table As CCCDataTable, ByVal rowfilter As CCCDataViewDataSet, ByVal SelectedRows() As CCCDataRow, ByVal UseSelectedRows As Boolean) As Integer
    ' Counts rows the update would change without writing them; 0 when there are no update
    ' columns. On the database path, matching rows are loaded into a schema clone and compared
    ' there, with no transaction and no save.
    CCCCheck.CheckNotNothing(table, "table")
    CCCCheck.CheckNotNothing(rowfilter, "rowfilter")
    CCCCheck.CheckCondition(table.DataSourceID.Equals(m_ActionDefinition.FENSALIX_ActionDataUpdate.Item(0).DataSourceID), "DataSourceID for table and ActionDefinition don't match.")

    Dim numRows As Integer = 0

    If m_ActionDefinition.FENSALIX_ActionDataUpdateColumn.Count > 0 Then

      If UseSelectedRows Then
        ' Every selected row counts, changed or not.
        numRows = SelectedRows.Count
      Else
        If GetInMemoryUpdatesOnly(table) Then
          numRows = RowsToBeAffectedByUpdate(ActionDefinition, table, rowfilter)
        Else

          Dim t As CCCDataTable = table.Clone
          Dim v As CCCDataViewDataSet = rowfilter.Copy()

          'Since this may be firing in validateonly mode, we must clone these items to be safe
          UpdateViewWithColumnsNeeded(t, v, ActionDefinition, IncludeValidation)

          t.TableAdapter.Load(t, v)

          numRows = RowsToBeAffectedByUpdate(ActionDefinition, t)
        End If
      End If
    End If

    Return numRows
  End Function

  Public Function GetInMemoryUpdatesOnly(ByVal table As CCCDataTable) As Boolean
    ' An explicit setting wins; when Nothing, a table that cannot reload data is updated in
    ' memory. For example Nothing with AllowReloadData False gives True.
    If InMemoryUpdatesOnly IsNot Nothing Then
      Return InMemoryUpdatesOnly
    Else
      Return Not table.AllowReloadData
    End If
  End Function

  ''' <summary>
  ''' Counts True flags; flags True, False, True give 2.
  ''' </summary>
  Private Shared Function CountAffectedRows(ByVal AffectedRowsMatrix() As Boolean) As Integer
    Dim i As Integer, numAffectedRows As Integer
    For i = 0 To AffectedRowsMatrix.Length - 1
      If AffectedRowsMatrix(i) Then
        numAffectedRows += 1
      End If
    Next
    Return numAffectedRows
  End Function

  ' ----------------------------------------------------------------------
  Private Shared Function ExecuteActionInMemoryData(ByVal ActionDefinition As CCCActionDataUpdateDataSet, ByVal table As CCCDataTable) As Integer
    ' Selects every row of the table, with no filter.
    Dim intsInMemoryData As DataRow() = table.Select()
    Return ExecuteActionInMemoryData(ActionDefinition, table, intsInMemoryData)
  End Function

  ' ----------------------------------------------------------------------
  Public Shared Function ExecuteActionInMemoryData(ByVal ActionDefinition As CCCActionDataUpdateDataSet, ByVal table As CCCDataTable, ByVal rows() As DataRow) As Integer
    ' Example: with three rows, column A changing rows 0 and 1 and column B changing rows 1 and 2
    ' flags all three, so 3 is returned, not 4. Columns run in definition order and each writes
    ' before the next reads, so a later column copied from an earlier target sees the new value.
    Dim i As Integer
    ' Dimensioning to rows.Length - 1 gives one flag per row; zero rows give an empty array and a
    ' count of 0.
    Dim AffectedRowMatrix(rows.Length - 1) As Boolean
    For i = 0 To ActionDefinition.FENSALIX_ActionDataUpdateColumn.Count - 1
      Dim updatecolumn As CCC_ActionDataUpdateColumnRow = ActionDefinition.FENSALIX_ActionDataUpdateColumn.Item(i)
      Dim t As DataColumn = table.FindColumn(updatecolumn.DBColumnName, True)

      ' ValueIsNull wins over the expression type and writes DBNull.
      If updatecolumn.ValueIsNull.Value Then
        UpdateColumnWithValues(rows, t, System.DBNull.Value, AffectedRowMatrix)
      Else
        Select Case updatecolumn.ValueExpressionType.Value
          Case ColumnType.DBColumn
            UpdateColumnWithAnotherColumn(rows, t, table.FindColumn(updatecolumn.ValueExpression, True), AffectedRowMatrix)
          Case ColumnType.ExpressionColumn
            Dim Expression As String = updatecolumn.ValueExpression
            ' Both expression kinds pass through the SQL writer's ReplaceSystemValueTags before
            ' evaluation.
            Expression = CCCObjectFactory.CreateObject(Of DataAccess.CCCSQLLanguageWriter).ReplaceSystemValueTags(Expression, FilterOperator.OperatorEquals, False, Nothing)
            UpdateColumnWithExpression(rows, t, Expression, AffectedRowMatrix)
          Case ColumnType.HardCodedValue
            ' The hard-coded value is assigned as the stored string; conversion to the column type
            ' is left to the DataRow.
            UpdateColumnWithValues(rows, t, updatecolumn.ValueExpression, AffectedRowMatrix)
          Case ColumnType.SQLOnlyExpressionColumn
            Dim Expression As String = updatecolumn.ValueExpression
            Expression = CCCObjectFactory.CreateObject(Of DataAccess.CCCSQLLanguageWriter).ReplaceSystemValueTags(Expression, FilterOperator.OperatorEquals, False, Nothing)
            UpdateColumnWithSQLExpression(rows, t, Expression, AffectedRowMatrix)
          Case Else
            'No occ!
        End Select
      End If
    Next

    Return CountAffectedRows(AffectedRowMatrix)
  End Function

  ' ----------------------------------------------------------------------
  Private Shared Function RowsToBeAffectedByUpdate(ByVal ActionDefinition As CCCActionDataUpdateDataSet, ByVal table As CCCDataTable) As Integer
    Return RowsToBeAffectedByUpdate(ActionDefinition, table, Nothing)
  End Function

  ' ----------------------------------------------------------------------
  Private Shared Function RowsToBeAffectedByUpdate(ByVal ActionDefinition As CCCActionDataUpdateDataSet, ByVal table As CCCDataTable, ByVal rowfilter As CCCDataViewDataSet) As Integer
    ' Same walk as ExecuteActionInMemoryData but through the Test helpers, so rows are flagged and
    ' never written. A Nothing rowfilter means every row. Because nothing is written, a column
    ' copied from an earlier target compares against its old value, so the count can differ from a
    ' real run.
    Dim i As Integer

    Dim intsInMemoryData As DataRow()
    If rowfilter IsNot Nothing Then
      intsInMemoryData = table.Select(rowfilter)
    Else
      intsInMemoryData = table.Select()
    End If

    Dim AffectedRowMatrix(intsInMemoryData.Length - 1) As Boolean
    For i = 0 To ActionDefinition.FENSALIX_ActionDataUpdateColumn.Count - 1
      Dim updatecolumn As CCC_ActionDataUpdateColumnRow = ActionDefinition.FENSALIX_ActionDataUpdateColumn.Item(i)
      Dim t As DataColumn = table.FindColumn(updatecolumn.DBColumnName, True)

      If updatecolumn.ValueIsNull.Value Then
        TestUpdateColumnWithValues(intsInMemoryData, t, System.DBNull.Value, AffectedRowMatrix)
      Else
        Select Case updatecolumn.ValueExpressionType.Value
          Case ColumnType.DBColumn
            TestUpdateColumnWithAnotherColumn(intsInMemoryData, t, table.FindColumn(updatecolumn.ValueExpression, True), AffectedRowMatrix)
          Case ColumnType.ExpressionColumn
            Dim Expression As String = updatecolumn.ValueExpression
            Expression = CCCObjectFactory.CreateObject(Of DataAccess.CCCSQLLanguageWriter).ReplaceSystemValueTags(Expression, FilterOperator.OperatorEquals, False, Nothing)
            TestUpdateColumnWithExpression(intsInMemoryData, t, Expression, AffectedRowMatrix)
          Case ColumnType.HardCodedValue
            TestUpdateColumnWithValues(intsInMemoryData, t, updatecolumn.ValueExpression, AffectedRowMatrix)
          Case ColumnType.SQLOnlyExpressionColumn
            ' The database works this value out only when the update runs, so every row counts, as selected rows do.
            For r As Integer = 0 To AffectedRowMatrix.Length - 1
              AffectedRowMatrix(r) = True
            Next
          Case Else
            'No occ!
        End Select
      End If
    Next

    Return CountAffectedRows(AffectedRowMatrix)
  End Function

  ' ----------------------------------------------------------------------
  Private Shared Sub UpdateColumnWithValues(ByVal rows As DataRow(), ByVal Column As DataColumn, ByVal Value As Object, ByRef AffectedRowMatrix() As Boolean)

    ' ReDim Preserve keeps flags set by earlier columns; rows has the same length as the array
    ' here.
    ReDim Preserve AffectedRowMatrix(rows.Length - 1)

    Dim i As Integer = 0

    Try
      For Each row As DataRow In rows
        ' Comparison is by string form: DBNull gives an empty string, so writing an empty string
        ' over a null is done but not flagged.
        If row(Column).ToString() <> Value.ToString() Then
          AffectedRowMatrix(i) = True
        End If
        i += 1
        row(Column) = Value
      Next
    Catch ex As Exception
      ' A failure stops the loop and earlier rows keep their new values. Exception text containing
      ' maxlength becomes a message naming the column and its limit.
      If ex.Message.ToLower.Contains("maxlength") Then
        Throw New CCCBusinessException("The value violates the max length limit " & Convert.ToString(Column.MaxLength) & " of column " & Convert.ToString(Column.ColumnName), ex)
      Else
        Throw New CCCBusinessException(ex.Message)
      End If
    End Try
  End Sub

  ' ----------------------------------------------------------------------
  Private Shared Sub UpdateColumnWithAnotherColumn(ByVal rows As DataRow(), ByVal Column1 As DataColumn, ByVal Column2 As DataColumn, ByRef AffectedRowMatrix() As Boolean)

    ' Copies Column2 into Column1 and flags rows whose string forms differ, so an integer 5 and a
    ' text 5 count as equal. Errors here are not wrapped.
    ReDim Preserve AffectedRowMatrix(rows.Length - 1)

    Dim row As DataRow
    Dim i As Integer = 0
    For Each row In rows
      If row(Column1).ToString() <> row(Column2).ToString() Then
        AffectedRowMatrix(i) = True
      End If
      i += 1
      row(Column1) = row(Column2)
    Next
  End Sub

  ' ----------------------------------------------------------------------
  Private Shared Sub UpdateColumnWithExpression(ByVal rows As DataRow(), ByVal Column As DataColumn, ByVal Expression As String, ByRef AffectedRowMatrix() As Boolean)
    ' With no rows there is no table to add the temporary column to, so it returns at once.
    If rows.Length = 0 Then
      Return
    End If

    ReDim Preserve AffectedRowMatrix(rows.Length - 1)

    Dim i As Integer = 0
    Dim mytable As DataTable = rows(0).Table

    Dim col As DataColumn = Nothing

    Try
      ' A computed ADO.NET column of the target's type evaluates the expression for every row of
      ' the table, and each value is then copied into the real column. Adding fails if a column of
      ' this name already exists.
      col = mytable.Columns.Add("TempCol___JustForDataUpdate", Column.DataType, Expression)

      Dim row As CCCDataRow
      For Each row In rows
        If row(Column).ToString() <> row(col).ToString() Then
          AffectedRowMatrix(i) = True
        End If
        i += 1
        row(Column) = row(col)
      Next
    Catch ex As Exception
      Throw New CCCBusinessException("Column '" & Column.ColumnName & "' could not be updated. Error : " & ex.Message, ex)
    Finally
      ' The temporary column is removed whether or not the loop failed, which restores the table's
      ' schema.
      If col IsNot Nothing Then
        mytable.Columns.Remove(col)
      End If
    End Try
  End Sub

  ''' <summary>
  ''' Each of rows with a match is written; those whose value changes are flagged in
  ''' AffectedRowMatrix.
  ''' </summary>
  Private Shared Sub UpdateColumnWithSQLExpression(ByVal rows As DataRow(), ByVal Column As DataColumn, ByVal Expression As String, ByRef AffectedRowMatrix() As Boolean)
    ' Has the database compute Expression for each row. SQL for the rows is built from a view of
    ' key, description and target columns, then run with the expression added. Each row then takes
    ' the computed value from the row of the loaded clone that FindMatchingRow pairs it with.
    If rows.Length = 0 Then
      Return
    End If

    Dim t As CCCDataTable = TryCast(rows(0).Table, CCCDataTable)
    Dim ds As CCCDataSourceDataSet = t.DataSourceDefinition
    Dim v As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(t)
    v.Columns.RemoveRow("Categories")
    v.Columns.AddPKColumns()
    v.Columns.AddDescriptionColumns()
    v.Columns.EnsureColumnIsSelected(False, False, Column)
    v.EnsureAllReferencedColumnsAreAdded(t.TableAdapter.SQLLanguageWriter)
    Dim sourcename As String = t.TableAdapter.SQLLanguageWriter.SQLLanguageFormatter.FormatDBObjectName(ds.DataSourceDefinition.DataSourceRow.DataSourceName)
    Dim sql As String = t.TableAdapter.SQLLanguageWriter.DataRowsAsSQL(t, v, False, Nothing)

    Expression = t.TableAdapter.SQLLanguageWriter.SQLLanguageFormatter.FixColumnExpression(Expression)
    ' With inner query Q, source name S and expression E this reads SELECT *, E AS
    ' TempCol___JustForDataUpdate FROM (Q) AS S.
    sql = "SELECT *, " & Expression & " AS TempCol___JustForDataUpdate FROM (" & sql & ") AS " & sourcename

    ' Could be quicker doing this in smaller chunks, however we'd then
    ' have to implement logic to "chunk" the update into groups of rows.

    ' We're using a varying dbcolumn while retrieving the data, so we can't use the regular load
    ' (as it uses PK's)
    Dim uu As CCCDataTable = TryCast(t.Clone, CCCDataTable)
    uu.TableAdapter.LoadFromCommandText(uu, sql)

    ' Each of rows by its place in AffectedRowMatrix.
    Dim Positions As New Dictionary(Of DataRow, Integer)
    ' Gives each row its index into AffectedRowMatrix, since the loop below keeps no counter.
    For n As Integer = 0 To rows.Length - 1
      Positions(rows(n)) = n
    Next

    Try
      For Each r As DataRow In rows
        Dim row As CCCDataRow = DirectCast(r, CCCDataRow)
        Dim uurow As CCCDataRow = uu.FindMatchingRow(row)
        ' Rows with no match in the loaded clone are neither written nor flagged.
        If uurow IsNot Nothing Then
          Dim i As Integer
          If Positions.TryGetValue(r, i) AndAlso row(Column).ToString() <> uurow("TempCol___JustForDataUpdate").ToString() Then
            AffectedRowMatrix(i) = True
          End If
          row(Column) = uurow("TempCol___JustForDataUpdate")
        End If
      Next
    Catch ex As Exception
      ' Exception text containing maxlength becomes a message naming the column and its limit.
      If ex.Message.ToLower.Contains("maxlength") Then
        Throw New CCCBusinessException("The value violates the max length limit " & Convert.ToString(Column.MaxLength) & " of column " & Convert.ToString(Column.ColumnName), ex)
      Else
        Throw New CCCBusinessException(ex.Message)
      End If
    End Try

  End Sub

  ' ----------------------------------------------------------------------
  Private Shared Sub TestUpdateColumnWithValues(ByVal rows As DataRow(), ByVal Column As DataColumn, ByVal Value As Object, ByRef AffectedRowMatrix() As Boolean)

    ' Mirror of UpdateColumnWithValues that only flags rows and writes nothing.
    ReDim Preserve AffectedRowMatrix(rows.Length - 1)

    Dim i As Integer = 0

    For Each row As DataRow In rows
      If row(Column).ToString() <> Value.ToString() Then
        AffectedRowMatrix(i) = True
      End If
      i += 1
    Next
  End Sub

  ' ----------------------------------------------------------------------
  Private Shared Sub TestUpdateColumnWithAnotherColumn(ByVal rows As DataRow(), ByVal Column1 As DataColumn, ByVal Column2 As DataColumn, ByRef AffectedRowMatrix() As Boolean)

    ' Flags rows whose Column1 text differs from Column2 without copying.
    ReDim Preserve AffectedRowMatrix(rows.Length - 1)

    Dim i As Integer = 0
    For Each row As DataRow In rows
      If row(Column1).ToString() <> row(Column2).ToString() Then
        AffectedRowMatrix(i) = True
      End If
      i += 1
    Next
  End Sub

  ' ----------------------------------------------------------------------
  Private Shared Sub TestUpdateColumnWithExpression(ByVal rows As DataRow(), ByVal Column As DataColumn, ByVal Expression As String, ByRef AffectedRowMatrix() As Boolean)
    ' Like UpdateColumnWithExpression but only flags. The temporary column is still added to the
    ' table and removed again, so the schema changes for the length of the call.
    If rows.Length = 0 Then
      Return
    End If

    ReDim Preserve AffectedRowMatrix(rows.Length - 1)

    Dim i As Integer = 0
    Dim mytable As DataTable = rows(0).Table

    Dim col As DataColumn = Nothing

    Try
      col = mytable.Columns.Add("TempCol___JustForDataUpdate", Column.DataType, Expression)

      Dim row As CCCDataRow
      For Each row In rows
        If row(Column).ToString() <> row(col).ToString() Then
          AffectedRowMatrix(i) = True
        End If
        i += 1
      Next
    Catch ex As Exception
      Throw New CCCBusinessException("Column '" & Column.ColumnName & "' could not be updated. Error : " & ex.Message, ex)
    Finally
      If col IsNot Nothing Then
        mytable.Columns.Remove(col)
      End If
    End Try
  End Sub

#End Region

End Class
