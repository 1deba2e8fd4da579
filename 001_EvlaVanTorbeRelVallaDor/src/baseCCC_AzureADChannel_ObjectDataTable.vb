' Defines, only when the CONFIG compilation constant is not "Platform", the typed DataTable for
' CCC_AzureADChannel_Object rows, with twenty-two columns that each carry a fixed GUID. The
' constructor passes the table name to the base class and then runs InitClass. InitClass keeps any
' column that FindColumn already returns, creates each missing one with its .NET type, GUID,
' required flag and string length limit, makes AzureADChannelObjectID the primary key, and ends by
' calling InitVars. InitVars rebinds the private column fields by name and reapplies the GUIDs and
' flags, but only when the key column field belongs to another table. The column properties return
' those fields, some after looking the column up by name again, and FindByAzureADChannelObjectID
' relies on the primary key set in InitClass.
#If Not CONFIG = "Platform" Then
Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Imports System.Xml.Serialization

'''<summary>
'''Represents the strongly named DataTable class.
'''</summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class baseCCC_AzureADChannel_ObjectDataTable
    Inherits FENSALIXTypedDataTableBase(Of CCC_AzureADChannel_ObjectRow, DataAccess.FENSALIXDataTableAdapter)

    ''' <summary>
    ''' Each field caches a column of this table's Columns collection. InitClass assigns all of
    ''' them, InitVars rebinds them by name, and some of the column properties rebind their own
    ''' field on demand. Code that reads a field directly assumes it was assigned and belongs to
    ''' this table.
    ''' </summary>
    Private columnAzureADChannelObjectID As CCCDataColumn
    Private columnAzureADChannelObjectWebLink As CCCDataColumn
    Private columnAzureADObjectTypeID As CCCDataColumn
    Private columnAzureADProcessingStatus As CCCDataColumn
    Private columnAzureADProcessingStatusID As CCCDataColumn
    Private columnAzureADSendingStatus As CCCDataColumn
    Private columnAzureADSendingStatusID As CCCDataColumn
    Private columnAzureADTeamsID As CCCDataColumn
    Private columnAzureADTeamsObjectID As CCCDataColumn
    Private columnChannelObjectName As CCCDataColumn
    Private columnCreatedBy As CCCDataColumn
    Private columnCreatedDate As CCCDataColumn
    Private columnDeletedOn As CCCDataColumn
    Private columnErrorMessage As CCCDataColumn
    Private columnExternalAzureADChannelObjectID As CCCDataColumn
    Private columnExternalAzureADTeamsID As CCCDataColumn
    Private columnExternalAzureADTeamsObjectID As CCCDataColumn
    Private columnLastModifiedBy As CCCDataColumn
    Private columnLastModifiedDate As CCCDataColumn
    Private columnObjectRowPrimaryKeyValue As CCCDataColumn
    Private columnSentDate As CCCDataColumn
    Private columnTeamsObjectName As CCCDataColumn

    ''' <summary>
    ''' Adds no behaviour of its own and only forwards to the base handler. It is the place to react
    ''' to a column value change for this table alone; any new logic must still call the base first
    ''' so the base class's change handling keeps running.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    ''' <summary>
    ''' Friend limits construction to this assembly. The name must be set by the base constructor
    ''' before InitClass runs, because InitClass searches for and adds columns on the named table.
    ''' </summary>
    Friend Sub New()
        MyBase.New("CCC_AzureADChannel_Object")
        Me.InitClass()
    End Sub

    ''' <summary>
    ''' Builds a new Guid from the same literal on each call, so every instance and every call
    ''' reports the same identifier for this table. Callers can compare it by value but should not
    ''' rely on getting the same object.
    ''' </summary>
    Public Overrides ReadOnly Property DataSourceID() As System.Guid
        Get
            Return New System.Guid("bd38013f-3777-409e-9a6d-e7cdbe85ac53")
        End Get
    End Property

    ''' <summary>
    ''' Returns the field without checking it, unlike the properties that call FindColumn. If the
    ''' field still points to another table's column, this returns that column until InitVars
    ''' rebinds it.
    ''' </summary>
    Public Overloads ReadOnly Property AzureADChannelObjectIDColumn() As CCCDataColumn
        Get
            Return Me.columnAzureADChannelObjectID
        End Get
    End Property

    ''' <summary>
    ''' This getter re-resolves its column when the field is unset or belongs to a different table,
    ''' so it can serve correct results before InitVars has rebound the field. For example, if the
    ''' field refers to a column whose Table is some other instance, the check is true, FindColumn
    ''' replaces the cached reference with this table's "AzureADChannelObjectWebLink" column, and
    ''' later calls return the cached value at once.
    ''' </summary>
    Public Overloads ReadOnly Property AzureADChannelObjectWebLinkColumn() As CCCDataColumn
        Get
            ' OrElse short-circuits, so .Table is read only when the field is not Nothing and no
            ' null dereference occurs.
            If (Me.columnAzureADChannelObjectWebLink Is Nothing OrElse Me.columnAzureADChannelObjectWebLink.Table IsNot Me) Then
                columnAzureADChannelObjectWebLink = FindColumn("AzureADChannelObjectWebLink", True)
            End If
            Return Me.columnAzureADChannelObjectWebLink
        End Get
    End Property

    ''' <summary>
    ''' Returns the cached Byte column as it is, with no lookup by name. It stays stale if the field
    ''' was never rebound for this table.
    ''' </summary>
    Public Overloads ReadOnly Property AzureADObjectTypeIDColumn() As CCCDataColumn
        Get
            Return Me.columnAzureADObjectTypeID
        End Get
    End Property

    ''' <summary>
    ''' Uses the same lookup-on-demand pattern as the web link column. The result is this table's
    ''' column whenever FindColumn can find it by name.
    ''' </summary>
    Public Overloads ReadOnly Property AzureADProcessingStatusColumn() As CCCDataColumn
        Get
            If (Me.columnAzureADProcessingStatus Is Nothing OrElse Me.columnAzureADProcessingStatus.Table IsNot Me) Then
                columnAzureADProcessingStatus = FindColumn("AzureADProcessingStatus", True)
            End If
            Return Me.columnAzureADProcessingStatus
        End Get
    End Property

    ''' <summary>
    ''' Direct return. This required Byte column and the string status column above form a pair, but
    ''' only the string one re-resolves itself.
    ''' </summary>
    Public Overloads ReadOnly Property AzureADProcessingStatusIDColumn() As CCCDataColumn
        Get
            Return Me.columnAzureADProcessingStatusID
        End Get
    End Property

    ''' <summary>
    ''' Unlike AzureADProcessingStatusColumn, this string status column is returned without
    ''' re-resolution, so it depends on InitClass or InitVars having set the field for this table.
    ''' </summary>
    Public Overloads ReadOnly Property AzureADSendingStatusColumn() As CCCDataColumn
        Get
            Return Me.columnAzureADSendingStatus
        End Get
    End Property

    ''' <summary>
    ''' Direct return of the Int32 status column. Its width differs from the Byte
    ''' ProcessingStatusID, so a value above 255 fits here but not there.
    ''' </summary>
    Public Overloads ReadOnly Property AzureADSendingStatusIDColumn() As CCCDataColumn
        Get
            Return Me.columnAzureADSendingStatusID
        End Get
    End Property

    ''' <summary>
    ''' Re-resolves by name like the other lazy getters. The column holds an optional Guid, and in
    ''' InitClass it is created with DBIsRequired set to False.
    ''' </summary>
    Public Overloads ReadOnly Property AzureADTeamsIDColumn() As CCCDataColumn
        Get
            If (Me.columnAzureADTeamsID Is Nothing OrElse Me.columnAzureADTeamsID.Table IsNot Me) Then
                columnAzureADTeamsID = FindColumn("AzureADTeamsID", True)
            End If
            Return Me.columnAzureADTeamsID
        End Get
    End Property

    ''' <summary>
    ''' Direct return of the required Guid column. Its field is relied on to be set, because there
    ''' is no fallback lookup.
    ''' </summary>
    Public Overloads ReadOnly Property AzureADTeamsObjectIDColumn() As CCCDataColumn
        Get
            Return Me.columnAzureADTeamsObjectID
        End Get
    End Property

    ''' <summary>
    ''' Direct return. This string column is created without a MaxLength, so its accessor adds no
    ''' length-related behaviour.
    ''' </summary>
    Public Overloads ReadOnly Property ChannelObjectNameColumn() As CCCDataColumn
        Get
            Return Me.columnChannelObjectName
        End Get
    End Property

    ''' <summary>
    ''' Lazy lookup for the audit user column. Its 50-character limit set in InitClass is a property
    ''' of the column, so re-resolving keeps it.
    ''' </summary>
    Public Overloads ReadOnly Property CreatedByColumn() As CCCDataColumn
        Get
            If (Me.columnCreatedBy Is Nothing OrElse Me.columnCreatedBy.Table IsNot Me) Then
                columnCreatedBy = FindColumn("CreatedBy", True)
            End If
            Return Me.columnCreatedBy
        End Get
    End Property

    ''' <summary>
    ''' Lazy lookup for the creation timestamp column, which is an optional DateTime.
    ''' </summary>
    Public Overloads ReadOnly Property CreatedDateColumn() As CCCDataColumn
        Get
            If (Me.columnCreatedDate Is Nothing OrElse Me.columnCreatedDate.Table IsNot Me) Then
                columnCreatedDate = FindColumn("CreatedDate", True)
            End If
            Return Me.columnCreatedDate
        End Get
    End Property

    ''' <summary>
    ''' Lazy lookup for the optional DateTime column named DeletedOn. A row with DBNull here simply
    ''' has no value in this column.
    ''' </summary>
    Public Overloads ReadOnly Property DeletedOnColumn() As CCCDataColumn
        Get
            If (Me.columnDeletedOn Is Nothing OrElse Me.columnDeletedOn.Table IsNot Me) Then
                columnDeletedOn = FindColumn("DeletedOn", True)
            End If
            Return Me.columnDeletedOn
        End Get
    End Property

    ''' <summary>
    ''' Lazy lookup. ErrorMessage is created without a MaxLength, so any string length is accepted.
    ''' </summary>
    Public Overloads ReadOnly Property ErrorMessageColumn() As CCCDataColumn
        Get
            If (Me.columnErrorMessage Is Nothing OrElse Me.columnErrorMessage.Table IsNot Me) Then
                columnErrorMessage = FindColumn("ErrorMessage", True)
            End If
            Return Me.columnErrorMessage
        End Get
    End Property

    ''' <summary>
    ''' Lazy lookup for a 255-character string column that holds an external identifier as text
    ''' rather than as a Guid.
    ''' </summary>
    Public Overloads ReadOnly Property ExternalAzureADChannelObjectIDColumn() As CCCDataColumn
        Get
            If (Me.columnExternalAzureADChannelObjectID Is Nothing OrElse Me.columnExternalAzureADChannelObjectID.Table IsNot Me) Then
                columnExternalAzureADChannelObjectID = FindColumn("ExternalAzureADChannelObjectID", True)
            End If
            Return Me.columnExternalAzureADChannelObjectID
        End Get
    End Property

    ''' <summary>
    ''' Lazy lookup. This external identifier column is created with a larger limit of 4000
    ''' characters, unlike the 255 of its sibling columns.
    ''' </summary>
    Public Overloads ReadOnly Property ExternalAzureADTeamsIDColumn() As CCCDataColumn
        Get
            If (Me.columnExternalAzureADTeamsID Is Nothing OrElse Me.columnExternalAzureADTeamsID.Table IsNot Me) Then
                columnExternalAzureADTeamsID = FindColumn("ExternalAzureADTeamsID", True)
            End If
            Return Me.columnExternalAzureADTeamsID
        End Get
    End Property

    ''' <summary>
    ''' Lazy lookup for the third external identifier string, which is limited to 255 characters.
    ''' </summary>
    Public Overloads ReadOnly Property ExternalAzureADTeamsObjectIDColumn() As CCCDataColumn
        Get
            If (Me.columnExternalAzureADTeamsObjectID Is Nothing OrElse Me.columnExternalAzureADTeamsObjectID.Table IsNot Me) Then
                columnExternalAzureADTeamsObjectID = FindColumn("ExternalAzureADTeamsObjectID", True)
            End If
            Return Me.columnExternalAzureADTeamsObjectID
        End Get
    End Property

    ''' <summary>
    ''' Lazy lookup for the audit user who last changed the row, limited to 50 characters like
    ''' CreatedBy.
    ''' </summary>
    Public Overloads ReadOnly Property LastModifiedByColumn() As CCCDataColumn
        Get
            If (Me.columnLastModifiedBy Is Nothing OrElse Me.columnLastModifiedBy.Table IsNot Me) Then
                columnLastModifiedBy = FindColumn("LastModifiedBy", True)
            End If
            Return Me.columnLastModifiedBy
        End Get
    End Property

    ''' <summary>
    ''' Lazy lookup for the optional last-change timestamp.
    ''' </summary>
    Public Overloads ReadOnly Property LastModifiedDateColumn() As CCCDataColumn
        Get
            If (Me.columnLastModifiedDate Is Nothing OrElse Me.columnLastModifiedDate.Table IsNot Me) Then
                columnLastModifiedDate = FindColumn("LastModifiedDate", True)
            End If
            Return Me.columnLastModifiedDate
        End Get
    End Property

    ''' <summary>
    ''' Direct return. This required Guid column is not part of the table's primary key, which is
    ''' AzureADChannelObjectID alone, so two rows may share a value here.
    ''' </summary>
    Public Overloads ReadOnly Property ObjectRowPrimaryKeyValueColumn() As CCCDataColumn
        Get
            Return Me.columnObjectRowPrimaryKeyValue
        End Get
    End Property

    ''' <summary>
    ''' Lazy lookup for the optional DateTime column named SentDate.
    ''' </summary>
    Public Overloads ReadOnly Property SentDateColumn() As CCCDataColumn
        Get
            If (Me.columnSentDate Is Nothing OrElse Me.columnSentDate.Table IsNot Me) Then
                columnSentDate = FindColumn("SentDate", True)
            End If
            Return Me.columnSentDate
        End Get
    End Property

    ''' <summary>
    ''' Direct return for a string column created without a length limit.
    ''' </summary>
    Public Overloads ReadOnly Property TeamsObjectNameColumn() As CCCDataColumn
        Get
            Return Me.columnTeamsObjectName
        End Get
    End Property

    ''' <summary>
    ''' Rebinds every column field to the column of the same name in this table and restamps its
    ''' GUID, ColumnType and DBIsRequired. MaxLength, AllowDBNull and the data type are not touched,
    ''' because they live on the column objects being looked up. The step is guarded, so calling it
    ''' repeatedly on a consistent table is cheap and has no effect.
    ''' </summary>
    Public Overrides Sub InitVars()
        ' Only the key column field is tested, and it stands in for all the others: when InitClass
        ' has just run, it belongs to Me and the whole block is skipped. The block runs only when
        ' that field refers to another table's column. The field must not be Nothing at this
        ' point, or reading .Table fails.
        If (Me.columnAzureADChannelObjectID.Table IsNot Me) Then
            ' The name-based indexer of Columns yields Nothing for an unknown name. CType then
            ' keeps Nothing, which is why each assignment below is guarded before the column's
            ' properties are set.
            Me.columnAzureADChannelObjectID = CType(Columns("AzureADChannelObjectID"), CCCDataColumn)
            If (columnAzureADChannelObjectID IsNot Nothing) Then
                With columnAzureADChannelObjectID
                    ' This GUID must match the one passed for the same column in InitClass. If
                    ' only one copy changes, the column carries a different DataSourceColumnID
                    ' depending on which path set it.
                    .DataSourceColumnID = New System.Guid("2723d9e6-15e7-4730-8ceb-8f995b461950")
                    .ColumnType = ColumnType.DBColumn
                    ' Only DBIsRequired is restamped here, not AllowDBNull. The ADO.NET null rule
                    ' on this key column comes from the column object itself.
                    .DBIsRequired = True
                End With
            End If
            Me.columnAzureADChannelObjectWebLink = CType(Columns("AzureADChannelObjectWebLink"), CCCDataColumn)
            If (columnAzureADChannelObjectWebLink IsNot Nothing) Then
                With columnAzureADChannelObjectWebLink
                    .DataSourceColumnID = New System.Guid("226b1849-8400-4ac0-a1a3-f5af03e92b91")
                    .ColumnType = ColumnType.DBColumn
                    .DBIsRequired = False
                End With
            End If
            ' AzureADObjectTypeID is marked required here in the same way as in InitClass. Keep
            ' both lists of flags identical for every column.
            Me.columnAzureADObjectTypeID = CType(Columns("AzureADObjectTypeID"), CCCDataColumn)
            If (columnAzureADObjectTypeID IsNot Nothing) Then
                With columnAzureADObjectTypeID
                    .DataSourceColumnID = New System.Guid("61601f83-9f0f-438b-8cf0-54947c15f6ff")
                    .ColumnType = ColumnType.DBColumn
                    .DBIsRequired = True
                End With
            End If
            Me.columnAzureADProcessingStatus = CType(Columns("AzureADProcessingStatus"), CCCDataColumn)
            If (columnAzureADProcessingStatus IsNot Nothing) Then
                With columnAzureADProcessingStatus
                    .DataSourceColumnID = New System.Guid("19b2697f-9226-4d88-8040-2a1d0c49c989")
                    .ColumnType = ColumnType.DBColumn
                    .DBIsRequired = False
                End With
            End If
            ' Required flag restamped for the Byte processing status ID. The optional text status
            ' above it is restamped as not required.
            Me.columnAzureADProcessingStatusID = CType(Columns("AzureADProcessingStatusID"), CCCDataColumn)
            If (columnAzureADProcessingStatusID IsNot Nothing) Then
                With columnAzureADProcessingStatusID
                    .DataSourceColumnID = New System.Guid("8d56d114-5f12-4e8a-b11e-507330a89335")
                    .ColumnType = ColumnType.DBColumn
                    .DBIsRequired = True
                End With
            End If
            Me.columnAzureADSendingStatus = CType(Columns("AzureADSendingStatus"), CCCDataColumn)
            If (columnAzureADSendingStatus IsNot Nothing) Then
                With columnAzureADSendingStatus
                    .DataSourceColumnID = New System.Guid("1aa14806-2cc1-4d5b-b4f8-f2d5b97cbb0b")
                    .ColumnType = ColumnType.DBColumn
                    .DBIsRequired = False
                End With
            End If
            ' Required flag for the Int32 sending status ID, mirroring InitClass.
            Me.columnAzureADSendingStatusID = CType(Columns("AzureADSendingStatusID"), CCCDataColumn)
            If (columnAzureADSendingStatusID IsNot Nothing) Then
                With columnAzureADSendingStatusID
                    .DataSourceColumnID = New System.Guid("434cee3e-7c17-423c-b63f-e4ec69297b36")
                    .ColumnType = ColumnType.DBColumn
                    .DBIsRequired = True
                End With
            End If
            Me.columnAzureADTeamsID = CType(Columns("AzureADTeamsID"), CCCDataColumn)
            If (columnAzureADTeamsID IsNot Nothing) Then
                With columnAzureADTeamsID
                    .DataSourceColumnID = New System.Guid("1f85aa8c-23aa-4977-aa3c-d289b493cf26")
                    .ColumnType = ColumnType.DBColumn
                    .DBIsRequired = False
                End With
            End If
            ' AzureADTeamsObjectID is required, whereas AzureADTeamsID above it is optional. The
            ' same split appears in InitClass.
            Me.columnAzureADTeamsObjectID = CType(Columns("AzureADTeamsObjectID"), CCCDataColumn)
            If (columnAzureADTeamsObjectID IsNot Nothing) Then
                With columnAzureADTeamsObjectID
                    .DataSourceColumnID = New System.Guid("3a469c19-cc51-4584-84bd-e9568337820c")
                    .ColumnType = ColumnType.DBColumn
                    .DBIsRequired = True
                End With
            End If
            Me.columnChannelObjectName = CType(Columns("ChannelObjectName"), CCCDataColumn)
            If (columnChannelObjectName IsNot Nothing) Then
                With columnChannelObjectName
                    .DataSourceColumnID = New System.Guid("80f53d28-3eb3-41f2-b20e-4f7e984ae116")
                    .ColumnType = ColumnType.DBColumn
                    .DBIsRequired = False
                End With
            End If
            Me.columnCreatedBy = CType(Columns("CreatedBy"), CCCDataColumn)
            If (columnCreatedBy IsNot Nothing) Then
                With columnCreatedBy
                    .DataSourceColumnID = New System.Guid("989550ce-9544-4cc6-a9e4-688b01b000e0")
                    .ColumnType = ColumnType.DBColumn
                    .DBIsRequired = False
                End With
            End If
            Me.columnCreatedDate = CType(Columns("CreatedDate"), CCCDataColumn)
            If (columnCreatedDate IsNot Nothing) Then
                With columnCreatedDate
                    .DataSourceColumnID = New System.Guid("d377cc33-88b2-46a4-baa0-a0a25e7bc7cd")
                    .ColumnType = ColumnType.DBColumn
                    .DBIsRequired = False
                End With
            End If
            Me.columnDeletedOn = CType(Columns("DeletedOn"), CCCDataColumn)
            If (columnDeletedOn IsNot Nothing) Then
                With columnDeletedOn
                    .DataSourceColumnID = New System.Guid("73da0d0e-9fdf-4e6f-ad40-38060f0fc69b")
                    .ColumnType = ColumnType.DBColumn
                    .DBIsRequired = False
                End With
            End If
            Me.columnErrorMessage = CType(Columns("ErrorMessage"), CCCDataColumn)
            If (columnErrorMessage IsNot Nothing) Then
                With columnErrorMessage
                    .DataSourceColumnID = New System.Guid("af26f6a5-a90e-4395-8066-0450c4513dbf")
                    .ColumnType = ColumnType.DBColumn
                    .DBIsRequired = False
                End With
            End If
            Me.columnExternalAzureADChannelObjectID = CType(Columns("ExternalAzureADChannelObjectID"), CCCDataColumn)
            If (columnExternalAzureADChannelObjectID IsNot Nothing) Then
                With columnExternalAzureADChannelObjectID
                    .DataSourceColumnID = New System.Guid("dc297a2b-21db-4637-8179-59e29b40594e")
                    .ColumnType = ColumnType.DBColumn
                    .DBIsRequired = False
                End With
            End If
            Me.columnExternalAzureADTeamsID = CType(Columns("ExternalAzureADTeamsID"), CCCDataColumn)
            If (columnExternalAzureADTeamsID IsNot Nothing) Then
                With columnExternalAzureADTeamsID
                    .DataSourceColumnID = New System.Guid("64fb2cf4-5b64-431b-a7ec-71f3480cfaaa")
                    .ColumnType = ColumnType.DBColumn
                    .DBIsRequired = False
                End With
            End If
            Me.columnExternalAzureADTeamsObjectID = CType(Columns("ExternalAzureADTeamsObjectID"), CCCDataColumn)
            If (columnExternalAzureADTeamsObjectID IsNot Nothing) Then
                With columnExternalAzureADTeamsObjectID
                    .DataSourceColumnID = New System.Guid("e196853c-1109-46a0-979a-e6de2a66b63a")
                    .ColumnType = ColumnType.DBColumn
                    .DBIsRequired = False
                End With
            End If
            Me.columnLastModifiedBy = CType(Columns("LastModifiedBy"), CCCDataColumn)
            If (columnLastModifiedBy IsNot Nothing) Then
                With columnLastModifiedBy
                    .DataSourceColumnID = New System.Guid("b28eeff1-6ecc-4f39-bf17-0db26e5781d8")
                    .ColumnType = ColumnType.DBColumn
                    .DBIsRequired = False
                End With
            End If
            Me.columnLastModifiedDate = CType(Columns("LastModifiedDate"), CCCDataColumn)
            If (columnLastModifiedDate IsNot Nothing) Then
                With columnLastModifiedDate
                    .DataSourceColumnID = New System.Guid("55f3376f-8557-42bb-856e-16c2078b0b6b")
                    .ColumnType = ColumnType.DBColumn
                    .DBIsRequired = False
                End With
            End If
            ' ObjectRowPrimaryKeyValue is restamped as required even though it is not part of the
            ' table's primary key.
            Me.columnObjectRowPrimaryKeyValue = CType(Columns("ObjectRowPrimaryKeyValue"), CCCDataColumn)
            If (columnObjectRowPrimaryKeyValue IsNot Nothing) Then
                With columnObjectRowPrimaryKeyValue
                    .DataSourceColumnID = New System.Guid("1c813fc0-780c-4817-a330-2fc0a6e44da7")
                    .ColumnType = ColumnType.DBColumn
                    .DBIsRequired = True
                End With
            End If
            Me.columnSentDate = CType(Columns("SentDate"), CCCDataColumn)
            If (columnSentDate IsNot Nothing) Then
                With columnSentDate
                    .DataSourceColumnID = New System.Guid("bb034426-daa2-4cd3-9dff-e529ddc4276e")
                    .ColumnType = ColumnType.DBColumn
                    .DBIsRequired = False
                End With
            End If
            ' Last column restamped. Any column added to the class needs a matching block here as
            ' well as in InitClass, or its field will not be rebound on the rebind path.
            Me.columnTeamsObjectName = CType(Columns("TeamsObjectName"), CCCDataColumn)
            If (columnTeamsObjectName IsNot Nothing) Then
                With columnTeamsObjectName
                    .DataSourceColumnID = New System.Guid("af45bbe7-0921-48e2-936d-b2a976ccfd0f")
                    .ColumnType = ColumnType.DBColumn
                    .DBIsRequired = False
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the schema once, from the constructor. For each column it first asks FindColumn; only
    ''' when that returns Nothing does it create, add and configure the column. The primary key
    ''' constraint follows the columns it refers to, and InitVars comes last.
    ''' </summary>
    Private Sub InitClass()
        ' Set before any column is looked up or added, so every FindColumn call below runs with
        ' the flag already on.
        CanRemoveColumnsNotNeeded = True
        ' A column found here is kept as it is: none of the type, GUID, flags or MaxLength in the
        ' block below are applied to it.
        Me.columnAzureADChannelObjectID = FindColumn("AzureADChannelObjectID", False)
        If (Me.columnAzureADChannelObjectID Is Nothing) Then
            ' The arguments are the name, the .NET type, Nothing, XML element mapping (WriteXml
            ' emits the value as a child element) and the column's fixed GUID, which must equal
            ' the one used in InitVars.
            Me.columnAzureADChannelObjectID = New CCCDataColumn("AzureADChannelObjectID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("2723d9e6-15e7-4730-8ceb-8f995b461950"))
            Columns.Add(Me.columnAzureADChannelObjectID)
            columnAzureADChannelObjectID.ColumnType = ColumnType.DBColumn
            columnAzureADChannelObjectID.DBIsRequired = True
            ' The key column is the only one that refuses DBNull at the ADO.NET level, so
            ' assigning DBNull raises NoNullAllowedException. Other DBIsRequired columns still
            ' accept DBNull in the table.
            columnAzureADChannelObjectID.AllowDBNull = False
        End If
        Me.columnAzureADChannelObjectWebLink = FindColumn("AzureADChannelObjectWebLink", False)
        If (Me.columnAzureADChannelObjectWebLink Is Nothing) Then
            Me.columnAzureADChannelObjectWebLink = New CCCDataColumn("AzureADChannelObjectWebLink", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("226b1849-8400-4ac0-a1a3-f5af03e92b91"))
            Columns.Add(Me.columnAzureADChannelObjectWebLink)
            columnAzureADChannelObjectWebLink.ColumnType = ColumnType.DBColumn
            columnAzureADChannelObjectWebLink.DBIsRequired = False
            ' ADO.NET checks MaxLength on string columns, so a 501-character link is rejected
            ' while 500 characters are accepted.
            columnAzureADChannelObjectWebLink.MaxLength = 500
        End If
        Me.columnAzureADObjectTypeID = FindColumn("AzureADObjectTypeID", False)
        If (Me.columnAzureADObjectTypeID Is Nothing) Then
            ' Byte limits the stored value to 0–255, so a type ID of 256 cannot be stored in this
            ' column.
            Me.columnAzureADObjectTypeID = New CCCDataColumn("AzureADObjectTypeID", GetType(System.Byte), Nothing, System.Data.MappingType.Element, New System.Guid("61601f83-9f0f-438b-8cf0-54947c15f6ff"))
            Columns.Add(Me.columnAzureADObjectTypeID)
            columnAzureADObjectTypeID.ColumnType = ColumnType.DBColumn
            columnAzureADObjectTypeID.DBIsRequired = True
        End If
        Me.columnAzureADProcessingStatus = FindColumn("AzureADProcessingStatus", False)
        If (Me.columnAzureADProcessingStatus Is Nothing) Then
            Me.columnAzureADProcessingStatus = New CCCDataColumn("AzureADProcessingStatus", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("19b2697f-9226-4d88-8040-2a1d0c49c989"))
            Columns.Add(Me.columnAzureADProcessingStatus)
            columnAzureADProcessingStatus.ColumnType = ColumnType.DBColumn
            columnAzureADProcessingStatus.DBIsRequired = False
            ' Status text is capped at 50 characters. Changing the limit here changes what rows
            ' can hold.
            columnAzureADProcessingStatus.MaxLength = 50
        End If
        Me.columnAzureADProcessingStatusID = FindColumn("AzureADProcessingStatusID", False)
        If (Me.columnAzureADProcessingStatusID Is Nothing) Then
            Me.columnAzureADProcessingStatusID = New CCCDataColumn("AzureADProcessingStatusID", GetType(System.Byte), Nothing, System.Data.MappingType.Element, New System.Guid("8d56d114-5f12-4e8a-b11e-507330a89335"))
            Columns.Add(Me.columnAzureADProcessingStatusID)
            columnAzureADProcessingStatusID.ColumnType = ColumnType.DBColumn
            columnAzureADProcessingStatusID.DBIsRequired = True
        End If
        Me.columnAzureADSendingStatus = FindColumn("AzureADSendingStatus", False)
        If (Me.columnAzureADSendingStatus Is Nothing) Then
            Me.columnAzureADSendingStatus = New CCCDataColumn("AzureADSendingStatus", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("1aa14806-2cc1-4d5b-b4f8-f2d5b97cbb0b"))
            Columns.Add(Me.columnAzureADSendingStatus)
            columnAzureADSendingStatus.ColumnType = ColumnType.DBColumn
            columnAzureADSendingStatus.DBIsRequired = False
            columnAzureADSendingStatus.MaxLength = 50
        End If
        Me.columnAzureADSendingStatusID = FindColumn("AzureADSendingStatusID", False)
        If (Me.columnAzureADSendingStatusID Is Nothing) Then
            ' This status ID is Int32, while the processing status ID above is Byte. Code that
            ' moves values between them must respect the Byte range of 0–255.
            Me.columnAzureADSendingStatusID = New CCCDataColumn("AzureADSendingStatusID", GetType(System.Int32), Nothing, System.Data.MappingType.Element, New System.Guid("434cee3e-7c17-423c-b63f-e4ec69297b36"))
            Columns.Add(Me.columnAzureADSendingStatusID)
            columnAzureADSendingStatusID.ColumnType = ColumnType.DBColumn
            columnAzureADSendingStatusID.DBIsRequired = True
        End If
        Me.columnAzureADTeamsID = FindColumn("AzureADTeamsID", False)
        If (Me.columnAzureADTeamsID Is Nothing) Then
            ' Optional Guid column. Rows may leave it as DBNull.
            Me.columnAzureADTeamsID = New CCCDataColumn("AzureADTeamsID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("1f85aa8c-23aa-4977-aa3c-d289b493cf26"))
            Columns.Add(Me.columnAzureADTeamsID)
            columnAzureADTeamsID.ColumnType = ColumnType.DBColumn
            columnAzureADTeamsID.DBIsRequired = False
        End If
        Me.columnAzureADTeamsObjectID = FindColumn("AzureADTeamsObjectID", False)
        If (Me.columnAzureADTeamsObjectID Is Nothing) Then
            Me.columnAzureADTeamsObjectID = New CCCDataColumn("AzureADTeamsObjectID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("3a469c19-cc51-4584-84bd-e9568337820c"))
            Columns.Add(Me.columnAzureADTeamsObjectID)
            columnAzureADTeamsObjectID.ColumnType = ColumnType.DBColumn
            columnAzureADTeamsObjectID.DBIsRequired = True
        End If
        Me.columnChannelObjectName = FindColumn("ChannelObjectName", False)
        If (Me.columnChannelObjectName Is Nothing) Then
            ' No MaxLength is set, so the ADO.NET default of -1 applies and the length is
            ' unlimited.
            Me.columnChannelObjectName = New CCCDataColumn("ChannelObjectName", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("80f53d28-3eb3-41f2-b20e-4f7e984ae116"))
            Columns.Add(Me.columnChannelObjectName)
            columnChannelObjectName.ColumnType = ColumnType.DBColumn
            columnChannelObjectName.DBIsRequired = False
        End If
        Me.columnCreatedBy = FindColumn("CreatedBy", False)
        If (Me.columnCreatedBy Is Nothing) Then
            Me.columnCreatedBy = New CCCDataColumn("CreatedBy", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("989550ce-9544-4cc6-a9e4-688b01b000e0"))
            Columns.Add(Me.columnCreatedBy)
            columnCreatedBy.ColumnType = ColumnType.DBColumn
            columnCreatedBy.DBIsRequired = False
            columnCreatedBy.MaxLength = 50
        End If
        Me.columnCreatedDate = FindColumn("CreatedDate", False)
        If (Me.columnCreatedDate Is Nothing) Then
            ' Optional DateTime column. A row that never sets it holds DBNull.
            Me.columnCreatedDate = New CCCDataColumn("CreatedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("d377cc33-88b2-46a4-baa0-a0a25e7bc7cd"))
            Columns.Add(Me.columnCreatedDate)
            columnCreatedDate.ColumnType = ColumnType.DBColumn
            columnCreatedDate.DBIsRequired = False
        End If
        Me.columnDeletedOn = FindColumn("DeletedOn", False)
        If (Me.columnDeletedOn Is Nothing) Then
            Me.columnDeletedOn = New CCCDataColumn("DeletedOn", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("73da0d0e-9fdf-4e6f-ad40-38060f0fc69b"))
            Columns.Add(Me.columnDeletedOn)
            columnDeletedOn.ColumnType = ColumnType.DBColumn
            columnDeletedOn.DBIsRequired = False
        End If
        Me.columnErrorMessage = FindColumn("ErrorMessage", False)
        If (Me.columnErrorMessage Is Nothing) Then
            Me.columnErrorMessage = New CCCDataColumn("ErrorMessage", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("af26f6a5-a90e-4395-8066-0450c4513dbf"))
            Columns.Add(Me.columnErrorMessage)
            columnErrorMessage.ColumnType = ColumnType.DBColumn
            columnErrorMessage.DBIsRequired = False
        End If
        Me.columnExternalAzureADChannelObjectID = FindColumn("ExternalAzureADChannelObjectID", False)
        If (Me.columnExternalAzureADChannelObjectID Is Nothing) Then
            Me.columnExternalAzureADChannelObjectID = New CCCDataColumn("ExternalAzureADChannelObjectID", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("dc297a2b-21db-4637-8179-59e29b40594e"))
            Columns.Add(Me.columnExternalAzureADChannelObjectID)
            columnExternalAzureADChannelObjectID.ColumnType = ColumnType.DBColumn
            columnExternalAzureADChannelObjectID.DBIsRequired = False
            ' 255-character cap on this external identifier string.
            columnExternalAzureADChannelObjectID.MaxLength = 255
        End If
        Me.columnExternalAzureADTeamsID = FindColumn("ExternalAzureADTeamsID", False)
        If (Me.columnExternalAzureADTeamsID Is Nothing) Then
            Me.columnExternalAzureADTeamsID = New CCCDataColumn("ExternalAzureADTeamsID", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("64fb2cf4-5b64-431b-a7ec-71f3480cfaaa"))
            Columns.Add(Me.columnExternalAzureADTeamsID)
            columnExternalAzureADTeamsID.ColumnType = ColumnType.DBColumn
            columnExternalAzureADTeamsID.DBIsRequired = False
            ' This external identifier allows up to 4000 characters, which is far more than its
            ' 255-character siblings.
            columnExternalAzureADTeamsID.MaxLength = 4000
        End If
        Me.columnExternalAzureADTeamsObjectID = FindColumn("ExternalAzureADTeamsObjectID", False)
        If (Me.columnExternalAzureADTeamsObjectID Is Nothing) Then
            Me.columnExternalAzureADTeamsObjectID = New CCCDataColumn("ExternalAzureADTeamsObjectID", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("e196853c-1109-46a0-979a-e6de2a66b63a"))
            Columns.Add(Me.columnExternalAzureADTeamsObjectID)
            columnExternalAzureADTeamsObjectID.ColumnType = ColumnType.DBColumn
            columnExternalAzureADTeamsObjectID.DBIsRequired = False
            columnExternalAzureADTeamsObjectID.MaxLength = 255
        End If
        Me.columnLastModifiedBy = FindColumn("LastModifiedBy", False)
        If (Me.columnLastModifiedBy Is Nothing) Then
            Me.columnLastModifiedBy = New CCCDataColumn("LastModifiedBy", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("b28eeff1-6ecc-4f39-bf17-0db26e5781d8"))
            Columns.Add(Me.columnLastModifiedBy)
            columnLastModifiedBy.ColumnType = ColumnType.DBColumn
            columnLastModifiedBy.DBIsRequired = False
            columnLastModifiedBy.MaxLength = 50
        End If
        Me.columnLastModifiedDate = FindColumn("LastModifiedDate", False)
        If (Me.columnLastModifiedDate Is Nothing) Then
            Me.columnLastModifiedDate = New CCCDataColumn("LastModifiedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("55f3376f-8557-42bb-856e-16c2078b0b6b"))
            Columns.Add(Me.columnLastModifiedDate)
            columnLastModifiedDate.ColumnType = ColumnType.DBColumn
            columnLastModifiedDate.DBIsRequired = False
        End If
        Me.columnObjectRowPrimaryKeyValue = FindColumn("ObjectRowPrimaryKeyValue", False)
        If (Me.columnObjectRowPrimaryKeyValue Is Nothing) Then
            ' Required Guid column that is kept separate from the table key. It is not covered by
            ' any unique constraint, so duplicate values are allowed.
            Me.columnObjectRowPrimaryKeyValue = New CCCDataColumn("ObjectRowPrimaryKeyValue", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("1c813fc0-780c-4817-a330-2fc0a6e44da7"))
            Columns.Add(Me.columnObjectRowPrimaryKeyValue)
            columnObjectRowPrimaryKeyValue.ColumnType = ColumnType.DBColumn
            columnObjectRowPrimaryKeyValue.DBIsRequired = True
        End If
        Me.columnSentDate = FindColumn("SentDate", False)
        If (Me.columnSentDate Is Nothing) Then
            Me.columnSentDate = New CCCDataColumn("SentDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("bb034426-daa2-4cd3-9dff-e529ddc4276e"))
            Columns.Add(Me.columnSentDate)
            columnSentDate.ColumnType = ColumnType.DBColumn
            columnSentDate.DBIsRequired = False
        End If
        Me.columnTeamsObjectName = FindColumn("TeamsObjectName", False)
        If (Me.columnTeamsObjectName Is Nothing) Then
            Me.columnTeamsObjectName = New CCCDataColumn("TeamsObjectName", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("af45bbe7-0921-48e2-936d-b2a976ccfd0f"))
            Columns.Add(Me.columnTeamsObjectName)
            columnTeamsObjectName.ColumnType = ColumnType.DBColumn
            ' Last column created. A new column needs a block here, a field, a property and a
            ' block in InitVars.
            columnTeamsObjectName.DBIsRequired = False
        End If

        ' Declares AzureADChannelObjectID as unique and as the primary key, which Rows.Find needs.
        ' Adding a second row with an existing key GUID raises ConstraintException. The column
        ' must exist before this line, so the constraint cannot move above the column blocks.
        Constraints.Add(New System.Data.UniqueConstraint("PK_CCC_AzureADChannel_Object", New System.Data.DataColumn() {Me.columnAzureADChannelObjectID}, True))

        ' Called last so that any rebind it performs sees the complete column set. On a fresh
        ' build, the key field already belongs to this table, so InitVars does nothing.
        InitVars()
    End Sub

    ''' <summary>
    ''' ADO.NET calls this whenever it builds a row for the table, so every row here is a
    ''' CCC_AzureADChannel_ObjectRow, which is what allows the CType in
    ''' FindByAzureADChannelObjectID.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
        Return New CCC_AzureADChannel_ObjectRow(builder)
    End Function

    ''' <summary>
    ''' Looks the row up through the primary key index that InitClass declared, passing the GUID as
    ''' a one-element key array. It returns the typed row when one matches and Nothing when no row
    ''' has that GUID.
    ''' </summary>
    Public Function FindByAzureADChannelObjectID(ByVal AzureADChannelObjectID As System.Guid) As CCC_AzureADChannel_ObjectRow
        Return CType(Me.Rows.Find(New Object() {AzureADChannelObjectID}), CCC_AzureADChannel_ObjectRow)
    End Function

    ''' <summary>
    ''' Shared GUID identifying the link from this table to CCC_AzureADTeams_Object. A new Guid is
    ''' built on each call, but always from the same literal.
    ''' </summary>
    Public Shared ReadOnly Property LinkCCC_AzureADChannel_ObjectToCCC_AzureADTeams_Object() As System.Guid
        Get
            Return New System.Guid("bd3d4996-99a6-4d58-9a63-b3de6b4f7fac")
        End Get
    End Property

    ''' <summary>
    ''' Shared GUID identifying the link from this table to CCC_AzureADObjects. It is stable across
    ''' instances and calls.
    ''' </summary>
    Public Shared ReadOnly Property LinkCCC_AzureADChannel_ObjectToCCC_AzureADObjects() As System.Guid
        Get
            Return New System.Guid("cf383106-160e-4485-979e-47a680824af6")
        End Get
    End Property

End Class
#End If
