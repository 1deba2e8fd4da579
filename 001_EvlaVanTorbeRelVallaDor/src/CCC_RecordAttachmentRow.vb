' Exposes one attachment record as a typed row. Each property looks up its column object on the
' owning Table, converts the stored value to the property's type through CCCDataTypeConverter, and
' writes back through CCCDataSetLibrary.SetRowItemData instead of assigning the column directly.
' The column objects come from the table, so the table must have built them before any property is
' read or set. Value-type columns are exposed as nullable types, so callers must handle Nothing
' for dates, IDs, sizes, flags and the storage type.
Imports System.Drawing.Image
''' <summary>
''' DebuggerStepThrough makes the debugger step over these accessors instead of into them.
''' </summary>
<System.Diagnostics.DebuggerStepThrough>
Public Class CCC_RecordAttachmentRow
	Inherits FENSALIXTypedDataRowBase(Of CCC_RecordAttachmentDataTable)

	''' <summary>
	''' Protected Friend limits construction to this assembly and to subclasses; ADO.NET passes in
	''' the DataRowBuilder when the table creates a row.
	''' </summary>
	Protected Friend Sub New(rb As System.Data.DataRowBuilder)
		MyBase.New(rb)
	End Sub

	Public Property AttachmentID As Guid?
		Get
			' Pairing GetItemData with a conversion means the caller gets a Guid? instead of the
			' raw object stored in the row.
			Return CCCDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.AttachmentIDColumn))
		End Get
		Set(value As Guid?)
			' Every setter writes through the same SetRowItemData call, so any handling that call
			' gives to Nothing or to the column type holds for all properties alike.
			CCCDataSetLibrary.SetRowItemData(Me, Table.AttachmentIDColumn, value)
		End Set
	End Property

	Public Property Caption As String
		Get
			Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.CaptionColumn))
		End Get
		Set(value As String)
			CCCDataSetLibrary.SetRowItemData(Me, Table.CaptionColumn, value)
		End Set
	End Property

	Public Property Categories As String
		Get
			Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.CategoriesColumn))
		End Get
		Set(value As String)
			CCCDataSetLibrary.SetRowItemData(Me, Table.CategoriesColumn, value)
		End Set
	End Property

	Public Property CreatedBy As String
		Get
			Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.CreatedByColumn))
		End Get
		Set(value As String)
			CCCDataSetLibrary.SetRowItemData(Me, Table.CreatedByColumn, value)
		End Set
	End Property

	Public Property CreatedDate As Date?
		Get
			Return CCCDataTypeConverter.Convert(Of Date?)(GetItemData(Table.CreatedDateColumn))
		End Get
		Set(value As Date?)
			CCCDataSetLibrary.SetRowItemData(Me, Table.CreatedDateColumn, value)
		End Set
	End Property

	Public Property DataSourceID As Guid?
		Get
			Return CCCDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.DataSourceIDColumn))
		End Get
		Set(value As Guid?)
			CCCDataSetLibrary.SetRowItemData(Me, Table.DataSourceIDColumn, value)
		End Set
	End Property

	Public Property FileID As Guid?
		Get
			Return CCCDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.FileIDColumn))
		End Get
		Set(value As Guid?)
			CCCDataSetLibrary.SetRowItemData(Me, Table.FileIDColumn, value)
		End Set
	End Property

	Public Property FileSize As Long?
		Get
			' The size is a Long?, so values beyond Integer range fit without overflow.
			Return CCCDataTypeConverter.Convert(Of Long?)(GetItemData(Table.FileSizeColumn))
		End Get
		Set(value As Long?)
			CCCDataSetLibrary.SetRowItemData(Me, Table.FileSizeColumn, value)
		End Set
	End Property

	Public Property FileStorageType As EvlaVan.TorbeRel.VallaDor.FileStorageType?
		Get
			' The storage type is read as a nullable enum, so callers should test HasValue before
			' branching on it.
			Return CCCDataTypeConverter.Convert(Of EvlaVan.TorbeRel.VallaDor.FileStorageType?)(GetItemData(Table.FileStorageTypeColumn))
		End Get
		Set(value As EvlaVan.TorbeRel.VallaDor.FileStorageType?)
			CCCDataSetLibrary.SetRowItemData(Me, Table.FileStorageTypeColumn, value)
		End Set
	End Property

	Public Property ImageThumb As Byte()
		Get
			' The thumbnail is a byte array, which is a reference type, so Nothing can come back
			' even though the signature carries no nullable marker.
			Return CCCDataTypeConverter.Convert(Of Byte())(GetItemData(Table.ImageThumbColumn))
		End Get
		Set(value As Byte())
			CCCDataSetLibrary.SetRowItemData(Me, Table.ImageThumbColumn, value)
		End Set
	End Property

	Public Property IsConfidential As Boolean?
		Get
			Return CCCDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.IsConfidentialColumn))
		End Get
		Set(value As Boolean?)
			CCCDataSetLibrary.SetRowItemData(Me, Table.IsConfidentialColumn, value)
		End Set
	End Property

	Public Property LastModifiedBy As String
		Get
			Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.LastModifiedByColumn))
		End Get
		Set(value As String)
			CCCDataSetLibrary.SetRowItemData(Me, Table.LastModifiedByColumn, value)
		End Set
	End Property

	Public Property LastModifiedDate As Date?
		Get
			Return CCCDataTypeConverter.Convert(Of Date?)(GetItemData(Table.LastModifiedDateColumn))
		End Get
		Set(value As Date?)
			CCCDataSetLibrary.SetRowItemData(Me, Table.LastModifiedDateColumn, value)
		End Set
	End Property

	Public Property Notes As String
		Get
			Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.NotesColumn))
		End Get
		Set(value As String)
			CCCDataSetLibrary.SetRowItemData(Me, Table.NotesColumn, value)
		End Set
	End Property

	Public Property OriginalFileName As String
		Get
			Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.OriginalFileNameColumn))
		End Get
		Set(value As String)
			CCCDataSetLibrary.SetRowItemData(Me, Table.OriginalFileNameColumn, value)
		End Set
	End Property

	Public Property RowDescription As String
		Get
			Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.RowDescriptionColumn))
		End Get
		Set(value As String)
			CCCDataSetLibrary.SetRowItemData(Me, Table.RowDescriptionColumn, value)
		End Set
	End Property

	Public Property RowPrimaryKeyValue As String
		Get
			' This is a String column, so a key of any other type has to be stored here as text.
			Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.RowPrimaryKeyValueColumn))
		End Get
		Set(value As String)
			CCCDataSetLibrary.SetRowItemData(Me, Table.RowPrimaryKeyValueColumn, value)
		End Set
	End Property

End Class
