' Wraps one main data-source row, its object rows, their data views and the views' filter
' expressions in one typed dataset that is loaded, edited and saved as a unit. InitClass registers
' the four tables and links them through view and data-source ID relations. InitialiseTeam, the
' EnsureDataViewDataIsPresent methods and the Import/Export/Remove methods keep a view row and its
' filter rows attached to the main row or to each object row. Save replaces the stored data by
' deleting it in the database and re-inserting every view, object and filter row inside one
' transaction.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Imports System.Data.SqlClient
Imports EvlaVan.TorbeRel.VallaDor.Data


''' <summary>
''' Most members read index 0 of AzureAD_DataSource, so the dataset is meant to hold one main row.
''' The single-row properties return an empty result when there are zero rows or several.
''' </summary>
Public Class FENSALIXAzureADDataSourceDataSet
    Inherits FENSALIXDataSet

#Region "Constructor, Utilities"
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The four tables are added before any relation, because the relations are built from the
    ''' typed table accessors, which look tables up by name.
    ''' </summary>
    Protected Overrides Sub InitClass()
        Me.EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_AzureAD_DataSourceDataTable)(Me))
        Me.EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_AzureAD_DataSource_ObjectDataTable)(Me))
        Me.EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataViewDataTable)(Me))
        Me.EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataView_FilterExpressionDataTable)(Me))

        'Add relations
        Me.EnsureRelationIsAdded(Me.AzureAD_DataSource.AzureADDataSourceIDColumn, Me.Objects.AzureADDataSourceIDColumn)

        ' A single view table serves as parent for filter rows, for the main row's view ID and for
        ' each object row's view ID, so one view row can be shared.
        Me.EnsureRelationIsAdded(Me.View.DataViewIDColumn, Me.Filter.DataViewIDColumn)
        Me.EnsureRelationIsAdded(Me.View.DataViewIDColumn, Me.AzureAD_DataSource.AzureADDataViewIDColumn)
        Me.EnsureRelationIsAdded(Me.View.DataViewIDColumn, Me.Objects.AzureADDataViewIDColumn)
    End Sub

    ''' <summary>
    ''' ParentRow is not used; the loads always start from the main and object tables. Views
    ''' referenced by the main row and the object rows are requested before the view table's child
    ''' rows, so filters can be found for those views.
    ''' </summary>
    Public Overrides Sub LoadChildDataForRow(ParentRow As FENSALIXDataRow)
        Me.LoadRelatedChildData(Me.AzureAD_DataSource)

        Me.LoadRelatedParentData(Me.AzureAD_DataSource)
        Me.LoadRelatedParentData(Me.Objects)
        Me.LoadRelatedChildData(Me.View)
    End Sub

    ''' <summary>
    ''' Two passes are needed: the first fetches view rows referenced by object rows, and the second
    ''' fetches filter rows for those views, which only works once the views exist.
    ''' </summary>
    Public Overridable Sub LoadViews()
        For Each Rel As DataRelation In Me.Relations
            If Rel.ChildTable Is Me.Objects AndAlso Rel.ParentTable Is Me.View Then
                Me.LoadRelatedParentData(Rel)
            End If
        Next
        For Each Rel As DataRelation In Me.Relations
            If Rel.ChildTable Is Me.Filter AndAlso Rel.ParentTable Is Me.View Then
                Me.LoadRelatedChildData(Rel)
            End If
        Next
    End Sub

#End Region

#Region "Properties"


    ''' <summary>
    ''' Gives False, not Nothing, when there is no main row or more than one, so callers cannot tell
    ''' "no row" from "not set".
    ''' </summary>
    Public ReadOnly Property AzureADAutoCreate As Boolean?
        Get
            If Me.AzureAD_DataSource.Count = 1 Then
                Return Me.AzureAD_DataSource(0).AutoCreate
            End If
            Return False
        End Get

    End Property

    Public ReadOnly Property AzureADDueDate As Date?
        Get
            If Me.AzureAD_DataSource.Count = 1 Then
                Return Me.AzureAD_DataSource(0).DueDate
            End If
            Return Nothing
        End Get

    End Property

    Public ReadOnly Property AzureADExpiresOn As Date?
        Get
            If Me.AzureAD_DataSource.Count = 1 Then
                Return Me.AzureAD_DataSource(0).ExpiresOn
            End If
            Return Nothing
        End Get

    End Property


    Public ReadOnly Property AzureADDataSourceID As Guid?
        Get
            If Me.AzureAD_DataSource.Count = 1 Then
                Return Me.AzureAD_DataSource(0).AzureADDataSourceID
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing unless there is exactly one main row; Save and several Ensure/Import methods
    ''' dereference this result without checking it.
    ''' </summary>
    Public ReadOnly Property AzureAD_DataSourceRow As FENSALIX_AzureAD_DataSourceRow
        Get
            If Me.AzureAD_DataSource.Count = 1 Then
                Return Me.AzureAD_DataSource(0)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Builds a DataTable.Select expression from the enum's integer value. With a channel ID, the
    ''' Guid's string form is quoted, giving for example "AzureADObjectTypeID = n AND
    ''' AzureADChannelObjectID = '…'". Without one, every row of that type is returned.
    ''' </summary>
    Default Public ReadOnly Property AzureAD_DataSourceObjectRow(AzureADObjectType As AzureADObjectType, Optional AzureADChannelObjectID As Guid? = Nothing) As FENSALIX_AzureAD_DataSource_ObjectRow()
        Get
            If AzureADChannelObjectID.HasValue Then
                Return Me.Objects.Select("AzureADObjectTypeID = " & CInt(AzureADObjectType) & " AND AzureADChannelObjectID = '" & AzureADChannelObjectID.ToString & "'")
            Else
                Return Me.Objects.Select("AzureADObjectTypeID = " & CInt(AzureADObjectType))
            End If
        End Get
    End Property


    ''' <summary>
    ''' Selects every object row whose type is anything other than Team, so owners, members and
    ''' channel rows are all included.
    ''' </summary>
    Public ReadOnly Property AzureAD_TeamObjectsRow() As FENSALIX_AzureAD_DataSource_ObjectRow()
        Get
            Return Me.Objects.Select("AzureADObjectTypeID NOT IN (" & CInt(AzureADObjectType.Team) & ")")
        End Get
    End Property

    ''' <summary>
    ''' Returns channel owner and channel member rows, limited to a single channel when its ID is
    ''' given; channel rows themselves are excluded.
    ''' </summary>
    Public ReadOnly Property AzureAD_ChannelObjectsRow(Optional AzureADChannelObjectID As Guid? = Nothing) As FENSALIX_AzureAD_DataSource_ObjectRow()
        Get
            If AzureADChannelObjectID.HasValue Then
                Return Me.Objects.Select("AzureADObjectTypeID IN (" & CInt(AzureADObjectType.ChannelOwner) & "," & CInt(AzureADObjectType.ChannelMember) & ") AND AzureADChannelObjectID = '" & AzureADChannelObjectID.ToString & "'")
            Else
                Return Me.Objects.Select("AzureADObjectTypeID IN (" & CInt(AzureADObjectType.ChannelOwner) & "," & CInt(AzureADObjectType.ChannelMember) & ")")
            End If
        End Get
    End Property

    Public ReadOnly Property AzureAD_TeamRow() As FENSALIX_AzureAD_DataSource_ObjectRow()
        Get
            Return Me.Objects.Select("AzureADObjectTypeID = " & AzureADObjectType.Team)
        End Get
    End Property

    Public ReadOnly Property AzureAD_TeamOwnerRow() As FENSALIX_AzureAD_DataSource_ObjectRow()
        Get
            Return Me.Objects.Select("AzureADObjectTypeID = " & AzureADObjectType.TeamOwner)
        End Get
    End Property

    Public ReadOnly Property AzureAD_ChannelRow(Optional AzureADChannelObjectID As Guid? = Nothing) As FENSALIX_AzureAD_DataSource_ObjectRow()
        Get
            If AzureADChannelObjectID.HasValue Then
                Return Me.Objects.Select("AzureADObjectTypeID = " & CInt(AzureADObjectType.Channel) & " AND AzureADChannelObjectID = '" & AzureADChannelObjectID.ToString & "'")
            Else
                Return Me.Objects.Select("AzureADObjectTypeID = " & CInt(AzureADObjectType.Channel))
            End If
        End Get
    End Property


    ''' <summary>
    ''' These accessors cast the table found under a fixed name; a table missing under that name
    ''' gives Nothing.
    ''' </summary>
    Public ReadOnly Property AzureAD_DataSource As FENSALIX_AzureAD_DataSourceDataTable
        Get
            Return Me.Tables("FENSALIX_AzureAD_DataSource")
        End Get
    End Property

    Public ReadOnly Property Objects As FENSALIX_AzureAD_DataSource_ObjectDataTable
        Get
            Return Me.Tables("FENSALIX_AzureAD_DataSource_Object")
        End Get
    End Property

    Public ReadOnly Property View As FENSALIX_DataViewDataTable
        Get
            Return Me.Tables("FENSALIX_DataView")
        End Get
    End Property

    Public ReadOnly Property Filter As FENSALIX_DataView_FilterExpressionDataTable
        Get
            Return Me.Tables("FENSALIX_DataView_FilterExpression")
        End Get
    End Property

    ''' <summary>
    ''' Held only in memory on this instance and not in any table; it defaults to True.
    ''' </summary>
    Private _IsPreviewStepEnabled As Boolean = True
    Public Property IsPreviewStepEnabled As Boolean
        Get
            Return _IsPreviewStepEnabled
        End Get
        Set(value As Boolean)
            _IsPreviewStepEnabled = value
        End Set
    End Property

    ''' <summary>
    ''' The getter tolerates a missing main row, but the setter writes straight to row 0, so a main
    ''' row must exist before assigning.
    ''' </summary>
    Public Property AzureADTeamsTemplateID As Integer?
        Get
            If Me.AzureAD_DataSource.Count = 1 Then
                Return Me.AzureAD_DataSource(0).TeamsTemplateID
            End If
            Return Nothing
        End Get
        Set(value As Integer?)
            Me.AzureAD_DataSource(0).TeamsTemplateID = value
        End Set
    End Property

#End Region

#Region "Save"

    ''' <summary>
    ''' Saving is a full replace: stored data for this data source is deleted first, then every
    ''' in-memory row is written again as new. Both steps share one transaction scope, so a failure
    ''' in either rolls both back.
    ''' </summary>
    Public Overrides Sub Save()
        Using Tx As New FENSALIXTransactionScope
            Try
                ' --- delete all object rows, all channel rows and all channel/object links, 
                ' To be recreated below 
                Me.AzureAD_DataSource.TableAdapter.DeleteAzureADData(Me.AzureAD_DataSource(0).AzureADDataSourceID.GetValueOrDefault(), False, Me.AzureAD_DataSource(0))
                ' After the database delete, the view, object and filter rows must look newly
                ' added, or the base Save would try to update or delete rows that no longer exist.
                Me.AzureAD_DataSource.MarkAllColumnsAsLoaded()
                FENSALIXDataSetLibrary.MarkRowsAsAdded(Me.View)
                FENSALIXDataSetLibrary.MarkRowsAsAdded(Me.Objects)
                FENSALIXDataSetLibrary.MarkRowsAsAdded(Me.Filter)

                MyBase.Save()
            Catch ex As FENSALIXDataValidationException
                ' A uniqueness validation failure is turned into a readable message naming the
                ' template; any other validation failure is rethrown unchanged.
                If ex.Rules.Count > 0 AndAlso ex.Rules(0).Description.Contains("must be unique across") Then
                    Dim BusEx As New FENSALIXBusinessException("The Name '" & Me.AzureAD_DataSourceRow.TemplateName & "' already exists, please choose a different Teams Template Name.", Nothing)
                    Throw BusEx
                Else
                    Throw
                End If
            Catch ex As Exception
                Throw ex
            End Try
            ' Reached only when no exception was thrown, so the transaction commits only after a
            ' complete save.
            Tx.Complete()
        End Using
    End Sub

#End Region

#Region "DataSource Objects"

    ''' <summary>
    ''' Cached data source definition, set by InitialiseTeam and refreshed by
    ''' FindDataSourceDefinition when the main row points to another data source.
    ''' </summary>
    Private m_dsDefinition As FENSALIXDataSourceDataSet
    ''' <summary>
    ''' Creates the main row with default values when none exists, or reuses row 0. With
    ''' KeepExistingTeamData False, the dates, filters, objects and extra views are discarded. It
    ''' always ends by making sure the main row has a view tied to the current data source.
    ''' </summary>
    Public Sub InitialiseTeam(dsDefinition As FENSALIXDataSourceDataSet, KeepExistingTeamData As Boolean)
        FENSALIXCheck.CheckNotNothing(dsDefinition, NameOf(dsDefinition))
        m_dsDefinition = dsDefinition

        Dim dsRow As FENSALIX_DataSourceRow = dsDefinition.DataSourceRow

        Dim AzureADDataSourceRow As FENSALIX_AzureAD_DataSourceRow
        If Me.AzureAD_DataSource.Count = 0 Then
            AzureADDataSourceRow = Me.AzureAD_DataSource.NewRow()
            AzureADDataSourceRow.DataSourceID = dsRow.DataSourceID
            AzureADDataSourceRow.AzureObjectTypeID = AzureADObjectType.Teams

            AzureADDataSourceRow.TemplateName = "New Teams Template"

            Me.AzureAD_DataSource.AddRow(AzureADDataSourceRow)
        Else
            AzureADDataSourceRow = Me.AzureAD_DataSource.Item(0)
        End If
        ' Set again here so that an existing main row is re-pointed at the data source passed in.
        AzureADDataSourceRow.DataSourceID = dsRow.DataSourceID

        If Not KeepExistingTeamData Then
            AzureADDataSourceRow.DueDate = Nothing
            AzureADDataSourceRow.ExpiresOn = Nothing
            Me.ClearExistingTeamsData()
        End If


        ' Runs after any clearing, so the main row's own view is created or resynchronised even
        ' when everything else was wiped.
        Me.EnsureDataViewDataIsPresent()
    End Sub

    Protected Overridable Sub ClearExistingTeamsData()
        Me.Filter.Clear()

        Me.Objects.Clear()
        ' Keeps only the view the main row uses. For example, with views A (main), B and C, rows B
        ' and C are removed and A stays.
        Dim rows As FENSALIX_DataViewRow() = Me.View.Select("DataViewID <> '" & Me.AzureAD_DataSource(0).AzureADDataViewID.ToString() & "'")
        Me.View.RemoveRows(rows)
    End Sub

    ''' <summary>
    ''' Returns the cached definition when it matches the main row's DataSourceID; otherwise it
    ''' looks it up again and caches the result.
    ''' </summary>
    Public Function FindDataSourceDefinition() As FENSALIXDataSourceDataSet
        FENSALIXCheck.CheckCondition(Me.AzureAD_DataSource.Count > 0, "Must have 1 main row in a Teams dataset")

        With Me.AzureAD_DataSourceRow
            FENSALIXCheck.CheckCondition(Not .IsNull(Me.AzureAD_DataSource.DataSourceIDColumn.ColumnName), "Main row must have a DataSourceID set")
            If .DataSourceID IsNot Nothing Then
                If Me.m_dsDefinition Is Nothing OrElse Me.m_dsDefinition.DataSourceRow.DataSourceID <> Me.AzureAD_DataSourceRow.DataSourceID.Value Then
                    ' The metadata lookup runs in a scope created with the Suppress option and
                    ' completed right away, keeping it apart from any surrounding save
                    ' transaction.
                    Using Scope As New FENSALIXTransactionScope(FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo, DataAccess.TransactionScopeOption.Suppress)
                        Me.m_dsDefinition = FENSALIXMetaData.FindDataSource(Me.AzureAD_DataSourceRow.DataSourceID, Me.UserProps)
                        Scope.Complete()
                    End Using
                End If
            Else
                Me.m_dsDefinition = Nothing
            End If
        End With

        Return Me.m_dsDefinition
    End Function

    ''' <summary>
    ''' Gives an object row its own view when it has a data source but no view ID, and returns at
    ''' once. If both are already set, the view's DataSourceID is resynchronised with the object row
    ''' instead.
    ''' </summary>
    Public Sub EnsureObjectDataViewDataIsPresent(ByRef ObjectsRow As FENSALIX_AzureAD_DataSource_ObjectRow)
        If ObjectsRow.DataSourceID IsNot Nothing Then
            If ObjectsRow.AzureADDataViewID Is Nothing Then
                Dim Row As FENSALIX_DataViewRow = Me.View.NewRow()
                Row.DataSourceID = ObjectsRow.DataSourceID
                Row.DataViewID = Guid.NewGuid()
                Row.IsFixed = False
                Row.IsSavedView = False
                FENSALIX_DataViewDataTable.SetSystemDataViewName(Row, True)
                Me.View.AddRow(Row)
                ObjectsRow.AzureADDataViewID = Row.DataViewID
                Return
            End If
        End If

        'Make sure that DataView.DataSourceID is set (= make sure that it is not now different (may have changed when changing the offboarding datasource)
        If ObjectsRow.DataSourceID IsNot Nothing AndAlso ObjectsRow.AzureADDataViewID IsNot Nothing Then
            ' The view is looked up by ID; if no matching view row is loaded, nothing is changed.
            Dim Views() As FENSALIX_DataViewRow = Me.View.Select("DataViewID = '" & ObjectsRow.AzureADDataViewID.ToString & "'")
            If Views IsNot Nothing AndAlso Views.Length > 0 Then
                If Views(0).DataSourceID <> ObjectsRow.DataSourceID Then
                    Views(0).DataSourceID = ObjectsRow.DataSourceID
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns Nothing when the object row's data source cannot be found. Otherwise it returns a
    ''' new view dataset that carries only the filter part, populated from this dataset's filter
    ''' rows.
    ''' </summary>
    Public Function ExportObjectViewForDataSource(GenerateNewPKValues As Boolean, ObjectsRow As FENSALIX_AzureAD_DataSource_ObjectRow) As FENSALIXDataViewDataSet
        Dim ViewDS As FENSALIXDataViewDataSet = Nothing

        Dim dsDefinition As FENSALIXDataSourceDataSet = FENSALIXMetaData.FindDataSource(ObjectsRow.DataSourceID.GetValueOrDefault(), Me.UserProps)
        If dsDefinition Is Nothing Then
            ViewDS = Nothing
        Else
            ViewDS = FENSALIXDataViewDataSet.CreateDataView(dsDefinition) ' since this is not a user created view it has no user props
            Dim MainRow As FENSALIX_DataViewRow = ViewDS.GetMainDataViewRow()
            With MainRow
                ' The object's view ID is copied onto the new main view row before filters are
                ' selected, because the selection below uses that row and would otherwise match
                ' the freshly generated ID.
                If ObjectsRow.AzureADDataViewID IsNot Nothing Then
                    .DataViewID = ObjectsRow.AzureADDataViewID
                End If
                .IncludesColumns = False
                .IncludesCriteria = False
                .IncludesFilter = True
                .IncludesSortOrder = False
                .IncludesConditionalFormatting = False

                .IsSavedView = False
                .IsFixed = False
                FENSALIX_DataViewDataTable.SetSystemDataViewName(MainRow, True)
            End With

            ViewDS.Filters.ImportFilterRows(Me.Filter.SelectOrdered(ViewDS.GetMainDataViewRow()), False, GenerateNewPKValues)
            ' Accepting changes leaves the exported dataset with no pending edits, so its rows
            ' read as unchanged to whoever uses it next.
            ViewDS.AcceptChanges()
        End If

        Return ViewDS
    End Function

    ''' <summary>
    ''' The incoming view must pass its own checks and belong to the same data source as the object
    ''' row. The object's existing filters are then deleted, the new ones imported, and the object
    ''' is pointed at the imported view's ID.
    ''' </summary>
    Public Sub ImportObjectViewForDataSource(ViewDefinition As FENSALIXDataViewDataSet, GenerateNewPKValues As Boolean, ByRef ObjectsRow As FENSALIX_AzureAD_DataSource_ObjectRow)
        FENSALIXCheck.CheckNotNothing(ViewDefinition, NameOf(ViewDefinition))
        ViewDefinition.RunChecks()
        FENSALIXCheck.CheckEquals(ObjectsRow.DataSourceID.GetValueOrDefault(), ViewDefinition.GetMainDataViewRow.DataSourceID.GetValueOrDefault(), NameOf(ViewDefinition) & "." & NameOf(ViewDefinition.GetMainDataViewRow.DataSourceID))
        ' Uses the object's current view ID, so the old filters are removed before that ID is
        ' replaced.
        Me.RemoveObjectViewForDatasource(ObjectsRow.AzureADDataViewID)
        Me.Filter.ImportFilterRows(ViewDefinition.Filters.SelectOrdered(ViewDefinition.GetMainDataViewRow()), False, GenerateNewPKValues)
        ObjectsRow.AzureADDataViewID = ViewDefinition.GetMainDataViewRow.DataViewID
    End Sub

    ''' <summary>
    ''' A null view ID becomes the default Guid, so filter rows are only removed for a view ID that
    ''' is actually matched.
    ''' </summary>
    Public Sub RemoveObjectViewForDatasource(AzureADDataViewID As Guid?)
        Dim rows As FENSALIX_DataView_FilterExpressionRow() = Me.Filter.SelectOrdered(AzureADDataViewID.GetValueOrDefault())
        Me.Filter.DeleteRows(rows)
    End Sub

    ''' <summary>
    ''' The main-row counterpart of EnsureObjectDataViewDataIsPresent. A new view is created only
    ''' when a main row with a DataSourceID exists and has no view yet.
    ''' </summary>
    Public Sub EnsureDataViewDataIsPresent()
        If Me.AzureAD_DataSource.Count > 0 AndAlso Not Me.AzureAD_DataSourceRow.IsNull(Me.AzureAD_DataSource.DataSourceIDColumn) Then
            If Me.AzureAD_DataSourceRow.AzureADDataViewID Is Nothing Then
                Dim Row As FENSALIX_DataViewRow = Me.View.NewRow()
                Row.DataSourceID = Me.AzureAD_DataSourceRow.DataSourceID
                Row.DataViewID = Guid.NewGuid()
                Row.IsFixed = False
                Row.IsSavedView = False
                FENSALIX_DataViewDataTable.SetSystemDataViewName(Row, True)
                Me.View.AddRow(Row)
                Me.AzureAD_DataSourceRow.AzureADDataViewID = Row.DataViewID
                Return
            End If
        End If

        'Make sure that DataView.DataSourceID is set (= make sure that it is not now different (may have changed when changing the offboarding datasource)
        If Me.AzureAD_DataSourceRow.DataSourceID IsNot Nothing AndAlso Me.AzureAD_DataSourceRow.AzureADDataViewID IsNot Nothing Then
            ' The surrounding check reads the main row directly, so this part needs a main row
            ' even when the first branch was skipped.
            Dim Views() As FENSALIX_DataViewRow = Me.View.Select("DataViewID = '" & Me.AzureAD_DataSourceRow.AzureADDataViewID.ToString & "'")
            If Views IsNot Nothing AndAlso Views.Length > 0 Then
                If Views(0).DataSourceID <> Me.AzureAD_DataSourceRow.DataSourceID Then
                    Views(0).DataSourceID = Me.AzureAD_DataSourceRow.DataSourceID
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same steps as ImportObjectViewForDataSource, applied to the main row and the main row's view
    ''' instead of an object row.
    ''' </summary>
    Public Sub ImportViewForDataSource(ViewDefinition As FENSALIXDataViewDataSet, GenerateNewPKValues As Boolean)
        FENSALIXCheck.CheckNotNothing(ViewDefinition, NameOf(ViewDefinition))
        ViewDefinition.RunChecks()
        FENSALIXCheck.CheckEquals(Me.AzureAD_DataSourceRow.DataSourceID.GetValueOrDefault(), ViewDefinition.GetMainDataViewRow.DataSourceID.GetValueOrDefault(), NameOf(ViewDefinition) & "." & NameOf(ViewDefinition.GetMainDataViewRow.DataSourceID))
        Me.RemoveViewForDatasource()
        Me.Filter.ImportFilterRows(ViewDefinition.Filters.SelectOrdered(ViewDefinition.GetMainDataViewRow()), False, GenerateNewPKValues)
        Me.AzureAD_DataSourceRow.AzureADDataViewID = ViewDefinition.GetMainDataViewRow.DataViewID
    End Sub

    ''' <summary>
    ''' Same steps as ExportObjectViewForDataSource, using the main row's data source and view ID;
    ''' it returns Nothing when the data source is not found.
    ''' </summary>
    Public Function ExportViewForDataSource(GenerateNewPKValues As Boolean) As FENSALIXDataViewDataSet
        Dim ViewDS As FENSALIXDataViewDataSet = Nothing

        Dim dsDefinition As FENSALIXDataSourceDataSet = FENSALIXMetaData.FindDataSource(Me.AzureAD_DataSourceRow.DataSourceID.GetValueOrDefault(), Me.UserProps)
        If dsDefinition Is Nothing Then
            ViewDS = Nothing
        Else
            ViewDS = FENSALIXDataViewDataSet.CreateDataView(dsDefinition) ' since this is not a user created view it has no user props
            Dim MainRow As FENSALIX_DataViewRow = ViewDS.GetMainDataViewRow()
            With MainRow
                If Me.AzureAD_DataSourceRow.AzureADDataViewID IsNot Nothing Then
                    .DataViewID = Me.AzureAD_DataSourceRow.AzureADDataViewID
                End If
                .IncludesColumns = False
                .IncludesCriteria = False
                .IncludesFilter = True
                .IncludesSortOrder = False
                .IncludesConditionalFormatting = False

                .IsSavedView = False
                .IsFixed = False
                FENSALIX_DataViewDataTable.SetSystemDataViewName(MainRow, True)
            End With

            ViewDS.Filters.ImportFilterRows(Me.Filter.SelectOrdered(ViewDS.GetMainDataViewRow()), False, GenerateNewPKValues)
            ViewDS.AcceptChanges()
        End If

        Return ViewDS
    End Function

    ''' <summary>
    ''' Deletes the filter rows belonging to the main row's current view; the view row itself is
    ''' left in place.
    ''' </summary>
    Public Sub RemoveViewForDatasource()
        Dim rows As FENSALIX_DataView_FilterExpressionRow() = Me.Filter.SelectOrdered(Me.AzureAD_DataSourceRow.AzureADDataViewID.GetValueOrDefault())
        Me.Filter.DeleteRows(rows)
    End Sub

    ''' <summary>
    ''' Each row's view ID is read and its filters and view row are removed before the object rows
    ''' are deleted; rows without a view are deleted directly.
    ''' </summary>
    Public Sub DeleteObjectRows(rows As FENSALIX_AzureAD_DataSource_ObjectRow())
        For Each row In rows
            If row.AzureADDataViewID IsNot Nothing Then
                Me.RemoveFilters(row.AzureADDataViewID.GetValueOrDefault())
            End If
        Next

        Me.Objects.DeleteRows(rows)

    End Sub

    ''' <summary>
    ''' Removes both the filter rows and the view row for the given view ID. Filters are handled
    ''' first, since they are children of the view in the relation set up in InitClass.
    ''' </summary>
    Public Sub RemoveFilters(DataViewID As Guid)
        'Remove filter/view set in Teams Template
        Dim rows As FENSALIX_DataView_FilterExpressionRow() = Me.Filter.SelectOrdered(DataViewID)
        Me.Filter.RemoveRows(rows)
        Dim ViewRows As FENSALIX_DataViewRow() = Me.View.Select("DataViewID = '" & DataViewID.ToString & "'")
        Me.View.RemoveRows(ViewRows)
    End Sub


#End Region


End Class
