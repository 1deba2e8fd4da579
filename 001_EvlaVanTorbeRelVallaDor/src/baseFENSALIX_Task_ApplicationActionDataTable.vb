' Defines a typed table and row pair for application actions. The constructor runs InitClass,
' which builds nine columns with their identifier Guids, required flags and string length limits,
' puts a primary-key constraint on ApplicationActionID, and then calls InitVars. InitVars re-binds
' the private column fields by name when they point at another table's columns, and two column
' properties repair their own field on every read. Each row property reaches its column through
' the row's Table property, so the data it reads and writes depends on the column objects this
' table holds in its fields.
Option Strict Off
Option Explicit On
Option Infer On

Imports System
Imports System.Data
Imports System.ComponentModel
Imports EvlaVan.TorbeRel.VallaDor.DataAccess


''' <summary>
''' Typed table for application actions. InitClass builds its nine columns and makes
''' ApplicationActionID the primary key; its rows are FENSALIX_Task_ApplicationActionRow.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()>  _
Public Class baseFENSALIX_Task_ApplicationActionDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_Task_ApplicationActionRow, FENSALIXDataTableAdapter)
    
    ''' <summary>
    ''' InitClass fills every one of these fields. InitVars can later replace them with columns
    ''' looked up by name, and a field becomes Nothing when that name is absent from Columns.
    ''' </summary>
    Private columnActionTypeName As FENSALIXDataColumn
    
    Private columnApplicationActionID As FENSALIXDataColumn
    
    Private columnConfigurationPanelTypeName As FENSALIXDataColumn
    
    Private columnDataSource As FENSALIXDataColumn
    
    Private columnDataSourceID As FENSALIXDataColumn
    
    Private columnDefaultMaxExpectedDuration As FENSALIXDataColumn
    
    Private columnDescription As FENSALIXDataColumn
    
    Private columnIsCAF As FENSALIXDataColumn
    
    Private columnLastModifiedDate As FENSALIXDataColumn
    
    ''' <summary>
    ''' Forwards each column change to the base handler without change, so this table adds no
    ''' reaction of its own to edits.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub
    
    ''' <summary>
    ''' Friend limits construction to this assembly. InitClass must run here so that the columns and
    ''' the key exist before any row is created or loaded.
    ''' </summary>
    Friend Sub New()
        MyBase.New("FENSALIX_Task_ApplicationAction")
        Me.InitClass
    End Sub
    
    ''' <summary>
    ''' Returns one fixed identifier for the table as a whole. It is separate from the per-column
    ''' identifiers assigned in InitClass and InitVars.
    ''' </summary>
    Public Overrides ReadOnly Property DataSourceID() As Guid
        Get
            Return New Guid("e6c6e955-b5fe-4f09-a34f-7fde73510a7f")
        End Get
    End Property
    
    Public ReadOnly Property ActionTypeNameColumn() As FENSALIXDataColumn
        Get
            Return Me.columnActionTypeName
        End Get
    End Property
    
    Public ReadOnly Property ApplicationActionIDColumn() As FENSALIXDataColumn
        Get
            Return Me.columnApplicationActionID
        End Get
    End Property
    
    Public ReadOnly Property ConfigurationPanelTypeNameColumn() As FENSALIXDataColumn
        Get
            Return Me.columnConfigurationPanelTypeName
        End Get
    End Property
    
    Public ReadOnly Property DataSourceColumn() As FENSALIXDataColumn
        Get
            Return Me.columnDataSource
        End Get
    End Property
    
    ''' <summary>
    ''' This and LastModifiedDateColumn are the only column properties that check their field on
    ''' read. When the field is Nothing or belongs to another table, the column is looked up again
    ''' through FindColumn and cached before it is returned.
    ''' </summary>
    Public ReadOnly Property DataSourceIDColumn() As FENSALIXDataColumn
        Get
            If (Me.columnDataSourceID Is Nothing OrElse Not (Object.ReferenceEquals(Me.columnDataSourceID.Table, Me))) Then
                Me.columnDataSourceID = MyBase.FindColumn("DataSourceID", true)
            End If
            Return Me.columnDataSourceID
        End Get
    End Property
    
    Public ReadOnly Property DefaultMaxExpectedDurationColumn() As FENSALIXDataColumn
        Get
            Return Me.columnDefaultMaxExpectedDuration
        End Get
    End Property
    
    Public ReadOnly Property DescriptionColumn() As FENSALIXDataColumn
        Get
            Return Me.columnDescription
        End Get
    End Property
    
    Public ReadOnly Property IsCAFColumn() As FENSALIXDataColumn
        Get
            Return Me.columnIsCAF
        End Get
    End Property
    
    ''' <summary>
    ''' Same self-repair as DataSourceIDColumn: a missing field, or one pointing at another table's
    ''' column, is replaced with the result of FindColumn.
    ''' </summary>
    Public ReadOnly Property LastModifiedDateColumn() As FENSALIXDataColumn
        Get
            If (Me.columnLastModifiedDate Is Nothing OrElse Not (Object.ReferenceEquals(Me.columnLastModifiedDate.Table, Me))) Then
                Me.columnLastModifiedDate = MyBase.FindColumn("LastModifiedDate", true)
            End If
            Return Me.columnLastModifiedDate
        End Get
    End Property
    
    ''' <summary>
    ''' Re-binds each field to the column of the same name in Columns and reapplies its identifier
    ''' Guid, column type and required flag. Each Guid and flag here must match the one given in
    ''' InitClass, or a re-bound column would carry different metadata than a freshly built one.
    ''' </summary>
    Public Overrides Sub InitVars()
        ' Only ActionTypeName is tested. If it already belongs to this table, all nine fields are
        ' taken as current and nothing is re-bound. Right after InitClass every column belongs to
        ' this table, so the call at the end of InitClass skips this block.
        If (Not (Object.ReferenceEquals(Me.columnActionTypeName.Table, Me))) Then
            Me.columnActionTypeName = CType(MyBase.Columns("ActionTypeName"),FENSALIXDataColumn)
            ' The Columns indexer returns Nothing for a name that is not present. This check skips
            ' that column, so a table lacking some columns still gets its remaining fields bound.
            If (Not (Me.columnActionTypeName) Is Nothing) Then
                Me.columnActionTypeName.DataSourceColumnID = New Guid("29d9fec8-2f84-46a6-a0df-6c938f78afe4")
                Me.columnActionTypeName.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
                Me.columnActionTypeName.DBIsRequired = true
            End If
            Me.columnApplicationActionID = CType(MyBase.Columns("ApplicationActionID"),FENSALIXDataColumn)
            If (Not (Me.columnApplicationActionID) Is Nothing) Then
                Me.columnApplicationActionID.DataSourceColumnID = New Guid("52151910-cbc3-4cc0-a2a5-f7c93110a40b")
                Me.columnApplicationActionID.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
                Me.columnApplicationActionID.DBIsRequired = true
            End If
            Me.columnConfigurationPanelTypeName = CType(MyBase.Columns("ConfigurationPanelTypeName"),FENSALIXDataColumn)
            If (Not (Me.columnConfigurationPanelTypeName) Is Nothing) Then
                Me.columnConfigurationPanelTypeName.DataSourceColumnID = New Guid("4d543d83-b75e-4516-a668-2f1c411364f3")
                Me.columnConfigurationPanelTypeName.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
                Me.columnConfigurationPanelTypeName.DBIsRequired = false
            End If
            Me.columnDataSource = CType(MyBase.Columns("DataSource"),FENSALIXDataColumn)
            If (Not (Me.columnDataSource) Is Nothing) Then
                Me.columnDataSource.DataSourceColumnID = New Guid("3c0d0f7b-3bd7-40f5-aba0-ba26b0492fcb")
                Me.columnDataSource.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
                Me.columnDataSource.DBIsRequired = false
            End If
            Me.columnDataSourceID = CType(MyBase.Columns("DataSourceID"),FENSALIXDataColumn)
            If (Not (Me.columnDataSourceID) Is Nothing) Then
                Me.columnDataSourceID.DataSourceColumnID = New Guid("f6c91275-a9e2-4753-981d-b7de59cceb94")
                Me.columnDataSourceID.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
                Me.columnDataSourceID.DBIsRequired = false
            End If
            Me.columnDefaultMaxExpectedDuration = CType(MyBase.Columns("DefaultMaxExpectedDuration"),FENSALIXDataColumn)
            If (Not (Me.columnDefaultMaxExpectedDuration) Is Nothing) Then
                Me.columnDefaultMaxExpectedDuration.DataSourceColumnID = New Guid("016ce15f-8416-43e7-a292-ebb3916ce6f5")
                Me.columnDefaultMaxExpectedDuration.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
                Me.columnDefaultMaxExpectedDuration.DBIsRequired = false
            End If
            Me.columnDescription = CType(MyBase.Columns("Description"),FENSALIXDataColumn)
            If (Not (Me.columnDescription) Is Nothing) Then
                Me.columnDescription.DataSourceColumnID = New Guid("7bef8d77-4fcd-4d4a-b579-371250749566")
                Me.columnDescription.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
                Me.columnDescription.DBIsRequired = true
            End If
            Me.columnIsCAF = CType(MyBase.Columns("IsCAF"),FENSALIXDataColumn)
            If (Not (Me.columnIsCAF) Is Nothing) Then
                Me.columnIsCAF.DataSourceColumnID = New Guid("6a61fd23-06e5-49bd-ab6e-36b51476e8ef")
                Me.columnIsCAF.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
                Me.columnIsCAF.DBIsRequired = true
            End If
            Me.columnLastModifiedDate = CType(MyBase.Columns("LastModifiedDate"),FENSALIXDataColumn)
            If (Not (Me.columnLastModifiedDate) Is Nothing) Then
                Me.columnLastModifiedDate.DataSourceColumnID = New Guid("34461198-2856-42a9-8e01-3a63780d61a0")
                Me.columnLastModifiedDate.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
                Me.columnLastModifiedDate.DBIsRequired = false
            End If
        End If
    End Sub
    
    ''' <summary>
    ''' Builds the schema in a fixed order. Each column is created with its name, type and
    ''' identifier Guid, added to Columns, and then given its column type, required flag and, for
    ''' strings, a maximum length. The key constraint is added only after all columns are in place,
    ''' because a constraint's columns must already belong to the table.
    ''' </summary>
    Private Sub InitClass()
        Me.CanRemoveColumnsNotNeeded = true
        Me.columnActionTypeName = New FENSALIXDataColumn("ActionTypeName", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("29d9fec8-2f84-46a6-a0df-6c938f78afe4"))
        MyBase.Columns.Add(Me.columnActionTypeName)
        Me.columnActionTypeName.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
        Me.columnActionTypeName.DBIsRequired = true
        ' Caps ActionTypeName at 128 characters. A 129-character value written to this column
        ' fails the DataColumn length check.
        Me.columnActionTypeName.MaxLength = 128
        Me.columnApplicationActionID = New FENSALIXDataColumn("ApplicationActionID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("52151910-cbc3-4cc0-a2a5-f7c93110a40b"))
        MyBase.Columns.Add(Me.columnApplicationActionID)
        Me.columnApplicationActionID.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
        Me.columnApplicationActionID.DBIsRequired = true
        ' AllowDBNull False is set only on the key column. The table therefore refuses a row with
        ' no ApplicationActionID, even though the row property is typed as a nullable Guid.
        Me.columnApplicationActionID.AllowDBNull = false
        Me.columnConfigurationPanelTypeName = New FENSALIXDataColumn("ConfigurationPanelTypeName", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("4d543d83-b75e-4516-a668-2f1c411364f3"))
        MyBase.Columns.Add(Me.columnConfigurationPanelTypeName)
        Me.columnConfigurationPanelTypeName.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
        Me.columnConfigurationPanelTypeName.DBIsRequired = false
        ' Caps this column at 50 characters, the smallest limit in the table; the other three
        ' limited string columns each allow 128.
        Me.columnConfigurationPanelTypeName.MaxLength = 50
        Me.columnDataSource = New FENSALIXDataColumn("DataSource", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("3c0d0f7b-3bd7-40f5-aba0-ba26b0492fcb"))
        MyBase.Columns.Add(Me.columnDataSource)
        Me.columnDataSource.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
        Me.columnDataSource.DBIsRequired = false
        Me.columnDataSource.MaxLength = 128
        Me.columnDataSourceID = New FENSALIXDataColumn("DataSourceID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("f6c91275-a9e2-4753-981d-b7de59cceb94"))
        MyBase.Columns.Add(Me.columnDataSourceID)
        Me.columnDataSourceID.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
        Me.columnDataSourceID.DBIsRequired = false
        Me.columnDefaultMaxExpectedDuration = New FENSALIXDataColumn("DefaultMaxExpectedDuration", GetType(Decimal), Nothing, System.Data.MappingType.Element, New Guid("016ce15f-8416-43e7-a292-ebb3916ce6f5"))
        MyBase.Columns.Add(Me.columnDefaultMaxExpectedDuration)
        Me.columnDefaultMaxExpectedDuration.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
        Me.columnDefaultMaxExpectedDuration.DBIsRequired = false
        Me.columnDescription = New FENSALIXDataColumn("Description", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("7bef8d77-4fcd-4d4a-b579-371250749566"))
        MyBase.Columns.Add(Me.columnDescription)
        Me.columnDescription.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
        Me.columnDescription.DBIsRequired = true
        Me.columnDescription.MaxLength = 128
        Me.columnIsCAF = New FENSALIXDataColumn("IsCAF", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("6a61fd23-06e5-49bd-ab6e-36b51476e8ef"))
        MyBase.Columns.Add(Me.columnIsCAF)
        Me.columnIsCAF.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
        Me.columnIsCAF.DBIsRequired = true
        Me.columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(DateTime), Nothing, System.Data.MappingType.Element, New Guid("34461198-2856-42a9-8e01-3a63780d61a0"))
        MyBase.Columns.Add(Me.columnLastModifiedDate)
        Me.columnLastModifiedDate.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
        Me.columnLastModifiedDate.DBIsRequired = false
        ' Dim pk(0) declares an upper bound of 0, so the key array holds exactly one column.
        Dim pk(0) As System.Data.DataColumn
        pk(0) = Me.columnApplicationActionID
        ' True marks this constraint as the primary key, which Rows.Find in
        ' FindByApplicationActionID needs. A second row with the same ApplicationActionID violates
        ' it and raises a ConstraintException while constraints are enforced.
        Me.Constraints.Add(New UniqueConstraint("PK_FENSALIX_Task_ApplicationAction", pk, true))
        Me.InitVars
    End Sub
    
    ''' <summary>
    ''' DataTable calls this factory whenever it creates a row, so the table's rows are
    ''' FENSALIX_Task_ApplicationActionRow and the CType in FindByApplicationActionID succeeds.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        Return New FENSALIX_Task_ApplicationActionRow(builder)
    End Function
    
    ''' <summary>
    ''' Looks up a row by the single-column primary key using a one-element key array. Rows.Find
    ''' returns Nothing when no row has that ID, and the cast passes Nothing through.
    ''' </summary>
    Public Function FindByApplicationActionID(ByVal ApplicationActionID As Guid) As FENSALIX_Task_ApplicationActionRow
        Return CType(Me.Rows.Find(New Object() {ApplicationActionID}),FENSALIX_Task_ApplicationActionRow)
    End Function
    
End Class

'''<summary>
'''Represents strongly named DataRow class.
'''</summary>
<System.Diagnostics.DebuggerStepThrough()>  _
Public Class FENSALIX_Task_ApplicationActionRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_Task_ApplicationActionDataTable)
    
    ''' <summary>
    ''' Reachable from this assembly and from subclasses. NewRowFromBuilder passes in the builder
    ''' supplied by the DataTable.
    ''' </summary>
    Protected Friend Sub New (ByVal rb As DataRowBuilder)
        MyBase.New(rb)
    End Sub
    
    ''' <summary>
    ''' Every getter passes the stored value through FENSALIXDataTypeConverter to the property
    ''' type. Every setter writes through FENSALIXDataSetLibrary.SetRowItemData instead of
    ''' assigning the item directly.
    ''' </summary>
    Public Property ActionTypeName() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.ActionTypeNameColumn))
        End Get
        Set
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ActionTypeNameColumn, value)
        End Set
    End Property
    
    ''' <summary>
    ''' The nullable return type does not relax the key rule: AllowDBNull on the column, not this
    ''' property, rejects a row added without an ID.
    ''' </summary>
    Public Property ApplicationActionID() As System.Nullable(Of Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Guid))(Me.GetItemData(Table.ApplicationActionIDColumn))
        End Get
        Set
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ApplicationActionIDColumn, value)
        End Set
    End Property
    
    Public Property ConfigurationPanelTypeName() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.ConfigurationPanelTypeNameColumn))
        End Get
        Set
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ConfigurationPanelTypeNameColumn, value)
        End Set
    End Property
    
    Public Property DataSource() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.DataSourceColumn))
        End Get
        Set
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataSourceColumn, value)
        End Set
    End Property
    
    ''' <summary>
    ''' Reads through DataSourceIDColumn, so this getter also benefits from that property's
    ''' re-lookup of a missing or foreign column.
    ''' </summary>
    Public Property DataSourceID() As System.Nullable(Of Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Guid))(Me.GetItemData(Table.DataSourceIDColumn))
        End Get
        Set
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataSourceIDColumn, value)
        End Set
    End Property
    
    Public Property DefaultMaxExpectedDuration() As System.Nullable(Of Decimal)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Decimal))(Me.GetItemData(Table.DefaultMaxExpectedDurationColumn))
        End Get
        Set
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DefaultMaxExpectedDurationColumn, value)
        End Set
    End Property
    
    Public Property Description() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.DescriptionColumn))
        End Get
        Set
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DescriptionColumn, value)
        End Set
    End Property
    
    Public Property IsCAF() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Table.IsCAFColumn))
        End Get
        Set
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsCAFColumn, value)
        End Set
    End Property
    
    Public Property LastModifiedDate() As System.Nullable(Of DateTime)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of DateTime))(Me.GetItemData(Table.LastModifiedDateColumn))
        End Get
        Set
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LastModifiedDateColumn, value)
        End Set
    End Property
    
End Class
