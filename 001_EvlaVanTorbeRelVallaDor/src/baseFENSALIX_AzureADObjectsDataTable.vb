' Builds and describes the FENSALIX_AzureADObjects table. The constructor names the table and
' calls InitClass, which reuses or creates each of the eleven columns and adds the primary key
' constraint. InitClass then calls InitVars to bind the typed column fields. The column properties
' hand those fields out, and three of them look the column up again by name when their field is
' empty or points at another table. FindByAzureADObjectsID depends on the primary key set in
' InitClass, and the shared Link properties return fixed Guids, one per link named in each
' property.
Option Strict On
Option Explicit On


''' <summary>
''' Base table for FENSALIX_AzureADObjects, with eleven columns and AzureADObjectsID as primary key.
''' Column metadata is written in two places: InitClass sets it for new columns, and InitVars sets
''' it when the fields are bound again. The DataSourceColumnID Guids and DBIsRequired flags must
''' match in both.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class baseFENSALIX_AzureADObjectsDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_AzureADObjectsRow, EvlaVan.TorbeRel.VallaDor.DataAccess.FENSALIXDataTableAdapter)

    ''' <summary>
    ''' Each field holds this table's column object once InitClass has run; most getters below
    ''' return the field with no check.
    ''' </summary>
    Private columnAzureADDataSourceID As FENSALIXDataColumn
    Private columnAzureADDataSourceObjectID As FENSALIXDataColumn
    Private columnAzureADObjectsID As FENSALIXDataColumn
    Private columnAzureADObjectTypeID As FENSALIXDataColumn
    Private columnAzureADProcessingStatusID As FENSALIXDataColumn
    Private columnDataSourceID As FENSALIXDataColumn
    Private columnObjectName As FENSALIXDataColumn
    Private columnObjectRowPrimaryKeyValue As FENSALIXDataColumn
    Private columnParentDataSourceID As FENSALIXDataColumn
    Private columnParentRowPrimaryKeyValue As FENSALIXDataColumn
    Private columnRowPrimaryKeyValue As FENSALIXDataColumn

    ''' <summary>
    ''' Only forwards to the base handler, so column change events go through the same base
    ''' processing as in any other typed table; added logic should keep this call.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    
    ''' <summary>
    ''' The base constructor receives the table name first, and only then does InitClass add columns
    ''' to that named table.
    ''' </summary>
    Friend Sub New()
        MyBase.New("FENSALIX_AzureADObjects")
        Me.InitClass()
    End Sub


    ''' <summary>
    ''' Returns the same Guid on every read, though each call builds a new Guid from the string.
    ''' </summary>
    Public Overrides ReadOnly Property DataSourceID() As Guid
        Get
            Return New Guid("757ac50c-064f-4d3c-a8d2-9ce5e36bb5f9")
        End Get
    End Property


    ''' <summary>
    ''' Returned without the re-lookup the three lazy columns do, so after InitVars rebinds this is
    ''' whatever Columns held under that name, which may be Nothing.
    ''' </summary>
    Public ReadOnly Property AzureADDataSourceIDColumn() As FENSALIXDataColumn
        Get
            Return Me.columnAzureADDataSourceID
        End Get
    End Property

    Public ReadOnly Property AzureADDataSourceObjectIDColumn() As FENSALIXDataColumn
        Get
            ' Looks the column up again by name when the field is Nothing or its column belongs to
            ' another table, then stores the result so later reads skip the lookup.
            If (Object.ReferenceEquals(Me.columnAzureADDataSourceObjectID, Nothing)) OrElse (Object.ReferenceEquals(Me.columnAzureADDataSourceObjectID.Table, Me) = False) Then
                Me.columnAzureADDataSourceObjectID = Me.FindColumn("AzureADDataSourceObjectID", True)
            End If
            Return Me.columnAzureADDataSourceObjectID
        End Get
    End Property

    Public ReadOnly Property AzureADObjectsIDColumn() As FENSALIXDataColumn
        Get
            Return Me.columnAzureADObjectsID
        End Get
    End Property

    Public ReadOnly Property AzureADObjectTypeIDColumn() As FENSALIXDataColumn
        Get
            Return Me.columnAzureADObjectTypeID
        End Get
    End Property

    Public ReadOnly Property AzureADProcessingStatusIDColumn() As FENSALIXDataColumn
        Get
            Return Me.columnAzureADProcessingStatusID
        End Get
    End Property

    Public ReadOnly Property DataSourceIDColumn() As FENSALIXDataColumn
        Get
            Return Me.columnDataSourceID
        End Get
    End Property

    Public ReadOnly Property ObjectNameColumn() As FENSALIXDataColumn
        Get
            Return Me.columnObjectName
        End Get
    End Property

    Public ReadOnly Property ObjectRowPrimaryKeyValueColumn() As FENSALIXDataColumn
        Get
            Return Me.columnObjectRowPrimaryKeyValue
        End Get
    End Property

    Public ReadOnly Property ParentDataSourceIDColumn() As FENSALIXDataColumn
        Get
            ' Same re-lookup rule as AzureADDataSourceObjectIDColumn.
            If (Object.ReferenceEquals(Me.columnParentDataSourceID, Nothing)) OrElse (Object.ReferenceEquals(Me.columnParentDataSourceID.Table, Me) = False) Then
                Me.columnParentDataSourceID = Me.FindColumn("ParentDataSourceID", True)
            End If
            Return Me.columnParentDataSourceID
        End Get
    End Property

    Public ReadOnly Property ParentRowPrimaryKeyValueColumn() As FENSALIXDataColumn
        Get
            ' Same re-lookup rule; the three lazily resolved columns are all ones with
            ' DBIsRequired False, though ObjectName, also not required, is returned directly.
            If (Object.ReferenceEquals(Me.columnParentRowPrimaryKeyValue, Nothing)) OrElse (Object.ReferenceEquals(Me.columnParentRowPrimaryKeyValue.Table, Me) = False) Then
                Me.columnParentRowPrimaryKeyValue = Me.FindColumn("ParentRowPrimaryKeyValue", True)
            End If
            Return Me.columnParentRowPrimaryKeyValue
        End Get
    End Property

    Public ReadOnly Property RowPrimaryKeyValueColumn() As FENSALIXDataColumn
        Get
            Return Me.columnRowPrimaryKeyValue
        End Get
    End Property



    ''' <summary>
    ''' Rebinding depends only on the first field: if columnAzureADDataSourceID already belongs to
    ''' this table, none of the eleven fields is read again. That field must not be Nothing on
    ''' entry, since its Table is read before any check.
    ''' </summary>
    Public Overloads Overrides Sub InitVars()
        If (Object.ReferenceEquals(Me.columnAzureADDataSourceID.Table, Me) = False) Then
            ' Columns by name returns Nothing for a missing column, and the guard below then
            ' leaves the field Nothing; a column that is not a FENSALIXDataColumn makes the CType
            ' throw InvalidCastException.
            Me.columnAzureADDataSourceID = CType(Me.Columns("AzureADDataSourceID"), FENSALIXDataColumn)
            If (Not (Me.columnAzureADDataSourceID) Is Nothing) Then
                Me.columnAzureADDataSourceID.DataSourceColumnID = New Guid("7a83dfb8-be1b-453a-b1f1-3a9f6f623e88")
                ' All eleven columns get ColumnType value 1, here and in InitClass alike.
                Me.columnAzureADDataSourceID.ColumnType = CType(1, ColumnType)
                ' Only this metadata is restored on rebind; AllowDBNull and MaxLength, which
                ' InitClass sets on columns it creates, are not set again here.
                Me.columnAzureADDataSourceID.DBIsRequired = CType(True, Boolean?)
            End If
            Me.columnAzureADDataSourceObjectID = CType(Me.Columns("AzureADDataSourceObjectID"), FENSALIXDataColumn)
            If (Not (Me.columnAzureADDataSourceObjectID) Is Nothing) Then
                Me.columnAzureADDataSourceObjectID.DataSourceColumnID = New Guid("361963fa-2da1-4301-bda1-f9ff3cb1ea69")
                Me.columnAzureADDataSourceObjectID.ColumnType = CType(1, ColumnType)
                Me.columnAzureADDataSourceObjectID.DBIsRequired = CType(False, Boolean?)
            End If
            ' The primary key column, the one the unique constraint in InitClass is built on.
            Me.columnAzureADObjectsID = CType(Me.Columns("AzureADObjectsID"), FENSALIXDataColumn)
            If (Not (Me.columnAzureADObjectsID) Is Nothing) Then
                Me.columnAzureADObjectsID.DataSourceColumnID = New Guid("5e640320-b66b-4f95-95a3-c7f43e03cc00")
                Me.columnAzureADObjectsID.ColumnType = CType(1, ColumnType)
                Me.columnAzureADObjectsID.DBIsRequired = CType(True, Boolean?)
            End If
            Me.columnAzureADObjectTypeID = CType(Me.Columns("AzureADObjectTypeID"), FENSALIXDataColumn)
            If (Not (Me.columnAzureADObjectTypeID) Is Nothing) Then
                Me.columnAzureADObjectTypeID.DataSourceColumnID = New Guid("5bae8ad1-9a20-48ec-997a-780eeab953cc")
                Me.columnAzureADObjectTypeID.ColumnType = CType(1, ColumnType)
                Me.columnAzureADObjectTypeID.DBIsRequired = CType(True, Boolean?)
            End If
            Me.columnAzureADProcessingStatusID = CType(Me.Columns("AzureADProcessingStatusID"), FENSALIXDataColumn)
            If (Not (Me.columnAzureADProcessingStatusID) Is Nothing) Then
                Me.columnAzureADProcessingStatusID.DataSourceColumnID = New Guid("18e85cb3-478d-46b6-82b5-7e2a5a3d6a83")
                Me.columnAzureADProcessingStatusID.ColumnType = CType(1, ColumnType)
                Me.columnAzureADProcessingStatusID.DBIsRequired = CType(True, Boolean?)
            End If
            Me.columnDataSourceID = CType(Me.Columns("DataSourceID"), FENSALIXDataColumn)
            If (Not (Me.columnDataSourceID) Is Nothing) Then
                Me.columnDataSourceID.DataSourceColumnID = New Guid("f3b875a0-c173-41fb-8f3a-9d11f7a345be")
                Me.columnDataSourceID.ColumnType = CType(1, ColumnType)
                Me.columnDataSourceID.DBIsRequired = CType(True, Boolean?)
            End If
            Me.columnObjectName = CType(Me.Columns("ObjectName"), FENSALIXDataColumn)
            If (Not (Me.columnObjectName) Is Nothing) Then
                Me.columnObjectName.DataSourceColumnID = New Guid("2b567a25-d4b0-497e-8228-dcf46e8c8eda")
                Me.columnObjectName.ColumnType = CType(1, ColumnType)
                Me.columnObjectName.DBIsRequired = CType(False, Boolean?)
            End If
            Me.columnObjectRowPrimaryKeyValue = CType(Me.Columns("ObjectRowPrimaryKeyValue"), FENSALIXDataColumn)
            If (Not (Me.columnObjectRowPrimaryKeyValue) Is Nothing) Then
                Me.columnObjectRowPrimaryKeyValue.DataSourceColumnID = New Guid("816399f3-d3a8-4eaf-925d-ff466e92ac6d")
                Me.columnObjectRowPrimaryKeyValue.ColumnType = CType(1, ColumnType)
                Me.columnObjectRowPrimaryKeyValue.DBIsRequired = CType(True, Boolean?)
            End If
            Me.columnParentDataSourceID = CType(Me.Columns("ParentDataSourceID"), FENSALIXDataColumn)
            If (Not (Me.columnParentDataSourceID) Is Nothing) Then
                Me.columnParentDataSourceID.DataSourceColumnID = New Guid("1a91514b-1ca6-4e69-91bd-db48ccd27508")
                Me.columnParentDataSourceID.ColumnType = CType(1, ColumnType)
                Me.columnParentDataSourceID.DBIsRequired = CType(False, Boolean?)
            End If
            Me.columnParentRowPrimaryKeyValue = CType(Me.Columns("ParentRowPrimaryKeyValue"), FENSALIXDataColumn)
            If (Not (Me.columnParentRowPrimaryKeyValue) Is Nothing) Then
                Me.columnParentRowPrimaryKeyValue.DataSourceColumnID = New Guid("ce7ee730-daec-454a-b873-b28880109973")
                Me.columnParentRowPrimaryKeyValue.ColumnType = CType(1, ColumnType)
                Me.columnParentRowPrimaryKeyValue.DBIsRequired = CType(False, Boolean?)
            End If
            ' RowPrimaryKeyValue is a String column, while ObjectRowPrimaryKeyValue above is a
            ' Guid.
            Me.columnRowPrimaryKeyValue = CType(Me.Columns("RowPrimaryKeyValue"), FENSALIXDataColumn)
            If (Not (Me.columnRowPrimaryKeyValue) Is Nothing) Then
                Me.columnRowPrimaryKeyValue.DataSourceColumnID = New Guid("4604d887-30ce-48ff-8b5a-ea2bb288ad84")
                Me.columnRowPrimaryKeyValue.ColumnType = CType(1, ColumnType)
                Me.columnRowPrimaryKeyValue.DBIsRequired = CType(True, Boolean?)
            End If
        End If

    End Sub


    Private Sub InitClass()
        Me.CanRemoveColumnsNotNeeded = True
        ' FindColumn with False returns Nothing when no column of that name exists, and only then
        ' is a new column built. An existing column keeps its current type and settings, so the
        ' ColumnType, DBIsRequired, AllowDBNull and MaxLength lines in each block apply only to
        ' columns created here.
        Me.columnAzureADDataSourceID = Me.FindColumn("AzureADDataSourceID", False)
        If (Object.ReferenceEquals(Me.columnAzureADDataSourceID, Nothing)) Then
            ' Arguments are the name, the data type, no expression, MappingType.Element and the
            ' column's DataSourceColumnID Guid.
            Me.columnAzureADDataSourceID = New FENSALIXDataColumn("AzureADDataSourceID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("7a83dfb8-be1b-453a-b1f1-3a9f6f623e88"))
            ' Added before ColumnType and DBIsRequired are set, so the column already belongs to
            ' this table when its metadata is written.
            Me.Columns.Add(Me.columnAzureADDataSourceID)
            Me.columnAzureADDataSourceID.ColumnType = CType(1, ColumnType)
            Me.columnAzureADDataSourceID.DBIsRequired = CType(True, Boolean?)
        End If

        Me.columnAzureADDataSourceObjectID = Me.FindColumn("AzureADDataSourceObjectID", False)
        If (Object.ReferenceEquals(Me.columnAzureADDataSourceObjectID, Nothing)) Then
            Me.columnAzureADDataSourceObjectID = New FENSALIXDataColumn("AzureADDataSourceObjectID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("361963fa-2da1-4301-bda1-f9ff3cb1ea69"))
            Me.Columns.Add(Me.columnAzureADDataSourceObjectID)
            Me.columnAzureADDataSourceObjectID.ColumnType = CType(1, ColumnType)
            Me.columnAzureADDataSourceObjectID.DBIsRequired = CType(False, Boolean?)
        End If

        Me.columnAzureADObjectsID = Me.FindColumn("AzureADObjectsID", False)
        If (Object.ReferenceEquals(Me.columnAzureADObjectsID, Nothing)) Then
            Me.columnAzureADObjectsID = New FENSALIXDataColumn("AzureADObjectsID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("5e640320-b66b-4f95-95a3-c7f43e03cc00"))
            Me.Columns.Add(Me.columnAzureADObjectsID)
            Me.columnAzureADObjectsID.ColumnType = CType(1, ColumnType)
            Me.columnAzureADObjectsID.DBIsRequired = CType(True, Boolean?)
            ' Only the key column gets AllowDBNull False. Other columns keep the ADO.NET default
            ' of True even where DBIsRequired is True, DataSourceID for example, so the DataTable
            ' itself does not refuse a null there.
            Me.columnAzureADObjectsID.AllowDBNull = False
        End If

        Me.columnAzureADObjectTypeID = Me.FindColumn("AzureADObjectTypeID", False)
        If (Object.ReferenceEquals(Me.columnAzureADObjectTypeID, Nothing)) Then
            ' Stored as System.Byte, so values range from 0 to 255; AzureADProcessingStatusID
            ' below uses the same storage.
            Me.columnAzureADObjectTypeID = New FENSALIXDataColumn("AzureADObjectTypeID", GetType(System.Byte), Nothing, System.Data.MappingType.Element, New Guid("5bae8ad1-9a20-48ec-997a-780eeab953cc"))
            Me.Columns.Add(Me.columnAzureADObjectTypeID)
            Me.columnAzureADObjectTypeID.ColumnType = CType(1, ColumnType)
            Me.columnAzureADObjectTypeID.DBIsRequired = CType(True, Boolean?)
        End If

        Me.columnAzureADProcessingStatusID = Me.FindColumn("AzureADProcessingStatusID", False)
        If (Object.ReferenceEquals(Me.columnAzureADProcessingStatusID, Nothing)) Then
            Me.columnAzureADProcessingStatusID = New FENSALIXDataColumn("AzureADProcessingStatusID", GetType(System.Byte), Nothing, System.Data.MappingType.Element, New Guid("18e85cb3-478d-46b6-82b5-7e2a5a3d6a83"))
            Me.Columns.Add(Me.columnAzureADProcessingStatusID)
            Me.columnAzureADProcessingStatusID.ColumnType = CType(1, ColumnType)
            Me.columnAzureADProcessingStatusID.DBIsRequired = CType(True, Boolean?)
        End If

        Me.columnDataSourceID = Me.FindColumn("DataSourceID", False)
        If (Object.ReferenceEquals(Me.columnDataSourceID, Nothing)) Then
            Me.columnDataSourceID = New FENSALIXDataColumn("DataSourceID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("f3b875a0-c173-41fb-8f3a-9d11f7a345be"))
            Me.Columns.Add(Me.columnDataSourceID)
            Me.columnDataSourceID.ColumnType = CType(1, ColumnType)
            Me.columnDataSourceID.DBIsRequired = CType(True, Boolean?)
        End If

        Me.columnObjectName = Me.FindColumn("ObjectName", False)
        If (Object.ReferenceEquals(Me.columnObjectName, Nothing)) Then
            Me.columnObjectName = New FENSALIXDataColumn("ObjectName", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("2b567a25-d4b0-497e-8228-dcf46e8c8eda"))
            Me.Columns.Add(Me.columnObjectName)
            Me.columnObjectName.ColumnType = CType(1, ColumnType)
            Me.columnObjectName.DBIsRequired = CType(False, Boolean?)
        End If

        Me.columnObjectRowPrimaryKeyValue = Me.FindColumn("ObjectRowPrimaryKeyValue", False)
        If (Object.ReferenceEquals(Me.columnObjectRowPrimaryKeyValue, Nothing)) Then
            Me.columnObjectRowPrimaryKeyValue = New FENSALIXDataColumn("ObjectRowPrimaryKeyValue", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("816399f3-d3a8-4eaf-925d-ff466e92ac6d"))
            Me.Columns.Add(Me.columnObjectRowPrimaryKeyValue)
            Me.columnObjectRowPrimaryKeyValue.ColumnType = CType(1, ColumnType)
            Me.columnObjectRowPrimaryKeyValue.DBIsRequired = CType(True, Boolean?)
        End If

        Me.columnParentDataSourceID = Me.FindColumn("ParentDataSourceID", False)
        If (Object.ReferenceEquals(Me.columnParentDataSourceID, Nothing)) Then
            Me.columnParentDataSourceID = New FENSALIXDataColumn("ParentDataSourceID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("1a91514b-1ca6-4e69-91bd-db48ccd27508"))
            Me.Columns.Add(Me.columnParentDataSourceID)
            Me.columnParentDataSourceID.ColumnType = CType(1, ColumnType)
            Me.columnParentDataSourceID.DBIsRequired = CType(False, Boolean?)
        End If

        Me.columnParentRowPrimaryKeyValue = Me.FindColumn("ParentRowPrimaryKeyValue", False)
        If (Object.ReferenceEquals(Me.columnParentRowPrimaryKeyValue, Nothing)) Then
            ' String with MaxLength 100: ADO.NET refuses a value of 101 characters or more when it
            ' is assigned to a row. An existing column found above keeps its own length.
            Me.columnParentRowPrimaryKeyValue = New FENSALIXDataColumn("ParentRowPrimaryKeyValue", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("ce7ee730-daec-454a-b873-b28880109973"))
            Me.Columns.Add(Me.columnParentRowPrimaryKeyValue)
            Me.columnParentRowPrimaryKeyValue.ColumnType = CType(1, ColumnType)
            Me.columnParentRowPrimaryKeyValue.DBIsRequired = CType(False, Boolean?)
            Me.columnParentRowPrimaryKeyValue.MaxLength = 100
        End If

        Me.columnRowPrimaryKeyValue = Me.FindColumn("RowPrimaryKeyValue", False)
        If (Object.ReferenceEquals(Me.columnRowPrimaryKeyValue, Nothing)) Then
            Me.columnRowPrimaryKeyValue = New FENSALIXDataColumn("RowPrimaryKeyValue", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("4604d887-30ce-48ff-8b5a-ea2bb288ad84"))
            Me.Columns.Add(Me.columnRowPrimaryKeyValue)
            Me.columnRowPrimaryKeyValue.ColumnType = CType(1, ColumnType)
            Me.columnRowPrimaryKeyValue.DBIsRequired = CType(True, Boolean?)
            Me.columnRowPrimaryKeyValue.MaxLength = 100
        End If

        ' Added after every column exists because it refers to columnAzureADObjectsID. The True
        ' argument makes it the table's primary key, which Rows.Find in FindByAzureADObjectsID
        ' needs.
        Me.Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_AzureADObjects", New System.Data.DataColumn() {Me.columnAzureADObjectsID}, True))


        ' Runs last so the rebinding pass sees the finished column set; when
        ' columnAzureADDataSourceID was just added to this table, InitVars finds it bound and
        ' changes nothing.
        Me.InitVars()
    End Sub 

    ''' <summary>
    ''' ADO.NET calls this for every new row, so rows of this table are always
    ''' FENSALIX_AzureADObjectsRow, and the CType in FindByAzureADObjectsID cannot fail on type.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
        Return New FENSALIX_AzureADObjectsRow(builder)
    End Function

    Public Function FindByAzureADObjectsID(ByVal AzureADObjectsID As Guid) As FENSALIX_AzureADObjectsRow
        ' Rows.Find searches the primary key from InitClass with a one-element key array that
        ' matches its single column. A Guid that no row holds gives Nothing rather than an
        ' exception, so callers must check the result.
        Return CType(Me.Rows.Find(New Object() {AzureADObjectsID}), FENSALIX_AzureADObjectsRow)
    End Function

    ''' <summary>
    ''' Like every Link property below, it is Shared and returns the same Guid on each call, built
    ''' from its string each time, so it can be read without a table instance.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_AzureADObjectsToFENSALIX_AzureAD_DataSource_Object() As Guid
        Get
            Return New Guid("0a20cac9-3fe3-4afd-9658-e553168489a7")
        End Get
    End Property

    Public Shared ReadOnly Property LinkFENSALIX_AzureADTeamsToFENSALIX_AzureADObjects() As Guid
        Get
            Return New Guid("15b5e23b-7c8b-4c42-892a-50d6ec888e8c")
        End Get
    End Property

    Public Shared ReadOnly Property LinkFENSALIX_AzureADTeams_ObjectToFENSALIX_AzureADObjects() As Guid
        Get
            Return New Guid("25e55f0f-154c-4384-bbd1-a4b6bd597c8c")
        End Get
    End Property

    Public Shared ReadOnly Property LinkFENSALIX_AzureADObjectsToFENSALIX_DataSource() As Guid
        Get
            Return New Guid("6018d8fc-7762-4555-9b2f-a1a70ba0e832")
        End Get
    End Property

    ''' <summary>
    ''' The only link here whose name involves the channel object table, whose rows carry the Guid
    ''' ObjectRowPrimaryKeyValue that matches this table's column of the same name.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_AzureADChannel_ObjectToFENSALIX_AzureADObjects() As Guid
        Get
            Return New Guid("cf383106-160e-4485-979e-47a680824af6")
        End Get
    End Property

    Public Shared ReadOnly Property LinkFENSALIX_AzureADObjectsToFENSALIX_AzureAD_DataSource() As Guid
        Get
            Return New Guid("e3ad2432-8e17-42d6-a96a-a0292d5d848e")
        End Get
    End Property

End Class
