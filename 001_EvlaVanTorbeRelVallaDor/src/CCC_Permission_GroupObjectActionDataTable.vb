' Adds behaviour to the generated table of links between permission groups and object actions. New
' rows get IsFixed False, and helpers add rows from IDs or from a group row and an action row.
' Other helpers remove or delete all rows of a group. When PermissionGroupID changes, GroupName is
' refilled from the database. Validation flags a group/action pair that already appears in the
' data set.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class CCC_Permission_GroupObjectActionDataTable
    Inherits baseCCC_Permission_GroupObjectActionDataTable


    ''' <summary>
    ''' Marked obsolete so that callers create the table through CCCObjectFactory instead.
    ''' </summary>
    <System.Obsolete("Use CCCObjectFactory to create this DataTable")>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Calls the same base constructor without the obsolete warning; the Boolean argument is not
    ''' used.
    ''' </summary>
    Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
        MyBase.New()
    End Sub


    Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)

    End Sub

    ''' <summary>
    ''' Every new row starts with IsFixed set to False.
    ''' </summary>
    Public Overrides Sub CustomDefaultValues(Row As CCC_Permission_GroupObjectActionRow)
        Row.IsFixed = False
    End Sub

    ''' <summary>
    ''' Adds the object-action data source to the caches invalidated with this table.
    ''' </summary>
    Public Overrides Function GetAdditionalDataSourcesForInvalidateCache() As String()
        Return New String() {"_CCC_Permission_ObjectAction"}
    End Function

    ''' <summary>
    ''' ObjectType and ObjectCaption stay unset here, unlike the overload taking source rows;
    ''' GroupName is written after PermissionGroupID, so the passed name is the last value set here.
    ''' </summary>
    Public Overloads Function AddRow(PermissionGroupID As Guid?, GroupName As String, PermissionObjectActionID As Guid?, strActionName As String) As CCC_Permission_GroupObjectActionRow

        Dim NewRow As CCC_Permission_GroupObjectActionRow = Me.NewRow

        NewRow.PermissionGroupID = PermissionGroupID
        NewRow.GroupName = GroupName

        NewRow.ActionName = strActionName
        NewRow.PermissionObjectActionID = PermissionObjectActionID

        Me.AddRow(NewRow)
        Return NewRow

    End Function


    ''' <summary>
    ''' Copies IDs, names, object type and caption from the source rows, so the new row needs no
    ''' database lookup for them.
    ''' </summary>
    Public Overloads Sub AddRow(rowPermissionGroup As CCC_Permission_GroupRow, rowPermissionAction As CCC_Permission_ObjectActionRow)
        Dim NewRow As CCC_Permission_GroupObjectActionRow = Me.NewRow

        NewRow.PermissionGroupID = rowPermissionGroup.PermissionGroupID
        NewRow.GroupName = rowPermissionGroup.GroupName

        NewRow.PermissionObjectActionID = rowPermissionAction.PermissionObjectActionID
        NewRow.ActionName = rowPermissionAction.ActionName
        NewRow.ObjectType = rowPermissionAction.ObjectType
        NewRow.ObjectCaption = rowPermissionAction.ObjectCaption

        Me.AddRow(NewRow)
    End Sub

    Public Overloads Sub RemoveRow(PermissionGroupID As Guid)
        ' ToArray takes a snapshot first, so removing rows does not change the sequence being
        ' looped over.
        For Each rowItem As CCC_Permission_GroupObjectActionRow In (From r As CCC_Permission_GroupObjectActionRow In Me Where r.PermissionGroupID = PermissionGroupID).ToArray
            Me.RemoveRow(rowItem)
        Next
    End Sub

    Public Overloads Sub DeleteRow(PermissionGroupID As Guid, strActionName As String)
        Dim rows As CCC_Permission_GroupObjectActionRow()
        ' Len gives 0 for Nothing or an empty string, so both delete every action of the group;
        ' for example, Nothing deletes all of that group's rows.
        If Len(strActionName) > 0 Then
            rows = (From r As CCC_Permission_GroupObjectActionRow In Me Where r.PermissionGroupID = PermissionGroupID AndAlso r.ActionName = strActionName).ToArray
        Else
            rows = (From r As CCC_Permission_GroupObjectActionRow In Me Where r.PermissionGroupID = PermissionGroupID).ToArray
        End If
        For Each rowItem As CCC_Permission_GroupObjectActionRow In rows
            ' Delete marks each row for deletion, whereas RemoveRow above uses the table's
            ' RemoveRow helper.
            rowItem.Delete()
        Next
    End Sub

    Public Overloads Sub DeleteRow(PermissionGroupID As Guid)
        DeleteRow(PermissionGroupID, Nothing)
    End Sub

    Private Function GetGroupNameFromGroupID(GroupID As Guid) As String
        CCCCheck.CheckCondition(GroupID <> Nothing, "The GroupID cannot be nothing")

        ' Creates a separate group table and loads only the row whose ID matches, through a
        ' filtered view with all columns.
        Dim ds As CCC_Permission_GroupDataTable = CCCObjectFactory.CreateObject(Of CCC_Permission_GroupDataTable)(Me)
        Dim dv As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(ds)
        dv.Columns.AddAllColumns(True, False)


        dv.Filters.AddRow(LogicAndOr.And, ds.PermissionGroupIDColumn, FilterOperator.OperatorEquals, GroupID, False)
        ds.TableAdapter.Load(ds, dv)

        ' Zero or several matches both fall back to the GUID's text, so GroupName then shows the
        ' ID, not a name.
        If ds.Rows.Count <> 1 Then
            Return GroupID.ToString
        Else
            Return ds(0).GroupName
        End If


    End Function

    ''' <summary>
    ''' The base update runs first; afterwards only a change to PermissionGroupID refills GroupName,
    ''' and each such change costs a database load.
    ''' </summary>
    Protected Overrides Sub CustomAutoUpdateColumn(e As CCCDataColumnChangeEventArgs(Of CCC_Permission_GroupObjectActionRow))

        MyBase.CustomAutoUpdateColumn(e)

        If e.Column.ColumnName = "PermissionGroupID" Then
            If e.Row.PermissionGroupID IsNot Nothing Then
                e.Row.GroupName = GetGroupNameFromGroupID(e.Row.PermissionGroupID.Value)
            Else
                e.Row.GroupName = Nothing
            End If
        End If
    End Sub

    Public Overrides Sub CustomValidateRow(Row As CCC_Permission_GroupObjectActionRow)
        ' A second row with the same PermissionGroupID and PermissionObjectActionID adds a broken
        ' rule instead of throwing.
        Row.BrokenRules.AppendRules(CCCDataTableValidation.ValidateNoDuplicatesInDataSet(Row, "The object action is already assigned to the selected Permission Group", Row.Table.PermissionGroupIDColumn, Row.Table.PermissionObjectActionIDColumn))

    End Sub

    Public Overrides Sub DefaultValuesFromMetaData(Row As CCCDataRow)
    End Sub

    Public Overrides Sub SetLinkedColumns(Row As CCCDataRow, ColumnsAlreadyLoaded() As CCCDataColumn, LinkedColumnsNeeded() As CCCDataColumn)
    End Sub
End Class
