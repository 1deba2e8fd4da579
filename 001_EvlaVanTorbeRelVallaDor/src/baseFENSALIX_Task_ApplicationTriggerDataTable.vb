' Defines the typed table and row pair for application triggers that
' FENSALIX_Task_ApplicationTriggerDataTable extends. The constructor runs InitClass, which builds
' six columns, makes ApplicationTriggerID the primary key and calls InitVars to re-bind fields
' that point at another table's columns. The derived table filters on ApplicationTriggerIDColumn
' to load trigger rows, reads DataSourceID through the row class, and sets IsCAF to False as a
' default. Row properties convert values on read and write through the shared library helper.
Option Strict Off
Option Explicit On
Option Infer On

Imports System
Imports System.Data
Imports System.ComponentModel
Imports EvlaVan.TorbeRel.VallaDor.DataAccess


''' <summary>
''' Typed table for application triggers. InitClass builds six columns and makes
''' ApplicationTriggerID the primary key; FENSALIX_Task_ApplicationTriggerDataTable derives from
''' this class.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()>  _
Public Class baseFENSALIX_Task_ApplicationTriggerDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_Task_ApplicationTriggerRow, FENSALIXDataTableAdapter)
    
    ''' <summary>
    ''' InitClass sets each field. InitVars may replace a field with the same-named column from
    ''' Columns, leaving it Nothing if that name is gone.
    ''' </summary>
    Private columnApplicationTriggerID As FENSALIXDataColumn
    
    Private columnDataSource As FENSALIXDataColumn
    
    Private columnDataSourceID As FENSALIXDataColumn
    
    Private columnDescription As FENSALIXDataColumn
    
    Private columnIsCAF As FENSALIXDataColumn
    
    Private columnLastModifiedDate As FENSALIXDataColumn
    
    ''' <summary>
    ''' Adds nothing beyond the base handler; column changes are passed on unchanged.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub
    
    ''' <summary>
    ''' Friend keeps construction within the assembly. The derived table's constructors reach it
    ''' through MyBase.New, so InitClass runs before any filter or load in GetRelatedDataSourceID.
    ''' </summary>
    Friend Sub New()
        MyBase.New("FENSALIX_Task_ApplicationTrigger")
        Me.InitClass
    End Sub
    
    Public Overrides ReadOnly Property DataSourceID() As Guid
        Get
            Return New Guid("2d74bb24-dac9-4edd-b936-2c6af441e52f")
        End Get
    End Property
    
    ''' <summary>
    ''' GetRelatedDataSourceID passes this column to SetColumnFilter, so only rows matching the
    ''' requested trigger ID are loaded.
    ''' </summary>
    Public ReadOnly Property ApplicationTriggerIDColumn() As FENSALIXDataColumn
        Get
            Return Me.columnApplicationTriggerID
        End Get
    End Property
    
    Public ReadOnly Property DataSourceColumn() As FENSALIXDataColumn
        Get
            Return Me.columnDataSource
        End Get
    End Property
    
    ''' <summary>
    ''' This and LastModifiedDateColumn are the only column properties that re-resolve on read. A
    ''' field that is Nothing or belongs to another table is replaced through FindColumn before it
    ''' is returned.
    ''' </summary>
    Public ReadOnly Property DataSourceIDColumn() As FENSALIXDataColumn
        Get
            If (Me.columnDataSourceID Is Nothing OrElse Not (Object.ReferenceEquals(Me.columnDataSourceID.Table, Me))) Then
                Me.columnDataSourceID = MyBase.FindColumn("DataSourceID", true)
            End If
            Return Me.columnDataSourceID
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
    
    Public ReadOnly Property LastModifiedDateColumn() As FENSALIXDataColumn
        Get
            If (Me.columnLastModifiedDate Is Nothing OrElse Not (Object.ReferenceEquals(Me.columnLastModifiedDate.Table, Me))) Then
                Me.columnLastModifiedDate = MyBase.FindColumn("LastModifiedDate", true)
            End If
            Return Me.columnLastModifiedDate
        End Get
    End Property
    
    ''' <summary>
    ''' Re-binds the six fields by name and reapplies the same identifier Guids, column types and
    ''' required flags used in InitClass; the two places must stay in step.
    ''' </summary>
    Public Overrides Sub InitVars()
        ' Only ApplicationTriggerID is tested. When it belongs to this table, as it does at the
        ' end of InitClass, the whole block is skipped.
        If (Not (Object.ReferenceEquals(Me.columnApplicationTriggerID.Table, Me))) Then
            Me.columnApplicationTriggerID = CType(MyBase.Columns("ApplicationTriggerID"),FENSALIXDataColumn)
            ' The Columns indexer yields Nothing for an absent name, and such a column is left
            ' unconfigured while the remaining ones are still bound.
            If (Not (Me.columnApplicationTriggerID) Is Nothing) Then
                Me.columnApplicationTriggerID.DataSourceColumnID = New Guid("45949688-9e0d-4922-bc20-43f2aa22d090")
                Me.columnApplicationTriggerID.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
                Me.columnApplicationTriggerID.DBIsRequired = true
            End If
            Me.columnDataSource = CType(MyBase.Columns("DataSource"),FENSALIXDataColumn)
            If (Not (Me.columnDataSource) Is Nothing) Then
                Me.columnDataSource.DataSourceColumnID = New Guid("f6d16585-c2d9-4684-9d03-a12b0d93ea8b")
                Me.columnDataSource.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
                Me.columnDataSource.DBIsRequired = false
            End If
            Me.columnDataSourceID = CType(MyBase.Columns("DataSourceID"),FENSALIXDataColumn)
            If (Not (Me.columnDataSourceID) Is Nothing) Then
                Me.columnDataSourceID.DataSourceColumnID = New Guid("dc75af77-a075-4564-93aa-b22412800e35")
                Me.columnDataSourceID.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
                Me.columnDataSourceID.DBIsRequired = false
            End If
            Me.columnDescription = CType(MyBase.Columns("Description"),FENSALIXDataColumn)
            If (Not (Me.columnDescription) Is Nothing) Then
                Me.columnDescription.DataSourceColumnID = New Guid("bf44a16f-3265-47e2-be4f-63535bed1cae")
                Me.columnDescription.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
                Me.columnDescription.DBIsRequired = true
            End If
            Me.columnIsCAF = CType(MyBase.Columns("IsCAF"),FENSALIXDataColumn)
            If (Not (Me.columnIsCAF) Is Nothing) Then
                Me.columnIsCAF.DataSourceColumnID = New Guid("99d35226-7682-401e-989d-0a05221d96ae")
                Me.columnIsCAF.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
                Me.columnIsCAF.DBIsRequired = true
            End If
            Me.columnLastModifiedDate = CType(MyBase.Columns("LastModifiedDate"),FENSALIXDataColumn)
            If (Not (Me.columnLastModifiedDate) Is Nothing) Then
                Me.columnLastModifiedDate.DataSourceColumnID = New Guid("616a4f22-438e-4c73-8b50-6114bccd766b")
                Me.columnLastModifiedDate.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
                Me.columnLastModifiedDate.DBIsRequired = false
            End If
        End If
    End Sub
    
    ''' <summary>
    ''' Creates each column with its type and identifier Guid and adds it to Columns before setting
    ''' its flags. The key constraint comes after all columns exist, and InitVars comes last.
    ''' </summary>
    Private Sub InitClass()
        Me.CanRemoveColumnsNotNeeded = true
        Me.columnApplicationTriggerID = New FENSALIXDataColumn("ApplicationTriggerID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("45949688-9e0d-4922-bc20-43f2aa22d090"))
        MyBase.Columns.Add(Me.columnApplicationTriggerID)
        Me.columnApplicationTriggerID.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
        Me.columnApplicationTriggerID.DBIsRequired = true
        ' The key column is the only one that refuses DBNull. A row cannot be added without an
        ' ApplicationTriggerID, although the row property is a nullable Guid.
        Me.columnApplicationTriggerID.AllowDBNull = false
        Me.columnDataSource = New FENSALIXDataColumn("DataSource", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("f6d16585-c2d9-4684-9d03-a12b0d93ea8b"))
        MyBase.Columns.Add(Me.columnDataSource)
        Me.columnDataSource.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
        Me.columnDataSource.DBIsRequired = false
        ' Both limited string columns, DataSource and Description, allow 128 characters. A
        ' 129-character value fails the DataColumn length check.
        Me.columnDataSource.MaxLength = 128
        Me.columnDataSourceID = New FENSALIXDataColumn("DataSourceID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("dc75af77-a075-4564-93aa-b22412800e35"))
        MyBase.Columns.Add(Me.columnDataSourceID)
        Me.columnDataSourceID.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
        Me.columnDataSourceID.DBIsRequired = false
        Me.columnDescription = New FENSALIXDataColumn("Description", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("bf44a16f-3265-47e2-be4f-63535bed1cae"))
        MyBase.Columns.Add(Me.columnDescription)
        Me.columnDescription.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
        Me.columnDescription.DBIsRequired = true
        Me.columnDescription.MaxLength = 128
        Me.columnIsCAF = New FENSALIXDataColumn("IsCAF", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("99d35226-7682-401e-989d-0a05221d96ae"))
        MyBase.Columns.Add(Me.columnIsCAF)
        Me.columnIsCAF.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
        Me.columnIsCAF.DBIsRequired = true
        Me.columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(DateTime), Nothing, System.Data.MappingType.Element, New Guid("616a4f22-438e-4c73-8b50-6114bccd766b"))
        MyBase.Columns.Add(Me.columnLastModifiedDate)
        Me.columnLastModifiedDate.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
        Me.columnLastModifiedDate.DBIsRequired = false
        ' An upper bound of 0 gives a one-element array, matching the single-column key.
        Dim pk(0) As System.Data.DataColumn
        pk(0) = Me.columnApplicationTriggerID
        ' True makes this the primary key that FindByApplicationTriggerID searches. A duplicate
        ' trigger ID raises a ConstraintException while constraints are enforced.
        Me.Constraints.Add(New UniqueConstraint("PK_FENSALIX_Task_ApplicationTrigger", pk, true))
        Me.InitVars
    End Sub
    
    ''' <summary>
    ''' Lets the table create FENSALIX_Task_ApplicationTriggerRow instances, so casts to that
    ''' type succeed.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        Return New FENSALIX_Task_ApplicationTriggerRow(builder)
    End Function
    
    ''' <summary>
    ''' Rows.Find with a one-element key returns the matching row or Nothing, and the cast passes
    ''' Nothing through.
    ''' </summary>
    Public Function FindByApplicationTriggerID(ByVal ApplicationTriggerID As Guid) As FENSALIX_Task_ApplicationTriggerRow
        Return CType(Me.Rows.Find(New Object() {ApplicationTriggerID}),FENSALIX_Task_ApplicationTriggerRow)
    End Function
    
End Class

'''<summary>
'''Represents strongly named DataRow class.
'''</summary>
<System.Diagnostics.DebuggerStepThrough()>  _
Public Class FENSALIX_Task_ApplicationTriggerRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_Task_ApplicationTriggerDataTable)
    
    ''' <summary>
    ''' Called from NewRowFromBuilder with the builder that the DataTable supplies.
    ''' </summary>
    Protected Friend Sub New (ByVal rb As DataRowBuilder)
        MyBase.New(rb)
    End Sub
    
    Public Property ApplicationTriggerID() As System.Nullable(Of Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Guid))(Me.GetItemData(Table.ApplicationTriggerIDColumn))
        End Get
        Set
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ApplicationTriggerIDColumn, value)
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
    ''' The value GetRelatedDataSourceID returns comes from this getter, read through the
    ''' self-repairing DataSourceIDColumn.
    ''' </summary>
    Public Property DataSourceID() As System.Nullable(Of Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Guid))(Me.GetItemData(Table.DataSourceIDColumn))
        End Get
        Set
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataSourceIDColumn, value)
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
    
    ''' <summary>
    ''' CustomDefaultValues in the derived table writes False through this setter, so new rows start
    ''' with IsCAF set.
    ''' </summary>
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
