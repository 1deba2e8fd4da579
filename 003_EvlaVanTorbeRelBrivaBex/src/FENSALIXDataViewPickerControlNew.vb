Imports System.ComponentModel
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXDataViewPickerControlNew
    Inherits CCCbaseSystemUserControl
    Implements IBrivaBexStandardAppearanceLibraryCustomAppearance


    Private m_DataSourceID As Nullable(Of Guid)
    Private m_ReportID As Nullable(Of Guid)

    Public Sub New()
        MyBase.New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        cboViewList.AutoSize = False

    End Sub


    Private t As FENSALIX_DataViewDataTable


    Private m_table As FENSALIXDataTable
    Private m_Grid As FENSALIXWinDataGrid
    Private m_UserViews As FENSALIXReportUserViews
    Private m_AllowSavingLoadingViews As Boolean = False

    Public Event DataViewChanged As FENSALIXDataViewChangedEventArgs.FENSALIXDataViewChangedEventHandler
    Protected Friend Overridable Sub OnDataViewChanged(e As FENSALIXDataViewChangedEventArgs)
        RaiseEvent DataViewChanged(Me, e)
    End Sub

    Public Event ViewSettingsClick(ByVal sender As Object, ByVal e As EventArgs)


    Public Event DoApplySystemView(ByVal sender As Object, ByVal e As FENSALIXDataViewChangedEventArgs)


    Public Property SelectingViewsIsEnabled As Boolean
        Get
            Return cboViewList.Enabled
        End Get
        Set(value As Boolean)
            cboViewList.Enabled = value
        End Set
    End Property

    Public Sub Initialise(Table As FENSALIXDataTable, view As FENSALIXDataViewDataSet, WindataGrid As FENSALIXWinDataGrid)
        If Table IsNot Nothing AndAlso view IsNot Nothing Then
            'Ensure these are relevant to each other. Used to have to worry about things here but now we use dynamic data views when should never be an issue
            FENSALIXCheck.CheckCondition(Table.DataSourceID.Equals(view.GetMainDataViewRow.DataSourceID), "Data source for view and data source for table are not the same data source")
        End If
        If IsDisposed Then
            Exit Sub
        End If

        m_Grid = WindataGrid
        m_UserViews = New FENSALIXReportUserViews(view)

        If view IsNot Nothing Then
            With view.GetMainDataViewRow
                m_DataSourceID = .DataSourceID
                m_ReportID = .ReportID
            End With
        Else
            If Table IsNot Nothing Then
                m_DataSourceID = Table.DataSourceID
            Else
                m_DataSourceID = Guid.Empty
            End If
        End If

        ' The list is rebuilt only for a different table or a Nothing table. Calling again with
        ' the same table still updates the views and IDs but keeps the current list and selection.
        If m_table IsNot Table OrElse Table Is Nothing Then
            m_table = Table
            SetUpDataViewPickerCombo()
            SetUpControls()
        End If
    End Sub

    Public Sub Initialise(UserViews As FENSALIXReportUserViews)
        If IsDisposed Then
            Exit Sub
        End If
        ' No grid or table is used with this overload, so the row count is left out of the label
        ' and no report contexts are passed when the list is loaded.
        m_Grid = Nothing
        m_table = Nothing

        m_UserViews = UserViews
        If UserViews IsNot Nothing Then
            m_ReportID = UserViews.ReportID
            m_DataSourceID = UserViews.DataSourceID
        End If

        SetUpDataViewPickerCombo()
        SetUpControls()
    End Sub


    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        SetUpControls()
    End Sub

    Private Sub btnViewSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewSettings.Click
        ' The event is raised only while the button is enabled, which it is not when the user has
        ' neither Add nor Edit permission.
        If btnViewSettings.Enabled Then
            RaiseEvent ViewSettingsClick(sender, e)
        End If
    End Sub

    Private m_blnIsInitialising As Boolean
    Private m_LabelFont As Font

    ''' <summary>
    ''' Is the initialisation method still being called. Set to true while being initialised to avoid problems initialising it and filling the view/column lists
    ''' etc.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsInitialising() As Boolean
        Get
            Return m_blnIsInitialising
        End Get
    End Property

    <DefaultValue(False)>
    Public Property AllowSavingLoadingViews() As Boolean
        Get
            Return m_AllowSavingLoadingViews
        End Get
        Set(value As Boolean)
            ' Each of these setters calls SetUpControls, which checks permissions again every
            ' time.
            m_AllowSavingLoadingViews = value
            SetUpControls()
        End Set
    End Property


    Private m_blnDisplayIsFiltered As Boolean
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property DisplayIsFiltered() As Boolean
        Get
            Return m_blnDisplayIsFiltered
        End Get
        Set(value As Boolean)
            m_blnDisplayIsFiltered = value
            SetUpControls()
        End Set
    End Property

    Private m_intRecordCount As Integer
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property RecordCount() As Integer
        Get
            Return m_intRecordCount
        End Get
        Set(value As Integer)
            m_intRecordCount = value
            SetUpControls()
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property SelectedDataViewID() As Guid
        Get
            If Not AllowSavingLoadingViews Then Return Guid.Empty

            ' A customised row stands in for another view: it reports its linked data source view
            ' ID, or uidCUSTOM when it has none. No value at all also gives uidCUSTOM, and
            ' Guid.Empty is returned while view selection is turned off.
            Dim v As Nullable(Of Guid) = FENSALIXDataTypeConverter.TryConvert(Of Nullable(Of Guid))(cboViewList.SelectedValue)

            If v.HasValue Then
                Dim row As FENSALIX_DataViewRow = TryCast(cboViewList.Lookup.GetRowForLookup(v, False), FENSALIX_DataViewRow)
                If row IsNot Nothing Then
                    If row.DataViewID.GetValueOrDefault = FENSALIXDataViewDataSet.uidCUSTOM Then
                        If row.LinkedDataSourceDataViewID.HasValue Then
                            Return row.LinkedDataSourceDataViewID.Value
                        Else
                            Return FENSALIXDataViewDataSet.uidCUSTOM
                        End If
                    End If
                End If
                Return v.Value
            Else
                Return FENSALIXDataViewDataSet.uidCUSTOM
            End If
        End Get
        Set(value As Guid)
            cboViewList.SelectedValue = value
            If cboViewList.GetSelectedRow IsNot Nothing Then
                m_strSavedViewText = cboViewList.Text
            Else
                ' A value that is not in the list is shown as an unsaved system view.
                cboViewList.Text = "[System View]*"
                m_strSavedViewText = "[System View]*"
            End If
        End Set
    End Property

    Public Sub SetUpControls()
        cboViewList.Visible = AllowSavingLoadingViews

        Dim strQty As String = Nothing
        Dim strFiltered As String = Nothing

        If m_table IsNot Nothing Then
            ' Examples: 1234 rows filtered gives "1,234 rows (Filtered)", 1 row gives "1 row", and
            ' with no table just "(Filtered)". The group separator follows the current culture.
            strQty = String.Format("{0:N0}", m_intRecordCount)
            strQty &= " row"
            If m_intRecordCount <> 1 Then
                strQty &= "s"
            End If
        End If

        Dim oldFont As Font = m_LabelFont
        If DisplayIsFiltered Then
            m_LabelFont = New Font("Tahoma", 6, FontStyle.Bold, GraphicsUnit.Point)
            lblDataFiltered.Font = m_LabelFont
            btnViewSettings.Image = BrivaBexResourcesLibrary.ViewSettingsFilteredPurple
            strFiltered = "(Filtered)"
            btnViewSettings.ToolTipText = "Open Data View Settings screen" & vbCrLf & "(View is currently filtered to hide some of the data rows)"
        Else
            m_LabelFont = New Font("Tahoma", 6.5, FontStyle.Regular, GraphicsUnit.Point)
            lblDataFiltered.Font = m_LabelFont
            btnViewSettings.Image = BrivaBexResourcesLibrary.ViewSettings
            strFiltered = ""
            btnViewSettings.ToolTipText = "Open Data View Settings screen"
        End If
        If oldFont IsNot Nothing Then oldFont.Dispose()
        btnViewSettings.ToolTipText &= vbCrLf & "(Shortcut Keys: Ctl+Alt + V)"

        lblDataFiltered.Text = strQty
        If Len(lblDataFiltered.Text) > 0 AndAlso Len(strFiltered) > 0 Then lblDataFiltered.Text &= " "
        lblDataFiltered.Text &= strFiltered

        SetLabelAppearance()

        Dim CanAdd As Boolean = FENSALIXPermissionsLibrary.DoesUserHavePermission(FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing), "_FENSALIX_DataView", "Add", PermissionObjectType.DataSource, False)
        Dim CanEdit As Boolean = FENSALIXPermissionsLibrary.DoesUserHavePermission(FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing), "_FENSALIX_DataView", "Edit", PermissionObjectType.DataSource, False)

        ' The settings button is enabled when the user may either add or edit data views.
        btnViewSettings.Enabled = If(CanEdit, True, CanAdd)
    End Sub

    Private Sub SetLabelAppearance()
        If DisplayIsFiltered Then
            'Decide what appearance to use.
            'check current BackColor.
            Dim cS As CCCHSLColour
            cS = CCCHSLColour.RGB_to_HSL(BrivaBexStandardAppearanceLibrary.ControlBackgroundColour)
            ' Lightness below 0.5, for example 0.2, counts as a dark background, where HotPink
            ' stays readable and DarkMagenta would not.
            If cS.L < 0.5 Then
                'Dark background
                lblDataFiltered.ForeColor = Color.HotPink
            Else
                'Light or normal background
                lblDataFiltered.ForeColor = Color.DarkMagenta
            End If
        Else
            lblDataFiltered.ForeColor = BrivaBexStandardAppearanceLibrary.ControlTextColour
        End If
    End Sub

    Public Sub SetStandardAppearance() Implements IBrivaBexStandardAppearanceLibraryCustomAppearance.SetStandardAppearance
        Me.BackColor = BrivaBexStandardAppearanceLibrary.ControlBackgroundColour

        BrivaBexStandardAppearanceLibrary.SetStandardFormAppearanceOnChildControls(Me, IsDesignTime)

        SetLabelAppearance()

    End Sub

    Public Sub ApplySelectedView()
        ApplySelectedView(True, True, True, True, True)
    End Sub

    Public Sub ApplySelectedView(ReplaceColumns As Boolean, ReplaceFilter As Boolean, ReplaceCriteria As Boolean, ReplaceSort As Boolean, ReplaceFormat As Boolean)
        ' With nothing selected, the default system view is chosen only when the combo is not
        ' focused, so text the user is typing is not replaced.
        If cboViewList.GetSelectedRow(Of FENSALIX_DataViewRow) Is Nothing Then
            If Not cboViewList.Focused Then
                SelectedDataViewID = FENSALIXDataViewDataSet.uidDEFAULTSYSTEM
            End If
            Exit Sub
        End If
        ' SelectedDataViewID is read before the customised row is removed below, because the
        ' getter looks that row up to return its linked data source view ID or uidCUSTOM.
        Dim DataViewID As Guid = SelectedDataViewID()
        If DataViewID = FENSALIXDataViewDataSet.uidCUSTOM Then
            Exit Sub
        End If

        With TryCast(cboViewList.Lookup.DataTable, FENSALIX_DataViewDataTable)
            ' A real view is being applied, so any customised placeholder row is taken out of the
            ' list.
            .EnsureCustomisedViewRowDoesNotExist()
        End With

        Select Case DataViewID
            Case FENSALIXDataViewDataSet.uidDEFAULTSYSTEM
                'Lookup view. 
                'Not saved as final data view, we will use the Data Source Default View. 
                'we should add this to the list if it isnt there already (AddSystemViewToList = True)

                'Trigger the default system view thing. Will rerun the FilterAndLoadDataTable stuff.
                RaiseEvent DoApplySystemView(Me, New FENSALIXDataViewChangedEventArgs(ReplaceColumns, ReplaceFilter, ReplaceCriteria, ReplaceSort, ReplaceFormat))

            Case Else
                ApplySelectedView_Load(DataViewID, m_UserViews, ReplaceColumns, ReplaceFilter, ReplaceCriteria, ReplaceSort, ReplaceFormat)
        End Select
    End Sub


    Public Sub ApplySelectedView_Load(DataViewID As Guid, UserViews As FENSALIXReportUserViews)
        ApplySelectedView_Load(DataViewID, UserViews, True, True, True, True, True)
    End Sub

    Public Sub ApplySelectedView_Load(DataViewID As Guid, UserViews As FENSALIXReportUserViews, ReplaceColumns As Boolean, ReplaceFilter As Boolean, ReplaceCriteria As Boolean, ReplaceSort As Boolean, ReplaceFormat As Boolean)
        Dim UserView As FENSALIXDataViewDataSet

        Try
            UserView = FENSALIXDataViewDataSet.LoadDataView(DataViewID, Nothing)
            If UserView IsNot Nothing Then
                Dim ReplaceOptionRow As FENSALIX_DataViewRow = UserView.GetMainDataViewRow
                ' Each part is applied only if the caller asked for it and the saved view includes
                ' it. The Includes flags must have values, because reading .Value on an empty
                ' Nullable throws.
                Dim DoColumns As Boolean = ReplaceColumns AndAlso ReplaceOptionRow.IncludesColumns.Value
                Dim DoFilter As Boolean = ReplaceFilter AndAlso ReplaceOptionRow.IncludesFilter.Value
                Dim DoCriteria As Boolean = ReplaceCriteria AndAlso ReplaceOptionRow.IncludesCriteria.Value
                Dim DoSort As Boolean = ReplaceSort AndAlso ReplaceOptionRow.IncludesSortOrder.Value
                Dim DoFormatting As Boolean = ReplaceFormat AndAlso ReplaceOptionRow.IncludesConditionalFormatting.Value
                If UserViews IsNot Nothing Then
                    UserView.CopyLocalValues(UserViews.UserDataViewDataSource)
                    If UserViews.UserDataViewReport IsNot Nothing Then
                        'We have a report as well, this is a view on a report. However the view may be of just a data source. e.g. We are using the default data source view but want to filter the report itself.
                        'If the UserView is based on the data source then we need to import information about the linked data source view first, the filter doesnt really matter here as we only want to do the Column information.
                        'Then the view on the report to include the columns, Filter, critera and sort will all be importd  a few lines later onwards.
                        Dim linkedDataSourceView As FENSALIXDataViewDataSet = Nothing
                        If ReplaceOptionRow.LinkedDataSourceDataViewID IsNot Nothing Then
                            linkedDataSourceView = FENSALIXDataViewDataSet.LoadDataView(ReplaceOptionRow.LinkedDataSourceDataViewID.Value, Nothing)
                        End If
                        If linkedDataSourceView IsNot Nothing Then
                            ' Only the filter, criteria and column flags are passed through for the
                            ' linked data source view. Sort and formatting come from the report
                            ' import further down.
                            UserViews.UserDataViewDataSource.ImportUserView(linkedDataSourceView, DoFilter, DoCriteria, False, DoColumns, False, False)

                            With UserViews.UserDataViewDataSource.GetMainDataViewRow
                                ' Marking the data source view as saved under the linked ID lets
                                ' SetUpDataViewPickerCombo reselect it as the last used view when
                                ' the list is rebuilt.
                                .IsSavedView = True
                                .DataViewID = ReplaceOptionRow.LinkedDataSourceDataViewID
                            End With
                        End If
                    Else
                        'Added if then to avoid run-time error when we no longer have the md_DataView tables.
                        If UserViews.UserDataViewDataSource IsNot Nothing Then
                            Dim DataSourceDataSet As FENSALIXDataSourceDataSet = UserViews.UserDataViewDataSource.GetDataSourceDefinition
                            If DataSourceDataSet IsNot Nothing Then
                                UserView.UpdateDataViewForDataSource(DataSourceDataSet)
                            End If
                        End If
                    End If

                    ' Validation runs before the view is imported into the report or data source
                    ' view, so an invalid view throws without being applied. Warnings are allowed
                    ' through.
                    Dim brl As FENSALIXBrokenRulesList = UserView.Validate(True)

                    If Not brl.IsAllValidAllowWarnings Then
                        'Removes at load time are thrown as Warnings, so "IsAllValidAllowWarnings" should catch those.
                        Throw New FENSALIXDataValidationException("Invalid View Selected", brl, Nothing)
                    End If
                    If UserViews.UserDataViewReport IsNot Nothing Then
                        UserViews.UserDataViewReport.ImportUserView(UserView, DoFilter, DoCriteria, DoSort, DoColumns, DoFormatting, False)
                    Else
                        'Added if then to avoid run-time error when we no longer have the md_DataView tables.
                        If UserViews.UserDataViewDataSource IsNot Nothing Then
                            UserViews.UserDataViewDataSource.ImportUserView(UserView, DoFilter, DoCriteria, DoSort, DoColumns, DoFormatting, False)
                        End If
                    End If
                End If
                ' This is raised even when no user views were given to import into.
                OnDataViewChanged(New FENSALIXDataViewChangedEventArgs(UserView.GetMainDataViewRow))

                'Feature usage tracking: record which view was opened, and for which report.
                Dim m As FENSALIXFeatureUsageLibrary = FENSALIXObjectFactory.CreateObject(Of FENSALIXFeatureUsageLibrary)(Me)

                ' Opening a view is logged as a zero-length event.
                m.StartTime = FENSALIXDateTimeLibrary.Now
                m.EndTime = FENSALIXDateTimeLibrary.Now
                Dim reportName As String = Nothing
                Dim context As ICCCApplicationContext = FENSALIXApplicationContext.GetCurrentContext
                If context IsNot Nothing Then
                    Dim parentName As String = Nothing
                    If m_ReportID.HasValue Then
                        Dim rds As FENSALIXReportDataSet = FENSALIXMetaData.FindReport(m_ReportID.Value)
                        If rds IsNot Nothing AndAlso rds.ReportRow IsNot Nothing Then parentName = rds.ReportRow.ReportName
                    End If
                    reportName = context.ContextDescription
                    ' Example: context "Orders" with report "Sales" gives "Orders ('Sales')". The
                    ' report name is used only when the context has a description.
                    If Len(reportName) > 0 AndAlso Len(parentName) > 0 Then reportName = String.Format("{0} ('{1}')", reportName, parentName)
                End If
                Dim description As String
                If Len(reportName) > 0 Then
                    ' Example: "Weekly" for "Orders ('Sales')".
                    description = String.Format("""{0}"" for ""{1}""", ReplaceOptionRow.DataViewName, reportName)
                Else
                    description = String.Format("""{0}""", ReplaceOptionRow.DataViewName)
                End If
                m.LogFeatureUsage(description, FeatureUsageType.DataView)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub LoadSavedViewList()
        If t Is Nothing Then
            t = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataViewDataTable)(Me)
        End If

        ' The same table is reused across reloads. AcceptChanges after Clear leaves no pending
        ' deleted rows behind.
        t.Clear()
        t.AcceptChanges()

        t.AllowReloadData = True

        Dim mainDataView As FENSALIXDataViewDataSet

        ' If m_DataSourceID is Nothing the comparison gives Nothing, which If treats as False, so
        ' the defaults-only branch runs.
        If m_DataSourceID <> Guid.Empty Then
            'Call CreateDataViewForViewList with a Data source ID.

            'Get a list of any DrillDownEntities (Report contexts linked to this data source).
            Dim ReportContexts As String
            ReportContexts = Nothing
            If m_Grid IsNot Nothing Then
                ReportContexts = m_Grid.GetContextNamesForDataViewList
            End If

            mainDataView = t.CreateDataViewForViewList(m_DataSourceID, m_ReportID, ReportContexts)
        Else
            'LOOKUP HAS BEEN SET UP TO ONLY LOAD IN the DEFAULTS, and then we check the other filters!
            t.AllowReloadData = False
            t.HasLoadedData = True
            mainDataView = FENSALIXDataViewDataSet.CreateDataView(t)
            mainDataView.Filters.SetColumnFilter(t.DataSourceIDColumn, Guid.Empty)
        End If

        With t
            'Remove Unnecesary Column information from the data view
            For Each cR As FENSALIX_DataView_ColumnRow In mainDataView.Columns
                'Make invisible
                cR.IsVisible = False
            Next

            'add back in required columns
            mainDataView.Columns.EnsureColumnsAreSelected(False, False, .DataViewIDColumn, .DataSourceIDColumn, .ReportIDColumn, .LinkedDataSourceDataViewIDColumn)
            'Set visible
            mainDataView.Columns.EnsureColumnIsSelected(True, False, .DataViewNameColumn).ColumnWidth = 400

            mainDataView.Columns.EnsureColumnIsSelected(True, False, .ReplaceOptionColumn).ColumnWidth = 130

            If Not FENSALIXMetaData.BasicMetaDataOnly Then
                Dim c = mainDataView.Columns.EnsureColumnIsSelected(True, False, .DataViewInfoColumn)
                c.UseIndicatorIcon = True
                c.ColumnWidth = 30
            End If

            mainDataView.SortOrders.SetColumnsSortOrder(SortDirection.Ascending, .DataViewNameColumn)
        End With

        t.AddSystemViewToList = True
        If t.AllowReloadData OrElse Not t.HasLoadedData Then
            t.Load(mainDataView)
        End If


        Dim l As New FENSALIXLookup(t, mainDataView, t.DataViewIDColumn)

        cboViewList.Lookup = l

    End Sub

    Private m_strSavedViewText As String = Nothing

    Public Function SelectSystemViewInList() As Boolean
        Return SelectViewInList(FENSALIXDataViewDataSet.uidDEFAULTSYSTEM, Nothing)
    End Function

    Public Function SelectViewInList(Key As Nullable(Of Guid), ViewName As String) As Boolean
        If Not AllowSavingLoadingViews Then Return False

        ' The previous flag is restored rather than cleared, so a call made while the combo is
        ' being set up leaves it set and SelectedValueChanged still does not apply a view.
        Dim wasInitialising As Boolean = m_blnIsInitialising
        m_blnIsInitialising = True

        Dim ret As Boolean = False
        cboViewList.SelectedValue = Key
        ' The default system key counts as found even when the list has no row for it. A Nothing
        ' key fails the comparison and is checked against the selected row.
        If Key = FENSALIXDataViewDataSet.uidDEFAULTSYSTEM Then
            ret = True
        Else
            ret = (cboViewList.GetSelectedRow IsNot Nothing)
        End If
        If ret = False Then
            'No System view perhaps, or a saved view no longer in the list....
            'We cant set "Key" here, for a saved view, as it will be the linked datasourceviewID or null
            'Add it to the list
            If Len(ViewName) > 0 Then
                With TryCast(cboViewList.Lookup.DataTable, FENSALIX_DataViewDataTable)
                    .EnsureCustomisedViewRowExists(m_DataSourceID, m_ReportID, ViewName, Key)
                End With
                m_strSavedViewText = ViewName
                cboViewList.SelectedValue = FENSALIXDataViewDataSet.uidCUSTOM
                ret = (cboViewList.GetSelectedRow IsNot Nothing)
            Else
                ' Errors from selecting the system view are ignored so the selection is still
                ' marked as customised.
                Try
                    SelectSystemViewInList()
                Catch ex As Exception
                End Try
                MarkSelectedItemAsCustomised()
            End If
        End If
        m_blnIsInitialising = wasInitialising

        Return ret
    End Function

    Public Sub ReloadList(KeepItemSelected As Boolean)
        If Not AllowSavingLoadingViews Then Exit Sub

        ' The ID is read before the list is rebuilt, because rebuilding replaces the lookup. For a
        ' customised row this is its linked ID.
        Dim viewID As Guid = SelectedDataViewID
        SetUpDataViewPickerCombo()
        If KeepItemSelected Then
            SelectViewInList(viewID, Nothing)
        End If
    End Sub

    Private Sub SetUpDataViewPickerCombo()
        ' While the flag is set, cboViewList_ValueChanged skips ApplySelectedView, so filling the
        ' list and restoring the last selection does not load a view part way through setup.
        Dim wasInitialising As Boolean = m_blnIsInitialising
        m_blnIsInitialising = True

        LoadSavedViewList()

        ' This local t hides the field of the same name.
        Dim t As FENSALIXDataTable = cboViewList.Lookup.DataTable
        If t.Rows.Count > 0 AndAlso t.Rows.Count >= 1 Then
            'Select last selection. If grid is loaded this will cause view changed event to be raised, and the grid is 
            'already created so it will reload the view it should have being used when previously loaded - The current record is not saved against the NonDefault Views by the User.
            'but the last selected view is (to try to improve usability when you reload the screen).

            Dim foundInList As Boolean = False

            Dim lastViewID As Guid = Guid.Empty
            Dim strLastViewName As String = Nothing

            If m_UserViews IsNot Nothing AndAlso m_UserViews.UserDataViewReport IsNot Nothing AndAlso m_UserViews.UserDataViewReport.GetMainDataViewRow.IsSavedView.GetValueOrDefault Then
                lastViewID = m_UserViews.UserDataViewReport.GetMainDataViewRow.DataViewID.GetValueOrDefault
                strLastViewName = m_UserViews.UserDataViewReport.GetMainDataViewRow.DataViewName
            ElseIf m_UserViews IsNot Nothing AndAlso m_UserViews.UserDataViewDataSource IsNot Nothing Then
                If m_UserViews.UserDataViewDataSource.GetMainDataViewRow.IsSavedView.GetValueOrDefault Then
                    lastViewID = m_UserViews.UserDataViewDataSource.GetMainDataViewRow.DataViewID.GetValueOrDefault
                    strLastViewName = m_UserViews.UserDataViewDataSource.GetMainDataViewRow.DataViewName
                End If
            End If

            ' Saved views take precedence: the report view's saved view first, then the data
            ' source view's, and the system view only when neither is found. Passing the name lets
            ' a saved view that is missing from the list still appear as a customised row.
            If lastViewID <> Guid.Empty AndAlso Not foundInList Then foundInList = SelectViewInList(lastViewID, strLastViewName)

            If Not foundInList Then foundInList = SelectSystemViewInList()

            If foundInList AndAlso m_Grid IsNot Nothing AndAlso m_Grid.IsSelectedDataViewCustomised Then
                MarkSelectedItemAsCustomised()
            End If
        End If

        m_blnIsInitialising = wasInitialising
    End Sub

    Public Sub MarkSelectedItemAsCustomised()
        If Not AllowSavingLoadingViews Then Exit Sub
        If cboViewList.Lookup Is Nothing Then Exit Sub

        ' Text and SelectedValue are read before the customised row is added and selected, because
        ' both change once uidCUSTOM is selected.
        Dim strViewName As String = cboViewList.Text
        Dim CurrentValue As Nullable(Of Guid) = FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(cboViewList.SelectedValue)

        m_strSavedViewText = strViewName
        ' The lookup table must be a FENSALIX_DataViewDataTable, otherwise c is Nothing on the
        ' next line.
        Dim c As FENSALIX_DataViewDataTable = TryCast(cboViewList.Lookup.DataTable, FENSALIX_DataViewDataTable)
        c.EnsureCustomisedViewRowExists(m_DataSourceID, m_ReportID, strViewName, CurrentValue)

        'Reselect the custom view row
        'Avoid actually calling val changed though.. we're in it, and its only goung to re-initialise with the current settings, theres no need, and it messes with the whole "Has the user recently selected a different view" part that we
        'want it to understand. Prevent it from trying to re-evaluate an initialisation we've just done which it cannot yet find in the list.
        Dim wasInitialising As Boolean = m_blnIsInitialising
        ' The flag stops cboViewList_ValueChanged from applying the view again while the
        ' customised row is being reselected.
        m_blnIsInitialising = True
        cboViewList.SetSelectedValue(FENSALIXDataViewDataSet.uidCUSTOM)
        m_blnIsInitialising = wasInitialising
    End Sub

    Private Sub cboViewList_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboViewList.SelectedValueChanged
        If Not AllowSavingLoadingViews Then Exit Sub

        ' Views are applied only after the control is created and outside setup. Errors are shown
        ' to the user so they do not escape the event handler.
        If m_blnIsInitialising = False AndAlso Created Then
            Try
                ApplySelectedView()
            Catch ex As Exception
                FENSALIXMessagePresentation.ShowExceptionMessage(ex, FindForm, m_Grid)
            End Try
        End If
    End Sub

    Private Sub cboViewList_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboViewList.Leave
        If Not AllowSavingLoadingViews Then Exit Sub

        If m_blnIsInitialising = False AndAlso Created Then
            Try
                ' On leaving the combo with empty text, the selected item is applied again.
                If Len(cboViewList.Text) = 0 Then
                    'Just apply the currently selected view item to the data view.
                    'DO NOT LOAD THE DEFAULT SYSTEM VIEW HERE.
                    ApplySelectedView()
                End If
            Catch ex As Exception
                FENSALIXMessagePresentation.ShowExceptionMessage(ex, FindForm, m_Grid)
            End Try
        End If
    End Sub

End Class
