' A typed row for the queued task table, where each column is a property. Each getter reads the
' stored item and converts it to the declared type through CCCDataTypeConverter, and each setter
' writes through CCCDataSetLibrary.SetRowItemData. Value-type columns are declared nullable, so
' callers here either test HasValue or fall back with GetValueOrDefault. DebuggerStepThrough makes
' the debugger step over these accessors instead of into them.
Imports System

<DebuggerStepThrough()>
Public Class CCC_Task_QueuedTaskRow
	Inherits FENSALIXTypedDataRowBase(Of CCC_Task_QueuedTaskDataTable)


	''' <summary>
	''' Rows are created by their owning table, because DataTable supplies the DataRowBuilder when
	''' it makes new rows; this constructor is not meant for direct use.
	''' </summary>
	Protected Friend Sub New(ByVal rb As DataRowBuilder)
		MyBase.New(rb)
	End Sub

#Region " Properties "

	''' <summary>
	''' CopyFinishedQueuedTaskToHistory uses this to look up the history description and also copies
	''' it as the history row's configured task ID.
	''' </summary>
	Public Property ConfiguredTaskID As Guid?
		Get
			Return CCCDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.ConfiguredTaskIDColumn))
		End Get
		Set(value As Guid?)
			CCCDataSetLibrary.SetRowItemData(Me, Table.ConfiguredTaskIDColumn, value)
		End Set
	End Property

	Public Property CreatedBy As String
		Get
			Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.CreatedByColumn))
		End Get
		Set(value As String)
			CCCDataSetLibrary.SetRowItemData(Me, Table.CreatedByColumn, value)
		End Set
	End Property

	''' <summary>
	''' Copied to the history row as its queued date; an empty value becomes the default Date there.
	''' </summary>
	Public Property CreatedDate As Date?
		Get
			Return CCCDataTypeConverter.Convert(Of Date?)(GetItemData(Table.CreatedDateColumn))
		End Get
		Set(value As Date?)
			CCCDataSetLibrary.SetRowItemData(Me, Table.CreatedDateColumn, value)
		End Set
	End Property

	Public Property CurrentCountOfStepsWithErrorsOrWarnings As Integer?
		Get
			Return CCCDataTypeConverter.Convert(Of Integer?)(GetItemData(Table.CurrentCountOfStepsWithErrorsOrWarningsColumn))
		End Get
		Set(value As Integer?)
			CCCDataSetLibrary.SetRowItemData(Me, Table.CurrentCountOfStepsWithErrorsOrWarningsColumn, value)
		End Set
	End Property

	Public Property CurrentCountOfSuccessSteps As Integer?
		Get
			Return CCCDataTypeConverter.Convert(Of Integer?)(GetItemData(Table.CurrentCountOfSuccessStepsColumn))
		End Get
		Set(value As Integer?)
			CCCDataSetLibrary.SetRowItemData(Me, Table.CurrentCountOfSuccessStepsColumn, value)
		End Set
	End Property

	Public Property CurrentErrorMessage As String
		Get
			Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.CurrentErrorMessageColumn))
		End Get
		Set(value As String)
			CCCDataSetLibrary.SetRowItemData(Me, Table.CurrentErrorMessageColumn, value)
		End Set
	End Property

	Public Property CurrentStepID As Guid?
		Get
			Return CCCDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.CurrentStepIDColumn))
		End Get
		Set(value As Guid?)
			CCCDataSetLibrary.SetRowItemData(Me, Table.CurrentStepIDColumn, value)
		End Set
	End Property

	''' <summary>
	''' An integer column of its own, separate from the enum-typed StatusID and the string Status.
	''' </summary>
	Public Property CurrentTaskStatus As Integer?
		Get
			Return CCCDataTypeConverter.Convert(Of Integer?)(GetItemData(Table.CurrentTaskStatusColumn))
		End Get
		Set(value As Integer?)
			CCCDataSetLibrary.SetRowItemData(Me, Table.CurrentTaskStatusColumn, value)
		End Set
	End Property

	Public Property DueDate As Date?
		Get
			Return CCCDataTypeConverter.Convert(Of Date?)(GetItemData(Table.DueDateColumn))
		End Get
		Set(value As Date?)
			CCCDataSetLibrary.SetRowItemData(Me, Table.DueDateColumn, value)
		End Set
	End Property

	''' <summary>
	''' Copied to the history row unchanged, still as a nullable value.
	''' </summary>
	Public Property Duration As Decimal?
		Get
			Return CCCDataTypeConverter.Convert(Of Decimal?)(GetItemData(Table.DurationColumn))
		End Get
		Set(value As Decimal?)
			CCCDataSetLibrary.SetRowItemData(Me, Table.DurationColumn, value)
		End Set
	End Property

	Public Property Priority As String
		Get
			Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.PriorityColumn))
		End Get
		Set(value As String)
			CCCDataSetLibrary.SetRowItemData(Me, Table.PriorityColumn, value)
		End Set
	End Property

	''' <summary>
	''' The typed counterpart of Priority: this column is read as the TaskPriority enum, while
	''' Priority is a separate string column.
	''' </summary>
	Public Property PriorityID As TaskPriority?
		Get
			Return CCCDataTypeConverter.Convert(Of TaskPriority?)(GetItemData(Table.PriorityIDColumn))
		End Get
		Set(value As TaskPriority?)
			CCCDataSetLibrary.SetRowItemData(Me, Table.PriorityIDColumn, value)
		End Set
	End Property

	''' <summary>
	''' BuildCancelSQL uses this key in both its delete and update filters, and it is reused as the
	''' history row's ID, so a task keeps one identifier across queue and history.
	''' </summary>
	Public Property QueuedTaskID As Guid?
		Get
			Return CCCDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.QueuedTaskIDColumn))
		End Get
		Set(value As Guid?)
			CCCDataSetLibrary.SetRowItemData(Me, Table.QueuedTaskIDColumn, value)
		End Set
	End Property

	Public Property RowData As String
		Get
			Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.RowDataColumn))
		End Get
		Set(value As String)
			CCCDataSetLibrary.SetRowItemData(Me, Table.RowDataColumn, value)
		End Set
	End Property

	''' <summary>
	''' Copied verbatim to the history row, as RowPrimaryKeyValue is.
	''' </summary>
	Public Property RowDescription As String
		Get
			Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.RowDescriptionColumn))
		End Get
		Set(value As String)
			CCCDataSetLibrary.SetRowItemData(Me, Table.RowDescriptionColumn, value)
		End Set
	End Property

	Public Property RowPrimaryKeyValue As String
		Get
			Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.RowPrimaryKeyValueColumn))
		End Get
		Set(value As String)
			CCCDataSetLibrary.SetRowItemData(Me, Table.RowPrimaryKeyValueColumn, value)
		End Set
	End Property

	''' <summary>
	''' When this is empty, the history copy takes the current time as its start instead.
	''' </summary>
	Public Property StartedDate As Date?
		Get
			Return CCCDataTypeConverter.Convert(Of Date?)(GetItemData(Table.StartedDateColumn))
		End Get
		Set(value As Date?)
			CCCDataSetLibrary.SetRowItemData(Me, Table.StartedDateColumn, value)
		End Set
	End Property

	Public Property Status As String
		Get
			Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.StatusColumn))
		End Get
		Set(value As String)
			CCCDataSetLibrary.SetRowItemData(Me, Table.StatusColumn, value)
		End Set
	End Property

	''' <summary>
	''' Compared against Pending and against the Complete, Running and Errors list when tasks are
	''' cancelled; Status is a separate string column.
	''' </summary>
	Public Property StatusID As TaskStatus?
		Get
			Return CCCDataTypeConverter.Convert(Of TaskStatus?)(GetItemData(Table.StatusIDColumn))
		End Get
		Set(value As TaskStatus?)
			CCCDataSetLibrary.SetRowItemData(Me, Table.StatusIDColumn, value)
		End Set
	End Property

	Public Property TaskDescription As String
		Get
			Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.TaskDescriptionColumn))
		End Get
		Set(value As String)
			CCCDataSetLibrary.SetRowItemData(Me, Table.TaskDescriptionColumn, value)
		End Set
	End Property

	''' <summary>
	''' CopyFinishedQueuedTaskToHistory does not copy this value; it takes the history trace text
	''' from its own parameter instead.
	''' </summary>
	Public Property TraceMessage As String
		Get
			Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.TraceMessageColumn))
		End Get
		Set(value As String)
			CCCDataSetLibrary.SetRowItemData(Me, Table.TraceMessageColumn, value)
		End Set
	End Property

#End Region

End Class
