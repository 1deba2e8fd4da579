<System.Diagnostics.DebuggerStepThrough()> _
Public Class baseFENSALIX_AuditTrail_APIDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_AuditTrail_APIRow, DataAccess.FENSALIXDataTableAdapter)

    Private columnAuditTrailAPIID As FENSALIXDataColumn

    Private columnAuditTrailAPILinkID As FENSALIXDataColumn

    Private columnCountOfAuditRecords As FENSALIXDataColumn

    Private columnErrorMessage As FENSALIXDataColumn

    Private columnIPAddress As FENSALIXDataColumn

    Private columnOriginalRequestURL As FENSALIXDataColumn

    Private columnRequestCode As FENSALIXDataColumn

    Private columnRequestDateTime As FENSALIXDataColumn

    Private columnRequestStatus As FENSALIXDataColumn

    Private columnRequestURL As FENSALIXDataColumn

    Private columnUserName As FENSALIXDataColumn

    Private columnVersion As FENSALIXDataColumn

    Protected Overrides Sub OnColumnChanged(ByVal e As DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    Friend Sub New()
        MyBase.New("FENSALIX_AuditTrail_API")
        Me.InitClass()
    End Sub

    Public Overrides ReadOnly Property DataSourceID As Guid
        Get
            'FENSALIX Software Generated Code (DSG) BEGIN
            Return New System.Guid("48d3feea-ba70-4690-b9ca-da2aff89bcbb")
            'FENSALIX Software Generated Code (DSG) END
        End Get
    End Property

    Public ReadOnly Property AuditTrailAPIIDColumn() As FENSALIXDataColumn
        Get
            Return Me.columnAuditTrailAPIID
        End Get
    End Property

    Public ReadOnly Property AuditTrailAPILinkIDColumn() As FENSALIXDataColumn
        Get
            If Me.columnAuditTrailAPILinkID Is Nothing OrElse Me.columnAuditTrailAPILinkID.Table IsNot Me Then Me.columnAuditTrailAPILinkID = Me.FindColumn("AuditTrailAPILinkID", True)
            Return Me.columnAuditTrailAPILinkID
        End Get
    End Property

    Public ReadOnly Property CountOfAuditRecordsColumn() As FENSALIXDataColumn
        Get
            If Me.columnCountOfAuditRecords Is Nothing OrElse Me.columnCountOfAuditRecords.Table IsNot Me Then Me.columnCountOfAuditRecords = Me.FindColumn("CountOfAuditRecords", True)
            Return Me.columnCountOfAuditRecords
        End Get
    End Property

    Public ReadOnly Property ErrorMessageColumn() As FENSALIXDataColumn
        Get
            If Me.columnErrorMessage Is Nothing OrElse Me.columnErrorMessage.Table IsNot Me Then Me.columnErrorMessage = Me.FindColumn("ErrorMessage", True)
            Return Me.columnErrorMessage
        End Get
    End Property

    Public ReadOnly Property IPAddressColumn() As FENSALIXDataColumn
        Get
            If Me.columnIPAddress Is Nothing OrElse Me.columnIPAddress.Table IsNot Me Then Me.columnIPAddress = Me.FindColumn("IPAddress", True)
            Return Me.columnIPAddress
        End Get
    End Property

    Public ReadOnly Property OriginalRequestURLColumn() As FENSALIXDataColumn
        Get
            If Me.columnOriginalRequestURL Is Nothing OrElse Me.columnOriginalRequestURL.Table IsNot Me Then Me.columnOriginalRequestURL = Me.FindColumn("OriginalRequestURL", True)
            Return Me.columnOriginalRequestURL
        End Get
    End Property

    Public ReadOnly Property RequestCodeColumn() As FENSALIXDataColumn
        Get
            If Me.columnRequestCode Is Nothing OrElse Me.columnRequestCode.Table IsNot Me Then Me.columnRequestCode = Me.FindColumn("RequestCode", True)
            Return Me.columnRequestCode
        End Get
    End Property

    Public ReadOnly Property RequestDateTimeColumn() As FENSALIXDataColumn
        Get
            If Me.columnRequestDateTime Is Nothing OrElse Me.columnRequestDateTime.Table IsNot Me Then Me.columnRequestDateTime = Me.FindColumn("RequestDateTime", True)
            Return Me.columnRequestDateTime
        End Get
    End Property

    Public ReadOnly Property RequestStatusColumn() As FENSALIXDataColumn
        Get
            If Me.columnRequestStatus Is Nothing OrElse Me.columnRequestStatus.Table IsNot Me Then Me.columnRequestStatus = Me.FindColumn("RequestStatus", True)
            Return Me.columnRequestStatus
        End Get
    End Property

    Public ReadOnly Property RequestURLColumn() As FENSALIXDataColumn
        Get
            Return Me.columnRequestURL
        End Get
    End Property

    Public ReadOnly Property UserNameColumn() As FENSALIXDataColumn
        Get
            Return Me.columnUserName
        End Get
    End Property

    Public ReadOnly Property VersionColumn() As FENSALIXDataColumn
        Get
            If Me.columnVersion Is Nothing OrElse Me.columnVersion.Table IsNot Me Then Me.columnVersion = Me.FindColumn("Version", True)
            Return Me.columnVersion
        End Get
    End Property

    Public Overrides Sub InitVars()
        If Me.columnAuditTrailAPIID.Table IsNot Me Then

            Me.columnAuditTrailAPIID = CType(Me.Columns("AuditTrailAPIID"), FENSALIXDataColumn)
            If (Me.columnAuditTrailAPIID IsNot Nothing) Then
                'Not a LookUp Column
                'FENSALIX Software Generated Code (DSG) BEGIN
                Me.columnAuditTrailAPIID.DataSourceColumnID = New System.Guid("a6047cc3-aa8b-4684-85bd-808ab420df59")
                Me.columnAuditTrailAPIID.ColumnType = CType(1, ColumnType?)
                Me.columnAuditTrailAPIID.DBIsRequired = New Boolean?(True)
                'FENSALIX Software Generated Code (DSG) END
            End If
            Me.columnAuditTrailAPILinkID = CType(Me.Columns("AuditTrailAPILinkID"), FENSALIXDataColumn)
            If (Me.columnAuditTrailAPILinkID IsNot Nothing) Then
                'Not a LookUp Column
                'FENSALIX Software Generated Code (DSG) BEGIN
                Me.columnAuditTrailAPILinkID.DataSourceColumnID = New System.Guid("61ce4acd-3b43-48b7-8b65-7cffd2bc7f26")
                Me.columnAuditTrailAPILinkID.ColumnType = CType(1, ColumnType?)
                Me.columnAuditTrailAPILinkID.DBIsRequired = New Boolean?(False)
                'FENSALIX Software Generated Code (DSG) END
            End If
            Me.columnCountOfAuditRecords = CType(Me.Columns("CountOfAuditRecords"), FENSALIXDataColumn)
            If (Me.columnCountOfAuditRecords IsNot Nothing) Then
                'Not a LookUp Column
                'FENSALIX Software Generated Code (DSG) BEGIN
                Me.columnCountOfAuditRecords.DataSourceColumnID = New System.Guid("d8b26a15-e0f9-4fc3-85f5-f3136ca3fb5f")
                Me.columnCountOfAuditRecords.ColumnType = CType(5, ColumnType?)
                Me.columnCountOfAuditRecords.DBIsRequired = New Boolean?(False)
                'FENSALIX Software Generated Code (DSG) END
            End If
            Me.columnErrorMessage = CType(Me.Columns("ErrorMessage"), FENSALIXDataColumn)
            If (Me.columnErrorMessage IsNot Nothing) Then
                'Not a LookUp Column
                'FENSALIX Software Generated Code (DSG) BEGIN
                Me.columnErrorMessage.DataSourceColumnID = New System.Guid("23ea7cd1-c864-4095-b2b8-6fba9e904101")
                Me.columnErrorMessage.ColumnType = CType(1, ColumnType?)
                Me.columnErrorMessage.DBIsRequired = New Boolean?(False)
                'FENSALIX Software Generated Code (DSG) END
            End If
            Me.columnIPAddress = CType(Me.Columns("IPAddress"), FENSALIXDataColumn)
            If (Me.columnIPAddress IsNot Nothing) Then
                'Not a LookUp Column
                'FENSALIX Software Generated Code (DSG) BEGIN
                Me.columnIPAddress.DataSourceColumnID = New System.Guid("1e1e3e87-c5d1-44b9-88aa-f4eb38628237")
                Me.columnIPAddress.ColumnType = CType(1, ColumnType?)
                Me.columnIPAddress.DBIsRequired = New Boolean?(False)
                'FENSALIX Software Generated Code (DSG) END
            End If
            Me.columnOriginalRequestURL = CType(Me.Columns("OriginalRequestURL"), FENSALIXDataColumn)
            If (Me.columnOriginalRequestURL IsNot Nothing) Then
                'Not a LookUp Column
                'FENSALIX Software Generated Code (DSG) BEGIN
                Me.columnOriginalRequestURL.DataSourceColumnID = New System.Guid("337da048-e7ef-417a-b02d-2589ee8246d7")
                Me.columnOriginalRequestURL.ColumnType = CType(1, ColumnType?)
                Me.columnOriginalRequestURL.DBIsRequired = New Boolean?(False)
                'FENSALIX Software Generated Code (DSG) END
            End If
            Me.columnRequestCode = CType(Me.Columns("RequestCode"), FENSALIXDataColumn)
            If (Me.columnRequestCode IsNot Nothing) Then
                'Not a LookUp Column
                'FENSALIX Software Generated Code (DSG) BEGIN
                Me.columnRequestCode.DataSourceColumnID = New System.Guid("2b850d13-eb3a-4049-a980-1aacfcc2b34e")
                Me.columnRequestCode.ColumnType = CType(1, ColumnType?)
                Me.columnRequestCode.DBIsRequired = New Boolean?(False)
                'FENSALIX Software Generated Code (DSG) END
            End If
            Me.columnRequestDateTime = CType(Me.Columns("RequestDateTime"), FENSALIXDataColumn)
            If (Me.columnRequestDateTime IsNot Nothing) Then
                'Not a LookUp Column
                'FENSALIX Software Generated Code (DSG) BEGIN
                Me.columnRequestDateTime.DataSourceColumnID = New System.Guid("a9efe6c2-ef4d-4ab5-ae25-05aee25513e0")
                Me.columnRequestDateTime.ColumnType = CType(1, ColumnType?)
                Me.columnRequestDateTime.DBIsRequired = New Boolean?(False)
                'FENSALIX Software Generated Code (DSG) END
            End If
            Me.columnRequestStatus = CType(Me.Columns("RequestStatus"), FENSALIXDataColumn)
            If (Me.columnRequestStatus IsNot Nothing) Then
                'Not a LookUp Column
                'FENSALIX Software Generated Code (DSG) BEGIN
                Me.columnRequestStatus.DataSourceColumnID = New System.Guid("a49fb2ae-1dec-4ed6-ad54-a4529e323368")
                Me.columnRequestStatus.ColumnType = CType(5, ColumnType?)
                Me.columnRequestStatus.DBIsRequired = New Boolean?(False)
                'FENSALIX Software Generated Code (DSG) END
            End If
            Me.columnRequestURL = CType(Me.Columns("RequestURL"), FENSALIXDataColumn)
            If (Me.columnRequestURL IsNot Nothing) Then
                'Not a LookUp Column
                'FENSALIX Software Generated Code (DSG) BEGIN
                Me.columnRequestURL.DataSourceColumnID = New System.Guid("6c1d5a06-d7e8-4da9-8654-53695d924897")
                Me.columnRequestURL.ColumnType = CType(1, ColumnType?)
                Me.columnRequestURL.DBIsRequired = New Boolean?(False)
                'FENSALIX Software Generated Code (DSG) END
            End If
            Me.columnUserName = CType(Me.Columns("UserName"), FENSALIXDataColumn)
            If (Me.columnUserName IsNot Nothing) Then
                'Not a LookUp Column
                'FENSALIX Software Generated Code (DSG) BEGIN
                Me.columnUserName.DataSourceColumnID = New System.Guid("5d83bf79-9626-4c7a-8e1e-eb128b7726cf")
                Me.columnUserName.ColumnType = CType(1, ColumnType?)
                Me.columnUserName.DBIsRequired = New Boolean?(True)
                'FENSALIX Software Generated Code (DSG) END
            End If
            Me.columnVersion = CType(Me.Columns("Version"), FENSALIXDataColumn)
            If (Me.columnVersion IsNot Nothing) Then
                'Not a LookUp Column
                'FENSALIX Software Generated Code (DSG) BEGIN
                Me.columnVersion.DataSourceColumnID = New System.Guid("623c6d16-7a68-4082-999e-336418e8c585")
                Me.columnVersion.ColumnType = CType(1, ColumnType?)
                Me.columnVersion.DBIsRequired = New Boolean?(False)
                'FENSALIX Software Generated Code (DSG) END
            End If

        End If
    End Sub

    Private Sub InitClass()
        Me.CanRemoveColumnsNotNeeded = True
        Me.columnAuditTrailAPIID = New FENSALIXDataColumn("AuditTrailAPIID", GetType(Global.System.Int32), Nothing, System.Data.MappingType.Element, New System.Guid("a6047cc3-aa8b-4684-85bd-808ab420df59"))
        Me.Columns.Add(Me.columnAuditTrailAPIID)
        'FENSALIX Software Generated Code (DSG) BEGIN
        Me.columnAuditTrailAPIID.ColumnType = CType(1, ColumnType?)
        Me.columnAuditTrailAPIID.DBIsRequired = New Boolean?(True)
        Me.columnAuditTrailAPIID.AutoIncrement = True
        Me.columnAuditTrailAPIID.AutoIncrementSeed = -1
        Me.columnAuditTrailAPIID.AutoIncrementStep = -1
        Me.columnAuditTrailAPIID.AllowDBNull = False
        'FENSALIX Software Generated Code (DSG) END
        Me.columnAuditTrailAPILinkID = New FENSALIXDataColumn("AuditTrailAPILinkID", GetType(Global.System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("61ce4acd-3b43-48b7-8b65-7cffd2bc7f26"))
        Me.Columns.Add(Me.columnAuditTrailAPILinkID)
        'FENSALIX Software Generated Code (DSG) BEGIN
        Me.columnAuditTrailAPILinkID.ColumnType = CType(1, ColumnType?)
        Me.columnAuditTrailAPILinkID.DBIsRequired = New Boolean?(False)
        'FENSALIX Software Generated Code (DSG) END
        Me.columnCountOfAuditRecords = New FENSALIXDataColumn("CountOfAuditRecords", GetType(Global.System.Int32), Nothing, System.Data.MappingType.Element, New System.Guid("d8b26a15-e0f9-4fc3-85f5-f3136ca3fb5f"))
        Me.Columns.Add(Me.columnCountOfAuditRecords)
        'FENSALIX Software Generated Code (DSG) BEGIN
        Me.columnCountOfAuditRecords.ColumnType = CType(5, ColumnType?)
        Me.columnCountOfAuditRecords.DBIsRequired = New Boolean?(False)
        'FENSALIX Software Generated Code (DSG) END
        Me.columnErrorMessage = New FENSALIXDataColumn("ErrorMessage", GetType(Global.System.String), Nothing, System.Data.MappingType.Element, New System.Guid("23ea7cd1-c864-4095-b2b8-6fba9e904101"))
        Me.Columns.Add(Me.columnErrorMessage)
        'FENSALIX Software Generated Code (DSG) BEGIN
        Me.columnErrorMessage.ColumnType = CType(1, ColumnType?)
        Me.columnErrorMessage.DBIsRequired = New Boolean?(False)
        'FENSALIX Software Generated Code (DSG) END
        Me.columnIPAddress = New FENSALIXDataColumn("IPAddress", GetType(Global.System.String), Nothing, System.Data.MappingType.Element, New System.Guid("1e1e3e87-c5d1-44b9-88aa-f4eb38628237"))
        Me.Columns.Add(Me.columnIPAddress)
        'FENSALIX Software Generated Code (DSG) BEGIN
        Me.columnIPAddress.ColumnType = CType(1, ColumnType?)
        Me.columnIPAddress.DBIsRequired = New Boolean?(False)
        Me.columnIPAddress.MaxLength = 50
        'FENSALIX Software Generated Code (DSG) END
        Me.columnOriginalRequestURL = New FENSALIXDataColumn("OriginalRequestURL", GetType(Global.System.String), Nothing, System.Data.MappingType.Element, New System.Guid("337da048-e7ef-417a-b02d-2589ee8246d7"))
        Me.Columns.Add(Me.columnOriginalRequestURL)
        'FENSALIX Software Generated Code (DSG) BEGIN
        Me.columnOriginalRequestURL.ColumnType = CType(1, ColumnType?)
        Me.columnOriginalRequestURL.DBIsRequired = New Boolean?(False)
        'FENSALIX Software Generated Code (DSG) END
        Me.columnRequestCode = New FENSALIXDataColumn("RequestCode", GetType(Global.System.Int32), Nothing, System.Data.MappingType.Element, New System.Guid("2b850d13-eb3a-4049-a980-1aacfcc2b34e"))
        Me.Columns.Add(Me.columnRequestCode)
        'FENSALIX Software Generated Code (DSG) BEGIN
        Me.columnRequestCode.ColumnType = CType(1, ColumnType?)
        Me.columnRequestCode.DBIsRequired = New Boolean?(False)
        'FENSALIX Software Generated Code (DSG) END
        Me.columnRequestDateTime = New FENSALIXDataColumn("RequestDateTime", GetType(Global.System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("a9efe6c2-ef4d-4ab5-ae25-05aee25513e0"))
        Me.Columns.Add(Me.columnRequestDateTime)
        'FENSALIX Software Generated Code (DSG) BEGIN
        Me.columnRequestDateTime.ColumnType = CType(1, ColumnType?)
        Me.columnRequestDateTime.DBIsRequired = New Boolean?(False)
        'FENSALIX Software Generated Code (DSG) END
        Me.columnRequestStatus = New FENSALIXDataColumn("RequestStatus", GetType(Global.System.String), Nothing, System.Data.MappingType.Element, New System.Guid("a49fb2ae-1dec-4ed6-ad54-a4529e323368"))
        Me.Columns.Add(Me.columnRequestStatus)
        'FENSALIX Software Generated Code (DSG) BEGIN
        Me.columnRequestStatus.ColumnType = CType(5, ColumnType?)
        Me.columnRequestStatus.DBIsRequired = New Boolean?(False)
        Me.columnRequestStatus.MaxLength = 4000
        'FENSALIX Software Generated Code (DSG) END
        Me.columnRequestURL = New FENSALIXDataColumn("RequestURL", GetType(Global.System.String), Nothing, System.Data.MappingType.Element, New System.Guid("6c1d5a06-d7e8-4da9-8654-53695d924897"))
        Me.Columns.Add(Me.columnRequestURL)
        'FENSALIX Software Generated Code (DSG) BEGIN
        Me.columnRequestURL.ColumnType = CType(1, ColumnType?)
        Me.columnRequestURL.DBIsRequired = New Boolean?(False)
        'FENSALIX Software Generated Code (DSG) END
        Me.columnUserName = New FENSALIXDataColumn("UserName", GetType(Global.System.String), Nothing, System.Data.MappingType.Element, New System.Guid("5d83bf79-9626-4c7a-8e1e-eb128b7726cf"))
        Me.Columns.Add(Me.columnUserName)
        'FENSALIX Software Generated Code (DSG) BEGIN
        Me.columnUserName.ColumnType = CType(1, ColumnType?)
        Me.columnUserName.DBIsRequired = New Boolean?(True)
        Me.columnUserName.MaxLength = 100
        'FENSALIX Software Generated Code (DSG) END
        Me.columnVersion = New FENSALIXDataColumn("Version", GetType(Global.System.String), Nothing, System.Data.MappingType.Element, New System.Guid("623c6d16-7a68-4082-999e-336418e8c585"))
        Me.Columns.Add(Me.columnVersion)
        'FENSALIX Software Generated Code (DSG) BEGIN
        Me.columnVersion.ColumnType = CType(1, ColumnType?)
        Me.columnVersion.DBIsRequired = New Boolean?(False)
        Me.columnVersion.MaxLength = 50
        'FENSALIX Software Generated Code (DSG) END
        Me.Constraints.Add(New UniqueConstraint("PK_FENSALIX_AuditTrail_API", New DataColumn() {Me.columnAuditTrailAPIID}, True))

        Me.InitVars()

    End Sub

    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        Return New FENSALIX_AuditTrail_APIRow(builder)
    End Function

    Public Function FindByAuditTrailAPIID(ByVal AuditTrailAPIID As Integer) As FENSALIX_AuditTrail_APIRow
        Return CType(Me.Rows.Find(New Object() {AuditTrailAPIID}), FENSALIX_AuditTrail_APIRow)

    End Function

    Public Shared ReadOnly Property LinkFENSALIX_AuditTrailToFENSALIX_AuditTrail_API() As System.Guid
        Get
            Return New System.Guid("810bcc27-d092-49be-b214-e625d379d061")
        End Get
    End Property

End Class

<System.Diagnostics.DebuggerStepThrough()>
Public Class FENSALIX_AuditTrail_APIRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_AuditTrail_APIDataTable)

    Protected Friend Sub New(ByVal rb As DataRowBuilder)
        MyBase.New(rb)
    End Sub


    Public Property AuditTrailAPIID() As System.Nullable(Of Integer)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Me.Table.AuditTrailAPIIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.AuditTrailAPIIDColumn, value)
        End Set
    End Property

    Public Property AuditTrailAPILinkID() As System.Nullable(Of Global.System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Global.System.Guid))(Me.GetItemData(Me.Table.AuditTrailAPILinkIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Global.System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.AuditTrailAPILinkIDColumn, value)
        End Set
    End Property

    Public Property CountOfAuditRecords() As System.Nullable(Of Integer)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Me.Table.CountOfAuditRecordsColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.CountOfAuditRecordsColumn, value)
        End Set
    End Property

    Public Property ErrorMessage() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ErrorMessageColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ErrorMessageColumn, value)
        End Set
    End Property

    Public Property IPAddress() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.IPAddressColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IPAddressColumn, value)
        End Set
    End Property

    Public Property OriginalRequestURL() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.OriginalRequestURLColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.OriginalRequestURLColumn, value)
        End Set
    End Property

    Public Property RequestCode() As System.Nullable(Of Integer)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Me.Table.RequestCodeColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.RequestCodeColumn, value)
        End Set
    End Property

    Public Property RequestDateTime() As System.Nullable(Of Date)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Date))(Me.GetItemData(Me.Table.RequestDateTimeColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.RequestDateTimeColumn, value)
        End Set
    End Property

    Public Property RequestStatus() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.RequestStatusColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.RequestStatusColumn, value)
        End Set
    End Property

    Public Property RequestURL() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.RequestURLColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.RequestURLColumn, value)
        End Set
    End Property

    Public Property UserName() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.UserNameColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.UserNameColumn, value)
        End Set
    End Property

    Public Property Version() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.VersionColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.VersionColumn, value)
        End Set
    End Property

End Class
