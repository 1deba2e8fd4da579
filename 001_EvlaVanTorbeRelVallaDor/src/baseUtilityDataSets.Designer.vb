Option Explicit On
Imports Microsoft.VisualBasic
Imports System
Imports System.ComponentModel
Imports System.Data
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' Represents the strongly named DataTable class.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class baseCCC_FieldLayoutGridDataTable
    Inherits FENSALIXTypedDataTableBase(Of CCC_FieldLayoutGridRow, FENSALIXDataTableAdapter)

    Private columnCreatedBy As CCCDataColumn
    Private columnCreatedDate As CCCDataColumn
    Private columnDataSourceLink As CCCDataColumn
    Private columnDataViewID As CCCDataColumn
    Private columnDetailsFormFieldLayoutID As CCCDataColumn
    Private columnFieldLayoutDataSourceID As CCCDataColumn
    Private columnFieldLayoutGridID As CCCDataColumn
    Private columnFieldLayoutID As CCCDataColumn
    Private columnGridDataSourceLink As CCCDataColumn
    Private columnLastModifiedBy As CCCDataColumn
    Private columnLastModifiedDate As CCCDataColumn
    Private columnTabName As CCCDataColumn
    Private columnTabOrder As CCCDataColumn

    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    Friend Sub New()
        MyBase.New("CCC_FieldLayoutGrid")
        InitClass()
    End Sub

    Public Overrides ReadOnly Property DataSourceID() As System.Guid
        Get
            Return New Guid("7dd040a4-dcab-4eaa-9a7d-425de72527f6")
        End Get
    End Property

    Public ReadOnly Property CreatedByColumn() As CCCDataColumn
        Get
            If (Me.columnCreatedBy Is Nothing) OrElse (Me.columnCreatedBy.Table IsNot Me) Then Me.columnCreatedBy = MyBase.FindColumn("CreatedBy", True)
            Return Me.columnCreatedBy
        End Get
    End Property

    Public ReadOnly Property CreatedDateColumn() As CCCDataColumn
        Get
            If (Me.columnCreatedDate Is Nothing) OrElse (Me.columnCreatedDate.Table IsNot Me) Then Me.columnCreatedDate = MyBase.FindColumn("CreatedDate", True)
            Return Me.columnCreatedDate
        End Get
    End Property

    Public ReadOnly Property DataSourceLinkColumn() As CCCDataColumn
        Get
            Return Me.columnDataSourceLink
        End Get
    End Property

    Public ReadOnly Property DataViewIDColumn() As CCCDataColumn
        Get
            If (Me.columnDataViewID Is Nothing) OrElse (Me.columnDataViewID.Table IsNot Me) Then Me.columnDataViewID = MyBase.FindColumn("DataViewID", True)
            Return Me.columnDataViewID
        End Get
    End Property

    Public ReadOnly Property DetailsFormFieldLayoutIDColumn() As CCCDataColumn
        Get
            If (Me.columnDetailsFormFieldLayoutID Is Nothing) OrElse (Me.columnDetailsFormFieldLayoutID.Table IsNot Me) Then Me.columnDetailsFormFieldLayoutID = MyBase.FindColumn("DetailsFormFieldLayoutID", True)
            Return Me.columnDetailsFormFieldLayoutID
        End Get
    End Property

    Public ReadOnly Property FieldLayoutDataSourceIDColumn() As CCCDataColumn
        Get
            If (Me.columnFieldLayoutDataSourceID Is Nothing) OrElse (Me.columnFieldLayoutDataSourceID.Table IsNot Me) Then Me.columnFieldLayoutDataSourceID = MyBase.FindColumn("FieldLayoutDataSourceID", True)
            Return Me.columnFieldLayoutDataSourceID
        End Get
    End Property

    Public ReadOnly Property FieldLayoutGridIDColumn() As CCCDataColumn
        Get
            Return Me.columnFieldLayoutGridID
        End Get
    End Property

    Public ReadOnly Property FieldLayoutIDColumn() As CCCDataColumn
        Get
            Return Me.columnFieldLayoutID
        End Get
    End Property

    Public ReadOnly Property GridDataSourceLinkColumn() As CCCDataColumn
        Get
            If (Me.columnGridDataSourceLink Is Nothing) OrElse (Me.columnGridDataSourceLink.Table IsNot Me) Then Me.columnGridDataSourceLink = MyBase.FindColumn("GridDataSourceLink", True)
            Return Me.columnGridDataSourceLink
        End Get
    End Property

    Public ReadOnly Property LastModifiedByColumn() As CCCDataColumn
        Get
            If (Me.columnLastModifiedBy Is Nothing) OrElse (Me.columnLastModifiedBy.Table IsNot Me) Then Me.columnLastModifiedBy = MyBase.FindColumn("LastModifiedBy", True)
            Return Me.columnLastModifiedBy
        End Get
    End Property

    Public ReadOnly Property LastModifiedDateColumn() As CCCDataColumn
        Get
            If (Me.columnLastModifiedDate Is Nothing) OrElse (Me.columnLastModifiedDate.Table IsNot Me) Then Me.columnLastModifiedDate = MyBase.FindColumn("LastModifiedDate", True)
            Return Me.columnLastModifiedDate
        End Get
    End Property

    Public ReadOnly Property TabNameColumn() As CCCDataColumn
        Get
            Return Me.columnTabName
        End Get
    End Property

    Public ReadOnly Property TabOrderColumn() As CCCDataColumn
        Get
            If (Me.columnTabOrder Is Nothing) OrElse (Me.columnTabOrder.Table IsNot Me) Then Me.columnTabOrder = MyBase.FindColumn("TabOrder", True)
            Return Me.columnTabOrder
        End Get
    End Property

    Public Overrides Sub InitVars()
        If Me.columnCreatedBy.Table IsNot Me Then
            Me.columnCreatedBy = CType(MyBase.Columns("CreatedBy"), CCCDataColumn)
            If Me.columnCreatedBy IsNot Nothing Then
                Me.columnCreatedBy.DataSourceColumnID = New Guid("c6903361-e61b-420d-aba5-5b6a9ca16898")
                Me.columnCreatedBy.ColumnType = ColumnType.DBColumn
                Me.columnCreatedBy.DBIsRequired = False
            End If
            Me.columnCreatedDate = CType(MyBase.Columns("CreatedDate"), CCCDataColumn)
            If Me.columnCreatedDate IsNot Nothing Then
                Me.columnCreatedDate.DataSourceColumnID = New Guid("5e8582a5-0454-4d70-b504-3be584491e66")
                Me.columnCreatedDate.ColumnType = ColumnType.DBColumn
                Me.columnCreatedDate.DBIsRequired = False
            End If
            Me.columnDataSourceLink = CType(MyBase.Columns("DataSourceLink"), CCCDataColumn)
            If Me.columnDataSourceLink IsNot Nothing Then
                Me.columnDataSourceLink.DataSourceColumnID = New Guid("55e10486-390b-4bf2-a1ac-fb3ed5f21fea")
                Me.columnDataSourceLink.ColumnType = ColumnType.DBColumn
                Me.columnDataSourceLink.DBIsRequired = True
            End If
            Me.columnDataViewID = CType(MyBase.Columns("DataViewID"), CCCDataColumn)
            If Me.columnDataViewID IsNot Nothing Then
                Me.columnDataViewID.DataSourceColumnID = New Guid("85c590c5-9223-4418-bf23-730e2d343d52")
                Me.columnDataViewID.ColumnType = ColumnType.DBColumn
                Me.columnDataViewID.DBIsRequired = False
            End If
            Me.columnDetailsFormFieldLayoutID = CType(MyBase.Columns("DetailsFormFieldLayoutID"), CCCDataColumn)
            If Me.columnDetailsFormFieldLayoutID IsNot Nothing Then
                Me.columnDetailsFormFieldLayoutID.DataSourceColumnID = New Guid("58b4891b-3b4d-438a-ba18-0332f7e22598")
                Me.columnDetailsFormFieldLayoutID.ColumnType = ColumnType.DBColumn
                Me.columnDetailsFormFieldLayoutID.DBIsRequired = False
            End If
            Me.columnFieldLayoutDataSourceID = CType(MyBase.Columns("FieldLayoutDataSourceID"), CCCDataColumn)
            If Me.columnFieldLayoutDataSourceID IsNot Nothing Then
                Me.columnFieldLayoutDataSourceID.DataSourceColumnID = New Guid("fbc261b8-d22f-4fee-95cf-7002c90f8a0d")
                Me.columnFieldLayoutDataSourceID.ColumnType = ColumnType.DBColumn
                Me.columnFieldLayoutDataSourceID.DBIsRequired = False
            End If
            Me.columnFieldLayoutGridID = CType(MyBase.Columns("FieldLayoutGridID"), CCCDataColumn)
            If Me.columnFieldLayoutGridID IsNot Nothing Then
                Me.columnFieldLayoutGridID.DataSourceColumnID = New Guid("5fcd5450-bf7b-4db3-adf2-7d6a1d5c760e")
                Me.columnFieldLayoutGridID.ColumnType = ColumnType.DBColumn
                Me.columnFieldLayoutGridID.DBIsRequired = True
            End If
            Me.columnFieldLayoutID = CType(MyBase.Columns("FieldLayoutID"), CCCDataColumn)
            If Me.columnFieldLayoutID IsNot Nothing Then
                Me.columnFieldLayoutID.DataSourceColumnID = New Guid("11f75bbb-fdeb-4669-8d6f-44f81e5a196c")
                Me.columnFieldLayoutID.ColumnType = ColumnType.DBColumn
                Me.columnFieldLayoutID.DBIsRequired = True
            End If
            Me.columnGridDataSourceLink = CType(MyBase.Columns("GridDataSourceLink"), CCCDataColumn)
            If Me.columnGridDataSourceLink IsNot Nothing Then
                Me.columnGridDataSourceLink.DataSourceColumnID = New Guid("8f4579a6-1f1e-4586-904e-23dd4f971653")
                Me.columnGridDataSourceLink.ColumnType = ColumnType.DBColumn
                Me.columnGridDataSourceLink.DBIsRequired = False
            End If
            Me.columnLastModifiedBy = CType(MyBase.Columns("LastModifiedBy"), CCCDataColumn)
            If Me.columnLastModifiedBy IsNot Nothing Then
                Me.columnLastModifiedBy.DataSourceColumnID = New Guid("f989aaae-96fc-494e-8598-da76bcb77a01")
                Me.columnLastModifiedBy.ColumnType = ColumnType.DBColumn
                Me.columnLastModifiedBy.DBIsRequired = False
            End If
            Me.columnLastModifiedDate = CType(MyBase.Columns("LastModifiedDate"), CCCDataColumn)
            If Me.columnLastModifiedDate IsNot Nothing Then
                Me.columnLastModifiedDate.DataSourceColumnID = New Guid("74afa701-4fbb-45d1-905c-82938a50629f")
                Me.columnLastModifiedDate.ColumnType = ColumnType.DBColumn
                Me.columnLastModifiedDate.DBIsRequired = False
            End If
            Me.columnTabName = CType(MyBase.Columns("TabName"), CCCDataColumn)
            If Me.columnTabName IsNot Nothing Then
                Me.columnTabName.DataSourceColumnID = New Guid("d00326b2-77e0-4c6e-931e-ec27b4f8d28b")
                Me.columnTabName.ColumnType = ColumnType.DBColumn
                Me.columnTabName.DBIsRequired = False
            End If
            Me.columnTabOrder = CType(MyBase.Columns("TabOrder"), CCCDataColumn)
            If Me.columnTabOrder IsNot Nothing Then
                Me.columnTabOrder.DataSourceColumnID = New Guid("066f7b34-8f84-4cca-9626-66bded5d3aeb")
                Me.columnTabOrder.ColumnType = ColumnType.DBColumn
                Me.columnTabOrder.DBIsRequired = False
            End If
        End If
    End Sub

    Private Sub InitClass()
        Me.CanRemoveColumnsNotNeeded = True
        Me.columnCreatedBy = New CCCDataColumn("CreatedBy", GetType(String), Nothing, MappingType.Element, New Guid("c6903361-e61b-420d-aba5-5b6a9ca16898"))
        MyBase.Columns.Add(Me.columnCreatedBy)
        Me.columnCreatedBy.ColumnType = ColumnType.DBColumn
        Me.columnCreatedBy.DBIsRequired = False
        Me.columnCreatedBy.MaxLength = 50
        Me.columnCreatedDate = New CCCDataColumn("CreatedDate", GetType(Date), Nothing, MappingType.Element, New Guid("5e8582a5-0454-4d70-b504-3be584491e66"))
        MyBase.Columns.Add(Me.columnCreatedDate)
        Me.columnCreatedDate.ColumnType = ColumnType.DBColumn
        Me.columnCreatedDate.DBIsRequired = False
        Me.columnDataSourceLink = New CCCDataColumn("DataSourceLink", GetType(String), Nothing, MappingType.Element, New Guid("55e10486-390b-4bf2-a1ac-fb3ed5f21fea"))
        MyBase.Columns.Add(Me.columnDataSourceLink)
        Me.columnDataSourceLink.ColumnType = ColumnType.DBColumn
        Me.columnDataSourceLink.DBIsRequired = True
        Me.columnDataSourceLink.MaxLength = 128
        Me.columnDataViewID = New CCCDataColumn("DataViewID", GetType(System.Guid), Nothing, MappingType.Element, New Guid("85c590c5-9223-4418-bf23-730e2d343d52"))
        MyBase.Columns.Add(Me.columnDataViewID)
        Me.columnDataViewID.ColumnType = ColumnType.DBColumn
        Me.columnDataViewID.DBIsRequired = False
        Me.columnDetailsFormFieldLayoutID = New CCCDataColumn("DetailsFormFieldLayoutID", GetType(System.Guid), Nothing, MappingType.Element, New Guid("58b4891b-3b4d-438a-ba18-0332f7e22598"))
        MyBase.Columns.Add(Me.columnDetailsFormFieldLayoutID)
        Me.columnDetailsFormFieldLayoutID.ColumnType = ColumnType.DBColumn
        Me.columnDetailsFormFieldLayoutID.DBIsRequired = False
        Me.columnFieldLayoutDataSourceID = New CCCDataColumn("FieldLayoutDataSourceID", GetType(System.Guid), Nothing, MappingType.Element, New Guid("fbc261b8-d22f-4fee-95cf-7002c90f8a0d"))
        MyBase.Columns.Add(Me.columnFieldLayoutDataSourceID)
        Me.columnFieldLayoutDataSourceID.ColumnType = ColumnType.DBColumn
        Me.columnFieldLayoutDataSourceID.DBIsRequired = False
        Me.columnFieldLayoutGridID = New CCCDataColumn("FieldLayoutGridID", GetType(System.Guid), Nothing, MappingType.Element, New Guid("5fcd5450-bf7b-4db3-adf2-7d6a1d5c760e"))
        MyBase.Columns.Add(Me.columnFieldLayoutGridID)
        Me.columnFieldLayoutGridID.ColumnType = ColumnType.DBColumn
        Me.columnFieldLayoutGridID.DBIsRequired = True
        Me.columnFieldLayoutGridID.AllowDBNull = False
        Me.columnFieldLayoutID = New CCCDataColumn("FieldLayoutID", GetType(System.Guid), Nothing, MappingType.Element, New Guid("11f75bbb-fdeb-4669-8d6f-44f81e5a196c"))
        MyBase.Columns.Add(Me.columnFieldLayoutID)
        Me.columnFieldLayoutID.ColumnType = ColumnType.DBColumn
        Me.columnFieldLayoutID.DBIsRequired = True
        Me.columnGridDataSourceLink = New CCCDataColumn("GridDataSourceLink", GetType(String), Nothing, MappingType.Element, New Guid("8f4579a6-1f1e-4586-904e-23dd4f971653"))
        MyBase.Columns.Add(Me.columnGridDataSourceLink)
        Me.columnGridDataSourceLink.ColumnType = ColumnType.DBColumn
        Me.columnGridDataSourceLink.DBIsRequired = False
        Me.columnGridDataSourceLink.MaxLength = 128
        Me.columnLastModifiedBy = New CCCDataColumn("LastModifiedBy", GetType(String), Nothing, MappingType.Element, New Guid("f989aaae-96fc-494e-8598-da76bcb77a01"))
        MyBase.Columns.Add(Me.columnLastModifiedBy)
        Me.columnLastModifiedBy.ColumnType = ColumnType.DBColumn
        Me.columnLastModifiedBy.DBIsRequired = False
        Me.columnLastModifiedBy.MaxLength = 50
        Me.columnLastModifiedDate = New CCCDataColumn("LastModifiedDate", GetType(Date), Nothing, MappingType.Element, New Guid("74afa701-4fbb-45d1-905c-82938a50629f"))
        MyBase.Columns.Add(Me.columnLastModifiedDate)
        Me.columnLastModifiedDate.ColumnType = ColumnType.DBColumn
        Me.columnLastModifiedDate.DBIsRequired = False
        Me.columnTabName = New CCCDataColumn("TabName", GetType(String), Nothing, MappingType.Element, New Guid("d00326b2-77e0-4c6e-931e-ec27b4f8d28b"))
        MyBase.Columns.Add(Me.columnTabName)
        Me.columnTabName.ColumnType = ColumnType.DBColumn
        Me.columnTabName.DBIsRequired = False
        Me.columnTabName.MaxLength = 128
        Me.columnTabOrder = New CCCDataColumn("TabOrder", GetType(Integer), Nothing, MappingType.Element, New Guid("066f7b34-8f84-4cca-9626-66bded5d3aeb"))
        MyBase.Columns.Add(Me.columnTabOrder)
        Me.columnTabOrder.ColumnType = ColumnType.DBColumn
        Me.columnTabOrder.DBIsRequired = False
        Me.Constraints.Add(New UniqueConstraint("PK_CCC_FieldLayoutGrid", New DataColumn() {Me.columnFieldLayoutGridID}, True))
        Me.InitVars()
    End Sub

    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        Return New CCC_FieldLayoutGridRow(builder)
    End Function

    Public Function FindByFieldLayoutGridID(ByVal FieldLayoutGridID As Guid) As CCC_FieldLayoutGridRow
        Return CType(Me.Rows.Find(New Object() {FieldLayoutGridID}), CCC_FieldLayoutGridRow)
    End Function

    Public Shared ReadOnly Property LinkCCC_FieldLayoutGridToCCC_FieldLayout() As System.Guid
        Get
            Return New Guid("513ddc0f-4ca6-4c6f-8871-eb196732a587")
        End Get
    End Property
End Class


<System.Diagnostics.DebuggerStepThrough()> _
Public Class CCC_FieldLayoutGridRow
    Inherits FENSALIXTypedDataRowBase(Of CCC_FieldLayoutGridDataTable)

    Protected Friend Sub New(ByVal rb As DataRowBuilder)
        MyBase.New(rb)
    End Sub

    Public Property CreatedBy() As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(GetItemData(CType(Me.Table.CreatedByColumn, CCCDataColumn)))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, CType(Me.Table.CreatedByColumn, CCCDataColumn), value)
        End Set
    End Property

    Public Property CreatedDate() As Nullable(Of Date)
        Get
            Return CCCDataTypeConverter.Convert(Of Nullable(Of Date))(GetItemData(CType(Me.Table.CreatedDateColumn, CCCDataColumn)))
        End Get
        Set(ByVal value As Nullable(Of Date))
            CCCDataSetLibrary.SetRowItemData(Me, CType(Me.Table.CreatedDateColumn, CCCDataColumn), value)
        End Set
    End Property

    Public Property DataSourceLink() As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(GetItemData(CType(Me.Table.DataSourceLinkColumn, CCCDataColumn)))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, CType(Me.Table.DataSourceLinkColumn, CCCDataColumn), value)
        End Set
    End Property

    Public Property DataViewID() As Nullable(Of System.Guid)
        Get
            Return CCCDataTypeConverter.Convert(Of Nullable(Of System.Guid))(GetItemData(CType(Me.Table.DataViewIDColumn, CCCDataColumn)))
        End Get
        Set(ByVal value As Nullable(Of System.Guid))
            CCCDataSetLibrary.SetRowItemData(Me, CType(Me.Table.DataViewIDColumn, CCCDataColumn), value)
        End Set
    End Property

    Public Property DetailsFormFieldLayoutID() As Nullable(Of System.Guid)
        Get
            Return CCCDataTypeConverter.Convert(Of Nullable(Of System.Guid))(GetItemData(CType(Me.Table.DetailsFormFieldLayoutIDColumn, CCCDataColumn)))
        End Get
        Set(ByVal value As Nullable(Of System.Guid))
            CCCDataSetLibrary.SetRowItemData(Me, CType(Me.Table.DetailsFormFieldLayoutIDColumn, CCCDataColumn), value)
        End Set
    End Property

    Public Property FieldLayoutDataSourceID() As Nullable(Of System.Guid)
        Get
            Return CCCDataTypeConverter.Convert(Of Nullable(Of System.Guid))(GetItemData(CType(Me.Table.FieldLayoutDataSourceIDColumn, CCCDataColumn)))
        End Get
        Set(ByVal value As Nullable(Of System.Guid))
            CCCDataSetLibrary.SetRowItemData(Me, CType(Me.Table.FieldLayoutDataSourceIDColumn, CCCDataColumn), value)
        End Set
    End Property

    Public Property FieldLayoutGridID() As Nullable(Of System.Guid)
        Get
            Return CCCDataTypeConverter.Convert(Of Nullable(Of System.Guid))(GetItemData(CType(Me.Table.FieldLayoutGridIDColumn, CCCDataColumn)))
        End Get
        Set(ByVal value As Nullable(Of System.Guid))
            CCCDataSetLibrary.SetRowItemData(Me, CType(Me.Table.FieldLayoutGridIDColumn, CCCDataColumn), value)
        End Set
    End Property

    Public Property FieldLayoutID() As Nullable(Of System.Guid)
        Get
            Return CCCDataTypeConverter.Convert(Of Nullable(Of System.Guid))(GetItemData(CType(Me.Table.FieldLayoutIDColumn, CCCDataColumn)))
        End Get
        Set(ByVal value As Nullable(Of System.Guid))
            CCCDataSetLibrary.SetRowItemData(Me, CType(Me.Table.FieldLayoutIDColumn, CCCDataColumn), value)
        End Set
    End Property

    Public Property GridDataSourceLink() As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(GetItemData(CType(Me.Table.GridDataSourceLinkColumn, CCCDataColumn)))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, CType(Me.Table.GridDataSourceLinkColumn, CCCDataColumn), value)
        End Set
    End Property

    Public Property LastModifiedBy() As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(GetItemData(CType(Me.Table.LastModifiedByColumn, CCCDataColumn)))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, CType(Me.Table.LastModifiedByColumn, CCCDataColumn), value)
        End Set
    End Property

    Public Property LastModifiedDate() As Nullable(Of Date)
        Get
            Return CCCDataTypeConverter.Convert(Of Nullable(Of Date))(GetItemData(CType(Me.Table.LastModifiedDateColumn, CCCDataColumn)))
        End Get
        Set(ByVal value As Nullable(Of Date))
            CCCDataSetLibrary.SetRowItemData(Me, CType(Me.Table.LastModifiedDateColumn, CCCDataColumn), value)
        End Set
    End Property

    Public Property TabName() As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(GetItemData(CType(Me.Table.TabNameColumn, CCCDataColumn)))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, CType(Me.Table.TabNameColumn, CCCDataColumn), value)
        End Set
    End Property

    Public Property TabOrder() As Nullable(Of Integer)
        Get
            Return CCCDataTypeConverter.Convert(Of Nullable(Of Integer))(GetItemData(CType(Me.Table.TabOrderColumn, CCCDataColumn)))
        End Get
        Set(ByVal value As Nullable(Of Integer))
            CCCDataSetLibrary.SetRowItemData(Me, CType(Me.Table.TabOrderColumn, CCCDataColumn), value)
        End Set
    End Property


End Class
