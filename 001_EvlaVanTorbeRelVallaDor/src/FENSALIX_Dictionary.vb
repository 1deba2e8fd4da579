''' <summary>
''' Dictionary of words kept in lower case. The whole table loads once, on first use.
''' </summary>
Public Class FENSALIX_DictionaryDataTable
  Inherits baseFENSALIX_DictionaryDataTable

  ''' <summary>
  ''' Set after the first load, so later calls never query again, even if rows are removed.
  ''' </summary>
  Private m_HasLoaded As Boolean = False

  <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
  Public Sub New()

  End Sub

  Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)

  End Sub

  Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
    MyBase.JustBuiltSelectCommandText(CommandText)
  End Sub


  Public Overrides Sub CustomDefaultValues(Row As FENSALIX_DictionaryRow)
    ' New words are fixed only when running in the development environment.
    Row.IsFixed = FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment()
  End Sub

  ''' <summary>
  ''' Lower-casing on validation also covers rows added without AddWord.
  ''' </summary>
  Public Overrides Sub CustomValidateRow(Row As FENSALIX_DictionaryRow)
    MyBase.CustomValidateRow(Row)
    ' Make sure word is lower case
    Row.Word = Row.Word.ToLower
  End Sub

  ''' <summary>
  ''' Loads the table first, so the new row joins the full contents. A duplicate word is not
  ''' checked for, and a Word of Nothing throws.
  ''' </summary>
  Public Sub AddWord(Word As String)

    Dim lDictRow As FENSALIX_DictionaryRow

    EnsureIsLoaded()

    lDictRow = NewRow()

    lDictRow.Word = Word.ToLower
    AddRow(lDictRow)

  End Sub

  ''' <summary>
  ''' Stored words are lower case, so the test ignores case. For example, "Apple" finds "apple". A
  ''' Word of Nothing throws.
  ''' </summary>
  Public Function DoesWordExist(Word As String) As Boolean
    EnsureIsLoaded()
    Return [Select]().Where(Function(r) r.Word = Word.ToLower).Count > 0
  End Function

  Public Sub EnsureIsLoaded()
    ' A table that already holds rows counts as loaded and is not queried.
    If Not m_HasLoaded AndAlso Me.Count <= 0 Then
      Dim lDataView As FENSALIXDataViewDataSet
      lDataView = FENSALIXDataViewDataSet.CreateDataView(Me)
      lDataView.Columns.AddAllColumns()
      Me.Load(lDataView)
      ' Don't allow reload
      Me.AllowReloadData = False
      m_HasLoaded = True
    End If
  End Sub

End Class


''' <summary>
''' Base dictionary table. DictionaryID is the primary key, and FindByDictionaryID relies on it.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class baseFENSALIX_DictionaryDataTable
  Inherits FENSALIXTypedDataTableBase(Of FENSALIX_DictionaryRow, EvlaVan.TorbeRel.VallaDor.DataAccess.FENSALIXDataTableAdapter)

  Private columnDictionaryID As FENSALIXDataColumn
  Private columnIsFixed As FENSALIXDataColumn
  Private columnLastModifiedDate As FENSALIXDataColumn
  Private columnWord As FENSALIXDataColumn

  Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
    MyBase.OnColumnChanged(e)
  End Sub

  Friend Sub New()
    MyBase.New("FENSALIX_Dictionary")
    Call Me.InitClass()
  End Sub

  Public Overrides ReadOnly Property DataSourceID As System.Guid
    Get
      Return New System.Guid("28baa484-7bef-45a4-8ad3-26c7ad313349")
    End Get
  End Property

  Public ReadOnly Property DictionaryIDColumn() As FENSALIXDataColumn
    Get
      Return columnDictionaryID
    End Get
  End Property

  Public ReadOnly Property IsFixedColumn() As FENSALIXDataColumn
    Get
      Return columnIsFixed
    End Get
  End Property

  Public ReadOnly Property LastModifiedDateColumn() As FENSALIXDataColumn
    Get
      If (columnLastModifiedDate Is Nothing OrElse (columnLastModifiedDate.Table IsNot Me)) Then
        columnLastModifiedDate = MyBase.FindColumn("LastModifiedDate", True)
      End If
      Return columnLastModifiedDate
    End Get
  End Property

  Public ReadOnly Property WordColumn() As FENSALIXDataColumn
    Get
      Return columnWord
    End Get
  End Property

  Public Overrides Sub InitVars()
    If (columnDictionaryID.Table IsNot Me) Then
      columnDictionaryID = CType(MyBase.Columns("DictionaryID"), FENSALIXDataColumn)
      If (Not (columnDictionaryID) Is Nothing) Then
        columnDictionaryID.DataSourceColumnID = New Guid("03c954a1-184d-4d86-8760-7beb914bb7a1")
        columnDictionaryID.ColumnType = New Nullable(Of ColumnType)(CType(1, ColumnType))
        columnDictionaryID.DBIsRequired = New Nullable(Of Boolean)(True)
      End If
      columnIsFixed = CType(MyBase.Columns("IsFixed"), FENSALIXDataColumn)
      If (Not (columnIsFixed) Is Nothing) Then
        columnIsFixed.DataSourceColumnID = New Guid("2357d49e-3e49-4b46-9430-d8bedc14ede8")
        columnIsFixed.ColumnType = New Nullable(Of ColumnType)(CType(1, ColumnType))
        columnIsFixed.DBIsRequired = New Nullable(Of Boolean)(True)
      End If
      columnLastModifiedDate = CType(MyBase.Columns("LastModifiedDate"), FENSALIXDataColumn)
      If (Not (columnLastModifiedDate) Is Nothing) Then
        columnLastModifiedDate.DataSourceColumnID = New Guid("8f75bfdc-44dc-4528-8c73-d0ea0b354898")
        columnLastModifiedDate.ColumnType = New Nullable(Of ColumnType)(CType(1, ColumnType))
        columnLastModifiedDate.DBIsRequired = New Nullable(Of Boolean)(False)
      End If
      columnWord = CType(MyBase.Columns("Word"), FENSALIXDataColumn)
      If (Not (columnWord) Is Nothing) Then
        columnWord.DataSourceColumnID = New Guid("f03ccf21-a432-4d66-bb13-ed1540117ec0")
        columnWord.ColumnType = New Nullable(Of ColumnType)(CType(1, ColumnType))
        columnWord.DBIsRequired = New Nullable(Of Boolean)(True)
      End If
    End If
  End Sub

  Private Sub InitClass()
    MyBase.CanRemoveColumnsNotNeeded = True

    columnDictionaryID = New FENSALIXDataColumn("DictionaryID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("03c954a1-184d-4d86-8760-7beb914bb7a1"))
    MyBase.Columns.Add(columnDictionaryID)
    columnDictionaryID.ColumnType = New Nullable(Of ColumnType)(CType(1, ColumnType))
    columnDictionaryID.DBIsRequired = New Nullable(Of Boolean)(True)
    ' A row must have a DictionaryID before it can be added.
    columnDictionaryID.AllowDBNull = False
    columnIsFixed = New FENSALIXDataColumn("IsFixed", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("2357d49e-3e49-4b46-9430-d8bedc14ede8"))
    MyBase.Columns.Add(columnIsFixed)
    columnIsFixed.ColumnType = New Nullable(Of ColumnType)(CType(1, ColumnType))
    columnIsFixed.DBIsRequired = New Nullable(Of Boolean)(True)
    columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("8f75bfdc-44dc-4528-8c73-d0ea0b354898"))
    MyBase.Columns.Add(columnLastModifiedDate)
    columnLastModifiedDate.ColumnType = New Nullable(Of ColumnType)(CType(1, ColumnType))
    columnLastModifiedDate.DBIsRequired = New Nullable(Of Boolean)(False)
    columnWord = New FENSALIXDataColumn("Word", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("f03ccf21-a432-4d66-bb13-ed1540117ec0"))
    MyBase.Columns.Add(columnWord)
    columnWord.ColumnType = New Nullable(Of ColumnType)(CType(1, ColumnType))
    columnWord.DBIsRequired = New Nullable(Of Boolean)(True)
    ' A Word longer than 50 characters is rejected when set.
    columnWord.MaxLength = 50
    ' The True argument makes this the primary key, which Rows.Find needs.
    Me.Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_Dictionary", New System.Data.DataColumn() {Me.columnDictionaryID}, True))
    Me.InitVars()
  End Sub

  Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
    Return New FENSALIX_DictionaryRow(builder)
  End Function

  ''' <summary>
  ''' Returns Nothing when no row has this DictionaryID.
  ''' </summary>
  Public Function FindByDictionaryID(ByVal DictionaryID As System.Guid) As FENSALIX_DictionaryRow
    Return CType(MyBase.Rows.Find(New Object() {DictionaryID}), FENSALIX_DictionaryRow)
  End Function

End Class

<System.Diagnostics.DebuggerStepThrough()> _
Public Class FENSALIX_DictionaryRow
  Inherits FENSALIXTypedDataRowBase(Of FENSALIX_DictionaryDataTable)

  Protected Friend Sub New(ByVal rb As DataRowBuilder)
    MyBase.New(rb)
  End Sub

  Public Property DictionaryID() As Guid?
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.DictionaryIDColumn))
    End Get
    Set(ByVal value As Guid?)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DictionaryIDColumn, value)
    End Set
  End Property

  Public Property IsFixed() As Boolean?
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.IsFixedColumn))
    End Get
    Set(ByVal value As Boolean?)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsFixedColumn, value)
    End Set
  End Property

  Public Property LastModifiedDate() As Date?
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Date?)(GetItemData(Table.LastModifiedDateColumn))
    End Get
    Set(ByVal value As Date?)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LastModifiedDateColumn, value)
    End Set
  End Property

  Public Property Word() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.WordColumn))
    End Get
    Set(ByVal value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.WordColumn, value)
    End Set
  End Property

End Class ' FENSALIX_DictionaryRow
