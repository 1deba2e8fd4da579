' Defines a typed table holding one authentication token per system user, keyed by SystemUserID,
' along with its row class and a shared loader. GetWebAuthenticationDataTable creates the table
' through the object factory and builds a data view over it, filtered on the user ID. The table's
' adapter then loads the matching data. As in the other typed tables, InitClass creates both
' columns and the primary key, and InitVars rebinds the cached column fields only when they belong
' to another table.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class FENSALIX_SystemUser_WebAuthenticationDataTable
    Inherits baseFENSALIX_SystemUser_WebAuthenticationDataTable

    <ObsoleteAttribute("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()
        MyBase.New()
    End Sub

    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
        MyBase.New() 'This Sub New Overload is used for the .NardColumnDefinitions.xml file.
    End Sub
    ''' <summary>
    ''' Passes the SELECT text to the base unchanged.
    ''' </summary>
    Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)


        MyBase.JustBuiltSelectCommandText(CommandText)


    End Sub


    ''' <summary>
    ''' Returns the table rather than a row, so callers check its row count; since SystemUserID is
    ''' the primary key, the table can hold at most one row for the given user.
    ''' </summary>
    Public Shared Function GetWebAuthenticationDataTable(SystemUserID As System.Guid) As FENSALIX_SystemUser_WebAuthenticationDataTable
        ' Creating through the factory avoids the obsolete public constructor.
        Dim DT As FENSALIX_SystemUser_WebAuthenticationDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_SystemUser_WebAuthenticationDataTable)
        Dim dv As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(DT)

        dv.Columns.AddAllColumns(False, True)

        ' The filter limits the load to rows whose SystemUserID equals the given GUID.
        dv.Filters.SetColumnFilter(DT.SystemUserIDColumn, SystemUserID)

        ' The view carries the column selection and the filter into the adapter's Load, which
        ' fills DT in place.
        DT.TableAdapter.Load(DT, dv)

        Return DT

    End Function

End Class

<System.Diagnostics.DebuggerStepThrough()>
Public Class baseFENSALIX_SystemUser_WebAuthenticationDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_SystemUser_WebAuthenticationRow, FENSALIXDataTableAdapter)

    Private columnAuthenticationToken As FENSALIXDataColumn
    Private columnSystemUserID As FENSALIXDataColumn

    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    Friend Sub New()
        MyBase.New("FENSALIX_SystemUser_WebAuthentication")
        InitClass()
    End Sub

    Public Overrides ReadOnly Property DataSourceID() As System.Guid
        Get
            Return New System.Guid("9c63562f-c8ea-4236-ac03-41b4164e0716")
        End Get
    End Property

    ''' <summary>
    ''' Both column properties return the cached fields directly, with no lookup, so they are
    ''' Nothing until InitClass has run.
    ''' </summary>
    Public ReadOnly Property AuthenticationTokenColumn() As FENSALIXDataColumn
        Get
            Return columnAuthenticationToken
        End Get
    End Property

    Public ReadOnly Property SystemUserIDColumn() As FENSALIXDataColumn
        Get
            Return columnSystemUserID
        End Get
    End Property

    Public Overrides Sub InitVars()
        ' Rebinds only when the token column belongs to another table. After InitClass it belongs
        ' to this one, so the trailing call in InitClass does nothing. A column missing by name
        ' leaves its field Nothing and its metadata is skipped.
        If columnAuthenticationToken.Table IsNot Me Then
            columnAuthenticationToken = CType(Columns("AuthenticationToken"), FENSALIXDataColumn)
            If columnAuthenticationToken IsNot Nothing Then
                columnAuthenticationToken.DataSourceColumnID = New System.Guid("74fef85d-7eb6-49c8-81ce-4780239e604c")
                columnAuthenticationToken.ColumnType = ColumnType.DBColumn
                columnAuthenticationToken.DBIsRequired = True
            End If
            columnSystemUserID = CType(Columns("SystemUserID"), FENSALIXDataColumn)
            If columnSystemUserID IsNot Nothing Then
                columnSystemUserID.DataSourceColumnID = New System.Guid("c81a51fb-b431-4e08-bca7-ba9d12523b1f")
                columnSystemUserID.ColumnType = ColumnType.DBColumn
                columnSystemUserID.DBIsRequired = True
            End If
        End If
    End Sub

    Private Sub InitClass()
        CanRemoveColumnsNotNeeded = True
        columnAuthenticationToken = New FENSALIXDataColumn("AuthenticationToken", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("74fef85d-7eb6-49c8-81ce-4780239e604c"))
        Columns.Add(columnAuthenticationToken)
        columnAuthenticationToken.ColumnType = ColumnType.DBColumn
        columnAuthenticationToken.DBIsRequired = True
        ' The DataTable rejects a token longer than 250 characters when it is assigned.
        columnAuthenticationToken.MaxLength = 250
        columnSystemUserID = New FENSALIXDataColumn("SystemUserID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("c81a51fb-b431-4e08-bca7-ba9d12523b1f"))
        Columns.Add(columnSystemUserID)
        columnSystemUserID.ColumnType = ColumnType.DBColumn
        columnSystemUserID.DBIsRequired = True
        columnSystemUserID.AllowDBNull = False
        ' Making SystemUserID the primary key allows one row per user and enables
        ' FindBySystemUserID.
        Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_SystemUser_WebAuthentication", New System.Data.DataColumn() {columnSystemUserID}, True))
        InitVars()
    End Sub

    ''' <summary>
    ''' NewRow calls this, so rows created by the table are typed
    ''' FENSALIX_SystemUser_WebAuthenticationRow objects.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
        Return New FENSALIX_SystemUser_WebAuthenticationRow(builder)
    End Function

    ''' <summary>
    ''' Returns Nothing when no row in the table has this user ID.
    ''' </summary>
    Public Function FindBySystemUserID(ByVal SystemUserID As System.Guid) As FENSALIX_SystemUser_WebAuthenticationRow
        Return CType(Rows.Find(New Object() {SystemUserID}), FENSALIX_SystemUser_WebAuthenticationRow)
    End Function

End Class

<System.Diagnostics.DebuggerStepThrough()>
Public Class FENSALIX_SystemUser_WebAuthenticationRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_SystemUser_WebAuthenticationDataTable)

    Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
        MyBase.New(rb)
    End Sub

    ''' <summary>
    ''' The getter converts the raw item to String; the setter goes through the library helper
    ''' rather than writing the item directly.
    ''' </summary>
    Public Property AuthenticationToken() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.AuthenticationTokenColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.AuthenticationTokenColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' The property type allows Nothing although the column refuses nulls, so stored rows always
    ''' carry an ID.
    ''' </summary>
    Public Property SystemUserID() As Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of System.Guid))(GetItemData(Table.SystemUserIDColumn))
        End Get
        Set(ByVal value As Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.SystemUserIDColumn, value)
        End Set
    End Property

End Class
