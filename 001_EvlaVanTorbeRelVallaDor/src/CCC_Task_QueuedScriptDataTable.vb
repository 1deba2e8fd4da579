''' <summary>
''' Typed table for queued script rows, with shared helpers that each build a fresh table through
''' CCCObjectFactory, load it through a filtered data view and then read or write rows through its
''' TableAdapter. New rows start in Pending status. GetOverdueDate reports the oldest Pending
''' creation time, and GetQueueSize counts the rows that are not Completing. The next queued script
''' comes from the adapter, and FindNextQueuedScriptRow takes its first row. Cancellation has two
''' steps: SetQueuedScriptsForQueuedTaskAsCancelled writes Cancelling to every script of a task, and
''' IsScriptCancelled later reads that status for one script.
''' </summary>
Public Class CCC_Task_QueuedScriptDataTable
  Inherits baseCCC_Task_QueuedScriptDataTable

  ' Constructors
  <Obsolete("Use CCCObjectFactory to create this DataTable")> ' Must use this overload of New, to avoid warning.
  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' The Boolean argument is never read; it exists only so that callers can pick this overload.
  ''' </summary>
  Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
    MyBase.New()
  End Sub

  Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
    MyBase.JustBuiltSelectCommandText( CommandText) ' Call base method.
  End Sub

  Friend Overrides Sub CustomDefaultValues(ByVal Row As CCCDataRow)
    ' The cast succeeds because NewRowFromBuilder in the base table creates
    ' CCC_Task_QueuedScriptRow instances. Every new row therefore starts Pending, which is the
    ' status that GetOverdueDate filters on.
    Dim ThisRow As CCC_Task_QueuedScriptRow = Row
    ThisRow.StatusID = TaskStatus.Pending 
  End Sub

  Public Shared Function GetQueueSize() As Integer
    Dim qsd As CCC_Task_QueuedScriptDataTable = CCCObjectFactory.CreateObject(Of CCC_Task_QueuedScriptDataTable)()
    Dim view As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(qsd)
    view.Columns.AddAllColumns(False, False)
    ' Rows in any status except Completing are loaded. For example, 5 rows of which 2 are
    ' Completing leave 3 rows in the table.
    view.Filters.SetColumnFilter(qsd.StatusIDColumn, TaskStatus.Completing, FilterOperator.OperatorNotEquals)
    qsd.TableAdapter.Load(qsd, view)
    ' An empty load returns 0 without calling ComputeCount; otherwise the count is taken over the
    ' StatusID column of the loaded rows.
    If Not qsd Is Nothing AndAlso qsd.Rows.Count > 0 Then
      Return CCCDataTableCalculationLibrary.ComputeCount(qsd, qsd.StatusIDColumn)
    Else
      Return 0
    End If
  End Function

  Public Shared Function GetOverdueDate() As Date?
    Dim qsd As CCC_Task_QueuedScriptDataTable = CCCObjectFactory.CreateObject(Of CCC_Task_QueuedScriptDataTable)()
    Dim view As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(qsd)
    view.Columns.AddAllColumns(False, False)
    ' Selecting CreatedDate with the Minimum aggregate makes LoadGrandTotals return a totals row
    ' whose CreatedDate cell holds the earliest value.
    view.Columns.EnsureColumnIsSelected(False, False, qsd.CreatedDateColumn, AggregateFunction.Minimum)

    ' Only Pending rows created before the current time count. With rows created at t1 < t2, both
    ' earlier than now, the result is t1.
    view.Filters.SetColumnFilter(qsd.CreatedDateColumn, CCCDateTimeLibrary.Now, FilterOperator.OperatorLessThan)
    view.Filters.SetColumnFilter(qsd.StatusIDColumn, TaskStatus.Pending)
    Dim dt As DataTable = qsd.TableAdapter.LoadGrandTotals(qsd, view, Nothing, Nothing)
    ' A missing or empty totals table yields Nothing. Otherwise the first row's CreatedDate cell
    ' is converted to Date?.
    If Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then
      Return CCCDataTypeConverter.Convert(Of Date?)(dt.Rows(0)(qsd.CreatedDateColumn.ColumnName))
    Else
      Return Nothing
    End If

  End Function


  Public Shared Function GetNextQueuedScriptFromQueue() As CCC_Task_QueuedScriptDataTable
    Dim dtQueuedScripts As CCC_Task_QueuedScriptDataTable = CCCObjectFactory.CreateObject(Of CCC_Task_QueuedScriptDataTable)()

    ' The choice of the next script is made entirely by the adapter. The result may be Nothing or
    ' empty, which FindNextQueuedScriptRow checks for.
    Return dtQueuedScripts.TableAdapter.GetNextQueuedScriptFromQueue(dtQueuedScripts)

  End Function

  Public Shared Function FindNextQueuedScriptRow() As CCC_Task_QueuedScriptRow

    Dim dt As CCC_Task_QueuedScriptDataTable = GetNextQueuedScriptFromQueue()
    If dt Is Nothing OrElse dt.Rows.Count = 0 Then
      Return Nothing
    Else
      Return dt(0) ' Get the first row.
    End If

  End Function

  Public Shared Sub RemoveQueuedScriptRowFromQueue(ByVal rowQueuedScript As CCC_Task_QueuedScriptRow)

    ' A Nothing row is rejected here before anything is deleted.
    CCCCheck.CheckNotNothing(rowQueuedScript, "row")

    ' Delete only marks the row, and nothing reaches the store until the Save on the row's own
    ' table below.
    rowQueuedScript.Delete()
    rowQueuedScript.Table.TableAdapter.Save(rowQueuedScript.Table)

  End Sub

  Public Shared Function FindAllRowsWithRunningStatus() As CCC_Task_QueuedScriptDataTable
    Dim dtQueuedScripts As CCC_Task_QueuedScriptDataTable = CCCObjectFactory.CreateObject(Of CCC_Task_QueuedScriptDataTable)()

    Dim view As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(dtQueuedScripts)
    With view
      .Columns.AddAllColumns(False, False)
      ' Only rows whose StatusID equals 0 are loaded.
      .Filters.SetColumnFilter(dtQueuedScripts.StatusIDColumn, 0)
      dtQueuedScripts.TableAdapter.Load(dtQueuedScripts, view)
    End With

    ' An empty result comes back as Nothing rather than as an empty table, so callers must test
    ' for Nothing.
    If dtQueuedScripts Is Nothing OrElse dtQueuedScripts.Rows.Count = 0 Then
      Return Nothing ' No more rows left.
    Else
      Return dtQueuedScripts
    End If

  End Function

  Public Shared Function IsScriptCancelled(ByVal QueuedScriptID As Guid) As Boolean

    Dim SQS As CCC_Task_QueuedScriptDataTable = CCCObjectFactory.CreateObject(Of CCC_Task_QueuedScriptDataTable)()
    Dim view As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(SQS)
    ' Only the key and StatusID are loaded, which is enough for the status comparison.
    view.Columns.AddPKColumns()
    view.Columns.EnsureColumnIsSelected(False, False, SQS.StatusIDColumn)
    view.Filters.SetColumnFilter(SQS.QueuedScriptIDColumn, QueuedScriptID)
    SQS.TableAdapter.Load(SQS, view)

    ' An unknown ID loads 0 rows and gives False. A script counts as cancelled only while its
    ' StatusID is Cancelling.
    If SQS.Count = 1 Then
      Return (SQS(0).StatusID = TaskStatus.Cancelling)
    Else
      Return False
    End If

  End Function

  ''' <summary>
  ''' Every script of the task gets StatusID Cancelling and all of them are written in one Save.
  ''' IsScriptCancelled reads that status. If loading or saving throws, the exception is passed
  ''' on to the caller.
  ''' </summary>
  Public Shared Sub SetQueuedScriptsForQueuedTaskAsCancelled(ByVal QueuedTaskID As Guid)
    Try


      Dim colQueuedScripts As CCC_Task_QueuedScriptDataTable = CCCObjectFactory.CreateObject(Of CCC_Task_QueuedScriptDataTable)()
      Dim view As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(colQueuedScripts)
      view.Columns.AddPKColumns()
      view.Columns.EnsureColumnIsSelected(False, False, colQueuedScripts.StatusIDColumn)
      view.Filters.SetColumnFilter(colQueuedScripts.QueuedTaskIDColumn, QueuedTaskID)
      colQueuedScripts.TableAdapter.Load(colQueuedScripts, view)
      ' Changes stay in memory until the single Save. For a task with no scripts, the loop does
      ' nothing.
      For Each row As CCC_Task_QueuedScriptRow In colQueuedScripts
        row.StatusID = TaskStatus.Cancelling
      Next
      colQueuedScripts.TableAdapter.Save(colQueuedScripts)
    Catch ex As Exception
      Throw

    End Try

  End Sub


End Class
