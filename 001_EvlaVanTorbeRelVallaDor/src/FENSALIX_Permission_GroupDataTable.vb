' Adds permission group queries and defaults to the typed table base. Each shared helper builds a
' fresh table through FENSALIXObjectFactory, attaches a data view with column filters and loads it
' through the table's TableAdapter. AddNewGroup runs the existence check and the insert inside one
' FENSALIXTransactionScope. CheckIfGroupExists and AddNewGroup both cut the name to the column's
' MaxLength, so they compare and store the same value.
Option Strict On
Option Explicit On
Option Infer Off
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Partial Public Class FENSALIX_Permission_GroupDataTable
    Inherits baseFENSALIX_Permission_GroupDataTable

#Region " For ASP.Net / BLL"

    ''' <summary>
    ''' Use FENSALIXObjectFactory instead. Every shared method below creates its table that way.
    ''' </summary>
    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")> _
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Protected, so derived classes can construct without the obsolete warning. The Boolean
    ''' argument is not used.
    ''' </summary>
    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
    End Sub

    ''' <summary>
    ''' Used to manipulate the standard FENSALIXData SelectCommand as Needed for this table
    ''' </summary>
    ''' <param name="CommandText"></param>
    ''' <remarks></remarks>
    Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
        ' Passes the select text to the base unchanged, so this table keeps the standard query.
        MyBase.JustBuiltSelectCommandText(CommandText)

    End Sub

    ''' <summary>
    ''' Every new row starts with IsFixed False, so only groups saved with IsFixed True match the
    ''' All Users lookup.
    ''' </summary>
    Public Overrides Sub CustomDefaultValues(ByVal Row As FENSALIX_Permission_GroupRow)
        'Ensure no other values are defined in the table structure to a value that could be incorrect.
        Row.IsFixed = False
    End Sub

    ''' <summary>
    ''' Returns Nothing when GetAllUsersGroup finds no single matching row. Otherwise it returns
    ''' that row's PermissionGroupID value.
    ''' </summary>
    Public Shared Function GetAllUsersGroupID() As Guid?
        Dim RoleRow As FENSALIX_Permission_GroupRow
        RoleRow = GetAllUsersGroup()
        If RoleRow IsNot Nothing Then
            Return RoleRow.PermissionGroupID.Value
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Both filters must match: the name "All Users" and IsFixed True.
    ''' </summary>
    Public Shared Function GetAllUsersGroup() As FENSALIX_Permission_GroupRow
        Dim GroupTable As FENSALIX_Permission_GroupDataTable

        GroupTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Permission_GroupDataTable)()
        Dim view As FENSALIXDataViewDataSet
        view = FENSALIXDataViewDataSet.CreateDataView(GroupTable)
        view.Columns.AddPKColumns()
        view.Columns.AddDBColumns()
        view.Filters.SetColumnFilter(GroupTable.GroupNameColumn, "All Users", FilterOperator.OperatorEquals)
        view.Filters.SetColumnFilter(GroupTable.IsFixedColumn, True, FilterOperator.OperatorEquals)

        GroupTable.TableAdapter.Load(GroupTable, view)
        ' Exactly one row is required. Zero matches, or two or more, both return Nothing.
        If GroupTable.Count = 1 Then
            Return GroupTable.Item(0)
        Else
            Return Nothing
        End If

    End Function


    Public Shared Sub AddNewGroup(ByVal GroupName As String)

        Using TransactionScope As New FENSALIXTransactionScope()

            ' Any failure before Complete leaves the scope uncompleted. Complete also runs when
            ' the group already exists and nothing was saved.
            If CheckIfGroupExists(GroupName) = False Then


                Dim GroupTable As FENSALIX_Permission_GroupDataTable
                GroupTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Permission_GroupDataTable)()

                Dim Row As FENSALIX_Permission_GroupRow = GroupTable.NewRow
                ' Left cuts the name to the column limit. With a limit of 50, a 60-character name
                ' keeps its first 50 characters, matching the value CheckIfGroupExists searched
                ' for.
                Row.GroupName = Left(GroupName, GroupTable.GroupNameColumn.MaxLength)
                Row.IsFixed = False

                GroupTable.Rows.Add(Row)
                GroupTable.TableAdapter.Save(GroupTable)
            End If

            TransactionScope.Complete()
        End Using


    End Sub
    Public Shared Function CheckIfGroupExists(ByVal GroupName As String) As Boolean

        Dim GroupTable As FENSALIX_Permission_GroupDataTable
        GroupTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Permission_GroupDataTable)()
        Dim GroupTableView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(GroupTable)
        With GroupTableView
            .Columns.AddAllColumns(False, False)
            .Filters.SetColumnFilter(GroupTable.GroupNameColumn, Left(GroupName, GroupTable.GroupNameColumn.MaxLength))
        End With

        GroupTable.TableAdapter.Load(GroupTable, GroupTableView)

        ' True when at least one row matches the name filter, regardless of IsFixed.
        If GroupTable Is Nothing OrElse GroupTable.Rows.Count = 0 Then
            Return False
        End If

        Return True

    End Function


    Public Shared Function GetAllExistingGroups() As FENSALIX_Permission_GroupDataTable

        Dim GroupTable As FENSALIX_Permission_GroupDataTable
        GroupTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Permission_GroupDataTable)()
        Dim GroupTableView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(GroupTable)
        With GroupTableView
            .Columns.AddAllColumns(False, False)
        End With
        GroupTable.TableAdapter.Load(GroupTable, GroupTableView)

        ' An empty group table is treated as a technical error and throws, instead of returning an
        ' empty table.
        If GroupTable Is Nothing OrElse GroupTable.Rows.Count = 0 Then
            Throw New FENSALIXTechnicalException("Table FENSALIX_Permission_GroupDataTable does not have any data")
        End If

        Return GroupTable

    End Function

    Public Shared Function GetExistingGroupsString() As String

        Dim GroupsList As String = String.Empty
        Dim GroupsTable As FENSALIX_Permission_GroupDataTable = GetAllExistingGroups()
        For Each Item As FENSALIX_Permission_GroupRow In GroupsTable.Rows
            GroupsList = GroupsList & Item.GroupName & ","
        Next
        ' Removing from the last comma drops the trailing separator. Groups A and B build "A,B,"
        ' and return "A,B".
        Return GroupsList.Remove(GroupsList.LastIndexOf(","))
    End Function


    ''' <summary>
    ''' Empty, so no metadata defaults are applied to rows of this table.
    ''' </summary>
    Public Overrides Sub DefaultValuesFromMetaData(ByVal Row As FENSALIXDataRow)
        'No Meta Data to add here.

    End Sub

    ''' <summary>
    ''' Empty, so no linked columns are filled in for this table.
    ''' </summary>
    Public Overrides Sub SetLinkedColumns(ByVal Row As FENSALIXDataRow, ByVal ColumnsAlreadyLoaded() As FENSALIXDataColumn, ByVal LinkedColumnsNeeded() As FENSALIXDataColumn)
    End Sub

#End Region

End Class
