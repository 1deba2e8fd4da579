Imports System.Guid
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
'''Represents strongly named DataRow class.
''' </summary>
Partial Public Class FENSALIX_vPermissionsRow
    ''' <summary>
    ''' Int16 limits the permissions value to -32768 through 32767, so a wider value cannot be
    ''' assigned through this property.
    ''' </summary>
    Public Property RowPermissions() As System.Nullable(Of System.Int16)
        Get
            ' Reads the raw cell from the table's permissions column and passes it to the shared
            ' converter; asking for Nullable(Of Int16) lets the property hold Nothing as well as a
            ' number.
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Int16))(Me.GetItemData(Me.Table.RowPermissionsColumn))
        End Get
        Set(value As System.Nullable(Of System.Int16))
            ' The write goes through the shared SetRowItemData helper with this row and the column
            ' object, the same route the other three setters in this class use.
            SetRowItemData(Me, Me.Table.RowPermissionsColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Each String property below follows the same pattern, each bound to its own column of the
    ''' table.
    ''' </summary>
    Public Property RowPrimaryKeyValue() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.RowPrimaryKeyValueColumn))
        End Get
        Set(value As String)
            SetRowItemData(Me, Me.Table.RowPrimaryKeyValueColumn, value)
        End Set
    End Property

    Public Property RowTables() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.RowTablesColumn))
        End Get
        Set(value As String)
            SetRowItemData(Me, Me.Table.RowTablesColumn, value)
        End Set
    End Property

    Public Property RowValues() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.RowValuesColumn))
        End Get
        Set(value As String)
            ' The value passes to the helper unchanged.
            SetRowItemData(Me, Me.Table.RowValuesColumn, value)
        End Set
    End Property

End Class
