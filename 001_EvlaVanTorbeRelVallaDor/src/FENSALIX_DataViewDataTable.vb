Imports System.Text
Public Class FENSALIX_DataViewDataTable

    Inherits baseFENSALIX_DataViewDataTable

    '--------------------------------------------------------------
    ' NOTES FOR DEVELOPER
    '--------------------------------------------------------------
    ' You can extend this class to add your own properties and methods.
    ' All changes will be preserved when you regenerate

#Region "DataTable Creation"

    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' ----------------------------------------------------
    ''' <summary>
    ''' Ovrerload to avoid recursive loop with TypeMembers 
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------
    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
        MyBase.New()
    End Sub

    Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub

#End Region

    Private _AddSystemViewToList As Boolean = False

    Public Property AddSystemViewToList() As Boolean
        Get
            Return Me._AddSystemViewToList
        End Get
        Set(ByVal value As Boolean)
            Me._AddSystemViewToList = value
        End Set
    End Property

    Private _AddCustomViewToList As Boolean = False

    Public Property AddCustomViewToList() As Boolean
        Get
            Return Me._AddCustomViewToList
        End Get
        Set(ByVal value As Boolean)
            Me._AddCustomViewToList = value
        End Set
    End Property

    Private _AddCustomViewToListViewName As String
    Public Property AddCustomViewToListViewName() As String
        Get
            Return Me._AddCustomViewToListViewName
        End Get
        Set(ByVal value As String)
            Me._AddCustomViewToListViewName = value
        End Set
    End Property

    Private _AddDefaultViewDescriptionToDataViewName As Boolean = False
    Public Property AddDefaultViewDescriptionToDataViewName() As Boolean
        Get
            Return Me._AddDefaultViewDescriptionToDataViewName
        End Get
        Set(ByVal value As Boolean)
            Me._AddDefaultViewDescriptionToDataViewName = value
        End Set
    End Property

    ''' <summary>
    ''' These flags are plain fields, not part of the table schema, so each is copied by hand. A new
    ''' flag needs a line here, or clones lose it.
    ''' </summary>
    Public Overrides Function Clone() As System.Data.DataTable
        Dim lTable As FENSALIX_DataViewDataTable = CType(MyBase.Clone(), FENSALIX_DataViewDataTable)

        lTable.AddSystemViewToList = Me.AddSystemViewToList
        lTable.AddDefaultViewDescriptionToDataViewName = Me.AddDefaultViewDescriptionToDataViewName
        lTable.AddCustomViewToList = Me.AddCustomViewToList
        lTable.AddCustomViewToListViewName = Me.AddCustomViewToListViewName
        Return lTable
    End Function

#Region " Rules "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Perform custom validation for the entire component 
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Public Overrides Sub CustomValidateRow(ByVal Row As FENSALIX_DataViewRow)

        ' Only validate the row if it is actually populated (ie. ignore Custom Interface View)
        If Len(Row.DataViewName) > 0 Then
            ' Only validate the row for 'True' Views (ie. ignore: _FENSALIX_System View, Data Source View (only Includes Columns) and Custom Interface Views)
            If Row.IsSavedView Then
                FENSALIXDataViewValidationLibrary.ValidateMainRow(Row)
            End If
        End If

    End Sub

    ''' <summary>
    ''' override to set default values
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub CustomDefaultValues(ByVal Row As FENSALIX_DataViewRow)
        FENSALIXCheck.CheckNotNothing(Row, "Row")

        ' populate all the true boolean flags (so they are populated for both user views on read only and users own views):

        Row.IncludesColumns = True
        Row.IncludesCriteria = True
        Row.IncludesFilter = True
        Row.IncludesSortOrder = True
        Row.IncludesConditionalFormatting = True
        Row.IsFixed = False ' Only set the default (False), so that it can be Assigned in a CustomDefaults or elsewhere and be maintained, otherwise it gets reset (e.g. in GetSystemGroupViews)
        Row.IsSavedView = False
        Row.IsVisible = True
        Row.FrozenColumns = 0
        Row.ShouldSizeColumnstoFitGrid = True
        Row.ShouldTurnOffSystemFormatting = False
        ' A null ViewContext makes the view match every context in AddFiltersForUser.
        Row.ViewContext = Nothing

        'Defuault values for new columns - to set those that exist, to hide those that don't
        Row.IsAvailableInViewPicker = True
        Row.ShouldHideGroupedColumns = True

        ' Set these values for cases when a View is downloaded into a new database
        Row.IsFilterFixed = False
        Row.IsMyDefaultView = False
        Row.IsSharedDefaultView = False

    End Sub

    ''' <summary>
    ''' Created to handle ViewContext
    ''' </summary>
    ''' <param name="Column"></param>
    ''' <param name="Row"></param>
    ''' <param name="ViewFromGrid"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function CreateLookup(ByVal Column As FENSALIXDataColumn, ByVal Row As FENSALIX_DataViewRow, ByVal ViewFromGrid As FENSALIXDataViewDataSet, ByVal LookupDatabaseLogicalName As String) As FENSALIXLookup

        ' The base lookup is kept for other columns. For ViewContext it is replaced, and for
        ' FieldLayoutID it is only filtered.
        Dim lResult As FENSALIXLookup = MyBase.CreateLookup(Column, Row, ViewFromGrid, LookupDatabaseLogicalName)

        Select Case Column
            Case Me.ViewContextColumn

                ' This is a FENSALIXLookup, as the method calling this function (sCacheAndSetLookupProperty) accepts only that 
                Dim lScreenDataTable As FENSALIX_ScreenDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_ScreenDataTable)(Me)
                Dim lView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(lScreenDataTable)

                Dim lDataSourceID As Guid? = FENSALIXDataSetLibrary.GetValueFromRowOrView(Of Guid?)(Me.DataSourceIDColumn.ColumnName, Row, ViewFromGrid)
                ' Without a data source the screen list is loaded unfiltered, and no extra screens
                ' are added.
                If lDataSourceID.HasValue Then lView.Filters.SetColumnFilter(lScreenDataTable.MainDataSourceIDColumn, lDataSourceID)
                lScreenDataTable.Clear()
                lScreenDataTable.Load(lView)
                lScreenDataTable.AllowReloadData = False

                If lDataSourceID.HasValue Then

                    TableAdapter.AddExtraScreensForView(lScreenDataTable, lDataSourceID)

                    ' Separate creation of ViewContext and checking that it really exists, since ViewContext is redefined after Assignment of lView.
                    Dim lViewContext As String = ""
                    ' Row can be Nothing here. Then lViewContext stays empty and no screen row is
                    ' added.
                    If Not Row Is Nothing Then lViewContext = Row.ViewContext
                    ' The row's current ViewContext is added as a screen when the loaded list
                    ' lacks it, so the lookup can still show the stored value.
                    If lDataSourceID.HasValue AndAlso Len(lViewContext) > 0 AndAlso
                        lScreenDataTable.Select().Where(Function(r) r.ScreenName = lViewContext).FirstOrDefault() Is Nothing Then
                        ' This is a little tricky, but the Data Source ID as the third parameter is done purposely to NOT change the Data Source DB ID below.
                        ' The third Parameter Sets the secondary DB ID this screen may point to, but we are ONLY adding screens that are either for the proper or
                        ' NO main datasourceid
                        lScreenDataTable.AddRow(lViewContext, lDataSourceID)
                    End If
                End If

                lResult = New FENSALIXLookup(lScreenDataTable, lView, lScreenDataTable.ScreenNameColumn)

            Case Me.FieldLayoutIDColumn
                Dim lFieldLayoutTable As FENSALIX_FieldLayoutDataTable = TryCast(lResult.DataTable, FENSALIX_FieldLayoutDataTable)
                If Not lFieldLayoutTable Is Nothing Then
                    Dim lDataSourceID As Guid? = FENSALIXDataSetLibrary.GetValueFromRowOrView(Of Guid?)(Me.DataSourceIDColumn.ColumnName, Row, ViewFromGrid)
                    ' SetOrRemove means that with no data source the filter is removed and all
                    ' field layouts are offered.
                    lResult.DataView.Filters.SetOrRemoveColumnFilter(lFieldLayoutTable.DataSourceIDColumn, lDataSourceID)
                End If

        End Select

        Return lResult

    End Function

    Public Overrides Function AllowAddingAsSearchColumn(ByVal ccccol As FENSALIXDataColumn) As Boolean
        Return ccccol Is Me.DataViewNameColumn
    End Function

    ''' <summary>
    ''' To build the SearchForm and to find the Columns to be usd in Searches 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function GetSearchColumns() As FENSALIXDataColumn()
        ' The base list is not used. Searches always use only DataViewNameColumn, matching
        ' AllowAddingAsSearchColumn.
        MyBase.GetSearchColumns()
        Dim lArray() As FENSALIXDataColumn = {Me.DataViewNameColumn}
        Return lArray
    End Function

    ''' <summary>
    ''' Make sure Replace Option is shown per row on screen
    ''' </summary>
    ''' <param name="View"></param>
    ''' <remarks></remarks>
    Public Overrides Sub AddColumnsForLoadingRowToEdit(ByVal View As FENSALIXDataViewDataSet)
        MyBase.AddColumnsForLoadingRowToEdit(View)

        'Fix - to ensure these columns are loaded, in case this View was used elsewhere with fewer columns
        View.Columns.EnsureColumnsAreSelected(False, False, IsMyDefaultViewColumn, IsSharedDefaultViewColumn, Me.ReplaceOptionColumn)

    End Sub

    ''' <summary>
    ''' Set SystemDataView Name
    ''' </summary>
    ''' <param name="DataViewRow"></param>
    ''' <param name="OverwriteViewName"></param>
    ''' <remarks></remarks>
    Public Shared Sub SetSystemDataViewName(ByVal DataViewRow As FENSALIX_DataViewRow, ByVal OverwriteViewName As Boolean)

        ' Only an empty name, a name already starting with "DataView:" (any case), or
        ' OverwriteViewName leads to a rename. The new name is "DataView:" followed by DataViewID
        ' in its default text form.
        Dim lOldViewName As String = "DataView:"

        If OverwriteViewName OrElse Len(DataViewRow.DataViewName) = 0 OrElse
            (DataViewRow.DataViewName.StartsWith(lOldViewName, StringComparison.OrdinalIgnoreCase)) Then

            Dim lDataViewName As String = lOldViewName & DataViewRow.DataViewID.ToString
            ' Skipping an equal value avoids raising column change events for a name that did not
            ' change.
            If Not String.Equals(DataViewRow.DataViewName, lDataViewName) Then
                DataViewRow.DataViewName = lDataViewName
            End If
        End If
    End Sub

    ''' <summary>
    ''' For data viewer descriptions. Note that it is not possible to have two main views per db & screen & user.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Property MainDataViewID() As Guid?

    ''' Always use this function as a property
    Public Function GetMainDataViewRow() As FENSALIX_DataViewRow

        ' With exactly one row, that row is the main row and its ID is stored. With several rows,
        ' a stored ID is used if it is still in the table. Otherwise a guess is made, and the
        ' guess is never stored.
        Dim lCount As Integer = Me.Count
        Dim lReturnValue As FENSALIX_DataViewRow = Nothing
        If lCount = 1 Then
            lReturnValue = Me(0)
            If Not MainDataViewID.HasValue Then
                MainDataViewID = lReturnValue.DataViewID
            End If
        ElseIf MainDataViewID.HasValue Then
            lReturnValue = Me.FindByDataViewID(Me.MainDataViewID.Value)
            If lReturnValue Is Nothing Then
                lReturnValue = FindMostLikelyMainDataViewRow()
            End If
        Else
            lReturnValue = Me.FindMostLikelyMainDataViewRow()
        End If
        Return lReturnValue
    End Function

    Private Function FindMostLikelyMainDataViewRow() As FENSALIX_DataViewRow

        Dim lArray() As FENSALIX_DataViewRow = Me.Select()

        ' The only row not named "Linked Data View ..." (case-insensitive) is chosen. If zero or
        ' several rows qualify, the first row that is not a ConditionalFormattingFilter view is
        ' taken from all rows, linked ones included.
        Dim lSubset As IEnumerable(Of FENSALIX_DataViewRow) = lArray.Where(Function(r) Not r.DataViewName.StartsWith("Linked Data View ", StringComparison.OrdinalIgnoreCase))
        Dim lReturnValue As FENSALIX_DataViewRow

        If lSubset.Count = 1 Then
            lReturnValue = lSubset(0)
        Else
            Dim lArray2() As FENSALIX_DataViewRow = Me.Select()
            lSubset = lArray2.Where(Function(r) r.ViewType Is Nothing OrElse r.ViewType <> ViewType.ConditionalFormattingFilter.ToString())
            lReturnValue = lSubset(0)
        End If

        Return lReturnValue
    End Function

    ''' <summary>
    ''' This keeps MainDataViewID following its row when that row's DataViewID changes. It acts only
    ''' when MainDataViewID is set and the DataViewID column changed. The old ID comes from the
    ''' Original version when one exists, otherwise from the Current version.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
        If MainDataViewID.HasValue AndAlso e.Column Is Me.DataViewIDColumn Then
            Dim lViewRow As FENSALIX_DataViewRow = CType(e.Row, FENSALIX_DataViewRow)
            Dim lOldID As Guid? = Nothing
            If lViewRow.HasVersion(DataRowVersion.Original) Then
                lOldID = FENSALIXDataTypeConverter.Convert(Of Guid?)(lViewRow(Me.DataViewIDColumn, DataRowVersion.Original))
            ElseIf lViewRow.HasVersion(DataRowVersion.Current) Then
                lOldID = FENSALIXDataTypeConverter.Convert(Of Guid?)(lViewRow(Me.DataViewIDColumn, DataRowVersion.Current))
            End If
            If lOldID.HasValue AndAlso Me.MainDataViewID = lOldID.Value Then
                Me.MainDataViewID = FENSALIXDataTypeConverter.Convert(Of Guid?)(e.ProposedValue)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Queries this column if at row ViewRow, to use for child if the row exists.  Otherwise , use ID for "All/in Column, or the '<NoneSelected> approach"
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Function GetDataViewIDForChildRow(ByVal PreviousDataViewID As Guid?) As Guid?
        ' An empty or unknown previous ID falls back to the main row. A known ID is returned as it
        ' is.
        If Not PreviousDataViewID.HasValue Then
            Return GetMainDataViewRow.DataViewID
        End If
        Dim lViewRow As FENSALIX_DataViewRow = Me.FindByDataViewID(PreviousDataViewID.Value)
        If Not lViewRow Is Nothing Then
            Return lViewRow.DataViewID
        End If
        Return GetMainDataViewRow.DataViewID
    End Function

    ''' <summary>
    ''' get the Data View For Data View Dropdown
    ''' </summary>
    ''' <param name="DataSourceID"></param>
    ''' <param name="ReportID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CreateDataViewForViewList(ByVal DataSourceID As Guid?, ByVal ReportID As Guid?, ByVal ViewContextNamesCSV As String) As FENSALIXDataViewDataSet
        ' The trailing True, True, True are IncludeUserViews, IncludeSharedViews and
        ' FilterOnIsAvailableInViewPicker. All columns stay hidden.
        Return CreateDataViewForViewList(DataSourceID, ReportID, ViewContextNamesCSV, False, False, False, False, False, False, False, False, True, True, True)
    End Function

    ''' <summary>
    ''' Implements filter security so that only groupview and current user views are selected. Then applies UI permissioning
    ''' </summary>
    ''' <param name="DataSourceID">the id of the main Data View's Data Source</param>
    ''' <param name="ReportID"></param>
    ''' <param name="ViewContextNamesCSV"></param>
    ''' <param name="IncludeUserViews">Include User Views (filtered by the user's SystemUserID)</param>
    ''' <param name="IncludeSharedViews">Include Shared Views (filtered by SystemUserID)</param>
    ''' <returns>The data view dataset which is part of this table</returns>
    ''' <remarks>
    ''' This is now used in both CustomiseDataViewDropdown in DataViewComponent and SavedViewOverview
    ''' PLEASE TEST if you decide to introduce new columns for the set columns below!
    ''' </remarks>
    Public Function CreateDataViewForViewList(ByVal DataSourceID As Guid?, ByVal ReportID As Guid?, ByVal ViewContextNamesCSV As String,
                                              ByVal MakeColumnsVisible As Boolean,
                                              ByVal AllowToUseDefaultView As Boolean, ByVal AllowColumnSelection As Boolean, ByVal AllowFiltering As Boolean,
                                              ByVal AllowCriteria As Boolean, ByVal AllowSorting As Boolean, ByVal AllowConditionalFormatting As Boolean, ByVal AllowViewContext As Boolean,
                                              ByVal IncludeUserViews As Boolean, ByVal IncludeSharedViews As Boolean, ByVal FilterOnIsAvailableInViewPicker As Boolean) As FENSALIXDataViewDataSet

        ' DataSourceID is required; AddFiltersForUser reads DataSourceID.Value.
        FENSALIXCheck.CheckCondition(DataSourceID.HasValue,
            "DataSourceID should have a value")

        Dim lDataViewViewDataSet As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(Me)

        With Me

            'Add specific columns only 
            lDataViewViewDataSet.Columns.EnsureColumnsAreSelected(False, False,
                .DataSourceIDColumn, .DataViewIDColumn, .IsFixedColumn, .IsSharedViewColumn, .IsSavedViewColumn, .IsVisibleColumn,
                .ReportIDColumn, .UserNameColumn, .SystemUserIDColumn, .ViewPermissionNameColumn)

            lDataViewViewDataSet.Columns.EnsureColumnsAreSelected(False, False, .IncludesColumnsColumn, .IncludesFilterColumn, .IncludesCriteriaColumn, .IncludesSortOrderColumn, .IncludesConditionalFormattingColumn)

            ' These columns are visible only with MakeColumnsVisible. ViewContext and
            ' IsDefaultView also need their own Allow flag.
            lDataViewViewDataSet.Columns.EnsureColumnIsSelected(MakeColumnsVisible, False, .DataViewNameColumn).ColumnWidth = 300
            lDataViewViewDataSet.Columns.EnsureColumnIsSelected(MakeColumnsVisible, False, .IsAvailableInViewPickerColumn).ColumnWidth = 50
            lDataViewViewDataSet.Columns.EnsureColumnIsSelected(MakeColumnsVisible AndAlso AllowViewContext, False, .ViewContextColumn).ColumnWidth = 80
            lDataViewViewDataSet.Columns.EnsureColumnIsSelected(MakeColumnsVisible AndAlso AllowToUseDefaultView, False, .IsDefaultViewColumn).ColumnWidth = 50
            lDataViewViewDataSet.Columns.EnsureColumnIsSelected(MakeColumnsVisible, False, .ReplaceOptionColumn).ColumnWidth = 130

            AddFiltersForUser(lDataViewViewDataSet, DataSourceID, ReportID, ViewContextNamesCSV, IncludeUserViews, IncludeSharedViews, GetCurrentUserName, FilterOnIsAvailableInViewPicker, False, Nothing)

            'Sort by DataViewNameColumn
            lDataViewViewDataSet.SortOrders.SetColumnSortOrder(SortDirection.Ascending, .DataViewNameColumn)

        End With

        Return lDataViewViewDataSet

    End Function

    ''' <summary>
    ''' The array that will be cached (in case of shared views, for other users too)
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Sub AddFiltersForUser(v As FENSALIXDataViewDataSet, ByVal DataSourceID As Guid?, ByVal ReportID As Guid?, ByVal ViewContextNamesCSV As String, ByVal IncludeUserViews As Boolean, ByVal IncludeSharedViews As Boolean, ByVal UserNameToCheckFor As String, ByVal FilterOnIsAvailableInViewPicker As Boolean, Optional ByVal SkipFilterForReport As Boolean = False, Optional ByVal SystemUserIDToCheckFor As Guid? = Nothing)
        ' An explicit SystemUserIDToCheckFor wins over the look-up by name. UserNameToCheckFor is
        ' still what the shared-view permission check and the EXISTS subquery use, so both
        ' arguments must describe the same user.
        Dim lUserID As Guid? = If(SystemUserIDToCheckFor.HasValue, New Guid?(SystemUserIDToCheckFor.Value), FENSALIX_SystemUserDataTable.FindUserIDByUsername(UserNameToCheckFor, True, Me.UserProps))
        FENSALIXCheck.CheckCondition(lUserID.HasValue, "The user '{0}' does not exist", UserNameToCheckFor)
        With Me
            'Always filter on DataSourceID, IsSavedView and IsVisible:
            v.Filters.SetColumnFilter(.DataSourceIDColumn, DataSourceID.Value)
            v.Filters.SetColumnFilter(.IsSavedViewColumn, True)
            v.Filters.SetColumnFilter(.IsVisibleColumn, True)
            v.Filters.SetColumnFilter(.DataViewNameColumn, Nothing, FilterOperator.OperatorNotIsBlank)

            'Only get Views with IsAvailableInViewPicker = True, if specified
            If FilterOnIsAvailableInViewPicker Then
                v.Filters.SetColumnFilter(.IsAvailableInViewPickerColumn, True)
            End If

            ' When context names are given, rows match one of them or have no ViewContext at all.
            ' An empty or Nothing list adds no context filter.
            If Len(ViewContextNamesCSV) > 0 Then
                v.Filters.StartBracketBlock()
                v.Filters.AddRow(LogicAndOr.And, .ViewContextColumn, FilterOperator.OperatorInList, ViewContextNamesCSV, False)
                v.Filters.AddRow(LogicAndOr.Or, .ViewContextColumn, FilterOperator.OperatorIsBlank, Nothing, False)
                v.Filters.EndBracketBlock()
            End If

            'Filter on IncludeSharedViews and IncludeUserViews:
            v.Filters.StartBracketBlock()
            ' The block built here takes this shape when both flags are set: (IsFixed = True AND
            ' (SystemUserID = system user, plus the permission tests below)) OR SystemUserID =
            ' user. With only user views it becomes AND SystemUserID = user. With neither flag the
            ' bracket is left empty.
            If IncludeSharedViews Then
                v.Filters.StartBracketBlock()
                v.Filters.AddRow(LogicAndOr.And, .IsFixedColumn, FilterOperator.OperatorEquals, True, False)
                'Unless they specifically have these permissions:
                v.Filters.StartBracketBlock()
                v.Filters.AddRow(LogicAndOr.Or, .SystemUserIDColumn, FilterOperator.OperatorEquals, FENSALIX_SystemUserDataTable.SystemUserID, False)  'Filters on the _FENSALIX_System user ID
                ' With AllowAccessToAllSharedDataViews, the inner block holds only the system user
                ' test. Without it, the EXISTS test and the ViewPermissionName test are added to
                ' the block as well.
                If Not FENSALIXPermissionsLibrary.DoesUserHavePermission(UserNameToCheckFor, "AllowAccessToAllSharedDataViews", "Allow",
                        "Action", True, v.UserProps) Then
                    'However to avoid work with users who should always have access to shared views if they have shortcuts etc; only assert permissions if they don't have the above permission.
                    'Check permission IsAllowed = 1 for ObjectName = ViewPermissionName and ObjectType = 'SharedView'
                    Dim lUserName As String = DataAccess.CCCSQLLanguageFormatter.CreateLanguageFormatter(FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo).SanitiseSQLValueString(UserNameToCheckFor, False)
                    ' The subquery names [_CCC_DataView].[ViewPermissionName] directly, so
                    ' the outer query must use that table name. The user name goes through the
                    ' main system database's formatter before it is placed between the quotes.
                    Dim lExistsSQL As String = "EXISTS (SELECT * FROM [_FENSALIX_vPermissions] v " & vbCrLf &
                        "WHERE v.IsAllowed = 1 " &
                        "AND v.ObjectType='SharedView' " &
                        "AND v.ObjectName = [_CCC_DataView].[ViewPermissionName] " & vbCrLf &
                        "AND v.UserName = '" & lUserName & "' )"
                    v.Filters.AddSQLExpression(lExistsSQL)
                    v.Filters.SetColumnFilter(.ViewPermissionNameColumn, Nothing, FilterOperator.OperatorNotIsBlank) 'Prevents grabbing blank ViewPermissionNames, begins with '_'
                End If
                v.Filters.EndBracketBlock()
                v.Filters.EndBracketBlock()
            End If

            'Same condition as with IncludeSharedViews
            If IncludeUserViews Then
                ' This always reduces to IncludeSharedViews. An Or joins the user's own views to
                ' the shared block; an And is used when there are only own views.
                If IncludeSharedViews AndAlso IncludeUserViews Then
                    v.Filters.AddRow(LogicAndOr.Or, .SystemUserIDColumn, FilterOperator.OperatorEquals, lUserID.Value, False)
                Else 'Users can only see Views that have their specific User entered
                    v.Filters.AddRow(LogicAndOr.And, .SystemUserIDColumn, FilterOperator.OperatorEquals, lUserID.Value, False)
                End If
            End If

            v.Filters.EndBracketBlock()

            'Filter on ReportID (explicitly) or add (Is NULL condition implicitly) 
            If Not SkipFilterForReport Then
                ' With no report, only rows whose ReportID is null pass, so report views stay out
                ' of data source lists. SkipFilterForReport drops both cases.
                If ReportID.HasValue Then
                    v.Filters.SetColumnFilter(.ReportIDColumn, ReportID.Value)
                Else
                    v.Filters.SetColumnFilter(.ReportIDColumn, Nothing, FilterOperator.OperatorIsBlank)
                End If
            End If

        End With
    End Sub

    ''' <summary>
    ''' This is combined with the shared block, which needs IsFixed = True. With IsFixed = False
    ''' only the user's own views remain.
    ''' </summary>
    Public Function CreateDataViewForSavedViewList(ByVal DataSourceID As Guid?, ByVal ReportID As Guid?) As FENSALIXDataViewDataSet
        Dim lDataViewViewDataSet As FENSALIXDataViewDataSet = CreateDataViewForViewList(DataSourceID, ReportID)
        lDataViewViewDataSet.Filters.SetColumnFilter(Me.IsFixedColumn, False)
        Return lDataViewViewDataSet
    End Function

    Public Function CreateDataViewForViewList(ByVal DataSourceID As Guid?, ByVal ReportID As Guid?) As FENSALIXDataViewDataSet
        ' A Nothing context list means no ViewContext filter.
        Return CreateDataViewForViewList(DataSourceID, ReportID, Nothing)
    End Function

    ''' <summary>
    ''' get the Data View For Data View Dropdown
    ''' </summary>
    ''' <param name="DataSourceID"></param>
    ''' <param name="ReportID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CreateDataViewForViewListFixed(ByVal DataSourceID As Guid?, ByVal ReportID As Guid?) As FENSALIXDataViewDataSet
        Return CreateDataViewForViewListFixed(DataSourceID, ReportID, False, False, False, False, False, False, False, False)
    End Function


    ''' <summary>
    ''' Implements filter security so that only groupview and current user views are selected. Then applies UI permissioning
    ''' </summary>
    ''' <param name="DataSourceID">the id of the main Data View's Data Source</param>
    ''' <param name="ReportID"></param>
    ''' <returns>The data view dataset which is part of this table</returns>
    ''' <remarks>
    ''' This is now used in both CustomiseDataViewDropdown in DataViewComponent and SavedViewOverview
    ''' PLEASE TEST if you decide to introduce new columns for the set columns below!
    ''' </remarks>
    Public Function CreateDataViewForViewListFixed(ByVal DataSourceID As Guid?, ByVal ReportID As Guid?,
                ByVal MakeColumnsVisible As Boolean,
                ByVal AllowToUseDefaultView As Boolean, ByVal AllowColumnSelection As Boolean, ByVal AllowFiltering As Boolean,
                ByVal AllowCriteria As Boolean, ByVal AllowSorting As Boolean, ByVal AllowConditionalFormatting As Boolean, ByVal AllowViewContext As Boolean) As FENSALIXDataViewDataSet

        ' IncludeUserViews is False here, so only shared views pass, and then only fixed ones.
        Dim lDataViewViewDataSet As FENSALIXDataViewDataSet = CreateDataViewForViewList(DataSourceID, ReportID, Nothing, MakeColumnsVisible, AllowToUseDefaultView, AllowColumnSelection,
            AllowFiltering, AllowCriteria, AllowSorting, AllowConditionalFormatting, AllowViewContext, False, True, True)

        lDataViewViewDataSet.Filters.SetColumnFilter(Me.IsFixedColumn, True)
        Return lDataViewViewDataSet

    End Function

    ''' <summary>
    ''' overloaded to improve summary of _FENSALIX_DataView changes
    ''' </summary>
    ''' <param name="AddedRows"></param>
    ''' <param name="ModifiedRows"></param>
    ''' <param name="DeletedRows"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>      
    Public Overrides Function GetSummaryForDataTableChanges(ByVal AddedRows As Integer, ByVal ModifiedRows As Integer, ByVal DeletedRows As Integer) As String
        Dim lSummary As New StringBuilder
        ' This is an exact type test. A class derived from FENSALIXConfiguredTaskDataSet goes to
        ' the report branch instead.
        If Me.DataSet.GetType Is GetType(FENSALIXConfiguredTaskDataSet) Then
            Dim lDataSet = TryCast(Me.DataSet, FENSALIXConfiguredTaskDataSet)
            If Not lDataSet Is Nothing Then
                'Only Data Source View 
                If lDataSet.ViewForDatasourceHasChanged Then lSummary.AppendLine(" - Data Source Filter: Modified")
            Else
                lSummary.Append(MyBase.GetSummaryForDataTableChanges(AddedRows, ModifiedRows, DeletedRows))
            End If

        Else
            'Only Report View (usually just 1 row represents both the View and Report) 
            Dim lDataSet = TryCast(Me.DataSet, FENSALIXReportDataSet)
            If Not lDataSet Is Nothing Then
                'Only Report View 
                If lDataSet.ViewForReportHasChanged Then lSummary.AppendLine($" - Report Filter/Sort{IIf(lDataSet.ReportRow.IsMessage.GetValueOrDefault, "", "/Format")}: Modified")
                If lDataSet.ViewForReportDatasourceHasChanged Then lSummary.AppendLine(" - Data Source Filter: Modified")
            Else
                lSummary.Append(MyBase.GetSummaryForDataTableChanges(AddedRows, ModifiedRows, DeletedRows))
            End If
        End If
        Return lSummary.ToString
    End Function

    ''' <summary>
    ''' The sequence is evaluated lazily and is empty when no row has this ID.
    ''' </summary>
    Public Overloads Function [Select](ByVal DataViewID As Guid) As IEnumerable(Of FENSALIX_DataViewRow)
        Return Me.Where(Function(viewRow) viewRow.DataViewID = DataViewID)
    End Function

    ''' <summary>
    ''' Create the _FENSALIX_System DataView row per Data Source and Screen
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    Public Function EnsureSystemViewRowExists(ByVal DataSourceID As Guid?, ByVal ReportID As Guid?) As FENSALIX_DataViewRow

        ' The row is created only once per table. An existing system row is returned unchanged,
        ' even when DataSourceID or ReportID differ from the ones passed.
        Dim lSystemDataViewRow As FENSALIX_DataViewRow = Me.FindByDataViewID(FENSALIXDataViewDataSet.uidDEFAULTSYSTEM)
        If lSystemDataViewRow Is Nothing Then
            lSystemDataViewRow = Me.NewRow()
            lSystemDataViewRow.DataViewID = FENSALIXDataViewDataSet.uidDEFAULTSYSTEM
            lSystemDataViewRow.DataViewName = "[System View]"
            lSystemDataViewRow.UserName = "[System]"
            lSystemDataViewRow.SystemUserID = FENSALIX_SystemUserDataTable.SystemUserID
            If DataSourceID.HasValue Then
                lSystemDataViewRow.DataSourceID = DataSourceID
            Else
                lSystemDataViewRow.DataSourceID = FENSALIXDataViewDataSet.uidDEFAULTSYSTEM
            End If
            lSystemDataViewRow.ReportID = ReportID
            lSystemDataViewRow.ReplaceOption = "All"
            lSystemDataViewRow.DataViewInfo = "[System View] is the default view, built in to the system"
            lSystemDataViewRow.IncludesColumns = True
            lSystemDataViewRow.IncludesConditionalFormatting = True
            lSystemDataViewRow.IncludesFilter = True
            lSystemDataViewRow.IncludesSortOrder = True
            lSystemDataViewRow.IsFixed = True
            Me.AddRow(lSystemDataViewRow)
            ' AcceptChanges commits the whole table, not just this row. Any other unsaved edits
            ' here become Unchanged.
            Me.AcceptChanges()
        End If
        Return lSystemDataViewRow
    End Function

    Public Function EnsureCustomisedViewRowExists(ByVal DataSourceID As Guid?, ByVal ReportID As Guid?, ByVal ViewName As String, ByVal DataViewID As Guid?) As FENSALIX_DataViewRow

        ' There is at most one customised row, keyed by uidCUSTOM. Its name, info and linked view
        ' ID are rewritten on every call.
        Dim lCustomisedDataViewRow As FENSALIX_DataViewRow = Me.FindByDataViewID(FENSALIXDataViewDataSet.uidCUSTOM)
        If lCustomisedDataViewRow Is Nothing Then
            lCustomisedDataViewRow = Me.NewRow()
            lCustomisedDataViewRow.DataViewID = FENSALIXDataViewDataSet.uidCUSTOM
            lCustomisedDataViewRow.DataSourceID = DataSourceID
            lCustomisedDataViewRow.UserName = "[System]"
            lCustomisedDataViewRow.SystemUserID = FENSALIX_SystemUserDataTable.SystemUserID
            lCustomisedDataViewRow.ReportID = ReportID
            Me.AddRow(lCustomisedDataViewRow)
        End If

        ' Always reset these in case the name changes
        lCustomisedDataViewRow.DataViewName = FENSALIXStringLibrary.EnsureStringIsEnclosed(ViewName, "*", " (unsaved)")
        Dim lWholeViewName As String = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(ViewName, "*", " (unsaved)")
        lCustomisedDataViewRow.DataViewInfo = "User customised and unsaved version of the '" & lWholeViewName & "' view."

        lCustomisedDataViewRow.LinkedDataSourceDataViewID = DataViewID

        ' AcceptChanges keeps the row from being treated as a pending insert. It also commits
        ' every other pending change in the table.
        Me.AcceptChanges()

        Me.AddCustomViewToList = True
        Me.AddCustomViewToListViewName = ViewName

        ' ExtraRowsAddedAfterLoad goes 0→1, 1→2, 2→1. A second call after 1 gives 2, and any later
        ' call gives 1 again.
        If Me.ExtraRowsAddedAfterLoad = 1 Then
            Me.ExtraRowsAddedAfterLoad = 2
        Else
            Me.ExtraRowsAddedAfterLoad = 1
        End If
        Return lCustomisedDataViewRow

    End Function

    Public Sub EnsureCustomisedViewRowDoesNotExist()
        Dim lCustomisedDataViewRow As FENSALIX_DataViewRow = FindByDataViewID(FENSALIXDataViewDataSet.uidCUSTOM)
        If Not lCustomisedDataViewRow Is Nothing Then
            Me.RemoveRow(lCustomisedDataViewRow)
        End If

        Me.AcceptChanges()

        'Making sure that there won't be duplication and our View Name is incorrect!
        Me.AddCustomViewToList = False
        Me.AddCustomViewToListViewName = Nothing
    End Sub

    ''' <summary>
    ''' Check if the current user has permission to add shared Data Views
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function DoesUserHavePermissionForSharedViewsAdd() As Boolean
        ' The general add permission is checked first. The shared check runs only when it passes;
        ' Edit and Delete follow the same rule.
        Return DoesUserHavePermissionForViewsAdd AndAlso
            FENSALIXPermissionsLibrary.DoesUserHavePermission(FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing), "SharedSavedViews", "Add", PermissionObjectType.DataSource, False, New Guid("01710e58-346e-4934-9135-e7001296f5ec"))
    End Function

    ''' <summary>
    ''' Check if the current user has permission to Edit shared Data Views
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function DoesUserHavePermissionForSharedViewsEdit() As Boolean
        Return DoesUserHavePermissionForViewsEdit AndAlso
            FENSALIXPermissionsLibrary.DoesUserHavePermission(FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing), "SharedSavedViews", "Edit", PermissionObjectType.DataSource, False, New Guid("01710e58-346e-4934-9135-e7001296f5ec"))
    End Function

    ''' <summary>
    ''' Check if the current user has permission to Delete shared Data Views
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function DoesUserHavePermissionForSharedViewsDelete() As Boolean
        Return DoesUserHavePermissionForViewsDelete AndAlso
            FENSALIXPermissionsLibrary.DoesUserHavePermission(FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing), "SharedSavedViews", "Delete", PermissionObjectType.DataSource, False, New Guid("01710e58-346e-4934-9135-e7001296f5ec"))
    End Function

    ''' <summary>
    ''' Check if the current user has permission to Add Data Views (personal or shared)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function DoesUserHavePermissionForViewsAdd() As Boolean
        Return FENSALIXPermissionsLibrary.DoesUserHavePermission(FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing), "_FENSALIX_DataView", "Add", PermissionObjectType.DataSource, False)
    End Function
    Public Shared Function DoesUserHavePermissionForViewsEdit() As Boolean
        Return FENSALIXPermissionsLibrary.DoesUserHavePermission(FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing), "_FENSALIX_DataView", "Edit", PermissionObjectType.DataSource, False)
    End Function
    Public Shared Function DoesUserHavePermissionForViewsDelete() As Boolean
        Return FENSALIXPermissionsLibrary.DoesUserHavePermission(FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing), "_FENSALIX_DataView", "Delete", PermissionObjectType.DataSource, False)
    End Function

    ''' <summary>
    ''' This loads from the database on each call and matches source, report, name and user exactly.
    ''' A Nothing report or user matches only null values. It returns the ID only when exactly one
    ''' row matches; none or duplicates give Nothing.
    ''' </summary>
    Public Shared Function FindDataViewID(ByVal DataSourceID As Guid, ByVal ReportID As Guid?, ByVal DataViewName As String, ByVal SystemUserID As Guid?) As Guid?

        Dim lDataView As FENSALIX_DataViewDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataViewDataTable)()
        Dim lViewDataSet As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(lDataView)
        lViewDataSet.Columns.AddAllColumns()
        lViewDataSet.Filters.SetColumnFilter(lDataView.DataSourceIDColumn, DataSourceID)
        If ReportID.HasValue Then
            lViewDataSet.Filters.SetColumnFilter(lDataView.ReportIDColumn, ReportID.Value)
        Else
            lViewDataSet.Filters.SetColumnFilter(lDataView.ReportIDColumn, Nothing, FilterOperator.OperatorIsBlank)
        End If
        lViewDataSet.Filters.SetColumnFilter(lDataView.DataViewNameColumn, DataViewName)
        If SystemUserID.HasValue Then
            lViewDataSet.Filters.SetColumnFilter(lDataView.SystemUserIDColumn, SystemUserID.Value)
        Else
            lViewDataSet.Filters.SetColumnFilter(lDataView.SystemUserIDColumn, Nothing, FilterOperator.OperatorIsBlank)
        End If

        lDataView.TableAdapter.Load(lDataView, lViewDataSet)
        If lDataView.Count = 1 Then
            Return lDataView(0).DataViewID.Value
        Else
            Return Nothing
        End If

    End Function

    Public Overrides Function GetAdditionalDataSourcesForInvalidateCache() As String()
        ' Invalidating this table also invalidates the default-view cache source.
        Return New String() {Me.DataSourceName, "_FENSALIX_DataView_DefaultView"}
    End Function

    ''' <summary>
    ''' Left empty, so base metadata defaults are not applied; CustomDefaultValues sets the
    ''' defaults.
    ''' </summary>
    Public Overrides Sub DefaultValuesFromMetaData(ByVal Row As FENSALIXDataRow)

    End Sub

    Public Overrides Sub SetLinkedColumns(ByVal Row As FENSALIXDataRow, ByVal ColumnsAlreadyLoaded() As FENSALIXDataColumn, ByVal LinkedColumnsNeeded() As FENSALIXDataColumn)

    End Sub

    ''' <summary>
    ''' Returning Nothing adds no table-level rules; row rules run in CustomValidateRow.
    ''' </summary>
    Public Overrides Function PerformTableDataDrivenValidation() As FENSALIXBrokenRulesList
        Return Nothing
    End Function

    ''' <summary>
    ''' Set linked column values that can be derived from other columns in the data set (from calcs, associated records etc)
    ''' </summary>
    ''' <returns>Only return column(s) that you actually need to be reloaded into the grid (this function is usually defined in estimates or jobs tables)</returns>
    ''' <remarks> </remarks>
    Public Overrides Function SetLinkedColumnValuesFromDataSet(ByVal Row As FENSALIXDataRow, ByVal ColumnsAlreadyLoaded() As FENSALIXDataColumn, ByVal ColumnsNeeded() As FENSALIXDataColumn) As FENSALIXDataColumn()
        ' An empty array means no columns are reloaded into the grid.
        Return New FENSALIXDataColumn() {}
    End Function

#End Region

End Class
