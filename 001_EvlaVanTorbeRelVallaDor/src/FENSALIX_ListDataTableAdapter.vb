Imports System.Collections.Generic
Imports System.Data
Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXDataSetLibrary
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXReflectionLibrary
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXCallStack
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXDataBaseSchemaTypeConverter
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXTypeConversionLibrary
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXExceptions
Imports EvlaVan.TorbeRel.VallaDor.DataAccess.SQLConditionBuilder

''' <summary>
''' Adapter for saved lists. It extends deletes to list items and permission records, and
''' filters loaded shared lists by permission.
''' </summary>
Public Class FENSALIX_ListDataTableAdapter
    Inherits FENSALIXDataTableAdapter

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The combined command runs in this order: list item deletes, group object action deletes,
    ''' object action deletes, then the base list delete. The permission deletes find their rows
    ''' by joining to _FENSALIX_List, so they must run before the list rows are gone.
    ''' </summary>
    Public Overrides Function BuildDeleteCommandForFilter(ByVal data As FENSALIXDataTable, ByVal filter As FENSALIXDataViewDataSet, ByVal IncludeChildData As Boolean) As FENSALIXDataCommandParameters
        Dim ReturnValue As FENSALIXDataCommandParameters = MyBase.BuildDeleteCommandForFilter(data, filter, IncludeChildData)

        'Delete any permission information associated with the deleted lists
        Dim colListItems As FENSALIX_ListItemDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_ListItemDataTable)(Me)
        Dim dvListItems As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(colListItems)
        ' The item delete reuses the list filter's conditions, so it targets items of the same
        ' lists.
        dvListItems.Filters.ImportFilterRows(filter.Filters.Select(), False, False)

        Dim cmdListItems As FENSALIXDataCommandParameters = MyBase.BuildDeleteCommandForFilter(colListItems, dvListItems, IncludeChildData)
        ' The statements are joined with single spaces into one command text.
        ReturnValue.CommandText = cmdListItems.CommandText & " " & DeletePermissionGroupAndObjectActions(filter) & " " & ReturnValue.CommandText

        Return ReturnValue
    End Function

    ''' <summary>
    ''' Method to load data with permissions considered.  In other words AllowAccessAllLists permission in current user group or permission on the list has to exist to
    ''' get at and open the list.
    ''' </summary>
    ''' <param name="data">Data to load with the data from the SQL command.</param>
    ''' <param name="dataView">Filter to apply to the data as it is loaded.</param>
    ''' <param name="cmd">SQL Command to run to load Data.</param>
    ''' <param name="StartRowIndex">Index of the first row to return, ignore this parameter to start with the first row (0 based index).</param>
    ''' <param name="MaximumNumberOfRows">Maximum number of rows to retrieve, ignore this parameter to retrieve all rows.</param>
    Public Overrides Sub Load(data As FENSALIXDataTable, dataView As FENSALIXDataViewDataSet, cmd As FENSALIXDataCommandParameters, StartRowIndex As Integer?, MaximumNumberOfRows As Integer?)
        'Set Row Load Limit
        data.RowLoadLimit = 0

        'Remove unique filter column from view
        dataView.Columns.RemoveRow("CreatedBy_Unique")

        ' Paging is applied by the base load before the permission filter below. A page can
        ' therefore hold fewer rows than requested. For example, with MaximumNumberOfRows 50
        ' and 3 rows removed, 47 rows come back.
        MyBase.Load(data, dataView, cmd, StartRowIndex, MaximumNumberOfRows)

        'Delete lists user does not have permission to open, include lists not shared where shared = false
        Dim colLists As FENSALIX_ListDataTable = FENSALIXDataTable.CreateTypedDataTable(Of FENSALIX_ListDataTable, FENSALIX_ListRow)(data)

        'Only filter the loaded data and clear the row load limit if option has been set, Must continue loading when using GetDefaultItemAsInList or transforms will fail
        If colLists.OnlyLoadRowsUserHasPermissionsFor Then
            ' Load mode suspends notifications and index upkeep while rows are removed. It is
            ' ended by EndLoadData below.
            colLists.BeginLoadData()

            If colLists.Rows.Count > 0 Then
                ' Select() returns an array snapshot, so rows can be deleted while looping.
                For Each rowList As FENSALIX_ListRow In colLists.Select()
                    If rowList.IsShared.HasValue Then
                        If rowList.IsShared.Value = True Then
                            'Shared with owner, do not delete these records which includes system user selectors
                            If rowList.OwnerSystemUserID.HasValue AndAlso rowList.OwnerSystemUserID.Value = colLists.GetCurrentSystemUserID Then
                                Continue For
                            End If

                            'If user does not have permission to access all lists or access this list then delete
                            If Not FENSALIXPermissionsLibrary.DoesUserHavePermission(colLists.GetCurrentUserName,
                                                                                rowList.ListName,
                                                                                "Open",
                                                                                PermissionObjectType.SharedList,
                                                                                True,
                                                                                colLists.UserProps) Then
                                ' The broad AllowAccessAllLists action is checked only when
                                ' the per-list "Open" permission is missing.
                                If Not FENSALIXPermissionsLibrary.DoesUserHavePermission(colLists.GetCurrentUserName,
                                                                                    "AllowAccessAllLists",
                                                                                    "Allow",
                                                                                    "Action",
                                                                                    True,
                                                                                    colLists.UserProps) Then
                                    ' Delete only marks the row. AcceptChanges below then
                                    ' drops it from the loaded table, so nothing is deleted in
                                    ' the database.
                                    rowList.Delete()
                                End If
                            End If
                        End If
                    End If
                Next
            End If

            'Accept all changes from filtering above
            colLists.AcceptChanges()
            colLists.EndLoadData()
        End If
    End Sub

    ''' <summary>
    ''' Builds the two permission delete statements for the lists matched by the filter. The
    ''' filter's where clause is evaluated against the join, with the list table aliased L.
    ''' </summary>
    Private Function DeletePermissionGroupAndObjectActions(ByVal filter As FENSALIXDataViewDataSet) As String
        'Prepare a delete statement for all selected permissions records in the class
        Dim strfilter As String = SQLLanguageWriter.BuildWhereClause(filter, False, False, Nothing, False)

        'Delete any Group Object Actions found based on the serialized column condition
        Dim strDeleteGroupObjectActions As String = ("Delete GOA From " +
                                            "_FENSALIX_Permission_GroupObjectAction AS GOA " +
                                            "INNER JOIN _FENSALIX_Permission_ObjectAction AS OA ON GOA.PermissionObjectActionID = OA.PermissionObjectActionID " +
                                            "INNER JOIN _FENSALIX_List AS L ON OA.ObjectName = L.ListName" +
                                            " Where " & strfilter & " ")
        'Delete Object actions found based on the serialized column condition
        Dim strDeleteObjectActions As String = ("Delete OA From " +
                                            "_FENSALIX_Permission_ObjectAction AS OA " +
                                            "INNER JOIN _FENSALIX_List AS L ON OA.ObjectName = L.ListName" +
                                            " Where " & strfilter)

        ' Group object actions are deleted first because they are found through the object
        ' action rows. The trailing space after the first statement is the only separator
        ' between the two.
        Return strDeleteGroupObjectActions & strDeleteObjectActions
    End Function

    ''' <summary>
    ''' Lists use their own SQL writer for insert and update column choices.
    ''' </summary>
    Protected Overrides Function CreateSQLLanguageWriter() As CCCSQLLanguageWriter
        Return New ListSQLLanguageWriter()
    End Function

End Class
