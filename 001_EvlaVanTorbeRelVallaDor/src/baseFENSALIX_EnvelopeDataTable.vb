
''' <summary>
''' Defines the envelope table as a typed ADO.NET table of 28 columns keyed by the Guid column
''' EnvelopeID. The Friend constructor names the table and runs InitClass, which keeps any column
''' FindColumn already returns, creates and configures each missing one, adds the primary-key
''' constraint on EnvelopeID and then calls InitVars. InitVars rebinds every column field by name
''' when the Body field belongs to another table, and most column properties re-resolve their own
''' field through FindColumn on the same condition. Rows are built as FENSALIX_EnvelopeRow,
''' FindByEnvelopeID looks one up by key, and Shared properties hand out fixed Guid identifiers.
''' DebuggerStepThrough makes the debugger step over this class's members.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()>  _
Public Class baseFENSALIX_EnvelopeDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_EnvelopeRow, FENSALIX_EnvelopeDataTableAdapter)

    ''' <summary>
    ''' Each field caches one column of this table. InitClass sets all of them, InitVars may rebind
    ''' them by name, and most of the properties below replace a field through FindColumn when it is
    ''' Nothing or its Table is another table.
    ''' </summary>
    Private columnBody As FENSALIXDataColumn
    Private columnBodyFormatID As FENSALIXDataColumn
    Private columnBodyPlainTextPreview As FENSALIXDataColumn
    Private columnCreatedBy As FENSALIXDataColumn
    Private columnCreatedDate As FENSALIXDataColumn
    Private columnDataSourceID As FENSALIXDataColumn
    ''' <summary>
    ''' Backs the primary key: InitClass builds the PK_FENSALIX_Envelope constraint from this field,
    ''' so it must refer to a column of this table before that constraint is added.
    ''' </summary>
    Private columnEnvelopeID As FENSALIXDataColumn
    Private columnEnvelopeSendingStatus As FENSALIXDataColumn
    Private columnEnvelopeSendingStatusID As FENSALIXDataColumn
    Private columnEnvelopeSigningStatus As FENSALIXDataColumn
    Private columnEnvelopeSigningStatusID As FENSALIXDataColumn
    Private columnEnvelopeSigningStatusUpdateDate As FENSALIXDataColumn
    Private columnErrorMessage As FENSALIXDataColumn
    Private columnExternalDocumentID As FENSALIXDataColumn
    Private columnExternalEnvelopeID As FENSALIXDataColumn
    Private columnHasBeenDownloaded As FENSALIXDataColumn
    Private columnIsCompleted As FENSALIXDataColumn
    Private columnIsProcessed As FENSALIXDataColumn
    Private columnPendingID As FENSALIXDataColumn
    Private columnProviderDescription As FENSALIXDataColumn
    Private columnProviderID As FENSALIXDataColumn
    Private columnRecipients As FENSALIXDataColumn
    Private columnReportID As FENSALIXDataColumn
    Private columnReportName As FENSALIXDataColumn
    Private columnRowDescription As FENSALIXDataColumn
    Private columnRowPrimaryKeyValue As FENSALIXDataColumn
    Private columnSentDate As FENSALIXDataColumn
    Private columnTableName As FENSALIXDataColumn
    
    
    ''' <summary>
    ''' Passes every column change to the base unchanged, so a change to any column behaves exactly
    ''' as FENSALIXTypedDataTableBase handles it; code added here runs before or after that base
    ''' handling depending on which side of the call it is placed.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)     
    End Sub

    ''' <summary>
    ''' Default constructor
    ''' </summary>
    Friend Sub New()
        ' The base receives the table name "FENSALIX_Envelope" before any column exists.
        ' InitClass then adds its columns to a table that already carries that name.
        MyBase.New("FENSALIX_Envelope")
        ' Because InitClass adds the columns and the key constraint inside the constructor, a new
        ' table already has its full schema and primary key before any caller can add rows.
        InitClass()
    End Sub
    
    ''' <summary>
    ''' Identifies this table's data source with one fixed Guid. Each get parses the same literal
    ''' into a new Guid, so every call returns an equal value; the per-column DataSourceColumnID
    ''' values set in InitClass and InitVars are separate identifiers.
    ''' </summary>
    Public Overrides ReadOnly Property DataSourceID As Guid
        Get
            Return New Guid("49d12fb6-938f-4585-94f9-a7cf05073463")
        End Get
    End Property

    ''' <summary>
    ''' Returns the Body column, finding it again by name when the cached field is Nothing or
    ''' belongs to another table. Example: after Columns.Remove on that column, ADO.NET sets its
    ''' Table to Nothing, the test below is true and FindColumn("Body", True) supplies a new field.
    ''' Every getter written in this shape works the same way for its own column name.
    ''' </summary>
    Public ReadOnly Property BodyColumn() As FENSALIXDataColumn
        Get
            ' OrElse stops after the Nothing test, so .Table is never read on a Nothing field.
            If columnBody Is Nothing OrElse Not columnBody.Table Is Me Then
                columnBody = MyBase.FindColumn("Body", True)
            End If
            Return columnBody
        End Get
    End Property

    Public ReadOnly Property BodyFormatIDColumn() As FENSALIXDataColumn
        Get
            If columnBodyFormatID Is Nothing OrElse Not columnBodyFormatID.Table Is Me Then
                columnBodyFormatID = MyBase.FindColumn("BodyFormatID", True)
            End If
            Return columnBodyFormatID
        End Get
    End Property

    Public ReadOnly Property BodyPlainTextPreviewColumn() As FENSALIXDataColumn
        Get
            If columnBodyPlainTextPreview Is Nothing OrElse Not columnBodyPlainTextPreview.Table Is Me Then
                columnBodyPlainTextPreview = MyBase.FindColumn("BodyPlainTextPreview", True)
            End If
            Return columnBodyPlainTextPreview
        End Get
    End Property

    Public ReadOnly Property CreatedByColumn() As FENSALIXDataColumn
        Get
            If columnCreatedBy Is Nothing OrElse Not columnCreatedBy.Table Is Me Then
                columnCreatedBy = MyBase.FindColumn("CreatedBy", True)
            End If
            Return columnCreatedBy
        End Get
    End Property

    Public ReadOnly Property CreatedDateColumn() As FENSALIXDataColumn
        Get
            If columnCreatedDate Is Nothing OrElse Not columnCreatedDate.Table Is Me Then
                columnCreatedDate = MyBase.FindColumn("CreatedDate", True)
            End If
            Return columnCreatedDate
        End Get
    End Property

    ''' <summary>
    ''' This is the per-row DataSourceID column, distinct from the table-level DataSourceID property
    ''' above, which returns one fixed Guid.
    ''' </summary>
    Public ReadOnly Property DataSourceIDColumn() As FENSALIXDataColumn
        Get
            If columnDataSourceID Is Nothing OrElse Not columnDataSourceID.Table Is Me Then
                columnDataSourceID = MyBase.FindColumn("DataSourceID", True)
            End If
            Return columnDataSourceID
        End Get
    End Property

    ''' <summary>
    ''' EnvelopeIDColumn, EnvelopeSendingStatusIDColumn, ReportNameColumn, RowDescriptionColumn and
    ''' RowPrimaryKeyValueColumn return their field as it stands, with no FindColumn fallback, so
    ''' these five give back whatever InitClass or InitVars last bound, stale or Nothing included.
    ''' </summary>
    Public ReadOnly Property EnvelopeIDColumn() As FENSALIXDataColumn
        Get
            Return columnEnvelopeID
        End Get
    End Property

    Public ReadOnly Property EnvelopeSendingStatusColumn() As FENSALIXDataColumn
        Get
            If columnEnvelopeSendingStatus Is Nothing OrElse Not columnEnvelopeSendingStatus.Table Is Me Then
                columnEnvelopeSendingStatus = MyBase.FindColumn("EnvelopeSendingStatus", True)
            End If
            Return columnEnvelopeSendingStatus
        End Get
    End Property

    ''' <summary>
    ''' If InitVars found no EnvelopeSendingStatusID column in Columns, this field is Nothing and
    ''' callers receive Nothing.
    ''' </summary>
    Public ReadOnly Property EnvelopeSendingStatusIDColumn() As FENSALIXDataColumn
        Get
            Return columnEnvelopeSendingStatusID
        End Get
    End Property

    Public ReadOnly Property EnvelopeSigningStatusColumn() As FENSALIXDataColumn
        Get
            If columnEnvelopeSigningStatus Is Nothing OrElse Not columnEnvelopeSigningStatus.Table Is Me Then
                columnEnvelopeSigningStatus = MyBase.FindColumn("EnvelopeSigningStatus", True)
            End If
            Return columnEnvelopeSigningStatus
        End Get
    End Property

    ''' <summary>
    ''' Unlike the sending-status pair, this ID column holds a Guid, not an Int32 (see InitClass).
    ''' </summary>
    Public ReadOnly Property EnvelopeSigningStatusIDColumn() As FENSALIXDataColumn
        Get
            If columnEnvelopeSigningStatusID Is Nothing OrElse Not columnEnvelopeSigningStatusID.Table Is Me Then
                columnEnvelopeSigningStatusID = MyBase.FindColumn("EnvelopeSigningStatusID", True)
            End If
            Return columnEnvelopeSigningStatusID
        End Get
    End Property

    Public ReadOnly Property EnvelopeSigningStatusUpdateDateColumn() As FENSALIXDataColumn
        Get
            If columnEnvelopeSigningStatusUpdateDate Is Nothing OrElse Not columnEnvelopeSigningStatusUpdateDate.Table Is Me Then
                columnEnvelopeSigningStatusUpdateDate = MyBase.FindColumn("EnvelopeSigningStatusUpdateDate", True)
            End If
            Return columnEnvelopeSigningStatusUpdateDate
        End Get
    End Property

    Public ReadOnly Property ErrorMessageColumn() As FENSALIXDataColumn
        Get
            If columnErrorMessage Is Nothing OrElse Not columnErrorMessage.Table Is Me Then
                columnErrorMessage = MyBase.FindColumn("ErrorMessage", True)
            End If
            Return columnErrorMessage
        End Get
    End Property

    Public ReadOnly Property ExternalDocumentIDColumn() As FENSALIXDataColumn
        Get
            If columnExternalDocumentID Is Nothing OrElse Not columnExternalDocumentID.Table Is Me Then
                columnExternalDocumentID = MyBase.FindColumn("ExternalDocumentID", True)
            End If
            Return columnExternalDocumentID
        End Get
    End Property

    Public ReadOnly Property ExternalEnvelopeIDColumn() As FENSALIXDataColumn
        Get
            If columnExternalEnvelopeID Is Nothing OrElse Not columnExternalEnvelopeID.Table Is Me Then
                columnExternalEnvelopeID = MyBase.FindColumn("ExternalEnvelopeID", True)
            End If
            Return columnExternalEnvelopeID
        End Get
    End Property

    Public ReadOnly Property HasBeenDownloadedColumn() As FENSALIXDataColumn
        Get
            If columnHasBeenDownloaded Is Nothing OrElse Not columnHasBeenDownloaded.Table Is Me Then
                columnHasBeenDownloaded = MyBase.FindColumn("HasBeenDownloaded", True)
            End If
            Return columnHasBeenDownloaded
        End Get
    End Property

    Public ReadOnly Property IsCompletedColumn() As FENSALIXDataColumn
        Get
            If columnIsCompleted Is Nothing OrElse Not columnIsCompleted.Table Is Me Then
                columnIsCompleted = MyBase.FindColumn("IsCompleted", True)
            End If
            Return columnIsCompleted
        End Get
    End Property

    Public ReadOnly Property IsProcessedColumn() As FENSALIXDataColumn
        Get
            If columnIsProcessed Is Nothing OrElse Not columnIsProcessed.Table Is Me Then
                columnIsProcessed = MyBase.FindColumn("IsProcessed", True)
            End If
            Return columnIsProcessed
        End Get
    End Property

    Public ReadOnly Property PendingIDColumn() As FENSALIXDataColumn
        Get
            If columnPendingID Is Nothing OrElse Not columnPendingID.Table Is Me Then
                columnPendingID = MyBase.FindColumn("PendingID", True)
            End If
            Return columnPendingID
        End Get
    End Property

    Public ReadOnly Property ProviderDescriptionColumn() As FENSALIXDataColumn
        Get
            If columnProviderDescription Is Nothing OrElse Not columnProviderDescription.Table Is Me Then
                columnProviderDescription = MyBase.FindColumn("ProviderDescription", True)
            End If
            Return columnProviderDescription
        End Get
    End Property

    Public ReadOnly Property ProviderIDColumn() As FENSALIXDataColumn
        Get
            If columnProviderID Is Nothing OrElse Not columnProviderID.Table Is Me Then
                columnProviderID = MyBase.FindColumn("ProviderID", True)
            End If
            Return columnProviderID
        End Get
    End Property

    Public ReadOnly Property RecipientsColumn() As FENSALIXDataColumn
        Get
            If columnRecipients Is Nothing OrElse Not columnRecipients.Table Is Me Then
                columnRecipients = MyBase.FindColumn("Recipients", True)
            End If
            Return columnRecipients
        End Get
    End Property

    Public ReadOnly Property ReportIDColumn() As FENSALIXDataColumn
        Get
            If columnReportID Is Nothing OrElse Not columnReportID.Table Is Me Then
                columnReportID = MyBase.FindColumn("ReportID", True)
            End If
            Return columnReportID
        End Get
    End Property

    Public ReadOnly Property ReportNameColumn() As FENSALIXDataColumn
        Get
            Return columnReportName
        End Get
    End Property

    Public ReadOnly Property RowDescriptionColumn() As FENSALIXDataColumn
        Get
            Return columnRowDescription
        End Get
    End Property

    ''' <summary>
    ''' RowPrimaryKeyValue is a string of at most 100 characters and one of the three columns
    ''' flagged DBIsRequired.
    ''' </summary>
    Public ReadOnly Property RowPrimaryKeyValueColumn() As FENSALIXDataColumn
        Get
            Return columnRowPrimaryKeyValue
        End Get
    End Property

    Public ReadOnly Property SentDateColumn() As FENSALIXDataColumn
        Get
            If columnSentDate Is Nothing OrElse Not columnSentDate.Table Is Me Then
                columnSentDate = MyBase.FindColumn("SentDate", True)
            End If
            Return columnSentDate
        End Get
    End Property

    ''' <summary>
    ''' TableName is a value stored in each row, not this DataTable's own name, which the
    ''' constructor sets to FENSALIX_Envelope.
    ''' </summary>
    Public ReadOnly Property TableNameColumn() As FENSALIXDataColumn
        Get
            If columnTableName Is Nothing OrElse Not columnTableName.Table Is Me Then
                columnTableName = MyBase.FindColumn("TableName", True)
            End If
            Return columnTableName
        End Get
    End Property


    ''' <summary>
    ''' Rebinds each column field to the column of the same name in Columns and stamps it with its
    ''' DataSourceColumnID, ColumnType and DBIsRequired. It sets neither MaxLength nor AllowDBNull,
    ''' so a rebound column keeps whatever limits it already carries. InitClass calls it last; being
    ''' Public Overrides, it can also be called again from outside this class.
    ''' </summary>
    Public Overrides Sub InitVars()
        ' One test on the Body field gates all 28 rebinds: if Body already belongs to this table,
        ' no field is touched, even when another field is stale. After InitClass has just added
        ' Body with Columns.Add, its Table is this table, so the call at the end of InitClass
        ' skips the block. The test reads columnBody.Table, so columnBody must not be Nothing when
        ' this runs.
        If Not columnBody.Table Is Me Then
            ' Columns(name) gives Nothing when no column has that name, and that column is
            ' then skipped. A column of that name that is not a FENSALIXDataColumn makes CType
            ' throw InvalidCastException.
            columnBody = CType(MyBase.Columns("Body"), FENSALIXDataColumn)
            If Not columnBody Is Nothing Then
                ' This is the same Guid literal InitClass passes when it creates Body, so a column
                ' gets one identity whichever path bound it; each later block follows this pattern
                ' with its own column's Guid, and the two places must be kept in step.
                columnBody.DataSourceColumnID = New System.Guid("dea6aa1d-e7cc-41c9-bc88-eafdcf6f0f29")
                columnBody.ColumnType = ColumnType.DBColumn
                columnBody.DBIsRequired = False
            End If
            columnBodyFormatID = CType(MyBase.Columns("BodyFormatID"), FENSALIXDataColumn)
            If Not columnBodyFormatID Is Nothing Then
                columnBodyFormatID.DataSourceColumnID = New System.Guid("a20949d2-ad06-4f76-b30e-4988bdd20618")
                columnBodyFormatID.ColumnType = ColumnType.DBColumn
                columnBodyFormatID.DBIsRequired = False
            End If
            columnBodyPlainTextPreview = CType(MyBase.Columns("BodyPlainTextPreview"), FENSALIXDataColumn)
            If Not columnBodyPlainTextPreview Is Nothing Then
                columnBodyPlainTextPreview.DataSourceColumnID = New System.Guid("4ee2c29b-d8ef-4b67-b084-80c54b1c44fa")
                columnBodyPlainTextPreview.ColumnType = ColumnType.DBColumn
                columnBodyPlainTextPreview.DBIsRequired = False
            End If
            columnCreatedBy = CType(MyBase.Columns("CreatedBy"), FENSALIXDataColumn)
            If Not columnCreatedBy Is Nothing Then
                columnCreatedBy.DataSourceColumnID = New System.Guid("2ddb4e37-1d18-4a7e-9f7f-a261c8333a7a")
                columnCreatedBy.ColumnType = ColumnType.DBColumn
                columnCreatedBy.DBIsRequired = False
            End If
            columnCreatedDate = CType(MyBase.Columns("CreatedDate"), FENSALIXDataColumn)
            If Not columnCreatedDate Is Nothing Then
                columnCreatedDate.DataSourceColumnID = New System.Guid("8e4f8e11-466f-4544-b6a0-b7b5977522ab")
                columnCreatedDate.ColumnType = ColumnType.DBColumn
                columnCreatedDate.DBIsRequired = False
            End If
            columnDataSourceID = CType(MyBase.Columns("DataSourceID"), FENSALIXDataColumn)
            If Not columnDataSourceID Is Nothing Then
                columnDataSourceID.DataSourceColumnID = New System.Guid("74a471a3-c3a6-48fd-a469-08f038457925")
                columnDataSourceID.ColumnType = ColumnType.DBColumn
                columnDataSourceID.DBIsRequired = False
            End If
            columnEnvelopeID = CType(MyBase.Columns("EnvelopeID"), FENSALIXDataColumn)
            If Not columnEnvelopeID Is Nothing Then
                columnEnvelopeID.DataSourceColumnID = New System.Guid("257d3c6b-e5a1-4711-a57c-a61f465e2dbb")
                columnEnvelopeID.ColumnType = ColumnType.DBColumn
                ' EnvelopeID is one of three columns given DBIsRequired = True here, with
                ' EnvelopeSendingStatusID and RowPrimaryKeyValue; every other column gets False,
                ' matching InitClass column for column.
                columnEnvelopeID.DBIsRequired = True
            End If
            columnEnvelopeSendingStatus = CType(MyBase.Columns("EnvelopeSendingStatus"), FENSALIXDataColumn)
            If Not columnEnvelopeSendingStatus Is Nothing Then
                columnEnvelopeSendingStatus.DataSourceColumnID = New System.Guid("21bc9608-66af-4c16-b2bb-b0bbb5ede838")
                columnEnvelopeSendingStatus.ColumnType = ColumnType.DBColumn
                columnEnvelopeSendingStatus.DBIsRequired = False
            End If
            columnEnvelopeSendingStatusID = CType(MyBase.Columns("EnvelopeSendingStatusID"), FENSALIXDataColumn)
            If Not columnEnvelopeSendingStatusID Is Nothing Then
                columnEnvelopeSendingStatusID.DataSourceColumnID = New System.Guid("49639aa1-67e2-4618-8a56-8a0b5dd2df26")
                columnEnvelopeSendingStatusID.ColumnType = ColumnType.DBColumn
                columnEnvelopeSendingStatusID.DBIsRequired = True
            End If
            columnEnvelopeSigningStatus = CType(MyBase.Columns("EnvelopeSigningStatus"), FENSALIXDataColumn)
            If Not columnEnvelopeSigningStatus Is Nothing Then
                columnEnvelopeSigningStatus.DataSourceColumnID = New System.Guid("8557a902-8f2a-4026-842c-75e3f35ffb40")
                columnEnvelopeSigningStatus.ColumnType = ColumnType.DBColumn
                columnEnvelopeSigningStatus.DBIsRequired = False
            End If
            columnEnvelopeSigningStatusID = CType(MyBase.Columns("EnvelopeSigningStatusID"), FENSALIXDataColumn)
            If Not columnEnvelopeSigningStatusID Is Nothing Then
                columnEnvelopeSigningStatusID.DataSourceColumnID = New System.Guid("09bf9e99-dab8-4026-a1fd-ef4e85c76027")
                columnEnvelopeSigningStatusID.ColumnType = ColumnType.DBColumn
                columnEnvelopeSigningStatusID.DBIsRequired = False
            End If
            columnEnvelopeSigningStatusUpdateDate = CType(MyBase.Columns("EnvelopeSigningStatusUpdateDate"), FENSALIXDataColumn)
            If Not columnEnvelopeSigningStatusUpdateDate Is Nothing Then
                columnEnvelopeSigningStatusUpdateDate.DataSourceColumnID = New System.Guid("52260767-85c2-429e-868f-e31616c51f17")
                columnEnvelopeSigningStatusUpdateDate.ColumnType = ColumnType.DBColumn
                columnEnvelopeSigningStatusUpdateDate.DBIsRequired = False
            End If
            columnErrorMessage = CType(MyBase.Columns("ErrorMessage"), FENSALIXDataColumn)
            If Not columnErrorMessage Is Nothing Then
                columnErrorMessage.DataSourceColumnID = New System.Guid("8795359b-c376-4e3c-9a13-1e0b72bb7689")
                columnErrorMessage.ColumnType = ColumnType.DBColumn
                columnErrorMessage.DBIsRequired = False
            End If
            columnExternalDocumentID = CType(MyBase.Columns("ExternalDocumentID"), FENSALIXDataColumn)
            If Not columnExternalDocumentID Is Nothing Then
                columnExternalDocumentID.DataSourceColumnID = New System.Guid("5c082368-8ba3-4031-b152-2df380d8af39")
                columnExternalDocumentID.ColumnType = ColumnType.DBColumn
                columnExternalDocumentID.DBIsRequired = False
            End If
            columnExternalEnvelopeID = CType(MyBase.Columns("ExternalEnvelopeID"), FENSALIXDataColumn)
            If Not columnExternalEnvelopeID Is Nothing Then
                columnExternalEnvelopeID.DataSourceColumnID = New System.Guid("38fb8230-9231-43e2-9205-f5230f955284")
                columnExternalEnvelopeID.ColumnType = ColumnType.DBColumn
                columnExternalEnvelopeID.DBIsRequired = False
            End If
            columnHasBeenDownloaded = CType(MyBase.Columns("HasBeenDownloaded"), FENSALIXDataColumn)
            If Not columnHasBeenDownloaded Is Nothing Then
                columnHasBeenDownloaded.DataSourceColumnID = New System.Guid("9b901399-0a28-4d1d-822b-540fb3aba995")
                columnHasBeenDownloaded.ColumnType = ColumnType.DBColumn
                columnHasBeenDownloaded.DBIsRequired = False
            End If
            columnIsCompleted = CType(MyBase.Columns("IsCompleted"), FENSALIXDataColumn)
            If Not columnIsCompleted Is Nothing Then
                columnIsCompleted.DataSourceColumnID = New System.Guid("4b19109e-0a9c-462a-be2a-81ad7545fa34")
                columnIsCompleted.ColumnType = ColumnType.DBColumn
                columnIsCompleted.DBIsRequired = False
            End If
            columnIsProcessed = CType(MyBase.Columns("IsProcessed"), FENSALIXDataColumn)
            If Not columnIsProcessed Is Nothing Then
                columnIsProcessed.DataSourceColumnID = New System.Guid("3859260d-113b-4146-91f8-267b835b0357")
                columnIsProcessed.ColumnType = ColumnType.DBColumn
                columnIsProcessed.DBIsRequired = False
            End If
            columnPendingID = CType(MyBase.Columns("PendingID"), FENSALIXDataColumn)
            If Not columnPendingID Is Nothing Then
                columnPendingID.DataSourceColumnID = New System.Guid("4755177f-49d6-4e95-ba8f-cd58a70f6975")
                columnPendingID.ColumnType = ColumnType.DBColumn
                columnPendingID.DBIsRequired = False
            End If
            columnProviderDescription = CType(MyBase.Columns("ProviderDescription"), FENSALIXDataColumn)
            If Not columnProviderDescription Is Nothing Then
                columnProviderDescription.DataSourceColumnID = New System.Guid("c1257b12-ccd4-4e61-a5d1-4ef59bb60c4b")
                columnProviderDescription.ColumnType = ColumnType.DBColumn
                columnProviderDescription.DBIsRequired = False
            End If
            columnProviderID = CType(MyBase.Columns("ProviderID"), FENSALIXDataColumn)
            If Not columnProviderID Is Nothing Then
                columnProviderID.DataSourceColumnID = New System.Guid("5e467d7a-3ef7-40e4-8bf6-be61b7b71b9c")
                columnProviderID.ColumnType = ColumnType.DBColumn
                columnProviderID.DBIsRequired = False
            End If
            columnRecipients = CType(MyBase.Columns("Recipients"), FENSALIXDataColumn)
            If Not columnRecipients Is Nothing Then
                columnRecipients.DataSourceColumnID = New System.Guid("75ab4405-da90-4be0-bfee-990dd7462b94")
                columnRecipients.ColumnType = ColumnType.DBColumn
                columnRecipients.DBIsRequired = False
            End If
            columnReportID = CType(MyBase.Columns("ReportID"), FENSALIXDataColumn)
            If Not columnReportID Is Nothing Then
                columnReportID.DataSourceColumnID = New System.Guid("4953c7bf-bf4c-4aaf-8e35-a80d84756449")
                columnReportID.ColumnType = ColumnType.DBColumn
                columnReportID.DBIsRequired = False
            End If
            columnReportName = CType(MyBase.Columns("ReportName"), FENSALIXDataColumn)
            If Not columnReportName Is Nothing Then
                columnReportName.DataSourceColumnID = New System.Guid("3b013a84-5723-4ef2-83ab-44fbdc9abc01")
                columnReportName.ColumnType = ColumnType.DBColumn
                columnReportName.DBIsRequired = False
            End If
            columnRowDescription = CType(MyBase.Columns("RowDescription"), FENSALIXDataColumn)
            If Not columnRowDescription Is Nothing Then
                columnRowDescription.DataSourceColumnID = New System.Guid("08b63ebd-f83b-48e1-9e70-bc1dfcbf2a03")
                columnRowDescription.ColumnType = ColumnType.DBColumn
                columnRowDescription.DBIsRequired = False
            End If
            columnRowPrimaryKeyValue = CType(MyBase.Columns("RowPrimaryKeyValue"), FENSALIXDataColumn)
            If Not columnRowPrimaryKeyValue Is Nothing Then
                columnRowPrimaryKeyValue.DataSourceColumnID = New System.Guid("16046d6b-d1cb-4b64-9a09-37fad74b01bf")
                columnRowPrimaryKeyValue.ColumnType = ColumnType.DBColumn
                ' RowPrimaryKeyValue is marked required but, as everywhere in InitVars, gets no
                ' MaxLength here.
                columnRowPrimaryKeyValue.DBIsRequired = True
            End If
            columnSentDate = CType(MyBase.Columns("SentDate"), FENSALIXDataColumn)
            If Not columnSentDate Is Nothing Then
                columnSentDate.DataSourceColumnID = New System.Guid("feeaa56d-7c44-4338-97f1-fb5fa688d59a")
                columnSentDate.ColumnType = ColumnType.DBColumn
                columnSentDate.DBIsRequired = False
            End If
            columnTableName = CType(MyBase.Columns("TableName"), FENSALIXDataColumn)
            If Not columnTableName Is Nothing Then
                columnTableName.DataSourceColumnID = New System.Guid("ce5f1d2d-5b9d-4bb0-a336-0e9a823bcd53")
                columnTableName.ColumnType = ColumnType.DBColumn
                columnTableName.DBIsRequired = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the schema: for each column, in a fixed order, it asks FindColumn for an existing one
    ''' and only when none comes back creates a column of the given .NET type and Guid, adds it to
    ''' Columns and then sets ColumnType, DBIsRequired and, for some strings, MaxLength. A column
    ''' that FindColumn returns keeps its own settings, as none of those assignments run for it. The
    ''' key constraint and InitVars follow once every field is bound.
    ''' </summary>
    Private Sub InitClass()
        Me.CanRemoveColumnsNotNeeded = True
        ' Only a Nothing result leads to creating the column; any other result is kept as it is.
        columnBody = MyBase.FindColumn("Body", False)
        If (columnBody Is Nothing) Then
            ' MappingType.Element makes ADO.NET write this column as an XML element when the table
            ' is serialized to XML. Body sets no MaxLength, so under the ADO.NET default of -1 its
            ' string length is unbounded.
            columnBody = New FENSALIXDataColumn("Body", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("dea6aa1d-e7cc-41c9-bc88-eafdcf6f0f29"))
            Columns.Add(columnBody)
            columnBody.ColumnType = ColumnType.DBColumn
            columnBody.DBIsRequired = False
        End If
        columnBodyFormatID = MyBase.FindColumn("BodyFormatID", False)
        If (columnBodyFormatID Is Nothing) Then
            ' BodyFormatID is a Byte, so only values 0 to 255 fit; storing 256 fails the ADO.NET
            ' conversion to Byte and the assignment throws.
            columnBodyFormatID = New FENSALIXDataColumn("BodyFormatID", GetType(System.Byte), Nothing, System.Data.MappingType.Element, New System.Guid("a20949d2-ad06-4f76-b30e-4988bdd20618"))
            Columns.Add(columnBodyFormatID)
            columnBodyFormatID.ColumnType = ColumnType.DBColumn
            columnBodyFormatID.DBIsRequired = False
        End If
        columnBodyPlainTextPreview = MyBase.FindColumn("BodyPlainTextPreview", False)
        If (columnBodyPlainTextPreview Is Nothing) Then
            columnBodyPlainTextPreview = New FENSALIXDataColumn("BodyPlainTextPreview", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("4ee2c29b-d8ef-4b67-b084-80c54b1c44fa"))
            Columns.Add(columnBodyPlainTextPreview)
            columnBodyPlainTextPreview.ColumnType = ColumnType.DBColumn
            columnBodyPlainTextPreview.DBIsRequired = False
            ' ADO.NET enforces MaxLength on string columns: a 1000-character preview is stored,
            ' while a 1001-character one makes the assignment throw, so longer text has to be
            ' shortened before it is set.
            columnBodyPlainTextPreview.MaxLength = (1000)
        End If
        columnCreatedBy = MyBase.FindColumn("CreatedBy", False)
        If (columnCreatedBy Is Nothing) Then
            columnCreatedBy = New FENSALIXDataColumn("CreatedBy", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("2ddb4e37-1d18-4a7e-9f7f-a261c8333a7a"))
            Columns.Add(columnCreatedBy)
            columnCreatedBy.ColumnType = ColumnType.DBColumn
            columnCreatedBy.DBIsRequired = False
            ' CreatedBy accepts up to 50 characters under the same MaxLength rule.
            columnCreatedBy.MaxLength = (50)
        End If
        columnCreatedDate = MyBase.FindColumn("CreatedDate", False)
        If (columnCreatedDate Is Nothing) Then
            columnCreatedDate = New FENSALIXDataColumn("CreatedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("8e4f8e11-466f-4544-b6a0-b7b5977522ab"))
            Columns.Add(columnCreatedDate)
            columnCreatedDate.ColumnType = ColumnType.DBColumn
            columnCreatedDate.DBIsRequired = False
        End If
        columnDataSourceID = MyBase.FindColumn("DataSourceID", False)
        If (columnDataSourceID Is Nothing) Then
            columnDataSourceID = New FENSALIXDataColumn("DataSourceID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("74a471a3-c3a6-48fd-a469-08f038457925"))
            Columns.Add(columnDataSourceID)
            columnDataSourceID.ColumnType = ColumnType.DBColumn
            columnDataSourceID.DBIsRequired = False
        End If
        columnEnvelopeID = MyBase.FindColumn("EnvelopeID", False)
        If (columnEnvelopeID Is Nothing) Then
            columnEnvelopeID = New FENSALIXDataColumn("EnvelopeID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("257d3c6b-e5a1-4711-a57c-a61f465e2dbb"))
            Columns.Add(columnEnvelopeID)
            columnEnvelopeID.ColumnType = ColumnType.DBColumn
            columnEnvelopeID.DBIsRequired = True
            ' EnvelopeID is the only column given AllowDBNull = False here.
            ' EnvelopeSendingStatusID and RowPrimaryKeyValue are also flagged DBIsRequired, but
            ' their AllowDBNull stays at the ADO.NET default of True, so the DataTable itself does
            ' not reject DBNull in them.
            columnEnvelopeID.AllowDBNull = False
        End If
        columnEnvelopeSendingStatus = MyBase.FindColumn("EnvelopeSendingStatus", False)
        If (columnEnvelopeSendingStatus Is Nothing) Then
            columnEnvelopeSendingStatus = New FENSALIXDataColumn("EnvelopeSendingStatus", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("21bc9608-66af-4c16-b2bb-b0bbb5ede838"))
            Columns.Add(columnEnvelopeSendingStatus)
            columnEnvelopeSendingStatus.ColumnType = ColumnType.DBColumn
            columnEnvelopeSendingStatus.DBIsRequired = False
        End If
        columnEnvelopeSendingStatusID = MyBase.FindColumn("EnvelopeSendingStatusID", False)
        If (columnEnvelopeSendingStatusID Is Nothing) Then
            ' EnvelopeSendingStatusID is an Int32 while EnvelopeSigningStatusID further down is a
            ' Guid, so values for the two status IDs are not interchangeable.
            columnEnvelopeSendingStatusID = New FENSALIXDataColumn("EnvelopeSendingStatusID", GetType(System.Int32), Nothing, System.Data.MappingType.Element, New System.Guid("49639aa1-67e2-4618-8a56-8a0b5dd2df26"))
            Columns.Add(columnEnvelopeSendingStatusID)
            columnEnvelopeSendingStatusID.ColumnType = ColumnType.DBColumn
            columnEnvelopeSendingStatusID.DBIsRequired = True
        End If
        columnEnvelopeSigningStatus = MyBase.FindColumn("EnvelopeSigningStatus", False)
        If (columnEnvelopeSigningStatus Is Nothing) Then
            columnEnvelopeSigningStatus = New FENSALIXDataColumn("EnvelopeSigningStatus", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("8557a902-8f2a-4026-842c-75e3f35ffb40"))
            Columns.Add(columnEnvelopeSigningStatus)
            columnEnvelopeSigningStatus.ColumnType = ColumnType.DBColumn
            columnEnvelopeSigningStatus.DBIsRequired = False
            ' EnvelopeSigningStatus is capped at 50 characters, whereas EnvelopeSendingStatus
            ' above has no MaxLength.
            columnEnvelopeSigningStatus.MaxLength = (50)
        End If
        columnEnvelopeSigningStatusID = MyBase.FindColumn("EnvelopeSigningStatusID", False)
        If (columnEnvelopeSigningStatusID Is Nothing) Then
            columnEnvelopeSigningStatusID = New FENSALIXDataColumn("EnvelopeSigningStatusID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("09bf9e99-dab8-4026-a1fd-ef4e85c76027"))
            Columns.Add(columnEnvelopeSigningStatusID)
            columnEnvelopeSigningStatusID.ColumnType = ColumnType.DBColumn
            columnEnvelopeSigningStatusID.DBIsRequired = False
        End If
        columnEnvelopeSigningStatusUpdateDate = MyBase.FindColumn("EnvelopeSigningStatusUpdateDate", False)
        If (columnEnvelopeSigningStatusUpdateDate Is Nothing) Then
            columnEnvelopeSigningStatusUpdateDate = New FENSALIXDataColumn("EnvelopeSigningStatusUpdateDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("52260767-85c2-429e-868f-e31616c51f17"))
            Columns.Add(columnEnvelopeSigningStatusUpdateDate)
            columnEnvelopeSigningStatusUpdateDate.ColumnType = ColumnType.DBColumn
            columnEnvelopeSigningStatusUpdateDate.DBIsRequired = False
        End If
        columnErrorMessage = MyBase.FindColumn("ErrorMessage", False)
        If (columnErrorMessage Is Nothing) Then
            columnErrorMessage = New FENSALIXDataColumn("ErrorMessage", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("8795359b-c376-4e3c-9a13-1e0b72bb7689"))
            Columns.Add(columnErrorMessage)
            columnErrorMessage.ColumnType = ColumnType.DBColumn
            columnErrorMessage.DBIsRequired = False
            ' Error text over 1000 characters is rejected by ADO.NET on assignment.
            columnErrorMessage.MaxLength = (1000)
        End If
        columnExternalDocumentID = MyBase.FindColumn("ExternalDocumentID", False)
        If (columnExternalDocumentID Is Nothing) Then
            columnExternalDocumentID = New FENSALIXDataColumn("ExternalDocumentID", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("5c082368-8ba3-4031-b152-2df380d8af39"))
            Columns.Add(columnExternalDocumentID)
            columnExternalDocumentID.ColumnType = ColumnType.DBColumn
            columnExternalDocumentID.DBIsRequired = False
            ' ExternalDocumentID and ExternalEnvelopeID are strings capped at 150 characters, not
            ' Guids like EnvelopeID.
            columnExternalDocumentID.MaxLength = (150)
        End If
        columnExternalEnvelopeID = MyBase.FindColumn("ExternalEnvelopeID", False)
        If (columnExternalEnvelopeID Is Nothing) Then
            columnExternalEnvelopeID = New FENSALIXDataColumn("ExternalEnvelopeID", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("38fb8230-9231-43e2-9205-f5230f955284"))
            Columns.Add(columnExternalEnvelopeID)
            columnExternalEnvelopeID.ColumnType = ColumnType.DBColumn
            columnExternalEnvelopeID.DBIsRequired = False
            columnExternalEnvelopeID.MaxLength = (150)
        End If
        columnHasBeenDownloaded = MyBase.FindColumn("HasBeenDownloaded", False)
        If (columnHasBeenDownloaded Is Nothing) Then
            ' HasBeenDownloaded, IsCompleted and IsProcessed get no DefaultValue, so under the
            ' ADO.NET default a new row holds DBNull in them until a value is set.
            columnHasBeenDownloaded = New FENSALIXDataColumn("HasBeenDownloaded", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("9b901399-0a28-4d1d-822b-540fb3aba995"))
            Columns.Add(columnHasBeenDownloaded)
            columnHasBeenDownloaded.ColumnType = ColumnType.DBColumn
            columnHasBeenDownloaded.DBIsRequired = False
        End If
        columnIsCompleted = MyBase.FindColumn("IsCompleted", False)
        If (columnIsCompleted Is Nothing) Then
            columnIsCompleted = New FENSALIXDataColumn("IsCompleted", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("4b19109e-0a9c-462a-be2a-81ad7545fa34"))
            Columns.Add(columnIsCompleted)
            columnIsCompleted.ColumnType = ColumnType.DBColumn
            columnIsCompleted.DBIsRequired = False
        End If
        columnIsProcessed = MyBase.FindColumn("IsProcessed", False)
        If (columnIsProcessed Is Nothing) Then
            columnIsProcessed = New FENSALIXDataColumn("IsProcessed", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("3859260d-113b-4146-91f8-267b835b0357"))
            Columns.Add(columnIsProcessed)
            columnIsProcessed.ColumnType = ColumnType.DBColumn
            columnIsProcessed.DBIsRequired = False
        End If
        columnPendingID = MyBase.FindColumn("PendingID", False)
        If (columnPendingID Is Nothing) Then
            ' PendingID is an optional Guid: its AllowDBNull is left at the default, so DBNull is
            ' accepted.
            columnPendingID = New FENSALIXDataColumn("PendingID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("4755177f-49d6-4e95-ba8f-cd58a70f6975"))
            Columns.Add(columnPendingID)
            columnPendingID.ColumnType = ColumnType.DBColumn
            columnPendingID.DBIsRequired = False
        End If
        columnProviderDescription = MyBase.FindColumn("ProviderDescription", False)
        If (columnProviderDescription Is Nothing) Then
            columnProviderDescription = New FENSALIXDataColumn("ProviderDescription", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("c1257b12-ccd4-4e61-a5d1-4ef59bb60c4b"))
            Columns.Add(columnProviderDescription)
            columnProviderDescription.ColumnType = ColumnType.DBColumn
            columnProviderDescription.DBIsRequired = False
            ' ProviderDescription is capped at 100 characters, while ProviderID below is a plain
            ' Int32.
            columnProviderDescription.MaxLength = (100)
        End If
        columnProviderID = MyBase.FindColumn("ProviderID", False)
        If (columnProviderID Is Nothing) Then
            columnProviderID = New FENSALIXDataColumn("ProviderID", GetType(System.Int32), Nothing, System.Data.MappingType.Element, New System.Guid("5e467d7a-3ef7-40e4-8bf6-be61b7b71b9c"))
            Columns.Add(columnProviderID)
            columnProviderID.ColumnType = ColumnType.DBColumn
            columnProviderID.DBIsRequired = False
        End If
        columnRecipients = MyBase.FindColumn("Recipients", False)
        If (columnRecipients Is Nothing) Then
            ' Recipients sets no MaxLength, so its text length is unbounded at the DataTable
            ' level.
            columnRecipients = New FENSALIXDataColumn("Recipients", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("75ab4405-da90-4be0-bfee-990dd7462b94"))
            Columns.Add(columnRecipients)
            columnRecipients.ColumnType = ColumnType.DBColumn
            columnRecipients.DBIsRequired = False
        End If
        columnReportID = MyBase.FindColumn("ReportID", False)
        If (columnReportID Is Nothing) Then
            columnReportID = New FENSALIXDataColumn("ReportID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("4953c7bf-bf4c-4aaf-8e35-a80d84756449"))
            Columns.Add(columnReportID)
            columnReportID.ColumnType = ColumnType.DBColumn
            columnReportID.DBIsRequired = False
        End If
        columnReportName = MyBase.FindColumn("ReportName", False)
        If (columnReportName Is Nothing) Then
            columnReportName = New FENSALIXDataColumn("ReportName", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("3b013a84-5723-4ef2-83ab-44fbdc9abc01"))
            Columns.Add(columnReportName)
            columnReportName.ColumnType = ColumnType.DBColumn
            columnReportName.DBIsRequired = False
            ' ReportName shares the 150-character cap used by the external IDs and TableName.
            columnReportName.MaxLength = (150)
        End If
        columnRowDescription = MyBase.FindColumn("RowDescription", False)
        If (columnRowDescription Is Nothing) Then
            columnRowDescription = New FENSALIXDataColumn("RowDescription", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("08b63ebd-f83b-48e1-9e70-bc1dfcbf2a03"))
            Columns.Add(columnRowDescription)
            columnRowDescription.ColumnType = ColumnType.DBColumn
            columnRowDescription.DBIsRequired = False
            ' RowDescription allows up to 255 characters, the largest cap apart from the two
            ' 1000-character columns.
            columnRowDescription.MaxLength = (255)
        End If
        columnRowPrimaryKeyValue = MyBase.FindColumn("RowPrimaryKeyValue", False)
        If (columnRowPrimaryKeyValue Is Nothing) Then
            columnRowPrimaryKeyValue = New FENSALIXDataColumn("RowPrimaryKeyValue", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("16046d6b-d1cb-4b64-9a09-37fad74b01bf"))
            Columns.Add(columnRowPrimaryKeyValue)
            columnRowPrimaryKeyValue.ColumnType = ColumnType.DBColumn
            columnRowPrimaryKeyValue.DBIsRequired = True
            ' RowPrimaryKeyValue is text of at most 100 characters, so a key of any other type has
            ' to be stored as a string of that length.
            columnRowPrimaryKeyValue.MaxLength = (100)
        End If
        columnSentDate = MyBase.FindColumn("SentDate", False)
        If (columnSentDate Is Nothing) Then
            columnSentDate = New FENSALIXDataColumn("SentDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("feeaa56d-7c44-4338-97f1-fb5fa688d59a"))
            Columns.Add(columnSentDate)
            columnSentDate.ColumnType = ColumnType.DBColumn
            columnSentDate.DBIsRequired = False
        End If
        columnTableName = MyBase.FindColumn("TableName", False)
        If (columnTableName Is Nothing) Then
            columnTableName = New FENSALIXDataColumn("TableName", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("ce5f1d2d-5b9d-4bb0-a336-0e9a823bcd53"))
            Columns.Add(columnTableName)
            columnTableName.ColumnType = ColumnType.DBColumn
            columnTableName.DBIsRequired = False
            columnTableName.MaxLength = (150)
        End If
        ' The final True makes this the table's primary key, so ADO.NET marks EnvelopeID unique
        ' and non-null and fills PrimaryKey with it; adding a row whose EnvelopeID is already
        ' present throws ConstraintException. It is added only after every column exists, and
        ' FindByEnvelopeID depends on it.
        Me.Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_Envelope", New System.Data.DataColumn() {columnEnvelopeID}, True))
        ' InitVars runs last, once every field has been bound; whether it rebinds anything depends
        ' only on which table the Body column found or added above belongs to.
        Me.InitVars
    End Sub

    ''' <summary>
    ''' ADO.NET calls this for every new row, so each row in this table is a
    ''' FENSALIX_EnvelopeRow. The cast in FindByEnvelopeID relies on this.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        Return New FENSALIX_EnvelopeRow(builder)
    End Function


    ''' <summary>
    ''' Looks up one row by primary key among rows already in this table; nothing is loaded here.
    ''' Example: for a Guid present in the EnvelopeID column, Rows.Find returns that row and CType
    ''' hands it back as FENSALIX_EnvelopeRow; for a Guid not present it returns Nothing, and CType
    ''' passes Nothing through.
    ''' </summary>
    Public Function FindByEnvelopeID(ByVal EnvelopeID As Guid) As FENSALIX_EnvelopeRow
        ' Rows.Find needs the PrimaryKey set by the constraint in InitClass, and the one-element
        ' array matches that single-column key; without a primary key ADO.NET throws
        ' MissingPrimaryKeyException.
        Return CType(Rows.Find(New Object() {EnvelopeID}),FENSALIX_EnvelopeRow)
    End Function


    ''' <summary>
    ''' Shared, so read without an instance; each get parses its own literal into a new Guid, so
    ''' repeated reads compare equal. No code in this class reads these identifiers.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_EnvelopeToFENSALIX_Report() As System.Guid
        Get
            Return New System.Guid("31ab3792-dc7b-4abb-a166-e89b886e21da")
        End Get
    End Property


    ''' <summary>
    ''' Every Link property follows this form with a distinct literal, so changing one value affects
    ''' only the callers of that one property.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_Envelope_AttachmentToFENSALIX_Envelope() As System.Guid
        Get
            Return New System.Guid("56ba4796-3cf6-41a1-b33a-d193283aa0d0")
        End Get
    End Property


    Public Shared ReadOnly Property LinkFENSALIX_EnvelopeToFENSALIX_Envelope_SigningStatus() As System.Guid
        Get
            Return New System.Guid("59acba66-a607-4a21-8009-67672efb2ca0")
        End Get
    End Property


    Public Shared ReadOnly Property LinkFENSALIX_MessageData_MessageIDToFENSALIX_Envelope() As System.Guid
        Get
            Return New System.Guid("868ef869-7ba5-413c-8f41-50b2b633e4f4")
        End Get
    End Property


    Public Shared ReadOnly Property LinkFENSALIX_EnvelopeRecipientToFENSALIX_Envelope() As System.Guid
        Get
            Return New System.Guid("a7cda73b-d6aa-4310-980d-2bb1c9beb515")
        End Get
    End Property


    Public Shared ReadOnly Property LinkFENSALIX_EnvelopeToFENSALIX_Envelope_SendingStatus() As System.Guid
        Get
            Return New System.Guid("fccae62f-dd96-45a3-9e55-046e030976d4")
        End Get
    End Property

End Class
