Option Strict On
Option Explicit On

#If 1 Then
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

<System.Diagnostics.DebuggerStepThrough>
Partial Public Class FENSALIX_Task_ScriptDefinitionRow
       Inherits FENSALIXTypedDataRowBase(Of FENSALIX_Task_ScriptDefinitionDataTable)

       Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
           MyBase.New(rb)
       End Sub

	''' <summary> Gets\sets the Categories field of the Row </summary>
	Public Property Categories() As String
           Get
               Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.CategoriesColumn))
           End Get
           Set(value As String)
               FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CategoriesColumn, value)
           End Set
       End Property

	''' <summary> Gets\sets the CreatedBy field of the Row </summary>
	Public Property CreatedBy() As String
           Get
               Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.CreatedByColumn))
           End Get
           Set(value As String)
               FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CreatedByColumn, value)
           End Set
       End Property

	''' <summary> Gets\sets the CreatedDate field of the Row </summary>
	Public Property CreatedDate() As Date?
           Get
               Return FENSALIXDataTypeConverter.Convert(Of Date?)(GetItemData(Table.CreatedDateColumn))
           End Get
           Set(value As Date?)
               FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CreatedDateColumn, value)
           End Set
       End Property

	''' <summary> Gets\sets the DataSourceID field of the Row </summary>
	Public Property DataSourceID() As System.Guid?
           Get
               Return FENSALIXDataTypeConverter.Convert(Of System.Guid?)(GetItemData(Table.DataSourceIDColumn))
           End Get
           Set(value As System.Guid?)
               FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataSourceIDColumn, value)
           End Set
       End Property

	''' <summary> Gets\sets the FilterDataViewID field of the Row </summary>
	Public Property FilterDataViewID() As System.Guid?
           Get
               Return FENSALIXDataTypeConverter.Convert(Of System.Guid?)(GetItemData(Table.FilterDataViewIDColumn))
           End Get
           Set(value As System.Guid?)
               FENSALIXDataSetLibrary.SetRowItemData(Me, Table.FilterDataViewIDColumn, value)
           End Set
       End Property

	''' <summary> Gets\sets the IsFixed field of the Row </summary>
	Public Property IsFixed() As Boolean?
           Get
               Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.IsFixedColumn))
           End Get
           Set(value As Boolean?)
               FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsFixedColumn, value)
           End Set
       End Property

	''' <summary> Gets\sets the LastModifiedBy field of the Row </summary>
	Public Property LastModifiedBy() As String
           Get
               Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.LastModifiedByColumn))
           End Get
           Set(value As String)
               FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LastModifiedByColumn, value)
           End Set
       End Property

	''' <summary> Gets\sets the LastModifiedDate field of the Row </summary>
	Public Property LastModifiedDate() As Date?
           Get
               Return FENSALIXDataTypeConverter.Convert(Of Date?)(GetItemData(Table.LastModifiedDateColumn))
           End Get
           Set(value As Date?)
               FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LastModifiedDateColumn, value)
           End Set
       End Property

	''' <summary> Gets\sets the ScriptDefinitionID field of the Row </summary>
	Public Property ScriptDefinitionID() As System.Guid?
           Get
               Return FENSALIXDataTypeConverter.Convert(Of System.Guid?)(GetItemData(Table.ScriptDefinitionIDColumn))
           End Get
           Set(value As System.Guid?)
               FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ScriptDefinitionIDColumn, value)
           End Set
       End Property

	''' <summary> Gets\sets the ScriptName field of the Row </summary>
	Public Property ScriptName() As String
           Get
               Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ScriptNameColumn))
           End Get
           Set(value As String)
               FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ScriptNameColumn, value)
           End Set
       End Property

	''' <summary> Gets\sets the ScriptTemplate field of the Row </summary>
	Public Property ScriptTemplate() As String
           Get
               Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ScriptTemplateColumn))
           End Get
           Set(value As String)
               FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ScriptTemplateColumn, value)
           End Set
       End Property

	''' <summary> Gets\sets the ScriptType field of the Row </summary>
	Public Property ScriptType() As String
           Get
               Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ScriptTypeColumn))
           End Get
           Set(value As String)
               FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ScriptTypeColumn, value)
           End Set
       End Property

	''' <summary> Gets\sets the ScriptTypeID field of the Row </summary>
	Public Property ScriptTypeID() As TaskScriptType?
           Get
               Return FENSALIXDataTypeConverter.Convert(Of TaskScriptType?)(GetItemData(Table.ScriptTypeIDColumn))
           End Get
           Set(value As TaskScriptType?)
               FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ScriptTypeIDColumn, value)
           End Set
       End Property

End Class
#End If
