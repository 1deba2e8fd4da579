<System.Diagnostics.DebuggerStepThrough()> _
Public Class baseCCC_Web_ErrorDataTable
    Inherits EvlaVan.TorbeRel.VallaDor.FENSALIXTypedDataTableBase(Of CCC_Web_ErrorRow, EvlaVan.TorbeRel.VallaDor.DataAccess.FENSALIXDataTableAdapter)

    Private Shadows columnAllXml As EvlaVan.TorbeRel.VallaDor.CCCDataColumn
    Private Shadows columnApplication As EvlaVan.TorbeRel.VallaDor.CCCDataColumn
    Private Shadows columnErrorId As EvlaVan.TorbeRel.VallaDor.CCCDataColumn
    Private Shadows columnHost As EvlaVan.TorbeRel.VallaDor.CCCDataColumn
    Private Shadows columnMessage As EvlaVan.TorbeRel.VallaDor.CCCDataColumn
    Private Shadows columnSequence As EvlaVan.TorbeRel.VallaDor.CCCDataColumn
    Private Shadows columnSource As EvlaVan.TorbeRel.VallaDor.CCCDataColumn
    Private Shadows columnStatusCode As EvlaVan.TorbeRel.VallaDor.CCCDataColumn
    Private Shadows columnTimeUtc As EvlaVan.TorbeRel.VallaDor.CCCDataColumn
    Private Shadows columnType As EvlaVan.TorbeRel.VallaDor.CCCDataColumn
    Private Shadows columnUrl As EvlaVan.TorbeRel.VallaDor.CCCDataColumn
    Private Shadows columnUser As EvlaVan.TorbeRel.VallaDor.CCCDataColumn

    Protected Overrides Sub OnColumnChanged(ByVal e As DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    Friend Sub New()
        MyBase.New("CCC_Web_Error")
        Me.InitClass()
    End Sub


    ''' <summary>
    ''' Returns what table in the database this table related to
    ''' </summary>
    Public Overrides ReadOnly Property DataSourceID() As System.Guid
        Get
            Return New System.Guid("41c2d7fc-3e54-42de-b113-7c43ad08a848")
        End Get
    End Property

#Region "Table Column Property"
    Public ReadOnly Property AllXmlColumn() As EvlaVan.TorbeRel.VallaDor.CCCDataColumn
        Get
            Return Me.columnAllXml
        End Get
    End Property

    Public ReadOnly Property ApplicationColumn() As EvlaVan.TorbeRel.VallaDor.CCCDataColumn
        Get
            Return Me.columnApplication
        End Get
    End Property

    Public ReadOnly Property ErrorIdColumn() As EvlaVan.TorbeRel.VallaDor.CCCDataColumn
        Get
            Return Me.columnErrorId
        End Get
    End Property

    Public ReadOnly Property HostColumn() As EvlaVan.TorbeRel.VallaDor.CCCDataColumn
        Get
            Return Me.columnHost
        End Get
    End Property

    Public ReadOnly Property MessageColumn() As EvlaVan.TorbeRel.VallaDor.CCCDataColumn
        Get
            Return Me.columnMessage
        End Get
    End Property

    Public ReadOnly Property SequenceColumn() As EvlaVan.TorbeRel.VallaDor.CCCDataColumn
        Get
            Return Me.columnSequence
        End Get
    End Property

    Public ReadOnly Property SourceColumn() As EvlaVan.TorbeRel.VallaDor.CCCDataColumn
        Get
            Return Me.columnSource
        End Get
    End Property

    Public ReadOnly Property StatusCodeColumn() As EvlaVan.TorbeRel.VallaDor.CCCDataColumn
        Get
            Return Me.columnStatusCode
        End Get
    End Property

    Public ReadOnly Property TimeUtcColumn() As EvlaVan.TorbeRel.VallaDor.CCCDataColumn
        Get
            Return Me.columnTimeUtc
        End Get
    End Property

    Public ReadOnly Property TypeColumn() As EvlaVan.TorbeRel.VallaDor.CCCDataColumn
        Get
            Return Me.columnType
        End Get
    End Property

    Public ReadOnly Property UrlColumn() As EvlaVan.TorbeRel.VallaDor.CCCDataColumn
        Get
            If (
                       (Object.ReferenceEquals(Me.columnUrl, Nothing) _
                        OrElse Not (Object.ReferenceEquals(Me.columnUrl.Table, Me)))) Then
                Me.columnUrl = Me.FindColumn("Url", True)
            End If
            Return Me.columnUrl

        End Get
    End Property

    Public ReadOnly Property UserColumn() As EvlaVan.TorbeRel.VallaDor.CCCDataColumn
        Get
            Return Me.columnUser
        End Get
    End Property

#End Region

    Public Overrides Sub InitVars()
        If (Not (Object.ReferenceEquals(Me.columnAllXml.Table, Me))) Then
            Me.columnAllXml = CType(Me.Columns("AllXml"), EvlaVan.TorbeRel.VallaDor.CCCDataColumn)
            If (Not (Me.columnAllXml Is Nothing)) Then
                Me.columnAllXml.DataSourceColumnID = New System.Guid("b5cb8b85-54b0-4f0c-95fd-b648553fd1bb")
                Me.columnAllXml.ColumnType = VallaDor.ColumnType.DBColumn
                Me.columnAllXml.DBIsRequired = True
            End If
            Me.columnApplication = CType(Me.Columns("Application"), EvlaVan.TorbeRel.VallaDor.CCCDataColumn)
            If (Not (Me.columnApplication Is Nothing)) Then
                Me.columnApplication.DataSourceColumnID = New System.Guid("1d887f1e-a7a3-46d9-9bde-98cfe4134ac1")
                Me.columnApplication.ColumnType = VallaDor.ColumnType.DBColumn
                Me.columnApplication.DBIsRequired = True
            End If
            Me.columnErrorId = CType(Me.Columns("ErrorId"), EvlaVan.TorbeRel.VallaDor.CCCDataColumn)
            If (Not (Me.columnErrorId Is Nothing)) Then
                Me.columnErrorId.DataSourceColumnID = New System.Guid("750af578-bd86-4c53-9c0e-bcbea31ebf87")
                Me.columnErrorId.ColumnType = VallaDor.ColumnType.DBColumn
                Me.columnErrorId.DBIsRequired = True
            End If
            Me.columnHost = CType(Me.Columns("Host"), EvlaVan.TorbeRel.VallaDor.CCCDataColumn)
            If (Not (Me.columnHost Is Nothing)) Then
                Me.columnHost.DataSourceColumnID = New System.Guid("20f3a813-8a22-4e24-8d8e-95f00508c88f")
                Me.columnHost.ColumnType = VallaDor.ColumnType.DBColumn
                Me.columnHost.DBIsRequired = True
            End If
            Me.columnMessage = CType(Me.Columns("Message"), EvlaVan.TorbeRel.VallaDor.CCCDataColumn)
            If (Not (Me.columnMessage Is Nothing)) Then
                Me.columnMessage.DataSourceColumnID = New System.Guid("c0a7788d-be69-4ad1-a8b6-1385347e5b14")
                Me.columnMessage.ColumnType = VallaDor.ColumnType.DBColumn
                Me.columnMessage.DBIsRequired = True
            End If
            Me.columnSequence = CType(Me.Columns("Sequence"), EvlaVan.TorbeRel.VallaDor.CCCDataColumn)
            If (Not (Me.columnSequence Is Nothing)) Then
                Me.columnSequence.DataSourceColumnID = New System.Guid("15d6e138-6331-4eb2-989d-1dc31b8b4dc5")
                Me.columnSequence.ColumnType = VallaDor.ColumnType.DBColumn
                Me.columnSequence.DBIsRequired = True
            End If
            Me.columnSource = CType(Me.Columns("Source"), EvlaVan.TorbeRel.VallaDor.CCCDataColumn)
            If (Not (Me.columnSource Is Nothing)) Then
                Me.columnSource.DataSourceColumnID = New System.Guid("38873074-11dc-474c-93c7-4f97025b70b7")
                Me.columnSource.ColumnType = VallaDor.ColumnType.DBColumn
                Me.columnSource.DBIsRequired = True
            End If
            Me.columnStatusCode = CType(Me.Columns("StatusCode"), EvlaVan.TorbeRel.VallaDor.CCCDataColumn)
            If (Not (Me.columnStatusCode Is Nothing)) Then
                Me.columnStatusCode.DataSourceColumnID = New System.Guid("4ea3e09b-700a-4e52-9569-c58a39df9e55")
                Me.columnStatusCode.ColumnType = VallaDor.ColumnType.DBColumn
                Me.columnStatusCode.DBIsRequired = True
            End If
            Me.columnTimeUtc = CType(Me.Columns("TimeUtc"), EvlaVan.TorbeRel.VallaDor.CCCDataColumn)
            If (Not (Me.columnTimeUtc Is Nothing)) Then
                Me.columnTimeUtc.DataSourceColumnID = New System.Guid("a50ce0df-9f7c-49b9-9275-43e787f1c2c9")
                Me.columnTimeUtc.ColumnType = VallaDor.ColumnType.DBColumn
                Me.columnTimeUtc.DBIsRequired = True
            End If
            Me.columnType = CType(Me.Columns("Type"), EvlaVan.TorbeRel.VallaDor.CCCDataColumn)
            If (Not (Me.columnType Is Nothing)) Then
                Me.columnType.DataSourceColumnID = New System.Guid("947c9bf6-4b93-4469-a64f-a02e7ffc337a")
                Me.columnType.ColumnType = VallaDor.ColumnType.DBColumn
                Me.columnType.DBIsRequired = True
            End If
            Me.columnUrl = CType(Me.Columns("Url"), EvlaVan.TorbeRel.VallaDor.CCCDataColumn)
            If (Not (Me.columnUrl Is Nothing)) Then
                Me.columnUrl.DataSourceColumnID = New System.Guid("0b3bac22-b0cc-4137-8cbc-0ff839e96e65")
                Me.columnUrl.ColumnType = VallaDor.ColumnType.DBColumn
                Me.columnUrl.DBIsRequired = False
            End If
            Me.columnUser = CType(Me.Columns("User"), EvlaVan.TorbeRel.VallaDor.CCCDataColumn)
            If (Not (Me.columnUser Is Nothing)) Then
                Me.columnUser.DataSourceColumnID = New System.Guid("5fe779a4-238f-4a37-8b9b-eb1fbc941a4e")
                Me.columnUser.ColumnType = VallaDor.ColumnType.DBColumn
                Me.columnUser.DBIsRequired = True
            End If
        End If
    End Sub

    Private Sub InitClass()
        Me.CanRemoveColumnsNotNeeded = True

        Me.columnAllXml = New EvlaVan.TorbeRel.VallaDor.CCCDataColumn("AllXml", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("b5cb8b85-54b0-4f0c-95fd-b648553fd1bb"))
        Me.Columns.Add(Me.columnAllXml)
        Me.columnAllXml.ColumnType = VallaDor.ColumnType.DBColumn
        Me.columnAllXml.DBIsRequired = True
        Me.columnApplication = New EvlaVan.TorbeRel.VallaDor.CCCDataColumn("Application", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("1d887f1e-a7a3-46d9-9bde-98cfe4134ac1"))
        Me.Columns.Add(Me.columnApplication)
        Me.columnApplication.ColumnType = VallaDor.ColumnType.DBColumn
        Me.columnApplication.DBIsRequired = True
        Me.columnApplication.MaxLength = 60
        Me.columnErrorId = New EvlaVan.TorbeRel.VallaDor.CCCDataColumn("ErrorId", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("750af578-bd86-4c53-9c0e-bcbea31ebf87"))
        Me.Columns.Add(Me.columnErrorId)
        Me.columnErrorId.ColumnType = VallaDor.ColumnType.DBColumn
        Me.columnErrorId.DBIsRequired = True
        Me.columnErrorId.AllowDBNull = False
        Me.columnHost = New EvlaVan.TorbeRel.VallaDor.CCCDataColumn("Host", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("20f3a813-8a22-4e24-8d8e-95f00508c88f"))
        Me.Columns.Add(Me.columnHost)
        Me.columnHost.ColumnType = VallaDor.ColumnType.DBColumn
        Me.columnHost.DBIsRequired = True
        Me.columnHost.MaxLength = 50
        Me.columnMessage = New EvlaVan.TorbeRel.VallaDor.CCCDataColumn("Message", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("c0a7788d-be69-4ad1-a8b6-1385347e5b14"))
        Me.Columns.Add(Me.columnMessage)
        Me.columnMessage.ColumnType = VallaDor.ColumnType.DBColumn
        Me.columnMessage.DBIsRequired = True
        Me.columnMessage.MaxLength = 500
        Me.columnSequence = New EvlaVan.TorbeRel.VallaDor.CCCDataColumn("Sequence", GetType(Integer), Nothing, System.Data.MappingType.Element, New Guid("15d6e138-6331-4eb2-989d-1dc31b8b4dc5"))
        Me.Columns.Add(Me.columnSequence)
        Me.columnSequence.ColumnType = VallaDor.ColumnType.DBColumn
        Me.columnSequence.DBIsRequired = True
        Me.columnSource = New EvlaVan.TorbeRel.VallaDor.CCCDataColumn("Source", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("38873074-11dc-474c-93c7-4f97025b70b7"))
        Me.Columns.Add(Me.columnSource)
        Me.columnSource.ColumnType = VallaDor.ColumnType.DBColumn
        Me.columnSource.DBIsRequired = True
        Me.columnSource.MaxLength = 60
        Me.columnStatusCode = New EvlaVan.TorbeRel.VallaDor.CCCDataColumn("StatusCode", GetType(Integer), Nothing, System.Data.MappingType.Element, New Guid("4ea3e09b-700a-4e52-9569-c58a39df9e55"))
        Me.Columns.Add(Me.columnStatusCode)
        Me.columnStatusCode.ColumnType = VallaDor.ColumnType.DBColumn
        Me.columnStatusCode.DBIsRequired = True
        Me.columnTimeUtc = New EvlaVan.TorbeRel.VallaDor.CCCDataColumn("TimeUtc", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New Guid("a50ce0df-9f7c-49b9-9275-43e787f1c2c9"))
        Me.Columns.Add(Me.columnTimeUtc)
        Me.columnTimeUtc.ColumnType = VallaDor.ColumnType.DBColumn
        Me.columnTimeUtc.DBIsRequired = True
        Me.columnType = New EvlaVan.TorbeRel.VallaDor.CCCDataColumn("Type", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("947c9bf6-4b93-4469-a64f-a02e7ffc337a"))
        Me.Columns.Add(Me.columnType)
        Me.columnType.ColumnType = VallaDor.ColumnType.DBColumn
        Me.columnType.DBIsRequired = True
        Me.columnType.MaxLength = 100
        Me.columnUrl = New EvlaVan.TorbeRel.VallaDor.CCCDataColumn("Url", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("0b3bac22-b0cc-4137-8cbc-0ff839e96e65"))
        Me.Columns.Add(Me.columnUrl)
        Me.columnUrl.ColumnType = VallaDor.ColumnType.DBColumn
        Me.columnUrl.DBIsRequired = False
        Me.columnUrl.MaxLength = 255
        Me.columnUser = New EvlaVan.TorbeRel.VallaDor.CCCDataColumn("User", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("5fe779a4-238f-4a37-8b9b-eb1fbc941a4e"))
        Me.Columns.Add(Me.columnUser)
        Me.columnUser.ColumnType = VallaDor.ColumnType.DBColumn
        Me.columnUser.DBIsRequired = True
        Me.columnUser.MaxLength = 50
        Me.Constraints.Add(New System.Data.UniqueConstraint("PK_CCC_Web_Error", New System.Data.DataColumn() {Me.columnErrorId}, True))
        InitVars()
    End Sub

    Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
        Return New CCC_Web_ErrorRow(builder)
    End Function

    Public Function FindByErrorId(ByVal ErrorId As System.Guid) As CCC_Web_ErrorRow
        Return CType(Me.Rows.Find(New Object() {ErrorId}), CCC_Web_ErrorRow)
    End Function

End Class

<System.Diagnostics.DebuggerStepThrough()> _
Public Class CCC_Web_ErrorRow
    Inherits FENSALIXTypedDataRowBase(Of CCC_Web_ErrorDataTable)

    Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
        MyBase.New(rb)
    End Sub

#Region "Row Strongly Typed Property"

    Public Property AllXml() As String
        Get
            Return EvlaVan.TorbeRel.VallaDor.FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.AllXmlColumn))

        End Get
        Set(ByVal value As String)
            EvlaVan.TorbeRel.VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.AllXmlColumn, value)
        End Set
    End Property

    Public Property Application() As String
        Get
            Return EvlaVan.TorbeRel.VallaDor.FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ApplicationColumn))

        End Get
        Set(ByVal value As String)
            EvlaVan.TorbeRel.VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ApplicationColumn, value)
        End Set
    End Property

    Public Property ErrorId() As System.Nullable(Of System.Guid)
        Get
            Return EvlaVan.TorbeRel.VallaDor.FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(Me.GetItemData(Me.Table.ErrorIdColumn))

        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            EvlaVan.TorbeRel.VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ErrorIdColumn, value)
        End Set
    End Property

    Public Property Host() As String
        Get
            Return EvlaVan.TorbeRel.VallaDor.FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.HostColumn))

        End Get
        Set(ByVal value As String)
            EvlaVan.TorbeRel.VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.HostColumn, value)
        End Set
    End Property

    Public Property Message() As String
        Get
            Return EvlaVan.TorbeRel.VallaDor.FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.MessageColumn))

        End Get
        Set(ByVal value As String)
            EvlaVan.TorbeRel.VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.MessageColumn, value)
        End Set
    End Property

    Public Property Sequence() As System.Nullable(Of Integer)
        Get
            Return EvlaVan.TorbeRel.VallaDor.FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Me.Table.SequenceColumn))

        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            EvlaVan.TorbeRel.VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.SequenceColumn, value)
        End Set
    End Property

    Public Property Source() As String
        Get
            Return EvlaVan.TorbeRel.VallaDor.FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.SourceColumn))

        End Get
        Set(ByVal value As String)
            EvlaVan.TorbeRel.VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.SourceColumn, value)
        End Set
    End Property

    Public Property StatusCode() As System.Nullable(Of Integer)
        Get
            Return EvlaVan.TorbeRel.VallaDor.FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Me.Table.StatusCodeColumn))

        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            EvlaVan.TorbeRel.VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.StatusCodeColumn, value)
        End Set
    End Property

    Public Property TimeUtc() As System.Nullable(Of Date)
        Get
            Return EvlaVan.TorbeRel.VallaDor.FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Date))(Me.GetItemData(Me.Table.TimeUtcColumn))

        End Get
        Set(ByVal value As System.Nullable(Of Date))
            EvlaVan.TorbeRel.VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.TimeUtcColumn, value)
        End Set
    End Property

    Public Property Type() As String
        Get
            Return EvlaVan.TorbeRel.VallaDor.FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.TypeColumn))

        End Get
        Set(ByVal value As String)
            EvlaVan.TorbeRel.VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.TypeColumn, value)
        End Set
    End Property

    Public Property Url() As String
        Get
            Return EvlaVan.TorbeRel.VallaDor.FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.UrlColumn))

        End Get
        Set(ByVal value As String)
            EvlaVan.TorbeRel.VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.UrlColumn, value)
        End Set
    End Property

    Public Property User() As String
        Get
            Return EvlaVan.TorbeRel.VallaDor.FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.UserColumn))

        End Get
        Set(ByVal value As String)
            EvlaVan.TorbeRel.VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.UserColumn, value)
        End Set
    End Property

#End Region

End Class
