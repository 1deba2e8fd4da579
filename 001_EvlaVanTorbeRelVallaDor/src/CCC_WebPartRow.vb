''' <summary>
''' Typed row for a web-part table. Each getter reads its column through GetItemData and converts
''' the raw value to the property's type with CCCDataTypeConverter. Each setter passes the row, the
''' column and the value to CCCDataSetLibrary.SetRowItemData. Column objects come from the owning
''' table through Table, so a row only works inside a CCC_WebPartDataTable. The DebuggerStepThrough
''' attribute makes the debugger step over these accessors.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class CCC_WebPartRow
    Inherits FENSALIXTypedDataRowBase(Of CCC_WebPartDataTable)

    ''' <summary>
    ''' Only code in this assembly or a derived class can call this, so rows come from the table,
    ''' which supplies the DataRowBuilder.
    ''' </summary>
    Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
        MyBase.New(rb)
    End Sub

    Public Property DefaultZoneID As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.DefaultZoneIDColumn))
        End Get
        Set(ByVal value As String)
            ' Writes go through the shared library helper rather than the DataRow indexer, so
            ' every column set on this row takes the same path.
            CCCDataSetLibrary.SetRowItemData(Me, Table.DefaultZoneIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Boolean columns are typed as Nullable(Of Boolean), so callers must allow for a value without
    ''' HasValue.
    ''' </summary>
    Public Property HasSettings As System.Nullable(Of Boolean)
        Get
            Return CCCDataTypeConverter.Convert(Of Boolean?)(Me.GetItemData(Table.HasSettingsColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            CCCDataSetLibrary.SetRowItemData(Me, Table.HasSettingsColumn, value)
        End Set
    End Property

    Public Property Name As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.NameColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Table.NameColumn, value)
        End Set
    End Property

    Public Property Path As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.PathColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Table.PathColumn, value)
        End Set
    End Property

    Public Property PermissionObjectName As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.PermissionObjectNameColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Table.PermissionObjectNameColumn, value)
        End Set
    End Property

    Public Property ShowByDefault As System.Nullable(Of Boolean)
        Get
            Return CCCDataTypeConverter.Convert(Of Boolean?)(Me.GetItemData(Table.ShowByDefaultColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            CCCDataSetLibrary.SetRowItemData(Me, Table.ShowByDefaultColumn, value)
        End Set
    End Property

    Public Property Title As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.TitleColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Table.TitleColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' The identifier is a nullable Guid, so callers check HasValue before reading Value.
    ''' </summary>
    Public Property WebPartID As System.Nullable(Of System.Guid)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Guid?)(Me.GetItemData(Table.WebPartIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            CCCDataSetLibrary.SetRowItemData(Me, Table.WebPartIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Held as a nullable Integer, so a row may have no order value, and any comparison on it needs
    ''' HasValue first.
    ''' </summary>
    Public Property WebPartOrder As System.Nullable(Of Integer)
        Get
            Return CCCDataTypeConverter.Convert(Of Integer?)(Me.GetItemData(Table.WebPartOrderColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            CCCDataSetLibrary.SetRowItemData(Me, Table.WebPartOrderColumn, value)
        End Set
    End Property

End Class
