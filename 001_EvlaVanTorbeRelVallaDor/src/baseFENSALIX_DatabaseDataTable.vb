<Global.System.Diagnostics.DebuggerStepThrough()>
Partial Public Class baseFENSALIX_DatabaseDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_DatabaseRow, FENSALIX_DatabaseDataTableAdapter)

    ''' <summary>
    ''' These fields are first set in InitClass and rebound in InitVars. Some column properties
    ''' also refresh them on demand.
    ''' </summary>
    Private columnDatabaseID As FENSALIXDataColumn

    ''' <summary>
    ''' Read back only through DatabaseNameColumn, which the row's DatabaseName getter and setter
    ''' call on every access. Replacing this field therefore changes the column that both of them
    ''' read and write.
    ''' </summary>
    Private columnDatabaseName As FENSALIXDataColumn

    Private columnIsEnabled As FENSALIXDataColumn

    Private columnIsFixed As FENSALIXDataColumn

    Private columnIsPasswordEncrypted As FENSALIXDataColumn

    Private columnLastModifiedDate As FENSALIXDataColumn

    Private columnLogicalDatabaseName As FENSALIXDataColumn

    Private columnLoginName As FENSALIXDataColumn

    Private columnMinMajorVersion As FENSALIXDataColumn

    Private columnMinMinorVersion As FENSALIXDataColumn

    Private columnMinRevision As FENSALIXDataColumn

    Private columnNumber As FENSALIXDataColumn

    Private columnPassword As FENSALIXDataColumn

    ''' <summary>
    ''' In this class only InitClass and InitVars assign this field. ServerNameColumn returns it
    ''' unchecked, so it returns whatever column those two methods last stored here.
    ''' </summary>
    Private columnServerName As FENSALIXDataColumn

    Private columnSupportsReports As FENSALIXDataColumn

    Private columnSupportsTasks As FENSALIXDataColumn

    Private columnUseTrustedConnection As FENSALIXDataColumn

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Protected Overrides Sub OnColumnChanged(e As Global.System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    ''' <summary>
    ''' Fixes the table name to FENSALIX_Database and builds all seventeen columns and the primary
    ''' key in one step. A table returned from this constructor is therefore ready for rows and for
    ''' FindByDatabaseID.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Friend Sub New()
        ' InitClass runs only after the base constructor, so columns and the key are added to
        ' a fully built table. Because the constructor is Friend, code outside this assembly
        ' cannot create the table directly.
        MyBase.New("FENSALIX_Database")
        ' InitVars runs at the end of InitClass and reads columnDatabaseID.Table without first
        ' checking the field. It therefore needs this call to have created and added that column
        ' before it runs.
        Me.InitClass()
    End Sub

    ''' <summary>
    ''' Guid is a value type, so each call returns its own copy. Compare identifiers by value with =
    ''' or Equals.
    ''' </summary>
    Public Overrides ReadOnly Property DataSourceID As Guid
        Get
            ' A new Guid is parsed on each call, but its value never changes. Every instance
            ' of this table therefore reports the same DataSourceID.
            Return New Guid("87e8a775-5150-4273-a5e5-f88624cdd580")
        End Get
    End Property

    ''' <summary>
    ''' Both the getter and the setter of the row's DatabaseID go through this property. Both
    ''' therefore use whichever column InitVars last stored in the field.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Public ReadOnly Property DatabaseIDColumn() As FENSALIXDataColumn
        Get
            ' Returns the cached field as is, without the table-ownership check that
            ' IsPasswordEncryptedColumn makes. The result is Nothing if InitVars found no such
            ' column.
            Return Me.columnDatabaseID
        End Get
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Public ReadOnly Property DatabaseNameColumn() As FENSALIXDataColumn
        Get
            ' This getter has no ownership check, like those for IsEnabled, IsFixed,
            ' LogicalDatabaseName, ServerName, SupportsReports, SupportsTasks and
            ' UseTrustedConnection. Counting DatabaseIDColumn, nine column properties return their
            ' field unchecked and eight re-resolve.
            Return Me.columnDatabaseName
        End Get
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Public ReadOnly Property IsEnabledColumn() As FENSALIXDataColumn
        Get
            Return Me.columnIsEnabled
        End Get
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Public ReadOnly Property IsFixedColumn() As FENSALIXDataColumn
        Get
            Return Me.columnIsFixed
        End Get
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Public ReadOnly Property IsPasswordEncryptedColumn() As FENSALIXDataColumn
        Get
            ' Unlike the plain column properties, this getter re-resolves itself. When the
            ' cached column is Nothing or belongs to another table, it is fetched again by
            ' name through FindColumn, so the result does not depend on InitVars having
            ' rebound the field. LastModifiedDate, LoginName, the three version columns,
            ' Number and Password follow the same pattern.
            If (Me.columnIsPasswordEncrypted Is Nothing OrElse Me.columnIsPasswordEncrypted.Table IsNot Me) Then
                ' The found column is written back into the field, so later calls skip the lookup
                ' until the field is again Nothing or owned by another table. InitVars may also
                ' overwrite the field independently of this getter.
                Me.columnIsPasswordEncrypted = Me.FindColumn("IsPasswordEncrypted", True)
            End If
            Return Me.columnIsPasswordEncrypted
        End Get
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Public ReadOnly Property LastModifiedDateColumn() As FENSALIXDataColumn
        Get
            If (Me.columnLastModifiedDate Is Nothing OrElse Me.columnLastModifiedDate.Table IsNot Me) Then
                Me.columnLastModifiedDate = Me.FindColumn("LastModifiedDate", True)
            End If
            Return Me.columnLastModifiedDate
        End Get
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Public ReadOnly Property LogicalDatabaseNameColumn() As FENSALIXDataColumn
        Get
            Return Me.columnLogicalDatabaseName
        End Get
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Public ReadOnly Property LoginNameColumn() As FENSALIXDataColumn
        Get
            If (Me.columnLoginName Is Nothing OrElse Me.columnLoginName.Table IsNot Me) Then
                Me.columnLoginName = Me.FindColumn("LoginName", True)
            End If
            Return Me.columnLoginName
        End Get
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Public ReadOnly Property MinMajorVersionColumn() As FENSALIXDataColumn
        Get
            ' Uses the same check-then-fetch as IsPasswordEncryptedColumn. The row's
            ' MinMajorVersion getter and setter call this on each access, so a stale field is
            ' repaired the first time a row reads or writes the value.
            If (Me.columnMinMajorVersion Is Nothing OrElse Me.columnMinMajorVersion.Table IsNot Me) Then
                Me.columnMinMajorVersion = Me.FindColumn("MinMajorVersion", True)
            End If
            Return Me.columnMinMajorVersion
        End Get
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Public ReadOnly Property MinMinorVersionColumn() As FENSALIXDataColumn
        Get
            If (Me.columnMinMinorVersion Is Nothing OrElse Me.columnMinMinorVersion.Table IsNot Me) Then
                Me.columnMinMinorVersion = Me.FindColumn("MinMinorVersion", True)
            End If
            Return Me.columnMinMinorVersion
        End Get
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Public ReadOnly Property MinRevisionColumn() As FENSALIXDataColumn
        Get
            If (Me.columnMinRevision Is Nothing OrElse Me.columnMinRevision.Table IsNot Me) Then
                Me.columnMinRevision = Me.FindColumn("MinRevision", True)
            End If
            Return Me.columnMinRevision
        End Get
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Public ReadOnly Property NumberColumn() As FENSALIXDataColumn
        Get
            If (Me.columnNumber Is Nothing OrElse Me.columnNumber.Table IsNot Me) Then
                Me.columnNumber = Me.FindColumn("Number", True)
            End If
            Return Me.columnNumber
        End Get
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Public ReadOnly Property PasswordColumn() As FENSALIXDataColumn
        Get
            If (Me.columnPassword Is Nothing OrElse Me.columnPassword.Table IsNot Me) Then
                Me.columnPassword = Me.FindColumn("Password", True)
            End If
            Return Me.columnPassword
        End Get
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Public ReadOnly Property ServerNameColumn() As FENSALIXDataColumn
        Get
            ' There is no re-resolution here, even though ServerName is one of the required
            ' columns. Whether a column property re-resolves does not follow from its DBIsRequired
            ' flag.
            Return Me.columnServerName
        End Get
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Public ReadOnly Property SupportsReportsColumn() As FENSALIXDataColumn
        Get
            Return Me.columnSupportsReports
        End Get
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Public ReadOnly Property SupportsTasksColumn() As FENSALIXDataColumn
        Get
            Return Me.columnSupportsTasks
        End Get
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Public ReadOnly Property UseTrustedConnectionColumn() As FENSALIXDataColumn
        Get
            Return Me.columnUseTrustedConnection
        End Get
    End Property

    ''' <summary>
    ''' This method is Public, so any caller can trigger a rebind, and InitClass also calls it at
    ''' its end. All seventeen fields are rewritten only when columnDatabaseID no longer belongs to
    ''' this table; otherwise the call does nothing.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Public Overrides Sub InitVars()
        ' DatabaseID stands in for the whole set of columns here. While it still belongs to
        ' this table, every field is taken as current and nothing below runs. Once it belongs
        ' to another table, each field is looked up again by column name in this table's
        ' Columns.
        If (Me.columnDatabaseID.Table IsNot Me) Then
            ' CType throws InvalidCastException if a column with this name exists but is not a
            ' FENSALIXDataColumn, for example a plain DataColumn added under the same name.
            Me.columnDatabaseID = CType(MyBase.Columns("DatabaseID"), FENSALIXDataColumn)
            ' If a name is missing from Columns, the field stays Nothing and its metadata is
            ' skipped. The plain column properties then return Nothing for that column.
            If (Not (Me.columnDatabaseID) Is Nothing) Then
                ' The identifiers, column types and required flags written here must match
                ' those in InitClass. A rebound column gets its metadata only from this block.
                Me.columnDatabaseID.DataSourceColumnID = New Guid("8348c781-0bc1-437e-98ed-bfe875289567")
                Me.columnDatabaseID.ColumnType = CType(1, Global.System.Nullable(Of ColumnType))
                ' Converting 1 to Boolean gives True and 0 gives False, so this column is
                ' marked required. The same 1/0 pattern sets every DBIsRequired in this file.
                Me.columnDatabaseID.DBIsRequired = CType(1, Global.System.Nullable(Of Boolean))
            End If
            ' Each remaining column repeats the same lookup, null check and three assignments,
            ' differing only in name, Guid and required flag. MaxLength and AllowDBNull are never
            ' set here, so a rebound column keeps whatever values it already carries for them.
            Me.columnDatabaseName = CType(MyBase.Columns("DatabaseName"), FENSALIXDataColumn)
            If (Not (Me.columnDatabaseName) Is Nothing) Then
                Me.columnDatabaseName.DataSourceColumnID = New Guid("d752b8a6-3518-4fc6-a845-5936fcfb0d5d")
                Me.columnDatabaseName.ColumnType = CType(1, Global.System.Nullable(Of ColumnType))
                Me.columnDatabaseName.DBIsRequired = CType(1, Global.System.Nullable(Of Boolean))
            End If
            Me.columnIsEnabled = CType(MyBase.Columns("IsEnabled"), FENSALIXDataColumn)
            If (Not (Me.columnIsEnabled) Is Nothing) Then
                Me.columnIsEnabled.DataSourceColumnID = New Guid("d9cfa8d3-3079-4430-918d-d9b437cb7ff3")
                Me.columnIsEnabled.ColumnType = CType(1, Global.System.Nullable(Of ColumnType))
                Me.columnIsEnabled.DBIsRequired = CType(1, Global.System.Nullable(Of Boolean))
            End If
            Me.columnIsFixed = CType(MyBase.Columns("IsFixed"), FENSALIXDataColumn)
            If (Not (Me.columnIsFixed) Is Nothing) Then
                Me.columnIsFixed.DataSourceColumnID = New Guid("84c9fedf-57d9-4e4e-b309-9d7c54e94f97")
                Me.columnIsFixed.ColumnType = CType(1, Global.System.Nullable(Of ColumnType))
                Me.columnIsFixed.DBIsRequired = CType(1, Global.System.Nullable(Of Boolean))
            End If
            ' Rebinding this field here also means the next call to IsPasswordEncryptedColumn
            ' finds it owned by this table and skips FindColumn.
            Me.columnIsPasswordEncrypted = CType(MyBase.Columns("IsPasswordEncrypted"), FENSALIXDataColumn)
            If (Not (Me.columnIsPasswordEncrypted) Is Nothing) Then
                Me.columnIsPasswordEncrypted.DataSourceColumnID = New Guid("72dc1837-2155-409a-bd3c-4d76c69d220e")
                Me.columnIsPasswordEncrypted.ColumnType = CType(1, Global.System.Nullable(Of ColumnType))
                ' This column is not required. The same holds for LastModifiedDate,
                ' LogicalDatabaseName, LoginName, the three version parts, Number and
                ' Password, which all carry 0 (False).
                Me.columnIsPasswordEncrypted.DBIsRequired = CType(0, Global.System.Nullable(Of Boolean))
            End If
            Me.columnLastModifiedDate = CType(MyBase.Columns("LastModifiedDate"), FENSALIXDataColumn)
            If (Not (Me.columnLastModifiedDate) Is Nothing) Then
                Me.columnLastModifiedDate.DataSourceColumnID = New Guid("9dfec0f9-aeaa-4f66-ac52-8c0f16cc21c4")
                Me.columnLastModifiedDate.ColumnType = CType(1, Global.System.Nullable(Of ColumnType))
                Me.columnLastModifiedDate.DBIsRequired = CType(0, Global.System.Nullable(Of Boolean))
            End If
            Me.columnLogicalDatabaseName = CType(MyBase.Columns("LogicalDatabaseName"), FENSALIXDataColumn)
            If (Not (Me.columnLogicalDatabaseName) Is Nothing) Then
                Me.columnLogicalDatabaseName.DataSourceColumnID = New Guid("0b97b50b-8fd6-49f6-83cf-f5b13aa6b5a5")
                Me.columnLogicalDatabaseName.ColumnType = CType(1, Global.System.Nullable(Of ColumnType))
                Me.columnLogicalDatabaseName.DBIsRequired = CType(0, Global.System.Nullable(Of Boolean))
            End If
            Me.columnLoginName = CType(MyBase.Columns("LoginName"), FENSALIXDataColumn)
            If (Not (Me.columnLoginName) Is Nothing) Then
                Me.columnLoginName.DataSourceColumnID = New Guid("4d435791-71c6-49de-90c8-48db55e1199e")
                Me.columnLoginName.ColumnType = CType(1, Global.System.Nullable(Of ColumnType))
                Me.columnLoginName.DBIsRequired = CType(0, Global.System.Nullable(Of Boolean))
            End If
            Me.columnMinMajorVersion = CType(MyBase.Columns("MinMajorVersion"), FENSALIXDataColumn)
            If (Not (Me.columnMinMajorVersion) Is Nothing) Then
                Me.columnMinMajorVersion.DataSourceColumnID = New Guid("d1a3ca23-1fe5-48b5-81b7-5dc80d93497c")
                Me.columnMinMajorVersion.ColumnType = CType(1, Global.System.Nullable(Of ColumnType))
                Me.columnMinMajorVersion.DBIsRequired = CType(0, Global.System.Nullable(Of Boolean))
            End If
            Me.columnMinMinorVersion = CType(MyBase.Columns("MinMinorVersion"), FENSALIXDataColumn)
            If (Not (Me.columnMinMinorVersion) Is Nothing) Then
                Me.columnMinMinorVersion.DataSourceColumnID = New Guid("58105a83-fa40-4198-bb10-aedba2e70103")
                Me.columnMinMinorVersion.ColumnType = CType(1, Global.System.Nullable(Of ColumnType))
                Me.columnMinMinorVersion.DBIsRequired = CType(0, Global.System.Nullable(Of Boolean))
            End If
            Me.columnMinRevision = CType(MyBase.Columns("MinRevision"), FENSALIXDataColumn)
            If (Not (Me.columnMinRevision) Is Nothing) Then
                Me.columnMinRevision.DataSourceColumnID = New Guid("194cd9c3-3260-4d5b-93a5-4c1be22d0fc7")
                Me.columnMinRevision.ColumnType = CType(1, Global.System.Nullable(Of ColumnType))
                Me.columnMinRevision.DBIsRequired = CType(0, Global.System.Nullable(Of Boolean))
            End If
            Me.columnNumber = CType(MyBase.Columns("Number"), FENSALIXDataColumn)
            If (Not (Me.columnNumber) Is Nothing) Then
                Me.columnNumber.DataSourceColumnID = New Guid("1bdbf1c4-3b0e-4f07-a68d-03a5fa8acb2f")
                Me.columnNumber.ColumnType = CType(1, Global.System.Nullable(Of ColumnType))
                Me.columnNumber.DBIsRequired = CType(0, Global.System.Nullable(Of Boolean))
            End If
            Me.columnPassword = CType(MyBase.Columns("Password"), FENSALIXDataColumn)
            If (Not (Me.columnPassword) Is Nothing) Then
                Me.columnPassword.DataSourceColumnID = New Guid("24236402-67a8-4446-b708-821eb3a78ab8")
                Me.columnPassword.ColumnType = CType(1, Global.System.Nullable(Of ColumnType))
                Me.columnPassword.DBIsRequired = CType(0, Global.System.Nullable(Of Boolean))
            End If
            Me.columnServerName = CType(MyBase.Columns("ServerName"), FENSALIXDataColumn)
            If (Not (Me.columnServerName) Is Nothing) Then
                Me.columnServerName.DataSourceColumnID = New Guid("3e0325c9-54a8-452f-8601-5f7cacd6e4b4")
                Me.columnServerName.ColumnType = CType(1, Global.System.Nullable(Of ColumnType))
                ' ServerName is required again. With DatabaseID, DatabaseName, IsEnabled, IsFixed,
                ' SupportsReports, SupportsTasks and UseTrustedConnection, eight columns are
                ' marked True and the other nine are marked False.
                Me.columnServerName.DBIsRequired = CType(1, Global.System.Nullable(Of Boolean))
            End If
            Me.columnSupportsReports = CType(MyBase.Columns("SupportsReports"), FENSALIXDataColumn)
            If (Not (Me.columnSupportsReports) Is Nothing) Then
                Me.columnSupportsReports.DataSourceColumnID = New Guid("f8e5b2f9-1443-44ed-95e0-298c0302e159")
                Me.columnSupportsReports.ColumnType = CType(1, Global.System.Nullable(Of ColumnType))
                Me.columnSupportsReports.DBIsRequired = CType(1, Global.System.Nullable(Of Boolean))
            End If
            Me.columnSupportsTasks = CType(MyBase.Columns("SupportsTasks"), FENSALIXDataColumn)
            If (Not (Me.columnSupportsTasks) Is Nothing) Then
                Me.columnSupportsTasks.DataSourceColumnID = New Guid("5c39e6f8-fd57-42ce-962e-025d60719b2e")
                Me.columnSupportsTasks.ColumnType = CType(1, Global.System.Nullable(Of ColumnType))
                Me.columnSupportsTasks.DBIsRequired = CType(1, Global.System.Nullable(Of Boolean))
            End If
            ' Every lookup is by name, so the order of these blocks does not affect the result. It
            ' simply follows the order in which InitClass adds the columns.
            Me.columnUseTrustedConnection = CType(MyBase.Columns("UseTrustedConnection"), FENSALIXDataColumn)
            If (Not (Me.columnUseTrustedConnection) Is Nothing) Then
                Me.columnUseTrustedConnection.DataSourceColumnID = New Guid("e652b5cd-90d8-4134-8905-d2ed885973de")
                Me.columnUseTrustedConnection.ColumnType = CType(1, Global.System.Nullable(Of ColumnType))
                Me.columnUseTrustedConnection.DBIsRequired = CType(1, Global.System.Nullable(Of Boolean))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Called from the constructor. Each column is created with its name, .NET type and Guid, then
    ''' added to Columns, then given its metadata. After all seventeen columns, the method adds the
    ''' key and runs InitVars.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Sub InitClass()
        Me.CanRemoveColumnsNotNeeded = True

        ' Each column's Guid is repeated in InitVars. The two copies must agree, because
        ' rebinding writes the InitVars value over the column's DataSourceColumnID.
        Me.columnDatabaseID = New FENSALIXDataColumn("DatabaseID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("8348c781-0bc1-437e-98ed-bfe875289567"))
        ' Adding the column sets its Table to this table, which is the condition InitVars and the
        ' re-resolving getters test. A second column named DatabaseID would raise a
        ' DuplicateNameException here.
        MyBase.Columns.Add(Me.columnDatabaseID)
        Me.columnDatabaseID.ColumnType = CType(1, Global.System.Nullable(Of ColumnType))
        Me.columnDatabaseID.DBIsRequired = CType(1, Global.System.Nullable(Of Boolean))
        ' Only DatabaseID refuses DBNull at table level. The other columns marked DBIsRequired
        ' still accept DBNull in this DataTable.
        Me.columnDatabaseID.AllowDBNull = False

        Me.columnDatabaseName = New FENSALIXDataColumn("DatabaseName", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("d752b8a6-3518-4fc6-a845-5936fcfb0d5d"))
        MyBase.Columns.Add(Me.columnDatabaseName)
        Me.columnDatabaseName.ColumnType = CType(1, Global.System.Nullable(Of ColumnType))
        Me.columnDatabaseName.DBIsRequired = CType(1, Global.System.Nullable(Of Boolean))
        ' With MaxLength 128, the table rejects a longer string with an ArgumentException.
        ' LogicalDatabaseName, LoginName and ServerName share this limit.
        Me.columnDatabaseName.MaxLength = 128

        ' IsEnabled is the first of five Boolean columns marked required, along with IsFixed,
        ' SupportsReports, SupportsTasks and UseTrustedConnection. The sixth Boolean column,
        ' IsPasswordEncrypted, is not required.
        Me.columnIsEnabled = New FENSALIXDataColumn("IsEnabled", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New Guid("d9cfa8d3-3079-4430-918d-d9b437cb7ff3"))
        MyBase.Columns.Add(Me.columnIsEnabled)
        Me.columnIsEnabled.ColumnType = CType(1, Global.System.Nullable(Of ColumnType))
        Me.columnIsEnabled.DBIsRequired = CType(1, Global.System.Nullable(Of Boolean))

        Me.columnIsFixed = New FENSALIXDataColumn("IsFixed", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New Guid("84c9fedf-57d9-4e4e-b309-9d7c54e94f97"))
        MyBase.Columns.Add(Me.columnIsFixed)
        Me.columnIsFixed.ColumnType = CType(1, Global.System.Nullable(Of ColumnType))
        Me.columnIsFixed.DBIsRequired = CType(1, Global.System.Nullable(Of Boolean))

        ' IsPasswordEncrypted sits beside Password, but no constraint or code in this table or its
        ' row links the two columns. Setting one never changes the other.
        Me.columnIsPasswordEncrypted = New FENSALIXDataColumn("IsPasswordEncrypted", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New Guid("72dc1837-2155-409a-bd3c-4d76c69d220e"))
        MyBase.Columns.Add(Me.columnIsPasswordEncrypted)
        Me.columnIsPasswordEncrypted.ColumnType = CType(1, Global.System.Nullable(Of ColumnType))
        Me.columnIsPasswordEncrypted.DBIsRequired = CType(0, Global.System.Nullable(Of Boolean))

        ' DateTime matches the row's Nullable(Of Date), since Date and DateTime are the same
        ' type in Visual Basic.
        Me.columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New Guid("9dfec0f9-aeaa-4f66-ac52-8c0f16cc21c4"))
        MyBase.Columns.Add(Me.columnLastModifiedDate)
        Me.columnLastModifiedDate.ColumnType = CType(1, Global.System.Nullable(Of ColumnType))
        Me.columnLastModifiedDate.DBIsRequired = CType(0, Global.System.Nullable(Of Boolean))

        Me.columnLogicalDatabaseName = New FENSALIXDataColumn("LogicalDatabaseName", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("0b97b50b-8fd6-49f6-83cf-f5b13aa6b5a5"))
        MyBase.Columns.Add(Me.columnLogicalDatabaseName)
        Me.columnLogicalDatabaseName.ColumnType = CType(1, Global.System.Nullable(Of ColumnType))
        Me.columnLogicalDatabaseName.DBIsRequired = CType(0, Global.System.Nullable(Of Boolean))
        Me.columnLogicalDatabaseName.MaxLength = 128

        Me.columnLoginName = New FENSALIXDataColumn("LoginName", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("4d435791-71c6-49de-90c8-48db55e1199e"))
        MyBase.Columns.Add(Me.columnLoginName)
        Me.columnLoginName.ColumnType = CType(1, Global.System.Nullable(Of ColumnType))
        Me.columnLoginName.DBIsRequired = CType(0, Global.System.Nullable(Of Boolean))
        Me.columnLoginName.MaxLength = 128

        ' Int16 holds -32768 to 32767. The row exposes the three version parts as Nullable(Of
        ' Short), so the column type and the property type must change together.
        Me.columnMinMajorVersion = New FENSALIXDataColumn("MinMajorVersion", GetType(System.Int16), Nothing, System.Data.MappingType.Element, New Guid("d1a3ca23-1fe5-48b5-81b7-5dc80d93497c"))
        MyBase.Columns.Add(Me.columnMinMajorVersion)
        Me.columnMinMajorVersion.ColumnType = CType(1, Global.System.Nullable(Of ColumnType))
        Me.columnMinMajorVersion.DBIsRequired = CType(0, Global.System.Nullable(Of Boolean))

        Me.columnMinMinorVersion = New FENSALIXDataColumn("MinMinorVersion", GetType(System.Int16), Nothing, System.Data.MappingType.Element, New Guid("58105a83-fa40-4198-bb10-aedba2e70103"))
        MyBase.Columns.Add(Me.columnMinMinorVersion)
        Me.columnMinMinorVersion.ColumnType = CType(1, Global.System.Nullable(Of ColumnType))
        Me.columnMinMinorVersion.DBIsRequired = CType(0, Global.System.Nullable(Of Boolean))

        Me.columnMinRevision = New FENSALIXDataColumn("MinRevision", GetType(System.Int16), Nothing, System.Data.MappingType.Element, New Guid("194cd9c3-3260-4d5b-93a5-4c1be22d0fc7"))
        MyBase.Columns.Add(Me.columnMinRevision)
        Me.columnMinRevision.ColumnType = CType(1, Global.System.Nullable(Of ColumnType))
        Me.columnMinRevision.DBIsRequired = CType(0, Global.System.Nullable(Of Boolean))

        ' Int32 here matches the row property Number, typed Nullable(Of Integer).
        Me.columnNumber = New FENSALIXDataColumn("Number", GetType(System.Int32), Nothing, System.Data.MappingType.Element, New Guid("1bdbf1c4-3b0e-4f07-a68d-03a5fa8acb2f"))
        MyBase.Columns.Add(Me.columnNumber)
        Me.columnNumber.ColumnType = CType(1, Global.System.Nullable(Of ColumnType))
        Me.columnNumber.DBIsRequired = CType(0, Global.System.Nullable(Of Boolean))

        Me.columnPassword = New FENSALIXDataColumn("Password", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("24236402-67a8-4446-b708-821eb3a78ab8"))
        MyBase.Columns.Add(Me.columnPassword)
        Me.columnPassword.ColumnType = CType(1, Global.System.Nullable(Of ColumnType))
        Me.columnPassword.DBIsRequired = CType(0, Global.System.Nullable(Of Boolean))
        ' Password allows 256 characters, twice the limit of the name columns.
        Me.columnPassword.MaxLength = 256

        ' ServerName is the last string column and the only required string column besides
        ' DatabaseName. Both carry MaxLength 128.
        Me.columnServerName = New FENSALIXDataColumn("ServerName", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("3e0325c9-54a8-452f-8601-5f7cacd6e4b4"))
        MyBase.Columns.Add(Me.columnServerName)
        Me.columnServerName.ColumnType = CType(1, Global.System.Nullable(Of ColumnType))
        Me.columnServerName.DBIsRequired = CType(1, Global.System.Nullable(Of Boolean))
        Me.columnServerName.MaxLength = 128

        Me.columnSupportsReports = New FENSALIXDataColumn("SupportsReports", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New Guid("f8e5b2f9-1443-44ed-95e0-298c0302e159"))
        MyBase.Columns.Add(Me.columnSupportsReports)
        Me.columnSupportsReports.ColumnType = CType(1, Global.System.Nullable(Of ColumnType))
        Me.columnSupportsReports.DBIsRequired = CType(1, Global.System.Nullable(Of Boolean))

        Me.columnSupportsTasks = New FENSALIXDataColumn("SupportsTasks", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New Guid("5c39e6f8-fd57-42ce-962e-025d60719b2e"))
        MyBase.Columns.Add(Me.columnSupportsTasks)
        Me.columnSupportsTasks.ColumnType = CType(1, Global.System.Nullable(Of ColumnType))
        Me.columnSupportsTasks.DBIsRequired = CType(1, Global.System.Nullable(Of Boolean))

        ' Added last, UseTrustedConnection takes ordinal 16 in Columns, counting from 0, because
        ' Add appends each column after those already present. DatabaseID, added first, holds
        ' ordinal 0.
        Me.columnUseTrustedConnection = New FENSALIXDataColumn("UseTrustedConnection", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New Guid("e652b5cd-90d8-4134-8905-d2ed885973de"))
        MyBase.Columns.Add(Me.columnUseTrustedConnection)
        Me.columnUseTrustedConnection.ColumnType = CType(1, Global.System.Nullable(Of ColumnType))
        Me.columnUseTrustedConnection.DBIsRequired = CType(1, Global.System.Nullable(Of Boolean))

        ' Making DatabaseID the primary key is what lets Rows.Find work in FindByDatabaseID.
        ' While constraints are enforced, adding a second row with the same DatabaseID raises
        ' a ConstraintException.
        Me.Constraints.Add(New Global.System.Data.UniqueConstraint("PK_FENSALIX_Database", New Global.System.Data.DataColumn() {Me.columnDatabaseID}, True))

        ' This runs after every column has been added, so columnDatabaseID.Table is already
        ' Me. InitVars therefore changes nothing during construction, and the metadata set
        ' above stands.
        InitVars()
    End Sub

    ''' <summary>
    ''' DataTable calls this override whenever it needs a new row object and passes in a builder
    ''' that only the framework creates. The builder goes straight to the row's Protected Friend
    ''' constructor.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Protected Overrides Function NewRowFromBuilder(builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
        ' Every row this table creates, including rows from NewRow and from loads, is a
        ' FENSALIX_DatabaseRow. That is what makes the CType in FindByDatabaseID valid.
        Return New FENSALIX_DatabaseRow(builder)
    End Function

    ''' <summary>
    ''' On a miss, Find returns Nothing and CType of Nothing is Nothing, so the cast itself raises
    ''' no exception. If the PK_FENSALIX_Database constraint were removed from the table, Rows.Find
    ''' would throw MissingPrimaryKeyException instead.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Public Function FindByDatabaseID(DatabaseID As Guid) As FENSALIX_DatabaseRow
        ' Find takes the key values in primary key order, so with this one-column key it gets
        ' a single Guid. It returns Nothing when no row has that DatabaseID.
        Return CType(Me.Rows.Find(New Object() {DatabaseID}), FENSALIX_DatabaseRow)
    End Function

End Class

<Global.System.Diagnostics.DebuggerStepThrough()>
Partial Public Class FENSALIX_DatabaseRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_DatabaseDataTable)

    ''' <summary>
    ''' This constructor is Protected Friend, so rows are created by the table through
    ''' NewRowFromBuilder rather than by outside code.
    ''' </summary>
    Protected Friend Sub New(rb As Global.System.Data.DataRowBuilder)
        ' The base constructor takes the builder. Every property below then reaches its column
        ' through Me.Table on each call rather than keeping its own column references.
        MyBase.New(rb)
    End Sub

    ''' <summary>
    ''' Every property in this row reads through GetItemData and FENSALIXDataTypeConverter.Convert,
    ''' and writes through FENSALIXDataSetLibrary.SetRowItemData. Each fetches its column from the
    ''' table on every call, and none caches a column or value in the row.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Public Property DatabaseID() As Global.System.Nullable(Of Guid)
        Get
            ' This is exposed as Nullable(Of Guid), like every value-typed property of this
            ' row, even though the table refuses DBNull for this column.
            Return FENSALIXDataTypeConverter.Convert(Of [Nullable](Of Guid))(GetItemData(Me.Table.DatabaseIDColumn))
        End Get
        Set(ByVal value As Global.System.Nullable(Of Guid))
            ' Changing DatabaseID also changes the primary key that FindByDatabaseID searches
            ' on. A value already used by another row breaks the PK_FENSALIX_Database
            ' constraint.
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DatabaseIDColumn, value)
        End Set
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Public Property DatabaseName() As String
        Get
            ' DatabaseName is limited to 128 characters by its column.
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.DatabaseNameColumn))
        End Get
        Set(ByVal value As String)
            ' A value of Nothing is handed to SetRowItemData unchanged. How it is then stored is
            ' decided there, not in this property.
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DatabaseNameColumn, value)
        End Set
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Public Property IsEnabled() As Global.System.Nullable(Of Boolean)
        Get
            ' The column is marked required, yet the getter returns Nullable(Of Boolean). Reading
            ' .Value on an empty result throws InvalidOperationException, while GetValueOrDefault
            ' gives False.
            Return FENSALIXDataTypeConverter.Convert(Of [Nullable](Of Boolean))(GetItemData(Me.Table.IsEnabledColumn))
        End Get
        Set(ByVal value As Global.System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsEnabledColumn, value)
        End Set
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Public Property IsFixed() As Global.System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of [Nullable](Of Boolean))(GetItemData(Me.Table.IsFixedColumn))
        End Get
        Set(ByVal value As Global.System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsFixedColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' This goes through the re-resolving IsPasswordEncryptedColumn, so reading or writing the
    ''' value on a row can also refresh the table's cached field.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Public Property IsPasswordEncrypted() As Global.System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of [Nullable](Of Boolean))(GetItemData(Me.Table.IsPasswordEncryptedColumn))
        End Get
        Set(ByVal value As Global.System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsPasswordEncryptedColumn, value)
        End Set
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Public Property LastModifiedDate() As Global.System.Nullable(Of Date)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of [Nullable](Of Global.System.DateTime))(GetItemData(Me.Table.LastModifiedDateColumn))
        End Get
        Set(ByVal value As Global.System.Nullable(Of Date))
            ' LastModifiedDate changes only when a caller sets it. No property in this row updates
            ' it when another column is written.
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LastModifiedDateColumn, value)
        End Set
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Public Property LogicalDatabaseName() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.LogicalDatabaseNameColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LogicalDatabaseNameColumn, value)
        End Set
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Public Property LoginName() As String
        Get
            ' LoginName's column property re-resolves like IsPasswordEncryptedColumn, while
            ' LogicalDatabaseName above uses a plain getter. Both are optional strings limited to
            ' 128 characters.
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.LoginNameColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LoginNameColumn, value)
        End Set
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Public Property MinMajorVersion() As Global.System.Nullable(Of Short)
        Get
            ' Short matches the Int16 column. MinMajorVersion, MinMinorVersion and MinRevision
            ' are stored separately, so a full minimum version is read from all three, and
            ' each may be empty on its own.
            Return FENSALIXDataTypeConverter.Convert(Of [Nullable](Of Short))(GetItemData(Me.Table.MinMajorVersionColumn))
        End Get
        Set(ByVal value As Global.System.Nullable(Of Short))
            ' Example: storing a minimum version of 2.5.0 takes three sets, MinMajorVersion 2,
            ' MinMinorVersion 5 and MinRevision 0. Short allows at most 32767, so a larger part
            ' cannot be passed in.
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.MinMajorVersionColumn, value)
        End Set
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Public Property MinMinorVersion() As Global.System.Nullable(Of Short)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of [Nullable](Of Short))(GetItemData(Me.Table.MinMinorVersionColumn))
        End Get
        Set(ByVal value As Global.System.Nullable(Of Short))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.MinMinorVersionColumn, value)
        End Set
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Public Property MinRevision() As Global.System.Nullable(Of Short)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of [Nullable](Of Short))(GetItemData(Me.Table.MinRevisionColumn))
        End Get
        Set(ByVal value As Global.System.Nullable(Of Short))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.MinRevisionColumn, value)
        End Set
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Public Property Number() As Global.System.Nullable(Of Integer)
        Get
            ' Integer covers -2147483648 to 2147483647, the same range as the Int32 column behind
            ' it.
            Return FENSALIXDataTypeConverter.Convert(Of [Nullable](Of Integer))(GetItemData(Me.Table.NumberColumn))
        End Get
        Set(ByVal value As Global.System.Nullable(Of Integer))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.NumberColumn, value)
        End Set
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Public Property Password() As String
        Get
            ' Returns the stored string as is. Nothing in this row reads IsPasswordEncrypted or
            ' transforms the value on the way in or out.
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.PasswordColumn))
        End Get
        Set(ByVal value As String)
            ' The column's MaxLength of 256 applies to any value stored here.
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.PasswordColumn, value)
        End Set
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Public Property ServerName() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.ServerNameColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ServerNameColumn, value)
        End Set
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Public Property SupportsReports() As Global.System.Nullable(Of Boolean)
        Get
            ' SupportsReports and SupportsTasks are stored in separate columns, so a row may have
            ' either, both or neither set.
            Return FENSALIXDataTypeConverter.Convert(Of [Nullable](Of Boolean))(GetItemData(Me.Table.SupportsReportsColumn))
        End Get
        Set(ByVal value As Global.System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.SupportsReportsColumn, value)
        End Set
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Public Property SupportsTasks() As Global.System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of [Nullable](Of Boolean))(GetItemData(Me.Table.SupportsTasksColumn))
        End Get
        Set(ByVal value As Global.System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.SupportsTasksColumn, value)
        End Set
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Public Property UseTrustedConnection() As Global.System.Nullable(Of Boolean)
        Get
            ' UseTrustedConnection, LoginName and Password are independent columns, and nothing in
            ' this row makes one depend on another. A row can therefore hold a login name and
            ' password while UseTrustedConnection is True.
            Return FENSALIXDataTypeConverter.Convert(Of [Nullable](Of Boolean))(GetItemData(Me.Table.UseTrustedConnectionColumn))
        End Get
        Set(ByVal value As Global.System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.UseTrustedConnectionColumn, value)
        End Set
    End Property

End Class
