<System.Diagnostics.DebuggerStepThrough()> _
Public Class baseCCC_EmailAttachmentDataTable
    Inherits FENSALIXTypedDataTableBase(Of CCC_EmailAttachmentRow, DataAccess.FENSALIXDataTableAdapter)

    Private columnEmailAttachmentID As CCCDataColumn
    Private columnEmailID As CCCDataColumn
    Private columnEmailSubject As CCCDataColumn
    Private columnFileID As CCCDataColumn
    Private columnIsEmbeddedResource As CCCDataColumn
    Private columnOriginalFileName As CCCDataColumn

    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub
    
    Friend Sub New()
        MyBase.New("CCC_EmailAttachment")
        Me.InitClass()
    End Sub

    Public Overrides ReadOnly Property DataSourceID() As System.Guid
        Get
            Return New System.Guid("ffa086c0-8d93-4927-8aea-f51c9bb16e9a")
        End Get
    End Property

    Public ReadOnly Property EmailAttachmentIDColumn() As CCCDataColumn
        Get
            Return Me.columnEmailAttachmentID
        End Get
    End Property

    Public ReadOnly Property EmailIDColumn() As CCCDataColumn
        Get
            Return Me.columnEmailID
        End Get
    End Property

    Public ReadOnly Property EmailSubjectColumn() As CCCDataColumn
        Get
            Return Me.columnEmailSubject
        End Get
    End Property

    Public ReadOnly Property FileIDColumn() As CCCDataColumn
        Get
            Return Me.columnFileID
        End Get
    End Property

    Public ReadOnly Property IsEmbeddedResourceColumn() As CCCDataColumn
        Get
            Return Me.columnIsEmbeddedResource
        End Get
    End Property

    Public ReadOnly Property OriginalFileNameColumn() As CCCDataColumn
        Get
            Return Me.columnOriginalFileName
        End Get
    End Property

    Public Overrides Sub InitVars()
        If (Me.columnEmailAttachmentID.Table Is Me) Then Exit Sub
        Me.columnEmailAttachmentID = CType(Me.Columns("EmailAttachmentID"), CCCDataColumn)
        If (Me.columnEmailAttachmentID IsNot Nothing) Then
            Me.columnEmailAttachmentID.DataSourceColumnID = New System.Guid("83a2fdb1-fddd-4097-a578-b783841bce1f")
            Me.columnEmailAttachmentID.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
            Me.columnEmailAttachmentID.DBIsRequired = True
        End If
        Me.columnEmailID = CType(Me.Columns("EmailID"), CCCDataColumn)
        If (Me.columnEmailID IsNot Nothing) Then
            Me.columnEmailID.DataSourceColumnID = New System.Guid("dd71a609-9e15-4258-841e-ae400eab89ba")
            Me.columnEmailID.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
            Me.columnEmailID.DBIsRequired = True
        End If
        Me.columnEmailSubject = CType(Me.Columns("EmailSubject"), CCCDataColumn)
        If (Me.columnEmailSubject IsNot Nothing) Then
            Me.columnEmailSubject.DataSourceColumnID = New System.Guid("5428c72f-6706-4546-b6fb-8114588c95d7")
            Me.columnEmailSubject.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.LinkedColumn
            Me.columnEmailSubject.DBIsRequired = False
        End If
        Me.columnFileID = CType(Me.Columns("FileID"), CCCDataColumn)
        If (Me.columnFileID IsNot Nothing) Then
            Me.columnFileID.DataSourceColumnID = New System.Guid("b073d260-9ca7-4ed8-bb35-d9f62bbc6a7e")
            Me.columnFileID.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
            Me.columnFileID.DBIsRequired = True
        End If
        Me.columnIsEmbeddedResource = CType(Me.Columns("IsEmbeddedResource"), CCCDataColumn)
        If (Me.columnIsEmbeddedResource IsNot Nothing) Then
            Me.columnIsEmbeddedResource.DataSourceColumnID = New System.Guid("358543b3-f90a-4abd-9250-e2665ee7e977")
            Me.columnIsEmbeddedResource.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
            Me.columnIsEmbeddedResource.DBIsRequired = True
        End If
        Me.columnOriginalFileName = CType(Me.Columns("OriginalFileName"), CCCDataColumn)
        If (Me.columnOriginalFileName IsNot Nothing) Then
            Me.columnOriginalFileName.DataSourceColumnID = New System.Guid("5806ae5d-0792-464e-8d14-9ae17166ff60")
            Me.columnOriginalFileName.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.LinkedColumn
            Me.columnOriginalFileName.DBIsRequired = False
        End If
    End Sub

    Private Sub InitClass()
        Me.CanRemoveColumnsNotNeeded = True
        Me.columnEmailAttachmentID = Me.FindColumn("EmailAttachmentID", False)
        If (Me.columnEmailAttachmentID Is Nothing) Then
            Me.columnEmailAttachmentID = New CCCDataColumn("EmailAttachmentID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("83a2fdb1-fddd-4097-a578-b783841bce1f"))
            Me.Columns.Add(Me.columnEmailAttachmentID)
            Me.columnEmailAttachmentID.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
            Me.columnEmailAttachmentID.DBIsRequired = True
            Me.columnEmailAttachmentID.AllowDBNull = False
        End If
        Me.columnEmailID = Me.FindColumn("EmailID", False)
        If (Me.columnEmailID Is Nothing) Then
            Me.columnEmailID = New CCCDataColumn("EmailID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("dd71a609-9e15-4258-841e-ae400eab89ba"))
            Me.Columns.Add(Me.columnEmailID)
            Me.columnEmailID.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
            Me.columnEmailID.DBIsRequired = True
        End If
        Me.columnEmailSubject = Me.FindColumn("EmailSubject", False)
        If (Me.columnEmailSubject Is Nothing) Then
            Me.columnEmailSubject = New CCCDataColumn("EmailSubject", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("5428c72f-6706-4546-b6fb-8114588c95d7"))
            Me.Columns.Add(Me.columnEmailSubject)
            Me.columnEmailSubject.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.LinkedColumn
            Me.columnEmailSubject.DBIsRequired = False
            Me.columnEmailSubject.MaxLength = 256
        End If
        Me.columnFileID = Me.FindColumn("FileID", False)
        If (Me.columnFileID Is Nothing) Then
            Me.columnFileID = New CCCDataColumn("FileID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("b073d260-9ca7-4ed8-bb35-d9f62bbc6a7e"))
            Me.Columns.Add(Me.columnFileID)
            Me.columnFileID.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
            Me.columnFileID.DBIsRequired = True
        End If
        Me.columnIsEmbeddedResource = Me.FindColumn("IsEmbeddedResource", False)
        If (Me.columnIsEmbeddedResource Is Nothing) Then
            Me.columnIsEmbeddedResource = New CCCDataColumn("IsEmbeddedResource", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("358543b3-f90a-4abd-9250-e2665ee7e977"))
            Me.Columns.Add(Me.columnIsEmbeddedResource)
            Me.columnIsEmbeddedResource.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
            Me.columnIsEmbeddedResource.DBIsRequired = True
        End If
        Me.columnOriginalFileName = Me.FindColumn("OriginalFileName", False)
        If (Me.columnOriginalFileName Is Nothing) Then
            Me.columnOriginalFileName = New CCCDataColumn("OriginalFileName", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("5806ae5d-0792-464e-8d14-9ae17166ff60"))
            Me.Columns.Add(Me.columnOriginalFileName)
            Me.columnOriginalFileName.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.LinkedColumn
            Me.columnOriginalFileName.DBIsRequired = False
            Me.columnOriginalFileName.MaxLength = 255
        End If
        Me.Constraints.Add(New System.Data.UniqueConstraint("PK_CCC_EmailAttachment", New System.Data.DataColumn() {Me.columnEmailAttachmentID}, True))

        Me.InitVars()
    End Sub

    Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
        Return New CCC_EmailAttachmentRow(builder)
    End Function

    Public Function FindByEmailAttachmentID(ByVal EmailAttachmentID As System.Guid) As CCC_EmailAttachmentRow
        Return CType(Me.Rows.Find(New Object() {EmailAttachmentID}), CCC_EmailAttachmentRow)
    End Function

    '' LINK: CCC_EmailAttachment to CCC_File
    Public Shared ReadOnly Property LinkCCC_EmailAttachmentToCCC_File() As Guid
        Get
            Return New Guid("03fe4d5d-81f0-4fe3-9ace-7225c8116f41")
        End Get
    End Property

    '' LINK: CCC_ListItem to CCC_EmailAttachment
    Public Shared ReadOnly Property LinkCCC_ListItemToCCC_EmailAttachment() As Guid
        Get
            Return New Guid("1c15ba64-14aa-4cd0-b38d-a2a47984cfda")
        End Get
    End Property

    '' LINK: CCC_EmailAttachment to CCC_Email
    Public Shared ReadOnly Property LinkCCC_EmailAttachmentToCCC_Email() As Guid
        Get
            Return New Guid("2cc34c24-f6ba-4e53-9d3e-226aec8a0ca0")
        End Get
    End Property

End Class

<System.Diagnostics.DebuggerStepThrough()>
Public Class CCC_EmailAttachmentRow
    Inherits FENSALIXTypedDataRowBase(Of CCC_EmailAttachmentDataTable)

    Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
        MyBase.New(rb)
    End Sub

    '''<summary>
    '''Table Column: EmailAttachmentID
    ''' DB Allow Null: false
    ''' DB Required: true
    '''</summary>
    Public Property EmailAttachmentID() As System.Nullable(Of System.Guid)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(Me.GetItemData(Me.Table.EmailAttachmentIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.EmailAttachmentIDColumn, value)
        End Set
    End Property

    '''<summary>
    '''Table Column: EmailID
    ''' DB Required: true
    '''</summary>
    Public Property EmailID() As System.Nullable(Of System.Guid)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(Me.GetItemData(Me.Table.EmailIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.EmailIDColumn, value)
        End Set
    End Property

    '''<summary>
    '''Table Column: EmailSubject
    ''' DB Allow Null: true
    ''' DB Required: false
    '''</summary>
    Public Property EmailSubject() As System.String
        Get
            Return CCCDataTypeConverter.Convert(Of System.String)(Me.GetItemData(Me.Table.EmailSubjectColumn))
        End Get
        Set(ByVal value As System.String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.EmailSubjectColumn, value)
        End Set
    End Property

    '''<summary>
    '''Table Column: FileID
    ''' DB Required: true
    '''</summary>
    Public Property FileID() As System.Nullable(Of System.Guid)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(Me.GetItemData(Me.Table.FileIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.FileIDColumn, value)
        End Set
    End Property

    '''<summary>
    '''Table Column: IsEmbeddedResource
    ''' DB Required: true
    '''</summary>
    Public Property IsEmbeddedResource() As System.Nullable(Of System.Boolean)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of System.Boolean))(Me.GetItemData(Me.Table.IsEmbeddedResourceColumn))
        End Get
        Set(ByVal value As System.Nullable(Of System.Boolean))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.IsEmbeddedResourceColumn, value)
        End Set
    End Property

    '''<summary>
    '''Table Column: OriginalFileName
    ''' DB Allow Null: true
    ''' DB Required: false
    '''</summary>
    Public Property OriginalFileName() As System.String
        Get
            Return CCCDataTypeConverter.Convert(Of System.String)(Me.GetItemData(Me.Table.OriginalFileNameColumn))
        End Get
        Set(ByVal value As System.String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.OriginalFileNameColumn, value)
        End Set
    End Property

End Class
