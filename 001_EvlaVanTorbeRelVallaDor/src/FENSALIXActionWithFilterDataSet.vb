''' <summary>
''' Holds one bulk update (the FENSALIX_ActionWithFilter row) with the filter view it owns (View
''' and its filter rows) and the update action it owns (Update and its column rows). A row that
''' only links to an existing view or update refers to rows outside the set, so those two links
''' carry no constraint.
''' </summary>
Public Class FENSALIXActionWithFilterDataSet
    Inherits FENSALIXActionDataUpdateDataSet

    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Sub InitClass()
        MyBase.InitClass()

        EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataViewDataTable)(Me))
        EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataView_FilterExpressionDataTable)(Me))
        EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_ActionWithFilterDataTable)(Me))

        Relations.Add(New DataRelation("PK_FENSALIX_DataView_parentof_FENSALIX_ActionWithFilter", View.DataViewIDColumn, ActionWithFilter.DataViewIDColumn, False))
        Relations.Add(New DataRelation("PK_FENSALIX_ActionDataUpdate_parentof_FENSALIX_ActionWithFilter", Update.ActionDataUpdateIDColumn, ActionWithFilter.ActionDataUpdateIDColumn, False))
        EnsureRelationIsAdded(View.DataViewIDColumn, ViewFilter.DataViewIDColumn, "PK_FENSALIX_DataView_parentof_FENSALIX_DataView_FilterExpression")
    End Sub

    Public ReadOnly Property ActionWithFilter As FENSALIX_ActionWithFilterDataTable
        Get
            Return DirectCast(Me.Tables("FENSALIX_ActionWithFilter"), FENSALIX_ActionWithFilterDataTable)
        End Get
    End Property

    Public ReadOnly Property View As FENSALIX_DataViewDataTable
        Get
            Return DirectCast(Me.Tables("FENSALIX_DataView"), FENSALIX_DataViewDataTable)
        End Get
    End Property

    Public ReadOnly Property ViewFilter As FENSALIX_DataView_FilterExpressionDataTable
        Get
            Return DirectCast(Me.Tables("FENSALIX_DataView_FilterExpression"), FENSALIX_DataView_FilterExpressionDataTable)
        End Get
    End Property

    ''' <summary>
    ''' Loads the bulk update row, then the view and filters it owns when ContainsFilters is set
    ''' and the update and columns it owns when ContainsUpdates is set.
    ''' </summary>
    Public Sub LoadActionWIthFilter(ByVal ActionWithFilterID As Guid)
        Dim v As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewForSinglePrimaryKey(ActionWithFilter, ActionWithFilterID, True)
        ActionWithFilter.TableAdapter.Load(ActionWithFilter, v)
        FENSALIXCheck.CheckCondition(ActionWithFilter.Count = 1, "Could not find bulk update with ID '{0}'", ActionWithFilterID.ToString)

        Dim Row As FENSALIX_ActionWithFilterRow = ActionWithFilter(0)
        If Row.ContainsFilters.GetValueOrDefault Then
            LoadRelatedParentData(Relations("PK_FENSALIX_DataView_parentof_FENSALIX_ActionWithFilter"))
            LoadRelatedChildData(Relations("PK_FENSALIX_DataView_parentof_FENSALIX_DataView_FilterExpression"))
        End If
        If Row.ContainsUpdates.GetValueOrDefault Then
            LoadRelatedParentData(Relations("PK_FENSALIX_ActionDataUpdate_parentof_FENSALIX_ActionWithFilter"))
            LoadRelatedChildData(Relations("PK_FENSALIX_ActionDataUpdate_parentof_FENSALIX_ActionDataUpdateColumn"))
        End If
    End Sub

End Class
