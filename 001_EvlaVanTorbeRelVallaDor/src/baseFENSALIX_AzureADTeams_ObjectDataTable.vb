' Defines the in-memory schema for AzureADTeams object records: 21 typed columns, a primary key on
' AzureADTeamsObjectID, and typed row creation. The Friend constructor names the table and runs
' InitClass. For each column, InitClass reuses one the base already holds or creates it with its
' .NET type, fixed column GUID, numeric ColumnType code, DBIsRequired flag and sometimes a length
' limit. It then adds the key and calls InitVars, which rebinds the private column fields and
' reapplies the same GUIDs and flags when they point at another table. The column properties
' expose those fields, some re-resolving by name on demand, and shared link GUIDs identify related
' tables for loading.
#Region "baseFENSALIX_AzureADTeams_ObjectDataTable"
''' <summary>
''' DebuggerStepThrough makes the debugger step over this class's members rather than into them.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()>
Public Class baseFENSALIX_AzureADTeams_ObjectDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_AzureADTeams_ObjectRow, DataAccess.FENSALIXDataTableAdapter)

    ''' <summary>
    ''' Cached references to this table's columns. InitClass sets them and InitVars may rebind them.
    ''' The property getters hand them out, so each must refer to a column whose Table is this
    ''' instance for row access through it to reach this table.
    ''' </summary>
    Private columnAzureADObjectTypeID As FENSALIXDataColumn
    Private columnAzureADProcessingStatus As FENSALIXDataColumn
    Private columnAzureADProcessingStatusID As FENSALIXDataColumn
    Private columnAzureADSendingStatus As FENSALIXDataColumn
    Private columnAzureADSendingStatusID As FENSALIXDataColumn
    Private columnAzureADTeamsID As FENSALIXDataColumn
    Private columnAzureADTeamsObjectID As FENSALIXDataColumn
    Private columnAzureADTeamsObjectWebLink As FENSALIXDataColumn
    Private columnCountOfMember As FENSALIXDataColumn
    Private columnCountOfOwner As FENSALIXDataColumn
    Private columnCreatedBy As FENSALIXDataColumn
    Private columnCreatedDate As FENSALIXDataColumn
    Private columnDeletedOn As FENSALIXDataColumn
    Private columnErrorMessage As FENSALIXDataColumn
    Private columnExternalAzureADTeamsID As FENSALIXDataColumn
    Private columnExternalAzureADTeamsObjectID As FENSALIXDataColumn
    Private columnLastModifiedBy As FENSALIXDataColumn
    Private columnLastModifiedDate As FENSALIXDataColumn
    Private columnObjectRowPrimaryKeyValue As FENSALIXDataColumn
    Private columnSentDate As FENSALIXDataColumn
    Private columnTeamsObjectName As FENSALIXDataColumn

    ''' <summary>
    ''' Only forwards to the base handler, so column-change behavior is exactly what the base class
    ''' and DataTable define.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(ByVal e As DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    ''' <summary>
    ''' The base constructor runs first with the table name, so the Columns and Constraints
    ''' collections exist before InitClass fills them. Being Friend, only code in the same assembly
    ''' can create the table.
    ''' </summary>
    Friend Sub New()
        MyBase.New("FENSALIX_AzureADTeams_Object")
        InitClass()
    End Sub

    ''' <summary>
    ''' Fixed identifier of this table's data source. A new Guid is built on each call, but the
    ''' value never changes, so callers should compare it by value.
    ''' </summary>
    Public Overrides ReadOnly Property DataSourceID As Guid
        Get
            Return New Guid("498bcec5-6a51-47f0-9c09-dfbaeb148bdf")
        End Get
    End Property

    ''' <summary>
    ''' Returns the cached field directly, with no check that it belongs to this table; compare the
    ''' getters below that re-resolve by name.
    ''' </summary>
    Public ReadOnly Property AzureADObjectTypeIDColumn() As FENSALIXDataColumn
        Get
            Return columnAzureADObjectTypeID
        End Get
    End Property
    ''' <summary>
    ''' Re-resolves lazily: if the cached field is Nothing or belongs to another DataTable,
    ''' FindColumn with True looks it up by name here and stores it, so later calls skip the lookup.
    ''' For example, a field still pointing at another table's AzureADProcessingStatus column fails
    ''' the Table check and is replaced with this table's column of that name.
    ''' </summary>
    Public ReadOnly Property AzureADProcessingStatusColumn() As FENSALIXDataColumn
        Get
            If Me.columnAzureADProcessingStatus Is Nothing OrElse columnAzureADProcessingStatus.Table IsNot Me Then
                Me.columnAzureADProcessingStatus = Me.FindColumn("AzureADProcessingStatus", True)
            End If
            Return Me.columnAzureADProcessingStatus
        End Get
    End Property
    Public ReadOnly Property AzureADProcessingStatusIDColumn() As FENSALIXDataColumn
        Get
            Return columnAzureADProcessingStatusID
        End Get
    End Property
    Public ReadOnly Property AzureADSendingStatusColumn() As FENSALIXDataColumn
        Get
            Return columnAzureADSendingStatus
        End Get
    End Property
    Public ReadOnly Property AzureADSendingStatusIDColumn() As FENSALIXDataColumn
        Get
            Return columnAzureADSendingStatusID
        End Get
    End Property
    Public ReadOnly Property AzureADTeamsIDColumn() As FENSALIXDataColumn
        Get
            Return columnAzureADTeamsID
        End Get
    End Property
    Public ReadOnly Property AzureADTeamsObjectIDColumn() As FENSALIXDataColumn
        Get
            Return columnAzureADTeamsObjectID
        End Get
    End Property
    Public ReadOnly Property AzureADTeamsObjectWebLinkColumn() As FENSALIXDataColumn
        Get
            If Me.columnAzureADTeamsObjectWebLink Is Nothing OrElse columnAzureADTeamsObjectWebLink.Table IsNot Me Then
                Me.columnAzureADTeamsObjectWebLink = Me.FindColumn("AzureADTeamsObjectWebLink", True)
            End If
            Return Me.columnAzureADTeamsObjectWebLink
        End Get
    End Property
    ''' <summary>
    ''' Same re-resolve-and-cache pattern as AzureADProcessingStatusColumn. The column holds Integer
    ''' counts, and no range rule is set on it here.
    ''' </summary>
    Public ReadOnly Property CountOfMemberColumn() As FENSALIXDataColumn
        Get
            If Me.columnCountOfMember Is Nothing OrElse columnCountOfMember.Table IsNot Me Then
                Me.columnCountOfMember = Me.FindColumn("CountOfMember", True)
            End If
            Return Me.columnCountOfMember
        End Get
    End Property
    Public ReadOnly Property CountOfOwnerColumn() As FENSALIXDataColumn
        Get
            If Me.columnCountOfOwner Is Nothing OrElse columnCountOfOwner.Table IsNot Me Then
                Me.columnCountOfOwner = Me.FindColumn("CountOfOwner", True)
            End If
            Return Me.columnCountOfOwner
        End Get
    End Property
    Public ReadOnly Property CreatedByColumn() As FENSALIXDataColumn
        Get
            If Me.columnCreatedBy Is Nothing OrElse columnCreatedBy.Table IsNot Me Then
                Me.columnCreatedBy = Me.FindColumn("CreatedBy", True)
            End If
            Return Me.columnCreatedBy
        End Get
    End Property
    Public ReadOnly Property CreatedDateColumn() As FENSALIXDataColumn
        Get
            If Me.columnCreatedDate Is Nothing OrElse columnCreatedDate.Table IsNot Me Then
                Me.columnCreatedDate = Me.FindColumn("CreatedDate", True)
            End If
            Return Me.columnCreatedDate
        End Get
    End Property
    Public ReadOnly Property DeletedOnColumn() As FENSALIXDataColumn
        Get
            If Me.columnDeletedOn Is Nothing OrElse columnDeletedOn.Table IsNot Me Then
                Me.columnDeletedOn = Me.FindColumn("DeletedOn", True)
            End If
            Return Me.columnDeletedOn
        End Get
    End Property
    Public ReadOnly Property ErrorMessageColumn() As FENSALIXDataColumn
        Get
            If Me.columnErrorMessage Is Nothing OrElse columnErrorMessage.Table IsNot Me Then
                Me.columnErrorMessage = Me.FindColumn("ErrorMessage", True)
            End If
            Return Me.columnErrorMessage
        End Get
    End Property
    Public ReadOnly Property ExternalAzureADTeamsIDColumn() As FENSALIXDataColumn
        Get
            If Me.columnExternalAzureADTeamsID Is Nothing OrElse columnExternalAzureADTeamsID.Table IsNot Me Then
                Me.columnExternalAzureADTeamsID = Me.FindColumn("ExternalAzureADTeamsID", True)
            End If
            Return Me.columnExternalAzureADTeamsID
        End Get
    End Property
    Public ReadOnly Property ExternalAzureADTeamsObjectIDColumn() As FENSALIXDataColumn
        Get
            If Me.columnExternalAzureADTeamsObjectID Is Nothing OrElse columnExternalAzureADTeamsObjectID.Table IsNot Me Then
                Me.columnExternalAzureADTeamsObjectID = Me.FindColumn("ExternalAzureADTeamsObjectID", True)
            End If
            Return Me.columnExternalAzureADTeamsObjectID
        End Get
    End Property
    Public ReadOnly Property LastModifiedByColumn() As FENSALIXDataColumn
        Get
            If Me.columnLastModifiedBy Is Nothing OrElse columnLastModifiedBy.Table IsNot Me Then
                Me.columnLastModifiedBy = Me.FindColumn("LastModifiedBy", True)
            End If
            Return Me.columnLastModifiedBy
        End Get
    End Property
    Public ReadOnly Property LastModifiedDateColumn() As FENSALIXDataColumn
        Get
            If Me.columnLastModifiedDate Is Nothing OrElse columnLastModifiedDate.Table IsNot Me Then
                Me.columnLastModifiedDate = Me.FindColumn("LastModifiedDate", True)
            End If
            Return Me.columnLastModifiedDate
        End Get
    End Property
    ''' <summary>
    ''' Returns the field without re-resolution. DBIsRequired is a flag separate from AllowDBNull,
    ''' which InitClass leaves at its default for this column.
    ''' </summary>
    Public ReadOnly Property ObjectRowPrimaryKeyValueColumn() As FENSALIXDataColumn
        Get
            Return columnObjectRowPrimaryKeyValue
        End Get
    End Property
    Public ReadOnly Property SentDateColumn() As FENSALIXDataColumn
        Get
            If Me.columnSentDate Is Nothing OrElse columnSentDate.Table IsNot Me Then
                Me.columnSentDate = Me.FindColumn("SentDate", True)
            End If
            Return Me.columnSentDate
        End Get
    End Property
    ''' <summary>
    ''' Returns the field directly; the column is a String that InitClass gives no MaxLength, so the
    ''' in-memory table imposes no length limit on it.
    ''' </summary>
    Public ReadOnly Property TeamsObjectNameColumn() As FENSALIXDataColumn
        Get
            Return columnTeamsObjectName
        End Get
    End Property

    ''' <summary>
    ''' Rebinds every column field from the Columns collection by name and reapplies the data-source
    ''' GUID, ColumnType code and DBIsRequired flag, using the same values InitClass assigns.
    ''' InitClass calls this last; a column it just created and added already has this table as its
    ''' Table, so in that case the block below is skipped.
    ''' </summary>
    Public Overrides Sub InitVars()
        ' Only the AzureADObjectTypeID field is tested, and the other twenty fields are rebound
        ' together with it, so all column fields are treated as moving between tables as one
        ' group.
        If columnAzureADObjectTypeID.Table IsNot Me Then
            ' Looking up Columns by a name that is absent returns Nothing, hence the IsNot Nothing
            ' guard before each block of settings; a missing column leaves its field Nothing.
            columnAzureADObjectTypeID = CType(Columns("AzureADObjectTypeID"), FENSALIXDataColumn)
            If columnAzureADObjectTypeID IsNot Nothing Then
                columnAzureADObjectTypeID.DataSourceColumnID = New Guid("68430fc4-d3d9-4a6a-920d-b0c182cd79f4")
                ' The ColumnType codes are cast straight from integers and match those InitClass
                ' uses for the same column. MaxLength and AllowDBNull are not reapplied here, so
                ' the column keeps whatever it already carries.
                columnAzureADObjectTypeID.ColumnType = CType(1, ColumnType)
                columnAzureADObjectTypeID.DBIsRequired = True
            End If
            ' Every remaining column follows the same pattern, with only the name, GUID,
            ' ColumnType code and DBIsRequired value differing, and each must stay in step with
            ' the matching block in InitClass.
            columnAzureADProcessingStatus = CType(Columns("AzureADProcessingStatus"), FENSALIXDataColumn)
            If columnAzureADProcessingStatus IsNot Nothing Then
                columnAzureADProcessingStatus.DataSourceColumnID = New Guid("286862c4-da76-4b4d-b57d-aecbf9e0e298")
                columnAzureADProcessingStatus.ColumnType = CType(5, ColumnType)
                columnAzureADProcessingStatus.DBIsRequired = False
            End If
            columnAzureADProcessingStatusID = CType(Columns("AzureADProcessingStatusID"), FENSALIXDataColumn)
            If columnAzureADProcessingStatusID IsNot Nothing Then
                columnAzureADProcessingStatusID.DataSourceColumnID = New Guid("1361cf3c-b801-439c-96e7-32d5a2bfcd48")
                columnAzureADProcessingStatusID.ColumnType = CType(1, ColumnType)
                columnAzureADProcessingStatusID.DBIsRequired = True
            End If
            columnAzureADSendingStatus = CType(Columns("AzureADSendingStatus"), FENSALIXDataColumn)
            If columnAzureADSendingStatus IsNot Nothing Then
                columnAzureADSendingStatus.DataSourceColumnID = New Guid("e812ebbc-b910-4d98-b861-da377141c1a3")
                columnAzureADSendingStatus.ColumnType = CType(5, ColumnType)
                columnAzureADSendingStatus.DBIsRequired = False
            End If
            columnAzureADSendingStatusID = CType(Columns("AzureADSendingStatusID"), FENSALIXDataColumn)
            If columnAzureADSendingStatusID IsNot Nothing Then
                columnAzureADSendingStatusID.DataSourceColumnID = New Guid("19f18f6d-09bb-4ee4-8a87-c98bbce70946")
                columnAzureADSendingStatusID.ColumnType = CType(1, ColumnType)
                columnAzureADSendingStatusID.DBIsRequired = True
            End If
            columnAzureADTeamsID = CType(Columns("AzureADTeamsID"), FENSALIXDataColumn)
            If columnAzureADTeamsID IsNot Nothing Then
                columnAzureADTeamsID.DataSourceColumnID = New Guid("922e25ca-1448-43b4-ada7-12ce3c031eab")
                columnAzureADTeamsID.ColumnType = CType(1, ColumnType)
                columnAzureADTeamsID.DBIsRequired = True
            End If
            columnAzureADTeamsObjectID = CType(Columns("AzureADTeamsObjectID"), FENSALIXDataColumn)
            If columnAzureADTeamsObjectID IsNot Nothing Then
                columnAzureADTeamsObjectID.DataSourceColumnID = New Guid("25fad178-5b74-47c2-af03-49ec5eeb3267")
                columnAzureADTeamsObjectID.ColumnType = CType(1, ColumnType)
                columnAzureADTeamsObjectID.DBIsRequired = True
            End If
            columnAzureADTeamsObjectWebLink = CType(Columns("AzureADTeamsObjectWebLink"), FENSALIXDataColumn)
            If columnAzureADTeamsObjectWebLink IsNot Nothing Then
                columnAzureADTeamsObjectWebLink.DataSourceColumnID = New Guid("43bff995-e5d6-4b6a-afb7-954ad8be45df")
                columnAzureADTeamsObjectWebLink.ColumnType = CType(1, ColumnType)
                columnAzureADTeamsObjectWebLink.DBIsRequired = False
            End If
            columnCountOfMember = CType(Columns("CountOfMember"), FENSALIXDataColumn)
            If columnCountOfMember IsNot Nothing Then
                columnCountOfMember.DataSourceColumnID = New Guid("9371c40f-8645-4c1d-93c1-65bf72cd4f83")
                columnCountOfMember.ColumnType = CType(5, ColumnType)
                columnCountOfMember.DBIsRequired = False
            End If
            columnCountOfOwner = CType(Columns("CountOfOwner"), FENSALIXDataColumn)
            If columnCountOfOwner IsNot Nothing Then
                columnCountOfOwner.DataSourceColumnID = New Guid("3809210e-4ef4-46fb-a25d-49045d7b323c")
                columnCountOfOwner.ColumnType = CType(5, ColumnType)
                columnCountOfOwner.DBIsRequired = False
            End If
            columnCreatedBy = CType(Columns("CreatedBy"), FENSALIXDataColumn)
            If columnCreatedBy IsNot Nothing Then
                columnCreatedBy.DataSourceColumnID = New Guid("51a8c920-b226-4e1c-aac8-01721a322275")
                columnCreatedBy.ColumnType = CType(1, ColumnType)
                columnCreatedBy.DBIsRequired = False
            End If
            columnCreatedDate = CType(Columns("CreatedDate"), FENSALIXDataColumn)
            If columnCreatedDate IsNot Nothing Then
                columnCreatedDate.DataSourceColumnID = New Guid("48e0bedd-6c84-434a-92b5-26590ee60957")
                columnCreatedDate.ColumnType = CType(1, ColumnType)
                columnCreatedDate.DBIsRequired = False
            End If
            columnDeletedOn = CType(Columns("DeletedOn"), FENSALIXDataColumn)
            If columnDeletedOn IsNot Nothing Then
                columnDeletedOn.DataSourceColumnID = New Guid("c9557b4f-3551-4783-ada3-57bf42a6123b")
                columnDeletedOn.ColumnType = CType(1, ColumnType)
                columnDeletedOn.DBIsRequired = False
            End If
            columnErrorMessage = CType(Columns("ErrorMessage"), FENSALIXDataColumn)
            If columnErrorMessage IsNot Nothing Then
                columnErrorMessage.DataSourceColumnID = New Guid("1076fa16-5140-4d6e-8535-bfa9763777dc")
                columnErrorMessage.ColumnType = CType(1, ColumnType)
                columnErrorMessage.DBIsRequired = False
            End If
            columnExternalAzureADTeamsID = CType(Columns("ExternalAzureADTeamsID"), FENSALIXDataColumn)
            If columnExternalAzureADTeamsID IsNot Nothing Then
                columnExternalAzureADTeamsID.DataSourceColumnID = New Guid("d98b8fe9-6eea-4c17-943d-3fd44babdd64")
                columnExternalAzureADTeamsID.ColumnType = CType(2, ColumnType)
                columnExternalAzureADTeamsID.DBIsRequired = False
            End If
            columnExternalAzureADTeamsObjectID = CType(Columns("ExternalAzureADTeamsObjectID"), FENSALIXDataColumn)
            If columnExternalAzureADTeamsObjectID IsNot Nothing Then
                columnExternalAzureADTeamsObjectID.DataSourceColumnID = New Guid("13a9b767-c98b-4bae-8cae-22e274d8efbd")
                columnExternalAzureADTeamsObjectID.ColumnType = CType(1, ColumnType)
                columnExternalAzureADTeamsObjectID.DBIsRequired = False
            End If
            columnLastModifiedBy = CType(Columns("LastModifiedBy"), FENSALIXDataColumn)
            If columnLastModifiedBy IsNot Nothing Then
                columnLastModifiedBy.DataSourceColumnID = New Guid("057c2ac4-be1c-4a8b-94da-d6960eb086d5")
                columnLastModifiedBy.ColumnType = CType(1, ColumnType)
                columnLastModifiedBy.DBIsRequired = False
            End If
            columnLastModifiedDate = CType(Columns("LastModifiedDate"), FENSALIXDataColumn)
            If columnLastModifiedDate IsNot Nothing Then
                columnLastModifiedDate.DataSourceColumnID = New Guid("3e961c56-e266-40ca-8e08-f10557a41a8f")
                columnLastModifiedDate.ColumnType = CType(1, ColumnType)
                columnLastModifiedDate.DBIsRequired = False
            End If
            columnObjectRowPrimaryKeyValue = CType(Columns("ObjectRowPrimaryKeyValue"), FENSALIXDataColumn)
            If columnObjectRowPrimaryKeyValue IsNot Nothing Then
                columnObjectRowPrimaryKeyValue.DataSourceColumnID = New Guid("af84e270-70dd-4733-8019-007004b9674a")
                columnObjectRowPrimaryKeyValue.ColumnType = CType(1, ColumnType)
                columnObjectRowPrimaryKeyValue.DBIsRequired = True
            End If
            columnSentDate = CType(Columns("SentDate"), FENSALIXDataColumn)
            If columnSentDate IsNot Nothing Then
                columnSentDate.DataSourceColumnID = New Guid("f76e3750-924e-41b8-a1e5-fb540cbfb74d")
                columnSentDate.ColumnType = CType(1, ColumnType)
                columnSentDate.DBIsRequired = False
            End If
            columnTeamsObjectName = CType(Columns("TeamsObjectName"), FENSALIXDataColumn)
            If columnTeamsObjectName IsNot Nothing Then
                columnTeamsObjectName.DataSourceColumnID = New Guid("c89303f7-5679-4ad5-b84c-e8db63b89229")
                columnTeamsObjectName.ColumnType = CType(1, ColumnType)
                columnTeamsObjectName.DBIsRequired = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the schema. For each column it first asks the base for an existing one by name with
    ''' False as the second argument; only when none comes back does it create the column, add it to
    ''' Columns and set its ColumnType, DBIsRequired and, for some string columns, MaxLength. A
    ''' column found this way keeps the settings it already has, because every assignment sits
    ''' inside the Is Nothing branch.
    ''' </summary>
    Private Sub InitClass()
        ' Set on the base before any column is looked up or created; what it does is defined in
        ' the base class.
        Me.CanRemoveColumnsNotNeeded = True
        columnAzureADObjectTypeID = MyBase.FindColumn("AzureADObjectTypeID", False)
        If columnAzureADObjectTypeID Is Nothing Then
            ' New columns pass Nothing as the third constructor argument and MappingType.Element,
            ' so in XML each value is written as a child element. As a Byte, AzureADObjectTypeID
            ' holds 0 through 255, and a value of 256 is rejected when assigned to a row.
            columnAzureADObjectTypeID = New FENSALIXDataColumn("AzureADObjectTypeID", GetType(Byte), Nothing, MappingType.Element, New Guid("68430fc4-d3d9-4a6a-920d-b0c182cd79f4"))
            ' Adding to Columns makes this table the column's Table, which is what the Table
            ' checks in InitVars and in the lazy getters compare against.
            MyBase.Columns.Add(columnAzureADObjectTypeID)
            columnAzureADObjectTypeID.ColumnType = CType(1, ColumnType)
            columnAzureADObjectTypeID.DBIsRequired = True
        End If
        columnAzureADProcessingStatus = MyBase.FindColumn("AzureADProcessingStatus", False)
        If columnAzureADProcessingStatus Is Nothing Then
            columnAzureADProcessingStatus = New FENSALIXDataColumn("AzureADProcessingStatus", GetType(String), Nothing, MappingType.Element, New Guid("286862c4-da76-4b4d-b57d-aecbf9e0e298"))
            MyBase.Columns.Add(columnAzureADProcessingStatus)
            columnAzureADProcessingStatus.ColumnType = CType(5, ColumnType)
            columnAzureADProcessingStatus.DBIsRequired = False
            ' MaxLength is enforced on row values: a 50-character status is accepted, while a
            ' 51-character one throws an ArgumentException when assigned.
            columnAzureADProcessingStatus.MaxLength = 50
        End If
        columnAzureADProcessingStatusID = MyBase.FindColumn("AzureADProcessingStatusID", False)
        If columnAzureADProcessingStatusID Is Nothing Then
            ' ProcessingStatusID is a Byte while SendingStatusID below is an Integer, so the two
            ' status IDs accept different ranges: 0 to 255 versus the full 32-bit signed range.
            columnAzureADProcessingStatusID = New FENSALIXDataColumn("AzureADProcessingStatusID", GetType(Byte), Nothing, MappingType.Element, New Guid("1361cf3c-b801-439c-96e7-32d5a2bfcd48"))
            MyBase.Columns.Add(columnAzureADProcessingStatusID)
            columnAzureADProcessingStatusID.ColumnType = CType(1, ColumnType)
            columnAzureADProcessingStatusID.DBIsRequired = True
        End If
        columnAzureADSendingStatus = MyBase.FindColumn("AzureADSendingStatus", False)
        If columnAzureADSendingStatus Is Nothing Then
            columnAzureADSendingStatus = New FENSALIXDataColumn("AzureADSendingStatus", GetType(String), Nothing, MappingType.Element, New Guid("e812ebbc-b910-4d98-b861-da377141c1a3"))
            MyBase.Columns.Add(columnAzureADSendingStatus)
            columnAzureADSendingStatus.ColumnType = CType(5, ColumnType)
            columnAzureADSendingStatus.DBIsRequired = False
            columnAzureADSendingStatus.MaxLength = 50
        End If
        columnAzureADSendingStatusID = MyBase.FindColumn("AzureADSendingStatusID", False)
        If columnAzureADSendingStatusID Is Nothing Then
            columnAzureADSendingStatusID = New FENSALIXDataColumn("AzureADSendingStatusID", GetType(Integer), Nothing, MappingType.Element, New Guid("19f18f6d-09bb-4ee4-8a87-c98bbce70946"))
            MyBase.Columns.Add(columnAzureADSendingStatusID)
            columnAzureADSendingStatusID.ColumnType = CType(1, ColumnType)
            columnAzureADSendingStatusID.DBIsRequired = True
        End If
        columnAzureADTeamsID = MyBase.FindColumn("AzureADTeamsID", False)
        If columnAzureADTeamsID Is Nothing Then
            ' AzureADTeamsID is a Guid marked DBIsRequired, but as with the other required non-key
            ' columns, AllowDBNull keeps its default.
            columnAzureADTeamsID = New FENSALIXDataColumn("AzureADTeamsID", GetType(Guid), Nothing, MappingType.Element, New Guid("922e25ca-1448-43b4-ada7-12ce3c031eab"))
            MyBase.Columns.Add(columnAzureADTeamsID)
            columnAzureADTeamsID.ColumnType = CType(1, ColumnType)
            columnAzureADTeamsID.DBIsRequired = True
        End If
        columnAzureADTeamsObjectID = MyBase.FindColumn("AzureADTeamsObjectID", False)
        If columnAzureADTeamsObjectID Is Nothing Then
            columnAzureADTeamsObjectID = New FENSALIXDataColumn("AzureADTeamsObjectID", GetType(Guid), Nothing, MappingType.Element, New Guid("25fad178-5b74-47c2-af03-49ec5eeb3267"))
            MyBase.Columns.Add(columnAzureADTeamsObjectID)
            columnAzureADTeamsObjectID.ColumnType = CType(1, ColumnType)
            columnAzureADTeamsObjectID.DBIsRequired = True
            ' The key column is the only one that explicitly forbids DBNull in memory. The
            ' primary-key constraint added at the end of InitClass also demands non-null, unique
            ' values here.
            columnAzureADTeamsObjectID.AllowDBNull = False
        End If
        columnAzureADTeamsObjectWebLink = MyBase.FindColumn("AzureADTeamsObjectWebLink", False)
        If columnAzureADTeamsObjectWebLink Is Nothing Then
            columnAzureADTeamsObjectWebLink = New FENSALIXDataColumn("AzureADTeamsObjectWebLink", GetType(String), Nothing, MappingType.Element, New Guid("43bff995-e5d6-4b6a-afb7-954ad8be45df"))
            MyBase.Columns.Add(columnAzureADTeamsObjectWebLink)
            columnAzureADTeamsObjectWebLink.ColumnType = CType(1, ColumnType)
            columnAzureADTeamsObjectWebLink.DBIsRequired = False
            ' The web link allows up to 500 characters, the longest limit set in this table.
            columnAzureADTeamsObjectWebLink.MaxLength = 500
        End If
        columnCountOfMember = MyBase.FindColumn("CountOfMember", False)
        If columnCountOfMember Is Nothing Then
            ' Member and owner counts are Integer columns with ColumnType code 5, the same code
            ' given to the two status-text columns.
            columnCountOfMember = New FENSALIXDataColumn("CountOfMember", GetType(Integer), Nothing, MappingType.Element, New Guid("9371c40f-8645-4c1d-93c1-65bf72cd4f83"))
            MyBase.Columns.Add(columnCountOfMember)
            columnCountOfMember.ColumnType = CType(5, ColumnType)
            columnCountOfMember.DBIsRequired = False
        End If
        columnCountOfOwner = MyBase.FindColumn("CountOfOwner", False)
        If columnCountOfOwner Is Nothing Then
            columnCountOfOwner = New FENSALIXDataColumn("CountOfOwner", GetType(Integer), Nothing, MappingType.Element, New Guid("3809210e-4ef4-46fb-a25d-49045d7b323c"))
            MyBase.Columns.Add(columnCountOfOwner)
            columnCountOfOwner.ColumnType = CType(5, ColumnType)
            columnCountOfOwner.DBIsRequired = False
        End If
        columnCreatedBy = MyBase.FindColumn("CreatedBy", False)
        If columnCreatedBy Is Nothing Then
            columnCreatedBy = New FENSALIXDataColumn("CreatedBy", GetType(String), Nothing, MappingType.Element, New Guid("51a8c920-b226-4e1c-aac8-01721a322275"))
            MyBase.Columns.Add(columnCreatedBy)
            columnCreatedBy.ColumnType = CType(1, ColumnType)
            columnCreatedBy.DBIsRequired = False
            columnCreatedBy.MaxLength = 50
        End If
        columnCreatedDate = MyBase.FindColumn("CreatedDate", False)
        If columnCreatedDate Is Nothing Then
            ' No DateTimeMode is set on the Date columns, so each keeps the DataColumn default.
            columnCreatedDate = New FENSALIXDataColumn("CreatedDate", GetType(Date), Nothing, MappingType.Element, New Guid("48e0bedd-6c84-434a-92b5-26590ee60957"))
            MyBase.Columns.Add(columnCreatedDate)
            columnCreatedDate.ColumnType = CType(1, ColumnType)
            columnCreatedDate.DBIsRequired = False
        End If
        columnDeletedOn = MyBase.FindColumn("DeletedOn", False)
        If columnDeletedOn Is Nothing Then
            columnDeletedOn = New FENSALIXDataColumn("DeletedOn", GetType(Date), Nothing, MappingType.Element, New Guid("c9557b4f-3551-4783-ada3-57bf42a6123b"))
            MyBase.Columns.Add(columnDeletedOn)
            columnDeletedOn.ColumnType = CType(1, ColumnType)
            columnDeletedOn.DBIsRequired = False
        End If
        columnErrorMessage = MyBase.FindColumn("ErrorMessage", False)
        If columnErrorMessage Is Nothing Then
            columnErrorMessage = New FENSALIXDataColumn("ErrorMessage", GetType(String), Nothing, MappingType.Element, New Guid("1076fa16-5140-4d6e-8535-bfa9763777dc"))
            MyBase.Columns.Add(columnErrorMessage)
            columnErrorMessage.ColumnType = CType(1, ColumnType)
            columnErrorMessage.DBIsRequired = False
        End If
        columnExternalAzureADTeamsID = MyBase.FindColumn("ExternalAzureADTeamsID", False)
        If columnExternalAzureADTeamsID Is Nothing Then
            ' Both external IDs are strings capped at 255 characters, unlike the Guid-typed
            ' internal IDs; ExternalAzureADTeamsID alone carries ColumnType code 2.
            columnExternalAzureADTeamsID = New FENSALIXDataColumn("ExternalAzureADTeamsID", GetType(String), Nothing, MappingType.Element, New Guid("d98b8fe9-6eea-4c17-943d-3fd44babdd64"))
            MyBase.Columns.Add(columnExternalAzureADTeamsID)
            columnExternalAzureADTeamsID.ColumnType = CType(2, ColumnType)
            columnExternalAzureADTeamsID.DBIsRequired = False
            columnExternalAzureADTeamsID.MaxLength = 255
        End If
        columnExternalAzureADTeamsObjectID = MyBase.FindColumn("ExternalAzureADTeamsObjectID", False)
        If columnExternalAzureADTeamsObjectID Is Nothing Then
            columnExternalAzureADTeamsObjectID = New FENSALIXDataColumn("ExternalAzureADTeamsObjectID", GetType(String), Nothing, MappingType.Element, New Guid("13a9b767-c98b-4bae-8cae-22e274d8efbd"))
            MyBase.Columns.Add(columnExternalAzureADTeamsObjectID)
            columnExternalAzureADTeamsObjectID.ColumnType = CType(1, ColumnType)
            columnExternalAzureADTeamsObjectID.DBIsRequired = False
            columnExternalAzureADTeamsObjectID.MaxLength = 255
        End If
        columnLastModifiedBy = MyBase.FindColumn("LastModifiedBy", False)
        If columnLastModifiedBy Is Nothing Then
            columnLastModifiedBy = New FENSALIXDataColumn("LastModifiedBy", GetType(String), Nothing, MappingType.Element, New Guid("057c2ac4-be1c-4a8b-94da-d6960eb086d5"))
            MyBase.Columns.Add(columnLastModifiedBy)
            columnLastModifiedBy.ColumnType = CType(1, ColumnType)
            columnLastModifiedBy.DBIsRequired = False
            columnLastModifiedBy.MaxLength = 50
        End If
        columnLastModifiedDate = MyBase.FindColumn("LastModifiedDate", False)
        If columnLastModifiedDate Is Nothing Then
            columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(Date), Nothing, MappingType.Element, New Guid("3e961c56-e266-40ca-8e08-f10557a41a8f"))
            MyBase.Columns.Add(columnLastModifiedDate)
            columnLastModifiedDate.ColumnType = CType(1, ColumnType)
            columnLastModifiedDate.DBIsRequired = False
        End If
        columnObjectRowPrimaryKeyValue = MyBase.FindColumn("ObjectRowPrimaryKeyValue", False)
        If columnObjectRowPrimaryKeyValue Is Nothing Then
            ' A required Guid column that is not part of the key, so the table enforces no
            ' uniqueness on it; uniqueness applies only to AzureADTeamsObjectID.
            columnObjectRowPrimaryKeyValue = New FENSALIXDataColumn("ObjectRowPrimaryKeyValue", GetType(Guid), Nothing, MappingType.Element, New Guid("af84e270-70dd-4733-8019-007004b9674a"))
            MyBase.Columns.Add(columnObjectRowPrimaryKeyValue)
            columnObjectRowPrimaryKeyValue.ColumnType = CType(1, ColumnType)
            columnObjectRowPrimaryKeyValue.DBIsRequired = True
        End If
        columnSentDate = MyBase.FindColumn("SentDate", False)
        If columnSentDate Is Nothing Then
            columnSentDate = New FENSALIXDataColumn("SentDate", GetType(Date), Nothing, MappingType.Element, New Guid("f76e3750-924e-41b8-a1e5-fb540cbfb74d"))
            MyBase.Columns.Add(columnSentDate)
            columnSentDate.ColumnType = CType(1, ColumnType)
            columnSentDate.DBIsRequired = False
        End If
        columnTeamsObjectName = MyBase.FindColumn("TeamsObjectName", False)
        If columnTeamsObjectName Is Nothing Then
            columnTeamsObjectName = New FENSALIXDataColumn("TeamsObjectName", GetType(String), Nothing, MappingType.Element, New Guid("c89303f7-5679-4ad5-b84c-e8db63b89229"))
            MyBase.Columns.Add(columnTeamsObjectName)
            columnTeamsObjectName.ColumnType = CType(1, ColumnType)
            columnTeamsObjectName.DBIsRequired = False
        End If
        ' The True argument makes this constraint the table's primary key on AzureADTeamsObjectID
        ' alone, which Rows.Find in FindByAzureADTeamsObjectID requires. While constraints are
        ' enforced, adding a second row with an existing key throws a ConstraintException.
        Me.Constraints.Add(New UniqueConstraint("PK_FENSALIX_AzureADTeams_Object", New DataColumn() {columnAzureADTeamsObjectID}, True))
        ' Runs after every column exists and the key is in place, so each of its name lookups can
        ' find its column.
        InitVars()
    End Sub

    ''' <summary>
    ''' DataTable calls this whenever it creates a row, for example through NewRow or while loading
    ''' data, so rows here are FENSALIX_AzureADTeams_ObjectRow instances. The cast in
    ''' FindByAzureADTeamsObjectID relies on that.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        Return New FENSALIX_AzureADTeams_ObjectRow(builder)
    End Function

    Public Function FindByAzureADTeamsObjectID(ByVal AzureADTeamsObjectID As Guid) As FENSALIX_AzureADTeams_ObjectRow
        ' The Guid is wrapped in a one-element array because the primary key has exactly one
        ' column. Rows.Find returns Nothing when no row has that key, and the cast then yields
        ' Nothing too.
        Return CType(Me.Rows.Find(New Object() {AzureADTeamsObjectID}), FENSALIX_AzureADTeams_ObjectRow)
    End Function
    ''' <summary>
    ''' Returns LinkID to be used when loading FENSALIX_AzureADTeams_ObjectDataTable 
    ''' with references to FENSALIX_AzureADObjectsDataTable 
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_AzureADTeams_ObjectToFENSALIX_AzureADObjects() As Guid
        Get
            ' Shared and fixed, so no table instance is needed and every call yields the same
            ' value. Callers pass it when loading this table with references to the AzureADObjects
            ' table.
            Return New Guid("25e55f0f-154c-4384-bbd1-a4b6bd597c8c")
        End Get
    End Property
    ''' <summary>
    ''' Returns LinkID to be used when loading FENSALIX_AzureADTeams_ObjectDataTable 
    ''' with references to FENSALIX_AzureADTeamsDataTable 
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_AzureADTeams_ObjectToFENSALIX_AzureADTeams() As Guid
        Get
            ' Same fixed-value pattern as the link above, for references to the AzureADTeams
            ' table; the two IDs differ, so passing one in place of the other selects a different
            ' relation.
            Return New Guid("4b1d150d-bfe7-459e-94ef-301a3bf57148")
        End Get
    End Property
    ''' <summary>
    ''' Returns LinkID to be used when loading FENSALIX_AzureADTeams_ObjectDataTable 
    ''' with references to FENSALIX_AzureADChannel_ObjectDataTable 
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_AzureADChannel_ObjectToFENSALIX_AzureADTeams_Object() As Guid
        Get
            ' Unlike the two links above, this name puts the AzureADChannel_Object table first and
            ' this table second. It is still a fixed GUID returned fresh on each call.
            Return New Guid("bd3d4996-99a6-4d58-9a63-b3de6b4f7fac")
        End Get
    End Property

End Class
#End Region
