Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Imports System.Data.DataTableExtensions


<System.Diagnostics.DebuggerStepThrough()>
Public Class CCC_EnvelopeRecipientRow
    Inherits FENSALIXTypedDataRowBase(Of CCC_EnvelopeRecipientDataTable)

    Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
        MyBase.New(rb)
    End Sub

    Public Property BooleanDataSourceColumnName() As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.BooleanDataSourceColumnNameColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Table.BooleanDataSourceColumnNameColumn, value)
        End Set
    End Property

    Public Property DateDataSourceColumnName() As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.DateDataSourceColumnNameColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Table.DateDataSourceColumnNameColumn, value)
        End Set
    End Property

    Public Property EmailAddress() As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.EmailAddressColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Table.EmailAddressColumn, value)
        End Set
    End Property

    Public Property EnvelopeID() As Nullable(Of Guid)
        Get
            Return CCCDataTypeConverter.Convert(Of Nullable(Of Guid))(GetItemData(Table.EnvelopeIDColumn))
        End Get
        Set(ByVal value As Nullable(Of Guid))
            CCCDataSetLibrary.SetRowItemData(Me, Table.EnvelopeIDColumn, value)
        End Set
    End Property

    Public Property EnvelopeRecipientID() As Nullable(Of Guid)
        Get
            Return CCCDataTypeConverter.Convert(Of Nullable(Of Guid))(GetItemData(Table.EnvelopeRecipientIDColumn))
        End Get
        Set(ByVal value As Nullable(Of Guid))
            CCCDataSetLibrary.SetRowItemData(Me, Table.EnvelopeRecipientIDColumn, value)
        End Set
    End Property

    Public Property EnvelopeRecipientSigningStatusID() As Nullable(Of Guid)
        Get
            Return CCCDataTypeConverter.Convert(Of Nullable(Of Guid))(GetItemData(Table.EnvelopeRecipientSigningStatusIDColumn))
        End Get
        Set(ByVal value As Nullable(Of Guid))
            CCCDataSetLibrary.SetRowItemData(Me, Table.EnvelopeRecipientSigningStatusIDColumn, value)
        End Set
    End Property

    Public Property EnvelopeRecipientStatus() As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.EnvelopeRecipientStatusColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Table.EnvelopeRecipientStatusColumn, value)
        End Set
    End Property

    Public Property EnvelopeReportName() As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.EnvelopeReportNameColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Table.EnvelopeReportNameColumn, value)
        End Set
    End Property

    Public Property EnvelopeRowDescription() As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.EnvelopeRowDescriptionColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Table.EnvelopeRowDescriptionColumn, value)
        End Set
    End Property

    Public Property ExternalEnvelopeRecipientID() As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.ExternalEnvelopeRecipientIDColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Table.ExternalEnvelopeRecipientIDColumn, value)
        End Set
    End Property

    Public Property MappedColumnsCompleted() As Nullable(Of Boolean)
        Get
            Return CCCDataTypeConverter.Convert(Of Nullable(Of Boolean))(GetItemData(Table.MappedColumnsCompletedColumn))
        End Get
        Set(ByVal value As Nullable(Of Boolean))
            CCCDataSetLibrary.SetRowItemData(Me, Table.MappedColumnsCompletedColumn, value)
        End Set
    End Property

    Public Property Message() As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.MessageColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Table.MessageColumn, value)
        End Set
    End Property

    Public Property Name() As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.NameColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Table.NameColumn, value)
        End Set
    End Property

    Public Property RecipientSignedDate() As Nullable(Of DateTime)
        Get
            Return CCCDataTypeConverter.Convert(Of Nullable(Of DateTime))(GetItemData(Table.RecipientSignedDateColumn))
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            CCCDataSetLibrary.SetRowItemData(Me, Table.RecipientSignedDateColumn, value)
        End Set
    End Property

    Public Property Role() As Nullable(Of EnvelopeRecipientRole)
        Get
            Return CCCDataTypeConverter.Convert(Of Nullable(Of EnvelopeRecipientRole))(GetItemData(Table.RoleColumn))
        End Get
        Set(ByVal value As Nullable(Of EnvelopeRecipientRole))
            CCCDataSetLibrary.SetRowItemData(Me, Table.RoleColumn, value)
        End Set
    End Property

    Public Property RoleDescription() As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.RoleDescriptionColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Table.RoleDescriptionColumn, value)
        End Set
    End Property

    Public Property SequenceNum() As Nullable(Of Integer)
        Get
            Return CCCDataTypeConverter.Convert(Of Nullable(Of Integer))(GetItemData(Table.SequenceNumColumn))
        End Get
        Set(ByVal value As Nullable(Of Integer))
            CCCDataSetLibrary.SetRowItemData(Me, Table.SequenceNumColumn, value)
        End Set
    End Property

    Public Property Subject() As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.SubjectColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Table.SubjectColumn, value)
        End Set
    End Property

End Class

Public Class CCC_EnvelopeRecipientDataTableAdapter
    Inherits CCCDataTableAdapter

    Public Sub New()
    End Sub

End Class

Partial Public Class CCC_EnvelopeRecipient_SigningStatusDataTable
    Inherits baseCCC_EnvelopeRecipient_SigningStatusDataTable

    <Obsolete("Use CCCObjectFactory to create this DataTable")>
    Public Sub New()
    End Sub

    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
    End Sub

    Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub

End Class

<System.Diagnostics.DebuggerStepThrough()>
Public Class baseCCC_EnvelopeRecipient_SigningStatusDataTable
    Inherits FENSALIXTypedDataTableBase(Of CCC_EnvelopeRecipient_SigningStatusRow, CCC_EnvelopeRecipient_SigningStatusDataTableAdapter)

    Private columnEnvelopeRecipientSigningStatusID As CCCDataColumn
    Private columnIsCompleted As CCCDataColumn
    Private columnProviderID As CCCDataColumn
    Private columnStatus As CCCDataColumn

    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    Friend Sub New()
        MyBase.New("CCC_EnvelopeRecipient_SigningStatus")
        InitClass()
    End Sub

    Public Overrides ReadOnly Property DataSourceID() As Guid
        Get
            Return New Guid("e91ae396-daec-4fe9-8da1-445e490e2222")
        End Get
    End Property

    Public ReadOnly Property EnvelopeRecipientSigningStatusIDColumn() As CCCDataColumn
        Get
            Return columnEnvelopeRecipientSigningStatusID
        End Get
    End Property

    Public ReadOnly Property IsCompletedColumn() As CCCDataColumn
        Get
            Return columnIsCompleted
        End Get
    End Property

    Public ReadOnly Property ProviderIDColumn() As CCCDataColumn
        Get
            If columnProviderID Is Nothing OrElse columnProviderID.Table IsNot Me Then
                columnProviderID = FindColumn("ProviderID", True)
            End If
            Return columnProviderID
        End Get
    End Property

    Public ReadOnly Property StatusColumn() As CCCDataColumn
        Get
            Return columnStatus
        End Get
    End Property

    Public Overrides Sub InitVars()
        If columnEnvelopeRecipientSigningStatusID.Table IsNot Me Then
            columnEnvelopeRecipientSigningStatusID = DirectCast(Columns("EnvelopeRecipientSigningStatusID"), CCCDataColumn)
            If columnEnvelopeRecipientSigningStatusID IsNot Nothing Then
                columnEnvelopeRecipientSigningStatusID.DataSourceColumnID = New Guid("69dca08b-2d92-4d2e-a051-adce1eaa70a8")
                columnEnvelopeRecipientSigningStatusID.ColumnType = ColumnType.DBColumn
                columnEnvelopeRecipientSigningStatusID.DBIsRequired = True
            End If
            columnIsCompleted = DirectCast(Columns("IsCompleted"), CCCDataColumn)
            If columnIsCompleted IsNot Nothing Then
                columnIsCompleted.DataSourceColumnID = New Guid("b285c886-3dfa-494d-a0ef-7027647007e0")
                columnIsCompleted.ColumnType = ColumnType.DBColumn
                columnIsCompleted.DBIsRequired = True
            End If
            columnProviderID = DirectCast(Columns("ProviderID"), CCCDataColumn)
            If columnProviderID IsNot Nothing Then
                columnProviderID.DataSourceColumnID = New Guid("abd5badb-3fe9-41ec-9c2d-44653fb1609f")
                columnProviderID.ColumnType = ColumnType.DBColumn
                columnProviderID.DBIsRequired = False
            End If
            columnStatus = DirectCast(Columns("Status"), CCCDataColumn)
            If columnStatus IsNot Nothing Then
                columnStatus.DataSourceColumnID = New Guid("14a2ab7a-800e-44b0-8a0c-c40d2aa75b52")
                columnStatus.ColumnType = ColumnType.DBColumn
                columnStatus.DBIsRequired = True
            End If
        End If
    End Sub

    Private Sub InitClass()
        CanRemoveColumnsNotNeeded = True
        columnEnvelopeRecipientSigningStatusID = FindColumn("EnvelopeRecipientSigningStatusID", False)
        If columnEnvelopeRecipientSigningStatusID Is Nothing Then
            columnEnvelopeRecipientSigningStatusID = New CCCDataColumn("EnvelopeRecipientSigningStatusID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("69dca08b-2d92-4d2e-a051-adce1eaa70a8"))
            Columns.Add(columnEnvelopeRecipientSigningStatusID)
            columnEnvelopeRecipientSigningStatusID.ColumnType = ColumnType.DBColumn
            columnEnvelopeRecipientSigningStatusID.DBIsRequired = True
            columnEnvelopeRecipientSigningStatusID.AllowDBNull = False
        End If
        columnIsCompleted = FindColumn("IsCompleted", False)
        If columnIsCompleted Is Nothing Then
            columnIsCompleted = New CCCDataColumn("IsCompleted", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("b285c886-3dfa-494d-a0ef-7027647007e0"))
            Columns.Add(columnIsCompleted)
            columnIsCompleted.ColumnType = ColumnType.DBColumn
            columnIsCompleted.DBIsRequired = True
        End If
        columnProviderID = FindColumn("ProviderID", False)
        If columnProviderID Is Nothing Then
            columnProviderID = New CCCDataColumn("ProviderID", GetType(Integer), Nothing, System.Data.MappingType.Element, New Guid("abd5badb-3fe9-41ec-9c2d-44653fb1609f"))
            Columns.Add(columnProviderID)
            columnProviderID.ColumnType = ColumnType.DBColumn
            columnProviderID.DBIsRequired = False
        End If
        columnStatus = FindColumn("Status", False)
        If columnStatus Is Nothing Then
            columnStatus = New CCCDataColumn("Status", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("14a2ab7a-800e-44b0-8a0c-c40d2aa75b52"))
            Columns.Add(columnStatus)
            columnStatus.ColumnType = ColumnType.DBColumn
            columnStatus.DBIsRequired = True
            columnStatus.MaxLength = 50
        End If
        Constraints.Add(New System.Data.UniqueConstraint("PK_CCC_EnvelopeRecipient_SigningStatus", New System.Data.DataColumn() {columnEnvelopeRecipientSigningStatusID}, True))
        InitVars()
    End Sub

    Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
        Return New CCC_EnvelopeRecipient_SigningStatusRow(builder)
    End Function

    Public Function FindByEnvelopeRecipientSigningStatusID(ByVal EnvelopeRecipientSigningStatusID As Guid) As CCC_EnvelopeRecipient_SigningStatusRow
        Return DirectCast(Rows.Find(New Object() {EnvelopeRecipientSigningStatusID}), CCC_EnvelopeRecipient_SigningStatusRow)
    End Function

    Public Shared ReadOnly Property LinkCCC_EnvelopeRecipientToCCC_EnvelopeRecipient_SigningStatus() As Guid
        Get
            Return New Guid("a1171e62-dabf-400a-9868-ce6e800a6080")
        End Get
    End Property

End Class

<System.Diagnostics.DebuggerStepThrough()>
Public Class CCC_EnvelopeRecipient_SigningStatusRow
    Inherits FENSALIXTypedDataRowBase(Of CCC_EnvelopeRecipient_SigningStatusDataTable)

    Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
        MyBase.New(rb)
    End Sub

    Public Property EnvelopeRecipientSigningStatusID() As Nullable(Of Guid)
        Get
            Return CCCDataTypeConverter.Convert(Of Nullable(Of Guid))(GetItemData(Table.EnvelopeRecipientSigningStatusIDColumn))
        End Get
        Set(ByVal value As Nullable(Of Guid))
            CCCDataSetLibrary.SetRowItemData(Me, Table.EnvelopeRecipientSigningStatusIDColumn, value)
        End Set
    End Property

    Public Property IsCompleted() As Nullable(Of Boolean)
        Get
            Return CCCDataTypeConverter.Convert(Of Nullable(Of Boolean))(GetItemData(Table.IsCompletedColumn))
        End Get
        Set(ByVal value As Nullable(Of Boolean))
            CCCDataSetLibrary.SetRowItemData(Me, Table.IsCompletedColumn, value)
        End Set
    End Property

    Public Property ProviderID() As Nullable(Of Providers)
        Get
            Return CCCDataTypeConverter.Convert(Of Nullable(Of Providers))(GetItemData(Table.ProviderIDColumn))
        End Get
        Set(ByVal value As Nullable(Of Providers))
            CCCDataSetLibrary.SetRowItemData(Me, Table.ProviderIDColumn, value)
        End Set
    End Property

    Public Property Status() As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.StatusColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Table.StatusColumn, value)
        End Set
    End Property

End Class

Public Class CCC_EnvelopeRecipient_SigningStatusDataTableAdapter
    Inherits CCCDataTableAdapter

    Public Sub New()
    End Sub

End Class

Public Class CCC_Envelope_AttachmentDataTable
    Inherits baseCCC_Envelope_AttachmentDataTable

    <Obsolete("Use CCCObjectFactory to create this DataTable")>
    Public Sub New()
    End Sub

    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
    End Sub

    Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub

End Class

<System.Diagnostics.DebuggerStepThrough()>
Public Class baseCCC_Envelope_AttachmentDataTable
    Inherits FENSALIXTypedDataTableBase(Of CCC_Envelope_AttachmentRow, CCC_Envelope_AttachmentDataTableAdapter)

    Private columnEnvelopeAttachmentID As CCCDataColumn
    Private columnEnvelopeID As CCCDataColumn
    Private columnFileID As CCCDataColumn
    Private columnOriginalFileName As CCCDataColumn
    Private columnReportName As CCCDataColumn
    Private columnRowDescription As CCCDataColumn

    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    Friend Sub New()
        MyBase.New("CCC_Envelope_Attachment")
        InitClass()
    End Sub

    Public Overrides ReadOnly Property DataSourceID() As Guid
        Get
            Return New Guid("3a9b9d72-cb11-4358-8e54-15d82c2c6830")
        End Get
    End Property

    Public ReadOnly Property EnvelopeAttachmentIDColumn() As CCCDataColumn
        Get
            Return columnEnvelopeAttachmentID
        End Get
    End Property

    Public ReadOnly Property EnvelopeIDColumn() As CCCDataColumn
        Get
            If columnEnvelopeID Is Nothing OrElse columnEnvelopeID.Table IsNot Me Then
                columnEnvelopeID = FindColumn("EnvelopeID", True)
            End If
            Return columnEnvelopeID
        End Get
    End Property

    Public ReadOnly Property FileIDColumn() As CCCDataColumn
        Get
            If columnFileID Is Nothing OrElse columnFileID.Table IsNot Me Then
                columnFileID = FindColumn("FileID", True)
            End If
            Return columnFileID
        End Get
    End Property

    Public ReadOnly Property OriginalFileNameColumn() As CCCDataColumn
        Get
            If columnOriginalFileName Is Nothing OrElse columnOriginalFileName.Table IsNot Me Then
                columnOriginalFileName = FindColumn("OriginalFileName", True)
            End If
            Return columnOriginalFileName
        End Get
    End Property

    Public ReadOnly Property ReportNameColumn() As CCCDataColumn
        Get
            If columnReportName Is Nothing OrElse columnReportName.Table IsNot Me Then
                columnReportName = FindColumn("ReportName", True)
            End If
            Return columnReportName
        End Get
    End Property

    Public ReadOnly Property RowDescriptionColumn() As CCCDataColumn
        Get
            If columnRowDescription Is Nothing OrElse columnRowDescription.Table IsNot Me Then
                columnRowDescription = FindColumn("RowDescription", True)
            End If
            Return columnRowDescription
        End Get
    End Property

    Public Overrides Sub InitVars()
        If columnEnvelopeAttachmentID.Table IsNot Me Then
            columnEnvelopeAttachmentID = DirectCast(Columns("EnvelopeAttachmentID"), CCCDataColumn)
            If columnEnvelopeAttachmentID IsNot Nothing Then
                columnEnvelopeAttachmentID.DataSourceColumnID = New Guid("54fad63f-40e7-4245-b9b8-231fa11abf55")
                columnEnvelopeAttachmentID.ColumnType = ColumnType.DBColumn
                columnEnvelopeAttachmentID.DBIsRequired = True
            End If
            columnEnvelopeID = DirectCast(Columns("EnvelopeID"), CCCDataColumn)
            If columnEnvelopeID IsNot Nothing Then
                columnEnvelopeID.DataSourceColumnID = New Guid("d16c49c3-8401-4cc7-b151-51f101cb7f19")
                columnEnvelopeID.ColumnType = ColumnType.DBColumn
                columnEnvelopeID.DBIsRequired = False
            End If
            columnFileID = DirectCast(Columns("FileID"), CCCDataColumn)
            If columnFileID IsNot Nothing Then
                columnFileID.DataSourceColumnID = New Guid("cd22dc33-60f8-4960-8ffe-03aeb890d660")
                columnFileID.ColumnType = ColumnType.DBColumn
                columnFileID.DBIsRequired = False
            End If
            columnOriginalFileName = DirectCast(Columns("OriginalFileName"), CCCDataColumn)
            If columnOriginalFileName IsNot Nothing Then
                columnOriginalFileName.DataSourceColumnID = New Guid("4d1fbf6b-759d-4e7f-9e09-df664a38c858")
                columnOriginalFileName.ColumnType = ColumnType.DBColumn
                columnOriginalFileName.DBIsRequired = False
            End If
            columnReportName = DirectCast(Columns("ReportName"), CCCDataColumn)
            If columnReportName IsNot Nothing Then
                columnReportName.DataSourceColumnID = New Guid("82bab7df-cf79-42f6-a698-b3ce596c61b6")
                columnReportName.ColumnType = ColumnType.DBColumn
                columnReportName.DBIsRequired = False
            End If
            columnRowDescription = DirectCast(Columns("RowDescription"), CCCDataColumn)
            If columnRowDescription IsNot Nothing Then
                columnRowDescription.DataSourceColumnID = New Guid("e092b671-4722-4f89-beeb-4b5084e09147")
                columnRowDescription.ColumnType = ColumnType.DBColumn
                columnRowDescription.DBIsRequired = False
            End If
        End If
    End Sub

    Private Sub InitClass()
        CanRemoveColumnsNotNeeded = True
        columnEnvelopeAttachmentID = FindColumn("EnvelopeAttachmentID", False)
        If columnEnvelopeAttachmentID Is Nothing Then
            columnEnvelopeAttachmentID = New CCCDataColumn("EnvelopeAttachmentID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("54fad63f-40e7-4245-b9b8-231fa11abf55"))
            Columns.Add(columnEnvelopeAttachmentID)
            columnEnvelopeAttachmentID.ColumnType = ColumnType.DBColumn
            columnEnvelopeAttachmentID.DBIsRequired = True
            columnEnvelopeAttachmentID.AllowDBNull = False
        End If
        columnEnvelopeID = FindColumn("EnvelopeID", False)
        If columnEnvelopeID Is Nothing Then
            columnEnvelopeID = New CCCDataColumn("EnvelopeID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("d16c49c3-8401-4cc7-b151-51f101cb7f19"))
            Columns.Add(columnEnvelopeID)
            columnEnvelopeID.ColumnType = ColumnType.DBColumn
            columnEnvelopeID.DBIsRequired = False
        End If
        columnFileID = FindColumn("FileID", False)
        If columnFileID Is Nothing Then
            columnFileID = New CCCDataColumn("FileID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("cd22dc33-60f8-4960-8ffe-03aeb890d660"))
            Columns.Add(columnFileID)
            columnFileID.ColumnType = ColumnType.DBColumn
            columnFileID.DBIsRequired = False
        End If
        columnOriginalFileName = FindColumn("OriginalFileName", False)
        If columnOriginalFileName Is Nothing Then
            columnOriginalFileName = New CCCDataColumn("OriginalFileName", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("4d1fbf6b-759d-4e7f-9e09-df664a38c858"))
            Columns.Add(columnOriginalFileName)
            columnOriginalFileName.ColumnType = ColumnType.DBColumn
            columnOriginalFileName.DBIsRequired = False
            columnOriginalFileName.MaxLength = 255
        End If
        columnReportName = FindColumn("ReportName", False)
        If columnReportName Is Nothing Then
            columnReportName = New CCCDataColumn("ReportName", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("82bab7df-cf79-42f6-a698-b3ce596c61b6"))
            Columns.Add(columnReportName)
            columnReportName.ColumnType = ColumnType.DBColumn
            columnReportName.DBIsRequired = False
            columnReportName.MaxLength = 150
        End If
        columnRowDescription = FindColumn("RowDescription", False)
        If columnRowDescription Is Nothing Then
            columnRowDescription = New CCCDataColumn("RowDescription", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("e092b671-4722-4f89-beeb-4b5084e09147"))
            Columns.Add(columnRowDescription)
            columnRowDescription.ColumnType = ColumnType.DBColumn
            columnRowDescription.DBIsRequired = False
            columnRowDescription.MaxLength = 255
        End If
        Constraints.Add(New System.Data.UniqueConstraint("PK_CCC_Envelope_Attachment", New System.Data.DataColumn() {columnEnvelopeAttachmentID}, True))
        InitVars()
    End Sub

    Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
        Return New CCC_Envelope_AttachmentRow(builder)
    End Function

    Public Function FindByEnvelopeAttachmentID(ByVal EnvelopeAttachmentID As Guid) As CCC_Envelope_AttachmentRow
        Return DirectCast(Rows.Find(New Object() {EnvelopeAttachmentID}), CCC_Envelope_AttachmentRow)
    End Function

    Public Shared ReadOnly Property LinkCCC_Envelope_AttachmentToCCC_File() As Guid
        Get
            Return New Guid("0677789f-f22a-4038-a475-96f9c327bb18")
        End Get
    End Property

    Public Shared ReadOnly Property LinkCCC_Envelope_AttachmentToCCC_Envelope() As Guid
        Get
            Return New Guid("56ba4796-3cf6-41a1-b33a-d193283aa0d0")
        End Get
    End Property

End Class
