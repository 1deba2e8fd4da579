' This file should be extended rather than modified.
'baseFENSALIX_HelpTopicContextDataTable
' Represents the strongly named collection class containing <see cref="FENSALIX_HelpTopicContextRow"/> objects.
<DebuggerStepThrough>
Public Class baseFENSALIX_HelpTopicContextDataTable
	Inherits FENSALIXTypedDataTableBase(Of FENSALIX_HelpTopicContextRow, DataAccess.FENSALIXDataTableAdapter)

    ''' <summary>
    ''' Only calls the base handler; it is the place to add logic that runs when a column changes.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub
 
    ''' <summary>
    ''' Passes the table name to the base constructor, then builds the schema with InitClass.
    ''' </summary>
    Friend Sub New()
        MyBase.New("FENSALIX_HelpTopicContext")
        InitClass()
    End Sub

    ''' <summary>
    ''' A fixed GUID for the FENSALIX_HelpTopicContext data source. It is different from the GUID
    ''' used by the context-to-data-source table.
    ''' </summary>
    Public Overrides ReadOnly Property [DataSourceID] As Guid
        Get
            Return New Guid("47cd1c6b-365f-449f-8be1-b7c03d351711")
        End Get
    End Property


	''' <summary>
	''' Filled by InitClass. InitVars also uses it as the marker that says whether the column fields
	''' are already bound to this table.
	''' </summary>
	Private columnContextName As FENSALIXDataColumn
	'''<summary>
	''' Access the ContextName column's DataColumn object to use in Linq queries.
	'''</summary>
	Public ReadOnly Property [ContextNameColumn]() As FENSALIXDataColumn
		Get
			Return columnContextName
		End Get
    End Property
    Private columnHelpContextLevel As FENSALIXDataColumn
    '''<summary>
    ''' Access the HelpContextLevel column's DataColumn object to use in Linq queries.
    '''</summary>
    Public ReadOnly Property [HelpContextLevelColumn]() As FENSALIXDataColumn
        Get
            ' Looks the column up again by name when the cached field is Nothing or belongs to
            ' another table. The plain properties such as ContextNameColumn return the field as it
            ' is.
            If columnHelpContextLevel Is Nothing OrElse columnHelpContextLevel.Table IsNot Me Then
                columnHelpContextLevel = FindColumn("HelpContextLevel", True)
            End If
            Return columnHelpContextLevel
        End Get
    End Property
    Private columnHelpTopicContextID As FENSALIXDataColumn
    '''<summary>
    ''' Access the HelpTopicContextID column's DataColumn object to use in Linq queries.
    '''</summary>
    Public ReadOnly Property [HelpTopicContextIDColumn]() As FENSALIXDataColumn
        Get
            Return columnHelpTopicContextID
        End Get
    End Property
    Private columnHelpTopicID As FENSALIXDataColumn
    '''<summary>
    ''' Access the HelpTopicID column's DataColumn object to use in Linq queries.
    '''</summary>
    Public ReadOnly Property [HelpTopicIDColumn]() As FENSALIXDataColumn
        Get
            Return columnHelpTopicID
        End Get
    End Property
    Private columnHelpTopicIsDevelOnly As FENSALIXDataColumn
    '''<summary>
    ''' Access the HelpTopicIsDevelOnly column's DataColumn object to use in Linq queries.
    '''</summary>
    Public ReadOnly Property [HelpTopicIsDevelOnlyColumn]() As FENSALIXDataColumn
        Get
            If columnHelpTopicIsDevelOnly Is Nothing OrElse columnHelpTopicIsDevelOnly.Table IsNot Me Then
                columnHelpTopicIsDevelOnly = FindColumn("HelpTopicIsDevelOnly", True)
            End If
            Return columnHelpTopicIsDevelOnly
        End Get
    End Property
    Private columnHelpTopicTitle As FENSALIXDataColumn
    '''<summary>
    ''' Access the HelpTopicTitle column's DataColumn object to use in Linq queries.
    '''</summary>
    Public ReadOnly Property [HelpTopicTitleColumn]() As FENSALIXDataColumn
        Get
            Return columnHelpTopicTitle
        End Get
    End Property
    Private columnLastModifiedDate As FENSALIXDataColumn
    '''<summary>
    ''' Access the LastModifiedDate column's DataColumn object to use in Linq queries.
    '''</summary>
    Public ReadOnly Property [LastModifiedDateColumn]() As FENSALIXDataColumn
        Get
            If columnLastModifiedDate Is Nothing OrElse columnLastModifiedDate.Table IsNot Me Then
                columnLastModifiedDate = FindColumn("LastModifiedDate", True)
            End If
            Return columnLastModifiedDate
        End Get
    End Property

    Public Overrides Sub InitVars()

        ' Reads columnContextName.Table without checking for Nothing first, so InitVars needs that
        ' field to be set before it is called. When the field already belongs to this table, every
        ' field is taken as current and nothing is rebound.
        If columnContextName.Table Is Me Then Return
        ' From here each field is bound again by column name. A name that is missing leaves its
        ' field as Nothing and skips its metadata.
        columnContextName = CType(Columns("ContextName"), FENSALIXDataColumn)
        If columnContextName IsNot Nothing Then
            columnContextName.DataSourceColumnID = New Guid("787bdf76-108f-4fe8-afe0-1caad8330253")
            columnContextName.ColumnType = ColumnType.DBColumn
            columnContextName.DBIsRequired = True
        End If
        ' HelpContextLevel is optional. It is an Integer column, so it maps to the Integer? row
        ' property.
        columnHelpContextLevel = CType(Columns("HelpContextLevel"), FENSALIXDataColumn)
        If columnHelpContextLevel IsNot Nothing Then
            columnHelpContextLevel.DataSourceColumnID = New Guid("57e09ce3-5a64-4d33-9e5b-5dbae88a324a")
            columnHelpContextLevel.ColumnType = ColumnType.DBColumn
            columnHelpContextLevel.DBIsRequired = False
        End If
        columnHelpTopicContextID = CType(Columns("HelpTopicContextID"), FENSALIXDataColumn)
        If columnHelpTopicContextID IsNot Nothing Then
            columnHelpTopicContextID.DataSourceColumnID = New Guid("c72b2dfb-8411-4640-84a0-ab3aeec9b6b8")
            columnHelpTopicContextID.ColumnType = ColumnType.DBColumn
            columnHelpTopicContextID.DBIsRequired = True
        End If
        columnHelpTopicID = CType(Columns("HelpTopicID"), FENSALIXDataColumn)
        If columnHelpTopicID IsNot Nothing Then
            columnHelpTopicID.DataSourceColumnID = New Guid("788a6926-c7e1-45fa-bd08-6a76d09d9b39")
            columnHelpTopicID.ColumnType = ColumnType.DBColumn
            columnHelpTopicID.DBIsRequired = True
        End If
        columnHelpTopicIsDevelOnly = CType(Columns("HelpTopicIsDevelOnly"), FENSALIXDataColumn)
        If columnHelpTopicIsDevelOnly IsNot Nothing Then
            columnHelpTopicIsDevelOnly.DataSourceColumnID = New Guid("91e0dd4a-5913-4a7a-ba33-8a7b3dfe771d")
            columnHelpTopicIsDevelOnly.ColumnType = ColumnType.DBColumn
            columnHelpTopicIsDevelOnly.DBIsRequired = False
        End If
        columnHelpTopicTitle = CType(Columns("HelpTopicTitle"), FENSALIXDataColumn)
        If columnHelpTopicTitle IsNot Nothing Then
            columnHelpTopicTitle.DataSourceColumnID = New Guid("07df4c52-c83f-48fe-895f-b64dadc1157a")
            columnHelpTopicTitle.ColumnType = ColumnType.DBColumn
            columnHelpTopicTitle.DBIsRequired = False
        End If
        columnLastModifiedDate = CType(Columns("LastModifiedDate"), FENSALIXDataColumn)
        If columnLastModifiedDate IsNot Nothing Then
            columnLastModifiedDate.DataSourceColumnID = New Guid("d13b78ad-e778-4376-b474-fd1a3f051e51")
            columnLastModifiedDate.ColumnType = ColumnType.DBColumn
            columnLastModifiedDate.DBIsRequired = False
        End If
    End Sub
 
    ''' <summary>
    ''' Builds the table from scratch: it creates the columns, sets their metadata, adds the primary
    ''' key and then calls InitVars.
    ''' </summary>
    Private Sub InitClass()
		CanRemoveColumnsNotNeeded = True
        columnContextName = New FENSALIXDataColumn("ContextName", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("787bdf76-108f-4fe8-afe0-1caad8330253"))
        MyBase.Columns.Add(columnContextName)
        columnContextName.ColumnType = ColumnType.DBColumn
        columnContextName.DBIsRequired = True
        ' ContextName is required and limited to 150 characters, the same limit as HelpTopicTitle.
        columnContextName.MaxLength = 150
        columnHelpContextLevel = New FENSALIXDataColumn("HelpContextLevel", GetType(Integer), Nothing, System.Data.MappingType.Element, New Guid("57e09ce3-5a64-4d33-9e5b-5dbae88a324a"))
        MyBase.Columns.Add(columnHelpContextLevel)
        columnHelpContextLevel.ColumnType = ColumnType.DBColumn
        columnHelpContextLevel.DBIsRequired = False
        columnHelpTopicContextID = New FENSALIXDataColumn("HelpTopicContextID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("c72b2dfb-8411-4640-84a0-ab3aeec9b6b8"))
        MyBase.Columns.Add(columnHelpTopicContextID)
        columnHelpTopicContextID.ColumnType = ColumnType.DBColumn
        columnHelpTopicContextID.DBIsRequired = True
        ' The key column is the only column set to reject DBNull in the table itself. The other
        ' required columns are marked only through DBIsRequired.
        columnHelpTopicContextID.AllowDBNull = False
        columnHelpTopicID = New FENSALIXDataColumn("HelpTopicID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("788a6926-c7e1-45fa-bd08-6a76d09d9b39"))
        MyBase.Columns.Add(columnHelpTopicID)
        columnHelpTopicID.ColumnType = ColumnType.DBColumn
        columnHelpTopicID.DBIsRequired = True
        columnHelpTopicIsDevelOnly = New FENSALIXDataColumn("HelpTopicIsDevelOnly", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("91e0dd4a-5913-4a7a-ba33-8a7b3dfe771d"))
        MyBase.Columns.Add(columnHelpTopicIsDevelOnly)
        columnHelpTopicIsDevelOnly.ColumnType = ColumnType.DBColumn
        columnHelpTopicIsDevelOnly.DBIsRequired = False
        columnHelpTopicTitle = New FENSALIXDataColumn("HelpTopicTitle", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("07df4c52-c83f-48fe-895f-b64dadc1157a"))
        MyBase.Columns.Add(columnHelpTopicTitle)
        columnHelpTopicTitle.ColumnType = ColumnType.DBColumn
        columnHelpTopicTitle.DBIsRequired = False
        columnHelpTopicTitle.MaxLength = 150
        columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(Date), Nothing, System.Data.MappingType.Element, New Guid("d13b78ad-e778-4376-b474-fd1a3f051e51"))
        MyBase.Columns.Add(columnLastModifiedDate)
        columnLastModifiedDate.ColumnType = ColumnType.DBColumn
        columnLastModifiedDate.DBIsRequired = False

		' Make the HelpTopicContextID column the primary key column of the FENSALIX_HelpTopicContext table.
		Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_HelpTopicContext", New System.Data.DataColumn() {columnHelpTopicContextID}, True))

		' columnContextName now belongs to this table, so InitVars returns at once when called
		' from here.
		InitVars()
    End Sub

    ''' <summary>
    ''' Makes every new row a FENSALIX_HelpTopicContextRow, so its typed properties can be used.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
        Return New FENSALIX_HelpTopicContextRow(builder)
    End Function

    '''<summary>
    ''' Find a row based on the primary index.
    '''</summary>
    Public Function FindByHelpTopicContextID(ByVal HelpTopicContextID As Guid) As FENSALIX_HelpTopicContextRow
        ' Searches by the single-column primary key. It returns Nothing when no row has the given
        ' HelpTopicContextID.
        Return CType(MyBase.Rows.Find(New Object() {HelpTopicContextID}), FENSALIX_HelpTopicContextRow)
    End Function

    ''' <summary>
    ''' Foreign Key Link to table FENSALIX_HelpTopic through column HelpTopicID
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_HelpTopicContextToFENSALIX_HelpTopic As Guid
        Get
            ' A fixed GUID that names the link to FENSALIX_HelpTopic through HelpTopicID. It is
            ' separate from the link GUID used by the context-to-data-source table.
            Return New Guid("e288d7e7-212b-4f51-8105-0c450496d467")
        End Get
    End Property

End Class

'<summary>
'Represents strongly named DataRow class.
'</summary>
<DebuggerStepThrough>
Public Class FENSALIX_HelpTopicContextRow
	Inherits FENSALIXTypedDataRowBase(Of FENSALIX_HelpTopicContextDataTable)

	''' <summary>
	''' Called from NewRowFromBuilder, and only there, when the table creates a row.
	''' </summary>
	Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
		MyBase.New(rb)
	End Sub

	''' <summary>
	''' The getter converts the stored value to String. The setter sends the write through
	''' SetRowItemData so that all writes go one way.
	''' </summary>
	Public Property [ContextName]() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ContextNameColumn))
		End Get
		Set(ByVal value As String)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ContextNameColumn, value)
		End Set
    End Property
    ''' <summary>
    ''' Returns Nothing when the converter finds no level stored for this row.
    ''' </summary>
    Public Property [HelpContextLevel]() As Integer?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Integer?)(GetItemData(Table.HelpContextLevelColumn))
        End Get
        Set(ByVal value As Integer?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.HelpContextLevelColumn, value)
        End Set
    End Property
    ''' <summary>
    ''' Declared as Guid? even though the key column rejects DBNull in the table.
    ''' </summary>
    Public Property [HelpTopicContextID]() As Guid?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.HelpTopicContextIDColumn))
        End Get
        Set(ByVal value As Guid?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.HelpTopicContextIDColumn, value)
        End Set
    End Property
    Public Property [HelpTopicID]() As Guid?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.HelpTopicIDColumn))
        End Get
        Set(ByVal value As Guid?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.HelpTopicIDColumn, value)
        End Set
    End Property
    Public Property [HelpTopicIsDevelOnly]() As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.HelpTopicIsDevelOnlyColumn))
        End Get
        Set(ByVal value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.HelpTopicIsDevelOnlyColumn, value)
        End Set
    End Property
    Public Property [HelpTopicTitle]() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.HelpTopicTitleColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.HelpTopicTitleColumn, value)
        End Set
    End Property
    Public Property [LastModifiedDate]() As Date?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Date?)(GetItemData(Table.LastModifiedDateColumn))
        End Get
        Set(ByVal value As Date?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LastModifiedDateColumn, value)
        End Set
    End Property
End Class
