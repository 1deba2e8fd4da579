''' <summary>
''' Callers create this table through FENSALIXObjectFactory; the parameterless constructor is
''' marked Obsolete to steer them there.
''' </summary>
Public Class FENSALIX_DataView_UsageDataTable
  Inherits baseFENSALIX_DataView_UsageDataTable

  <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
  Public Sub New()

  End Sub

  ''' <summary>
  ''' The Boolean value is never read. This overload only gives a constructor free of the Obsolete
  ''' warning.
  ''' </summary>
  Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)

  End Sub

  Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
    MyBase.JustBuiltSelectCommandText(CommandText)
  End Sub


End Class

''' <summary>
''' Typed table with DataViewID and Description columns, bound to the fixed DataSourceID below.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class baseFENSALIX_DataView_UsageDataTable
  Inherits FENSALIXTypedDataTableBase(Of FENSALIX_DataView_UsageRow, EvlaVan.TorbeRel.VallaDor.DataAccess.FENSALIXDataTableAdapter)

  Private columnDataViewID As FENSALIXDataColumn
  Private columnDescription As FENSALIXDataColumn

  Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
    MyBase.OnColumnChanged(e)
  End Sub

  Friend Sub New()
    MyBase.New("FENSALIX_DataView_Usage")
    Call Me.InitClass()
  End Sub

  Public Overrides ReadOnly Property DataSourceID As System.Guid
    Get
      Return New System.Guid("b6aea0b0-79b4-459d-a5ab-174d0d44a8a3")
    End Get
  End Property

  Public ReadOnly Property DataViewIDColumn() As FENSALIXDataColumn
    Get
      ' The cached column is looked up again when it is missing or belongs to another table.
      If (columnDataViewID Is Nothing OrElse (columnDataViewID.Table IsNot Me)) Then
        columnDataViewID = MyBase.FindColumn("DataViewID", True)
      End If
      Return columnDataViewID
    End Get
  End Property

  ''' <summary>
  ''' Returns the cached field as is; only InitVars rebinds it to this table.
  ''' </summary>
  Public ReadOnly Property DescriptionColumn() As FENSALIXDataColumn
    Get
      Return columnDescription
    End Get
  End Property

  ''' <summary>
  ''' Rebinds cached columns to this table's own Columns by name and reapplies their metadata. A
  ''' column absent from Columns leaves its field Nothing. When DataViewID already belongs to this
  ''' table, nothing is redone.
  ''' </summary>
  Public Overrides Sub InitVars()
    If (columnDataViewID Is Nothing OrElse columnDataViewID.Table IsNot Me) Then
      columnDataViewID = CType(MyBase.Columns("DataViewID"), FENSALIXDataColumn)
      If (Not (columnDataViewID) Is Nothing) Then
        columnDataViewID.DataSourceColumnID = New Guid("6075da7c-5121-4331-b72f-1578605ed9b0")
        columnDataViewID.ColumnType = New Nullable(Of ColumnType)(CType(1, ColumnType))
        columnDataViewID.DBIsRequired = New Nullable(Of Boolean)(False)
      End If
      columnDescription = CType(MyBase.Columns("Description"), FENSALIXDataColumn)
      If (Not (columnDescription) Is Nothing) Then
        columnDescription.DataSourceColumnID = New Guid("badbb705-cfff-41e7-b673-7c8828129f16")
        columnDescription.ColumnType = New Nullable(Of ColumnType)(CType(1, ColumnType))
        columnDescription.DBIsRequired = New Nullable(Of Boolean)(False)
      End If
    End If
  End Sub

  Private Sub InitClass()
    MyBase.CanRemoveColumnsNotNeeded = True

    columnDataViewID = New FENSALIXDataColumn("DataViewID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("6075da7c-5121-4331-b72f-1578605ed9b0"))
    MyBase.Columns.Add(columnDataViewID)
    columnDataViewID.ColumnType = New Nullable(Of ColumnType)(CType(1, ColumnType))
    columnDataViewID.DBIsRequired = New Nullable(Of Boolean)(False)
    columnDescription = New FENSALIXDataColumn("Description", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("badbb705-cfff-41e7-b673-7c8828129f16"))
    MyBase.Columns.Add(columnDescription)
    columnDescription.ColumnType = New Nullable(Of ColumnType)(CType(1, ColumnType))
    columnDescription.DBIsRequired = New Nullable(Of Boolean)(False)
    ' A Description longer than 284 characters is rejected when set.
    columnDescription.MaxLength = 284
    ' Runs after every column is added, so here the fields already belong to this table and the
    ' rebind is skipped.
    Me.InitVars()
  End Sub

  Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
    Return New FENSALIX_DataView_UsageRow(builder)
  End Function

  Public Shared ReadOnly Property LinkFENSALIX_DataView_UsageToFENSALIX_DataView As Guid
    Get
      Return New Guid("c689596a-4cd7-4bc7-ab40-8d6ac37d918a")
    End Get
  End Property

End Class

<System.Diagnostics.DebuggerStepThrough()> _
Public Class FENSALIX_DataView_UsageRow
  Inherits FENSALIXTypedDataRowBase(Of FENSALIX_DataView_UsageDataTable)

  Protected Friend Sub New(ByVal rb As DataRowBuilder)
    MyBase.New(rb)
  End Sub

  Public Property DataViewID() As Guid?
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.DataViewIDColumn))
    End Get
    Set(ByVal value As Guid?)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataViewIDColumn, value)
    End Set
  End Property

  Public Property Description() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.DescriptionColumn))
    End Get
    Set(ByVal value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DescriptionColumn, value)
    End Set
  End Property

End Class ' FENSALIX_DataView_UsageRow
