Imports EvlaVan.TorbeRel.VallaDor.DataAccess


Public Class FENSALIX_Task_ScriptDefinitionDataTable
    Inherits baseFENSALIX_Task_ScriptDefinitionDataTable


#Region "Custom Properties"

    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")> _
    Public Sub New()
    End Sub
    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
        ' this signature DOES NOT hide the previous signature, so use of it WILL result in an obsolete WARNING, where as the other signature does ot give a warning
    End Sub

    Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub

    Friend Overrides Sub CustomDefaultValues(ByVal Row As FENSALIXDataRow)
        Dim ThisRow As FENSALIX_Task_ScriptDefinitionRow = Row
        ThisRow.IsFixed = False
        ThisRow.CreatedBy = GetCurrentUserName
        ThisRow.CreatedDate = FENSALIXDateTimeLibrary.Now
    End Sub

    Public Overrides Function CreateLookup(Column As FENSALIXDataColumn, Row As FENSALIX_Task_ScriptDefinitionRow, ViewFromGrid As FENSALIXDataViewDataSet, LookupDatabaseLogicalName As String) As FENSALIXLookup
        Dim Result As FENSALIXLookup = MyBase.CreateLookup(Column, Row, ViewFromGrid, LookupDatabaseLogicalName)

        If Column Is DataSourceIDColumn Then
            Dim DataSourceTable As FENSALIX_DataSourceDataTable = TryCast(Result.DataTable, FENSALIX_DataSourceDataTable)
            DataSourceTable.TableAdapter.Load(Result.DataTable, Result.DataView)
            FENSALIXMetaData.AddAllEmbeddedDataSources(DataSourceTable)
            DataSourceTable.AcceptChanges()
        End If

        Return Result
    End Function

    Public Shared Function GetScriptDefinitionRow(ScriptDefinitionID As Guid) As FENSALIX_Task_ScriptDefinitionRow

        Dim ScriptDefinitionTable As FENSALIX_Task_ScriptDefinitionDataTable
        ScriptDefinitionTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Task_ScriptDefinitionDataTable)()

        Dim Dataview As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(ScriptDefinitionTable)

        With Dataview
            .Columns.AddAllColumns(False, False)
            .Filters.SetColumnFilter(ScriptDefinitionTable.ScriptDefinitionIDColumn, ScriptDefinitionID)
        End With

        ScriptDefinitionTable.TableAdapter.Load(ScriptDefinitionTable, Dataview)

        If Not ScriptDefinitionTable Is Nothing AndAlso ScriptDefinitionTable.Rows.Count > 0 Then
            Return ScriptDefinitionTable(0)
        Else
            Throw New FENSALIXBusinessException("Table must have at leat one row.")
        End If

    End Function

    Public Shared Function FindScriptDefinitionRow(ScriptDefinitionID As Guid) As FENSALIX_Task_ScriptDefinitionRow

        Dim ScriptDefinitionTable As FENSALIX_Task_ScriptDefinitionDataTable
        ScriptDefinitionTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Task_ScriptDefinitionDataTable)()

        Dim Dataview As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(ScriptDefinitionTable)

        With Dataview
            .Columns.AddAllColumns(False, False)
            .Filters.SetColumnFilter(ScriptDefinitionTable.ScriptDefinitionIDColumn, ScriptDefinitionID)
        End With

        ScriptDefinitionTable.TableAdapter.Load(ScriptDefinitionTable, Dataview)

        If Not ScriptDefinitionTable Is Nothing AndAlso ScriptDefinitionTable.Rows.Count > 0 Then
            Return ScriptDefinitionTable(0)
        Else
            Return Nothing
        End If

    End Function



#End Region

End Class

#Region "Base typed class - warning! changes made here will be overwritten when any changes are made to attributes of this data table - make custom changes in the derived class"

#Region "Datatable definition"

<System.Diagnostics.DebuggerStepThrough()> _
Public Class baseFENSALIX_Task_ScriptDefinitionDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_Task_ScriptDefinitionRow, FENSALIX_Task_ScriptDefinitionDataTableAdapter)

    Private columnCategories As FENSALIXDataColumn
    Private columnCreatedBy As FENSALIXDataColumn
    Private columnCreatedDate As FENSALIXDataColumn
    Private columnDataSourceID As FENSALIXDataColumn
    Private columnFilterDataViewID As FENSALIXDataColumn
    Private columnIsFixed As FENSALIXDataColumn
    Private columnLastModifiedBy As FENSALIXDataColumn
    Private columnLastModifiedDate As FENSALIXDataColumn
    Private columnScriptDefinitionID As FENSALIXDataColumn
    Private columnScriptName As FENSALIXDataColumn
    Private columnScriptTemplate As FENSALIXDataColumn
    Private columnScriptType As FENSALIXDataColumn
    Private columnScriptTypeID As FENSALIXDataColumn

    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub


    Friend Sub New()
        MyBase.New("FENSALIX_Task_ScriptDefinition")
        InitClass()
    End Sub

    Public Overrides ReadOnly Property DataSourceID As System.Guid
        Get
            Return New System.Guid("78e5865d-b2a9-462f-a33e-6d9dd2d61d69")
        End Get
    End Property

    Public ReadOnly Property CategoriesColumn As FENSALIXDataColumn
        Get
            Return columnCategories
        End Get
    End Property
    Public ReadOnly Property CreatedByColumn As FENSALIXDataColumn
        Get
            If columnCreatedBy Is Nothing OrElse columnCreatedBy.Table IsNot Me Then columnCreatedBy = FindColumn("CreatedBy", True)
            Return columnCreatedBy
        End Get
    End Property
    Public ReadOnly Property CreatedDateColumn As FENSALIXDataColumn
        Get
            If columnCreatedDate Is Nothing OrElse columnCreatedDate.Table IsNot Me Then columnCreatedDate = FindColumn("CreatedDate", True)
            Return columnCreatedDate
        End Get
    End Property
    Public ReadOnly Property DataSourceIDColumn As FENSALIXDataColumn
        Get
            If columnDataSourceID Is Nothing OrElse columnDataSourceID.Table IsNot Me Then columnDataSourceID = FindColumn("DataSourceID", True)
            Return columnDataSourceID
        End Get
    End Property
    Public ReadOnly Property FilterDataViewIDColumn As FENSALIXDataColumn
        Get
            If columnFilterDataViewID Is Nothing OrElse columnFilterDataViewID.Table IsNot Me Then columnFilterDataViewID = FindColumn("FilterDataViewID", True)
            Return columnFilterDataViewID
        End Get
    End Property
    Public ReadOnly Property IsFixedColumn As FENSALIXDataColumn
        Get
            Return columnIsFixed
        End Get
    End Property
    Public ReadOnly Property LastModifiedByColumn As FENSALIXDataColumn
        Get
            If columnLastModifiedBy Is Nothing OrElse columnLastModifiedBy.Table IsNot Me Then columnLastModifiedBy = FindColumn("LastModifiedBy", True)
            Return columnLastModifiedBy
        End Get
    End Property
    Public ReadOnly Property LastModifiedDateColumn As FENSALIXDataColumn
        Get
            If columnLastModifiedDate Is Nothing OrElse columnLastModifiedDate.Table IsNot Me Then columnLastModifiedDate = FindColumn("LastModifiedDate", True)
            Return columnLastModifiedDate
        End Get
    End Property
    Public ReadOnly Property ScriptDefinitionIDColumn As FENSALIXDataColumn
        Get
            Return columnScriptDefinitionID
        End Get
    End Property
    Public ReadOnly Property ScriptNameColumn As FENSALIXDataColumn
        Get
            Return columnScriptName
        End Get
    End Property
    Public ReadOnly Property ScriptTemplateColumn As FENSALIXDataColumn
        Get
            Return columnScriptTemplate
        End Get
    End Property
    Public ReadOnly Property ScriptTypeColumn As FENSALIXDataColumn
        Get
            Return columnScriptType
        End Get
    End Property
    Public ReadOnly Property ScriptTypeIDColumn As FENSALIXDataColumn
        Get
            Return columnScriptTypeID
        End Get
    End Property

    Public Overrides Sub InitVars()
        If columnCategories.Table IsNot Me Then
            columnCategories = Columns("Categories")
            If columnCategories IsNot Nothing Then
                columnCategories.DataSourceColumnID = New System.Guid("b7063206-3bf6-4819-b340-2d8495306e4f")
                columnCategories.ColumnType = ColumnType.DBColumn
                columnCategories.DBIsRequired = False
            End If
            columnCreatedBy = Columns("CreatedBy")
            If columnCreatedBy IsNot Nothing Then
                columnCreatedBy.DataSourceColumnID = New System.Guid("9f6b9793-95b6-45ea-a384-d9e5ab263d81")
                columnCreatedBy.ColumnType = ColumnType.DBColumn
                columnCreatedBy.DBIsRequired = False
            End If
            columnCreatedDate = Columns("CreatedDate")
            If columnCreatedDate IsNot Nothing Then
                columnCreatedDate.DataSourceColumnID = New System.Guid("12e0cf17-3e9d-4441-9a91-f55e11fd043d")
                columnCreatedDate.ColumnType = ColumnType.DBColumn
                columnCreatedDate.DBIsRequired = False
            End If
            columnDataSourceID = Columns("DataSourceID")
            If columnDataSourceID IsNot Nothing Then
                columnDataSourceID.DataSourceColumnID = New System.Guid("f34ccdba-a434-4ed6-bc5a-a169a662f915")
                columnDataSourceID.ColumnType = ColumnType.DBColumn
                columnDataSourceID.DBIsRequired = False
            End If
            columnFilterDataViewID = Columns("FilterDataViewID")
            If columnFilterDataViewID IsNot Nothing Then
                columnFilterDataViewID.DataSourceColumnID = New System.Guid("1681df32-f6e6-4920-9827-bc5887d9e32e")
                columnFilterDataViewID.ColumnType = ColumnType.DBColumn
                columnFilterDataViewID.DBIsRequired = False
            End If
            columnIsFixed = Columns("IsFixed")
            If columnIsFixed IsNot Nothing Then
                columnIsFixed.DataSourceColumnID = New System.Guid("5715b28f-f133-4683-a49f-8eead2762e37")
                columnIsFixed.ColumnType = ColumnType.DBColumn
                columnIsFixed.DBIsRequired = True
            End If
            columnLastModifiedBy = Columns("LastModifiedBy")
            If columnLastModifiedBy IsNot Nothing Then
                columnLastModifiedBy.DataSourceColumnID = New System.Guid("83866c55-1d22-436b-bff0-3c7d6c4197af")
                columnLastModifiedBy.ColumnType = ColumnType.DBColumn
                columnLastModifiedBy.DBIsRequired = False
            End If
            columnLastModifiedDate = Columns("LastModifiedDate")
            If columnLastModifiedDate IsNot Nothing Then
                columnLastModifiedDate.DataSourceColumnID = New System.Guid("9de91cc6-58b8-4fa3-9f5e-1106da114154")
                columnLastModifiedDate.ColumnType = ColumnType.DBColumn
                columnLastModifiedDate.DBIsRequired = False
            End If
            columnScriptDefinitionID = Columns("ScriptDefinitionID")
            If columnScriptDefinitionID IsNot Nothing Then
                columnScriptDefinitionID.DataSourceColumnID = New System.Guid("d3787221-cd37-44fa-b4a8-15891aaf2783")
                columnScriptDefinitionID.ColumnType = ColumnType.DBColumn
                columnScriptDefinitionID.DBIsRequired = True
            End If
            columnScriptName = Columns("ScriptName")
            If columnScriptName IsNot Nothing Then
                columnScriptName.DataSourceColumnID = New System.Guid("04698fb7-a2e7-4618-9cee-eebcafcf12e3")
                columnScriptName.ColumnType = ColumnType.DBColumn
                columnScriptName.DBIsRequired = True
            End If
            columnScriptTemplate = Columns("ScriptTemplate")
            If columnScriptTemplate IsNot Nothing Then
                columnScriptTemplate.DataSourceColumnID = New System.Guid("b5907c68-cc10-49fb-95ac-7ea659c81e27")
                columnScriptTemplate.ColumnType = ColumnType.DBColumn
                columnScriptTemplate.DBIsRequired = True
            End If
            columnScriptType = Columns("ScriptType")
            If columnScriptType IsNot Nothing Then
                columnScriptType.DataSourceColumnID = New System.Guid("d44460dd-a4a0-4c17-a2d8-e2c8f1e9f8b4")
                columnScriptType.ColumnType = ColumnType.SQLOnlyExpressionColumn
                columnScriptType.DBIsRequired = False
            End If
            columnScriptTypeID = Columns("ScriptTypeID")
            If columnScriptTypeID IsNot Nothing Then
                columnScriptTypeID.DataSourceColumnID = New System.Guid("262409df-0146-4e75-b485-479a6231e6d7")
                columnScriptTypeID.ColumnType = ColumnType.DBColumn
                columnScriptTypeID.DBIsRequired = True
            End If
        End If
    End Sub

    Private Sub InitClass()
        Me.CanRemoveColumnsNotNeeded = True
        columnCategories = New FENSALIXDataColumn("Categories", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("b7063206-3bf6-4819-b340-2d8495306e4f"))
        Columns.Add(columnCategories)
        columnCategories.ColumnType = ColumnType.DBColumn
        columnCategories.DBIsRequired = False
        columnCategories.MaxLength = 255
        columnCreatedBy = New FENSALIXDataColumn("CreatedBy", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("9f6b9793-95b6-45ea-a384-d9e5ab263d81"))
        Columns.Add(columnCreatedBy)
        columnCreatedBy.ColumnType = ColumnType.DBColumn
        columnCreatedBy.DBIsRequired = False
        columnCreatedBy.MaxLength = 50
        columnCreatedDate = New FENSALIXDataColumn("CreatedDate", GetType(DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("12e0cf17-3e9d-4441-9a91-f55e11fd043d"))
        Columns.Add(columnCreatedDate)
        columnCreatedDate.ColumnType = ColumnType.DBColumn
        columnCreatedDate.DBIsRequired = False
        columnDataSourceID = New FENSALIXDataColumn("DataSourceID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("f34ccdba-a434-4ed6-bc5a-a169a662f915"))
        Columns.Add(columnDataSourceID)
        columnDataSourceID.ColumnType = ColumnType.DBColumn
        columnDataSourceID.DBIsRequired = False
        columnFilterDataViewID = New FENSALIXDataColumn("FilterDataViewID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("1681df32-f6e6-4920-9827-bc5887d9e32e"))
        Columns.Add(columnFilterDataViewID)
        columnFilterDataViewID.ColumnType = ColumnType.DBColumn
        columnFilterDataViewID.DBIsRequired = False
        columnIsFixed = New FENSALIXDataColumn("IsFixed", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("5715b28f-f133-4683-a49f-8eead2762e37"))
        Columns.Add(columnIsFixed)
        columnIsFixed.ColumnType = ColumnType.DBColumn
        columnIsFixed.DBIsRequired = True
        columnLastModifiedBy = New FENSALIXDataColumn("LastModifiedBy", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("83866c55-1d22-436b-bff0-3c7d6c4197af"))
        Columns.Add(columnLastModifiedBy)
        columnLastModifiedBy.ColumnType = ColumnType.DBColumn
        columnLastModifiedBy.DBIsRequired = False
        columnLastModifiedBy.MaxLength = 50
        columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("9de91cc6-58b8-4fa3-9f5e-1106da114154"))
        Columns.Add(columnLastModifiedDate)
        columnLastModifiedDate.ColumnType = ColumnType.DBColumn
        columnLastModifiedDate.DBIsRequired = False
        columnScriptDefinitionID = New FENSALIXDataColumn("ScriptDefinitionID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("d3787221-cd37-44fa-b4a8-15891aaf2783"))
        Columns.Add(columnScriptDefinitionID)
        columnScriptDefinitionID.ColumnType = ColumnType.DBColumn
        columnScriptDefinitionID.DBIsRequired = True
        columnScriptDefinitionID.AllowDBNull = False
        columnScriptName = New FENSALIXDataColumn("ScriptName", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("04698fb7-a2e7-4618-9cee-eebcafcf12e3"))
        Columns.Add(columnScriptName)
        columnScriptName.ColumnType = ColumnType.DBColumn
        columnScriptName.DBIsRequired = True
        columnScriptName.MaxLength = 128
        columnScriptTemplate = New FENSALIXDataColumn("ScriptTemplate", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("b5907c68-cc10-49fb-95ac-7ea659c81e27"))
        Columns.Add(columnScriptTemplate)
        columnScriptTemplate.ColumnType = ColumnType.DBColumn
        columnScriptTemplate.DBIsRequired = True
        columnScriptType = New FENSALIXDataColumn("ScriptType", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("d44460dd-a4a0-4c17-a2d8-e2c8f1e9f8b4"))
        Columns.Add(columnScriptType)
        columnScriptType.ColumnType = ColumnType.SQLOnlyExpressionColumn
        columnScriptType.DBIsRequired = False
        columnScriptType.MaxLength = 20
        columnScriptTypeID = New FENSALIXDataColumn("ScriptTypeID", GetType(Integer), Nothing, System.Data.MappingType.Element, New System.Guid("262409df-0146-4e75-b485-479a6231e6d7"))
        Columns.Add(columnScriptTypeID)
        columnScriptTypeID.ColumnType = ColumnType.DBColumn
        columnScriptTypeID.DBIsRequired = True

        Dim pk(0) As DataColumn
        pk(0) = columnScriptDefinitionID
        Me.Constraints.Add(New UniqueConstraint("PK_FENSALIX_Task_ScriptDefinition", pk, True))
        InitVars()
    End Sub

    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        Return New FENSALIX_Task_ScriptDefinitionRow(builder)
    End Function

    Public Function FindByScriptDefinitionID(ScriptDefinitionID As System.Guid) As FENSALIX_Task_ScriptDefinitionRow
        Return Me.Rows.Find(New Object() {ScriptDefinitionID})
    End Function

    Public Shared ReadOnly Property LinkFENSALIX_Task_QueuedScriptToFENSALIX_Task_ScriptDefinition As System.Guid
        Get
            Return New System.Guid("89d8f157-b3b1-40cf-aff9-05eea65ed23a")
        End Get
    End Property

End Class
#End Region


#End Region
