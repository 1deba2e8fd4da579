<System.Diagnostics.DebuggerStepThrough()> _
Public Class baseCCC_EmailMessageStatusDataTable
    Inherits FENSALIXTypedDataTableBase(Of CCC_EmailMessageStatusRow, DataAccess.FENSALIXDataTableAdapter)

    Private columnDescription As CCCDataColumn
    Private columnEmailMessageStatusID As CCCDataColumn

    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub
    
    Friend Sub New()
        MyBase.New("CCC_EmailMessageStatus")
        Me.InitClass()
    End Sub

    Public Overrides ReadOnly Property DataSourceID() As System.Guid
        Get
            Return New System.Guid("cfa47b62-f71f-4675-bf76-ee8aa2eba2e9")
        End Get
    End Property

    Public ReadOnly Property DescriptionColumn() As CCCDataColumn
        Get
            Return Me.columnDescription
        End Get
    End Property

    Public ReadOnly Property EmailMessageStatusIDColumn() As CCCDataColumn
        Get
            Return Me.columnEmailMessageStatusID
        End Get
    End Property

    Public Overrides Sub InitVars()
        If (Me.columnDescription.Table Is Me) Then Exit Sub
        Me.columnDescription = CType(Me.Columns("Description"), CCCDataColumn)
        If (Me.columnDescription IsNot Nothing) Then
            Me.columnDescription.DataSourceColumnID = New System.Guid("db47684d-c17b-470a-9c1e-2b3651ed9f94")
            Me.columnDescription.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
            Me.columnDescription.DBIsRequired = False
        End If
        Me.columnEmailMessageStatusID = CType(Me.Columns("EmailMessageStatusID"), CCCDataColumn)
        If (Me.columnEmailMessageStatusID IsNot Nothing) Then
            Me.columnEmailMessageStatusID.DataSourceColumnID = New System.Guid("2ce14521-b04c-4a5d-9320-33965376e956")
            Me.columnEmailMessageStatusID.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
            Me.columnEmailMessageStatusID.DBIsRequired = True
        End If
    End Sub

    Private Sub InitClass()
        Me.CanRemoveColumnsNotNeeded = True
        Me.columnDescription = Me.FindColumn("Description", False)
        If (Me.columnDescription Is Nothing) Then
            Me.columnDescription = New CCCDataColumn("Description", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("db47684d-c17b-470a-9c1e-2b3651ed9f94"))
            Me.Columns.Add(Me.columnDescription)
            Me.columnDescription.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
            Me.columnDescription.DBIsRequired = False
            Me.columnDescription.MaxLength = 50
        End If
        Me.columnEmailMessageStatusID = Me.FindColumn("EmailMessageStatusID", False)
        If (Me.columnEmailMessageStatusID Is Nothing) Then
            Me.columnEmailMessageStatusID = New CCCDataColumn("EmailMessageStatusID", GetType(System.Int32), Nothing, System.Data.MappingType.Element, New System.Guid("2ce14521-b04c-4a5d-9320-33965376e956"))
            Me.Columns.Add(Me.columnEmailMessageStatusID)
            Me.columnEmailMessageStatusID.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
            Me.columnEmailMessageStatusID.DBIsRequired = True
            Me.columnEmailMessageStatusID.AllowDBNull = False
        End If
        Me.Constraints.Add(New System.Data.UniqueConstraint("PK_CCC_EmailMessageStatus", New System.Data.DataColumn() {Me.columnEmailMessageStatusID}, True))

        Me.InitVars()
    End Sub

    Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
        Return New CCC_EmailMessageStatusRow(builder)
    End Function

    Public Function FindByEmailMessageStatusID(ByVal EmailMessageStatusID As Integer) As CCC_EmailMessageStatusRow
        Return CType(Me.Rows.Find(New Object() {EmailMessageStatusID}), CCC_EmailMessageStatusRow)
    End Function

    '' LINK: CCC_Email to CCC_EmailMessageStatus
    Public Shared ReadOnly Property LinkCCC_EmailToCCC_EmailMessageStatus() As Guid
        Get
            Return New Guid("3b1c3b52-73a9-477c-a64a-55049ca278ed")
        End Get
    End Property

End Class

<System.Diagnostics.DebuggerStepThrough()>
Public Class CCC_EmailMessageStatusRow
    Inherits FENSALIXTypedDataRowBase(Of CCC_EmailMessageStatusDataTable)

    Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
        MyBase.New(rb)
    End Sub

    '''<summary>
    '''Table Column: Description
    ''' DB Allow Null: true
    ''' DB Required: false
    '''</summary>
    Public Property Description() As System.String
        Get
            Return CCCDataTypeConverter.Convert(Of System.String)(Me.GetItemData(Me.Table.DescriptionColumn))
        End Get
        Set(ByVal value As System.String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.DescriptionColumn, value)
        End Set
    End Property

    '''<summary>
    '''Table Column: EmailMessageStatusID
    ''' DB Allow Null: false
    ''' DB Required: true
    '''</summary>
    Public Property EmailMessageStatusID() As System.Nullable(Of System.Int32)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of System.Int32))(Me.GetItemData(Me.Table.EmailMessageStatusIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of System.Int32))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.EmailMessageStatusIDColumn, value)
        End Set
    End Property

End Class
