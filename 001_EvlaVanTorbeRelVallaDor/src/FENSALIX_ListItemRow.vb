' Maps list item rows between typed .NET properties and their database columns, and guards inserts
' of those rows against duplicates. Each row property reads the raw cell for its column through
' GetItemData and passes it to FENSALIXDataTypeConverter. Each setter sends the value through
' FENSALIXDataSetLibrary.SetRowItemData rather than assigning the cell directly. The adapter first
' takes the insert command built by its base class, then wraps that command's SQL in an existence
' test over ListID and the ten key columns. Deletes of these rows trigger no extra cleanup here.
Imports System
Imports EvlaVan.TorbeRel.VallaDor.BusinessObjects
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' List Item Data Row
''' </summary>
<Global.System.Diagnostics.DebuggerStepThrough()> _
Public Class FENSALIX_ListItemRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_ListItemDataTable)

    ''' <summary>
    ''' Rows are built by the owning typed table through the ADO.NET DataRowBuilder rather than by
    ''' callers, which is why this constructor is Protected Friend; the base constructor binds the
    ''' row to its FENSALIX_ListItemDataTable, which the Table member exposes.
    ''' </summary>
    Protected Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
        MyBase.New(rb)
    End Sub

    Public Property CreatedBy() As String
        Get
            ' The getter reads the raw cell of the table's column and lets the converter turn it
            ' into a String, so how an empty cell reads is decided there and not in this class;
            ' every other property follows the same read and write pattern with its own column and
            ' type.
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.CreatedByColumn))
        End Get
        Set(ByVal value As String)
            ' Writes go through the shared library helper instead of the DataRow indexer, so any
            ' conversion or change tracking it applies is kept consistent across all columns.
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CreatedByColumn, value)
        End Set
    End Property

    Public Property CreatedDate() As System.Nullable(Of System.DateTime)
        Get
            ' The Nullable type gives the converter a way to return Nothing for the date rather
            ' than forcing a default DateTime.
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.DateTime))(GetItemData(Me.Table.CreatedDateColumn))
        End Get
        Set(ByVal value As System.Nullable(Of System.DateTime))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CreatedDateColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' The ten KeyColumnNValue properties are the values the adapter compares when deciding whether
    ''' an insert is a duplicate; each maps only to its own numbered column, whatever order they are
    ''' declared in.
    ''' </summary>
    Public Property KeyColumn10Value() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.KeyColumn10ValueColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.KeyColumn10ValueColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Key column 1 takes part in the duplicate check the same way as the other nine, so changing
    ''' which key columns a list fills changes what counts as the same item.
    ''' </summary>
    Public Property KeyColumn1Value() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.KeyColumn1ValueColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.KeyColumn1ValueColumn, value)
        End Set
    End Property

    Public Property KeyColumn2Value() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.KeyColumn2ValueColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.KeyColumn2ValueColumn, value)
        End Set
    End Property

    Public Property KeyColumn3Value() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.KeyColumn3ValueColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.KeyColumn3ValueColumn, value)
        End Set
    End Property

    Public Property KeyColumn4Value() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.KeyColumn4ValueColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.KeyColumn4ValueColumn, value)
        End Set
    End Property

    Public Property KeyColumn5Value() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.KeyColumn5ValueColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.KeyColumn5ValueColumn, value)
        End Set
    End Property

    Public Property KeyColumn6Value() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.KeyColumn6ValueColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.KeyColumn6ValueColumn, value)
        End Set
    End Property

    Public Property KeyColumn7Value() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.KeyColumn7ValueColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.KeyColumn7ValueColumn, value)
        End Set
    End Property

    Public Property KeyColumn8Value() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.KeyColumn8ValueColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.KeyColumn8ValueColumn, value)
        End Set
    End Property

    Public Property KeyColumn9Value() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.KeyColumn9ValueColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.KeyColumn9ValueColumn, value)
        End Set
    End Property

    Public Property LastModifiedBy() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.LastModifiedByColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LastModifiedByColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Read and written with the same nullable date handling as CreatedDate.
    ''' </summary>
    Public Property LastModifiedDate() As System.Nullable(Of System.DateTime)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.DateTime))(GetItemData(Me.Table.LastModifiedDateColumn))
        End Get
        Set(ByVal value As System.Nullable(Of System.DateTime))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LastModifiedDateColumn, value)
        End Set
    End Property

    Public Property ListDataSourceCaption() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.ListDataSourceCaptionColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ListDataSourceCaptionColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' A Guid that is allowed to be Nothing, read through the same converter as ListID and
    ''' ListItemID.
    ''' </summary>
    Public Property ListDataSourceID() As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Me.Table.ListDataSourceIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ListDataSourceIDColumn, value)
        End Set
    End Property

    Public Property ListDataSourceName() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.ListDataSourceNameColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ListDataSourceNameColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' ListID scopes the duplicate check: two rows count as duplicates only when their ListID
    ''' values match and all ten key values are equal after IsNull mapping.
    ''' </summary>
    Public Property ListID() As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Me.Table.ListIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ListIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' The item's own Guid, which the duplicate check does not compare, so two items with different
    ''' ListItemID values but equal ListID and keys still count as duplicates.
    ''' </summary>
    Public Property ListItemID() As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Me.Table.ListItemIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ListItemIDColumn, value)
        End Set
    End Property

    Public Property ListName() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.ListNameColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ListNameColumn, value)
        End Set
    End Property

    Public Property RowDescription() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.RowDescriptionColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.RowDescriptionColumn, value)
        End Set
    End Property

End Class

''' <summary>
''' List Item DataTable Adapter
''' </summary>
Public Class FENSALIX_ListItemDataTableAdapter
    Inherits FENSALIXDataTableAdapter

    ''' <summary>
    ''' Returns the base insert command with its SQL text replaced by a guarded version that uses
    ''' the same parameters, so the statement inserts only when no matching row already exists.
    ''' </summary>
    Public Overrides Function BuildInsertCommand(ByVal data As FENSALIXDataTable) As EvlaVan.TorbeRel.VallaDor.DataAccess.FENSALIXDataCommandParameters
        ' The base command is built first because the wrapper reuses its parameters @ListID and
        ' @KeyColumn1Value through @KeyColumn10Value and nests its text inside BEGIN and END. Both
        ' sides of each key comparison pass through IsNull(...,''), so NULL and an empty string
        ' match. For example, a new row with ListID L, KeyColumn1Value "A" and the other keys
        ' Nothing is skipped when a stored row has ListID L, KeyColumn1Value "A" and
        ' KeyColumn2Value ''. When a match exists the statement simply runs no insert, and this
        ' SQL raises no error. A NULL @ListID never equals a stored ListID under standard SQL
        ' comparison, so such a row skips the existence test.
        BuildInsertCommand = MyBase.BuildInsertCommand(data)
        'Add in check so we do not attempt to add a duplicate row (key values are assumed to be stored in KeyColumn1Value to KeyColumn10Value)
        BuildInsertCommand.CommandText = "IF NOT EXISTS(SELECT * FROM [_FENSALIX_ListItem] " & SQLLanguageWriter.SQLLanguageFormatter.SQLServerNOLOCKHint & " " & _
            "WHERE ListID=@ListID " & _
            "AND IsNull(KeyColumn1Value,'')=IsNull(@KeyColumn1Value,'') " & _
            "AND IsNull(KeyColumn2Value,'')=IsNull(@KeyColumn2Value,'') " & _
            "AND IsNull(KeyColumn3Value,'')=IsNull(@KeyColumn3Value,'') " & _
            "AND IsNull(KeyColumn4Value,'')=IsNull(@KeyColumn4Value,'') " & _
            "AND IsNull(KeyColumn5Value,'')=IsNull(@KeyColumn5Value,'') " & _
            "AND IsNull(KeyColumn6Value,'')=IsNull(@KeyColumn6Value,'') " & _
            "AND IsNull(KeyColumn7Value,'')=IsNull(@KeyColumn7Value,'') " & _
            "AND IsNull(KeyColumn8Value,'')=IsNull(@KeyColumn8Value,'') " & _
            "AND IsNull(KeyColumn9Value,'')=IsNull(@KeyColumn9Value,'') " & _
            "AND IsNull(KeyColumn10Value,'')=IsNull(@KeyColumn10Value,''))" & _
            "BEGIN " & BuildInsertCommand.CommandText & " END"
    End Function

    ''' <summary>
    ''' The empty override means deleting list item rows does nothing further in this adapter beyond
    ''' the delete itself.
    ''' </summary>
    Public Overrides Sub DeleteRelatedSystemData(ByVal DeletedRows() As System.Data.DataRow)
    End Sub

End Class
