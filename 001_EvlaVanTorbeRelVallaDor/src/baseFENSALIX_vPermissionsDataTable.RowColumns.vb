''' <summary>
''' The row-level permission columns that FENSALIX_vPermissionsRow reads. They are looked up by
''' name like the table's optional columns, and added when the loaded data has none.
''' </summary>
Partial Public Class baseFENSALIX_vPermissionsDataTable
  Public ReadOnly Property RowPermissionsColumn() As FENSALIXDataColumn
    Get
      Return Me.FindColumn("RowPermissions", True)
    End Get
  End Property
  Public ReadOnly Property RowPrimaryKeyValueColumn() As FENSALIXDataColumn
    Get
      Return Me.FindColumn("RowPrimaryKeyValue", True)
    End Get
  End Property
  Public ReadOnly Property RowTablesColumn() As FENSALIXDataColumn
    Get
      Return Me.FindColumn("RowTables", True)
    End Get
  End Property
  Public ReadOnly Property RowValuesColumn() As FENSALIXDataColumn
    Get
      Return Me.FindColumn("RowValues", True)
    End Get
  End Property
End Class
