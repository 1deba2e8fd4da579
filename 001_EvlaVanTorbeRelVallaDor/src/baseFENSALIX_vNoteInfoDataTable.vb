' Defines a typed ADO.NET table and its row class for a note summary view, with two note-text
' columns, five Int32 count columns and the two key columns DataSourceID and RowPrimaryKeyValue.
' The Friend constructor names the table and calls InitClass. InitClass builds each column with a
' fixed identifier, marks DataSourceID plus RowPrimaryKeyValue as the primary key, and then calls
' InitVars. InitVars restamps those identifiers only when the cached columns belong to another
' table. Row properties resolve their column through the table's column properties, read with
' GetItemData and FENSALIXDataTypeConverter, and write through
' FENSALIXDataSetLibrary.SetRowItemData.
Imports System.Guid
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
'''Represents the strongly named DataTable class.
''' </summary>
<Global.System.Diagnostics.DebuggerStepThrough()>
Public Class baseFENSALIX_vNoteInfoDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_vNoteInfoRow, DataAccess.FENSALIXDataTableAdapter)

    ''' <summary>
    ''' Cached column references, filled by InitClass and refreshed by InitVars or by the lazy
    ''' column getters; the row class reaches them only through the table's column properties.
    ''' </summary>
    Private columnAlertNotes As FENSALIXDataColumn
    Private columnAllNotes As FENSALIXDataColumn
    Private columnCountOfAlertNotes As FENSALIXDataColumn
    Private columnCountOfCompleteNotes As FENSALIXDataColumn
    Private columnCountOfConfidentialNotes As FENSALIXDataColumn
    Private columnCountOfNotes As FENSALIXDataColumn
    Private columnCountOfToDoNotes As FENSALIXDataColumn
    Private columnDataSourceID As FENSALIXDataColumn
    Private columnRowPrimaryKeyValue As FENSALIXDataColumn

    ''' <summary>
    ''' Passes every column change straight to the base with no handling of its own.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(ByVal e As Global.System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    ''' <summary>
    ''' Friend, so only code in this assembly can build the table; the name passed to the base is
    ''' the ADO.NET TableName, and InitClass must run here so the columns and key exist before any
    ''' row is created.
    ''' </summary>
    Friend Sub New()
        MyBase.New("FENSALIX_vNoteInfo")
        Me.InitClass()
    End Sub

    ''' <summary>
    '''The the Data Source ID.
    ''' </summary>
    Public Overrides ReadOnly Property DataSourceID() As Guid
        Get
            ' Returns the same fixed identifier for the whole table on every call. It is separate
            ' from the per-row DataSourceID column, which holds a value for each row.
            Return New Guid("37014ec2-a7c1-4949-ad05-934dea81cf76")
        End Get
    End Property

    ''' <summary>
    ''' Lazy getter: the column is looked up by name through FindColumn when the cached field is
    ''' Nothing or is attached to a different table, so a caller never gets a column object that
    ''' belongs to another table.
    ''' </summary>
    Public ReadOnly Property AlertNotesColumn() As FENSALIXDataColumn
        Get
            If ((Me.columnAlertNotes Is Nothing) _
                        OrElse (Not (Me.columnAlertNotes.Table Is Me))) Then
                Me.columnAlertNotes = Me.FindColumn("AlertNotes", True)
            End If
            Return Me.columnAlertNotes
        End Get
    End Property

    Public ReadOnly Property AllNotesColumn() As FENSALIXDataColumn
        Get
            If ((Me.columnAllNotes Is Nothing) _
                        OrElse (Not (Me.columnAllNotes.Table Is Me))) Then
                Me.columnAllNotes = Me.FindColumn("AllNotes", True)
            End If
            Return Me.columnAllNotes
        End Get
    End Property

    ''' <summary>
    ''' Same lookup as AlertNotesColumn. The five count getters differ only in the column name, so a
    ''' renamed column must change both the field and the string here.
    ''' </summary>
    Public ReadOnly Property CountOfAlertNotesColumn() As FENSALIXDataColumn
        Get
            If ((Me.columnCountOfAlertNotes Is Nothing) _
                        OrElse (Not (Me.columnCountOfAlertNotes.Table Is Me))) Then
                Me.columnCountOfAlertNotes = Me.FindColumn("CountOfAlertNotes", True)
            End If
            Return Me.columnCountOfAlertNotes
        End Get
    End Property

    Public ReadOnly Property CountOfCompleteNotesColumn() As FENSALIXDataColumn
        Get
            If ((Me.columnCountOfCompleteNotes Is Nothing) _
                        OrElse (Not (Me.columnCountOfCompleteNotes.Table Is Me))) Then
                Me.columnCountOfCompleteNotes = Me.FindColumn("CountOfCompleteNotes", True)
            End If
            Return Me.columnCountOfCompleteNotes
        End Get
    End Property

    Public ReadOnly Property CountOfConfidentialNotesColumn() As FENSALIXDataColumn
        Get
            If ((Me.columnCountOfConfidentialNotes Is Nothing) _
                        OrElse (Not (Me.columnCountOfConfidentialNotes.Table Is Me))) Then
                Me.columnCountOfConfidentialNotes = Me.FindColumn("CountOfConfidentialNotes", True)
            End If
            Return Me.columnCountOfConfidentialNotes
        End Get
    End Property

    Public ReadOnly Property CountOfNotesColumn() As FENSALIXDataColumn
        Get
            If ((Me.columnCountOfNotes Is Nothing) _
                        OrElse (Not (Me.columnCountOfNotes.Table Is Me))) Then
                Me.columnCountOfNotes = Me.FindColumn("CountOfNotes", True)
            End If
            Return Me.columnCountOfNotes
        End Get
    End Property

    Public ReadOnly Property CountOfToDoNotesColumn() As FENSALIXDataColumn
        Get
            If ((Me.columnCountOfToDoNotes Is Nothing) _
                        OrElse (Not (Me.columnCountOfToDoNotes.Table Is Me))) Then
                Me.columnCountOfToDoNotes = Me.FindColumn("CountOfToDoNotes", True)
            End If
            Return Me.columnCountOfToDoNotes
        End Get
    End Property

    ''' <summary>
    ''' Unlike the getters above, this returns the cached field with no lookup. The result is
    ''' whatever InitClass or InitVars last stored, and it is Nothing if InitVars found no column
    ''' named DataSourceID.
    ''' </summary>
    Public ReadOnly Property DataSourceIDColumn() As FENSALIXDataColumn
        Get
            Return Me.columnDataSourceID
        End Get
    End Property

    ''' <summary>
    ''' Also returns the cached field directly, with the same dependency on InitClass or InitVars as
    ''' DataSourceIDColumn.
    ''' </summary>
    Public ReadOnly Property RowPrimaryKeyValueColumn() As FENSALIXDataColumn
        Get
            Return Me.columnRowPrimaryKeyValue
        End Get
    End Property

    ''' <summary>
    ''' The whole refresh is gated on the AlertNotes column alone. Right after InitClass every
    ''' column was just added to this table, so the block is skipped. It runs only when the cached
    ''' AlertNotes column belongs to another table. It then rebinds every field by name and
    ''' reapplies the identifier, ColumnType and DBIsRequired, while MaxLength and AllowDBNull stay
    ''' as they are on the column it finds.
    ''' </summary>
    Public Overrides Sub InitVars()
        If (Not (Me.columnAlertNotes.Table Is Me)) Then
            ' The DataColumnCollection string indexer returns Nothing for an unknown name, so each
            ' Nothing check below skips a missing column and leaves its field Nothing.
            Me.columnAlertNotes = CType(MyBase.Columns("AlertNotes"), FENSALIXDataColumn)
            If (Not (Me.columnAlertNotes Is Nothing)) Then
                Me.columnAlertNotes.DataSourceColumnID = New Guid("afa782c5-1e61-4277-84e1-164adcfc084b")
                Me.columnAlertNotes.ColumnType = ColumnType.DBColumn
                Me.columnAlertNotes.DBIsRequired = False
            End If
            Me.columnAllNotes = CType(MyBase.Columns("AllNotes"), FENSALIXDataColumn)
            If (Not (Me.columnAllNotes Is Nothing)) Then
                Me.columnAllNotes.DataSourceColumnID = New Guid("2dcaf8a6-6587-4527-833c-7958d3178b72")
                Me.columnAllNotes.ColumnType = ColumnType.DBColumn
                Me.columnAllNotes.DBIsRequired = False
            End If
            Me.columnCountOfAlertNotes = CType(MyBase.Columns("CountOfAlertNotes"), FENSALIXDataColumn)
            If (Not (Me.columnCountOfAlertNotes Is Nothing)) Then
                Me.columnCountOfAlertNotes.DataSourceColumnID = New Guid("766f5e46-19fb-4c58-9cda-b05b732896b5")
                Me.columnCountOfAlertNotes.ColumnType = ColumnType.DBColumn
                Me.columnCountOfAlertNotes.DBIsRequired = False
            End If
            Me.columnCountOfCompleteNotes = CType(MyBase.Columns("CountOfCompleteNotes"), FENSALIXDataColumn)
            If (Not (Me.columnCountOfCompleteNotes Is Nothing)) Then
                Me.columnCountOfCompleteNotes.DataSourceColumnID = New Guid("bf082777-33bc-4a6e-8f6f-e6166415db52")
                Me.columnCountOfCompleteNotes.ColumnType = ColumnType.DBColumn
                Me.columnCountOfCompleteNotes.DBIsRequired = False
            End If
            Me.columnCountOfConfidentialNotes = CType(MyBase.Columns("CountOfConfidentialNotes"), FENSALIXDataColumn)
            If (Not (Me.columnCountOfConfidentialNotes Is Nothing)) Then
                Me.columnCountOfConfidentialNotes.DataSourceColumnID = New Guid("78fa2151-47fb-466b-bcf5-6b8bde08b926")
                Me.columnCountOfConfidentialNotes.ColumnType = ColumnType.DBColumn
                Me.columnCountOfConfidentialNotes.DBIsRequired = False
            End If
            Me.columnCountOfNotes = CType(MyBase.Columns("CountOfNotes"), FENSALIXDataColumn)
            If (Not (Me.columnCountOfNotes Is Nothing)) Then
                Me.columnCountOfNotes.DataSourceColumnID = New Guid("7fa111ec-7723-4b06-abd3-e11c9c212f84")
                Me.columnCountOfNotes.ColumnType = ColumnType.DBColumn
                Me.columnCountOfNotes.DBIsRequired = False
            End If
            Me.columnCountOfToDoNotes = CType(MyBase.Columns("CountOfToDoNotes"), FENSALIXDataColumn)
            If (Not (Me.columnCountOfToDoNotes Is Nothing)) Then
                Me.columnCountOfToDoNotes.DataSourceColumnID = New Guid("af18c7a5-f59b-49d1-a1e4-2bf9d8a7cee3")
                Me.columnCountOfToDoNotes.ColumnType = ColumnType.DBColumn
                Me.columnCountOfToDoNotes.DBIsRequired = False
            End If
            ' The identifiers restamped here must match the ones InitClass passes to the
            ' constructor, or a column would carry a different identifier depending on which path
            ' set it.
            Me.columnDataSourceID = CType(MyBase.Columns("DataSourceID"), FENSALIXDataColumn)
            If (Not (Me.columnDataSourceID Is Nothing)) Then
                Me.columnDataSourceID.DataSourceColumnID = New Guid("f320fe16-ad2a-4e53-85ba-d1e9af5993d6")
                Me.columnDataSourceID.ColumnType = ColumnType.DBColumn
                Me.columnDataSourceID.DBIsRequired = False
            End If
            Me.columnRowPrimaryKeyValue = CType(MyBase.Columns("RowPrimaryKeyValue"), FENSALIXDataColumn)
            If (Not (Me.columnRowPrimaryKeyValue Is Nothing)) Then
                Me.columnRowPrimaryKeyValue.DataSourceColumnID = New Guid("de767c6e-880c-4f13-ad9a-ca902223fd64")
                Me.columnRowPrimaryKeyValue.ColumnType = ColumnType.DBColumn
                Me.columnRowPrimaryKeyValue.DBIsRequired = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Order matters: each column is created with its identifier, added to Columns and then
    ''' flagged, and the key constraint can only be built after both key columns exist.
    ''' </summary>
    Private Sub InitClass()
        Me.CanRemoveColumnsNotNeeded = True

        Me.columnAlertNotes = New FENSALIXDataColumn("AlertNotes", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("afa782c5-1e61-4277-84e1-164adcfc084b"))
        MyBase.Columns.Add(Me.columnAlertNotes)
        Me.columnAlertNotes.ColumnType = ColumnType.DBColumn
        Me.columnAlertNotes.DBIsRequired = False
        ' ADO.NET rejects a string longer than MaxLength when it is assigned, so note text here is
        ' capped at 8000 characters. The Int32 count columns below get no limit.
        Me.columnAlertNotes.MaxLength = 8000

        Me.columnAllNotes = New FENSALIXDataColumn("AllNotes", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("2dcaf8a6-6587-4527-833c-7958d3178b72"))
        MyBase.Columns.Add(Me.columnAllNotes)
        Me.columnAllNotes.ColumnType = ColumnType.DBColumn
        Me.columnAllNotes.DBIsRequired = False
        Me.columnAllNotes.MaxLength = 8000

        Me.columnCountOfAlertNotes = New FENSALIXDataColumn("CountOfAlertNotes", GetType(System.Int32), Nothing, System.Data.MappingType.Element, New Guid("766f5e46-19fb-4c58-9cda-b05b732896b5"))
        MyBase.Columns.Add(Me.columnCountOfAlertNotes)
        Me.columnCountOfAlertNotes.ColumnType = ColumnType.DBColumn
        Me.columnCountOfAlertNotes.DBIsRequired = False

        Me.columnCountOfCompleteNotes = New FENSALIXDataColumn("CountOfCompleteNotes", GetType(System.Int32), Nothing, System.Data.MappingType.Element, New Guid("bf082777-33bc-4a6e-8f6f-e6166415db52"))
        MyBase.Columns.Add(Me.columnCountOfCompleteNotes)
        Me.columnCountOfCompleteNotes.ColumnType = ColumnType.DBColumn
        Me.columnCountOfCompleteNotes.DBIsRequired = False

        Me.columnCountOfConfidentialNotes = New FENSALIXDataColumn("CountOfConfidentialNotes", GetType(System.Int32), Nothing, System.Data.MappingType.Element, New Guid("78fa2151-47fb-466b-bcf5-6b8bde08b926"))
        MyBase.Columns.Add(Me.columnCountOfConfidentialNotes)
        Me.columnCountOfConfidentialNotes.ColumnType = ColumnType.DBColumn
        Me.columnCountOfConfidentialNotes.DBIsRequired = False

        Me.columnCountOfNotes = New FENSALIXDataColumn("CountOfNotes", GetType(System.Int32), Nothing, System.Data.MappingType.Element, New Guid("7fa111ec-7723-4b06-abd3-e11c9c212f84"))
        MyBase.Columns.Add(Me.columnCountOfNotes)
        Me.columnCountOfNotes.ColumnType = ColumnType.DBColumn
        Me.columnCountOfNotes.DBIsRequired = False

        Me.columnCountOfToDoNotes = New FENSALIXDataColumn("CountOfToDoNotes", GetType(System.Int32), Nothing, System.Data.MappingType.Element, New Guid("af18c7a5-f59b-49d1-a1e4-2bf9d8a7cee3"))
        MyBase.Columns.Add(Me.columnCountOfToDoNotes)
        Me.columnCountOfToDoNotes.ColumnType = ColumnType.DBColumn
        Me.columnCountOfToDoNotes.DBIsRequired = False

        Me.columnDataSourceID = New FENSALIXDataColumn("DataSourceID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("f320fe16-ad2a-4e53-85ba-d1e9af5993d6"))
        MyBase.Columns.Add(Me.columnDataSourceID)
        Me.columnDataSourceID.ColumnType = ColumnType.DBColumn
        Me.columnDataSourceID.DBIsRequired = False
        ' DBIsRequired and AllowDBNull are separate flags. AllowDBNull = False is enforced by
        ' ADO.NET itself, and this column is a primary-key member, which cannot be null.
        Me.columnDataSourceID.AllowDBNull = False

        Me.columnRowPrimaryKeyValue = New FENSALIXDataColumn("RowPrimaryKeyValue", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("de767c6e-880c-4f13-ad9a-ca902223fd64"))
        MyBase.Columns.Add(Me.columnRowPrimaryKeyValue)
        Me.columnRowPrimaryKeyValue.ColumnType = ColumnType.DBColumn
        Me.columnRowPrimaryKeyValue.DBIsRequired = False
        ' Key text is capped at 100 characters, and like DataSourceID it must be non-null to be
        ' part of the key.
        Me.columnRowPrimaryKeyValue.MaxLength = 100
        Me.columnRowPrimaryKeyValue.AllowDBNull = False

        Dim constraint1 As Global.System.Data.Constraint
        ' The final True makes this the table's primary key on the pair. For example, rows (G,
        ' "1") and (G, "2") can coexist under the same DataSourceID G, but adding a second (G,
        ' "1") raises a ConstraintException.
        constraint1 = New Global.System.Data.UniqueConstraint("PK_FENSALIX_vNoteInfo", New Global.System.Data.DataColumn() {Me.columnDataSourceID, Me.columnRowPrimaryKeyValue}, True)
        MyBase.Constraints.Add(constraint1)

        ' Called last so the fields are already set. Because AlertNotes was just added to this
        ' table, InitVars skips its refresh block on this path.
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' ADO.NET calls this whenever the table creates a row, so every row of this table is a
    ''' FENSALIX_vNoteInfoRow.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
        Return New FENSALIX_vNoteInfoRow(builder)
    End Function

    ''' <summary>
    ''' DataSourceID alone is not unique, since the key also includes RowPrimaryKeyValue. This
    ''' returns the first row in enumeration order whose DataSourceID equals the argument, or
    ''' Nothing when there is none. Guid.Equals(Object) is True only for a boxed Guid of equal
    ''' value.
    ''' </summary>
    Public Function FindByDataSourceID(ByVal DataSourceID As Global.System.Guid) As FENSALIX_vNoteInfoRow
        Return Me.FirstOrDefault(Function(row) DataSourceID.Equals(row(Me.columnDataSourceID)))
    End Function

End Class

''' <summary>
'''Represents strongly named DataRow class.
''' </summary>
<Global.System.Diagnostics.DebuggerStepThrough()>
Public Class FENSALIX_vNoteInfoRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_vNoteInfoDataTable)

    ''' <summary>
    ''' Protected Friend, so rows are normally created by the table's NewRowFromBuilder and not by
    ''' outside code.
    ''' </summary>
    Protected Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
        MyBase.New(rb)
    End Sub

    ''' <summary>
    ''' The getter resolves the column through the table's lazy AlertNotesColumn and converts the
    ''' stored item to String. The setter hands the row, the column and the value to SetRowItemData,
    ''' so any rule that SetRowItemData applies covers every property of this row.
    ''' </summary>
    Public Property AlertNotes() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.AlertNotesColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.AlertNotesColumn, value)
        End Set
    End Property

    Public Property AllNotes() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.AllNotesColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.AllNotesColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Typed Nullable(Of Int32), so a count can be read or assigned as Nothing as well as a number.
    ''' The other four count properties follow the same pattern.
    ''' </summary>
    Public Property CountOfAlertNotes() As System.Nullable(Of Int32)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Int32))(Me.GetItemData(Me.Table.CountOfAlertNotesColumn))
        End Get
        Set(value As System.Nullable(Of Int32))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.CountOfAlertNotesColumn, value)
        End Set
    End Property

    Public Property CountOfCompleteNotes() As System.Nullable(Of Int32)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Int32))(Me.GetItemData(Me.Table.CountOfCompleteNotesColumn))
        End Get
        Set(value As System.Nullable(Of Int32))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.CountOfCompleteNotesColumn, value)
        End Set
    End Property

    Public Property CountOfConfidentialNotes() As System.Nullable(Of Int32)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Int32))(Me.GetItemData(Me.Table.CountOfConfidentialNotesColumn))
        End Get
        Set(value As System.Nullable(Of Int32))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.CountOfConfidentialNotesColumn, value)
        End Set
    End Property

    Public Property CountOfNotes() As System.Nullable(Of Int32)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Int32))(Me.GetItemData(Me.Table.CountOfNotesColumn))
        End Get
        Set(value As System.Nullable(Of Int32))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.CountOfNotesColumn, value)
        End Set
    End Property

    Public Property CountOfToDoNotes() As System.Nullable(Of Int32)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Int32))(Me.GetItemData(Me.Table.CountOfToDoNotesColumn))
        End Get
        Set(value As System.Nullable(Of Int32))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.CountOfToDoNotesColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' The property type allows Nothing, but the column is declared AllowDBNull = False and is part
    ''' of the primary key, so a row needs a real Guid here before it is added to the table.
    ''' </summary>
    Public Property DataSourceID() As System.Nullable(Of Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Guid))(Me.GetItemData(Me.Table.DataSourceIDColumn))
        End Get
        Set(value As System.Nullable(Of Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Changing this on a row already in the table can collide with another row that has the same
    ''' DataSourceID and RowPrimaryKeyValue pair, which the primary key rejects.
    ''' </summary>
    Public Property RowPrimaryKeyValue() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.RowPrimaryKeyValueColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.RowPrimaryKeyValueColumn, value)
        End Set
    End Property

End Class
