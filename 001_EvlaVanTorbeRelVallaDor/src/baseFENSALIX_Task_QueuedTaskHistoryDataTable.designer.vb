Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.ComponentModel
Imports System.Diagnostics

<System.Diagnostics.DebuggerStepThrough()>
Public Class baseFENSALIX_Task_QueuedTaskHistoryDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_Task_QueuedTaskHistoryRow, FENSALIX_Task_QueuedTaskHistoryDataTableAdapter)

    Private columnConfiguredTaskID As FENSALIXDataColumn

    Private columnCreatedBy As FENSALIXDataColumn

    Private columnDescription As FENSALIXDataColumn

    Private columnDuration As FENSALIXDataColumn

    Private columnEndedDate As FENSALIXDataColumn

    Private columnErrorMessage As FENSALIXDataColumn

    Private columnQueuedDate As FENSALIXDataColumn

    Private columnQueuedTaskHistoryID As FENSALIXDataColumn

    Private columnRowDescription As FENSALIXDataColumn

    Private columnRowPrimaryKeyValue As FENSALIXDataColumn

    Private columnStartedDate As FENSALIXDataColumn

    Private columnStatus As FENSALIXDataColumn

    Private columnStatusID As FENSALIXDataColumn

    Private columnStatusSummaryText As FENSALIXDataColumn

    Private columnTraceMessage As FENSALIXDataColumn

    Private columnTriggerType As FENSALIXDataColumn

    Private columnTriggerTypeID As FENSALIXDataColumn

    Private columnWarningMessage As FENSALIXDataColumn

    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    Friend Sub New()
        MyBase.New("FENSALIX_Task_QueuedTaskHistory")
        Me.InitClass()
    End Sub

    Public Overrides ReadOnly Property DataSourceID As System.Guid
        Get
            Return New System.Guid("f225bb92-c990-48ae-ad08-4994c73c1ad3")
        End Get
    End Property

    Public ReadOnly Property ConfiguredTaskIDColumn As FENSALIXDataColumn
        Get
            If (Me.columnConfiguredTaskID Is Nothing OrElse Me.columnConfiguredTaskID.Table IsNot Me) Then
                Me.columnConfiguredTaskID = MyBase.FindColumn("ConfiguredTaskID", True)
            End If

            Return Me.columnConfiguredTaskID
        End Get
    End Property

    Public ReadOnly Property CreatedByColumn As FENSALIXDataColumn
        Get
            If (Me.columnCreatedBy Is Nothing OrElse Me.columnCreatedBy.Table IsNot Me) Then
                Me.columnCreatedBy = MyBase.FindColumn("CreatedBy", True)
            End If

            Return Me.columnCreatedBy
        End Get
    End Property

    Public ReadOnly Property DescriptionColumn As FENSALIXDataColumn
        Get
            Return Me.columnDescription
        End Get
    End Property

    Public ReadOnly Property DurationColumn As FENSALIXDataColumn
        Get
            Return Me.columnDuration
        End Get
    End Property

    Public ReadOnly Property EndedDateColumn As FENSALIXDataColumn
        Get
            Return Me.columnEndedDate
        End Get
    End Property

    Public ReadOnly Property ErrorMessageColumn As FENSALIXDataColumn
        Get
            If (Me.columnErrorMessage Is Nothing OrElse Me.columnErrorMessage.Table IsNot Me) Then
                Me.columnErrorMessage = MyBase.FindColumn("ErrorMessage", True)
            End If

            Return Me.columnErrorMessage
        End Get
    End Property

    Public ReadOnly Property QueuedDateColumn As FENSALIXDataColumn
        Get
            Return Me.columnQueuedDate
        End Get
    End Property

    Public ReadOnly Property QueuedTaskHistoryIDColumn As FENSALIXDataColumn
        Get
            Return Me.columnQueuedTaskHistoryID
        End Get
    End Property

    Public ReadOnly Property RowDescriptionColumn As FENSALIXDataColumn
        Get
            If (Me.columnRowDescription Is Nothing OrElse Me.columnRowDescription.Table IsNot Me) Then
                Me.columnRowDescription = MyBase.FindColumn("RowDescription", True)
            End If

            Return Me.columnRowDescription
        End Get
    End Property

    Public ReadOnly Property RowPrimaryKeyValueColumn As FENSALIXDataColumn
        Get
            If (Me.columnRowPrimaryKeyValue Is Nothing OrElse Me.columnRowPrimaryKeyValue.Table IsNot Me) Then
                Me.columnRowPrimaryKeyValue = MyBase.FindColumn("RowPrimaryKeyValue", True)
            End If

            Return Me.columnRowPrimaryKeyValue
        End Get
    End Property

    Public ReadOnly Property StartedDateColumn As FENSALIXDataColumn
        Get
            Return Me.columnStartedDate
        End Get
    End Property

    Public ReadOnly Property StatusColumn As FENSALIXDataColumn
        Get
            If (Me.columnStatus Is Nothing OrElse Me.columnStatus.Table IsNot Me) Then
                Me.columnStatus = MyBase.FindColumn("Status", True)
            End If

            Return Me.columnStatus
        End Get
    End Property

    Public ReadOnly Property StatusIDColumn As FENSALIXDataColumn
        Get
            Return Me.columnStatusID
        End Get
    End Property

    Public ReadOnly Property StatusSummaryTextColumn As FENSALIXDataColumn
        Get
            If (Me.columnStatusSummaryText Is Nothing OrElse Me.columnStatusSummaryText.Table IsNot Me) Then
                Me.columnStatusSummaryText = MyBase.FindColumn("StatusSummaryText", True)
            End If

            Return Me.columnStatusSummaryText
        End Get
    End Property

    Public ReadOnly Property TraceMessageColumn As FENSALIXDataColumn
        Get
            If (Me.columnTraceMessage Is Nothing OrElse Me.columnTraceMessage.Table IsNot Me) Then
                Me.columnTraceMessage = MyBase.FindColumn("TraceMessage", True)
            End If

            Return Me.columnTraceMessage
        End Get
    End Property

    Public ReadOnly Property TriggerTypeColumn As FENSALIXDataColumn
        Get
            If (Me.columnTriggerType Is Nothing OrElse Me.columnTriggerType.Table IsNot Me) Then
                Me.columnTriggerType = MyBase.FindColumn("TriggerType", True)
            End If

            Return Me.columnTriggerType
        End Get
    End Property

    Public ReadOnly Property TriggerTypeIDColumn As FENSALIXDataColumn
        Get
            If (Me.columnTriggerTypeID Is Nothing OrElse Me.columnTriggerTypeID.Table IsNot Me) Then
                Me.columnTriggerTypeID = MyBase.FindColumn("TriggerTypeID", True)
            End If

            Return Me.columnTriggerTypeID
        End Get
    End Property

    Public ReadOnly Property WarningMessageColumn As FENSALIXDataColumn
        Get
            If (Me.columnWarningMessage Is Nothing OrElse Me.columnWarningMessage.Table IsNot Me) Then
                Me.columnWarningMessage = MyBase.FindColumn("WarningMessage", True)
            End If

            Return Me.columnWarningMessage
        End Get
    End Property

    ' This function will retrieve a datatables columns from our enhanced columns.  If we are
    '  doing the retrieval via a new query we want the row to use the same rules in case the
    '  column definition has changed.  If we simply pointed to a defined column, you would have
    '  the columns datapointer from the dataset definition to the dataset being filled in here.
    Public Overrides Sub InitVars()
        If (Me.columnConfiguredTaskID.Table IsNot Me) Then
            Me.columnConfiguredTaskID = Me.Columns("ConfiguredTaskID")
            If (Me.columnConfiguredTaskID IsNot Nothing) Then
                Me.columnConfiguredTaskID.DataSourceColumnID = New System.Guid("2ad6a48f-012f-48f4-b9fd-e1a0240b9fd7")
                Me.columnConfiguredTaskID.ColumnType = CType(1, ColumnType)
                Me.columnConfiguredTaskID.DBIsRequired = False
            End If

            Me.columnCreatedBy = Me.Columns("CreatedBy")
            If (Me.columnCreatedBy IsNot Nothing) Then
                Me.columnCreatedBy.DataSourceColumnID = New System.Guid("a874d4ff-03e9-404e-a275-df8cd7fec86d")
                Me.columnCreatedBy.ColumnType = CType(1, ColumnType)
                Me.columnCreatedBy.DBIsRequired = False
            End If

            Me.columnDescription = Me.Columns("Description")
            If (Me.columnDescription IsNot Nothing) Then
                Me.columnDescription.DataSourceColumnID = New System.Guid("c9c029df-a0bc-4a65-95af-319fc4beaced")
                Me.columnDescription.ColumnType = CType(1, ColumnType)
                Me.columnDescription.DBIsRequired = True
            End If

            Me.columnDuration = Me.Columns("Duration")
            If (Me.columnDuration IsNot Nothing) Then
                Me.columnDuration.DataSourceColumnID = New System.Guid("72d7f69b-2f3b-4881-bcca-bfb60694664a")
                Me.columnDuration.ColumnType = CType(1, ColumnType)
                Me.columnDuration.DBIsRequired = True
            End If

            Me.columnEndedDate = Me.Columns("EndedDate")
            If (Me.columnEndedDate IsNot Nothing) Then
                Me.columnEndedDate.DataSourceColumnID = New System.Guid("96a61148-9adf-498e-9fa7-47af7705e268")
                Me.columnEndedDate.ColumnType = CType(1, ColumnType)
                Me.columnEndedDate.DBIsRequired = True
            End If

            Me.columnErrorMessage = Me.Columns("ErrorMessage")
            If (Me.columnErrorMessage IsNot Nothing) Then
                Me.columnErrorMessage.DataSourceColumnID = New System.Guid("69e388be-4372-412c-b739-13d9ca1b20e4")
                Me.columnErrorMessage.ColumnType = CType(1, ColumnType)
                Me.columnErrorMessage.DBIsRequired = False
            End If

            Me.columnQueuedDate = Me.Columns("QueuedDate")
            If (Me.columnQueuedDate IsNot Nothing) Then
                Me.columnQueuedDate.DataSourceColumnID = New System.Guid("60945258-fd88-42dc-a592-2afc185dcb76")
                Me.columnQueuedDate.ColumnType = CType(1, ColumnType)
                Me.columnQueuedDate.DBIsRequired = True
            End If

            Me.columnQueuedTaskHistoryID = Me.Columns("QueuedTaskHistoryID")
            If (Me.columnQueuedTaskHistoryID IsNot Nothing) Then
                Me.columnQueuedTaskHistoryID.DataSourceColumnID = New System.Guid("26b2ae7c-b561-4ac4-becc-1f10be3d0a92")
                Me.columnQueuedTaskHistoryID.ColumnType = CType(1, ColumnType)
                Me.columnQueuedTaskHistoryID.DBIsRequired = True
            End If

            Me.columnRowDescription = Me.Columns("RowDescription")
            If (Me.columnRowDescription IsNot Nothing) Then
                Me.columnRowDescription.DataSourceColumnID = New System.Guid("dde5d674-366c-411e-9da9-30eb2fdd73a3")
                Me.columnRowDescription.ColumnType = CType(1, ColumnType)
                Me.columnRowDescription.DBIsRequired = False
            End If

            Me.columnRowPrimaryKeyValue = Me.Columns("RowPrimaryKeyValue")
            If (Me.columnRowPrimaryKeyValue IsNot Nothing) Then
                Me.columnRowPrimaryKeyValue.DataSourceColumnID = New System.Guid("0daf2fdf-2e9f-4864-832b-b0f21c996957")
                Me.columnRowPrimaryKeyValue.ColumnType = CType(1, ColumnType)
                Me.columnRowPrimaryKeyValue.DBIsRequired = False
            End If

            Me.columnStartedDate = Me.Columns("StartedDate")
            If (Me.columnStartedDate IsNot Nothing) Then
                Me.columnStartedDate.DataSourceColumnID = New System.Guid("d042931d-f448-41dc-b699-2d45ecc27823")
                Me.columnStartedDate.ColumnType = CType(1, ColumnType)
                Me.columnStartedDate.DBIsRequired = True
            End If

            Me.columnStatus = Me.Columns("Status")
            If (Me.columnStatus IsNot Nothing) Then
                Me.columnStatus.DataSourceColumnID = New System.Guid("8b9caf2d-6b44-4854-87f2-1870a30fffb7")
                Me.columnStatus.ColumnType = CType(2, ColumnType)
                Me.columnStatus.DBIsRequired = False
            End If

            Me.columnStatusID = Me.Columns("StatusID")
            If (Me.columnStatusID IsNot Nothing) Then
                Me.columnStatusID.DataSourceColumnID = New System.Guid("126a4774-5e56-4564-8ef6-a5b3c156b06b")
                Me.columnStatusID.ColumnType = CType(1, ColumnType)
                Me.columnStatusID.DBIsRequired = True
            End If

            Me.columnStatusSummaryText = Me.Columns("StatusSummaryText")
            If (Me.columnStatusSummaryText IsNot Nothing) Then
                Me.columnStatusSummaryText.DataSourceColumnID = New System.Guid("0c210b68-532c-419f-bbc8-e2ba2bdee71a")
                Me.columnStatusSummaryText.ColumnType = CType(1, ColumnType)
                Me.columnStatusSummaryText.DBIsRequired = False
            End If

            Me.columnTraceMessage = Me.Columns("TraceMessage")
            If (Me.columnTraceMessage IsNot Nothing) Then
                Me.columnTraceMessage.DataSourceColumnID = New System.Guid("83185a0b-8f18-410e-9807-288d04d8e00a")
                Me.columnTraceMessage.ColumnType = CType(1, ColumnType)
                Me.columnTraceMessage.DBIsRequired = False
            End If

            Me.columnTriggerType = Me.Columns("TriggerType")
            If (Me.columnTriggerType IsNot Nothing) Then
                Me.columnTriggerType.DataSourceColumnID = New System.Guid("582f7fb7-cb9b-4679-86f3-64d79be2eaa0")
                Me.columnTriggerType.ColumnType = CType(5, ColumnType)
                Me.columnTriggerType.DBIsRequired = False
            End If

            Me.columnTriggerTypeID = Me.Columns("TriggerTypeID")
            If (Me.columnTriggerTypeID IsNot Nothing) Then
                Me.columnTriggerTypeID.DataSourceColumnID = New System.Guid("4dc37e86-86f8-49cb-bed1-37bedccb8512")
                Me.columnTriggerTypeID.ColumnType = CType(2, ColumnType)
                Me.columnTriggerTypeID.DBIsRequired = False
            End If

            Me.columnWarningMessage = Me.Columns("WarningMessage")
            If (Me.columnWarningMessage IsNot Nothing) Then
                Me.columnWarningMessage.DataSourceColumnID = New System.Guid("4972606d-fa72-44c6-8653-90d2dc9fe7c6")
                Me.columnWarningMessage.ColumnType = CType(1, ColumnType)
                Me.columnWarningMessage.DBIsRequired = False
            End If
        End If
    End Sub

    Private Sub InitClass()
        Me.CanRemoveColumnsNotNeeded = True

        Me.columnConfiguredTaskID = New FENSALIXDataColumn("ConfiguredTaskID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("2ad6a48f-012f-48f4-b9fd-e1a0240b9fd7"))
        Me.Columns.Add(Me.columnConfiguredTaskID)

        Me.columnConfiguredTaskID.ColumnType = CType(1, ColumnType)
        Me.columnConfiguredTaskID.DBIsRequired = False

        Me.columnCreatedBy = New FENSALIXDataColumn("CreatedBy", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("a874d4ff-03e9-404e-a275-df8cd7fec86d"))
        Me.Columns.Add(Me.columnCreatedBy)

        Me.columnCreatedBy.ColumnType = CType(1, ColumnType)
        Me.columnCreatedBy.DBIsRequired = False
        Me.columnCreatedBy.MaxLength = 50

        Me.columnDescription = New FENSALIXDataColumn("Description", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("c9c029df-a0bc-4a65-95af-319fc4beaced"))
        Me.Columns.Add(Me.columnDescription)

        Me.columnDescription.ColumnType = CType(1, ColumnType)
        Me.columnDescription.DBIsRequired = True
        Me.columnDescription.MaxLength = 128

        Me.columnDuration = New FENSALIXDataColumn("Duration", GetType(System.Decimal), Nothing, System.Data.MappingType.Element, New System.Guid("72d7f69b-2f3b-4881-bcca-bfb60694664a"))
        Me.Columns.Add(Me.columnDuration)

        Me.columnDuration.ColumnType = CType(1, ColumnType)
        Me.columnDuration.DBIsRequired = True

        Me.columnEndedDate = New FENSALIXDataColumn("EndedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("96a61148-9adf-498e-9fa7-47af7705e268"))
        Me.Columns.Add(Me.columnEndedDate)

        Me.columnEndedDate.ColumnType = CType(1, ColumnType)
        Me.columnEndedDate.DBIsRequired = True

        Me.columnErrorMessage = New FENSALIXDataColumn("ErrorMessage", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("69e388be-4372-412c-b739-13d9ca1b20e4"))
        Me.Columns.Add(Me.columnErrorMessage)

        Me.columnErrorMessage.ColumnType = CType(1, ColumnType)
        Me.columnErrorMessage.DBIsRequired = False

        Me.columnQueuedDate = New FENSALIXDataColumn("QueuedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("60945258-fd88-42dc-a592-2afc185dcb76"))
        Me.Columns.Add(Me.columnQueuedDate)

        Me.columnQueuedDate.ColumnType = CType(1, ColumnType)
        Me.columnQueuedDate.DBIsRequired = True

        Me.columnQueuedTaskHistoryID = New FENSALIXDataColumn("QueuedTaskHistoryID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("26b2ae7c-b561-4ac4-becc-1f10be3d0a92"))
        Me.Columns.Add(Me.columnQueuedTaskHistoryID)

        Me.columnQueuedTaskHistoryID.ColumnType = CType(1, ColumnType)
        Me.columnQueuedTaskHistoryID.DBIsRequired = True
        Me.columnQueuedTaskHistoryID.AllowDBNull = False

        Me.columnRowDescription = New FENSALIXDataColumn("RowDescription", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("dde5d674-366c-411e-9da9-30eb2fdd73a3"))
        Me.Columns.Add(Me.columnRowDescription)

        Me.columnRowDescription.ColumnType = CType(1, ColumnType)
        Me.columnRowDescription.DBIsRequired = False
        Me.columnRowDescription.MaxLength = 255

        Me.columnRowPrimaryKeyValue = New FENSALIXDataColumn("RowPrimaryKeyValue", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("0daf2fdf-2e9f-4864-832b-b0f21c996957"))
        Me.Columns.Add(Me.columnRowPrimaryKeyValue)

        Me.columnRowPrimaryKeyValue.ColumnType = CType(1, ColumnType)
        Me.columnRowPrimaryKeyValue.DBIsRequired = False
        Me.columnRowPrimaryKeyValue.MaxLength = 128

        Me.columnStartedDate = New FENSALIXDataColumn("StartedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("d042931d-f448-41dc-b699-2d45ecc27823"))
        Me.Columns.Add(Me.columnStartedDate)

        Me.columnStartedDate.ColumnType = CType(1, ColumnType)
        Me.columnStartedDate.DBIsRequired = True

        Me.columnStatus = New FENSALIXDataColumn("Status", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("8b9caf2d-6b44-4854-87f2-1870a30fffb7"))
        Me.Columns.Add(Me.columnStatus)

        Me.columnStatus.ColumnType = CType(2, ColumnType)
        Me.columnStatus.DBIsRequired = False
        Me.columnStatus.MaxLength = 50

        Me.columnStatusID = New FENSALIXDataColumn("StatusID", GetType(System.Int32), Nothing, System.Data.MappingType.Element, New System.Guid("126a4774-5e56-4564-8ef6-a5b3c156b06b"))
        Me.Columns.Add(Me.columnStatusID)

        Me.columnStatusID.ColumnType = CType(1, ColumnType)
        Me.columnStatusID.DBIsRequired = True

        Me.columnStatusSummaryText = New FENSALIXDataColumn("StatusSummaryText", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("0c210b68-532c-419f-bbc8-e2ba2bdee71a"))
        Me.Columns.Add(Me.columnStatusSummaryText)

        Me.columnStatusSummaryText.ColumnType = CType(1, ColumnType)
        Me.columnStatusSummaryText.DBIsRequired = False

        Me.columnTraceMessage = New FENSALIXDataColumn("TraceMessage", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("83185a0b-8f18-410e-9807-288d04d8e00a"))
        Me.Columns.Add(Me.columnTraceMessage)

        Me.columnTraceMessage.ColumnType = CType(1, ColumnType)
        Me.columnTraceMessage.DBIsRequired = False

        Me.columnTriggerType = New FENSALIXDataColumn("TriggerType", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("582f7fb7-cb9b-4679-86f3-64d79be2eaa0"))
        Me.Columns.Add(Me.columnTriggerType)

        Me.columnTriggerType.ColumnType = CType(5, ColumnType)
        Me.columnTriggerType.DBIsRequired = False
        Me.columnTriggerType.MaxLength = 30

        Me.columnTriggerTypeID = New FENSALIXDataColumn("TriggerTypeID", GetType(System.Int32), Nothing, System.Data.MappingType.Element, New System.Guid("4dc37e86-86f8-49cb-bed1-37bedccb8512"))
        Me.Columns.Add(Me.columnTriggerTypeID)

        Me.columnTriggerTypeID.ColumnType = CType(2, ColumnType)
        Me.columnTriggerTypeID.DBIsRequired = False

        Me.columnWarningMessage = New FENSALIXDataColumn("WarningMessage", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("4972606d-fa72-44c6-8653-90d2dc9fe7c6"))
        Me.Columns.Add(Me.columnWarningMessage)

        Me.columnWarningMessage.ColumnType = CType(1, ColumnType)
        Me.columnWarningMessage.DBIsRequired = False

        Me.Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_Task_QueuedTaskHistory", New System.Data.DataColumn() {Me.columnQueuedTaskHistoryID}, True))

        Me.InitVars()
    End Sub

    Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As DataRow
        Return New FENSALIX_Task_QueuedTaskHistoryRow(builder)
    End Function

    Public Function FindByQueuedTaskHistoryID(ByVal QueuedTaskHistoryID As System.Guid) As FENSALIX_Task_QueuedTaskHistoryRow
        Return CType(Me.Rows.Find(New Object() {QueuedTaskHistoryID}), FENSALIX_Task_QueuedTaskHistoryRow)
    End Function

    Public Shared ReadOnly Property LinkFENSALIX_Task_QueuedTaskHistoryToFENSALIX_Task_Status As System.Guid
        Get
            Return New System.Guid("a5e71ed1-d936-40d1-9bff-8b988bb5571d")
        End Get
    End Property

End Class
