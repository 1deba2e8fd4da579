' Defines a typed DataTable named FENSALIX_AzureADTeams that holds one row per AzureADTeamsID
' value, with status text and codes, counts, dates, template details and an error message. The
' constructor runs InitClass. For each column, InitClass reuses the column FindColumn returns or
' creates and adds a new one, then declares AzureADTeamsID the primary key and calls InitVars.
' InitVars refreshes the cached column fields from Me.Columns and reapplies each column's
' data-source GUID, ColumnType and DBIsRequired, but only when the cached AzureADDataSourceID
' column belongs to another table. The Column properties hand out the cached fields, and most of
' them re-find their column first when it is missing or foreign. FindByAzureADTeamsID looks rows
' up through the primary key, and NewRowFromBuilder makes every row typed.
#Region "   Option Statements"

Option Strict On
Option Explicit On

#End Region

#Region "    Imports statements"

Imports EvlaVan.TorbeRel.VallaDor.BusinessLogic
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

#End Region

''' <summary>
''' DebuggerStepThrough tells the debugger to step over the members of this class rather than into
''' them. The generic arguments fix the base to FENSALIX_AzureADTeamsRow rows and the
''' FENSALIXDataTableAdapter adapter type. NewRowFromBuilder must produce that same row type, and
''' FindByAzureADTeamsID casts found rows to it.
''' </summary>
<DebuggerStepThrough()>
Public Class baseFENSALIX_AzureADTeamsDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_AzureADTeamsRow, FENSALIXDataTableAdapter)

#Region "   Class Members Declarations - Datasource specific info"

#Region "       Private fields for each column in this datatable"

    ''' <summary>
    ''' Each field caches the column object for the column of the same name; the columns themselves
    ''' live in Me.Columns. InitClass sets all of the fields, and InitVars re-reads them from
    ''' Me.Columns when the guard column belongs elsewhere. Most Column properties below also
    ''' re-find their column when the cached one is Nothing or belongs to a different table.
    ''' </summary>
    Private columnAzureADDataSourceID As FENSALIXDataColumn
    Private columnAzureADProcessingStatus As FENSALIXDataColumn
    Private columnAzureADProcessingStatusID As FENSALIXDataColumn
    Private columnAzureADSendingStatus As FENSALIXDataColumn
    Private columnAzureADSendingStatusID As FENSALIXDataColumn
    Private columnAzureADTeamsID As FENSALIXDataColumn
    Private columnAzureADTeamsWebLink As FENSALIXDataColumn
    Private columnCountOfChannel As FENSALIXDataColumn
    Private columnCountOfExpiredChannel As FENSALIXDataColumn
    Private columnCountOfExpiredChannelMember As FENSALIXDataColumn
    Private columnCountOfExpiredChannelOwner As FENSALIXDataColumn
    Private columnCountOfExpiredTeamOwner As FENSALIXDataColumn
    Private columnCountOfFailedChannel As FENSALIXDataColumn
    Private columnCountOfFailedChannelMember As FENSALIXDataColumn
    Private columnCountOfFailedChannelOwner As FENSALIXDataColumn
    Private columnCountOfFailedTeamOwner As FENSALIXDataColumn
    Private columnCountOfMember As FENSALIXDataColumn
    Private columnCountOfOwner As FENSALIXDataColumn
    Private columnCountOfPendingChannel As FENSALIXDataColumn
    Private columnCountOfPendingChannelMember As FENSALIXDataColumn
    Private columnCountOfPendingChannelOwner As FENSALIXDataColumn
    Private columnCountOfPendingTeamOwner As FENSALIXDataColumn
    Private columnCreatedBy As FENSALIXDataColumn
    Private columnCreatedDate As FENSALIXDataColumn
    Private columnDeletedOn As FENSALIXDataColumn
    Private columnDueDate As FENSALIXDataColumn
    Private columnErrorMessage As FENSALIXDataColumn
    Private columnExpiresOn As FENSALIXDataColumn
    Private columnExternalAzureADTeamsID As FENSALIXDataColumn
    Private columnImportStatus As FENSALIXDataColumn
    Private columnLastModifiedBy As FENSALIXDataColumn
    Private columnLastModifiedDate As FENSALIXDataColumn
    Private columnObjectRowPrimaryKeyValue As FENSALIXDataColumn
    Private columnSentDate As FENSALIXDataColumn
    Private columnTeamName As FENSALIXDataColumn
    Private columnTeamsTemplateCaption As FENSALIXDataColumn
    Private columnTeamsTemplateID As FENSALIXDataColumn
    Private columnTeamsTemplateName As FENSALIXDataColumn

#End Region

#Region "       Column Link methods for this table"


#End Region

    ''' <summary>
    ''' Forwards to the base unchanged, so column-change handling is exactly that of the base
    ''' classes. The MyBase call is what leads to the DataTable's ColumnChanged event; dropping it
    ''' would silence that event and any base handling for this table.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(ByVal e As DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

#End Region

#Region "          Constructors"

    ''' <summary>
    ''' Friend keeps construction inside this assembly. Building a table always takes the same two
    ''' steps, the base constructor with the table name and then InitClass. Every instance therefore
    ''' ends with the same column names and the same primary key, whatever the base already held.
    ''' </summary>
    Friend Sub New()
        ' The name passed here becomes the table name. A DataSet holds tables by name, so two
        ' tables named FENSALIX_AzureADTeams cannot be added to one DataSet in the same
        ' namespace.
        MyBase.New("FENSALIX_AzureADTeams")
        ' InitClass runs only after the base constructor returns, so FindColumn can see any
        ' columns the base has already put in Columns, and only the missing ones are created. VB
        ' requires MyBase.New to be the first statement, so this order cannot be reversed.
        Me.InitClass()
    End Sub

#End Region

#Region "   Class Properties"

    ''' <summary>
    ''' Overrides the base's DataSourceID with a fixed GUID for the table as a whole. This GUID is
    ''' separate from the per-column GUIDs that InitClass and InitVars assign, and neither method
    ''' uses it.
    ''' </summary>
    Public Overrides ReadOnly Property DataSourceID As System.Guid
        Get
            ' Guid is a value type, so each call builds a new instance, but every call returns an
            ' equal value; comparisons with = or Equals across calls succeed.
            Return New Guid("72851d0e-51eb-4ec1-921b-433ffa182d83")
        End Get
    End Property


    ''' <summary>
    ''' Returns the cached field as InitClass or InitVars left it, with no table check.
    ''' AzureADProcessingStatusIDColumn, AzureADSendingStatusColumn, AzureADSendingStatusIDColumn,
    ''' AzureADTeamsIDColumn, ObjectRowPrimaryKeyValueColumn and TeamNameColumn behave the same way,
    ''' so for these seven only InitVars re-points the field.
    ''' </summary>
    Public ReadOnly Property AzureADDataSourceIDColumn As FENSALIXDataColumn
        Get
            Return Me.columnAzureADDataSourceID
        End Get
    End Property
    Public ReadOnly Property AzureADProcessingStatusColumn As FENSALIXDataColumn
        Get
            ' The getter re-resolves lazily: when the field is Nothing, or holds a column whose
            ' Table is not this table, it asks FindColumn again and caches the answer. Trace: with
            ' the field set by InitClass and its Table equal to Me, the lookup is skipped and the
            ' field is returned. If a later call sees Table pointing elsewhere,
            ' FindColumn("AzureADProcessingStatus", True) replaces the field and that column is
            ' returned. Every getter with this If test works the same way.
            If Me.columnAzureADProcessingStatus Is Nothing OrElse Me.columnAzureADProcessingStatus.Table IsNot Me Then
                ' The second argument is True here and False in InitClass. The getter caches
                ' whatever FindColumn returns, so a Nothing result leaves the field Nothing, and
                ' the next call searches again.
                Me.columnAzureADProcessingStatus = Me.FindColumn("AzureADProcessingStatus", True)
            End If

            Return Me.columnAzureADProcessingStatus
        End Get
    End Property
    ''' <summary>
    ''' A Byte column, so its values are limited to 0 through 255. It is one of five columns created
    ''' with DBIsRequired True, together with AzureADDataSourceID, AzureADSendingStatusID,
    ''' AzureADTeamsID and ObjectRowPrimaryKeyValue.
    ''' </summary>
    Public ReadOnly Property AzureADProcessingStatusIDColumn As FENSALIXDataColumn
        Get
            Return Me.columnAzureADProcessingStatusID
        End Get
    End Property
    ''' <summary>
    ''' String column limited to 50 characters when InitClass creates it, the same limit as
    ''' AzureADProcessingStatus.
    ''' </summary>
    Public ReadOnly Property AzureADSendingStatusColumn As FENSALIXDataColumn
        Get
            Return Me.columnAzureADSendingStatus
        End Get
    End Property
    ''' <summary>
    ''' Int32, while the matching processing-status ID is Byte. A value such as 300 fits here but
    ''' cannot be copied into AzureADProcessingStatusID, so code moving values between the two must
    ''' stay within 0 through 255.
    ''' </summary>
    Public ReadOnly Property AzureADSendingStatusIDColumn As FENSALIXDataColumn
        Get
            Return Me.columnAzureADSendingStatusID
        End Get
    End Property
    ''' <summary>
    ''' The column that carries the table's primary key: InitClass adds PK_FENSALIX_AzureADTeams on
    ''' it, and FindByAzureADTeamsID searches by it.
    ''' </summary>
    Public ReadOnly Property AzureADTeamsIDColumn As FENSALIXDataColumn
        Get
            Return Me.columnAzureADTeamsID
        End Get
    End Property
    ''' <summary>
    ''' String column with MaxLength 500 when InitClass creates it. Assigning a longer string to a
    ''' row's value in this column raises an ArgumentException.
    ''' </summary>
    Public ReadOnly Property AzureADTeamsWebLinkColumn As FENSALIXDataColumn
        Get
            If Me.columnAzureADTeamsWebLink Is Nothing OrElse Me.columnAzureADTeamsWebLink.Table IsNot Me Then
                Me.columnAzureADTeamsWebLink = Me.FindColumn("AzureADTeamsWebLink", True)
            End If

            Return Me.columnAzureADTeamsWebLink
        End Get
    End Property
    ''' <summary>
    ''' The fifteen CountOf columns share one shape: Int32, DBIsRequired False, no MaxLength, and no
    ''' default value set by InitClass. Each holds at most 2,147,483,647.
    ''' </summary>
    Public ReadOnly Property CountOfChannelColumn As FENSALIXDataColumn
        Get
            If Me.columnCountOfChannel Is Nothing OrElse Me.columnCountOfChannel.Table IsNot Me Then
                Me.columnCountOfChannel = Me.FindColumn("CountOfChannel", True)
            End If

            Return Me.columnCountOfChannel
        End Get
    End Property
    Public ReadOnly Property CountOfExpiredChannelColumn As FENSALIXDataColumn
        Get
            If Me.columnCountOfExpiredChannel Is Nothing OrElse Me.columnCountOfExpiredChannel.Table IsNot Me Then
                Me.columnCountOfExpiredChannel = Me.FindColumn("CountOfExpiredChannel", True)
            End If

            Return Me.columnCountOfExpiredChannel
        End Get
    End Property
    ''' <summary>
    ''' CountOfExpiredChannelMember and CountOfExpiredChannelOwner are independent columns, and no
    ''' expression ties them to CountOfExpiredChannel.
    ''' </summary>
    Public ReadOnly Property CountOfExpiredChannelMemberColumn As FENSALIXDataColumn
        Get
            If Me.columnCountOfExpiredChannelMember Is Nothing OrElse Me.columnCountOfExpiredChannelMember.Table IsNot Me Then
                Me.columnCountOfExpiredChannelMember = Me.FindColumn("CountOfExpiredChannelMember", True)
            End If

            Return Me.columnCountOfExpiredChannelMember
        End Get
    End Property
    Public ReadOnly Property CountOfExpiredChannelOwnerColumn As FENSALIXDataColumn
        Get
            If Me.columnCountOfExpiredChannelOwner Is Nothing OrElse Me.columnCountOfExpiredChannelOwner.Table IsNot Me Then
                Me.columnCountOfExpiredChannelOwner = Me.FindColumn("CountOfExpiredChannelOwner", True)
            End If

            Return Me.columnCountOfExpiredChannelOwner
        End Get
    End Property
    Public ReadOnly Property CountOfExpiredTeamOwnerColumn As FENSALIXDataColumn
        Get
            If Me.columnCountOfExpiredTeamOwner Is Nothing OrElse Me.columnCountOfExpiredTeamOwner.Table IsNot Me Then
                Me.columnCountOfExpiredTeamOwner = Me.FindColumn("CountOfExpiredTeamOwner", True)
            End If

            Return Me.columnCountOfExpiredTeamOwner
        End Get
    End Property
    ''' <summary>
    ''' Failed, Pending and Expired counts are separate stored columns. Nothing in this table
    ''' computes one from another or from CountOfChannel, CountOfMember or CountOfOwner, so the code
    ''' that writes them must keep them consistent.
    ''' </summary>
    Public ReadOnly Property CountOfFailedChannelColumn As FENSALIXDataColumn
        Get
            If Me.columnCountOfFailedChannel Is Nothing OrElse Me.columnCountOfFailedChannel.Table IsNot Me Then
                Me.columnCountOfFailedChannel = Me.FindColumn("CountOfFailedChannel", True)
            End If

            Return Me.columnCountOfFailedChannel
        End Get
    End Property
    Public ReadOnly Property CountOfFailedChannelMemberColumn As FENSALIXDataColumn
        Get
            If Me.columnCountOfFailedChannelMember Is Nothing OrElse Me.columnCountOfFailedChannelMember.Table IsNot Me Then
                Me.columnCountOfFailedChannelMember = Me.FindColumn("CountOfFailedChannelMember", True)
            End If

            Return Me.columnCountOfFailedChannelMember
        End Get
    End Property
    Public ReadOnly Property CountOfFailedChannelOwnerColumn As FENSALIXDataColumn
        Get
            If Me.columnCountOfFailedChannelOwner Is Nothing OrElse Me.columnCountOfFailedChannelOwner.Table IsNot Me Then
                Me.columnCountOfFailedChannelOwner = Me.FindColumn("CountOfFailedChannelOwner", True)
            End If

            Return Me.columnCountOfFailedChannelOwner
        End Get
    End Property
    Public ReadOnly Property CountOfFailedTeamOwnerColumn As FENSALIXDataColumn
        Get
            If Me.columnCountOfFailedTeamOwner Is Nothing OrElse Me.columnCountOfFailedTeamOwner.Table IsNot Me Then
                Me.columnCountOfFailedTeamOwner = Me.FindColumn("CountOfFailedTeamOwner", True)
            End If

            Return Me.columnCountOfFailedTeamOwner
        End Get
    End Property
    Public ReadOnly Property CountOfMemberColumn As FENSALIXDataColumn
        Get
            If Me.columnCountOfMember Is Nothing OrElse Me.columnCountOfMember.Table IsNot Me Then
                Me.columnCountOfMember = Me.FindColumn("CountOfMember", True)
            End If

            Return Me.columnCountOfMember
        End Get
    End Property
    Public ReadOnly Property CountOfOwnerColumn As FENSALIXDataColumn
        Get
            If Me.columnCountOfOwner Is Nothing OrElse Me.columnCountOfOwner.Table IsNot Me Then
                Me.columnCountOfOwner = Me.FindColumn("CountOfOwner", True)
            End If

            Return Me.columnCountOfOwner
        End Get
    End Property
    ''' <summary>
    ''' The Pending counts follow the same lazy re-find pattern and Int32 type as the Failed and
    ''' Expired counts above.
    ''' </summary>
    Public ReadOnly Property CountOfPendingChannelColumn As FENSALIXDataColumn
        Get
            If Me.columnCountOfPendingChannel Is Nothing OrElse Me.columnCountOfPendingChannel.Table IsNot Me Then
                Me.columnCountOfPendingChannel = Me.FindColumn("CountOfPendingChannel", True)
            End If

            Return Me.columnCountOfPendingChannel
        End Get
    End Property
    Public ReadOnly Property CountOfPendingChannelMemberColumn As FENSALIXDataColumn
        Get
            If Me.columnCountOfPendingChannelMember Is Nothing OrElse Me.columnCountOfPendingChannelMember.Table IsNot Me Then
                Me.columnCountOfPendingChannelMember = Me.FindColumn("CountOfPendingChannelMember", True)
            End If

            Return Me.columnCountOfPendingChannelMember
        End Get
    End Property
    Public ReadOnly Property CountOfPendingChannelOwnerColumn As FENSALIXDataColumn
        Get
            If Me.columnCountOfPendingChannelOwner Is Nothing OrElse Me.columnCountOfPendingChannelOwner.Table IsNot Me Then
                Me.columnCountOfPendingChannelOwner = Me.FindColumn("CountOfPendingChannelOwner", True)
            End If

            Return Me.columnCountOfPendingChannelOwner
        End Get
    End Property
    Public ReadOnly Property CountOfPendingTeamOwnerColumn As FENSALIXDataColumn
        Get
            If Me.columnCountOfPendingTeamOwner Is Nothing OrElse Me.columnCountOfPendingTeamOwner.Table IsNot Me Then
                Me.columnCountOfPendingTeamOwner = Me.FindColumn("CountOfPendingTeamOwner", True)
            End If

            Return Me.columnCountOfPendingTeamOwner
        End Get
    End Property
    ''' <summary>
    ''' String column with MaxLength 50, like LastModifiedBy, while CreatedDate and LastModifiedDate
    ''' are DateTime.
    ''' </summary>
    Public ReadOnly Property CreatedByColumn As FENSALIXDataColumn
        Get
            If Me.columnCreatedBy Is Nothing OrElse Me.columnCreatedBy.Table IsNot Me Then
                Me.columnCreatedBy = Me.FindColumn("CreatedBy", True)
            End If

            Return Me.columnCreatedBy
        End Get
    End Property
    ''' <summary>
    ''' One of six DateTime columns: CreatedDate, DeletedOn, DueDate, ExpiresOn, LastModifiedDate
    ''' and SentDate. All six are created with DBIsRequired False and no default value.
    ''' </summary>
    Public ReadOnly Property CreatedDateColumn As FENSALIXDataColumn
        Get
            If Me.columnCreatedDate Is Nothing OrElse Me.columnCreatedDate.Table IsNot Me Then
                Me.columnCreatedDate = Me.FindColumn("CreatedDate", True)
            End If

            Return Me.columnCreatedDate
        End Get
    End Property
    Public ReadOnly Property DeletedOnColumn As FENSALIXDataColumn
        Get
            If Me.columnDeletedOn Is Nothing OrElse Me.columnDeletedOn.Table IsNot Me Then
                Me.columnDeletedOn = Me.FindColumn("DeletedOn", True)
            End If

            Return Me.columnDeletedOn
        End Get
    End Property
    ''' <summary>
    ''' DueDate, ExpiresOn and SentDate are plain stored values. No code in this table compares them
    ''' with each other or with the current time.
    ''' </summary>
    Public ReadOnly Property DueDateColumn As FENSALIXDataColumn
        Get
            If Me.columnDueDate Is Nothing OrElse Me.columnDueDate.Table IsNot Me Then
                Me.columnDueDate = Me.FindColumn("DueDate", True)
            End If

            Return Me.columnDueDate
        End Get
    End Property
    ''' <summary>
    ''' InitClass sets no MaxLength on ErrorMessage, so its length is not limited by this class.
    ''' TeamName is the only other string column created without a limit.
    ''' </summary>
    Public ReadOnly Property ErrorMessageColumn As FENSALIXDataColumn
        Get
            If Me.columnErrorMessage Is Nothing OrElse Me.columnErrorMessage.Table IsNot Me Then
                Me.columnErrorMessage = Me.FindColumn("ErrorMessage", True)
            End If

            Return Me.columnErrorMessage
        End Get
    End Property
    ''' <summary>
    ''' ExpiresOn and DeletedOn are independent of the CountOfExpired columns; nothing here derives
    ''' one from the other.
    ''' </summary>
    Public ReadOnly Property ExpiresOnColumn As FENSALIXDataColumn
        Get
            If Me.columnExpiresOn Is Nothing OrElse Me.columnExpiresOn.Table IsNot Me Then
                Me.columnExpiresOn = Me.FindColumn("ExpiresOn", True)
            End If

            Return Me.columnExpiresOn
        End Get
    End Property
    ''' <summary>
    ''' String column with MaxLength 255. Unlike AzureADTeamsID it is neither unique nor required,
    ''' so several rows may share a value or leave it empty.
    ''' </summary>
    Public ReadOnly Property ExternalAzureADTeamsIDColumn As FENSALIXDataColumn
        Get
            If Me.columnExternalAzureADTeamsID Is Nothing OrElse Me.columnExternalAzureADTeamsID.Table IsNot Me Then
                Me.columnExternalAzureADTeamsID = Me.FindColumn("ExternalAzureADTeamsID", True)
            End If

            Return Me.columnExternalAzureADTeamsID
        End Get
    End Property
    ''' <summary>
    ''' MaxLength is 10 when this column is created. Assigning "ABCDEFGHIJK" (11 characters) raises
    ''' an ArgumentException, while a 10-character value is accepted.
    ''' </summary>
    Public ReadOnly Property ImportStatusColumn As FENSALIXDataColumn
        Get
            If Me.columnImportStatus Is Nothing OrElse Me.columnImportStatus.Table IsNot Me Then
                Me.columnImportStatus = Me.FindColumn("ImportStatus", True)
            End If

            Return Me.columnImportStatus
        End Get
    End Property
    ''' <summary>
    ''' String column with MaxLength 50, paired with the DateTime LastModifiedDate column that
    ''' follows.
    ''' </summary>
    Public ReadOnly Property LastModifiedByColumn As FENSALIXDataColumn
        Get
            If Me.columnLastModifiedBy Is Nothing OrElse Me.columnLastModifiedBy.Table IsNot Me Then
                Me.columnLastModifiedBy = Me.FindColumn("LastModifiedBy", True)
            End If

            Return Me.columnLastModifiedBy
        End Get
    End Property
    Public ReadOnly Property LastModifiedDateColumn As FENSALIXDataColumn
        Get
            If Me.columnLastModifiedDate Is Nothing OrElse Me.columnLastModifiedDate.Table IsNot Me Then
                Me.columnLastModifiedDate = Me.FindColumn("LastModifiedDate", True)
            End If

            Return Me.columnLastModifiedDate
        End Get
    End Property
    ''' <summary>
    ''' Guid column with DBIsRequired True, but with no AllowDBNull setting and no unique constraint
    ''' in this class. The DataTable itself therefore lets this value be DBNull or repeat across
    ''' rows.
    ''' </summary>
    Public ReadOnly Property ObjectRowPrimaryKeyValueColumn As FENSALIXDataColumn
        Get
            Return Me.columnObjectRowPrimaryKeyValue
        End Get
    End Property
    ''' <summary>
    ''' DateTime column, optional, with the same re-find logic as the other date columns.
    ''' </summary>
    Public ReadOnly Property SentDateColumn As FENSALIXDataColumn
        Get
            If Me.columnSentDate Is Nothing OrElse Me.columnSentDate.Table IsNot Me Then
                Me.columnSentDate = Me.FindColumn("SentDate", True)
            End If

            Return Me.columnSentDate
        End Get
    End Property
    ''' <summary>
    ''' String column with no MaxLength and DBIsRequired False.
    ''' </summary>
    Public ReadOnly Property TeamNameColumn As FENSALIXDataColumn
        Get
            Return Me.columnTeamName
        End Get
    End Property
    ''' <summary>
    ''' TeamsTemplateCaption and TeamsTemplateName both get MaxLength 155, while TeamsTemplateID is
    ''' Int32. None of the three is required.
    ''' </summary>
    Public ReadOnly Property TeamsTemplateCaptionColumn As FENSALIXDataColumn
        Get
            If Me.columnTeamsTemplateCaption Is Nothing OrElse Me.columnTeamsTemplateCaption.Table IsNot Me Then
                Me.columnTeamsTemplateCaption = Me.FindColumn("TeamsTemplateCaption", True)
            End If

            Return Me.columnTeamsTemplateCaption
        End Get
    End Property
    Public ReadOnly Property TeamsTemplateIDColumn As FENSALIXDataColumn
        Get
            If Me.columnTeamsTemplateID Is Nothing OrElse Me.columnTeamsTemplateID.Table IsNot Me Then
                Me.columnTeamsTemplateID = Me.FindColumn("TeamsTemplateID", True)
            End If

            Return Me.columnTeamsTemplateID
        End Get
    End Property
    Public ReadOnly Property TeamsTemplateNameColumn As FENSALIXDataColumn
        Get
            If Me.columnTeamsTemplateName Is Nothing OrElse Me.columnTeamsTemplateName.Table IsNot Me Then
                Me.columnTeamsTemplateName = Me.FindColumn("TeamsTemplateName", True)
            End If

            Return Me.columnTeamsTemplateName
        End Get
    End Property

#End Region

#Region "   Class Methods"

    ''' <summary>
    ''' Public Overrides, so the base may call it as well as InitClass. It re-points every cached
    ''' field at the column of the same name in Me.Columns and reapplies DataSourceColumnID,
    ''' ColumnType and DBIsRequired. MaxLength, AllowDBNull and data types are left as they are on
    ''' the columns found.
    ''' </summary>
    Public Overrides Sub InitVars()
        ' The whole refresh keys off this one column: if its Table is already this table, no field
        ' is touched, even if other fields point elsewhere. The test reads Table on the field, so
        ' the field must already hold a column before InitVars runs, as InitClass guarantees.
        If Me.columnAzureADDataSourceID.Table IsNot Me Then
            ' Me.Columns(name) returns Nothing when no column has that name; CType then yields
            ' Nothing, and the IsNot Nothing test skips the block. A column that exists but is a
            ' plain DataColumn rather than a FENSALIXDataColumn makes CType throw
            ' InvalidCastException.
            Me.columnAzureADDataSourceID = CType(Me.Columns("AzureADDataSourceID"), FENSALIXDataColumn)
            If Me.columnAzureADDataSourceID IsNot Nothing Then
                ' Each GUID here is the one InitClass passes to the constructor for the same
                ' column, and each DBIsRequired value matches too. Changing one list without the
                ' other would make a column's settings depend on whether it was created or
                ' refreshed.
                Me.columnAzureADDataSourceID.DataSourceColumnID = New Guid("a12b60f5-899e-4609-94ff-035898bf970c")
                Me.columnAzureADDataSourceID.ColumnType = ColumnType.DBColumn
                Me.columnAzureADDataSourceID.DBIsRequired = True
            End If
            Me.columnAzureADProcessingStatus = CType(Me.Columns("AzureADProcessingStatus"), FENSALIXDataColumn)
            If Me.columnAzureADProcessingStatus IsNot Nothing Then
                Me.columnAzureADProcessingStatus.DataSourceColumnID = New Guid("0fcdd6fe-eac9-4af2-a04b-5e189c20fc2d")
                Me.columnAzureADProcessingStatus.ColumnType = ColumnType.DBColumn
                Me.columnAzureADProcessingStatus.DBIsRequired = False
            End If
            ' Only the settings shown are reapplied. The Byte type that InitClass gives this
            ' column is not checked, so a found column with this name and another type is
            ' accepted.
            Me.columnAzureADProcessingStatusID = CType(Me.Columns("AzureADProcessingStatusID"), FENSALIXDataColumn)
            If Me.columnAzureADProcessingStatusID IsNot Nothing Then
                Me.columnAzureADProcessingStatusID.DataSourceColumnID = New Guid("e236cc70-45fb-4f4d-a4b2-24b7d6327978")
                Me.columnAzureADProcessingStatusID.ColumnType = ColumnType.DBColumn
                Me.columnAzureADProcessingStatusID.DBIsRequired = True
            End If
            Me.columnAzureADSendingStatus = CType(Me.Columns("AzureADSendingStatus"), FENSALIXDataColumn)
            If Me.columnAzureADSendingStatus IsNot Nothing Then
                Me.columnAzureADSendingStatus.DataSourceColumnID = New Guid("12e2f9ae-d1ed-41b8-8564-affd302f5afa")
                Me.columnAzureADSendingStatus.ColumnType = ColumnType.DBColumn
                Me.columnAzureADSendingStatus.DBIsRequired = False
            End If
            Me.columnAzureADSendingStatusID = CType(Me.Columns("AzureADSendingStatusID"), FENSALIXDataColumn)
            If Me.columnAzureADSendingStatusID IsNot Nothing Then
                Me.columnAzureADSendingStatusID.DataSourceColumnID = New Guid("e39131fa-69de-427b-96cd-d62cd25f9114")
                Me.columnAzureADSendingStatusID.ColumnType = ColumnType.DBColumn
                Me.columnAzureADSendingStatusID.DBIsRequired = True
            End If
            Me.columnAzureADTeamsID = CType(Me.Columns("AzureADTeamsID"), FENSALIXDataColumn)
            If Me.columnAzureADTeamsID IsNot Nothing Then
                Me.columnAzureADTeamsID.DataSourceColumnID = New Guid("6585dae4-299c-4a4b-b295-a12fbb200bb4")
                Me.columnAzureADTeamsID.ColumnType = ColumnType.DBColumn
                Me.columnAzureADTeamsID.DBIsRequired = True
            End If
            Me.columnAzureADTeamsWebLink = CType(Me.Columns("AzureADTeamsWebLink"), FENSALIXDataColumn)
            If Me.columnAzureADTeamsWebLink IsNot Nothing Then
                Me.columnAzureADTeamsWebLink.DataSourceColumnID = New Guid("ad72c9d9-22f7-407c-803b-289092b04f08")
                Me.columnAzureADTeamsWebLink.ColumnType = ColumnType.DBColumn
                Me.columnAzureADTeamsWebLink.DBIsRequired = False
            End If
            Me.columnCountOfChannel = CType(Me.Columns("CountOfChannel"), FENSALIXDataColumn)
            If Me.columnCountOfChannel IsNot Nothing Then
                Me.columnCountOfChannel.DataSourceColumnID = New Guid("b8e5b34a-9a87-424e-aa1f-ea7f2ec7a08e")
                Me.columnCountOfChannel.ColumnType = ColumnType.DBColumn
                Me.columnCountOfChannel.DBIsRequired = False
            End If
            ' Every count column from here on is refreshed the same way, with DBIsRequired False.
            Me.columnCountOfExpiredChannel = CType(Me.Columns("CountOfExpiredChannel"), FENSALIXDataColumn)
            If Me.columnCountOfExpiredChannel IsNot Nothing Then
                Me.columnCountOfExpiredChannel.DataSourceColumnID = New Guid("780e2cec-5a2c-47b9-806d-470dcc649067")
                Me.columnCountOfExpiredChannel.ColumnType = ColumnType.DBColumn
                Me.columnCountOfExpiredChannel.DBIsRequired = False
            End If
            Me.columnCountOfExpiredChannelMember = CType(Me.Columns("CountOfExpiredChannelMember"), FENSALIXDataColumn)
            If Me.columnCountOfExpiredChannelMember IsNot Nothing Then
                Me.columnCountOfExpiredChannelMember.DataSourceColumnID = New Guid("354e1ca2-4a8f-47bb-bc37-7042822d7e1a")
                Me.columnCountOfExpiredChannelMember.ColumnType = ColumnType.DBColumn
                Me.columnCountOfExpiredChannelMember.DBIsRequired = False
            End If
            Me.columnCountOfExpiredChannelOwner = CType(Me.Columns("CountOfExpiredChannelOwner"), FENSALIXDataColumn)
            If Me.columnCountOfExpiredChannelOwner IsNot Nothing Then
                Me.columnCountOfExpiredChannelOwner.DataSourceColumnID = New Guid("028a9c98-f054-4cd6-add9-1c456dca1ef2")
                Me.columnCountOfExpiredChannelOwner.ColumnType = ColumnType.DBColumn
                Me.columnCountOfExpiredChannelOwner.DBIsRequired = False
            End If
            Me.columnCountOfExpiredTeamOwner = CType(Me.Columns("CountOfExpiredTeamOwner"), FENSALIXDataColumn)
            If Me.columnCountOfExpiredTeamOwner IsNot Nothing Then
                Me.columnCountOfExpiredTeamOwner.DataSourceColumnID = New Guid("5e63835a-3a0e-460f-a738-de09364255d8")
                Me.columnCountOfExpiredTeamOwner.ColumnType = ColumnType.DBColumn
                Me.columnCountOfExpiredTeamOwner.DBIsRequired = False
            End If
            Me.columnCountOfFailedChannel = CType(Me.Columns("CountOfFailedChannel"), FENSALIXDataColumn)
            If Me.columnCountOfFailedChannel IsNot Nothing Then
                Me.columnCountOfFailedChannel.DataSourceColumnID = New Guid("96a2dce9-8270-40cb-8103-707508790288")
                Me.columnCountOfFailedChannel.ColumnType = ColumnType.DBColumn
                Me.columnCountOfFailedChannel.DBIsRequired = False
            End If
            Me.columnCountOfFailedChannelMember = CType(Me.Columns("CountOfFailedChannelMember"), FENSALIXDataColumn)
            If Me.columnCountOfFailedChannelMember IsNot Nothing Then
                Me.columnCountOfFailedChannelMember.DataSourceColumnID = New Guid("00322f0d-f040-44fe-a499-565a560aaf4e")
                Me.columnCountOfFailedChannelMember.ColumnType = ColumnType.DBColumn
                Me.columnCountOfFailedChannelMember.DBIsRequired = False
            End If
            Me.columnCountOfFailedChannelOwner = CType(Me.Columns("CountOfFailedChannelOwner"), FENSALIXDataColumn)
            If Me.columnCountOfFailedChannelOwner IsNot Nothing Then
                Me.columnCountOfFailedChannelOwner.DataSourceColumnID = New Guid("c9db6722-41d8-4656-ab24-99858c33a2aa")
                Me.columnCountOfFailedChannelOwner.ColumnType = ColumnType.DBColumn
                Me.columnCountOfFailedChannelOwner.DBIsRequired = False
            End If
            Me.columnCountOfFailedTeamOwner = CType(Me.Columns("CountOfFailedTeamOwner"), FENSALIXDataColumn)
            If Me.columnCountOfFailedTeamOwner IsNot Nothing Then
                Me.columnCountOfFailedTeamOwner.DataSourceColumnID = New Guid("b0ce7c8c-d027-4e78-96a0-cf2dc71effba")
                Me.columnCountOfFailedTeamOwner.ColumnType = ColumnType.DBColumn
                Me.columnCountOfFailedTeamOwner.DBIsRequired = False
            End If
            Me.columnCountOfMember = CType(Me.Columns("CountOfMember"), FENSALIXDataColumn)
            If Me.columnCountOfMember IsNot Nothing Then
                Me.columnCountOfMember.DataSourceColumnID = New Guid("3f774450-88d2-42e8-8e70-915ad85c5adb")
                Me.columnCountOfMember.ColumnType = ColumnType.DBColumn
                Me.columnCountOfMember.DBIsRequired = False
            End If
            Me.columnCountOfOwner = CType(Me.Columns("CountOfOwner"), FENSALIXDataColumn)
            If Me.columnCountOfOwner IsNot Nothing Then
                Me.columnCountOfOwner.DataSourceColumnID = New Guid("4ae01f0c-c330-4021-9eaa-0e509f8cfa43")
                Me.columnCountOfOwner.ColumnType = ColumnType.DBColumn
                Me.columnCountOfOwner.DBIsRequired = False
            End If
            Me.columnCountOfPendingChannel = CType(Me.Columns("CountOfPendingChannel"), FENSALIXDataColumn)
            If Me.columnCountOfPendingChannel IsNot Nothing Then
                Me.columnCountOfPendingChannel.DataSourceColumnID = New Guid("6546f27a-6f2a-4ba8-821a-5958803a63a8")
                Me.columnCountOfPendingChannel.ColumnType = ColumnType.DBColumn
                Me.columnCountOfPendingChannel.DBIsRequired = False
            End If
            Me.columnCountOfPendingChannelMember = CType(Me.Columns("CountOfPendingChannelMember"), FENSALIXDataColumn)
            If Me.columnCountOfPendingChannelMember IsNot Nothing Then
                Me.columnCountOfPendingChannelMember.DataSourceColumnID = New Guid("09ea74e2-e7b5-4e72-9d47-005b1d4cf502")
                Me.columnCountOfPendingChannelMember.ColumnType = ColumnType.DBColumn
                Me.columnCountOfPendingChannelMember.DBIsRequired = False
            End If
            Me.columnCountOfPendingChannelOwner = CType(Me.Columns("CountOfPendingChannelOwner"), FENSALIXDataColumn)
            If Me.columnCountOfPendingChannelOwner IsNot Nothing Then
                Me.columnCountOfPendingChannelOwner.DataSourceColumnID = New Guid("a2a365de-4876-4125-882b-98f8bf42632f")
                Me.columnCountOfPendingChannelOwner.ColumnType = ColumnType.DBColumn
                Me.columnCountOfPendingChannelOwner.DBIsRequired = False
            End If
            Me.columnCountOfPendingTeamOwner = CType(Me.Columns("CountOfPendingTeamOwner"), FENSALIXDataColumn)
            If Me.columnCountOfPendingTeamOwner IsNot Nothing Then
                Me.columnCountOfPendingTeamOwner.DataSourceColumnID = New Guid("1203e237-a0a2-4104-ba8e-0e93bbf733ab")
                Me.columnCountOfPendingTeamOwner.ColumnType = ColumnType.DBColumn
                Me.columnCountOfPendingTeamOwner.DBIsRequired = False
            End If
            ' The audit columns CreatedBy, CreatedDate, LastModifiedBy and LastModifiedDate are
            ' refreshed like any other column; InitVars assigns them no values.
            Me.columnCreatedBy = CType(Me.Columns("CreatedBy"), FENSALIXDataColumn)
            If Me.columnCreatedBy IsNot Nothing Then
                Me.columnCreatedBy.DataSourceColumnID = New Guid("638a4cce-0a3f-4039-bb1c-f7e5b98a15ab")
                Me.columnCreatedBy.ColumnType = ColumnType.DBColumn
                Me.columnCreatedBy.DBIsRequired = False
            End If
            Me.columnCreatedDate = CType(Me.Columns("CreatedDate"), FENSALIXDataColumn)
            If Me.columnCreatedDate IsNot Nothing Then
                Me.columnCreatedDate.DataSourceColumnID = New Guid("f2be8f59-bd48-4367-ad9f-a6ab486ac8e8")
                Me.columnCreatedDate.ColumnType = ColumnType.DBColumn
                Me.columnCreatedDate.DBIsRequired = False
            End If
            Me.columnDeletedOn = CType(Me.Columns("DeletedOn"), FENSALIXDataColumn)
            If Me.columnDeletedOn IsNot Nothing Then
                Me.columnDeletedOn.DataSourceColumnID = New Guid("17598b0d-89c9-4c2f-9574-5231d7ae290e")
                Me.columnDeletedOn.ColumnType = ColumnType.DBColumn
                Me.columnDeletedOn.DBIsRequired = False
            End If
            Me.columnDueDate = CType(Me.Columns("DueDate"), FENSALIXDataColumn)
            If Me.columnDueDate IsNot Nothing Then
                Me.columnDueDate.DataSourceColumnID = New Guid("b7a02156-24ce-4c7e-9a04-173966eadf9c")
                Me.columnDueDate.ColumnType = ColumnType.DBColumn
                Me.columnDueDate.DBIsRequired = False
            End If
            Me.columnErrorMessage = CType(Me.Columns("ErrorMessage"), FENSALIXDataColumn)
            If Me.columnErrorMessage IsNot Nothing Then
                Me.columnErrorMessage.DataSourceColumnID = New Guid("d490e1f5-ddb4-4e44-994c-e35467f6255f")
                Me.columnErrorMessage.ColumnType = ColumnType.DBColumn
                Me.columnErrorMessage.DBIsRequired = False
            End If
            Me.columnExpiresOn = CType(Me.Columns("ExpiresOn"), FENSALIXDataColumn)
            If Me.columnExpiresOn IsNot Nothing Then
                Me.columnExpiresOn.DataSourceColumnID = New Guid("7abe7513-e365-4f1b-bd2d-2af26f79a25c")
                Me.columnExpiresOn.ColumnType = ColumnType.DBColumn
                Me.columnExpiresOn.DBIsRequired = False
            End If
            Me.columnExternalAzureADTeamsID = CType(Me.Columns("ExternalAzureADTeamsID"), FENSALIXDataColumn)
            If Me.columnExternalAzureADTeamsID IsNot Nothing Then
                Me.columnExternalAzureADTeamsID.DataSourceColumnID = New Guid("597aa731-08d9-43e6-9e67-b0d536352044")
                Me.columnExternalAzureADTeamsID.ColumnType = ColumnType.DBColumn
                Me.columnExternalAzureADTeamsID.DBIsRequired = False
            End If
            Me.columnImportStatus = CType(Me.Columns("ImportStatus"), FENSALIXDataColumn)
            If Me.columnImportStatus IsNot Nothing Then
                Me.columnImportStatus.DataSourceColumnID = New Guid("1384f163-b816-414e-bd22-d113aae2dd1d")
                Me.columnImportStatus.ColumnType = ColumnType.DBColumn
                Me.columnImportStatus.DBIsRequired = False
            End If
            Me.columnLastModifiedBy = CType(Me.Columns("LastModifiedBy"), FENSALIXDataColumn)
            If Me.columnLastModifiedBy IsNot Nothing Then
                Me.columnLastModifiedBy.DataSourceColumnID = New Guid("9ab7e13e-dbd9-4ec7-973b-f2d201624b8f")
                Me.columnLastModifiedBy.ColumnType = ColumnType.DBColumn
                Me.columnLastModifiedBy.DBIsRequired = False
            End If
            Me.columnLastModifiedDate = CType(Me.Columns("LastModifiedDate"), FENSALIXDataColumn)
            If Me.columnLastModifiedDate IsNot Nothing Then
                Me.columnLastModifiedDate.DataSourceColumnID = New Guid("f3759c66-a152-4a8b-b912-20a839cb2a9f")
                Me.columnLastModifiedDate.ColumnType = ColumnType.DBColumn
                Me.columnLastModifiedDate.DBIsRequired = False
            End If
            ' ObjectRowPrimaryKeyValue is reapplied as required, the last of the five DBIsRequired
            ' True columns, although it carries no key constraint in this table.
            Me.columnObjectRowPrimaryKeyValue = CType(Me.Columns("ObjectRowPrimaryKeyValue"), FENSALIXDataColumn)
            If Me.columnObjectRowPrimaryKeyValue IsNot Nothing Then
                Me.columnObjectRowPrimaryKeyValue.DataSourceColumnID = New Guid("885230d5-1163-49a9-9c89-0b990fb98fb3")
                Me.columnObjectRowPrimaryKeyValue.ColumnType = ColumnType.DBColumn
                Me.columnObjectRowPrimaryKeyValue.DBIsRequired = True
            End If
            Me.columnSentDate = CType(Me.Columns("SentDate"), FENSALIXDataColumn)
            If Me.columnSentDate IsNot Nothing Then
                Me.columnSentDate.DataSourceColumnID = New Guid("3eca1e57-4452-4bac-b7f0-f26705b9d029")
                Me.columnSentDate.ColumnType = ColumnType.DBColumn
                Me.columnSentDate.DBIsRequired = False
            End If
            Me.columnTeamName = CType(Me.Columns("TeamName"), FENSALIXDataColumn)
            If Me.columnTeamName IsNot Nothing Then
                Me.columnTeamName.DataSourceColumnID = New Guid("762d8571-eb76-457e-8c2b-1218fd4803dc")
                Me.columnTeamName.ColumnType = ColumnType.DBColumn
                Me.columnTeamName.DBIsRequired = False
            End If
            Me.columnTeamsTemplateCaption = CType(Me.Columns("TeamsTemplateCaption"), FENSALIXDataColumn)
            If Me.columnTeamsTemplateCaption IsNot Nothing Then
                Me.columnTeamsTemplateCaption.DataSourceColumnID = New Guid("a88fd076-ed14-48ee-acc3-7d532e85fc0f")
                Me.columnTeamsTemplateCaption.ColumnType = ColumnType.DBColumn
                Me.columnTeamsTemplateCaption.DBIsRequired = False
            End If
            Me.columnTeamsTemplateID = CType(Me.Columns("TeamsTemplateID"), FENSALIXDataColumn)
            If Me.columnTeamsTemplateID IsNot Nothing Then
                Me.columnTeamsTemplateID.DataSourceColumnID = New Guid("09d03c8d-9593-4acd-beae-de3e7e51082d")
                Me.columnTeamsTemplateID.ColumnType = ColumnType.DBColumn
                Me.columnTeamsTemplateID.DBIsRequired = False
            End If
            ' InitVars adds no constraint. The PK_FENSALIX_AzureADTeams key comes only from
            ' InitClass, so a refresh keeps whatever key Me.Constraints already holds.
            Me.columnTeamsTemplateName = CType(Me.Columns("TeamsTemplateName"), FENSALIXDataColumn)
            If Me.columnTeamsTemplateName IsNot Nothing Then
                Me.columnTeamsTemplateName.DataSourceColumnID = New Guid("7a507443-b09d-4fc7-ada3-98c9b22f3989")
                Me.columnTeamsTemplateName.ColumnType = ColumnType.DBColumn
                Me.columnTeamsTemplateName.DBIsRequired = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the schema in one pass per column, in alphabetical order of names. It looks each
    ''' column up with FindColumn and, only if none is found, creates it, adds it to Columns and
    ''' sets ColumnType, DBIsRequired and, for nine of the eleven string columns, MaxLength. Then it
    ''' adds the primary-key constraint and calls InitVars. A column that FindColumn returns is used
    ''' as it stands, and none of the settings inside the If blocks reach it.
    ''' </summary>
    Private Sub InitClass()
        ' The flag is set on the base before any column is looked up or added; nothing in this
        ' class reads it.
        Me.CanRemoveColumnsNotNeeded = True
        ' This is the field InitVars tests, so it must not be left Nothing here: either FindColumn
        ' returns a column or the If block creates one.
        Me.columnAzureADDataSourceID = Me.FindColumn("AzureADDataSourceID", False)
        If Me.columnAzureADDataSourceID Is Nothing Then
            ' The constructor takes the column name, the data type, Nothing, MappingType.Element
            ' and the column's data-source GUID. MappingType.Element makes DataSet XML write the
            ' value as a child element of the row. The GUID is the one InitVars later assigns to
            ' DataSourceColumnID.
            Me.columnAzureADDataSourceID = New FENSALIXDataColumn("AzureADDataSourceID", GetType(System.Guid), Nothing, MappingType.Element, New Guid("a12b60f5-899e-4609-94ff-035898bf970c"))
            ' Adding to Columns sets the column's Table to this table, which is what InitVars and
            ' the lazy getters compare against. If a column with this name is already in Columns
            ' but FindColumn did not return it, Add throws DuplicateNameException.
            Me.Columns.Add(Me.columnAzureADDataSourceID)
            Me.columnAzureADDataSourceID.ColumnType = ColumnType.DBColumn
            Me.columnAzureADDataSourceID.DBIsRequired = True
        End If
        Me.columnAzureADProcessingStatus = Me.FindColumn("AzureADProcessingStatus", False)
        If Me.columnAzureADProcessingStatus Is Nothing Then
            Me.columnAzureADProcessingStatus = New FENSALIXDataColumn("AzureADProcessingStatus", GetType(System.String), Nothing, MappingType.Element, New Guid("0fcdd6fe-eac9-4af2-a04b-5e189c20fc2d"))
            Me.Columns.Add(Me.columnAzureADProcessingStatus)
            Me.columnAzureADProcessingStatus.ColumnType = ColumnType.DBColumn
            Me.columnAzureADProcessingStatus.DBIsRequired = False
            ' MaxLength 50 caps the string: a 50-character status is stored, and a 51-character
            ' one raises ArgumentException when assigned to a row.
            Me.columnAzureADProcessingStatus.MaxLength = 50
        End If
        Me.columnAzureADProcessingStatusID = Me.FindColumn("AzureADProcessingStatusID", False)
        If Me.columnAzureADProcessingStatusID Is Nothing Then
            ' Byte type: a value of 255 is stored, but 256 cannot be converted and the assignment
            ' throws.
            Me.columnAzureADProcessingStatusID = New FENSALIXDataColumn("AzureADProcessingStatusID", GetType(System.Byte), Nothing, MappingType.Element, New Guid("e236cc70-45fb-4f4d-a4b2-24b7d6327978"))
            Me.Columns.Add(Me.columnAzureADProcessingStatusID)
            Me.columnAzureADProcessingStatusID.ColumnType = ColumnType.DBColumn
            Me.columnAzureADProcessingStatusID.DBIsRequired = True
        End If
        Me.columnAzureADSendingStatus = Me.FindColumn("AzureADSendingStatus", False)
        If Me.columnAzureADSendingStatus Is Nothing Then
            Me.columnAzureADSendingStatus = New FENSALIXDataColumn("AzureADSendingStatus", GetType(System.String), Nothing, MappingType.Element, New Guid("12e2f9ae-d1ed-41b8-8564-affd302f5afa"))
            Me.Columns.Add(Me.columnAzureADSendingStatus)
            Me.columnAzureADSendingStatus.ColumnType = ColumnType.DBColumn
            Me.columnAzureADSendingStatus.DBIsRequired = False
            Me.columnAzureADSendingStatus.MaxLength = 50
        End If
        Me.columnAzureADSendingStatusID = Me.FindColumn("AzureADSendingStatusID", False)
        If Me.columnAzureADSendingStatusID Is Nothing Then
            Me.columnAzureADSendingStatusID = New FENSALIXDataColumn("AzureADSendingStatusID", GetType(System.Int32), Nothing, MappingType.Element, New Guid("e39131fa-69de-427b-96cd-d62cd25f9114"))
            Me.Columns.Add(Me.columnAzureADSendingStatusID)
            Me.columnAzureADSendingStatusID.ColumnType = ColumnType.DBColumn
            Me.columnAzureADSendingStatusID.DBIsRequired = True
        End If
        Me.columnAzureADTeamsID = Me.FindColumn("AzureADTeamsID", False)
        If Me.columnAzureADTeamsID Is Nothing Then
            Me.columnAzureADTeamsID = New FENSALIXDataColumn("AzureADTeamsID", GetType(System.Guid), Nothing, MappingType.Element, New Guid("6585dae4-299c-4a4b-b295-a12fbb200bb4"))
            Me.Columns.Add(Me.columnAzureADTeamsID)
            Me.columnAzureADTeamsID.ColumnType = ColumnType.DBColumn
            Me.columnAzureADTeamsID.DBIsRequired = True
            ' This is the only column given AllowDBNull = False directly; the primary key
            ' constraint below enforces the same rule again. The other DBIsRequired = True
            ' columns keep the default AllowDBNull, so the DataTable itself accepts null in
            ' them. DBIsRequired is a separate flag on FENSALIXDataColumn.
            Me.columnAzureADTeamsID.AllowDBNull = False
        End If
        Me.columnAzureADTeamsWebLink = Me.FindColumn("AzureADTeamsWebLink", False)
        If Me.columnAzureADTeamsWebLink Is Nothing Then
            Me.columnAzureADTeamsWebLink = New FENSALIXDataColumn("AzureADTeamsWebLink", GetType(System.String), Nothing, MappingType.Element, New Guid("ad72c9d9-22f7-407c-803b-289092b04f08"))
            Me.Columns.Add(Me.columnAzureADTeamsWebLink)
            Me.columnAzureADTeamsWebLink.ColumnType = ColumnType.DBColumn
            Me.columnAzureADTeamsWebLink.DBIsRequired = False
            ' 500 is the largest MaxLength in this table; the other limits used are 10, 50, 155
            ' and 255.
            Me.columnAzureADTeamsWebLink.MaxLength = 500
        End If
        ' First of the fifteen Int32 count columns, all created the same way. None of them gets a
        ' MaxLength, which applies only to string columns.
        Me.columnCountOfChannel = Me.FindColumn("CountOfChannel", False)
        If Me.columnCountOfChannel Is Nothing Then
            Me.columnCountOfChannel = New FENSALIXDataColumn("CountOfChannel", GetType(System.Int32), Nothing, MappingType.Element, New Guid("b8e5b34a-9a87-424e-aa1f-ea7f2ec7a08e"))
            Me.Columns.Add(Me.columnCountOfChannel)
            Me.columnCountOfChannel.ColumnType = ColumnType.DBColumn
            Me.columnCountOfChannel.DBIsRequired = False
        End If
        Me.columnCountOfExpiredChannel = Me.FindColumn("CountOfExpiredChannel", False)
        If Me.columnCountOfExpiredChannel Is Nothing Then
            Me.columnCountOfExpiredChannel = New FENSALIXDataColumn("CountOfExpiredChannel", GetType(System.Int32), Nothing, MappingType.Element, New Guid("780e2cec-5a2c-47b9-806d-470dcc649067"))
            Me.Columns.Add(Me.columnCountOfExpiredChannel)
            Me.columnCountOfExpiredChannel.ColumnType = ColumnType.DBColumn
            Me.columnCountOfExpiredChannel.DBIsRequired = False
        End If
        Me.columnCountOfExpiredChannelMember = Me.FindColumn("CountOfExpiredChannelMember", False)
        If Me.columnCountOfExpiredChannelMember Is Nothing Then
            Me.columnCountOfExpiredChannelMember = New FENSALIXDataColumn("CountOfExpiredChannelMember", GetType(System.Int32), Nothing, MappingType.Element, New Guid("354e1ca2-4a8f-47bb-bc37-7042822d7e1a"))
            Me.Columns.Add(Me.columnCountOfExpiredChannelMember)
            Me.columnCountOfExpiredChannelMember.ColumnType = ColumnType.DBColumn
            Me.columnCountOfExpiredChannelMember.DBIsRequired = False
        End If
        Me.columnCountOfExpiredChannelOwner = Me.FindColumn("CountOfExpiredChannelOwner", False)
        If Me.columnCountOfExpiredChannelOwner Is Nothing Then
            Me.columnCountOfExpiredChannelOwner = New FENSALIXDataColumn("CountOfExpiredChannelOwner", GetType(System.Int32), Nothing, MappingType.Element, New Guid("028a9c98-f054-4cd6-add9-1c456dca1ef2"))
            Me.Columns.Add(Me.columnCountOfExpiredChannelOwner)
            Me.columnCountOfExpiredChannelOwner.ColumnType = ColumnType.DBColumn
            Me.columnCountOfExpiredChannelOwner.DBIsRequired = False
        End If
        Me.columnCountOfExpiredTeamOwner = Me.FindColumn("CountOfExpiredTeamOwner", False)
        If Me.columnCountOfExpiredTeamOwner Is Nothing Then
            Me.columnCountOfExpiredTeamOwner = New FENSALIXDataColumn("CountOfExpiredTeamOwner", GetType(System.Int32), Nothing, MappingType.Element, New Guid("5e63835a-3a0e-460f-a738-de09364255d8"))
            Me.Columns.Add(Me.columnCountOfExpiredTeamOwner)
            Me.columnCountOfExpiredTeamOwner.ColumnType = ColumnType.DBColumn
            Me.columnCountOfExpiredTeamOwner.DBIsRequired = False
        End If
        Me.columnCountOfFailedChannel = Me.FindColumn("CountOfFailedChannel", False)
        If Me.columnCountOfFailedChannel Is Nothing Then
            Me.columnCountOfFailedChannel = New FENSALIXDataColumn("CountOfFailedChannel", GetType(System.Int32), Nothing, MappingType.Element, New Guid("96a2dce9-8270-40cb-8103-707508790288"))
            Me.Columns.Add(Me.columnCountOfFailedChannel)
            Me.columnCountOfFailedChannel.ColumnType = ColumnType.DBColumn
            Me.columnCountOfFailedChannel.DBIsRequired = False
        End If
        Me.columnCountOfFailedChannelMember = Me.FindColumn("CountOfFailedChannelMember", False)
        If Me.columnCountOfFailedChannelMember Is Nothing Then
            Me.columnCountOfFailedChannelMember = New FENSALIXDataColumn("CountOfFailedChannelMember", GetType(System.Int32), Nothing, MappingType.Element, New Guid("00322f0d-f040-44fe-a499-565a560aaf4e"))
            Me.Columns.Add(Me.columnCountOfFailedChannelMember)
            Me.columnCountOfFailedChannelMember.ColumnType = ColumnType.DBColumn
            Me.columnCountOfFailedChannelMember.DBIsRequired = False
        End If
        Me.columnCountOfFailedChannelOwner = Me.FindColumn("CountOfFailedChannelOwner", False)
        If Me.columnCountOfFailedChannelOwner Is Nothing Then
            Me.columnCountOfFailedChannelOwner = New FENSALIXDataColumn("CountOfFailedChannelOwner", GetType(System.Int32), Nothing, MappingType.Element, New Guid("c9db6722-41d8-4656-ab24-99858c33a2aa"))
            Me.Columns.Add(Me.columnCountOfFailedChannelOwner)
            Me.columnCountOfFailedChannelOwner.ColumnType = ColumnType.DBColumn
            Me.columnCountOfFailedChannelOwner.DBIsRequired = False
        End If
        Me.columnCountOfFailedTeamOwner = Me.FindColumn("CountOfFailedTeamOwner", False)
        If Me.columnCountOfFailedTeamOwner Is Nothing Then
            Me.columnCountOfFailedTeamOwner = New FENSALIXDataColumn("CountOfFailedTeamOwner", GetType(System.Int32), Nothing, MappingType.Element, New Guid("b0ce7c8c-d027-4e78-96a0-cf2dc71effba"))
            Me.Columns.Add(Me.columnCountOfFailedTeamOwner)
            Me.columnCountOfFailedTeamOwner.ColumnType = ColumnType.DBColumn
            Me.columnCountOfFailedTeamOwner.DBIsRequired = False
        End If
        Me.columnCountOfMember = Me.FindColumn("CountOfMember", False)
        If Me.columnCountOfMember Is Nothing Then
            Me.columnCountOfMember = New FENSALIXDataColumn("CountOfMember", GetType(System.Int32), Nothing, MappingType.Element, New Guid("3f774450-88d2-42e8-8e70-915ad85c5adb"))
            Me.Columns.Add(Me.columnCountOfMember)
            Me.columnCountOfMember.ColumnType = ColumnType.DBColumn
            Me.columnCountOfMember.DBIsRequired = False
        End If
        Me.columnCountOfOwner = Me.FindColumn("CountOfOwner", False)
        If Me.columnCountOfOwner Is Nothing Then
            Me.columnCountOfOwner = New FENSALIXDataColumn("CountOfOwner", GetType(System.Int32), Nothing, MappingType.Element, New Guid("4ae01f0c-c330-4021-9eaa-0e509f8cfa43"))
            Me.Columns.Add(Me.columnCountOfOwner)
            Me.columnCountOfOwner.ColumnType = ColumnType.DBColumn
            Me.columnCountOfOwner.DBIsRequired = False
        End If
        Me.columnCountOfPendingChannel = Me.FindColumn("CountOfPendingChannel", False)
        If Me.columnCountOfPendingChannel Is Nothing Then
            Me.columnCountOfPendingChannel = New FENSALIXDataColumn("CountOfPendingChannel", GetType(System.Int32), Nothing, MappingType.Element, New Guid("6546f27a-6f2a-4ba8-821a-5958803a63a8"))
            Me.Columns.Add(Me.columnCountOfPendingChannel)
            Me.columnCountOfPendingChannel.ColumnType = ColumnType.DBColumn
            Me.columnCountOfPendingChannel.DBIsRequired = False
        End If
        Me.columnCountOfPendingChannelMember = Me.FindColumn("CountOfPendingChannelMember", False)
        If Me.columnCountOfPendingChannelMember Is Nothing Then
            Me.columnCountOfPendingChannelMember = New FENSALIXDataColumn("CountOfPendingChannelMember", GetType(System.Int32), Nothing, MappingType.Element, New Guid("09ea74e2-e7b5-4e72-9d47-005b1d4cf502"))
            Me.Columns.Add(Me.columnCountOfPendingChannelMember)
            Me.columnCountOfPendingChannelMember.ColumnType = ColumnType.DBColumn
            Me.columnCountOfPendingChannelMember.DBIsRequired = False
        End If
        Me.columnCountOfPendingChannelOwner = Me.FindColumn("CountOfPendingChannelOwner", False)
        If Me.columnCountOfPendingChannelOwner Is Nothing Then
            Me.columnCountOfPendingChannelOwner = New FENSALIXDataColumn("CountOfPendingChannelOwner", GetType(System.Int32), Nothing, MappingType.Element, New Guid("a2a365de-4876-4125-882b-98f8bf42632f"))
            Me.Columns.Add(Me.columnCountOfPendingChannelOwner)
            Me.columnCountOfPendingChannelOwner.ColumnType = ColumnType.DBColumn
            Me.columnCountOfPendingChannelOwner.DBIsRequired = False
        End If
        Me.columnCountOfPendingTeamOwner = Me.FindColumn("CountOfPendingTeamOwner", False)
        If Me.columnCountOfPendingTeamOwner Is Nothing Then
            Me.columnCountOfPendingTeamOwner = New FENSALIXDataColumn("CountOfPendingTeamOwner", GetType(System.Int32), Nothing, MappingType.Element, New Guid("1203e237-a0a2-4104-ba8e-0e93bbf733ab"))
            Me.Columns.Add(Me.columnCountOfPendingTeamOwner)
            Me.columnCountOfPendingTeamOwner.ColumnType = ColumnType.DBColumn
            Me.columnCountOfPendingTeamOwner.DBIsRequired = False
        End If
        Me.columnCreatedBy = Me.FindColumn("CreatedBy", False)
        If Me.columnCreatedBy Is Nothing Then
            Me.columnCreatedBy = New FENSALIXDataColumn("CreatedBy", GetType(System.String), Nothing, MappingType.Element, New Guid("638a4cce-0a3f-4039-bb1c-f7e5b98a15ab"))
            Me.Columns.Add(Me.columnCreatedBy)
            Me.columnCreatedBy.ColumnType = ColumnType.DBColumn
            Me.columnCreatedBy.DBIsRequired = False
            Me.columnCreatedBy.MaxLength = 50
        End If
        Me.columnCreatedDate = Me.FindColumn("CreatedDate", False)
        If Me.columnCreatedDate Is Nothing Then
            ' No default is set on this DateTime column. Code that needs a creation time must set
            ' CreatedDate itself, because nothing in this table fills it when a row is added.
            Me.columnCreatedDate = New FENSALIXDataColumn("CreatedDate", GetType(System.DateTime), Nothing, MappingType.Element, New Guid("f2be8f59-bd48-4367-ad9f-a6ab486ac8e8"))
            Me.Columns.Add(Me.columnCreatedDate)
            Me.columnCreatedDate.ColumnType = ColumnType.DBColumn
            Me.columnCreatedDate.DBIsRequired = False
        End If
        Me.columnDeletedOn = Me.FindColumn("DeletedOn", False)
        If Me.columnDeletedOn Is Nothing Then
            Me.columnDeletedOn = New FENSALIXDataColumn("DeletedOn", GetType(System.DateTime), Nothing, MappingType.Element, New Guid("17598b0d-89c9-4c2f-9574-5231d7ae290e"))
            Me.Columns.Add(Me.columnDeletedOn)
            Me.columnDeletedOn.ColumnType = ColumnType.DBColumn
            Me.columnDeletedOn.DBIsRequired = False
        End If
        Me.columnDueDate = Me.FindColumn("DueDate", False)
        If Me.columnDueDate Is Nothing Then
            Me.columnDueDate = New FENSALIXDataColumn("DueDate", GetType(System.DateTime), Nothing, MappingType.Element, New Guid("b7a02156-24ce-4c7e-9a04-173966eadf9c"))
            Me.Columns.Add(Me.columnDueDate)
            Me.columnDueDate.ColumnType = ColumnType.DBColumn
            Me.columnDueDate.DBIsRequired = False
        End If
        Me.columnErrorMessage = Me.FindColumn("ErrorMessage", False)
        If Me.columnErrorMessage Is Nothing Then
            ' Created without MaxLength, unlike the neighbouring string columns.
            Me.columnErrorMessage = New FENSALIXDataColumn("ErrorMessage", GetType(System.String), Nothing, MappingType.Element, New Guid("d490e1f5-ddb4-4e44-994c-e35467f6255f"))
            Me.Columns.Add(Me.columnErrorMessage)
            Me.columnErrorMessage.ColumnType = ColumnType.DBColumn
            Me.columnErrorMessage.DBIsRequired = False
        End If
        Me.columnExpiresOn = Me.FindColumn("ExpiresOn", False)
        If Me.columnExpiresOn Is Nothing Then
            Me.columnExpiresOn = New FENSALIXDataColumn("ExpiresOn", GetType(System.DateTime), Nothing, MappingType.Element, New Guid("7abe7513-e365-4f1b-bd2d-2af26f79a25c"))
            Me.Columns.Add(Me.columnExpiresOn)
            Me.columnExpiresOn.ColumnType = ColumnType.DBColumn
            Me.columnExpiresOn.DBIsRequired = False
        End If
        Me.columnExternalAzureADTeamsID = Me.FindColumn("ExternalAzureADTeamsID", False)
        If Me.columnExternalAzureADTeamsID Is Nothing Then
            Me.columnExternalAzureADTeamsID = New FENSALIXDataColumn("ExternalAzureADTeamsID", GetType(System.String), Nothing, MappingType.Element, New Guid("597aa731-08d9-43e6-9e67-b0d536352044"))
            Me.Columns.Add(Me.columnExternalAzureADTeamsID)
            Me.columnExternalAzureADTeamsID.ColumnType = ColumnType.DBColumn
            Me.columnExternalAzureADTeamsID.DBIsRequired = False
            ' 255 characters fit; a 256-character ID raises ArgumentException when assigned.
            Me.columnExternalAzureADTeamsID.MaxLength = 255
        End If
        Me.columnImportStatus = Me.FindColumn("ImportStatus", False)
        If Me.columnImportStatus Is Nothing Then
            Me.columnImportStatus = New FENSALIXDataColumn("ImportStatus", GetType(System.String), Nothing, MappingType.Element, New Guid("1384f163-b816-414e-bd22-d113aae2dd1d"))
            Me.Columns.Add(Me.columnImportStatus)
            Me.columnImportStatus.ColumnType = ColumnType.DBColumn
            Me.columnImportStatus.DBIsRequired = False
            ' The shortest limit in the table: ten characters at most.
            Me.columnImportStatus.MaxLength = 10
        End If
        Me.columnLastModifiedBy = Me.FindColumn("LastModifiedBy", False)
        If Me.columnLastModifiedBy Is Nothing Then
            Me.columnLastModifiedBy = New FENSALIXDataColumn("LastModifiedBy", GetType(System.String), Nothing, MappingType.Element, New Guid("9ab7e13e-dbd9-4ec7-973b-f2d201624b8f"))
            Me.Columns.Add(Me.columnLastModifiedBy)
            Me.columnLastModifiedBy.ColumnType = ColumnType.DBColumn
            Me.columnLastModifiedBy.DBIsRequired = False
            Me.columnLastModifiedBy.MaxLength = 50
        End If
        Me.columnLastModifiedDate = Me.FindColumn("LastModifiedDate", False)
        If Me.columnLastModifiedDate Is Nothing Then
            Me.columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(System.DateTime), Nothing, MappingType.Element, New Guid("f3759c66-a152-4a8b-b912-20a839cb2a9f"))
            Me.Columns.Add(Me.columnLastModifiedDate)
            Me.columnLastModifiedDate.ColumnType = ColumnType.DBColumn
            Me.columnLastModifiedDate.DBIsRequired = False
        End If
        Me.columnObjectRowPrimaryKeyValue = Me.FindColumn("ObjectRowPrimaryKeyValue", False)
        If Me.columnObjectRowPrimaryKeyValue Is Nothing Then
            ' Created as Guid with DBIsRequired True, but without AllowDBNull = False, so null is
            ' still accepted by the DataTable.
            Me.columnObjectRowPrimaryKeyValue = New FENSALIXDataColumn("ObjectRowPrimaryKeyValue", GetType(System.Guid), Nothing, MappingType.Element, New Guid("885230d5-1163-49a9-9c89-0b990fb98fb3"))
            Me.Columns.Add(Me.columnObjectRowPrimaryKeyValue)
            Me.columnObjectRowPrimaryKeyValue.ColumnType = ColumnType.DBColumn
            Me.columnObjectRowPrimaryKeyValue.DBIsRequired = True
        End If
        Me.columnSentDate = Me.FindColumn("SentDate", False)
        If Me.columnSentDate Is Nothing Then
            Me.columnSentDate = New FENSALIXDataColumn("SentDate", GetType(System.DateTime), Nothing, MappingType.Element, New Guid("3eca1e57-4452-4bac-b7f0-f26705b9d029"))
            Me.Columns.Add(Me.columnSentDate)
            Me.columnSentDate.ColumnType = ColumnType.DBColumn
            Me.columnSentDate.DBIsRequired = False
        End If
        Me.columnTeamName = Me.FindColumn("TeamName", False)
        If Me.columnTeamName Is Nothing Then
            ' No MaxLength is set, so team names of any length are accepted by this column.
            Me.columnTeamName = New FENSALIXDataColumn("TeamName", GetType(System.String), Nothing, MappingType.Element, New Guid("762d8571-eb76-457e-8c2b-1218fd4803dc"))
            Me.Columns.Add(Me.columnTeamName)
            Me.columnTeamName.ColumnType = ColumnType.DBColumn
            Me.columnTeamName.DBIsRequired = False
        End If
        Me.columnTeamsTemplateCaption = Me.FindColumn("TeamsTemplateCaption", False)
        If Me.columnTeamsTemplateCaption Is Nothing Then
            Me.columnTeamsTemplateCaption = New FENSALIXDataColumn("TeamsTemplateCaption", GetType(System.String), Nothing, MappingType.Element, New Guid("a88fd076-ed14-48ee-acc3-7d532e85fc0f"))
            Me.Columns.Add(Me.columnTeamsTemplateCaption)
            Me.columnTeamsTemplateCaption.ColumnType = ColumnType.DBColumn
            Me.columnTeamsTemplateCaption.DBIsRequired = False
            ' 155 characters, the same limit TeamsTemplateName gets below.
            Me.columnTeamsTemplateCaption.MaxLength = 155
        End If
        Me.columnTeamsTemplateID = Me.FindColumn("TeamsTemplateID", False)
        If Me.columnTeamsTemplateID Is Nothing Then
            Me.columnTeamsTemplateID = New FENSALIXDataColumn("TeamsTemplateID", GetType(System.Int32), Nothing, MappingType.Element, New Guid("09d03c8d-9593-4acd-beae-de3e7e51082d"))
            Me.Columns.Add(Me.columnTeamsTemplateID)
            Me.columnTeamsTemplateID.ColumnType = ColumnType.DBColumn
            Me.columnTeamsTemplateID.DBIsRequired = False
        End If
        Me.columnTeamsTemplateName = Me.FindColumn("TeamsTemplateName", False)
        If Me.columnTeamsTemplateName Is Nothing Then
            Me.columnTeamsTemplateName = New FENSALIXDataColumn("TeamsTemplateName", GetType(System.String), Nothing, MappingType.Element, New Guid("7a507443-b09d-4fc7-ada3-98c9b22f3989"))
            Me.Columns.Add(Me.columnTeamsTemplateName)
            Me.columnTeamsTemplateName.ColumnType = ColumnType.DBColumn
            Me.columnTeamsTemplateName.DBIsRequired = False
            ' This is the last column. At this point every field is non-Nothing, because each If
            ' block either kept the found column or created one.
            Me.columnTeamsTemplateName.MaxLength = 155
        End If

        ' This constraint runs whether the key column was created above or found already in
        ' the table. Because it is flagged as primary key, adding it sets the table's
        ' PrimaryKey and makes AzureADTeamsID non-nullable and unique. FindByAzureADTeamsID
        ' depends on this: without a primary key, Rows.Find throws MissingPrimaryKeyException.
        ' The add also throws in two cases: a constraint named PK_FENSALIX_AzureADTeams
        ' already exists on the table, or rows already present repeat an ID.
        Me.Constraints.Add(New UniqueConstraint("PK_FENSALIX_AzureADTeams", New DataColumn() {Me.columnAzureADTeamsID}, True))
        ' When InitClass added AzureADDataSourceID itself, that column's Table is this table, so
        ' the guard in InitVars skips the refresh. Otherwise InitVars re-reads every field from
        ' Me.Columns and reapplies the column settings.
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' The DataTable calls this for every new row, including rows created by NewRow and by
    ''' loading data. Returning the typed row is what allows casts to FENSALIX_AzureADTeamsRow,
    ''' such as the one in FindByAzureADTeamsID. It must stay the same row type the base class
    ''' is declared with.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        Return New FENSALIX_AzureADTeamsRow(builder)
    End Function


#Region "   FENSALIX_AzureADTeamsRow FindByAzureADTeamsID( System.Guid AzureADTeamsID )"

    ''' <summary>
    ''' Looks a row up by primary-key value through the DataTable's key index rather than by
    ''' scanning rows.
    ''' </summary>
    Public Function FindByAzureADTeamsID(ByVal AzureADTeamsID As System.Guid) As FENSALIX_AzureADTeamsRow
        ' Rows.Find takes the key values in primary-key column order; the key has one column, so
        ' the array holds just the Guid. Trace: for a row whose AzureADTeamsID is g, Find(g)
        ' returns that row and CType returns it typed; for a Guid no row has, Find returns Nothing
        ' and so does this method. The cast works because NewRowFromBuilder makes every row a
        ' FENSALIX_AzureADTeamsRow.
        Return CType(Me.Rows.Find(New Object() {AzureADTeamsID}), FENSALIX_AzureADTeamsRow)

    End Function
#End Region

#End Region

#Region "       Links for Input Records"

    ''' <summary>
    ''' Each Link property is Shared and returns a fixed GUID built anew per call, so callers
    ''' compare by value. The four GUIDs are distinct, which lets code tell the links apart, and
    ''' nothing in this class reads them.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_AzureADTeamsToFENSALIX_AzureADObjects As System.Guid
        Get
            Return New Guid("15b5e23b-7c8b-4c42-892a-50d6ec888e8c")
        End Get
    End Property


    ''' <summary>
    ''' Same pattern as the other Link properties; no instance of the table is needed to read it.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_AzureADTeamsToFENSALIX_AzureAD_DataSource As System.Guid
        Get
            Return New Guid("26ba7ca9-2945-49fc-81b5-f374438e73db")
        End Get
    End Property


    ''' <summary>
    ''' Its name reads from FENSALIX_AzureADTeams_Object toward this table, the reverse direction of
    ''' the other three names.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_AzureADTeams_ObjectToFENSALIX_AzureADTeams As System.Guid
        Get
            Return New Guid("4b1d150d-bfe7-459e-94ef-301a3bf57148")
        End Get
    End Property


    ''' <summary>
    ''' Fixed GUID for the TeamsTemplate link, distinct from the other three.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_AzureADTeamsToFENSALIX_AzureAD_TeamsTemplate As System.Guid
        Get
            Return New Guid("c9c9ea71-36b4-421b-8447-ef83d7dcdfd7")
        End Get
    End Property

#End Region

End Class
