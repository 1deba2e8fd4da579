' Lists the help topics that match whatever form the user is looking at, and previews the selected
' topic as styled HTML in a browser control. When the base panel asks it to load or clear, it
' records the application's current help context and restarts a ten-second timer. The timer's tick
' calls UpdateHelpContext, which gathers context names and data source IDs from the form and
' compares them with the shared lists. If they changed and the main form's panel is open, it
' rebuilds the grid's filter. Grid loads and row selection then feed UpdateSelectedHelp, which
' fetches the topic body and renders it, while two flags stop grid loading and browser navigation
' from re-entering the code that triggered them.
Imports System.ComponentModel
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCHelpContextPanel
    Inherits CCCbaseContextPanel
    Implements IBrivaBexStandardAppearanceLibraryCustomAppearance

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.SetProperties("Help", BrivaBexResourcesLibrary.HelpSmall, BrivaBexResourcesLibrary.HelpLarge)
        btnOpenHelp.Image = BrivaBexResourcesLibrary.HelpSmall
        ' The text box showing the resolved context name is visible only when
        ' CCCEnvironmentLibrary reports a development environment.
        txtHelpContext.Visible = CCCEnvironmentLibrary.IsDevelopmentEnvironment
    End Sub

    Public Overrides Function GetCaption() As String
        Return "Help"
    End Function

    ''' <summary>
    ''' Returns True whenever MyContext is not a CCCbaseForm, including when it is Nothing. For a
    ''' form, the result depends on whether its ContextType is something other than NoContext.
    ''' </summary>
    Protected Overrides Function ShouldClearContext() As Boolean
        Dim thisFrm As CCCbaseForm = TryCast(MyContext, CCCbaseForm)
        If thisFrm IsNot Nothing Then
            Dim contextType = thisFrm.ContextType
            If contextType = ContextType.NoContext AndAlso Len(MyContext.ContextDescription) = 0 Then
                contextType = ContextType.NoContext
            End If
            Return MyContext Is Nothing OrElse contextType <> ContextType.NoContext
        End If
        Return True
    End Function

    ''' <summary>
    ''' Turns the stored context into a live form on each read. It returns Nothing when nothing is
    ''' stored, when the stored value is not a CCCbaseForm, or when the form is disposed. An empty
    ''' parent form is unwrapped to its child, and the same checks are applied to the child, so a
    ''' form closed after being recorded yields Nothing rather than a stale reference.
    ''' </summary>
    Public Overrides ReadOnly Property MyContext As ICCCApplicationContext
        Get
            If m_CurrentHelpContext IsNot Nothing Then
                Dim CurrentForm As CCCbaseForm = TryCast(m_CurrentHelpContext, CCCbaseForm)
                If CurrentForm Is Nothing OrElse CurrentForm.IsDisposed Then
                    Return Nothing
                Else
                    Dim epf As CCCEmptyParentForm = TryCast(CurrentForm, CCCEmptyParentForm)
                    If epf IsNot Nothing Then 'If its a CCCEmptyParentform, return the form in it
                        CurrentForm = TryCast(epf.ChildForm, CCCbaseForm)
                        If CurrentForm Is Nothing OrElse CurrentForm.IsDisposed Then
                            Return Nothing
                        Else
                            Return CurrentForm
                        End If
                    Else
                        Return CurrentForm
                    End If
                End If
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Clearing does not empty the grid directly; like LoadItems, it fetches the current help
    ''' context and schedules a delayed refresh.
    ''' </summary>
    Protected Overrides Sub ClearContextItems()
        Dim ccf As ICCCApplicationContext = CCCApplicationContext.GetCurrentHelpContext
        UpdateHelpContextIfNeeded(ccf)
    End Sub

    ''' <summary>
    ''' An empty override, so the base class's load-if-required step does nothing here; refreshing
    ''' goes through LoadItems and the timer.
    ''' </summary>
    Protected Overrides Sub LoadContextItemsIfRequired()
    End Sub

    ''' <summary>
    ''' The last context passed to UpdateHelpContextIfNeeded; MyContext reads it back when the timer
    ''' fires.
    ''' </summary>
    Private m_CurrentHelpContext As ICCCApplicationContext
    ''' <summary>
    ''' Ensures the first-call preview setup in UpdateHelpContextIfNeeded runs only once per panel.
    ''' </summary>
    Private m_HasSetupHelp As Boolean = False
    Protected Overrides Sub LoadItems()
        Dim ccf As ICCCApplicationContext = CCCApplicationContext.GetCurrentHelpContext
        UpdateHelpContextIfNeeded(ccf)
    End Sub

    ''' <summary>
    ''' A debounce timer whose Tick is raised on the UI thread. Each UpdateHelpContextIfNeeded call
    ''' restarts it, so only the context recorded last in a ten-second window triggers a refresh.
    ''' </summary>
    Protected WithEvents m_Timer As New Timer

    ''' <summary>
    ''' Records the context and schedules a refresh rather than refreshing at once. Example: calls
    ''' at 0 s and 4 s produce a single tick at 14 s, which uses the context from the 4 s call.
    ''' </summary>
    Public Overridable Sub UpdateHelpContextIfNeeded(CurrentHelpContext As ICCCApplicationContext)
        If Not (m_HasSetupHelp) Then
            ' A fresh GUID can never equal the current selection, which reads as Guid.Empty when
            ' none is selected. That forces the comparison in UpdateSelectedHelp to differ, so the
            ' preview page is rendered once, with an empty body.
            m_PreviousSelectedHelpID = Guid.NewGuid
            UpdateSelectedHelp()
            m_HasSetupHelp = True
        End If
        ' Stopping before restarting resets the countdown, so repeated calls keep pushing the
        ' refresh back.
        m_Timer.Stop()
        m_CurrentHelpContext = CurrentHelpContext
        'Wait a few seconds for the grid to load at the form load.
        'This stops two queries to the report DB.
        m_Timer.Interval = 10 * 1000
        m_Timer.Start()

    End Sub

    ''' <summary>
    ''' Stopping first makes each scheduled refresh run once. Passing False means the grid is
    ''' refiltered only if the contexts changed and the panel is open.
    ''' </summary>
    Private Sub m_Timer_Tick(sender As Object, e As EventArgs) Handles m_Timer.Tick
        m_Timer.Stop()
        UpdateHelpContext(False)
    End Sub

    ''' <summary>
    ''' These shared lists hold the names and IDs applied last. Every instance of the panel compares
    ''' against and overwrites the same lists.
    ''' </summary>
    Public Shared Property DataSourceIDs As New List(Of Guid)
    Public Shared Property HelpContexts As New List(Of String)

    ''' <summary>
    ''' Builds context names from specific to generic. Example: a form type Orders whose single tab
    ''' control has page tabLines selected, and which is neither grid, schedule, details form nor
    ''' wizard, yields ["Orders", "Orders.tabLines", "Form"]. A Nothing context yields an empty
    ''' list.
    ''' </summary>
    Public Shared Function GetHelpDefaultContexts(Context As ICCCApplicationContext) As List(Of String)
        Dim ContextNames As New List(Of String)
        If Context IsNot Nothing Then
            Dim ContextType As Type = Context.GetType
            ContextNames.Add(ContextType.Name)
            ' A type marked with CCCReplaceTypeAttribute also contributes its base type's name and
            ' that base name's sub name, so topics registered against the base type still match.
            If ContextType.IsDefined(GetType(CCCReplaceTypeAttribute), False) Then
                Dim BaseContextType = Context.GetType.BaseType
                ContextNames.Add(BaseContextType.Name)
                Dim BaseContextSubName As String = GetContextSubName(BaseContextType.Name, Context)
                If Len(BaseContextSubName) > 0 Then
                    ContextNames.Add(BaseContextSubName)
                End If
            End If

            Dim ContextSubName As String = GetContextSubName(ContextType.Name, Context)
            If Len(ContextSubName) > 0 Then
                ContextNames.Add(ContextSubName)
            End If
            'A generic global help if its a grid or schedule
            'If you want to get more specific right click a modify the help context text box .txtHelpContext.Text in design mode
            If Context.IsGrid Then
                ContextNames.Add("Grid")
            ElseIf Context.IsSchedule Then
                ContextNames.Add("Schedule")
            End If

            'If its a wizard looking at the wizard help, otherwise form
            If CCCTypeLibrary.IsSameOrInheritedFrom(ContextType, GetType(CCCbaseWizardForm)) Then
                ContextNames.Add("Wizard")
            ElseIf Context.IsDetailsForm Then
                ContextNames.Add("DetailsForm")
            Else
                ContextNames.Add("Form")
            End If
        End If
        Return ContextNames
    End Function

    ''' <summary>
    ''' Adds the default names, shows one of them in the text box, then appends any non-empty extra
    ''' names the form supplies. An exception from the form is logged and the defaults are still
    ''' returned. A Nothing context gives ["None"] and a blank text box.
    ''' </summary>
    Public Overridable Function GetHelpContexts(Context As ICCCApplicationContext) As List(Of String)
        Dim ContextNames As New List(Of String)
        If Context IsNot Nothing Then
            ContextNames.AddRange(GetHelpDefaultContexts(Context))

            ' Example: ["Orders", "Orders.tabLines", "Form"] has more than two entries and a dot
            ' in the second, so the box shows "Orders.tabLines". ["Orders", "Form"] falls through
            ' and shows "Orders".
            If ContextNames.Count > 2 AndAlso ContextNames(1).Contains(".") Then
                txtHelpContext.Text = ContextNames(1)
            ElseIf ContextNames.Count > 0 Then
                txtHelpContext.Text = ContextNames(0)

            End If

            Dim ccf As CCCbaseForm = TryCast(Context, CCCbaseForm)
            If ccf IsNot Nothing Then
                Dim AdditionalHelpContexts As IEnumerable(Of String) = Nothing
                'gets any aditional contexts
                Try
                    AdditionalHelpContexts = ccf.GetHelpAdditionalContexts
                Catch ex As Exception
                    CCCApplicationLoggingLibrary.WriteException(ex, "Calling CCCbaseForm.GetAdditionalHelpContexts in GetHelpContexts", Nothing)
                End Try

                If AdditionalHelpContexts IsNot Nothing Then
                    For Each strAdditionalHelpContext As String In AdditionalHelpContexts
                        If Len(strAdditionalHelpContext) > 0 Then
                            ContextNames.Add(strAdditionalHelpContext)
                        End If
                    Next
                End If
            End If
        Else
            ContextNames.Add("None")
            txtHelpContext.Text = ""
        End If
        Return ContextNames
    End Function

    ''' <summary>
    ''' A reentrancy guard: it is True while UpdateHelpContext is running and is checked by the
    ''' grid's DataLoading handler.
    ''' </summary>
    Dim m_HasJustUpdatedHelpContext As Boolean = False

    ''' <summary>
    ''' Rebuilds the grid filter from the live context. The shared lists are overwritten before the
    ''' open-panel check, so a change seen while the panel is closed does not count as a change on
    ''' later ticks. OpenSelectedHelp passes True when the panel is closed.
    ''' </summary>
    Public Overridable Sub UpdateHelpContext(ForceUpdateHelp As Boolean)
        If m_HasJustUpdatedHelpContext Then
            Exit Sub
        End If
        ' Set before any grid work, so DataLoading raised while filters or data are applied
        ' returns early instead of recursing. The Finally block clears it even when an exception
        ' escapes.
        m_HasJustUpdatedHelpContext = True
        Try

            Dim CurrentContext As ICCCApplicationContext = MyContext
            Dim NewDataSourceIDs As List(Of Guid) = GetContextDataSourceIDs(CurrentContext)
            Dim NewHelpContexts As List(Of String) = GetHelpContexts(CurrentContext)
            ' Both comparisons ignore order and look only at counts and membership; see
            ' AreDataSourceIDsTheSame for how duplicates behave.
            Dim HasChanged As Boolean = _
                Not AreDataSourceIDsTheSame(DataSourceIDs, NewDataSourceIDs) OrElse _
                Not AreContextsTheSame(HelpContexts, NewHelpContexts)
            DataSourceIDs = NewDataSourceIDs
            HelpContexts = NewHelpContexts
            'If we are changing form, and its not an active form do not update the Help Context, when the window is not open,
            'Otherwise we get constant pop ups of of ccchelp topics as the user changes app.
            Dim ccfMainForm As CCCbaseMainForm = TryCast(Me.FindForm, CCCbaseMainForm)
            If ccfMainForm Is Nothing Then
                ccfMainForm = TryCast(BrivaBexLibrary.MainForm, CCCbaseMainForm)
            End If
            ' AndAlso binds tighter than OrElse, so this reads as ForceUpdateHelp OrElse
            ' (HasChanged AndAlso main form found AndAlso panel open). A forced update therefore
            ' runs even with the panel closed or no main form found.
            If ForceUpdateHelp OrElse HasChanged AndAlso ccfMainForm IsNot Nothing AndAlso ccfMainForm.PanelIsOpen Then
                Dim ccfHelpTopicTable As CCC_HelpTopicDataTable = grdHelp.GetTable(Of CCC_HelpTopicDataTable)()
                Dim ccfDataView As CCCDataViewDataSet = grdHelp.GetView(ccfHelpTopicTable)
                ' Clears the filters left by the previous refresh so context filters do not pile
                ' up; expressions the user entered are kept.
                ccfDataView.Filters.RemoveAllNonUserExpressions()
                CCCHelpTopicListForm.SetupDefaultHelpTopicDataView(ccfHelpTopicTable, ccfDataView)
                ' One-time grid setup: selects the title column, sorts by context level, then sort
                ' order, then title, and adds a format row whose condition view matches topics at
                ' the Default context level.
                If Not (grdHelp.GetHasBeenInitialised) Then
                    ccfDataView.Columns.EnsureColumnsAreSelected(True, False, ccfHelpTopicTable.TitleColumn)
                    ccfDataView.SortOrders.SetColumnsSortOrder(SortDirection.Ascending,
                                                              ccfHelpTopicTable.HelpContextLevelColumn,
                                                              ccfHelpTopicTable.CompleteSortOrderColumn,
                                                              ccfHelpTopicTable.TitleColumn)
                    Dim ccfDefaultView As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(ccfHelpTopicTable)
                    ccfDefaultView.Filters.SetColumnFilter(ccfHelpTopicTable.HelpContextLevelColumn, CCCHelpContextLevel.Default)
                    ccfDataView.Formats.AddRow(Nothing, Nothing, True, False, False, ccfDefaultView, "")

                End If
                ' The linked context filter, the optional data source filter and the final exclude
                ' row are grouped in one bracket, so they combine as a unit with the default topic
                ' filters set above.
                ccfDataView.Filters.StartBracketBlock()
                Dim ccfHelpTopicContextTable As CCC_HelpTopicContextDataTable = CCCObjectFactory.CreateObject(Of CCC_HelpTopicContextDataTable)(Me)
                Dim ccfHelpTopicContextDataView As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataViewDefault(ccfHelpTopicContextTable)
                ccfHelpTopicContextDataView.Columns.EnsureColumnsAreSelected(False, False, ccfHelpTopicContextTable.HelpTopicIDColumn)
                ' A topic passes this linked filter when a context row with its HelpTopicID has a
                ' ContextName in HelpContexts.
                ccfHelpTopicContextDataView.Filters.AddRow(LogicAndOr.[And], ccfHelpTopicContextTable.ContextNameColumn, FilterOperator.OperatorInList, HelpContexts, False)
                ccfDataView.Filters.AddLinkedFilter(ccfHelpTopicContextDataView).ExpressionAndOr = LogicAndOr.[And]
                ' Only added when there are IDs; with none, topics are matched on context names
                ' alone.
                If DataSourceIDs.Count > 0 Then
                    Dim ccfHelpTopicContextDataSourceTable As CCC_HelpTopicContextDataSourceDataTable = CCCObjectFactory.CreateObject(Of CCC_HelpTopicContextDataSourceDataTable)(Me)
                    Dim ccfHelpTopicContextDataSourceDataView As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataViewDefault(ccfHelpTopicContextDataSourceTable)
                    ccfHelpTopicContextDataSourceDataView.Columns.EnsureColumnsAreSelected(False, False, ccfHelpTopicContextDataSourceTable.HelpTopicIDColumn)
                    ccfHelpTopicContextDataSourceDataView.Filters.AddRow(LogicAndOr.[And], ccfHelpTopicContextDataSourceTable.DataSourceIDColumn, FilterOperator.OperatorInList, DataSourceIDs, False)
                    ccfDataView.Filters.AddLinkedFilter(ccfHelpTopicContextDataSourceDataView).ExpressionAndOr = LogicAndOr.[And]
                End If
                'Exclude the help contexts from grid context help, so they are just displayed if the exenes help
                'is invoked and the user has a open a detals form
                ccfDataView.Filters.AddRow(LogicAndOr.[Or], ccfHelpTopicTable.OriginalFileNameColumn, FilterOperator.OperatorNotEquals, "CCCExcludeFromDataSourceContextHelp", False)
                ccfDataView.Filters.EndBracketBlock()
                grdHelp.SetDataSource(ccfHelpTopicTable, ccfDataView)
                ' Only forced updates load synchronously and wait, so the grid's selection
                ' reflects the new rows before OpenSelectedHelp reads it.
                If ForceUpdateHelp Then
                    grdHelp.LoadData()
                    grdHelp.WaitForDataToLoad()
                End If
            End If
        Catch
            Throw
        Finally
            m_HasJustUpdatedHelpContext = False
        End Try
    End Sub

    ''' <summary>
    ''' When the grid starts loading by itself, the filter is refreshed first without forcing. Loads
    ''' started from inside UpdateHelpContext return early via the guard.
    ''' </summary>
    Private Sub grdHelp_DataLoading(sender As Object, e As CancelEventArgs) Handles grdHelp.DataLoading
        If m_HasJustUpdatedHelpContext Then
            Exit Sub
        End If
        UpdateHelpContext(False)
    End Sub

    ''' <summary>
    ''' Cancels the grid's refresh command, so that command does not run from this grid.
    ''' </summary>
    Private Sub grdHelp_CommandExecuting(sender As Object, e As CCCCommandCancelEventArgs) Handles grdHelp.CommandExecuting

        If TypeOf e.Command Is CCCGridRefreshCommand Then
            e.Cancel = True
        End If

    End Sub
    ''' <summary>
    ''' Two Nothing lists are equal and one Nothing list differs; otherwise counts must match and
    ''' each item of the first must appear in the second. Example: [A, A, B] against [A, B, B] has
    ''' equal counts and every item found, so it returns True.
    ''' </summary>
    Protected Function AreDataSourceIDsTheSame(FirstDataSourceIDs As List(Of Guid), SecondDataSourceIDs As List(Of Guid)) As Boolean
        If FirstDataSourceIDs Is Nothing AndAlso SecondDataSourceIDs Is Nothing Then
            Return True
        ElseIf FirstDataSourceIDs Is Nothing OrElse SecondDataSourceIDs Is Nothing Then
            Return False
        ElseIf FirstDataSourceIDs.Count <> SecondDataSourceIDs.Count Then
            Return False
        Else
            For Each dataSourceID As Guid In FirstDataSourceIDs
                If Not SecondDataSourceIDs.Contains(dataSourceID) Then Return False
            Next
        End If
        Return True

    End Function

    ''' <summary>
    ''' Same rules as the ID comparison. List.Contains uses default string equality, so names
    ''' differing only in case count as different.
    ''' </summary>
    Protected Function AreContextsTheSame(FirstContexts As List(Of String), SecondContexts As List(Of String)) As Boolean
        If FirstContexts Is Nothing AndAlso SecondContexts Is Nothing Then
            Return True
        ElseIf FirstContexts Is Nothing OrElse SecondContexts Is Nothing Then
            Return False
        ElseIf FirstContexts.Count <> SecondContexts.Count Then
            Return False
        Else
            For Each HelpContext As String In FirstContexts
                If Not SecondContexts.Contains(HelpContext) Then Return False
            Next
        End If
        Return True

    End Function

    ''' <summary>
    ''' Collects the context's own DataSourceID plus the table DataSourceID of each related row.
    ''' Empty GUIDs, null rows and rows without a table are skipped, and duplicates are kept. If
    ''' reading DataSourceID throws, GetRelatedItems is never called and the list stays empty. If
    ''' only GetRelatedItems throws, the context's own ID is still added.
    ''' </summary>
    Public Shared Function GetContextDefaultDataSourceIDs(Context As ICCCApplicationContext) As List(Of Guid)
        Dim DataSourceIDs As New List(Of Guid)
        If Context Is Nothing Then
            Return DataSourceIDs
        End If

        Dim ContextRow As Nullable(Of Guid)
        Dim RelatedItems() As CCCDataRow = Nothing
        Try
            ContextRow = Context.DataSourceID
            RelatedItems = Context.GetRelatedItems
        Catch ex As Exception
            CCCApplicationLoggingLibrary.WriteException(ex, "Calling Context.DataSourceID and Context.GetRelatedItems in GetContextDataSourceIDs", Nothing)
        End Try
        If ContextRow.HasValue AndAlso ContextRow.Value <> Guid.Empty Then
            DataSourceIDs.Add(ContextRow.Value)
        End If

        If RelatedItems IsNot Nothing Then
            For Each ccfrelatedRow As CCCDataRow In RelatedItems
                If ccfrelatedRow IsNot Nothing AndAlso ccfrelatedRow.Table IsNot Nothing AndAlso ccfrelatedRow.Table.DataSourceID <> Guid.Empty Then
                    DataSourceIDs.Add(ccfrelatedRow.Table.DataSourceID)
                End If
            Next
        End If
        Return DataSourceIDs
    End Function

    ''' <summary>
    ''' Appends the form's extra IDs as given, without the empty-GUID filtering used for the default
    ''' IDs. An exception from the form is logged and the defaults are still returned.
    ''' </summary>
    Protected Overridable Function GetContextDataSourceIDs(Context As ICCCApplicationContext) As List(Of Guid)
        Dim DataSourceIDs As New List(Of Guid)
        If Context Is Nothing Then
            Return DataSourceIDs
        End If
        DataSourceIDs.AddRange(GetContextDefaultDataSourceIDs(Context))
        Dim ccf As CCCbaseForm = TryCast(Context, CCCbaseForm)
        If ccf IsNot Nothing Then
            Dim AdditionalHelpContextDataSourceIDs As IEnumerable(Of Guid) = Nothing
            Try
                AdditionalHelpContextDataSourceIDs = ccf.GetHelpAdditionalContextDataSourceIDs
            Catch ex As Exception
                CCCApplicationLoggingLibrary.WriteException(ex, "Calling CCCbaseForm.GetHelpContextDataSourceIDs in GetContextDataSourceIDs", Nothing)
            End Try
            If AdditionalHelpContextDataSourceIDs IsNot Nothing Then
                For Each AdditionalHelpContextDataSourceID As Guid In AdditionalHelpContextDataSourceIDs
                    DataSourceIDs.Add(AdditionalHelpContextDataSourceID)
                Next
            End If
        End If

        Return DataSourceIDs
    End Function

    ''' <summary>
    ''' Returns zero or one ID: the report row's DataSourceID if it has a value. A Nothing report or
    ''' report row gives an empty list.
    ''' </summary>
    Public Shared Function GetReportDataSourceIDs(r As CCCReportDataSet) As List(Of Guid)
        Dim DataSourceIDs As New List(Of Guid)
        If r IsNot Nothing AndAlso r.ReportRow IsNot Nothing Then
            If r.ReportRow.DataSourceID.HasValue Then
                DataSourceIDs.Add(r.ReportRow.DataSourceID.GetValueOrDefault)
            End If
        End If
        Return DataSourceIDs
    End Function

    ''' <summary>
    ''' A wizard gives "name.StepTypeName". Otherwise, a form with exactly one tab control gives
    ''' "name.SelectedPage". If that selected page holds exactly one nested tab control whose
    ''' selection is not blank, the nested selection's name is used instead. Example: Orders, with
    ''' main page tabLines holding one nested tab control on tabHistory, gives "Orders.tabHistory".
    ''' Zero or several top-level tab controls give "".
    ''' </summary>
    Public Shared Function GetContextSubName(MainContextName As String, Context As ICCCApplicationContext) As String
        Dim ContextSubName As String = ""

        'If its a wizard the wizard step is appended to the form name to get the context.
        Dim ccfWizard As CCCbaseWizardForm = TryCast(Context, CCCbaseWizardForm)
        If ccfWizard IsNot Nothing AndAlso ccfWizard.CurrentStep IsNot Nothing Then
            Dim CurrentStepType As Type = ccfWizard.CurrentStep.GetType
            ' A replaced step type uses its base type's name, so step help is keyed to the base
            ' step.
            If CurrentStepType.IsDefined(GetType(CCCReplaceTypeAttribute), False) Then
                CurrentStepType = CurrentStepType.BaseType
            End If
            ContextSubName = MainContextName & "." & CurrentStepType.Name
        Else

            Dim ccf As CCCbaseForm = TryCast(Context, CCCbaseForm)
            If ccf IsNot Nothing Then
                Dim UiTabs As Janus.Windows.UI.Tab.UITab() = CCCFormLibrary.GetChildControls(Of Janus.Windows.UI.Tab.UITab)(ccf)
                If UiTabs.Length = 1 Then
                    Dim MainTab As Janus.Windows.UI.Tab.UITab = UiTabs(0)
                    If MainTab.SelectedTab IsNot Nothing Then
                        Dim SubTabs As Janus.Windows.UI.Tab.UITab() = CCCFormLibrary.GetChildControls(Of Janus.Windows.UI.Tab.UITab)(MainTab.SelectedTab)
                        If SubTabs.Length = 1 AndAlso Not (CCCBlankLibrary.IsBlank(SubTabs(0).SelectedTab)) Then
                            Dim SubTab As Janus.Windows.UI.Tab.UITab = SubTabs(0)
                            ContextSubName = MainContextName & "." & SubTab.SelectedTab.Name
                        Else
                            ContextSubName = MainContextName & "." & MainTab.SelectedTab.Name
                        End If
                    End If
                End If
            End If
        End If

        Return ContextSubName
    End Function

    ''' <summary>
    ''' The grid selection's topic ID, or Nothing when no row is selected or the row is not a help
    ''' topic row.
    ''' </summary>
    Protected ReadOnly Property SelectedHelpTopicID As Nullable(Of Guid)
        Get
            Dim ccfHelpTopicRow As CCC_HelpTopicRow = TryCast(grdHelp.SelectedRow, CCC_HelpTopicRow)
            If ccfHelpTopicRow IsNot Nothing Then
                Return ccfHelpTopicRow.HelpTopicID
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Every grid load may change the selected row, so the preview is recomputed.
    ''' </summary>
    Private Sub grdHelp_GridLoaded(sender As Object, e As EventArgs) Handles grdHelp.GridLoaded
        UpdateSelectedHelp()
    End Sub

    ''' <summary>
    ''' Moving to no selection leaves the current preview in place; only a selected topic row
    ''' triggers a re-render.
    ''' </summary>
    Private Sub grdHelp_SelectedRowChanged(sender As Object, e As EventArgs) Handles grdHelp.SelectedRowChanged
        If SelectedHelpTopicID.HasValue Then
            UpdateSelectedHelp()
        End If

    End Sub

    ''' <summary>
    ''' The ID whose page is currently shown. It is Nothing after a lookup that did not find exactly
    ''' one row.
    ''' </summary>
    Protected m_PreviousSelectedHelpID As Nullable(Of Guid)
    ''' <summary>
    ''' True while the browser's DocumentText is being replaced, so the Navigating handler ignores
    ''' that navigation.
    ''' </summary>
    Private m_SelectedRowChangingInCode As Boolean
    Protected Overridable Sub UpdateSelectedHelp()
        m_SelectedRowChangingInCode = True
        Try
            ' GetValueOrDefault maps Nothing to Guid.Empty, so "no selection" and "previous is
            ' Nothing" compare equal and nothing is re-rendered.
            If SelectedHelpTopicID.GetValueOrDefault <> m_PreviousSelectedHelpID.GetValueOrDefault Then
                Dim ccfTable As CCC_HelpTopicDataTable = Nothing
                Dim BodyText As String
                If (SelectedHelpTopicID.HasValue) Then
                    ' Loads only the selected topic, with its plain-text and content columns
                    ' included.
                    ccfTable = CCCObjectFactory.CreateObject(Of CCC_HelpTopicDataTable)(Me)
                    Dim ccfView As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(ccfTable)
                    ccfView.Columns.EnsureColumnsAreSelected(True, False, ccfTable.PlainTextColumn)
                    ccfView.Columns.EnsureColumnsAreSelected(True, False, ccfTable.ContentTextColumn)
                    ccfView.Filters.SetColumnFilter(ccfTable.HelpTopicIDColumn, SelectedHelpTopicID)
                    ccfTable.TableAdapter.Load(ccfTable, ccfView)
                End If

                ' Exactly one matching row is required. Otherwise the body is blank and the
                ' previous ID is reset to Nothing, so selecting the same topic again retries the
                ' lookup.
                If ccfTable IsNot Nothing AndAlso ccfTable.Count = 1 Then
                    Dim ccfRow As CCC_HelpTopicRow = ccfTable.[Select].FirstOrDefault
                    BodyText = UpdateSelectedHelp_GetBodyTextForSelectedRow(ccfRow)
                    m_PreviousSelectedHelpID = SelectedHelpTopicID
                Else
                    BodyText = ""
                    m_PreviousSelectedHelpID = Nothing
                End If
                ' Assigning DocumentText starts a browser navigation, which is why the flag set
                ' above is needed.
                txtHelpHtml.DocumentText = UpdateSelectedHelp_GetFullHtmlText(BodyText)
            End If
        Catch
            Throw
        Finally
            m_SelectedRowChangingInCode = False
        End Try

    End Sub

    ''' <summary>
    ''' Turns stored HTML into a simplified body. Text is flattened through innerText, anchors are
    ''' restored by HtmlDecode, and the result is cleaned by CleanPlainText. Each CRLF then gets a
    ''' &lt;br&gt; appended: "A\r\nB" becomes "A\r\n&lt;br&gt;B". The topic title is prepended as a
    ''' bold paragraph. A Nothing ContentText yields just the title. A Nothing row yields "".
    ''' </summary>
    Protected Overridable Function UpdateSelectedHelp_GetBodyTextForSelectedRow(rowSelected As CCC_HelpTopicRow) As String
        If rowSelected IsNot Nothing Then
            ' Anchors would be lost when reading innerText, so each link's text is replaced with
            ' its own encoded markup. <a href="x.htm">Foo</a> becomes the literal text &lt;a
            ' href="x.htm"&gt;Foo&lt;/a&gt;, which HtmlDecode below turns back into a working
            ' link.
            Dim doc As New mshtml.HTMLDocument
            Dim docObj As mshtml.IHTMLDocument2 = CType(doc, mshtml.IHTMLDocument2)
            docObj.write(rowSelected.ContentText)
            For Each objlink As mshtml.HTMLAnchorElement In doc.links
                Dim strAnchor As String = objlink.outerHTML
                objlink.innerText = Net.WebUtility.HtmlEncode(strAnchor)
            Next
            Dim HelpText As String
            If rowSelected.ContentText Is Nothing Then
                HelpText = String.Empty
            Else
                HelpText = docObj.body.innerText
            End If
            HelpText = Net.WebUtility.HtmlDecode(HelpText)
            HelpText = CCC_HelpTopicDataTable.CleanPlainText(HelpText)
            HelpText = HelpText.Replace(vbCrLf, vbCrLf & "<br>")
            Dim html As New System.Text.StringBuilder
            html.Append("<p><b>").Append(rowSelected.Title).Append("</b></p>").AppendLine()
            html.Append(HelpText)
            Return html.ToString
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Wraps the body in an HTML 4 page whose stylesheet is computed from the current appearance
    ''' colours on every call, so a theme change shows at the next render. The scrollbar-*
    ''' properties are Internet Explorer CSS extensions honoured by the WebBrowser control. Links
    ''' use the same blended colour as body text.
    ''' </summary>
    Protected Overridable Function UpdateSelectedHelp_GetFullHtmlText(BodyText As String) As String

        Dim ccsStyles As String = "<STYLE type=text/css>" & vbCrLf & _
                "body { " & vbCrLf & _
                    "    scrollbar-face-color:" & ColorTranslator.ToHtml(BrivaBexStandardAppearanceLibrary.ControlBackgroundDarkColour) & " ; " & vbCrLf & _
                    "    scrollbar-track-color:" & ColorTranslator.ToHtml(CCCHSLColour.BlendColours(BrivaBexStandardAppearanceLibrary.ControlBackgroundColour, BrivaBexStandardAppearanceLibrary.ControlBackgroundLightColour, 2)) & "; " & vbCrLf & _
                    "    scrollbar-highlight-color:" & ColorTranslator.ToHtml(BrivaBexStandardAppearanceLibrary.ControlBackgroundLightColour) & " ; " & vbCrLf & _
                    "    scrollbar-shadow-color:" & ColorTranslator.ToHtml(BrivaBexStandardAppearanceLibrary.ControlBackgroundDarkColour) & " ;" & vbCrLf & _
                    "    scrollbar-arrow-color:" & ColorTranslator.ToHtml(BrivaBexStandardAppearanceLibrary.ControlTextColour) & "; " & vbCrLf & _
                    "    background-color:" & ColorTranslator.ToHtml(BrivaBexStandardAppearanceLibrary.ReadOnlyColourGridCell) & ";" & vbCrLf & _
                    "    color:" & ColorTranslator.ToHtml(CCCHSLColour.BlendColours(BrivaBexStandardAppearanceLibrary.ReadOnlyColourFieldText, BrivaBexStandardAppearanceLibrary.ReadOnlyColourGridCellText, 1)) & ";" & vbCrLf & _
                    vbTab & "font-size: 9pt;" & vbCrLf & _
                    vbTab & "margin: 2pt;" & vbCrLf & _
                    vbTab & "font-family: Tahoma, Calibri, sans-serif;" & vbCrLf & _
                    "}" & vbCrLf & _
                    "A:link {" & vbCrLf & _
                    vbTab & "font-family: Tahoma, Calibri, sans-serif;" & vbCrLf & _
                    vbTab & "color:" & ColorTranslator.ToHtml(CCCHSLColour.BlendColours(BrivaBexStandardAppearanceLibrary.ReadOnlyColourFieldText, BrivaBexStandardAppearanceLibrary.ReadOnlyColourGridCellText, 1)) & ";" & vbCrLf & _
                    "}" & vbCrLf & _
                    "A:visited {" & vbCrLf & _
                    vbTab & "font-family: Tahoma, Calibri, sans-serif;" & vbCrLf & _
                    vbTab & "color:" & ColorTranslator.ToHtml(CCCHSLColour.BlendColours(BrivaBexStandardAppearanceLibrary.ReadOnlyColourFieldText, BrivaBexStandardAppearanceLibrary.ReadOnlyColourGridCellText, 1)) & ";" & vbCrLf & _
                    "}" & vbCrLf & _
                    "</STYLE>"

        Return "<!DOCTYPE HTML PUBLIC "" -// W3C // DTD HTML 4.0 Transitional//EN"">" & vbCrLf & _
                "<html xmlns = ""http://www.w3.org/1999/xhtml"" >" & vbCrLf & _
                "<head>" & vbCrLf & _
                " <title></title>" & vbCrLf & _
                " <meta content=""text/html; charset=unicode"" http-equiv=Content-Type>" & vbCrLf & _
                ccsStyles & vbCrLf & _
                "</head>" & vbCrLf & _
                "<body>" & vbCrLf & _
                 BodyText & vbCrLf & _
                "</body>" & vbCrLf & _
            "</html>"

    End Function

    ''' <summary>
    ''' Navigations caused by replacing the page are ignored. A link whose local path yields a help
    ''' topic ID is cancelled here and opened in the help topic list; any other URL navigates
    ''' normally.
    ''' </summary>
    Private Sub webBrowserBody_Navigating(sender As Object, e As Windows.Forms.WebBrowserNavigatingEventArgs) Handles txtHelpHtml.Navigating
        If m_SelectedRowChangingInCode Then
            Exit Sub
        End If
        Dim HelpTopicIDFromUrl As Nullable(Of Guid) = CCC_HelpTopicDataTable.GetHelpTopicIDFromUrl(e.Url.LocalPath)
        'In the unlikely event that the user selects a different help link to the one currently selected, open that.
        If HelpTopicIDFromUrl.HasValue Then
            e.Cancel = True
            ' Relative links in a page set through DocumentText resolve under the about: scheme,
            ' so stripping it leaves the link's own target to pass on.
            CCCHelpTopicListForm.OpenSelectedHelp(e.Url.AbsoluteUri.Replace("about:", ""))
        End If
    End Sub

    Private Sub grdHelpTopics_GridKeyDown(sender As Object, e As Windows.Forms.KeyEventArgs) Handles grdHelp.GridKeyDown
        ' Enter and F1 both open the topic; suppressing the key press keeps the grid from also
        ' acting on it.
        If e.KeyCode = Keys.Return OrElse e.KeyCode = Keys.F1 Then
            e.SuppressKeyPress = True
            e.Handled = True
            OpenSelectedHelp()
        End If
    End Sub

    Private Sub btnOpenHelp_Click(sender As Object, e As EventArgs) Handles btnOpenHelp.Click
        OpenSelectedHelp()
    End Sub

    Private Sub txtHelpHtml_DoubleClick(sender As Object, e As EventArgs)
        OpenSelectedHelp()
    End Sub


    Private Sub grdHelp_DoubleClick(sender As Object, e As EventArgs) Handles grdHelp.DoubleClick
        OpenSelectedHelp()
    End Sub

    ''' <summary>
    ''' When the panel is closed, the grid may not reflect the current form, so a forced,
    ''' synchronous refresh runs first. The selected topic is then passed as "&lt;guid&gt;.htm", or
    ''' as "" when nothing is selected.
    ''' </summary>
    Public Overridable Sub OpenSelectedHelp()
        Dim MainForm As CCCbaseMainForm = TryCast(BrivaBexLibrary.MainForm, CCCbaseMainForm)
        If MainForm IsNot Nothing AndAlso Not (MainForm.PanelIsOpen) Then
            UpdateHelpContext(True)
        End If
        Dim SelectedHtmlFileName As String = ""
        If SelectedHelpTopicID.HasValue Then
            SelectedHtmlFileName = SelectedHelpTopicID.ToString & ".htm"
        End If
        CCCHelpTopicListForm.OpenSelectedHelp(SelectedHtmlFileName)
    End Sub
    ''' <summary>
    ''' Applies the standard appearance to the child controls. The HTML preview picks up new colours
    ''' only when it is next rendered.
    ''' </summary>
    Public Sub SetStandardAppearance() Implements IBrivaBexStandardAppearanceLibraryCustomAppearance.SetStandardAppearance
        BrivaBexStandardAppearanceLibrary.SetStandardFormAppearanceOnChildControls(Me)
    End Sub
End Class
