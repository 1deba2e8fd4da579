' Exposes each column of a list record as a typed property, so callers read and write lists
' without casting cell values. Every getter fetches the raw cell with GetItemData and passes it
' through FENSALIXDataTypeConverter.Convert to the property's declared type. Every setter hands
' the value to SetRowItemData together with the row and the column. The list adapter's Load reads
' IsShared, OwnerSystemUserID and ListName from these rows to decide which loaded lists to remove.
' The list item table's NewRow copies a list row's values into a new item by matching column
' names.
Option Strict On
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXDataSetLibrary
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXCallStack
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXExceptions
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXTypeConversionLibrary
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXLinqLibrary
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXDataSourceLibrary
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXLogicLibrary
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXColumnEncryptionLibrary
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXStringLibrary
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXReflectionLibrary
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXDynamicSQLLibrary
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXFileIOLibrary
Imports EvlaVan.TorbeRel.VallaDor.CCCXMLLibrary
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXGlobals
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXDataViewLibrary
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXDataBaseSchemaTypeConverter
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' Typed row over FENSALIX_ListDataTable. The debugger steps over these accessors. Each
''' property reads its column through the owning table, so a row only works while it belongs to
''' a FENSALIX_ListDataTable.
''' </summary>
<Global.System.Diagnostics.DebuggerStepThrough()> _
Public Class FENSALIX_ListRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_ListDataTable)

    ''' <summary>
    ''' A DataRowBuilder is only handed out by a table while it builds a row, so instances come from
    ''' the table's NewRow rather than from direct construction.
    ''' </summary>
    Protected Friend Sub New(ByVal rb As DataRowBuilder)
        MyBase.New(rb)
    End Sub

    Public Property CreatedBy As System.String
        Get
            ' The column comes from the owning table's column property, not from a name string, so
            ' the converter receives exactly the cell this property is bound to and returns it as
            ' a String.
            Return FENSALIXDataTypeConverter.Convert(Of System.String)(GetItemData(Table.CreatedByColumn))
        End Get
        Set(value As System.String)
            ' Every setter in this class writes through the shared SetRowItemData helper, passing
            ' this row and the table's column, so any change to how values are stored happens in
            ' one place.
            SetRowItemData(Me, Table.CreatedByColumn, value)
        End Set
    End Property

    Public Property CreatedDate As System.Nullable(Of System.DateTime)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.DateTime))(GetItemData(Table.CreatedDateColumn))
        End Get
        Set(value As System.Nullable(Of System.DateTime))
            SetRowItemData(Me, Table.CreatedDateColumn, value)
        End Set
    End Property

    Public Property DataSourceCaption As System.String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.String)(GetItemData(Table.DataSourceCaptionColumn))
        End Get
        Set(value As System.String)
            SetRowItemData(Me, Table.DataSourceCaptionColumn, value)
        End Set
    End Property

    Public Property DataSourceID As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Table.DataSourceIDColumn))
        End Get
        Set(value As System.Nullable(Of System.Guid))
            SetRowItemData(Me, Table.DataSourceIDColumn, value)
        End Set
    End Property

    Public Property DataSourceName As System.String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.String)(GetItemData(Table.DataSourceNameColumn))
        End Get
        Set(value As System.String)
            SetRowItemData(Me, Table.DataSourceNameColumn, value)
        End Set
    End Property

    Public Property Description As System.String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.String)(GetItemData(Table.DescriptionColumn))
        End Get
        Set(value As System.String)
            SetRowItemData(Me, Table.DescriptionColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' In the adapter's Load, only rows where this has a value and it is True are checked against
    ''' permissions. A row with no value or with False always stays in the loaded data.
    ''' </summary>
    Public Property IsShared As System.Nullable(Of System.Boolean)
        Get
            ' The property is Nullable, so callers must test HasValue before reading Value, as
            ' Load does.
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Boolean))(GetItemData(Table.IsSharedColumn))
        End Get
        Set(value As System.Nullable(Of System.Boolean))
            SetRowItemData(Me, Table.IsSharedColumn, value)
        End Set
    End Property

    Public Property LastModifiedBy As System.String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.String)(GetItemData(Table.LastModifiedByColumn))
        End Get
        Set(value As System.String)
            SetRowItemData(Me, Table.LastModifiedByColumn, value)
        End Set
    End Property

    Public Property LastModifiedDate As System.Nullable(Of System.DateTime)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.DateTime))(GetItemData(Table.LastModifiedDateColumn))
        End Get
        Set(value As System.Nullable(Of System.DateTime))
            SetRowItemData(Me, Table.LastModifiedDateColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' NewRow on the list item table copies values across by column name. A ListID set here
    ''' therefore lands in the new item's ListID when that column exists there.
    ''' </summary>
    Public Property ListID As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Table.ListIDColumn))
        End Get
        Set(value As System.Nullable(Of System.Guid))
            SetRowItemData(Me, Table.ListIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Load passes this value as the object name when asking whether the user may Open a
    ''' SharedList. The permission delete statements match permission rows to lists on the same
    ''' ListName column, so this name is what ties a list to its permissions.
    ''' </summary>
    Public Property ListName As System.String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.String)(GetItemData(Table.ListNameColumn))
        End Get
        Set(value As System.String)
            SetRowItemData(Me, Table.ListNameColumn, value)
        End Set
    End Property

    Public Property ListType As System.String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.String)(GetItemData(Table.ListTypeColumn))
        End Get
        Set(value As System.String)
            SetRowItemData(Me, Table.ListTypeColumn, value)
        End Set
    End Property

    Public Property Number As System.Nullable(Of Global.System.Int32)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Global.System.Int32))(GetItemData(Table.NumberColumn))
        End Get
        Set(value As System.Nullable(Of Global.System.Int32))
            SetRowItemData(Me, Table.NumberColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Load keeps a shared list without any permission check when this equals the current system
    ''' user's ID. A row with no owner goes on to the permission checks.
    ''' </summary>
    Public Property OwnerSystemUserID As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Table.OwnerSystemUserIDColumn))
        End Get
        Set(value As System.Nullable(Of System.Guid))
            SetRowItemData(Me, Table.OwnerSystemUserIDColumn, value)
        End Set
    End Property

    Public Property OwnerUserName As System.String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.String)(GetItemData(Table.OwnerUserNameColumn))
        End Get
        Set(value As System.String)
            SetRowItemData(Me, Table.OwnerUserNameColumn, value)
        End Set
    End Property

End Class
