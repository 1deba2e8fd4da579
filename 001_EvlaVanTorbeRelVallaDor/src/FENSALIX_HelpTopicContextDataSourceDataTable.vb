' Defines a typed DataTable and its row class for records that tie a help topic to a data source,
' with seven columns and a primary key on HelpTopicContextDataSourceID. The base class's Friend
' constructor names the table and runs InitClass, which creates every column, adds the key
' constraint and finishes with InitVars. InitVars binds each column field to the column of the
' same name and sets its metadata. The derived class changes how lookups behave for the
' DataSourceID and HelpTopicID columns, and names an extra data source for cache invalidation. Row
' properties read values through FENSALIXDataTypeConverter and write them through
' FENSALIXDataSetLibrary.SetRowItemData.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

' This file should be extended rather than modified.
' Represents the strongly named collection class containing <see cref="FENSALIX_HelpTopicContextDataSourceRow"/> objects.
Public Class FENSALIX_HelpTopicContextDataSourceDataTable
    Inherits baseFENSALIX_HelpTopicContextDataSourceDataTable


    ''' <summary>
    ''' A public constructor that still works. Callers outside a subclass get a compiler warning
    ''' pointing them to FENSALIXObjectFactory.
    ''' </summary>
    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Derived classes call this overload to build the table without the Obsolete attribute on the
    ''' parameterless constructor. The Boolean parameter only selects the overload, and its value is
    ''' ignored.
    ''' </summary>
    Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes the text straight to the base class. Subclasses can override it to see each SELECT
    ''' text as soon as it is built.
    ''' </summary>
    Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub

    ''' <summary>
    ''' Gives one extra data source name, _FENSALIX_HelpTopic, to take part in cache invalidation
    ''' along with this table.
    ''' </summary>
    Public Overrides Function GetAdditionalDataSourcesForInvalidateCache() As String()
        Return New String() {"_FENSALIX_HelpTopic"}
    End Function

    ''' <summary>
    ''' Starts from the lookup the base class builds, then changes it for two columns. Any other
    ''' column gets the base lookup back unchanged.
    ''' </summary>
    Public Overrides Function CreateLookup(Column As FENSALIXDataColumn, Row As FENSALIX_HelpTopicContextDataSourceRow, ViewFromGrid As FENSALIXDataViewDataSet, LookupDatabaseLogicalName As String) As FENSALIXLookup
        Dim lkup As FENSALIXLookup = MyBase.CreateLookup(Column, Row, ViewFromGrid, LookupDatabaseLogicalName)
        Select Case Column
            Case DataSourceIDColumn
                ' The CType throws InvalidCastException if the base lookup for this column is not
                ' backed by a FENSALIX_DataSourceDataTable.
                Dim dt As FENSALIX_DataSourceDataTable = CType(lkup.DataTable, FENSALIX_DataSourceDataTable)
                ' The filter goes on the lookup's view, so it limits what the lookup shows, not
                ' this table.
                Dim ds As FENSALIXDataViewDataSet = lkup.DataView
                ' Keeps only data sources whose IsFixed value is True.
                ds.Filters.SetColumnFilter(dt.IsFixedColumn, True)
                ' Loads the filtered rows into the lookup table right away. This happens here, not
                ' later, so the filter set above applies to the load.
                dt.TableAdapter.Load(dt, ds)
                ' Set after the load so the filtered rows just loaded stay in place.
                dt.AllowReloadData = False
                ' Marks the loaded rows as unchanged so they do not count as pending edits in the
                ' lookup table.
                dt.AcceptChanges()
            Case HelpTopicIDColumn
                ' Devel-only topics are hidden only when system help cannot be edited; otherwise
                ' every topic stays visible. Unlike the DataSourceID case, this branch only sets a
                ' filter and does not load the table.
                If FENSALIX_HelpTopicDataTable.AllowEditSystemHelp = False Then
                    Dim dt As baseFENSALIX_HelpTopicDataTable = CType(lkup.DataTable, baseFENSALIX_HelpTopicDataTable)
                    Dim ds As FENSALIXDataViewDataSet = lkup.DataView
                    ' Not sure what the best thing is to do with _ALL_ system help topics here.  Currently,
                    ' enabled for developers and disabled for customers.
                    ds.Filters.SetColumnFilter(dt.IsDevelOnlyColumn, False)
                End If
        End Select

        ' The same lookup object is returned after any changes made to it above.
        Return lkup

    End Function


End Class

'baseFENSALIX_HelpTopicContextDataSourceDataTable
' Represents the strongly named collection class containing <see cref="FENSALIX_HelpTopicContextDataSourceRow"/> objects.
<DebuggerStepThrough>
Public Class baseFENSALIX_HelpTopicContextDataSourceDataTable
	Inherits FENSALIXTypedDataTableBase(Of FENSALIX_HelpTopicContextDataSourceRow, FENSALIX_HelpTopicContextDataSourceDataTableAdapter)

    ''' <summary>
    ''' Only calls the base handler; it is the place to add logic that runs when a column changes.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub
 
    ''' <summary>
    ''' The table name must be passed before InitClass runs, because InitClass adds the columns and
    ''' the key to this table.
    ''' </summary>
    Friend Sub New()
        MyBase.New("FENSALIX_HelpTopicContextDataSource")
        InitClass()
    End Sub

    ''' <summary>
    ''' A fixed GUID for this table's data source. It is the same on every call, so callers can
    ''' compare it across instances.
    ''' </summary>
    Public Overrides ReadOnly Property [DataSourceID] As Guid
        Get
            Return New Guid("62574d4f-c946-411c-b9f5-2127946a86f5")
        End Get
    End Property


	''' <summary>
	''' Filled by InitClass and later by InitVars. It is Nothing if no column with this name exists
	''' when InitVars runs.
	''' </summary>
	Private columnDataSourceCaption As FENSALIXDataColumn
	'''<summary>
	''' Access the DataSourceCaption column's DataColumn object to use in Linq queries.
	'''</summary>
	Public ReadOnly Property [DataSourceCaptionColumn]() As FENSALIXDataColumn
		Get
			Return columnDataSourceCaption
		End Get
    End Property
    Private columnDataSourceID As FENSALIXDataColumn
    '''<summary>
    ''' Access the DataSourceID column's DataColumn object to use in Linq queries.
    '''</summary>
    Public ReadOnly Property [DataSourceIDColumn]() As FENSALIXDataColumn
        Get
            Return columnDataSourceID
        End Get
    End Property
    Private columnHelpTopicContextDataSourceID As FENSALIXDataColumn
    '''<summary>
    ''' Access the HelpTopicContextDataSourceID column's DataColumn object to use in Linq queries.
    '''</summary>
    Public ReadOnly Property [HelpTopicContextDataSourceIDColumn]() As FENSALIXDataColumn
        Get
            Return columnHelpTopicContextDataSourceID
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
            ' Unlike most of the column properties, this one looks the column up again by name
            ' when the cached field is Nothing or belongs to another table, so it returns a column
            ' of this table.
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
            ' Uses the same lookup-on-demand rule as HelpTopicIsDevelOnlyColumn.
            If columnLastModifiedDate Is Nothing OrElse columnLastModifiedDate.Table IsNot Me Then
                columnLastModifiedDate = FindColumn("LastModifiedDate", True)
            End If
            Return columnLastModifiedDate
        End Get
    End Property

    Public Overrides Sub InitVars()

        ' columnDataSourceCaption may be Nothing when that column was removed as not needed. If it
        ' already belongs to this table, all fields are taken as current.
        If columnDataSourceCaption IsNot Nothing AndAlso columnDataSourceCaption.Table Is Me Then Return
        ' Columns(name) returns Nothing for a missing column, so each block below first checks for
        ' Nothing before it sets metadata.
        columnDataSourceCaption = CType(Columns("DataSourceCaption"), FENSALIXDataColumn)
        If columnDataSourceCaption IsNot Nothing Then
            ' Uses the same GUID as InitClass, so a column bound here is identified the same way
            ' as one created there.
            columnDataSourceCaption.DataSourceColumnID = New Guid("f058cfc1-e367-42ea-b5eb-1bf8a7a600da")
            columnDataSourceCaption.ColumnType = ColumnType.DBColumn
            columnDataSourceCaption.DBIsRequired = False
        End If
        columnDataSourceID = CType(Columns("DataSourceID"), FENSALIXDataColumn)
        If columnDataSourceID IsNot Nothing Then
            columnDataSourceID.DataSourceColumnID = New Guid("6e00727a-a3b9-47a4-9434-63fe00dabfee")
            columnDataSourceID.ColumnType = ColumnType.DBColumn
            columnDataSourceID.DBIsRequired = True
        End If
        columnHelpTopicContextDataSourceID = CType(Columns("HelpTopicContextDataSourceID"), FENSALIXDataColumn)
        If columnHelpTopicContextDataSourceID IsNot Nothing Then
            columnHelpTopicContextDataSourceID.DataSourceColumnID = New Guid("4f3cc1db-9e16-4013-9d49-ca1eef1f5800")
            columnHelpTopicContextDataSourceID.ColumnType = ColumnType.DBColumn
            columnHelpTopicContextDataSourceID.DBIsRequired = True
        End If
        columnHelpTopicID = CType(Columns("HelpTopicID"), FENSALIXDataColumn)
        If columnHelpTopicID IsNot Nothing Then
            columnHelpTopicID.DataSourceColumnID = New Guid("6383279e-81fd-4781-bd32-895591c70526")
            columnHelpTopicID.ColumnType = ColumnType.DBColumn
            columnHelpTopicID.DBIsRequired = True
        End If
        columnHelpTopicIsDevelOnly = CType(Columns("HelpTopicIsDevelOnly"), FENSALIXDataColumn)
        If columnHelpTopicIsDevelOnly IsNot Nothing Then
            columnHelpTopicIsDevelOnly.DataSourceColumnID = New Guid("1eaf3247-9412-407b-825e-3f156f6ff9be")
            columnHelpTopicIsDevelOnly.ColumnType = ColumnType.DBColumn
            columnHelpTopicIsDevelOnly.DBIsRequired = False
        End If
        columnHelpTopicTitle = CType(Columns("HelpTopicTitle"), FENSALIXDataColumn)
        If columnHelpTopicTitle IsNot Nothing Then
            columnHelpTopicTitle.DataSourceColumnID = New Guid("4d41f002-b21b-4e4d-93ef-a9b8c22d9547")
            columnHelpTopicTitle.ColumnType = ColumnType.DBColumn
            columnHelpTopicTitle.DBIsRequired = False
        End If
        columnLastModifiedDate = CType(Columns("LastModifiedDate"), FENSALIXDataColumn)
        If columnLastModifiedDate IsNot Nothing Then
            columnLastModifiedDate.DataSourceColumnID = New Guid("5634c4a4-823d-4625-83da-0a69d5e20bcd")
            columnLastModifiedDate.ColumnType = ColumnType.DBColumn
            columnLastModifiedDate.DBIsRequired = False
        End If
    End Sub
 
    ''' <summary>
    ''' Runs once from the constructor and builds the whole schema. The column order, the key and
    ''' the final InitVars call all depend on one another.
    ''' </summary>
    Private Sub InitClass()
		' Allows columns this table does not need to be removed. That is why InitVars and some
		' column properties have to handle a missing column.
		CanRemoveColumnsNotNeeded = True
        columnDataSourceCaption = New FENSALIXDataColumn("DataSourceCaption", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("f058cfc1-e367-42ea-b5eb-1bf8a7a600da"))
        MyBase.Columns.Add(columnDataSourceCaption)
        columnDataSourceCaption.ColumnType = ColumnType.DBColumn
        columnDataSourceCaption.DBIsRequired = False
        ' DataSourceCaption is limited to 128 characters, while HelpTopicTitle below allows 150.
        columnDataSourceCaption.MaxLength = 128
        columnDataSourceID = New FENSALIXDataColumn("DataSourceID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("6e00727a-a3b9-47a4-9434-63fe00dabfee"))
        MyBase.Columns.Add(columnDataSourceID)
        columnDataSourceID.ColumnType = ColumnType.DBColumn
        columnDataSourceID.DBIsRequired = True
        columnHelpTopicContextDataSourceID = New FENSALIXDataColumn("HelpTopicContextDataSourceID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("4f3cc1db-9e16-4013-9d49-ca1eef1f5800"))
        MyBase.Columns.Add(columnHelpTopicContextDataSourceID)
        columnHelpTopicContextDataSourceID.ColumnType = ColumnType.DBColumn
        columnHelpTopicContextDataSourceID.DBIsRequired = True
        ' Only the key column is set to reject DBNull. The other required columns are marked only
        ' through DBIsRequired.
        columnHelpTopicContextDataSourceID.AllowDBNull = False
        columnHelpTopicID = New FENSALIXDataColumn("HelpTopicID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("6383279e-81fd-4781-bd32-895591c70526"))
        MyBase.Columns.Add(columnHelpTopicID)
        columnHelpTopicID.ColumnType = ColumnType.DBColumn
        columnHelpTopicID.DBIsRequired = True
        columnHelpTopicIsDevelOnly = New FENSALIXDataColumn("HelpTopicIsDevelOnly", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("1eaf3247-9412-407b-825e-3f156f6ff9be"))
        MyBase.Columns.Add(columnHelpTopicIsDevelOnly)
        columnHelpTopicIsDevelOnly.ColumnType = ColumnType.DBColumn
        columnHelpTopicIsDevelOnly.DBIsRequired = False
        columnHelpTopicTitle = New FENSALIXDataColumn("HelpTopicTitle", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("4d41f002-b21b-4e4d-93ef-a9b8c22d9547"))
        MyBase.Columns.Add(columnHelpTopicTitle)
        columnHelpTopicTitle.ColumnType = ColumnType.DBColumn
        columnHelpTopicTitle.DBIsRequired = False
        columnHelpTopicTitle.MaxLength = 150
        columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(Date), Nothing, System.Data.MappingType.Element, New Guid("5634c4a4-823d-4625-83da-0a69d5e20bcd"))
        MyBase.Columns.Add(columnLastModifiedDate)
        columnLastModifiedDate.ColumnType = ColumnType.DBColumn
        columnLastModifiedDate.DBIsRequired = False

		' Make the HelpTopicContextDataSourceID column the primary key column of the FENSALIX_HelpTopicContextDataSource table.
		Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_HelpTopicContextDataSource", New System.Data.DataColumn() {columnHelpTopicContextDataSourceID}, True))

		' At this point columnDataSourceCaption already belongs to this table, so InitVars returns
		' at its first check and the metadata set above stays as it is.
		InitVars()
    End Sub

    ''' <summary>
    ''' Makes every new row of this table a FENSALIX_HelpTopicContextDataSourceRow, so the typed
    ''' properties can be used.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
        Return New FENSALIX_HelpTopicContextDataSourceRow(builder)
    End Function

    '''<summary>
    ''' Find a row based on the primary index.
    '''</summary>
    Public Function FindByHelpTopicContextDataSourceID(ByVal HelpTopicContextDataSourceID As Guid) As FENSALIX_HelpTopicContextDataSourceRow
        ' Searches by the primary key set in InitClass. Rows.Find returns Nothing when no row has
        ' this ID, and the cast then gives Nothing as well.
        Return CType(MyBase.Rows.Find(New Object() {HelpTopicContextDataSourceID}), FENSALIX_HelpTopicContextDataSourceRow)
    End Function

    ''' <summary>
    ''' Foreign Key Link to table FENSALIX_DataSource through column DataSourceID
	''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_HelpTopicContextDataSourceToFENSALIX_DataSource As Guid
        Get
            ' A fixed GUID that names the link to FENSALIX_DataSource through DataSourceID. It is
            ' Shared, so no table instance is needed to use it.
            Return New Guid("827246ff-2285-4cf0-8d96-904fd0bcb2f5")
        End Get
    End Property

    ''' <summary>
    ''' Foreign Key Link to table FENSALIX_HelpTopic through column HelpTopicID
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_HelpTopicContextDataSourceToFENSALIX_HelpTopic As Guid
        Get
            Return New Guid("e288d7e7-212b-4f51-8105-0c450496d468")
        End Get
    End Property

End Class

'<summary>
'Represents strongly named DataRow class.
'</summary>
<DebuggerStepThrough>
Public Class FENSALIX_HelpTopicContextDataSourceRow
	Inherits FENSALIXTypedDataRowBase(Of FENSALIX_HelpTopicContextDataSourceDataTable)

	''' <summary>
	''' Called from NewRowFromBuilder when the table creates a row.
	''' </summary>
	Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
		MyBase.New(rb)
	End Sub

	''' <summary>
	''' The getter converts the stored value through FENSALIXDataTypeConverter. The setter hands the
	''' write to SetRowItemData rather than setting the item directly.
	''' </summary>
	Public Property [DataSourceCaption]() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.DataSourceCaptionColumn))
		End Get
		Set(ByVal value As String)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataSourceCaptionColumn, value)
		End Set
    End Property
    ''' <summary>
    ''' Declared as Guid? even though the column is marked DBIsRequired, so the property type itself
    ''' does not stop a value from being missing.
    ''' </summary>
    Public Property [DataSourceID]() As Guid?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.DataSourceIDColumn))
        End Get
        Set(ByVal value As Guid?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataSourceIDColumn, value)
        End Set
    End Property
    ''' <summary>
    ''' Also nullable, even though the key column rejects DBNull in the table.
    ''' </summary>
    Public Property [HelpTopicContextDataSourceID]() As Guid?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.HelpTopicContextDataSourceIDColumn))
        End Get
        Set(ByVal value As Guid?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.HelpTopicContextDataSourceIDColumn, value)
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
    ''' <summary>
    ''' Uses the table's HelpTopicIsDevelOnlyColumn property, which looks the column up again if the
    ''' cached field is stale.
    ''' </summary>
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
