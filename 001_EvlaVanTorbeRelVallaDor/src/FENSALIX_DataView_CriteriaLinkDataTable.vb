' Exposes one criteria-link record as typed properties: three nullable Guid keys, a nullable
' modification time and two strings. Reads pass the raw cell value through the shared converter,
' and writes hand the row, column and value to the shared setter. The row class therefore holds no
' fields of its own. The adapter class beside it adds nothing to its base.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' Typed row for the criteria-link table. Each property reads through FENSALIXDataTypeConverter and
''' writes through FENSALIXDataSetLibrary.SetRowItemData, so new properties should use the same
''' pair. The debugger steps over its members.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class FENSALIX_DataView_CriteriaLinkRow
	Inherits FENSALIXTypedDataRowBase(Of FENSALIX_DataView_CriteriaLinkDataTable)

	''' <summary>
	''' System.Data does not let user code create a DataRowBuilder, so these rows are made by the
	''' table's row-creation path rather than by calling New directly.
	''' </summary>
	Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
		MyBase.New(rb)
	End Sub

	Public Property DataViewCriteriaExpressionID() As System.Nullable(Of System.Guid)
		Get
		' GetItemData reads the raw cell and the converter turns it into the declared type. The
		' other getters differ only in the column and the target type.
		Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(MyBase.GetItemData(Table.DataViewCriteriaExpressionIDColumn))
		End Get
		Set (ByVal value As System.Nullable(Of System.Guid))
		FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataViewCriteriaExpressionIDColumn, value)
		End Set
	End Property

	Public Property DataViewCriteriaLinkID() As System.Nullable(Of System.Guid)
		Get
		Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(MyBase.GetItemData(Table.DataViewCriteriaLinkIDColumn))
		End Get
		Set (ByVal value As System.Nullable(Of System.Guid))
		FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataViewCriteriaLinkIDColumn, value)
		End Set
	End Property

	Public Property DataViewID() As System.Nullable(Of System.Guid)
		Get
		Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(MyBase.GetItemData(Table.DataViewIDColumn))
		End Get
		Set (ByVal value As System.Nullable(Of System.Guid))
		FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataViewIDColumn, value)
		End Set
	End Property

	''' <summary>
	''' Nothing in this class stamps this date. It changes only through this setter or through other
	''' code that writes the column.
	''' </summary>
	Public Property LastModifiedDate() As System.Nullable(Of System.DateTime)
		Get
		Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.DateTime))(MyBase.GetItemData(Table.LastModifiedDateColumn))
		End Get
		Set (ByVal value As System.Nullable(Of System.DateTime))
		FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LastModifiedDateColumn, value)
		End Set
	End Property

	''' <summary>
	''' The text properties use the same pattern with Of String, and this class applies no length or
	''' format check before handing the value on.
	''' </summary>
	Public Property LinkedDataSourceColumnName() As String
		Get
		Return FENSALIXDataTypeConverter.Convert(Of String)(MyBase.GetItemData(Table.LinkedDataSourceColumnNameColumn))
		End Get
		Set (ByVal value As String)
		FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LinkedDataSourceColumnNameColumn, value)
		End Set
	End Property

	Public Property LinkedToDataViewCriteria() As String
		Get
		Return FENSALIXDataTypeConverter.Convert(Of String)(MyBase.GetItemData(Table.LinkedToDataViewCriteriaColumn))
		End Get
		Set (ByVal value As String)
		FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LinkedToDataViewCriteriaColumn, value)
		End Set
	End Property


End Class

''' <summary>
''' Declares no members. All loading and saving comes from FENSALIXDataTableAdapter.
''' </summary>
Public Class FENSALIX_DataView_CriteriaLinkDataTableAdapter
	Inherits FENSALIXDataTableAdapter
End Class
