' Defines the login-audit table's schema: InitClass creates fourteen typed columns and makes
' LoginAuditID the primary key. Each column gets a fixed source-column Guid and a DBIsRequired
' flag, and most strings get a maximum length. Column fields are cached: InitVars re-reads them by
' name when they belong to another table, and nine of the accessors also look their column up
' lazily. NewRowFromBuilder makes FENSALIX_LoginAuditRow rows, and FindByLoginAuditID looks rows
' up by key. FENSALIX_LoginAuditDataTable builds the audit logic on top of this schema.
Imports System.ComponentModel
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

<DebuggerStepThrough()>
Public Class baseFENSALIX_LoginAuditDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_LoginAuditRow, DataAccess.FENSALIXDataTableAdapter)

    ''' <summary>
    ''' Cached columns set by InitClass; InitVars re-reads all of them when columnDateTime belongs
    ''' to another table.
    ''' </summary>
    Private columnDateTime As FENSALIXDataColumn
    Private columnEmailAddress As FENSALIXDataColumn
    Private columnErrorMessage As FENSALIXDataColumn
    Private columnFirstNames As FENSALIXDataColumn
    Private columnIsLogin As FENSALIXDataColumn
    Private columnIsSuccess As FENSALIXDataColumn
    Private columnIsWeb As FENSALIXDataColumn
    Private columnLoginAuditID As FENSALIXDataColumn
    Private columnName As FENSALIXDataColumn
    Private columnSource As FENSALIXDataColumn
    Private columnSurname As FENSALIXDataColumn
    Private columnSystemType As FENSALIXDataColumn
    ''' <summary>
    ''' Holds the column named Type, which TypeColumn returns.
    ''' </summary>
    Private columnTypeField As FENSALIXDataColumn
    Private columnUserName As FENSALIXDataColumn


    ''' <summary>
    ''' Passes column changes straight to the base, with no handling of its own.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(ByVal e As DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    ''' <summary>
    ''' Friend, so only this assembly constructs it. The public subclass constructor points callers
    ''' to FENSALIXObjectFactory.
    ''' </summary>
    Friend Sub New()
        MyBase.New("FENSALIX_LoginAudit")
        Me.InitClass()
    End Sub

    Public Overrides ReadOnly Property DataSourceID As System.Guid
        Get
            ' Fixed data-source Guid, rebuilt with the same value on each read.
            Return New Guid("75fef622-e75e-4c3a-9946-35a5e37cb8ad")
        End Get
    End Property


    ''' <summary>
    ''' DateTime, IsLogin, IsSuccess, LoginAuditID and UserName return their cached field as is;
    ''' DeleteOlderData in the subclass filters on this column.
    ''' </summary>
    Public ReadOnly Property DateTimeColumn As FENSALIXDataColumn
        Get
            Return columnDateTime
        End Get
    End Property

    Public ReadOnly Property EmailAddressColumn As FENSALIXDataColumn
        Get
            ' The nine other accessors, starting here, re-find their column by name when the
            ' cached field is Nothing or belongs to another table, then cache the result.
            If columnEmailAddress Is Nothing OrElse Not Object.ReferenceEquals(columnEmailAddress.Table, Me) Then columnEmailAddress = FindColumn("EmailAddress", True)
            Return columnEmailAddress
        End Get
    End Property

    Public ReadOnly Property ErrorMessageColumn As FENSALIXDataColumn
        Get
            If columnErrorMessage Is Nothing OrElse Not Object.ReferenceEquals(columnErrorMessage.Table, Me) Then columnErrorMessage = FindColumn("ErrorMessage", True)
            Return columnErrorMessage
        End Get
    End Property

    Public ReadOnly Property FirstNamesColumn As FENSALIXDataColumn
        Get
            If columnFirstNames Is Nothing OrElse Not Object.ReferenceEquals(columnFirstNames.Table, Me) Then columnFirstNames = FindColumn("FirstNames", True)
            Return columnFirstNames
        End Get
    End Property

    Public ReadOnly Property IsLoginColumn As FENSALIXDataColumn
        Get
            Return columnIsLogin
        End Get
    End Property

    Public ReadOnly Property IsSuccessColumn As FENSALIXDataColumn
        Get
            Return columnIsSuccess
        End Get
    End Property

    Public ReadOnly Property IsWebColumn As FENSALIXDataColumn
        Get
            If columnIsWeb Is Nothing OrElse Not Object.ReferenceEquals(columnIsWeb.Table, Me) Then columnIsWeb = FindColumn("IsWeb", True)
            Return columnIsWeb
        End Get
    End Property

    Public ReadOnly Property LoginAuditIDColumn As FENSALIXDataColumn
        Get
            Return columnLoginAuditID
        End Get
    End Property

    Public ReadOnly Property NameColumn As FENSALIXDataColumn
        Get
            If columnName Is Nothing OrElse Not Object.ReferenceEquals(columnName.Table, Me) Then columnName = FindColumn("Name", True)
            Return columnName
        End Get
    End Property

    Public ReadOnly Property SourceColumn As FENSALIXDataColumn
        Get
            If columnSource Is Nothing OrElse Not Object.ReferenceEquals(columnSource.Table, Me) Then columnSource = FindColumn("Source", True)
            Return columnSource
        End Get
    End Property

    Public ReadOnly Property SurnameColumn As FENSALIXDataColumn
        Get
            If columnSurname Is Nothing OrElse Not Object.ReferenceEquals(columnSurname.Table, Me) Then columnSurname = FindColumn("Surname", True)
            Return columnSurname
        End Get
    End Property

    Public ReadOnly Property SystemTypeColumn As FENSALIXDataColumn
        Get
            If columnSystemType Is Nothing OrElse Not Object.ReferenceEquals(columnSystemType.Table, Me) Then columnSystemType = FindColumn("SystemType", True)
            Return columnSystemType
        End Get
    End Property

    Public ReadOnly Property TypeColumn As FENSALIXDataColumn
        Get
            If columnTypeField Is Nothing OrElse Not Object.ReferenceEquals(columnTypeField.Table, Me) Then columnTypeField = FindColumn("Type", True)
            Return columnTypeField
        End Get
    End Property

    ''' <summary>
    ''' Returned directly, so it is Nothing if an InitVars reload found no UserName column.
    ''' </summary>
    Public ReadOnly Property UserNameColumn As FENSALIXDataColumn
        Get
            Return columnUserName
        End Get
    End Property


    Public Overrides Sub InitVars()
        ' columnDateTime alone decides: if it belongs to another table, every field is re-read
        ' from this table's Columns by name and re-tagged with the same Guid, ColumnType and
        ' DBIsRequired as in InitClass; MaxLength and AllowDBNull are not set here.
        If Not Object.ReferenceEquals(columnDateTime.Table, Me) Then
            columnDateTime = CType(Columns("DateTime"), FENSALIXDataColumn)
            ' A column missing from Columns leaves its field Nothing and is skipped; the lazy
            ' accessors then search again, while the direct ones return Nothing.
            If Not columnDateTime Is Nothing Then
                columnDateTime.DataSourceColumnID = New Guid("ced85ef4-9d4e-4161-8b8c-54a849f95575")
                columnDateTime.ColumnType = ColumnType.DBColumn
                ' DateTime is one of four required columns, with IsLogin, IsSuccess and
                ' LoginAuditID; AuditLoginLogoutEvent always fills it from
                ' FENSALIXDateTimeLibrary.Now.
                columnDateTime.DBIsRequired = True
            End If

            columnEmailAddress = CType(Columns("EmailAddress"), FENSALIXDataColumn)
            If Not columnEmailAddress Is Nothing Then
                columnEmailAddress.DataSourceColumnID = New Guid("817ee328-5f2d-4e9d-9cdd-b7a3067660ce")
                columnEmailAddress.ColumnType = ColumnType.DBColumn
                columnEmailAddress.DBIsRequired = False
            End If

            columnErrorMessage = CType(Columns("ErrorMessage"), FENSALIXDataColumn)
            If Not columnErrorMessage Is Nothing Then
                columnErrorMessage.DataSourceColumnID = New Guid("bcd14248-5be1-400f-b8e6-0dcf929e28c4")
                columnErrorMessage.ColumnType = ColumnType.DBColumn
                columnErrorMessage.DBIsRequired = False
            End If

            columnFirstNames = CType(Columns("FirstNames"), FENSALIXDataColumn)
            If Not columnFirstNames Is Nothing Then
                columnFirstNames.DataSourceColumnID = New Guid("361c1e50-b267-4f81-b694-81b70af7c8e7")
                columnFirstNames.ColumnType = ColumnType.DBColumn
                columnFirstNames.DBIsRequired = False
            End If

            columnIsLogin = CType(Columns("IsLogin"), FENSALIXDataColumn)
            If Not columnIsLogin Is Nothing Then
                columnIsLogin.DataSourceColumnID = New Guid("7726beac-d230-4dc9-86d7-1d8c2a0e6f40")
                columnIsLogin.ColumnType = ColumnType.DBColumn
                ' Required Booleans: AuditLoginLogoutEvent sets IsLogin and IsSuccess on every row
                ' it writes.
                columnIsLogin.DBIsRequired = True
            End If

            columnIsSuccess = CType(Columns("IsSuccess"), FENSALIXDataColumn)
            If Not columnIsSuccess Is Nothing Then
                columnIsSuccess.DataSourceColumnID = New Guid("84edb0d3-b644-4a48-9a9c-a507cf73fbdd")
                columnIsSuccess.ColumnType = ColumnType.DBColumn
                columnIsSuccess.DBIsRequired = True
            End If

            columnIsWeb = CType(Columns("IsWeb"), FENSALIXDataColumn)
            If Not columnIsWeb Is Nothing Then
                ' IsWeb is optional; AuditLoginLogoutEvent fills it from
                ' FENSALIXEnvironmentLibrary.IsRunningInWebServer.
                columnIsWeb.DataSourceColumnID = New Guid("376c6189-4684-439b-b7fb-a66d533062ff")
                columnIsWeb.ColumnType = ColumnType.DBColumn
                columnIsWeb.DBIsRequired = False
            End If

            ' The key column; CustomDefaultValues in the subclass gives each new row a fresh Guid.
            columnLoginAuditID = CType(Columns("LoginAuditID"), FENSALIXDataColumn)
            If Not columnLoginAuditID Is Nothing Then
                columnLoginAuditID.DataSourceColumnID = New Guid("4c294e3a-dbc3-48a0-a69f-8573c055dd7f")
                columnLoginAuditID.ColumnType = ColumnType.DBColumn
                columnLoginAuditID.DBIsRequired = True
            End If

            columnName = CType(Columns("Name"), FENSALIXDataColumn)
            If Not columnName Is Nothing Then
                columnName.DataSourceColumnID = New Guid("fe9a1812-7032-4700-a685-018c80c27a19")
                columnName.ColumnType = ColumnType.DBColumn
                columnName.DBIsRequired = False
            End If

            columnSource = CType(Columns("Source"), FENSALIXDataColumn)
            If Not columnSource Is Nothing Then
                ' Source is optional, but both CustomDefaultValues and AuditLoginLogoutEvent set
                ' it to the product name.
                columnSource.DataSourceColumnID = New Guid("15ff13e6-8a7f-406c-a515-ba74a0a96767")
                columnSource.ColumnType = ColumnType.DBColumn
                columnSource.DBIsRequired = False
            End If

            columnSurname = CType(Columns("Surname"), FENSALIXDataColumn)
            If Not columnSurname Is Nothing Then
                columnSurname.DataSourceColumnID = New Guid("74a153ed-8d45-4d01-ac2f-418f8440f055")
                columnSurname.ColumnType = ColumnType.DBColumn
                columnSurname.DBIsRequired = False
            End If

            columnSystemType = CType(Columns("SystemType"), FENSALIXDataColumn)
            If Not columnSystemType Is Nothing Then
                columnSystemType.DataSourceColumnID = New Guid("aa4e90bd-d431-4925-9377-6eb791d00a51")
                columnSystemType.ColumnType = ColumnType.DBColumn
                columnSystemType.DBIsRequired = False
            End If

            columnTypeField = CType(Columns("Type"), FENSALIXDataColumn)
            If Not columnTypeField Is Nothing Then
                columnTypeField.DataSourceColumnID = New Guid("d8c8f0e0-03ee-4bac-a431-d9cab3fe1752")
                columnTypeField.ColumnType = ColumnType.DBColumn
                columnTypeField.DBIsRequired = False
            End If

            ' UserName is optional in the database, yet AuditLoginLogoutEvent skips empty names,
            ' so the rows it writes always carry one.
            columnUserName = CType(Columns("UserName"), FENSALIXDataColumn)
            If Not columnUserName Is Nothing Then
                columnUserName.DataSourceColumnID = New Guid("7ffa34ed-6727-46ec-93c2-e2e71d5c1e9a")
                columnUserName.ColumnType = ColumnType.DBColumn
                columnUserName.DBIsRequired = False
            End If

        End If
    End Sub

    Private Sub InitClass()
        Me.CanRemoveColumnsNotNeeded = true

        ' Each column is built with its name, type, element mapping and source Guid, added to
        ' Columns, then tagged as a database column with its required flag; these Guids match the
        ' ones InitVars re-applies.
        columnDateTime = New FENSALIXDataColumn("DateTime", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New Guid("ced85ef4-9d4e-4161-8b8c-54a849f95575"))
        Columns.Add(columnDateTime)
        columnDateTime.ColumnType = ColumnType.DBColumn
        columnDateTime.DBIsRequired = True

        columnEmailAddress = New FENSALIXDataColumn("EmailAddress", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("817ee328-5f2d-4e9d-9cdd-b7a3067660ce"))
        Columns.Add(columnEmailAddress)
        columnEmailAddress.ColumnType = ColumnType.DBColumn
        columnEmailAddress.DBIsRequired = False
        ' EmailAddress allows 100 characters; FirstNames, Source, Surname and UserName allow 50;
        ' Name, SystemType and Type allow 4000.
        columnEmailAddress.MaxLength = 100

        columnErrorMessage = New FENSALIXDataColumn("ErrorMessage", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("bcd14248-5be1-400f-b8e6-0dcf929e28c4"))
        Columns.Add(columnErrorMessage)
        columnErrorMessage.ColumnType = ColumnType.DBColumn
        ' ErrorMessage gets no MaxLength, so the trimmed message the subclass stores is not capped
        ' by the column.
        columnErrorMessage.DBIsRequired = False

        columnFirstNames = New FENSALIXDataColumn("FirstNames", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("361c1e50-b267-4f81-b694-81b70af7c8e7"))
        Columns.Add(columnFirstNames)
        columnFirstNames.ColumnType = ColumnType.DBColumn
        columnFirstNames.DBIsRequired = False
        columnFirstNames.MaxLength = 50

        ' CustomDefaultValues in the subclass starts IsLogin at True, and AuditLoginLogoutEvent
        ' then sets the real value.
        columnIsLogin = New FENSALIXDataColumn("IsLogin", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New Guid("7726beac-d230-4dc9-86d7-1d8c2a0e6f40"))
        Columns.Add(columnIsLogin)
        columnIsLogin.ColumnType = ColumnType.DBColumn
        columnIsLogin.DBIsRequired = True

        columnIsSuccess = New FENSALIXDataColumn("IsSuccess", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New Guid("84edb0d3-b644-4a48-9a9c-a507cf73fbdd"))
        Columns.Add(columnIsSuccess)
        columnIsSuccess.ColumnType = ColumnType.DBColumn
        columnIsSuccess.DBIsRequired = True

        columnIsWeb = New FENSALIXDataColumn("IsWeb", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New Guid("376c6189-4684-439b-b7fb-a66d533062ff"))
        Columns.Add(columnIsWeb)
        columnIsWeb.ColumnType = ColumnType.DBColumn
        columnIsWeb.DBIsRequired = False

        columnLoginAuditID = New FENSALIXDataColumn("LoginAuditID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("4c294e3a-dbc3-48a0-a69f-8573c055dd7f"))
        Columns.Add(columnLoginAuditID)
        columnLoginAuditID.ColumnType = ColumnType.DBColumn
        columnLoginAuditID.DBIsRequired = True
        ' LoginAuditID is the only column here with AllowDBNull = False; required columns such as
        ' DateTime keep the DataColumn default of allowing nulls.
        columnLoginAuditID.AllowDBNull = False

        columnName = New FENSALIXDataColumn("Name", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("fe9a1812-7032-4700-a685-018c80c27a19"))
        Columns.Add(columnName)
        columnName.ColumnType = ColumnType.DBColumn
        columnName.DBIsRequired = False
        columnName.MaxLength = 4000

        columnSource = New FENSALIXDataColumn("Source", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("15ff13e6-8a7f-406c-a515-ba74a0a96767"))
        Columns.Add(columnSource)
        columnSource.ColumnType = ColumnType.DBColumn
        columnSource.DBIsRequired = False
        columnSource.MaxLength = 50

        columnSurname = New FENSALIXDataColumn("Surname", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("74a153ed-8d45-4d01-ac2f-418f8440f055"))
        Columns.Add(columnSurname)
        columnSurname.ColumnType = ColumnType.DBColumn
        columnSurname.DBIsRequired = False
        columnSurname.MaxLength = 50

        columnSystemType = New FENSALIXDataColumn("SystemType", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("aa4e90bd-d431-4925-9377-6eb791d00a51"))
        Columns.Add(columnSystemType)
        columnSystemType.ColumnType = ColumnType.DBColumn
        columnSystemType.DBIsRequired = False
        columnSystemType.MaxLength = 4000

        columnTypeField = New FENSALIXDataColumn("Type", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("d8c8f0e0-03ee-4bac-a431-d9cab3fe1752"))
        Columns.Add(columnTypeField)
        columnTypeField.ColumnType = ColumnType.DBColumn
        columnTypeField.DBIsRequired = False
        columnTypeField.MaxLength = 4000

        ' Capped at 50 characters and holds the name passed to AuditLoginLogoutEvent unchanged.
        columnUserName = New FENSALIXDataColumn("UserName", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("7ffa34ed-6727-46ec-93c2-e2e71d5c1e9a"))
        Columns.Add(columnUserName)
        columnUserName.ColumnType = ColumnType.DBColumn
        columnUserName.DBIsRequired = False
        columnUserName.MaxLength = 50

        ' Primary key (True) on LoginAuditID, which Rows.Find in FindByLoginAuditID searches; a
        ' duplicate Guid in one table breaks the constraint.
        Constraints.Add(New UniqueConstraint("PK_FENSALIX_LoginAudit", New DataColumn() {columnLoginAuditID}, True))

        ' Called after all columns are added, so columnDateTime.Table is this table and the reload
        ' branch does not run.
        Me.InitVars()
    End Sub

    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        ' Makes NewRow produce FENSALIX_LoginAuditRow objects; AuditLoginLogoutEvent casts the
        ' result of NewRowWithDefaults to that type.
        Return New FENSALIX_LoginAuditRow(builder)
    End Function


    Public Function FindByLoginAuditID(ByVal LoginAuditID As System.Guid) As FENSALIX_LoginAuditRow
        ' Returns Nothing when no row in the table has that Guid.
        Return CType(Rows.Find(New Object() {LoginAuditID}), FENSALIX_LoginAuditRow)
    End Function

    ''' <summary>
    ''' Fixed Guid that identifies the link from FENSALIX_ListItem to this table; it must stay
    ''' stable for anything that refers to the link by id.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_ListItemToFENSALIX_LoginAudit As Guid
        Get
            ' Builds a new Guid with the same value on every read.
            Return New Guid("6ea2f70b-7a3d-4196-b99c-f1c220e8a2ed")
        End Get
    End Property

End Class
