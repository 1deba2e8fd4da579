' Defines a typed ADO.NET table with one string column, ObjectType, and its row class. The Friend
' constructor names the table and calls InitClass, which adds the column with a fixed identifier,
' a 20-character limit and DBIsRequired set to True, then calls InitVars. The table declares no
' key or unique constraint, so duplicate ObjectType values are not rejected here. The row's
' ObjectType property reads through GetItemData and FENSALIXDataTypeConverter and writes through
' FENSALIXDataSetLibrary.SetRowItemData.
Imports System.Guid
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
'''Represents the strongly named DataTable class.
''' </summary>
<Global.System.Diagnostics.DebuggerStepThrough()>
Public Class baseFENSALIX_vObjectTypeListDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_vObjectTypeListRow, DataAccess.FENSALIXDataTableAdapter)

    Private columnObjectType As FENSALIXDataColumn

    Protected Overrides Sub OnColumnChanged(ByVal e As Global.System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    Friend Sub New()
        MyBase.New("FENSALIX_vObjectTypeList")
        Me.InitClass()
    End Sub

    ''' <summary>
    '''The the Data Source ID.
    ''' </summary>
    Public Overrides ReadOnly Property DataSourceID() As Guid
        Get
            Return New Guid("84aabee5-f282-4b88-8dfa-4dbcfd71fe26")
        End Get
    End Property

    ''' <summary>
    ''' Returns the cached field with no lookup, so it depends on InitClass or InitVars having bound
    ''' the column.
    ''' </summary>
    Public ReadOnly Property ObjectTypeColumn() As FENSALIXDataColumn
        Get
            Return Me.columnObjectType
        End Get
    End Property

    Public Overrides Sub InitVars()
        ' Right after InitClass the column's Table is this table, so the block is skipped; it
        ' rebinds by name only when the cached column belongs to another table.
        If (Not (Me.columnObjectType.Table Is Me)) Then
            Me.columnObjectType = CType(MyBase.Columns("ObjectType"), FENSALIXDataColumn)
            If (Not (Me.columnObjectType Is Nothing)) Then
                Me.columnObjectType.DataSourceColumnID = New Guid("e3a0a3ac-64f5-4929-9b8d-ca49e097a2f6")
                Me.columnObjectType.ColumnType = ColumnType.DBColumn
                Me.columnObjectType.DBIsRequired = True
            End If
        End If
    End Sub

    Private Sub InitClass()
        Me.CanRemoveColumnsNotNeeded = True

        Me.columnObjectType = New FENSALIXDataColumn("ObjectType", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("e3a0a3ac-64f5-4929-9b8d-ca49e097a2f6"))
        MyBase.Columns.Add(Me.columnObjectType)
        Me.columnObjectType.ColumnType = ColumnType.DBColumn
        Me.columnObjectType.DBIsRequired = True
        ' ADO.NET rejects an assigned string longer than 20 characters in this column.
        Me.columnObjectType.MaxLength = 20

        Me.InitVars()
    End Sub

    Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
        ' Every row this table creates is a FENSALIX_vObjectTypeListRow.
        Return New FENSALIX_vObjectTypeListRow(builder)
    End Function
End Class

''' <summary>
'''Represents strongly named DataRow class.
''' </summary>
<Global.System.Diagnostics.DebuggerStepThrough()>
Public Class FENSALIX_vObjectTypeListRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_vObjectTypeListDataTable)

    Protected Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
        MyBase.New(rb)
    End Sub

    Public Property ObjectType() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ObjectTypeColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ObjectTypeColumn, value)
        End Set
    End Property

End Class
