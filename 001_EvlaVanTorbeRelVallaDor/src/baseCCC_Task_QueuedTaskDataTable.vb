' Defines the in-memory schema for queued task records: twenty-one typed columns, a primary key on
' QueuedTaskID, and creation of typed rows. The Friend constructor passes the table name to the
' base class and calls InitClass. InitClass builds each column with its type, GUID, column type
' code, required flag and optional length cap, adds the key constraint, and then calls InitVars.
' InitVars rebinds the cached column fields from the Columns collection by name, but only when the
' ConfiguredTaskID field no longer points at a column of this table. Some column accessors
' re-resolve their field through FindColumn on demand, while others return the cached field
' directly.
Option Strict Off
Option Explicit On

''' <summary>
''' DebuggerStepThrough makes the debugger's Step Into pass over the code of every member of this
''' class instead of entering it.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class baseCCC_Task_QueuedTaskDataTable
    Inherits FENSALIXTypedDataTableBase(Of CCC_Task_QueuedTaskRow, CCC_Task_QueuedTaskDataTableAdapter)

    ''' <summary>
    ''' Each field caches the column object for one of the twenty-one columns. InitClass assigns
    ''' them as it creates the columns, and InitVars reassigns them by looking up the quoted column
    ''' name. A field and the name string used to find it must therefore stay in step.
    ''' </summary>
    Private columnConfiguredTaskID As CCCDataColumn
    Private columnCreatedBy As CCCDataColumn
    Private columnCreatedDate As CCCDataColumn
    Private columnCurrentCountOfStepsWithErrorsOrWarnings As CCCDataColumn
    Private columnCurrentCountOfSuccessSteps As CCCDataColumn
    Private columnCurrentErrorMessage As CCCDataColumn
    Private columnCurrentStepID As CCCDataColumn
    Private columnCurrentTaskStatus As CCCDataColumn
    Private columnDueDate As CCCDataColumn
    Private columnDuration As CCCDataColumn
    Private columnPriority As CCCDataColumn
    Private columnPriorityID As CCCDataColumn
    Private columnQueuedTaskID As CCCDataColumn
    Private columnRowData As CCCDataColumn
    Private columnRowDescription As CCCDataColumn
    Private columnRowPrimaryKeyValue As CCCDataColumn
    Private columnStartedDate As CCCDataColumn
    Private columnStatus As CCCDataColumn
    Private columnStatusID As CCCDataColumn
    Private columnTaskDescription As CCCDataColumn
    Private columnTraceMessage As CCCDataColumn

    ''' <summary>
    ''' Only forwards to the base handler, so column-change events and any base-class work on a
    ''' change happen exactly as they would without this override.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(ByVal e As DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    ''' <summary>
    ''' Friend limits construction to this assembly. InitClass runs inside the constructor so that
    ''' the columns, the cached fields and the key constraint all exist before any accessor or
    ''' FindByQueuedTaskID can be called.
    ''' </summary>
    Friend Sub New
        ' The string becomes the table's name, and the same base name appears in the
        ' PK_CCC_Task_QueuedTask constraint built in InitClass.
        MyBase.New("CCC_Task_QueuedTask")
        InitClass()
    End Sub

    ''' <summary>
    ''' Builds a new Guid from a fixed string on every read, so every call returns an equal value.
    ''' It is the table-level counterpart to the per-column DataSourceColumnID values set in
    ''' InitClass and InitVars.
    ''' </summary>
    Public Overrides ReadOnly Property DataSourceID() As System.Guid
        Get
            Return New Guid("19c258ba-08f5-4966-95b1-30489407601e")
        End Get
    End Property

    ''' <summary>
    ''' Returns the cached field with no lookup and no Table check, so it relies on InitClass or a
    ''' later InitVars having pointed the field at this table's column. ConfiguredTaskID,
    ''' CreatedDate, Duration, PriorityID, QueuedTaskID, StatusID and TaskDescription use this
    ''' direct form. The other accessors re-resolve on demand.
    ''' </summary>
    Public ReadOnly Property ConfiguredTaskIDColumn() As CCCDataColumn
        Get
            Return columnConfiguredTaskID
        End Get
    End Property

    Public ReadOnly Property CreatedByColumn() As CCCDataColumn
        Get
            ' The field is looked up again by name when it is Nothing, or when the column it holds
            ' is attached to a different table or to none. The result is stored, so later reads
            ' skip FindColumn for as long as the column still belongs to Me.
            If columnCreatedBy Is Nothing OrElse Not columnCreatedBy.Table Is Me Then
                columnCreatedBy = FindColumn("CreatedBy", True)
            End If
            Return columnCreatedBy
        End Get
    End Property

    Public ReadOnly Property CreatedDateColumn() As CCCDataColumn
        Get
            Return columnCreatedDate
        End Get
    End Property

    Public ReadOnly Property CurrentCountOfStepsWithErrorsOrWarningsColumn() As CCCDataColumn
        Get
            If columnCurrentCountOfStepsWithErrorsOrWarnings Is Nothing OrElse Not columnCurrentCountOfStepsWithErrorsOrWarnings.Table Is Me Then
                columnCurrentCountOfStepsWithErrorsOrWarnings = FindColumn("CurrentCountOfStepsWithErrorsOrWarnings", True)
            End If
            Return columnCurrentCountOfStepsWithErrorsOrWarnings
        End Get
    End Property

    Public ReadOnly Property CurrentCountOfSuccessStepsColumn() As CCCDataColumn
        Get
            If columnCurrentCountOfSuccessSteps Is Nothing OrElse Not columnCurrentCountOfSuccessSteps.Table Is Me Then
                columnCurrentCountOfSuccessSteps = FindColumn("CurrentCountOfSuccessSteps", True)
            End If
            Return columnCurrentCountOfSuccessSteps
        End Get
    End Property

    Public ReadOnly Property CurrentErrorMessageColumn() As CCCDataColumn
        Get
            If columnCurrentErrorMessage Is Nothing OrElse Not columnCurrentErrorMessage.Table Is Me Then
                columnCurrentErrorMessage = FindColumn("CurrentErrorMessage", True)
            End If
            Return columnCurrentErrorMessage
        End Get
    End Property

    Public ReadOnly Property CurrentStepIDColumn() As CCCDataColumn
        Get
            If columnCurrentStepID Is Nothing OrElse Not columnCurrentStepID.Table Is Me Then
                columnCurrentStepID = FindColumn("CurrentStepID", True)
            End If
            Return columnCurrentStepID
        End Get
    End Property

    Public ReadOnly Property CurrentTaskStatusColumn() As CCCDataColumn
        Get
            If columnCurrentTaskStatus Is Nothing OrElse Not columnCurrentTaskStatus.Table Is Me Then
                columnCurrentTaskStatus = FindColumn("CurrentTaskStatus", True)
            End If
            Return columnCurrentTaskStatus
        End Get
    End Property

    Public ReadOnly Property DueDateColumn() As CCCDataColumn
        Get
            If columnDueDate Is Nothing OrElse Not columnDueDate.Table Is Me Then
                columnDueDate = FindColumn("DueDate", True)
            End If
            Return columnDueDate
        End Get
    End Property

    Public ReadOnly Property DurationColumn() As CCCDataColumn
        Get
            Return columnDuration
        End Get
    End Property

    Public ReadOnly Property PriorityColumn() As CCCDataColumn
        Get
            If columnPriority Is Nothing OrElse Not columnPriority.Table Is Me Then
                columnPriority = FindColumn("Priority", True)
            End If
            Return columnPriority
        End Get
    End Property

    Public ReadOnly Property PriorityIDColumn() As CCCDataColumn
        Get
            Return columnPriorityID
        End Get
    End Property

    ''' <summary>
    ''' QueuedTaskID is the single key column behind the PK_CCC_Task_QueuedTask constraint and
    ''' FindByQueuedTaskID. Like the other direct accessors, it has no FindColumn fallback.
    ''' </summary>
    Public ReadOnly Property QueuedTaskIDColumn() As CCCDataColumn
        Get
            Return columnQueuedTaskID
        End Get
    End Property

    Public ReadOnly Property RowDataColumn() As CCCDataColumn
        Get
            If columnRowData Is Nothing OrElse Not columnRowData.Table Is Me Then
                columnRowData = FindColumn("RowData", True)
            End If
            Return columnRowData
        End Get
    End Property

    Public ReadOnly Property RowDescriptionColumn() As CCCDataColumn
        Get
            If columnRowDescription Is Nothing OrElse Not columnRowDescription.Table Is Me Then
                columnRowDescription = FindColumn("RowDescription", True)
            End If
            Return columnRowDescription
        End Get
    End Property

    Public ReadOnly Property RowPrimaryKeyValueColumn() As CCCDataColumn
        Get
            If columnRowPrimaryKeyValue Is Nothing OrElse Not columnRowPrimaryKeyValue.Table Is Me Then
                columnRowPrimaryKeyValue = FindColumn("RowPrimaryKeyValue", True)
            End If
            Return columnRowPrimaryKeyValue
        End Get
    End Property

    Public ReadOnly Property StartedDateColumn() As CCCDataColumn
        Get
            If columnStartedDate Is Nothing OrElse Not columnStartedDate.Table Is Me Then
                columnStartedDate = FindColumn("StartedDate", True)
            End If
            Return columnStartedDate
        End Get
    End Property

    ''' <summary>
    ''' Status is a string column held separately from the required Int32 StatusID column. Status
    ''' and TaskDescription are the only columns given column type code 2.
    ''' </summary>
    Public ReadOnly Property StatusColumn() As CCCDataColumn
        Get
            If columnStatus Is Nothing OrElse Not columnStatus.Table Is Me Then
                columnStatus = FindColumn("Status", True)
            End If
            Return columnStatus
        End Get
    End Property

    Public ReadOnly Property StatusIDColumn() As CCCDataColumn
        Get
            Return columnStatusID
        End Get
    End Property

    Public ReadOnly Property TaskDescriptionColumn() As CCCDataColumn
        Get
            Return columnTaskDescription
        End Get
    End Property

    Public ReadOnly Property TraceMessageColumn() As CCCDataColumn
        Get
            If columnTraceMessage Is Nothing OrElse Not columnTraceMessage.Table Is Me Then
                columnTraceMessage = FindColumn("TraceMessage", True)
            End If
            Return columnTraceMessage
        End Get
    End Property

    ''' <summary>
    ''' Refreshes every cached column field from the Columns collection and reapplies each column's
    ''' data source GUID, column type code and required flag. The whole refresh depends on a single
    ''' test of columnConfiguredTaskID.
    ''' </summary>
    Public Overrides Sub InitVars()
        ' Worked case: at the end of InitClass, columnConfiguredTaskID has just been added to this
        ' table, so its Table Is Me and the whole block is skipped. The block runs only when that
        ' column is attached to another table or to none, and then all twenty-one fields are
        ' refreshed together on the strength of that one test.
        If Not columnConfiguredTaskID.Table Is Me Then
            ' A name missing from Columns yields Nothing, which the CType passes through. The
            ' following If then skips the metadata, and the field stays Nothing until an accessor
            ' with a FindColumn fallback resolves it.
            columnConfiguredTaskID = CType(MyBase.Columns("ConfiguredTaskID"),CCCDataColumn)
            If Not columnConfiguredTaskID Is Nothing Then
                ' This GUID equals the one passed for ConfiguredTaskID in InitClass. Every
                ' column's GUID, type code and required flag in this method repeat InitClass, so a
                ' metadata change for a column has to be made in both methods.
                columnConfiguredTaskID.DataSourceColumnID = New Guid("fc5476a3-ab83-4ef0-9023-0d4fc4d5c88c")
                ' The code is cast from a literal to a nullable ColumnType. Most columns get 1,
                ' Status and TaskDescription get 2, and Priority gets 5, the same values InitClass
                ' assigns.
                columnConfiguredTaskID.ColumnType = CType(1, Global.EvlaVan.TorbeRel.VallaDor.ColumnType?)
                ' DBIsRequired is True for ConfiguredTaskID, CreatedDate, Duration, PriorityID,
                ' QueuedTaskID and StatusID, and False for the rest. MaxLength and AllowDBNull
                ' from InitClass are not reassigned anywhere in this method.
                columnConfiguredTaskID.DBIsRequired = CType(True, Global.System.Nullable(Of Boolean))
            End If
            columnCreatedBy = CType(MyBase.Columns("CreatedBy"),CCCDataColumn)
            If Not columnCreatedBy Is Nothing Then
                columnCreatedBy.DataSourceColumnID = New Guid("ba00b6e4-80e4-4d50-bb5b-af8c098997d5")
                columnCreatedBy.ColumnType = CType(1, Global.EvlaVan.TorbeRel.VallaDor.ColumnType?)
                columnCreatedBy.DBIsRequired = CType(False, Global.System.Nullable(Of Boolean))
            End If
            columnCreatedDate = CType(MyBase.Columns("CreatedDate"),CCCDataColumn)
            If Not columnCreatedDate Is Nothing Then
                columnCreatedDate.DataSourceColumnID = New Guid("b3cd7461-6028-4886-b6a1-92aac7d25352")
                columnCreatedDate.ColumnType = CType(1, Global.EvlaVan.TorbeRel.VallaDor.ColumnType?)
                columnCreatedDate.DBIsRequired = CType(True, Global.System.Nullable(Of Boolean))
            End If
            columnCurrentCountOfStepsWithErrorsOrWarnings = CType(MyBase.Columns("CurrentCountOfStepsWithErrorsOrWarnings"),CCCDataColumn)
            If Not columnCurrentCountOfStepsWithErrorsOrWarnings Is Nothing Then
                columnCurrentCountOfStepsWithErrorsOrWarnings.DataSourceColumnID = New Guid("d7cfcdf3-eabc-428f-adcc-c71a479b9e01")
                columnCurrentCountOfStepsWithErrorsOrWarnings.ColumnType = CType(1, Global.EvlaVan.TorbeRel.VallaDor.ColumnType?)
                columnCurrentCountOfStepsWithErrorsOrWarnings.DBIsRequired = CType(False, Global.System.Nullable(Of Boolean))
            End If
            columnCurrentCountOfSuccessSteps = CType(MyBase.Columns("CurrentCountOfSuccessSteps"),CCCDataColumn)
            If Not columnCurrentCountOfSuccessSteps Is Nothing Then
                columnCurrentCountOfSuccessSteps.DataSourceColumnID = New Guid("c097cbea-b19a-4246-abde-e1b5a7daea1c")
                columnCurrentCountOfSuccessSteps.ColumnType = CType(1, Global.EvlaVan.TorbeRel.VallaDor.ColumnType?)
                columnCurrentCountOfSuccessSteps.DBIsRequired = CType(False, Global.System.Nullable(Of Boolean))
            End If
            columnCurrentErrorMessage = CType(MyBase.Columns("CurrentErrorMessage"),CCCDataColumn)
            If Not columnCurrentErrorMessage Is Nothing Then
                columnCurrentErrorMessage.DataSourceColumnID = New Guid("5e50e256-27e7-409a-9696-a978287ca154")
                columnCurrentErrorMessage.ColumnType = CType(1, Global.EvlaVan.TorbeRel.VallaDor.ColumnType?)
                columnCurrentErrorMessage.DBIsRequired = CType(False, Global.System.Nullable(Of Boolean))
            End If
            columnCurrentStepID = CType(MyBase.Columns("CurrentStepID"),CCCDataColumn)
            If Not columnCurrentStepID Is Nothing Then
                columnCurrentStepID.DataSourceColumnID = New Guid("05cf2120-d5d3-44c3-8e3c-fdabfb958219")
                columnCurrentStepID.ColumnType = CType(1, Global.EvlaVan.TorbeRel.VallaDor.ColumnType?)
                columnCurrentStepID.DBIsRequired = CType(False, Global.System.Nullable(Of Boolean))
            End If
            columnCurrentTaskStatus = CType(MyBase.Columns("CurrentTaskStatus"),CCCDataColumn)
            If Not columnCurrentTaskStatus Is Nothing Then
                columnCurrentTaskStatus.DataSourceColumnID = New Guid("65bb3d1d-afc8-45ca-8168-437d082d3255")
                columnCurrentTaskStatus.ColumnType = CType(1, Global.EvlaVan.TorbeRel.VallaDor.ColumnType?)
                columnCurrentTaskStatus.DBIsRequired = CType(False, Global.System.Nullable(Of Boolean))
            End If
            columnDueDate = CType(MyBase.Columns("DueDate"),CCCDataColumn)
            If Not columnDueDate Is Nothing Then
                columnDueDate.DataSourceColumnID = New Guid("d7702b62-f43f-45ff-90a2-21863b0cab1e")
                columnDueDate.ColumnType = CType(1, Global.EvlaVan.TorbeRel.VallaDor.ColumnType?)
                columnDueDate.DBIsRequired = CType(False, Global.System.Nullable(Of Boolean))
            End If
            columnDuration = CType(MyBase.Columns("Duration"),CCCDataColumn)
            If Not columnDuration Is Nothing Then
                columnDuration.DataSourceColumnID = New Guid("9eca372a-82c6-4574-873f-3ada99070074")
                columnDuration.ColumnType = CType(1, Global.EvlaVan.TorbeRel.VallaDor.ColumnType?)
                columnDuration.DBIsRequired = CType(True, Global.System.Nullable(Of Boolean))
            End If
            columnPriority = CType(MyBase.Columns("Priority"),CCCDataColumn)
            If Not columnPriority Is Nothing Then
                columnPriority.DataSourceColumnID = New Guid("ad46c906-423d-4196-96bb-d5b1b8dd040b")
                columnPriority.ColumnType = CType(5, Global.EvlaVan.TorbeRel.VallaDor.ColumnType?)
                columnPriority.DBIsRequired = CType(False, Global.System.Nullable(Of Boolean))
            End If
            columnPriorityID = CType(MyBase.Columns("PriorityID"),CCCDataColumn)
            If Not columnPriorityID Is Nothing Then
                columnPriorityID.DataSourceColumnID = New Guid("b287f525-1ca7-40f2-a25b-7112aec88cab")
                columnPriorityID.ColumnType = CType(1, Global.EvlaVan.TorbeRel.VallaDor.ColumnType?)
                columnPriorityID.DBIsRequired = CType(True, Global.System.Nullable(Of Boolean))
            End If
            columnQueuedTaskID = CType(MyBase.Columns("QueuedTaskID"),CCCDataColumn)
            If Not columnQueuedTaskID Is Nothing Then
                columnQueuedTaskID.DataSourceColumnID = New Guid("a194dcf5-d210-432c-aa76-8fbca5eb8395")
                columnQueuedTaskID.ColumnType = CType(1, Global.EvlaVan.TorbeRel.VallaDor.ColumnType?)
                columnQueuedTaskID.DBIsRequired = CType(True, Global.System.Nullable(Of Boolean))
            End If
            columnRowData = CType(MyBase.Columns("RowData"),CCCDataColumn)
            If Not columnRowData Is Nothing Then
                columnRowData.DataSourceColumnID = New Guid("288755e9-75f8-4591-90c0-02428a8d7750")
                columnRowData.ColumnType = CType(1, Global.EvlaVan.TorbeRel.VallaDor.ColumnType?)
                columnRowData.DBIsRequired = CType(False, Global.System.Nullable(Of Boolean))
            End If
            columnRowDescription = CType(MyBase.Columns("RowDescription"),CCCDataColumn)
            If Not columnRowDescription Is Nothing Then
                columnRowDescription.DataSourceColumnID = New Guid("85e4a67d-e3f6-4612-a01a-bad7aaa70ed5")
                columnRowDescription.ColumnType = CType(1, Global.EvlaVan.TorbeRel.VallaDor.ColumnType?)
                columnRowDescription.DBIsRequired = CType(False, Global.System.Nullable(Of Boolean))
            End If
            columnRowPrimaryKeyValue = CType(MyBase.Columns("RowPrimaryKeyValue"),CCCDataColumn)
            If Not columnRowPrimaryKeyValue Is Nothing Then
                columnRowPrimaryKeyValue.DataSourceColumnID = New Guid("7b5bf1f4-d1a2-49ec-9291-091a45c97908")
                columnRowPrimaryKeyValue.ColumnType = CType(1, Global.EvlaVan.TorbeRel.VallaDor.ColumnType?)
                columnRowPrimaryKeyValue.DBIsRequired = CType(False, Global.System.Nullable(Of Boolean))
            End If
            columnStartedDate = CType(MyBase.Columns("StartedDate"),CCCDataColumn)
            If Not columnStartedDate Is Nothing Then
                columnStartedDate.DataSourceColumnID = New Guid("02d098ef-b6f2-40de-ac25-b9bad78fd848")
                columnStartedDate.ColumnType = CType(1, Global.EvlaVan.TorbeRel.VallaDor.ColumnType?)
                columnStartedDate.DBIsRequired = CType(False, Global.System.Nullable(Of Boolean))
            End If
            columnStatus = CType(MyBase.Columns("Status"),CCCDataColumn)
            If Not columnStatus Is Nothing Then
                columnStatus.DataSourceColumnID = New Guid("9604bf9a-38f6-45c8-a73c-2566d73a5750")
                columnStatus.ColumnType = CType(2, Global.EvlaVan.TorbeRel.VallaDor.ColumnType?)
                columnStatus.DBIsRequired = CType(False, Global.System.Nullable(Of Boolean))
            End If
            columnStatusID = CType(MyBase.Columns("StatusID"),CCCDataColumn)
            If Not columnStatusID Is Nothing Then
                columnStatusID.DataSourceColumnID = New Guid("a7085228-0157-422d-b36c-de8fd25ff122")
                columnStatusID.ColumnType = CType(1, Global.EvlaVan.TorbeRel.VallaDor.ColumnType?)
                columnStatusID.DBIsRequired = CType(True, Global.System.Nullable(Of Boolean))
            End If
            columnTaskDescription = CType(MyBase.Columns("TaskDescription"),CCCDataColumn)
            If Not columnTaskDescription Is Nothing Then
                columnTaskDescription.DataSourceColumnID = New Guid("4d5dbcb6-8a78-44ca-a781-240382562856")
                columnTaskDescription.ColumnType = CType(2, Global.EvlaVan.TorbeRel.VallaDor.ColumnType?)
                columnTaskDescription.DBIsRequired = CType(False, Global.System.Nullable(Of Boolean))
            End If
            columnTraceMessage = CType(MyBase.Columns("TraceMessage"),CCCDataColumn)
            If Not columnTraceMessage Is Nothing Then
                columnTraceMessage.DataSourceColumnID = New Guid("e907a4e4-6784-44a7-83f0-e7e571be3ae1")
                columnTraceMessage.ColumnType = CType(1, Global.EvlaVan.TorbeRel.VallaDor.ColumnType?)
                columnTraceMessage.DBIsRequired = CType(False, Global.System.Nullable(Of Boolean))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the schema once, in a fixed column order. Each column is created with its name, data
    ''' type and GUID, added to Columns, and then given its type code, required flag and, for some
    ''' string columns, a MaxLength. The key constraint is added last.
    ''' </summary>
    Private Sub InitClass
        Me.CanRemoveColumnsNotNeeded = True
        ' MappingType.Element makes the column appear as an XML element when the table is written
        ' or read as XML. The trailing GUID is the same value InitVars later reapplies as
        ' DataSourceColumnID.
        columnConfiguredTaskID = New CCCDataColumn("ConfiguredTaskID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("fc5476a3-ab83-4ef0-9023-0d4fc4d5c88c"))
        ' Each column is added before its other properties are set, so it already belongs to this
        ' table when they are assigned. From here on, the Table Is Me checks in the accessors and
        ' in InitVars succeed for it.
        MyBase.Columns.Add(columnConfiguredTaskID)
        columnConfiguredTaskID.ColumnType = CType(1, Global.EvlaVan.TorbeRel.VallaDor.ColumnType?)
        columnConfiguredTaskID.DBIsRequired = CType(True, Global.System.Nullable(Of Boolean))
        columnCreatedBy = New CCCDataColumn("CreatedBy", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("ba00b6e4-80e4-4d50-bb5b-af8c098997d5"))
        MyBase.Columns.Add(columnCreatedBy)
        columnCreatedBy.ColumnType = CType(1, Global.EvlaVan.TorbeRel.VallaDor.ColumnType?)
        columnCreatedBy.DBIsRequired = CType(False, Global.System.Nullable(Of Boolean))
        ' MaxLength is a nullable integer. CreatedBy and Status are capped at 50, Priority at 10,
        ' RowDescription at 255, and RowPrimaryKeyValue and TaskDescription at 128.
        ' CurrentErrorMessage, RowData and TraceMessage get no cap.
        columnCreatedBy.MaxLength = CType(50, Global.System.Nullable(Of Integer))
        columnCreatedDate = New CCCDataColumn("CreatedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New Guid("b3cd7461-6028-4886-b6a1-92aac7d25352"))
        MyBase.Columns.Add(columnCreatedDate)
        columnCreatedDate.ColumnType = CType(1, Global.EvlaVan.TorbeRel.VallaDor.ColumnType?)
        columnCreatedDate.DBIsRequired = CType(True, Global.System.Nullable(Of Boolean))
        ' The two step counters, CurrentTaskStatus, PriorityID and StatusID are Int32.
        ' ConfiguredTaskID, CurrentStepID and QueuedTaskID are Guid, the three date columns are
        ' DateTime, Duration is Decimal, and the rest are String.
        columnCurrentCountOfStepsWithErrorsOrWarnings = New CCCDataColumn("CurrentCountOfStepsWithErrorsOrWarnings", GetType(System.Int32), Nothing, System.Data.MappingType.Element, New Guid("d7cfcdf3-eabc-428f-adcc-c71a479b9e01"))
        MyBase.Columns.Add(columnCurrentCountOfStepsWithErrorsOrWarnings)
        columnCurrentCountOfStepsWithErrorsOrWarnings.ColumnType = CType(1, Global.EvlaVan.TorbeRel.VallaDor.ColumnType?)
        columnCurrentCountOfStepsWithErrorsOrWarnings.DBIsRequired = CType(False, Global.System.Nullable(Of Boolean))
        columnCurrentCountOfSuccessSteps = New CCCDataColumn("CurrentCountOfSuccessSteps", GetType(System.Int32), Nothing, System.Data.MappingType.Element, New Guid("c097cbea-b19a-4246-abde-e1b5a7daea1c"))
        MyBase.Columns.Add(columnCurrentCountOfSuccessSteps)
        columnCurrentCountOfSuccessSteps.ColumnType = CType(1, Global.EvlaVan.TorbeRel.VallaDor.ColumnType?)
        columnCurrentCountOfSuccessSteps.DBIsRequired = CType(False, Global.System.Nullable(Of Boolean))
        columnCurrentErrorMessage = New CCCDataColumn("CurrentErrorMessage", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("5e50e256-27e7-409a-9696-a978287ca154"))
        MyBase.Columns.Add(columnCurrentErrorMessage)
        columnCurrentErrorMessage.ColumnType = CType(1, Global.EvlaVan.TorbeRel.VallaDor.ColumnType?)
        columnCurrentErrorMessage.DBIsRequired = CType(False, Global.System.Nullable(Of Boolean))
        columnCurrentStepID = New CCCDataColumn("CurrentStepID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("05cf2120-d5d3-44c3-8e3c-fdabfb958219"))
        MyBase.Columns.Add(columnCurrentStepID)
        columnCurrentStepID.ColumnType = CType(1, Global.EvlaVan.TorbeRel.VallaDor.ColumnType?)
        columnCurrentStepID.DBIsRequired = CType(False, Global.System.Nullable(Of Boolean))
        columnCurrentTaskStatus = New CCCDataColumn("CurrentTaskStatus", GetType(System.Int32), Nothing, System.Data.MappingType.Element, New Guid("65bb3d1d-afc8-45ca-8168-437d082d3255"))
        MyBase.Columns.Add(columnCurrentTaskStatus)
        columnCurrentTaskStatus.ColumnType = CType(1, Global.EvlaVan.TorbeRel.VallaDor.ColumnType?)
        columnCurrentTaskStatus.DBIsRequired = CType(False, Global.System.Nullable(Of Boolean))
        columnDueDate = New CCCDataColumn("DueDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New Guid("d7702b62-f43f-45ff-90a2-21863b0cab1e"))
        MyBase.Columns.Add(columnDueDate)
        columnDueDate.ColumnType = CType(1, Global.EvlaVan.TorbeRel.VallaDor.ColumnType?)
        columnDueDate.DBIsRequired = CType(False, Global.System.Nullable(Of Boolean))
        columnDuration = New CCCDataColumn("Duration", GetType(System.Decimal), Nothing, System.Data.MappingType.Element, New Guid("9eca372a-82c6-4574-873f-3ada99070074"))
        MyBase.Columns.Add(columnDuration)
        columnDuration.ColumnType = CType(1, Global.EvlaVan.TorbeRel.VallaDor.ColumnType?)
        columnDuration.DBIsRequired = CType(True, Global.System.Nullable(Of Boolean))
        columnPriority = New CCCDataColumn("Priority", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("ad46c906-423d-4196-96bb-d5b1b8dd040b"))
        MyBase.Columns.Add(columnPriority)
        columnPriority.ColumnType = CType(5, Global.EvlaVan.TorbeRel.VallaDor.ColumnType?)
        columnPriority.DBIsRequired = CType(False, Global.System.Nullable(Of Boolean))
        columnPriority.MaxLength = CType(10, Global.System.Nullable(Of Integer))
        columnPriorityID = New CCCDataColumn("PriorityID", GetType(System.Int32), Nothing, System.Data.MappingType.Element, New Guid("b287f525-1ca7-40f2-a25b-7112aec88cab"))
        MyBase.Columns.Add(columnPriorityID)
        columnPriorityID.ColumnType = CType(1, Global.EvlaVan.TorbeRel.VallaDor.ColumnType?)
        columnPriorityID.DBIsRequired = CType(True, Global.System.Nullable(Of Boolean))
        columnQueuedTaskID = New CCCDataColumn("QueuedTaskID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("a194dcf5-d210-432c-aa76-8fbca5eb8395"))
        MyBase.Columns.Add(columnQueuedTaskID)
        columnQueuedTaskID.ColumnType = CType(1, Global.EvlaVan.TorbeRel.VallaDor.ColumnType?)
        columnQueuedTaskID.DBIsRequired = CType(True, Global.System.Nullable(Of Boolean))
        ' With AllowDBNull False, assigning DBNull to QueuedTaskID raises an error at once. The
        ' primary-key constraint added below also rejects a missing value, so a new row needs its
        ' Guid before it is added to Rows.
        columnQueuedTaskID.AllowDBNull = False
        columnRowData = New CCCDataColumn("RowData", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("288755e9-75f8-4591-90c0-02428a8d7750"))
        MyBase.Columns.Add(columnRowData)
        columnRowData.ColumnType = CType(1, Global.EvlaVan.TorbeRel.VallaDor.ColumnType?)
        columnRowData.DBIsRequired = CType(False, Global.System.Nullable(Of Boolean))
        columnRowDescription = New CCCDataColumn("RowDescription", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("85e4a67d-e3f6-4612-a01a-bad7aaa70ed5"))
        MyBase.Columns.Add(columnRowDescription)
        columnRowDescription.ColumnType = CType(1, Global.EvlaVan.TorbeRel.VallaDor.ColumnType?)
        columnRowDescription.DBIsRequired = CType(False, Global.System.Nullable(Of Boolean))
        ' RowDescription has the widest cap in the table at 255 characters, while the related
        ' RowPrimaryKeyValue below is capped at 128.
        columnRowDescription.MaxLength = CType(255, Global.System.Nullable(Of Integer))
        columnRowPrimaryKeyValue = New CCCDataColumn("RowPrimaryKeyValue", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("7b5bf1f4-d1a2-49ec-9291-091a45c97908"))
        MyBase.Columns.Add(columnRowPrimaryKeyValue)
        columnRowPrimaryKeyValue.ColumnType = CType(1, Global.EvlaVan.TorbeRel.VallaDor.ColumnType?)
        columnRowPrimaryKeyValue.DBIsRequired = CType(False, Global.System.Nullable(Of Boolean))
        columnRowPrimaryKeyValue.MaxLength = CType(128, Global.System.Nullable(Of Integer))
        columnStartedDate = New CCCDataColumn("StartedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New Guid("02d098ef-b6f2-40de-ac25-b9bad78fd848"))
        MyBase.Columns.Add(columnStartedDate)
        columnStartedDate.ColumnType = CType(1, Global.EvlaVan.TorbeRel.VallaDor.ColumnType?)
        columnStartedDate.DBIsRequired = CType(False, Global.System.Nullable(Of Boolean))
        columnStatus = New CCCDataColumn("Status", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("9604bf9a-38f6-45c8-a73c-2566d73a5750"))
        MyBase.Columns.Add(columnStatus)
        columnStatus.ColumnType = CType(2, Global.EvlaVan.TorbeRel.VallaDor.ColumnType?)
        columnStatus.DBIsRequired = CType(False, Global.System.Nullable(Of Boolean))
        columnStatus.MaxLength = CType(50, Global.System.Nullable(Of Integer))
        columnStatusID = New CCCDataColumn("StatusID", GetType(System.Int32), Nothing, System.Data.MappingType.Element, New Guid("a7085228-0157-422d-b36c-de8fd25ff122"))
        MyBase.Columns.Add(columnStatusID)
        columnStatusID.ColumnType = CType(1, Global.EvlaVan.TorbeRel.VallaDor.ColumnType?)
        columnStatusID.DBIsRequired = CType(True, Global.System.Nullable(Of Boolean))
        columnTaskDescription = New CCCDataColumn("TaskDescription", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("4d5dbcb6-8a78-44ca-a781-240382562856"))
        MyBase.Columns.Add(columnTaskDescription)
        columnTaskDescription.ColumnType = CType(2, Global.EvlaVan.TorbeRel.VallaDor.ColumnType?)
        columnTaskDescription.DBIsRequired = CType(False, Global.System.Nullable(Of Boolean))
        columnTaskDescription.MaxLength = CType(128, Global.System.Nullable(Of Integer))
        columnTraceMessage = New CCCDataColumn("TraceMessage", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("e907a4e4-6784-44a7-83f0-e7e571be3ae1"))
        MyBase.Columns.Add(columnTraceMessage)
        columnTraceMessage.ColumnType = CType(1, Global.EvlaVan.TorbeRel.VallaDor.ColumnType?)
        columnTraceMessage.DBIsRequired = CType(False, Global.System.Nullable(Of Boolean))
        ' The final True makes this unique constraint the table's primary key on QueuedTaskID,
        ' which Rows.Find in FindByQueuedTaskID requires. Adding or changing a row so that its
        ' QueuedTaskID duplicates an existing one raises a ConstraintException.
        Me.Constraints.Add(New System.Data.UniqueConstraint("PK_CCC_Task_QueuedTask", New System.Data.DataColumn() {Me.columnQueuedTaskID}, true))
        ' InitVars runs only after every column and the key constraint exist, so all of its
        ' by-name lookups in Columns find a column.
        InitVars
    End Sub

    ''' <summary>
    ''' The DataTable calls this each time it creates a row, through NewRow or while loading data.
    ''' Every row in Rows is therefore a CCC_Task_QueuedTaskRow, which the cast in
    ''' FindByQueuedTaskID relies on.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        Return New CCC_Task_QueuedTaskRow(builder)
    End Function

    ''' <summary>
    ''' Looks up a single row through the primary key built in InitClass. A Guid with no matching
    ''' row makes Rows.Find return Nothing, which the CType passes through unchanged, so callers
    ''' must check for Nothing.
    ''' </summary>
    Public Function FindByQueuedTaskID(ByVal QueuedTaskID As Guid) As CCC_Task_QueuedTaskRow
        ' The key is wrapped in a one-element Object array because Rows.Find takes one value per
        ' primary-key column, and this key has exactly one column.
        Return CType(MyBase.Rows.Find(New Object() {QueuedTaskID}),CCC_Task_QueuedTaskRow)
    End Function

    ''' <summary>
    ''' Shared, so it can be read without a table instance. A new Guid is built from the same fixed
    ''' string on each read, so values from separate calls compare equal.
    ''' </summary>
    Public Shared ReadOnly Property LinkCCC_Task_QueuedTaskToCCC_Task_Status() As Guid
        Get
            Return New Guid("62ba0921-d5aa-43f3-a26c-ebf28de256e5")
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as the status link but with a different fixed GUID, so code comparing link IDs
    ''' can tell the two links apart.
    ''' </summary>
    Public Shared ReadOnly Property LinkCCC_Task_QueuedTaskToCCC_Task_ConfiguredTask() As Guid
        Get
            Return New Guid("efbfd2cd-c721-429c-af24-5d36f14f7d75")
        End Get
    End Property

End Class
