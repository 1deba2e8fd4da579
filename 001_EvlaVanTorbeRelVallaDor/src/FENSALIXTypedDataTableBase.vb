' Wraps the untyped FENSALIXDataTable so callers work with rows of type R and an adapter of type
' TA. Row creation, selection and indexing delegate to the base and cast the result to R.
' Enumeration skips rows in the Deleted state, but Count and the indexer still include them. The
' adapter is built on first request, bound to connection info looked up for this table, and given
' the current UserProps on every request. Column changes reach the overridable
' CustomAutoUpdateColumn hook before the base handler runs, and the untyped Friend hooks forward
' to typed overloads for subclasses.
Imports System.ComponentModel
Imports System.Dynamic

Public Class FENSALIXTypedDataTableBase(Of R As {FENSALIXDataRow}, TA As {DataAccess.FENSALIXDataTableAdapter})
  Inherits FENSALIXDataTable
  Implements IEnumerable(Of R)

  Private m_DataTableAdapter As DataAccess.FENSALIXDataTableAdapter

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal TableName As String)
    MyBase.New(TableName)
  End Sub

  ''' <summary>
  ''' Reports R as the row type to the base table; the casts of base results to R and R() below rely
  ''' on it.
  ''' </summary>
  Protected Overrides Function GetRowType() As System.Type
    Return GetType(R)
  End Function

  Public Sub RemoveRow(ByVal row As R)
    Me.Rows.Remove(row)
  End Sub

  Private Function GetNonGenericEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
    ' Yields plain DataRow items but filters out Deleted rows, so it matches the typed enumerator.
    Return (From row In Rows.Cast(Of DataRow)() Where row.RowState <> DataRowState.Deleted).GetEnumerator()
  End Function

  Public Overloads Function GetEnumerator() As System.Collections.Generic.IEnumerator(Of R) Implements System.Collections.Generic.IEnumerable(Of R).GetEnumerator
    ' Cast(Of R) throws if any row is not an R. Filtering out Deleted rows keeps For Each loops
    ' away from rows whose current values can no longer be read.
    Return (From row In Rows.Cast(Of R)() Where row.RowState <> DataRowState.Deleted).GetEnumerator()
  End Function

  Public Sub AddRow(ByVal row As R)
    Me.Rows.Add(row)
  End Sub

  Public Shadows Function [NewRow]() As R
    ' The shadowing NewRow applies defaults. The bare base NewRow is reached only through
    ' NewRowWithoutDefaults.
    Return CType(MyBase.NewRowWithDefaults(), R)
  End Function

  Public Shadows Function NewRowWithMinimumDefaults() As R
    Return CType(MyBase.NewRowWithMinimumDefaults(), R)
  End Function

  Public Shadows Function NewRowWithoutDefaults() As R
    Return CType(MyBase.NewRow(), R)
  End Function

  Default Public ReadOnly Property Item(ByVal index As Integer) As R
    Get
      ' Reads the raw Rows collection, so unlike enumeration it can return a Deleted row.
      Return CType(Me.Rows(index), R)
    End Get
  End Property

  Protected Overrides Function GetDataTableAdapter() As DataAccess.FENSALIXDataTableAdapter
    ' The adapter is created once and cached in m_DataTableAdapter.
    If m_DataTableAdapter Is Nothing Then
      Dim VarDataTableAdapter As DataAccess.FENSALIXDataTableAdapter = FENSALIXObjectFactory.CreateObject(Of TA)(Me)

      Dim VarConnectionInfo As FENSALIXDatabaseConnectInfo = FENSALIXDatabaseConnectInfoList.FindDatabaseConnectInfo(Me, True)
      VarDataTableAdapter.SetDBInfo(VarConnectionInfo)

      m_DataTableAdapter = VarDataTableAdapter
    End If

    ' Copied on every call, outside the If, so UserProps changed after the first call still reach
    ' the cached adapter.
    m_DataTableAdapter.UserProps = Me.UserProps

    Return m_DataTableAdapter
  End Function

  Public ReadOnly Property TableAdapter() As TA
    Get
      Return CType(Me.GetDataTableAdapter(), TA)
    End Get
  End Property

  Public Shadows Function [Select]() As R()
    Return CType(MyBase.Select(), R())
  End Function

  Public Overloads Sub ImportRow(ByVal Row As R)
    MyBase.ImportRow(Row)
  End Sub
  Public Shadows Function [Select](ByVal recordStates As DataViewRowState) As R()
    Return CType(MyBase.Select(recordStates), R())
  End Function
  Public Shadows Function [Select](ByVal filterExpression As String) As R()
    Return CType(MyBase.Select(filterExpression), R())
  End Function
  Public Shadows Function [Select](ByVal filterExpression As String, ByVal sortExpression As String) As R()
    Return CType(MyBase.Select(filterExpression, sortExpression), R())
  End Function
  Public Shadows Function [Select](ByVal filterExpression As String, ByVal sortExpression As String, ByVal recordStates As DataViewRowState) As R()
    Return CType(MyBase.Select(filterExpression, sortExpression, recordStates), R())
  End Function
  Public Shadows Function [Select](ByVal view As FENSALIXDataViewDataSet) As R()
    Return CType(MyBase.Select(view), R())
  End Function

  Public Overloads Sub RemoveRows(ByVal Rows As IEnumerable(Of R))
    ' ToArray snapshots the rows first, so passing this table itself does not change Rows while it
    ' is being enumerated. Remove detaches each row at once instead of marking it Deleted.
    For Each VarRow As R In Rows.ToArray()
      Me.Rows.Remove(VarRow)
    Next
  End Sub

  Public Sub DeleteRows(ByVal Rows As IEnumerable(Of R))
    ' Snapshot for the same reason as RemoveRows. Delete marks each row Deleted, so it stays in
    ' Rows until changes are accepted.
    For Each VarRow As R In Rows.ToArray()
      VarRow.Delete()
    Next
  End Sub

  Public ReadOnly Property Count As Integer
    Get
      ' Counts Deleted rows too, so it can exceed the number of rows a For Each visits.
      Return Me.Rows.Count
    End Get
  End Property

  Protected Overrides Sub OnColumnChanged(e As System.Data.DataColumnChangeEventArgs)

    ' While data is loading, no edit flag, validation reset or auto-update runs. Columns that are
    ' not FENSALIXDataColumn, or that have no ColumnType, are also skipped.
    If Not m_blnIsLoadingData Then
      If e.Row IsNot Nothing Then

        Dim VarColumn As FENSALIXDataColumn = TryCast(e.Column, FENSALIXDataColumn)
        If VarColumn IsNot Nothing Then
          If VarColumn.ColumnType.HasValue Then
            If VarColumn.ColumnType = ColumnType.DBColumn Then
              ' Detached rows, such as new rows not yet added, do not mark the table as
              ' user-edited or clear validation errors. They can still trigger auto-update.
              If e.Row.RowState <> DataRowState.Detached Then
                OnUserHasEditedData()
                ClearValidationErrors()
              End If
              If Me.AllowAutoUpdateColumns Then
                Me.CustomAutoUpdateColumn(New CCCDataColumnChangeEventArgs(Of R)(e))
              End If
            Else
              ' Non-DB columns need both IncludeNoneDBColumnsInAutoUpdateColumns and
              ' AllowAutoUpdateColumns to reach the hook.
              If IncludeNoneDBColumnsInAutoUpdateColumns Then
                If Me.AllowAutoUpdateColumns Then
                  Me.CustomAutoUpdateColumn(New CCCDataColumnChangeEventArgs(Of R)(e))
                End If
              End If
            End If
          End If
        End If

      End If
    End If

    ' Runs in every case, including during loading.
    CallBasicTableOnColumnChanged(e)

  End Sub

  ''' <summary>
  ''' Empty by default; subclasses override it to react to column changes.
  ''' </summary>
  Protected Overridable Sub CustomAutoUpdateColumn(ByVal e As CCCDataColumnChangeEventArgs(Of R))

  End Sub

  <FENSALIXDuplicateOverridableMethodIgnore()>
  Friend Overrides Sub CustomDefaultValues(Row As FENSALIXDataRow)
    ' DirectCast throws InvalidCastException if the row is not an R. The same pattern is used in
    ' the hooks below.
    CustomDefaultValues(DirectCast(Row, R))
  End Sub
  <FENSALIXDuplicateOverridableMethodIgnore()>
  Public Overridable Overloads Sub CustomDefaultValues(ByVal Row As R)
    'DefaultValues implemented in DB Table
  End Sub


  <FENSALIXDuplicateOverridableMethodIgnore()>
  Friend Overrides Sub CustomValidateRow(Row As FENSALIXDataRow)
    CustomValidateRow(DirectCast(Row, R))
  End Sub
  <FENSALIXDuplicateOverridableMethodIgnore()>
  Public Overridable Overloads Sub CustomValidateRow(ByVal Row As R)
    'Data Validations implemented in DB Table
  End Sub

  <FENSALIXDuplicateOverridableMethodIgnore()>
  Friend Overrides Function CreateLookup(Column As FENSALIXDataColumn, Row As FENSALIXDataRow, ViewFromGrid As FENSALIXDataViewDataSet, LookupDatabaseLogicalName As String) As FENSALIXLookup
    Return CreateLookup(Column, DirectCast(Row, R), ViewFromGrid, LookupDatabaseLogicalName)
  End Function
  <FENSALIXDuplicateOverridableMethodIgnore()>
  Public Overridable Overloads Function CreateLookup(Column As FENSALIXDataColumn, Row As R, ViewFromGrid As FENSALIXDataViewDataSet, LookupDatabaseLogicalName As String) As FENSALIXLookup
    Return MyBase.CreateLookup(Column, Row, ViewFromGrid, LookupDatabaseLogicalName)
  End Function


  <FENSALIXDuplicateOverridableMethodIgnore()>
  Friend Overrides Sub PerformRowDataDrivenValidation(Row As FENSALIXDataRow)
    PerformRowDataDrivenValidation(DirectCast(Row, R))
  End Sub
  <FENSALIXDuplicateOverridableMethodIgnore()>
  Public Overridable Overloads Sub PerformRowDataDrivenValidation(Row As R)
    ' By default, validation is delegated to FENSALIXDataTableValidation with this table and the
    ' row.
    FENSALIXDataTableValidation.PerformDataDrivenValidation(Me, Row)
  End Sub


  Public Overrides Function GetIsTypedDataTable() As Boolean
    Return True
  End Function
End Class
