Imports EvlaVan.TorbeRel.VallaDor.DataAccess

<System.Diagnostics.DebuggerStepThrough()> _
Public Class baseCCC_MessageDataDataTable
  Inherits FENSALIXTypedDataTableBase(Of CCC_MessageDataRow, CCC_MessageDataDataTableAdapter)

  Private columnCreatedDate As CCCDataColumn
  Private columnDataSourceID As CCCDataColumn
  Private columnMessageDataID As CCCDataColumn
  Private columnMessageID As CCCDataColumn
  Private columnPendingID As CCCDataColumn
  Private columnReportID As CCCDataColumn
  Private columnReportName As CCCDataColumn
  Private columnRowPrimaryKeyValue As CCCDataColumn

  Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
    MyBase.OnColumnChanged(e)

  End Sub

  Friend Sub New()
    MyBase.New("CCC_MessageData")
    InitClass()
  End Sub

  Public Overrides ReadOnly Property DataSourceID() As System.Guid
    Get
      Return New Guid("8a64897e-b7df-4758-a852-02618436544d")
    End Get
  End Property

  Public ReadOnly Property CreatedDateColumn As CCCDataColumn
    Get
      If (Me.columnCreatedDate Is Nothing OrElse Me.columnCreatedDate.Table IsNot Me) Then
        Me.columnCreatedDate = Me.FindColumn("CreatedDate", True)
      End If
      Return Me.columnCreatedDate
    End Get
  End Property

  Public ReadOnly Property DataSourceIDColumn As CCCDataColumn
    Get
      Return columnDataSourceID
    End Get
  End Property

  Public ReadOnly Property MessageDataIDColumn As CCCDataColumn
    Get
      Return columnMessageDataID
    End Get
  End Property

  Public ReadOnly Property MessageIDColumn As CCCDataColumn
    Get
      If (Me.columnMessageID Is Nothing OrElse Me.columnMessageID.Table IsNot Me) Then
        Me.columnMessageID = Me.FindColumn("MessageID", True)
      End If
      Return Me.columnMessageID
    End Get
  End Property

  Public ReadOnly Property PendingIDColumn As CCCDataColumn
    Get
      If (Me.columnPendingID Is Nothing OrElse Me.columnPendingID.Table IsNot Me) Then
        Me.columnPendingID = Me.FindColumn("PendingID", True)
      End If
      Return Me.columnPendingID
    End Get
  End Property

  Public ReadOnly Property ReportIDColumn As CCCDataColumn
    Get
      Return columnReportID
    End Get
  End Property

  Public ReadOnly Property ReportNameColumn As CCCDataColumn
    Get
      Return columnReportName
    End Get
  End Property

  Public ReadOnly Property RowPrimaryKeyValueColumn As CCCDataColumn
    Get
      Return columnRowPrimaryKeyValue
    End Get
  End Property

  Public Overrides Sub InitVars()

    If Me.columnCreatedDate.Table IsNot Me Then
      Me.columnCreatedDate = Columns("CreatedDate")
      If (Not Me.columnCreatedDate Is Nothing) Then
        Me.columnCreatedDate.DataSourceColumnID = New Guid("9c6114f4-05be-42e8-9e6b-f64b85748d32")
        Me.columnCreatedDate.ColumnType = ColumnType.DBColumn
        Me.columnCreatedDate.DBIsRequired = False
      End If
      Me.columnDataSourceID = Columns("DataSourceID")
      If (Not Me.columnDataSourceID Is Nothing) Then
        Me.columnDataSourceID.DataSourceColumnID = New Guid("9363d506-099d-4d1e-b6dd-3a003a3f2b5b")
        Me.columnDataSourceID.ColumnType = ColumnType.DBColumn
        Me.columnDataSourceID.DBIsRequired = True
      End If
      Me.columnMessageDataID = Columns("MessageDataID")
      If (Not Me.columnMessageDataID Is Nothing) Then
        Me.columnMessageDataID.DataSourceColumnID = New Guid("1ff50329-199c-4c36-a640-2ebadac4be1c")
        Me.columnMessageDataID.ColumnType = ColumnType.DBColumn
        Me.columnMessageDataID.DBIsRequired = True
      End If
      Me.columnMessageID = Columns("MessageID")
      If (Not Me.columnMessageID Is Nothing) Then
        Me.columnMessageID.DataSourceColumnID = New Guid("f9fc30b1-436c-44cc-b282-e6f30bb087cb")
        Me.columnMessageID.ColumnType = ColumnType.DBColumn
        Me.columnMessageID.DBIsRequired = False
      End If
      Me.columnPendingID = Columns("PendingID")
      If (Not Me.columnPendingID Is Nothing) Then
        Me.columnPendingID.DataSourceColumnID = New Guid("e30b5f7a-e90d-4739-b2b3-daca97caa1b9")
        Me.columnPendingID.ColumnType = ColumnType.DBColumn
        Me.columnPendingID.DBIsRequired = False
      End If
      Me.columnReportID = Columns("ReportID")
      If (Not Me.columnReportID Is Nothing) Then
        Me.columnReportID.DataSourceColumnID = New Guid("6f739f8b-6998-44bc-bb2d-dcdb5704ff13")
        Me.columnReportID.ColumnType = ColumnType.DBColumn
        Me.columnReportID.DBIsRequired = True
      End If
      Me.columnReportName = Columns("ReportName")
      If (Not Me.columnReportName Is Nothing) Then
        Me.columnReportName.DataSourceColumnID = New Guid("28de9e18-fde1-494b-8575-b36bb1f1cac6")
        Me.columnReportName.ColumnType = ColumnType.DBColumn
        Me.columnReportName.DBIsRequired = True
      End If
      Me.columnRowPrimaryKeyValue = Columns("RowPrimaryKeyValue")
      If (Not Me.columnRowPrimaryKeyValue Is Nothing) Then
        Me.columnRowPrimaryKeyValue.DataSourceColumnID = New Guid("2cddf751-e626-4aa7-ae8a-ddeb298b07d4")
        Me.columnRowPrimaryKeyValue.ColumnType = ColumnType.DBColumn
        Me.columnRowPrimaryKeyValue.DBIsRequired = True
      End If
    End If

  End Sub

  Private Sub InitClass()

    CanRemoveColumnsNotNeeded = True
    Me.columnCreatedDate = FindColumn("CreatedDate", False)
    If (Me.columnCreatedDate Is Nothing) Then
      Me.columnCreatedDate = New CCCDataColumn("CreatedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New Guid("9c6114f4-05be-42e8-9e6b-f64b85748d32"))
      Columns.Add(Me.columnCreatedDate)
      Me.columnCreatedDate.ColumnType = ColumnType.DBColumn
      Me.columnCreatedDate.DBIsRequired = False
    End If
    Me.columnDataSourceID = FindColumn("DataSourceID", False)
    If (Me.columnDataSourceID Is Nothing) Then
      Me.columnDataSourceID = New CCCDataColumn("DataSourceID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("9363d506-099d-4d1e-b6dd-3a003a3f2b5b"))
      Columns.Add(Me.columnDataSourceID)
      Me.columnDataSourceID.ColumnType = ColumnType.DBColumn
      Me.columnDataSourceID.DBIsRequired = True
    End If
    Me.columnMessageDataID = FindColumn("MessageDataID", False)
    If (Me.columnMessageDataID Is Nothing) Then
      Me.columnMessageDataID = New CCCDataColumn("MessageDataID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("1ff50329-199c-4c36-a640-2ebadac4be1c"))
      Columns.Add(Me.columnMessageDataID)
      Me.columnMessageDataID.ColumnType = ColumnType.DBColumn
      Me.columnMessageDataID.DBIsRequired = True
      Me.columnMessageDataID.AllowDBNull = False
    End If
    Me.columnMessageID = FindColumn("MessageID", False)
    If (Me.columnMessageID Is Nothing) Then
      Me.columnMessageID = New CCCDataColumn("MessageID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("f9fc30b1-436c-44cc-b282-e6f30bb087cb"))
      Columns.Add(Me.columnMessageID)
      Me.columnMessageID.ColumnType = ColumnType.DBColumn
      Me.columnMessageID.DBIsRequired = False
    End If
    Me.columnPendingID = FindColumn("PendingID", False)
    If (Me.columnPendingID Is Nothing) Then
      Me.columnPendingID = New CCCDataColumn("PendingID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("e30b5f7a-e90d-4739-b2b3-daca97caa1b9"))
      Columns.Add(Me.columnPendingID)
      Me.columnPendingID.ColumnType = ColumnType.DBColumn
      Me.columnPendingID.DBIsRequired = False
    End If
    Me.columnReportID = FindColumn("ReportID", False)
    If (Me.columnReportID Is Nothing) Then
      Me.columnReportID = New CCCDataColumn("ReportID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("6f739f8b-6998-44bc-bb2d-dcdb5704ff13"))
      Columns.Add(Me.columnReportID)
      Me.columnReportID.ColumnType = ColumnType.DBColumn
      Me.columnReportID.DBIsRequired = True
    End If
    Me.columnReportName = FindColumn("ReportName", False)
    If (Me.columnReportName Is Nothing) Then
      Me.columnReportName = New CCCDataColumn("ReportName", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("28de9e18-fde1-494b-8575-b36bb1f1cac6"))
      Columns.Add(Me.columnReportName)
      Me.columnReportName.ColumnType = ColumnType.DBColumn
      Me.columnReportName.DBIsRequired = True
      Me.columnReportName.MaxLength = 100
    End If
    Me.columnRowPrimaryKeyValue = FindColumn("RowPrimaryKeyValue", False)
    If (Me.columnRowPrimaryKeyValue Is Nothing) Then
      Me.columnRowPrimaryKeyValue = New CCCDataColumn("RowPrimaryKeyValue", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("2cddf751-e626-4aa7-ae8a-ddeb298b07d4"))
      Columns.Add(Me.columnRowPrimaryKeyValue)
      Me.columnRowPrimaryKeyValue.ColumnType = ColumnType.DBColumn
      Me.columnRowPrimaryKeyValue.DBIsRequired = True
      Me.columnRowPrimaryKeyValue.MaxLength = 100
    End If

    Me.Constraints.Add(New System.Data.UniqueConstraint("PK_CCC_MessageData", New System.Data.DataColumn() {Me.columnMessageDataID}, True))

    Me.InitVars()
  End Sub

  Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
    Return New CCC_MessageDataRow(builder)
  End Function

  Public Function FindByMessageDataID(MessageDataID As System.Guid) As CCC_MessageDataRow
    Return DirectCast(Me.Rows.Find(New Object() {MessageDataID}), CCC_MessageDataRow)
  End Function

#Region "LinkInfo"

  Public Shared ReadOnly Property LinkCCC_MessageDataToCCC_SMS_MessageID As System.Guid
    Get
      Return New Guid("07e297ad-90d8-4d86-bd6f-0eef8bf43114")
    End Get
  End Property

  Public Shared ReadOnly Property LinkCCC_MessageDataToCCC_Envelope_MessageID As System.Guid
    Get
      Return New Guid("868ef869-7ba5-413c-8f41-50b2b633e4f4")
    End Get
  End Property

  Public Shared ReadOnly Property LinkCCC_MessageDataToCCC_Email_MessageID As System.Guid
    Get
      Return New Guid("95aed071-bd84-4df4-992c-133ac9658ebd")
    End Get
  End Property

  Public Shared ReadOnly Property LinkCCC_MessageDataToCCC_Document_MessageID As System.Guid
    Get
      Return New Guid("a968c77f-32d9-4207-b51a-cfdc4c02b4b7")
    End Get
  End Property

#End Region
End Class

<System.Diagnostics.DebuggerStepThrough()> _
Public Class CCC_MessageDataRow
  Inherits FENSALIXTypedDataRowBase(Of CCC_MessageDataDataTable)

  Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
    MyBase.New(rb)
  End Sub

  Public Property CreatedDate() As System.Nullable(Of System.DateTime)
    Get
      Return CCCDataTypeConverter.Convert(Of System.Nullable(Of System.DateTime))(GetItemData(Table.CreatedDateColumn))
    End Get
    Set(ByVal value As System.Nullable(Of System.DateTime))
      CCCDataSetLibrary.SetRowItemData(Me, Table.CreatedDateColumn, value)
    End Set
  End Property
  Public Property DataSourceID() As System.Nullable(Of System.Guid)
    Get
      Return CCCDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Table.DataSourceIDColumn))
    End Get
    Set(ByVal value As System.Nullable(Of System.Guid))
      CCCDataSetLibrary.SetRowItemData(Me, Table.DataSourceIDColumn, value)
    End Set
  End Property
  Public Property MessageDataID() As System.Nullable(Of System.Guid)
    Get
      Return CCCDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Table.MessageDataIDColumn))
    End Get
    Set(ByVal value As System.Nullable(Of System.Guid))
      CCCDataSetLibrary.SetRowItemData(Me, Table.MessageDataIDColumn, value)
    End Set
  End Property
  Public Property MessageID() As System.Nullable(Of System.Guid)
    Get
      Return CCCDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Table.MessageIDColumn))
    End Get
    Set(ByVal value As System.Nullable(Of System.Guid))
      CCCDataSetLibrary.SetRowItemData(Me, Table.MessageIDColumn, value)
    End Set
  End Property
  Public Property PendingID() As System.Nullable(Of System.Guid)
    Get
      Return CCCDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Table.PendingIDColumn))
    End Get
    Set(ByVal value As System.Nullable(Of System.Guid))
      CCCDataSetLibrary.SetRowItemData(Me, Table.PendingIDColumn, value)
    End Set
  End Property
  Public Property ReportID() As System.Nullable(Of System.Guid)
    Get
      Return CCCDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Table.ReportIDColumn))
    End Get
    Set(ByVal value As System.Nullable(Of System.Guid))
      CCCDataSetLibrary.SetRowItemData(Me, Table.ReportIDColumn, value)
    End Set
  End Property
  Public Property ReportName() As String
    Get
      Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.ReportNameColumn))
    End Get
    Set(ByVal value As String)
      CCCDataSetLibrary.SetRowItemData(Me, Table.ReportNameColumn, value)
    End Set
  End Property
  Public Property RowPrimaryKeyValue() As String
    Get
      Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.RowPrimaryKeyValueColumn))
    End Get
    Set(ByVal value As String)
      CCCDataSetLibrary.SetRowItemData(Me, Table.RowPrimaryKeyValueColumn, value)
    End Set
  End Property

End Class

Public Class CCC_MessageDataDataTableAdapter
  Inherits CCCDataTableAdapter

  Public Sub DeletePendingMessagesData(PendingID As Guid)
    Dim CCC_MessageDataTable As CCC_MessageDataDataTable
    Dim ViewDataSource As CCCDataViewDataSet

    CCC_MessageDataTable = CCCObjectFactory.CreateObject(Of CCC_MessageDataDataTable)(Me)
    ViewDataSource = CCCDataViewDataSet.CreateDataView(CCC_MessageDataTable)
    ViewDataSource.Filters.AddRow(LogicAndOr.And, CCC_MessageDataTable.PendingIDColumn, FilterOperator.OperatorEquals, PendingID, False)

    MyBase.Delete(CCC_MessageDataTable, ViewDataSource)
  End Sub

  Public Sub ClearPendingID(PendingID As Guid)
    Dim cmdParameters As CCCDataCommandParameters
    Dim CCC_MessageDataTable As CCC_MessageDataDataTable

    cmdParameters = New CCCDataCommandParameters("UPDATE _CCC_MessageData SET PendingID=Null WHERE PendingID = @PendingID", CommandType.Text, "_CCC_MessageData", MyBase.UserProps)
    cmdParameters.AddParameter("@PendingID", PendingID)

    CCC_MessageDataTable = CCCObjectFactory.CreateObject(Of CCC_MessageDataDataTable)(Me)

    Using T As New CCCTransactionScope(CCCDatabaseConnectInfoList.FindDatabaseConnectInfo(CCC_MessageDataTable.DataSourceDefinitionRow, True))
      DataCommandLibrary.CommandExecute(cmdParameters)
      T.Complete()
    End Using
  End Sub

End Class
