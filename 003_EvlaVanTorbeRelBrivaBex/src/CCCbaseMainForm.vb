' Provides the application's main MDI window, which hosts child forms as tabs under
' MainFormPanelManager alongside a collapsible side area, pnlMain, of context panels, a searchable
' main menu, tray balloon notifications and licence and permission checks on the menu. OnLoadSafe
' builds the panels from the Show* flags, picks a first panel, starts the timers and application
' context, restores saved size and panel settings and applies the standard appearance. OnShown
' then runs licensing, disables menu items the user may not open and reselects the panel saved
' last session. The m_blnShow* fields are state shared by panel creation, panel closing,
' panel-area hiding and both selection routines, and setting any Show* property rebuilds the
' panels at once. On close it saves recent records and settings, syncs caches, and waits a few
' seconds for background task and audit work before exiting.
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXAuditTrailWriter
Imports EvlaVan.TorbeRel.VallaDor.CCCAuthenticationLibrary
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXConfigLibrary
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXDataCache
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXEnvironmentLibrary
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXFeatures
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXLicence
Imports EvlaVan.TorbeRel.VallaDor.CCCOLEDBDataLibrary
Imports EvlaVan.TorbeRel.VallaDor.CCCPermissionsLibrary
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXRecentRecordLibrary
Imports EvlaVan.TorbeRel.VallaDor.CCCStringLibrary
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXTaskLibrary
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXTempFilesLibrary
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXTrace
Imports EvlaVan.TorbeRel.VallaDor.CCCVersionLibrary
Imports EvlaVan.TorbeRel.BrivaBex.FENSALIXFormLibrary
Imports EvlaVan.TorbeRel.BrivaBex.FENSALIXFormOpener
Imports EvlaVan.TorbeRel.BrivaBex.FENSALIXMessagePresentation
Imports EvlaVan.TorbeRel.BrivaBex.BrivaBexStandardAppearanceLibrary
Imports Janus.Windows.UI.Dock
Imports System.Text

''' <summary>
''' Base form for an application's main window; its overridable members are the hooks an inheriting
''' main form uses to change menus, panels, licensing messages and appearance.
''' </summary>
Public Class CCCbaseMainForm
    Inherits CCCbaseForm
    Implements IBrivaBexStandardAppearanceLibraryCustomAppearance

#Region "Declaration of Panels"
    ''' <summary>
    ''' Typed handles to the created context panels, filled by EnsurePanelsAreCreated and set back
    ''' to Nothing by RemoveAllPanels; each stays Nothing while its panel is switched off, which the
    ''' Reload and Update methods check before use.
    ''' </summary>
    Private WithEvents HelpPanel As CCCHelpContextPanel
    Private WithEvents NoteListPanel As CCCNoteList
    Private WithEvents ListPanel As CCCListContextPanel
    Private WithEvents RecentRecordsPanel As CCCRecentRecordContextPanel
    Private WithEvents AttachmentPanel As CCCAttachmentContextPanel
    Private WithEvents AuditPanel As CCCAuditRecordPanel
#End Region
    ''' <summary>
    ''' The tab context menu icons come from the shared resource library here, and SetUIPanelState
    ''' runs again later in SetStandardAppearance, so both passes must leave the panel manager in
    ''' the same state.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Set the appearance
        SetUIPanelState(Me.MainFormPanelManager)
        Me.CloseAllButThisToolStripMenuItem.Image = BrivaBexResourcesLibrary.CloseAllButThis
        Me.CloseAllTabsToolStripMenuItem.Image = BrivaBexResourcesLibrary.CloseAllTabs
        Me.CloseToolStripMenuItem.Image = BrivaBexResourcesLibrary.CloseTab
        Me.NewHorizontalTabGroupToolStripMenuItem.Image = BrivaBexResourcesLibrary.HorizontalTabGroupIcon
        Me.NewVerticalTabGroupToolStripMenuItem.Image = BrivaBexResourcesLibrary.VerticalTabGroupIcon
    End Sub

    ''' <summary>
    ''' Walks the panels in a fixed priority order (Help, Attachments, Commands, Lists, Messages,
    ''' Notes, RecentItems, Reports, Audit) and returns the first one switched on that is not the
    ''' excluded one. For example, with Help and Lists on and Help excluded, it returns Lists; with
    ''' nothing on, or only the excluded panel on, it returns None.
    ''' </summary>
    Private Function FindPanelThatIsVisibleExcludingSpecifiedPanel(ByVal ExcludePanel As CCCPanelPage) As CCCPanelPage
        If ShowHelpPanel AndAlso ExcludePanel <> CCCPanelPage.Help Then
            Return CCCPanelPage.Help
        ElseIf ShowAttachmentsPanel AndAlso ExcludePanel <> CCCPanelPage.Attachments Then
            Return CCCPanelPage.Attachments
        ElseIf ShowCommandsPanel AndAlso ExcludePanel <> CCCPanelPage.Commands Then
            Return CCCPanelPage.Commands
        ElseIf ShowListsPanel AndAlso ExcludePanel <> CCCPanelPage.Lists Then
            Return CCCPanelPage.Lists
        ElseIf ShowMessagesPanel AndAlso ExcludePanel <> CCCPanelPage.Messages Then
            Return CCCPanelPage.Messages
        ElseIf ShowNotesPanel AndAlso ExcludePanel <> CCCPanelPage.Notes Then
            Return CCCPanelPage.Notes
        ElseIf ShowRecentRecordsPanel AndAlso ExcludePanel <> CCCPanelPage.RecentItems Then
            Return CCCPanelPage.RecentItems
        ElseIf ShowReportsPanel AndAlso ExcludePanel <> CCCPanelPage.Reports Then
            Return CCCPanelPage.Reports
        ElseIf ShowAuditPanel AndAlso ExcludePanel <> CCCPanelPage.Audit Then
            Return CCCPanelPage.Audit
        Else
            Return CCCPanelPage.None
        End If
    End Function

#Region "Setting standard appearance"
    ''' <summary>
    ''' Restyles every direct child MenuStrip and StatusStrip, the tab context menu, the MDI client
    ''' background and each panel container inside pnlMain; it is called at the end of OnLoadSafe
    ''' and through the appearance interface, so every step must give the same result when run more
    ''' than once.
    ''' </summary>
    Public Overridable Sub SetStandardAppearance() Implements IBrivaBexStandardAppearanceLibraryCustomAppearance.SetStandardAppearance
        ' Only controls directly in Me.Controls are checked, so a strip nested inside another
        ' container is not restyled by this loop.
        For Each m As MenuStrip In (From c As Control In Me.Controls Where CCCTypeLibrary.IsSameOrInheritedFrom(c.GetType(), GetType(MenuStrip))).Cast(Of MenuStrip)()
            SetStandardAppearanceMenuStrip(m)
        Next
        For Each ss As StatusStrip In (From c As Control In Me.Controls Where CCCTypeLibrary.IsSameOrInheritedFrom(c.GetType(), GetType(StatusStrip))).Cast(Of StatusStrip)()
            SetStandardAppearanceStatusStrip(ss)
        Next

        SetStandardFormAppearance(Me.ContextMenuStrip1)
        ' The MDI client is matched by exact type, not by inheritance, so a class derived from
        ' MdiClient would be skipped and keep its default background.
        Dim m_mdiContainer As Control = (From c As Control In Me.Controls Where c.GetType() Is GetType(MdiClient)).FirstOrDefault()
        If m_mdiContainer IsNot Nothing Then
            ' A 10 by 10 bitmap filled with the dark background colour becomes the MDI client's
            ' background image; the Graphics object is disposed inside the With block, while the
            ' bitmap itself stays owned by the MDI client.
            Dim bmap = New Bitmap(10, 10)
            With Graphics.FromImage(bmap)
                .FillRectangle(New SolidBrush(BrivaBexStandardAppearanceLibrary.ControlBackgroundDarkDarkColour), 0, 0, 10, 10)
                .Flush()
                .Dispose()
            End With
            m_mdiContainer.BackgroundImage = bmap
        End If


        BrivaBexStandardAppearanceLibrary.SetUIPanelState(Me.MainFormPanelManager)

        ' Get the state style so that we can set the text colour for the app menu bar
        BrivaBexStandardAppearanceLibrary.SetDefaultUiStateStyles(CType(Me.pnlMain, UIPanelBase).TabStateStyles)
        ' Each Janus panel's inner container gets the standard background, and when it holds
        ' exactly one control (the hosted context panel, docked to fill it) that control is
        ' recoloured as well.
        For Each container As Janus.Windows.UI.Dock.UIPanel In Me.pnlMain.Panels
            container.InnerContainer.BackColor = BrivaBexStandardAppearanceLibrary.ControlBackgroundColour
            If container.InnerContainer.Controls.Count = 1 Then
                container.InnerContainer.Controls(0).BackColor = BrivaBexStandardAppearanceLibrary.ControlBackgroundColour
            End If
            SetStandardFormAppearance(container.InnerContainer)
        Next

        ' On the first load this is still Nothing, because SetupMenuNotifications creates the
        ' notification item after SetStandardAppearance has run in OnLoadSafe.
        If (m_CCCNotificationMenuItem IsNot Nothing) Then
            m_CCCNotificationMenuItem.SetAppearance()
        End If

        ' The dock side is only moved at run time, so the designer keeps showing pnlMain where it
        ' was laid out.
        If Not Me.DesignMode AndAlso BrivaBexStandardAppearanceLibrary.UseNewStyleRHSForContextPanel Then
            Me.pnlMain.DockStyle = PanelDockStyle.Right
        End If
    End Sub

    Public Overridable Sub SetStandardAppearanceMenuStrip(m As MenuStrip)
        ' For normal menu strips
        SetStandardFormAppearance(m)
        ' Adds to the strip's padding as it was on the first call, so repeated calls give the
        ' same result. A top of 2 becomes 10 on every call.
        If Not m_BaseMenuStripPadding.ContainsKey(m) Then
            m_BaseMenuStripPadding(m) = m.Padding
        End If
        Dim b As Padding = m_BaseMenuStripPadding(m)
        Dim p As New Padding(b.Left, b.Top + 8, b.Right, b.Bottom + 5)
        m.Padding = p
    End Sub

    ''' <summary>
    ''' Holds each menu strip's padding as first seen, so SetStandardAppearanceMenuStrip can add its
    ''' offsets to a fixed base; entries are never removed, so every strip passed in stays
    ''' referenced for the life of the form.
    ''' </summary>
    Private m_BaseMenuStripPadding As New Dictionary(Of MenuStrip, Padding)

    Public Overridable Sub SetStandardAppearanceStatusStrip(ss As StatusStrip)
        SetStandardFormAppearance(ss)
    End Sub

    ''' <summary>
    ''' Rebuilds the context panels from scratch, then clears and re-sets the current application
    ''' context with the same object once the new panels exist, before reselecting the saved panel
    ''' and rerunning the menu hook.
    ''' </summary>
    Public Overridable Sub ResetStyle()
        RemoveAllPanels()
        SetupPanels()
        ' The context is read before ClearCurrentContext, because after the clear
        ' GetCurrentContext would no longer return it.
        Dim o As ICCCApplicationContext
        o = CCCApplicationContext.GetCurrentContext
        CCCApplicationContext.ClearCurrentContext()
        CCCApplicationContext.SetCurrentContext(o)
        SelectUnselectPanel()
        SetupMenus()

    End Sub

    ''' <summary>
    ''' Empty hook called from OnLoadSafe and ResetStyle, in both cases after SetupPanels, so an
    ''' override can rely on the panels already being in place.
    ''' </summary>
    Public Overridable Sub SetupMenus()
        ' Method to be over-ridden in inheriting applications.
    End Sub
#End Region

    ''' <summary>
    ''' Shared entry point that only passes the command line arguments on to
    ''' SetCommandLineArguments.
    ''' </summary>
    Public Shared Sub Application_Startup(ByVal args() As String)
        SetCommandLineArguments(args)
    End Sub

    ''' <summary>
    ''' Restores the panel selection saved in My.Settings.MainFormPanelSelected, but only while
    ''' pnlMain is pinned open; when it is auto-hidden (collapsed) nothing is selected.
    ''' </summary>
    Protected Overridable Sub SelectUnselectPanel()
        If pnlMain.AutoHide Then
            ' do nothing if it's collapsed
        Else
            Dim ePanelToSelect As CCCPanelPage = CCCPanelPage.None
            ' These names are the ones StoreSettings writes, either a context panel control's Name
            ' or a Janus panel's Name; a name matching none of the branches below, such as the
            ' notes panel's, leaves the value as None.
            Dim strPanelSelected As String = My.Settings.MainFormPanelSelected
            If Len(strPanelSelected) > 0 Then
                If strPanelSelected = "CCCAuditRecordPanel" Then
                    ePanelToSelect = CCCPanelPage.Audit
                ElseIf strPanelSelected = "CCCCommandContextPanel" Then
                    ePanelToSelect = CCCPanelPage.Commands
                ElseIf strPanelSelected = "CCCListContextPanel" Then
                    ePanelToSelect = CCCPanelPage.Lists
                ElseIf strPanelSelected = "CCCMessageContextPanel" Then
                    ePanelToSelect = CCCPanelPage.Messages
                ElseIf strPanelSelected = "CCCRecentRecordContextPanel" Then
                    ePanelToSelect = CCCPanelPage.RecentItems
                ElseIf strPanelSelected = "CCCReportContextPanel" Then
                    ePanelToSelect = CCCPanelPage.Reports
                ElseIf strPanelSelected = "CCCAttachmentContextPanel" Then
                    ePanelToSelect = CCCPanelPage.Attachments
                ElseIf strPanelSelected = "CCCHelpContextPanel" Then
                    ePanelToSelect = CCCPanelPage.Help
                End If
            End If
            ' First activates some other switched-on panel, then the stored one. When the stored
            ' value is None, ActivatePanel has no branch for it, so the panel found in the first
            ' step stays active; for example, a saved notes panel name with Help on leaves Help
            ' showing.
            Me.SelectedPanel = Me.FindPanelThatIsVisibleExcludingSpecifiedPanel(ePanelToSelect)
            Me.SelectedPanel = ePanelToSelect
        End If
    End Sub

    ''' <summary>
    ''' An exception whose type is exactly InvalidOperationException is swallowed during load; every
    ''' other type, including classes derived from InvalidOperationException, still goes to the base
    ''' handler.
    ''' </summary>
    Protected Overrides Sub HandleFormOnLoadException(ByVal ex As Exception)
        If ex.GetType() IsNot GetType(InvalidOperationException) Then
            MyBase.HandleFormOnLoadException(ex)
        End If
    End Sub


    ''' <summary>
    ''' The title is set once the window handle exists, and it is not refreshed later by anything
    ''' shown here.
    ''' </summary>
    Protected Overrides Sub OnHandleCreated(e As EventArgs)
        MyBase.OnHandleCreated(e)
        SetTextForTitleBar()
    End Sub

    ''' <summary>
    ''' The title joins the product name, the version text and any developer start-up overrides
    ''' description, with single spaces between them and "  ###  " passed as the separator for the
    ''' overrides text.
    ''' </summary>
    Protected Overridable Sub SetTextForTitleBar()
        Me.Text = ApplicationInfo_ProductName & " " & GetVersionForTitleBar() & " " & CCCbaseSharedReplaceableLibrary(Of CCCDevelStartupOptions).GetInstance().GetDevelStartupOverridesDescription("  ###  ")
    End Sub

    ''' <summary>
    ''' Runs the main form's start-up in a fixed order: scaling, panels and menus first, then
    ''' logging, menu search, timers and the application context, and finally saved settings,
    ''' appearance and the notification menu item.
    ''' </summary>
    Protected Overrides Sub OnLoadSafe(ByVal e As System.EventArgs)
        If IsDesignTime Then
            Return
        End If

        Me.MainFormPanelManager.TabbedMdi = True
        ' The font and the menu's image size are scaled first, so the
        ' EnsureControlSizeAndFontAreScaled calls below work from the scaled values.
        Me.Font = BrivaBexStandardAppearanceLibrary.GetScaledFont(Me.Font)
        If Me.MainMenuStrip IsNot Nothing Then
            Me.MainMenuStrip.ImageScalingSize = BrivaBexStandardAppearanceLibrary.GetScaledValue(Me.MainMenuStrip.ImageScalingSize)
            EnsureControlSizeAndFontAreScaled(Me.MainMenuStrip)
        End If
        ' The form registers itself as the library's main form before any panel is created, so
        ' panels and menus created from here on can find it.
        BrivaBexLibrary.MainForm = Me
        EnsureControlSizeAndFontAreScaled(Me)
        ' Feature switches are applied before SetupPanels so panels for disabled features are
        ' never created and start out closed.
        DisablePanelsBasedOnFeatures()
        SetupPanels()
        SetupMenus()
        ' Picks the first panel to show with its own priority order (Help, Lists, Reports,
        ' Messages, Notes, Attachments, RecentItems, Commands, Audit), which differs from
        ' FindPanelThatIsVisibleExcludingSpecifiedPanel; any failure here only costs the initial
        ' selection, so it is ignored.
        Try
            If m_blnShowHelpPanel Then
                Me.SelectedPanel = CCCPanelPage.Help
            ElseIf m_blnShowListsPanel Then
                Me.SelectedPanel = CCCPanelPage.Lists
            ElseIf m_blnShowReportsPanel Then
                Me.SelectedPanel = CCCPanelPage.Reports
            ElseIf m_blnShowMessagesPanel Then
                Me.SelectedPanel = CCCPanelPage.Messages
            ElseIf m_blnShowNotesPanel Then
                Me.SelectedPanel = CCCPanelPage.Notes
            ElseIf m_blnShowAttachmentsPanel Then
                Me.SelectedPanel = CCCPanelPage.Attachments
            ElseIf m_blnShowRecentRecordsPanel Then
                Me.SelectedPanel = CCCPanelPage.RecentItems
            ElseIf m_blnShowCommandsPanel Then
                Me.SelectedPanel = CCCPanelPage.Commands
            ElseIf m_blnShowAuditPanel Then
                Me.SelectedPanel = CCCPanelPage.Audit
            End If
        Catch ex As Exception
            ' Do nothing. This is just a little bit of fluff.
        End Try

        ' The short timer drives idle checks and the notification balloons, and the application
        ' context starts its own timer; both start only after the panels exist, so context changes
        ' can be delivered to them.
        StartFeatureUsage()
        StartCountlySession()
        SetupMenuSearch()
        TimerShort.Start()
        CCCApplicationEvents.Initialise()
        CCCApplicationContext.Initialise(ApplicationContextTimer)

        ' RetrieveSettings collapses pnlMain after the selection above, and the saved panel is
        ' chosen again later by SelectUnselectPanel in OnShown.
        RetrieveSettings()
        SetStandardAppearance()
        ' Runs after SetStandardAppearance, so the notification item created here is not styled by
        ' that call on the first load.
        SetupMenuNotifications()
    End Sub

    ''' <summary>
    ''' Upper bound used by OnClosed when waiting for background task and audit work; the wait loop
    ''' counts from this value down to 0.
    ''' </summary>
    Public Shared Property LengthOfTimeInSecondsToWaitForOtherJobsBeforeClose As Integer = 5

    ''' <summary>
    ''' Shuts the application down. The recent-records step and the cache and logout step each sit
    ''' in their own Try, so a failure in one is shown to the user and the rest still runs.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        MyBase.OnClosed(e)
        Application.Exit()

        Try
            ' Either deletes this user's recent records or saves the current ones, depending on
            ' ClearRecentRecordsOnAppClose.
            If ClearRecentRecordsOnAppClose Then
                CCC_RecentRecordDataTable.DeleteRecentRecordsForCurrentUser()
            Else
                SaveRecentRecords()
            End If
        Catch ex As Exception
            ShowExceptionMessage(ex, Me, Nothing)
        End Try
        ' Settings are stored between the two Try blocks, so the window size, position and panel
        ' choice are saved even when the recent-record step throws.
        StoreSettings()
        Try
            ' A logout audit is written if needed, then pending OLE DB updates and cache
            ' information go to the database before the cache is written to disk and temporary
            ' files are cleared.
            CCC_LoginAuditDataTable.AuditLogoutEventIfNecessary(CCCAuthenticationLibrary.GetCurrentUserName(Nothing))
            SyncOLEDBUpdatesWithDatabase()
            SyncCacheInfoWithDatabase()
            StoreCacheToDisk()
            ClearTempFiles()
        Catch ex As Exception
            ShowExceptionMessage(ex, Me, Nothing)
        End Try
        EndCountlySession()

        Try
            ' Checks once per second whether background triggered tasks and audit saves are
            ' finished; a check only counts when that work runs on a separate thread. With the
            ' default of 5 the counter runs 5 down to 0, giving up to 6 checks and about 6 seconds
            ' of sleep.
            For counter As Integer = LengthOfTimeInSecondsToWaitForOtherJobsBeforeClose To 0 Step -1
                If (Not UseTaskTriggersAfterTransactionCompleteInSeparateThread OrElse GetAreAllTriggeredTasksComplete()) AndAlso (Not RecordAuditInSeparateThread OrElse GetAreAllAuditSavesComplete()) Then
                    ' If we get here then both the tasks and the audits are complete (or are not running in separate threads)
                    Exit For
                End If
                ' Keep waiting
                Threading.Thread.Sleep(1000)
            Next
        Catch ex As Exception
            ShowExceptionMessage(ex, Me, Nothing)
        End Try
        Application.Exit()
    End Sub

    ''' <summary>
    ''' When a child form is set and still alive, activation is passed on to it; otherwise, if no
    ''' application context is current, SetCurrentContext is called with Nothing.
    ''' </summary>
    Protected Overrides Sub OnActivated(ByVal e As System.EventArgs)
        TraceMessage("Activating form '{0}'", Me.Name)
        If ChildForm IsNot Nothing AndAlso Not ChildForm.IsDisposed Then
            ChildForm.Activate()
        Else
            If (CCCApplicationContext.GetCurrentContext Is Nothing) Then
                CCCApplicationContext.SetCurrentContext(Nothing)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Licensing runs only once the window is on screen, so its dialogs appear over the main form;
    ''' menu permissions and the panel area are applied after it.
    ''' </summary>
    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        If IsDesignTime Then
            Return
        End If
        MyBase.OnShown(e)
        ' Without a valid core licence this disables the menu and hides the panel area before the
        ' permission pass below runs.
        StartLicensing()
        DisableAllMenuItemsBasedOnPermissions()
        ' HidePanelAreaIfNotNeeded may try to show the panel area again, but the PanelIsVisible
        ' setter checks the core licence once more, so an unlicensed session keeps it hidden.
        HidePanelAreaIfNotNeeded()
        SelectUnselectPanel()
    End Sub

    ''' <summary>
    ''' The main window has no screen permission of its own, no grid and no caption, so these
    ''' overrides return fixed values.
    ''' </summary>
    Public Overrides Function DoesUserHavePermissionToOpenForm() As Boolean
        Return True
    End Function

    Public Overrides Function FindGrid() As ICCCDataGrid
        Return Nothing
    End Function

    Public Overrides Function GetScreenCaption() As String
        Return Nothing
    End Function


    ''' <summary>
    ''' Restores the window bounds first, then the side panel width and collapsed state.
    ''' </summary>
    Public Overridable Sub RetrieveSettings()
        RetrieveSettings_MainScreenSize()
        RetrieveSettings_Panels()
    End Sub
    Public Sub RetrieveSettings_MainScreenSize()
        ' The saved size is used only when both height and width are above 0, so a first run with
        ' no saved values keeps the designer size.
        If My.Settings.LastAppHeight > 0 AndAlso My.Settings.LastAppWidth > 0 Then
            Me.Height = My.Settings.LastAppHeight
            Me.Width = My.Settings.LastAppWidth
        End If
        ' The position is used only when both saved coordinates are 0 or more; for example, a
        ' saved X of -1 places the window at 0,0 and maximises it instead.
        If My.Settings.LastAppPosX >= 0 AndAlso My.Settings.LastAppPosY >= 0 Then
            Me.Left = My.Settings.LastAppPosX
            Me.Top = My.Settings.LastAppPosY
        Else
            Me.Left = 0
            Me.Top = 0
            Me.WindowState = FormWindowState.Maximized
        End If
    End Sub
    Public Sub RetrieveSettings_Panels()
        ' The saved panel width is applied, and the panel then always starts collapsed, whatever
        ' StoreSettings saved in MainFormPanelCollapsed, since that setting is not read here.
        pnlMain.Width = My.Settings.MainFormPanelWidth
        pnlMain.AutoHide = True
        If (pnlMain.AutoHide) Then
            pnlMain.AutoHideActive = False
        End If
    End Sub

    ''' <summary>
    ''' Saves the window bounds, pnlMain's state and the name of the selected side panel, then asks
    ''' CCCApplicationStartup to save the settings store.
    ''' </summary>
    Protected Overridable Sub StoreSettings()
        My.Settings.MainFormPanelCollapsed = pnlMain.AutoHide
        My.Settings.MainFormPanelWidth = pnlMain.Width
        My.Settings.LastAppWidth = Me.Width
        My.Settings.LastAppHeight = Me.Height
        My.Settings.LastAppPosX = Me.Left
        My.Settings.LastAppPosY = Me.Top
        Dim cp As CCCbaseContextPanel
        ' A context panel's control Name is preferred over the Janus panel's Name; these are the
        ' strings that SelectUnselectPanel matches on the next start.
        cp = CCCbaseContextPanel.FindContextPanel(Me.pnlMain.SelectedPanel)
        Dim ss As String = ""
        If cp IsNot Nothing Then
            ss = cp.Name
        ElseIf pnlMain.SelectedPanel IsNot Nothing Then
            ss = pnlMain.SelectedPanel.Name
        End If
        ' When no name is found, the previously saved selection is left as it was rather than
        ' cleared.
        If Len(ss) > 0 Then
            My.Settings.MainFormPanelSelected = ss
        End If
        CCCApplicationStartup.SaveSettings()

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Shared ReadOnly Property AreUsersKickedOut As Boolean
        Get
            ' Shared flag that starts False; nothing in this class sets it.
            Return m_blnAreUsersKickedOut
        End Get
    End Property
    Private Shared m_blnAreUsersKickedOut As Boolean = False
    <System.Diagnostics.DebuggerNonUserCode(), System.Diagnostics.DebuggerStepThrough()>
    Private Sub TimerShort_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerShort.Tick
        If Not IsDesignTime Then
            CCCApplicationEvents.PeriodicCheckAppIsIdle()
            DisplayAnyPendingNotificationMessages()
        End If
    End Sub

    ''' <summary>
    ''' Reports the split direction only when more than one MDI tab group exists; with one group it
    ''' is None, whatever GroupOrientation holds.
    ''' </summary>
    Private ReadOnly Property CurrentTabOrientation() As CCCTabSplitterEnum
        Get
            Dim eValue As CCCTabSplitterEnum = CCCTabSplitterEnum.None
            If Me.MainFormPanelManager.MdiTabGroups.Length > 1 Then
                If Me.MainFormPanelManager.TabbedMdiSettings.GroupOrientation = MdiGroupOrientation.Horizontal Then
                    eValue = CCCTabSplitterEnum.Horizontal
                Else
                    eValue = CCCTabSplitterEnum.Vertical
                End If
            End If
            Return eValue
        End Get
    End Property

    ''' <summary>
    ''' Runs on every opening of the tab context menu: all group options start hidden and Close All
    ''' But This starts disabled, then each is turned back on only when it applies to
    ''' CurrentContextTab, with ToolStripMenuItem1 shown whenever any group option is visible.
    ''' </summary>
    Protected Overridable Sub SetUpContextMenu()
        Me.MoveToNextTabGroupToolStripMenuItem.Visible = False
        Me.MoveToPreviousTabGroupToolStripMenuItem.Visible = False
        Me.NewHorizontalTabGroupToolStripMenuItem.Visible = False
        Me.NewVerticalTabGroupToolStripMenuItem.Visible = False
        Me.CloseAllButThisToolStripMenuItem.Enabled = False
        Me.ToolStripMenuItem1.Visible = False

        ' With a single child form there is nothing else to close and no other group to move to,
        ' so these options need more than one child.
        If Me.MdiChildren.GetLength(0) > 1 Then
            Me.CloseAllButThisToolStripMenuItem.Enabled = True
        End If

        If Me.MdiChildren.GetLength(0) > 1 Then
            If Me.FindPreviousGroup(Me.CurrentContextTab.Group) IsNot Nothing Then
                Me.MoveToPreviousTabGroupToolStripMenuItem.Visible = True
                Me.ToolStripMenuItem1.Visible = True
            End If
            If Me.FindNextGroup(Me.CurrentContextTab.Group) IsNot Nothing Then
                Me.MoveToNextTabGroupToolStripMenuItem.Visible = True
                Me.ToolStripMenuItem1.Visible = True
            End If
        End If

        ' A new group can only be split off when the tab shares its group; an existing split
        ' offers only its own direction, because CreateNewGroup would otherwise first merge every
        ' group back together.
        If Me.MdiChildren.GetLength(0) > 1 AndAlso Not Me.TabOnOwnInGroup(Me.CurrentContextTab) Then
            If Me.CurrentTabOrientation = CCCTabSplitterEnum.Horizontal Then
                Me.NewHorizontalTabGroupToolStripMenuItem.Visible = True
            ElseIf Me.CurrentTabOrientation = CCCTabSplitterEnum.Vertical Then
                Me.NewVerticalTabGroupToolStripMenuItem.Visible = True
            Else
                Me.NewHorizontalTabGroupToolStripMenuItem.Visible = True
                Me.NewVerticalTabGroupToolStripMenuItem.Visible = True
            End If
            Me.ToolStripMenuItem1.Visible = True
        End If
    End Sub

    Private m_CurrentContextTab As Janus.Windows.UI.Dock.UIMdiChildTab = Nothing
    ''' <summary>
    ''' Set by a right-click on a tab or by SetCurrentContextTab, and read by all the tab context
    ''' menu handlers; it is not cleared when that tab's form closes.
    ''' </summary>
    Protected Property CurrentContextTab() As Janus.Windows.UI.Dock.UIMdiChildTab
        Get
            Return m_CurrentContextTab
        End Get
        Set(ByVal Value As Janus.Windows.UI.Dock.UIMdiChildTab)
            m_CurrentContextTab = Value
        End Set
    End Property

    ''' <summary>
    ''' Selecting a tab means activating its form, which the tab manager then shows as the current
    ''' tab.
    ''' </summary>
    Protected Sub SelectTab(ByVal Tab As Janus.Windows.UI.Dock.UIMdiChildTab)
        Tab.Form.Activate()
    End Sub

    Private Sub MainFormPanelManager_GroupSelectedPanelChanged(ByVal sender As Object, ByVal e As Janus.Windows.UI.Dock.GroupSelectedPanelChangedEventArgs) Handles MainFormPanelManager.GroupSelectedPanelChanged
    End Sub

    Private Sub UiPanelManager1_MdiTabMouseDown(ByVal sender As Object, ByVal e As Janus.Windows.UI.Dock.MdiTabMouseEventArgs) Handles MainFormPanelManager.MdiTabMouseDown
        OpenContextMenu(e)
    End Sub

    ''' <summary>
    ''' A right-click records and selects the tab before the menu opens, so the Opening handler
    ''' builds its options for that tab; a middle-click closes the tab's form straight away.
    ''' </summary>
    Protected Overridable Sub OpenContextMenu(ByVal e As Janus.Windows.UI.Dock.MdiTabMouseEventArgs)
        If e.Button = MouseButtons.Right Then
            CurrentContextTab = e.Tab
            SelectTab(e.Tab)
            Me.ContextMenuStrip1.Show(System.Windows.Forms.Cursor.Position.X, System.Windows.Forms.Cursor.Position.Y)
        ElseIf e.Button = MouseButtons.Middle Then
            If e.Tab IsNot Nothing Then
                e.Tab.Form.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' MdiChildren returns an array copy, so closing forms while looping does not change the
    ''' collection being walked.
    ''' </summary>
    Protected Overridable Sub CloseAllChildForms()
        For Each ChildForm As Form In Me.MdiChildren
            CloseForm(ChildForm)
        Next
    End Sub

    ''' <summary>
    ''' Passing Nothing closes nothing; the form to keep is compared with Equals.
    ''' </summary>
    Protected Overridable Sub CloseAllButThis(ByVal FormToKeepOpen As Form)
        If FormToKeepOpen IsNot Nothing Then
            For Each ChildForm As Form In Me.MdiChildren
                If Not ChildForm.Equals(FormToKeepOpen) Then
                    CloseForm(ChildForm)
                End If
            Next
        End If
    End Sub

    Private Sub CloseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseToolStripMenuItem.Click
        If CurrentContextTab IsNot Nothing AndAlso CurrentContextTab.Form IsNot Nothing Then
            CloseForm(CurrentContextTab.Form)
        End If
    End Sub

    ''' <summary>
    ''' Single point through which the tab menu closes forms, so an inheriting form can override it
    ''' to change how every close happens.
    ''' </summary>
    Protected Overridable Sub CloseForm(ByVal FormToClose As Form)
        If FormToClose IsNot Nothing Then
            FormToClose.Close()
        End If
    End Sub

    Private Sub CloseAllButThisToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseAllButThisToolStripMenuItem.Click
        If CurrentContextTab IsNot Nothing AndAlso CurrentContextTab.Form IsNot Nothing Then
            CloseAllButThis(CurrentContextTab.Form)
        End If
    End Sub

    Private Sub CloseAllTabsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseAllTabsToolStripMenuItem.Click
        CloseAllChildForms()
    End Sub

    Private Sub FloatToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FloatToolStripMenuItem.Click
        FloatForm(Me.CurrentContextTab.Form)
    End Sub

    ''' <summary>
    ''' Forms detached by FloatForm, removed again by DockForm.
    ''' </summary>
    Private m_FloatingForms As New List(Of Form)
    Private m_PanelLastVisible As Boolean = False
    Public ReadOnly Property FloatingForms As List(Of Form)
        Get
            Return m_FloatingForms
        End Get
    End Property
    ''' <summary>
    ''' Turns an MDI child into a top-level window placed 40 pixels right of and below where it was
    ''' on screen, e.g. a form at screen point (100, 200) reopens at (140, 240). The screen point
    ''' must be read before MdiParent is cleared, because afterwards the form's coordinates no
    ''' longer refer to the MDI client.
    ''' </summary>
    Protected Overridable Sub FloatForm(ByVal frm As Form)
        If frm IsNot Nothing Then
            ' Whether tabs are split is read before the form leaves the MDI client; when they are,
            ' the floating form is given the main form's client size.
            Dim blnMultipleTabGroups As Boolean = (Me.MainFormPanelManager.MdiTabGroups.Length > 1)
            Dim p As Point
            ' Work out the position of the form on the screen
            p = frm.PointToScreen(New Point(0, 0))
            ' Float the form
            frm.MdiParent = Nothing
            ' Work out where it should go in the new window
            p.Offset(40, 40)
            ' Set the location in the new window
            frm.Location = p
            ' Set the size
            If blnMultipleTabGroups Then
                frm.Size = Me.ClientSize
            End If
            ' Show it in the taskbar
            frm.ShowInTaskbar = True

            ' Once floated, the form no longer drives the main window's context, so the current
            ' context is cleared.
            m_FloatingForms.Add(frm)
            ' Clear the context
            CCCApplicationContext.SetCurrentContext(Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Reverses FloatForm: the form leaves the taskbar, becomes an MDI child again, is dropped from
    ''' FloatingForms and is made the active child.
    ''' </summary>
    Friend Overridable Sub DockForm(ByVal frm As Form)
        If frm IsNot Nothing Then
            frm.ShowInTaskbar = False
            frm.MdiParent = Me
            m_FloatingForms.Remove(frm)
            Me.ActivateMdiChild(frm)
        End If
    End Sub
#Region "Tab groups"


    ''' <summary>
    ''' Returns the group just before CurrentGroup in MdiTabGroups order: Nothing when CurrentGroup
    ''' is first or Nothing, and the last group when CurrentGroup is not in the collection at all.
    ''' </summary>
    Private Function FindPreviousGroup(ByVal CurrentGroup As Janus.Windows.UI.Dock.UIMdiTabGroup) As Janus.Windows.UI.Dock.UIMdiTabGroup
        If CurrentGroup Is Nothing Then
            Return Nothing
        Else
            Dim LastGroup As Janus.Windows.UI.Dock.UIMdiTabGroup = Nothing
            For Each g As Janus.Windows.UI.Dock.UIMdiTabGroup In Me.MainFormPanelManager.MdiTabGroups
                If g.Equals(CurrentGroup) Then
                    Exit For
                End If
                LastGroup = g
            Next
            Return LastGroup
        End If
    End Function

    ''' <summary>
    ''' Returns the group right after CurrentGroup, or Nothing when CurrentGroup is last, missing or
    ''' Nothing.
    ''' </summary>
    Private Function FindNextGroup(ByVal CurrentGroup As Janus.Windows.UI.Dock.UIMdiTabGroup) As Janus.Windows.UI.Dock.UIMdiTabGroup
        If CurrentGroup Is Nothing Then
            Return Nothing
        Else
            Dim blnFoundGroup As Boolean = False
            Dim NextGroup As Janus.Windows.UI.Dock.UIMdiTabGroup = Nothing
            For Each g As Janus.Windows.UI.Dock.UIMdiTabGroup In Me.MainFormPanelManager.MdiTabGroups
                If g.Equals(CurrentGroup) Then
                    blnFoundGroup = True
                ElseIf blnFoundGroup Then
                    NextGroup = g
                    Exit For    ' Note we only ever need the next group
                End If
            Next
            Return NextGroup
        End If
    End Function

    Protected Function GetGroupTabCount(ByVal TabGroup As Janus.Windows.UI.Dock.UIMdiTabGroup) As Integer
        Return TabGroup.MdiTabs.Length
    End Function

    ''' <summary>
    ''' True when the tab is the only one in its group, in which case splitting it into a new group
    ''' would leave its old group empty.
    ''' </summary>
    Private Function TabOnOwnInGroup(ByVal tab As Janus.Windows.UI.Dock.UIMdiChildTab) As Boolean
        Dim Group As Janus.Windows.UI.Dock.UIMdiTabGroup = tab.Group
        Dim count As Integer = GetGroupTabCount(Group)
        Return count <= 1
    End Function

    Protected Function GetFirstTabGroup() As Janus.Windows.UI.Dock.UIMdiTabGroup
        ' the MdiTabGroups collection is always ordered in the order that the groups were created.
        Return Me.MainFormPanelManager.MdiTabGroups(0)
    End Function

    ''' <summary>
    ''' Gathers every tab from every group into one array, growing it by each group's tab count; for
    ''' groups of 2 and 3 tabs the array is resized to length 2, then 5. With no groups it returns
    ''' Nothing.
    ''' </summary>
    Private Function GetAllTabs() As Janus.Windows.UI.Dock.UIMdiChildTab()
        Dim TabArray() As Janus.Windows.UI.Dock.UIMdiChildTab = Nothing
        Dim Index As Integer = 0
        For Each g As Janus.Windows.UI.Dock.UIMdiTabGroup In Me.MainFormPanelManager.MdiTabGroups
            ReDim Preserve TabArray(Index + g.MdiTabs.Length - 1)
            For Each t As Janus.Windows.UI.Dock.UIMdiChildTab In g.MdiTabs
                TabArray(Index) = t
                Index += 1
            Next
        Next
        Return TabArray
    End Function

    ''' <summary>
    ''' Collapses any split by moving every tab into the first group; GetAllTabs takes a snapshot
    ''' first, so the moves do not disturb the loop.
    ''' </summary>
    Private Sub ClearAllTabGroups()
        Dim FirstGroup As Janus.Windows.UI.Dock.UIMdiTabGroup = GetFirstTabGroup()
        For Each t As Janus.Windows.UI.Dock.UIMdiChildTab In GetAllTabs()
            If Not t.Group.Equals(FirstGroup) Then
                t.MoveTo(FirstGroup)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Splits the tab into a new group in the requested direction. GroupOrientation is one setting
    ''' for the whole manager, so when groups already run the other way they are merged first; any
    ''' other type merges all groups and creates none.
    ''' </summary>
    Public Sub CreateNewGroup(ByVal TabGroupType As CCCTabSplitterEnum, ByVal Tab As Janus.Windows.UI.Dock.UIMdiChildTab)
        If TabGroupType = CCCTabSplitterEnum.Horizontal Then
            If Me.CurrentTabOrientation <> CCCTabSplitterEnum.None AndAlso Me.CurrentTabOrientation <> CCCTabSplitterEnum.Horizontal Then
                ClearAllTabGroups()
            End If
            ' Set the splitter to be horizontal
            Me.MainFormPanelManager.TabbedMdiSettings.GroupOrientation = Janus.Windows.UI.Dock.MdiGroupOrientation.Horizontal
            Me.MainFormPanelManager.NewMdiTabGroup(Tab)
        ElseIf TabGroupType = CCCTabSplitterEnum.Vertical Then
            If Me.CurrentTabOrientation <> CCCTabSplitterEnum.None AndAlso Me.CurrentTabOrientation <> CCCTabSplitterEnum.Vertical Then
                ClearAllTabGroups()
            End If
            ' Set the splitter to be vertical
            Me.MainFormPanelManager.TabbedMdiSettings.GroupOrientation = Janus.Windows.UI.Dock.MdiGroupOrientation.Vertical
            Me.MainFormPanelManager.NewMdiTabGroup(Tab)
        Else
            ' Set the splitter to be none
            ClearAllTabGroups()
        End If
    End Sub

    Private Sub NewHorizontalTabGroupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewHorizontalTabGroupToolStripMenuItem.Click
        CreateNewGroup(CCCTabSplitterEnum.Horizontal, Me.CurrentContextTab)
    End Sub

    Private Sub NewVerticalTabGroupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewVerticalTabGroupToolStripMenuItem.Click
        CreateNewGroup(CCCTabSplitterEnum.Vertical, Me.CurrentContextTab)
    End Sub

    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        ' Need to set up the right options here
        SetUpContextMenu()
    End Sub

    ''' <summary>
    ''' Both move handlers act on CurrentContextTab, which SetUpContextMenu used when deciding to
    ''' show these items.
    ''' </summary>
    Private Sub MoveToNextTabGroupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveToNextTabGroupToolStripMenuItem.Click
        Dim NextGroup As Janus.Windows.UI.Dock.UIMdiTabGroup = Me.FindNextGroup(Me.CurrentContextTab.Group)
        If NextGroup IsNot Nothing Then
            Me.CurrentContextTab.MoveTo(NextGroup)
        End If
    End Sub

    Private Sub MoveToPreviousTabGroupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveToPreviousTabGroupToolStripMenuItem.Click
        Dim PreviousGroup As Janus.Windows.UI.Dock.UIMdiTabGroup = Me.FindPreviousGroup(Me.CurrentContextTab.Group)
        If PreviousGroup IsNot Nothing Then
            Me.CurrentContextTab.MoveTo(PreviousGroup)
        End If
    End Sub
#End Region

#Region "CCC Panels"
    ''' <summary>
    ''' Holding Ctrl while a form is opened passes True to the form opener; otherwise its default
    ''' overload is used.
    ''' </summary>
    Public Sub OpenFormMDI(ByVal FormToOpen As Form)
        If My.Computer.Keyboard.CtrlKeyDown Then
            CCCFormOpener.OpenFormMDI(FormToOpen, True)
        Else
            CCCFormOpener.OpenFormMDI(FormToOpen)
        End If
    End Sub
#Region "Properties"
    ''' <summary>
    ''' An instance kept only so its ContextChanged and HelpContextChanged events reach the handlers
    ''' below.
    ''' </summary>
    Private WithEvents AppContext As New CCCApplicationContext
#Region "To toggle whether panel options are visible"

    ''' <summary>
    ''' Open means the panel area is both pinned (not auto-hidden) and visible; setting it only
    ''' changes the auto-hide state, not visibility.
    ''' </summary>
    Public Property PanelIsOpen() As Boolean
        Get
            Return Not pnlMain.AutoHide And Me.PanelIsVisible
        End Get
        Set(ByVal Value As Boolean)
            pnlMain.AutoHide = Not Value
        End Set
    End Property

    ''' <summary>
    ''' A request to show the panel area is turned into hide when licensing is in use and the core
    ''' licence is not valid; if that check throws, the request goes through unchanged.
    ''' </summary>
    Public Property PanelIsVisible() As Boolean
        Get
            Return pnlMain.Visible
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                Try
                    If CCCFeatures.UseLicensing AndAlso Not DoesHaveValidCoreLicence() Then
                        Value = False
                    End If
                Catch ex As Exception
                End Try
            End If
            pnlMain.Visible = Value
        End Set
    End Property

    ''' <summary>
    ''' Starts as Lists before any selection is made; the setter stores the value even when
    ''' ActivatePanel cannot act on it.
    ''' </summary>
    Private m_SelectedPanel As CCCPanelPage = CCCPanelPage.Lists
    Public Property SelectedPanel() As CCCPanelPage
        Get
            Return m_SelectedPanel
        End Get
        Set(ByVal Value As CCCPanelPage)
            m_SelectedPanel = Value
            ActivatePanel(Value)
        End Set
    End Property

    ''' <summary>
    ''' Activates the Janus panel matching the value, but only while the panel area is visible; None
    ''' has no branch and activates nothing.
    ''' </summary>
    Protected Overridable Sub ActivatePanel(value As CCCPanelPage)
        If PanelIsVisible Then
            If value = CCCPanelPage.Help Then
                pnlHelp.Activate()
            ElseIf value = CCCPanelPage.Lists Then
                pnlContextList.Activate()
            ElseIf value = CCCPanelPage.Messages Then
                pnlContextMsg.Activate()
            ElseIf value = CCCPanelPage.Reports Then
                pnlContextReport.Activate()
            ElseIf value = CCCPanelPage.Notes Then
                pnlNotes.Activate()
            ElseIf value = CCCPanelPage.Commands Then
                pnlContextCmds.Activate()
            ElseIf value = CCCPanelPage.RecentItems Then
                pnlContextRecent.Activate()
            ElseIf value = CCCPanelPage.Attachments Then
                pnlContextAttachment.Activate()
            ElseIf value = CCCPanelPage.Custom Then
                pnlContextCustom.Activate()
            ElseIf value = CCCPanelPage.Audit Then
                pnlAudit.Activate()
            End If
        End If
    End Sub



#End Region

    ''' <summary>
    ''' Refreshes the notes and copies the list's caption onto the Janus panel tab; runs on every
    ''' context change through OnContextChanged.
    ''' </summary>
    Public Sub ReloadNotesPanel()
        If ShowNotesPanel AndAlso NoteListPanel IsNot Nothing Then
            NoteListPanel.RefreshNotes()
            Me.pnlNotes.Text = NoteListPanel.PanelPageCaption
        End If
    End Sub

    ''' <summary>
    ''' Reloads attachments and forces the panel to recompute its caption; does nothing while the
    ''' panel is switched off or not yet created.
    ''' </summary>
    Public Sub ReloadAttachmentPanel()
        If ShowAttachmentsPanel AndAlso AttachmentPanel IsNot Nothing Then
            AttachmentPanel.ReloadAttachments()
            AttachmentPanel.ForceRefreshContextPanelCaption()
        End If
    End Sub

    Public Sub ReloadListPanel()
        If ShowListsPanel AndAlso ListPanel IsNot Nothing Then
            ListPanel.RefreshLists()
        End If
    End Sub

    Public Sub ReloadRecentRecordPanel()
        If ShowRecentRecordsPanel AndAlso RecentRecordsPanel IsNot Nothing Then
            RecentRecordsPanel.RefreshRecentRecords()
        End If
    End Sub

    Public Sub UpdateHelpPanel(ByVal CurrentHelpContext As ICCCApplicationContext)
        If HelpPanel IsNot Nothing Then
            HelpPanel.UpdateHelpContextIfNeeded(CurrentHelpContext)
        End If
    End Sub
#Region "Context triggered"

    ''' <summary>
    ''' Every change of application context reloads the notes panel so its notes follow the current
    ''' record.
    ''' </summary>
    Private Sub OnContextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AppContext.ContextChanged
        ReloadNotesPanel()
    End Sub
    Private Sub AppContext_HelpContextChanged(sender As Object, e As EventArgs) Handles AppContext.HelpContextChanged
        ' The new help context is read from the shared CCCApplicationContext state rather than
        ' from the event arguments.
        Dim Value As ICCCApplicationContext = CCCApplicationContext.GetCurrentHelpContext
        UpdateHelpPanel(Value)
    End Sub
#End Region

#Region "To toggle whether specific options are visible"
    ''' <summary>
    ''' Each Show* setter stores the flag and calls SetupPanels at once, so changing several flags
    ''' in a row rebuilds and recloses the panels each time; panels already created are not removed
    ''' when a flag turns off, only closed.
    ''' </summary>
    Private m_blnShowRecentRecordsPanel As Boolean = True
    <System.ComponentModel.DefaultValue(True)> _
    Public Property ShowRecentRecordsPanel() As Boolean
        Get
            Return m_blnShowRecentRecordsPanel
        End Get
        Set(ByVal Value As Boolean)
            m_blnShowRecentRecordsPanel = Value
            SetupPanels()
        End Set
    End Property

    Private m_blnShowReportsPanel As Boolean = True
    <System.ComponentModel.DefaultValue(True)> _
    Public Property ShowReportsPanel() As Boolean
        Get
            Return m_blnShowReportsPanel
        End Get
        Set(ByVal Value As Boolean)
            m_blnShowReportsPanel = Value
            SetupPanels()
        End Set
    End Property

    Private m_blnShowMessagesPanel As Boolean = True
    <System.ComponentModel.DefaultValue(True)> _
    Public Property ShowMessagesPanel() As Boolean
        Get
            Return m_blnShowMessagesPanel
        End Get
        Set(ByVal Value As Boolean)
            m_blnShowMessagesPanel = Value
            SetupPanels()
        End Set
    End Property

    Private m_blnShowListsPanel As Boolean = True
    <System.ComponentModel.DefaultValue(True)> _
    Public Property ShowListsPanel() As Boolean
        Get
            Return m_blnShowListsPanel
        End Get
        Set(ByVal Value As Boolean)
            m_blnShowListsPanel = Value
            SetupPanels()
        End Set
    End Property

    ''' <summary>
    ''' Notes, Commands and Attachments default to off; the others default to on.
    ''' </summary>
    Private m_blnShowNotesPanel As Boolean
    <System.ComponentModel.DefaultValue(False)> _
    Public Property ShowNotesPanel() As Boolean
        Get
            Return m_blnShowNotesPanel
        End Get
        Set(ByVal Value As Boolean)
            m_blnShowNotesPanel = Value
            SetupPanels()
        End Set
    End Property

    Private m_blnShowCommandsPanel As Boolean
    <System.ComponentModel.DefaultValue(False)> _
    Public Property ShowCommandsPanel() As Boolean
        Get
            Return m_blnShowCommandsPanel
        End Get
        Set(ByVal Value As Boolean)
            m_blnShowCommandsPanel = Value
            SetupPanels()
        End Set
    End Property

    Private m_blnShowAttachmentsPanel As Boolean
    <System.ComponentModel.DefaultValue(False)> _
    Public Property ShowAttachmentsPanel() As Boolean
        Get
            Return m_blnShowAttachmentsPanel
        End Get
        Set(ByVal Value As Boolean)
            m_blnShowAttachmentsPanel = Value
            SetupPanels()
        End Set
    End Property

    Private m_blnShowHelpPanel As Boolean = True
    <System.ComponentModel.DefaultValue(True)> _
    Public Property ShowHelpPanel() As Boolean
        Get
            Return m_blnShowHelpPanel
        End Get
        Set(ByVal Value As Boolean)
            m_blnShowHelpPanel = Value
            SetupPanels()
        End Set
    End Property

    Private m_blnShowAuditPanel As Boolean = True
    <System.ComponentModel.DefaultValue(True)> _
    Public Property ShowAuditPanel() As Boolean
        Get
            Return m_blnShowAuditPanel
        End Get
        Set(ByVal Value As Boolean)
            m_blnShowAuditPanel = Value
            SetupPanels()
        End Set
    End Property
#End Region
#End Region


#Region "Add and remove controls"
    ''' <summary>
    ''' Can only turn panels off: each flag is ANDed with its feature switch, and the fields are
    ''' written directly so SetupPanels does not run for each one; the notes, commands, attachments
    ''' and audit panels are left as they are.
    ''' </summary>
    Protected Overridable Sub DisablePanelsBasedOnFeatures()
        m_blnShowMessagesPanel = m_blnShowMessagesPanel AndAlso CCCFeatures.IsMessagingEnabled
        m_blnShowReportsPanel = m_blnShowReportsPanel AndAlso CCCFeatures.IsReportingEnabled
        m_blnShowRecentRecordsPanel = m_blnShowRecentRecordsPanel AndAlso CCCFeatures.EnableRecentRecords
        m_blnShowHelpPanel = m_blnShowHelpPanel AndAlso CCCFeatures.IsHelpEnabled
    End Sub

    ''' <summary>
    ''' Creates each switched-on panel inside its container, but only once the form reports Created
    ''' and not at design time; before that, SetupPanels only sets the Closed flags.
    ''' </summary>
    Protected Overridable Sub EnsurePanelsAreCreated()
        If Me.Created AndAlso Not IsDesignTime Then

            If m_blnShowHelpPanel Then
                HelpPanel = Me.EnsureContextPanelAddedToContainer(Of CCCHelpContextPanel)(Me.pnlHelpContainer)
            End If
            If m_blnShowListsPanel Then
                ListPanel = Me.EnsureContextPanelAddedToContainer(Of CCCListContextPanel)(Me.pnlContextListContainer)
            End If
            If m_blnShowReportsPanel Then
                ' The report, message, command and developer panels are created without keeping a
                ' typed handle, so no Reload method here can reach them.
                Me.EnsureContextPanelAddedToContainer(Of CCCReportContextPanel)(Me.pnlContextReportContainer)
            End If
            If m_blnShowMessagesPanel Then
                Me.EnsureContextPanelAddedToContainer(Of CCCMessageContextPanel)(Me.pnlContextMsgContainer)
            End If
            If m_blnShowNotesPanel Then
                NoteListPanel = Me.EnsureContextPanelAddedToContainer(Of CCCNoteList)(Me.pnlNotesContainer)
                Me.pnlNotes.Image = BrivaBexResourcesLibrary.Notes
            End If
            If m_blnShowAttachmentsPanel Then
                AttachmentPanel = Me.EnsureContextPanelAddedToContainer(Of CCCAttachmentContextPanel)(Me.pnlContextAttachmentContainer)
            End If
            If m_blnShowRecentRecordsPanel Then
                RecentRecordsPanel = Me.EnsureContextPanelAddedToContainer(Of CCCRecentRecordContextPanel)(Me.pnlContextRecentContainer)
            End If
            If m_blnShowCommandsPanel Then
                Me.EnsureContextPanelAddedToContainer(Of CCCCommandContextPanel)(Me.pnlContextCmdsContainer)
            End If
            If m_blnShowAuditPanel Then
                AuditPanel = Me.EnsureContextPanelAddedToContainer(Of CCCAuditRecordPanel)(Me.pnlAuditContainer)
            End If
            ' The developer panel goes into the Custom container, which is why CCCPanelPage.Custom
            ' activates it.
            If ShowDeveloperPanel Then
                Me.EnsureContextPanelAddedToContainer(Of CCCDeveloperContextPanel)(Me.pnlContextCustomContainer)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The typed handles are cleared before the controls are disposed, so the Reload methods see
    ''' Nothing rather than a disposed panel; an error is only traced, which can leave some
    ''' containers still filled.
    ''' </summary>
    Public Overridable Sub RemoveAllPanels()
        Try
            HelpPanel = Nothing
            NoteListPanel = Nothing
            ListPanel = Nothing
            RecentRecordsPanel = Nothing
            AttachmentPanel = Nothing
            AuditPanel = Nothing
            DisposeChildControls(Me.pnlHelpContainer)
            DisposeChildControls(Me.pnlContextListContainer)
            DisposeChildControls(Me.pnlContextReportContainer)
            DisposeChildControls(Me.pnlContextMsgContainer)
            DisposeChildControls(Me.pnlNotesContainer)
            DisposeChildControls(Me.pnlContextAttachmentContainer)
            DisposeChildControls(Me.pnlContextRecentContainer)
            DisposeChildControls(Me.pnlContextCmdsContainer)
            DisposeChildControls(Me.pnlAuditContainer)
            DisposeChildControls(Me.pnlContextCustomContainer)
        Catch ex As Exception
            TraceMessage("RemoveAllPanels error: {0}", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Always disposes the control at index 0, because each dispose takes it out of the collection
    ''' and moves the next one up.
    ''' </summary>
    Private Shared Sub DisposeChildControls(ByVal Container As Control)
        ' Disposing a child also removes it from the container.
        Do While Container.Controls.Count > 0
            Container.Controls(0).Dispose()
        Loop
    End Sub
#End Region


    ''' <summary>
    ''' The developer panel needs both a development environment and its feature switch.
    ''' </summary>
    Protected Overridable ReadOnly Property ShowDeveloperPanel() As Boolean
        Get
            Return IsDevelopmentEnvironment() AndAlso CCCFeatures.IsDeveloperPanelEnabled
        End Get
    End Property

    ''' <summary>
    ''' Creates and fills the container only when it is empty; otherwise the existing first child is
    ''' returned as T, or Nothing if it is some other type. This is what makes repeated SetupPanels
    ''' calls reuse the panels already there.
    ''' </summary>
    Protected Overridable Function EnsureContextPanelAddedToContainer(Of T As Control)(ByVal Container As Control) As T
        Dim ctl As T
        If Container.Controls.Count = 0 Then
            ctl = CCCObjectFactory.CreateObject(Of T)(Me)
            ctl.Dock = DockStyle.Fill
            Container.Controls.Clear()
            AddControl(Container, ctl)
            Dim cctl As CCCbaseContextPanel = TryCast(ctl, CCCbaseContextPanel)
            If cctl IsNot Nothing Then
                Dim contextPanelUpdater As New CCCContextPanelUpdater(cctl)
            End If
        Else
            ctl = TryCast(Container.Controls(0), T)
        End If
        Return ctl
    End Function

    ''' <summary>
    ''' Creates any missing panels, then closes each Janus panel whose flag is off and reopens each
    ''' whose flag is on, and finally shows or hides the whole panel area.
    ''' </summary>
    Protected Overridable Sub SetupPanels()
        EnsurePanelsAreCreated()
        pnlHelp.Closed = Not m_blnShowHelpPanel
        pnlContextList.Closed = Not m_blnShowListsPanel
        pnlContextReport.Closed = Not m_blnShowReportsPanel
        pnlContextMsg.Closed = Not m_blnShowMessagesPanel
        pnlContextRecent.Closed = Not m_blnShowRecentRecordsPanel
        pnlContextAttachment.Closed = Not m_blnShowAttachmentsPanel
        pnlContextCmds.Closed = Not m_blnShowCommandsPanel
        pnlAudit.Closed = Not m_blnShowAuditPanel
        pnlContextCustom.Closed = Not ShowDeveloperPanel
        pnlNotes.Closed = Not m_blnShowNotesPanel
        HidePanelAreaIfNotNeeded()
    End Sub

    ''' <summary>
    ''' The panel area is hidden only when all nine flags are off; the developer panel is not
    ''' counted, so it cannot keep the area visible on its own.
    ''' </summary>
    Protected Overridable Sub HidePanelAreaIfNotNeeded()
        If Not m_blnShowHelpPanel AndAlso
                Not m_blnShowNotesPanel AndAlso
                Not m_blnShowListsPanel AndAlso
                Not m_blnShowReportsPanel AndAlso
                Not m_blnShowMessagesPanel AndAlso
                Not m_blnShowCommandsPanel AndAlso
                Not m_blnShowRecentRecordsPanel AndAlso
                Not m_blnShowAttachmentsPanel AndAlso
                Not m_blnShowAuditPanel Then
            Me.PanelIsVisible = False
        Else
            Me.PanelIsVisible = True
        End If
    End Sub

    ''' <summary>
    ''' When a collapsed pnlMain is expanded it is pinned open, then the selected context panel is
    ''' marked selected and asked to set its context; if that panel is the notes list, its notes are
    ''' refreshed instead. Errors here are ignored.
    ''' </summary>
    Private Sub MainFormPanelManager_PanelAutoHideActiveChanged(ByVal sender As Object, ByVal e As Janus.Windows.UI.Dock.PanelActionEventArgs) Handles MainFormPanelManager.PanelAutoHideActiveChanged
        Try
            If pnlMain.AutoHide Then
                ' Was collapsed now expanded 
                pnlMain.AutoHide = False
                Dim cp As CCCbaseContextPanel = CCCbaseContextPanel.FindContextPanel(Me.pnlMain.SelectedPanel)
                If cp IsNot Nothing Then
                    'this will bring me back from a child Form by mouse clicking in the ContextPanel
                    cp.IsSelected = True
                    cp.SetContext()
                Else
                    Dim np As CCCNoteList = CCCbaseContextPanel.FindContextPanel(Of CCCNoteList)(Me.pnlMain.SelectedPanel)
                    If np IsNot Nothing Then
                        np.RefreshNotes()
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region
#Region "Feature Usage Logging"
    ''' <summary>
    ''' Created at start-up only when feature usage logging is on, and read by CompleteFeatureUsage
    ''' to log the whole application session.
    ''' </summary>
    Private m_FeatureUsage As EvlaVan.TorbeRel.VallaDor.FENSALIXFeatureUsageLibrary
    Protected Overrides Sub StartFeatureUsage()
        If EnableFeatureUsageLogging Then
            m_FeatureUsage = CCCObjectFactory.CreateObject(Of CCCFeatureUsageLibrary)(Me)
            m_FeatureUsage.StartTime = CCCDateTimeLibrary.Now
        End If
    End Sub

    ''' <summary>
    ''' Session start and end calls go to the feature usage library only when UseCountlyLogging is
    ''' set.
    ''' </summary>
    Protected Overridable Sub StartCountlySession()
        If UseCountlyLogging Then
            CCCFeatureUsageLibrary.StartCountlySession()
        End If
    End Sub

    Protected Overridable Sub EndCountlySession()
        If UseCountlyLogging Then
            CCCFeatureUsageLibrary.EndCountlySession()
        End If
    End Sub

    ''' <summary>
    ''' Logs the application's session time, then saves all collected usage data; a save failure is
    ''' rethrown when ShouldOptimiseForDebugging is true and shown to the user otherwise.
    ''' </summary>
    Protected Overrides Sub CompleteFeatureUsage()
        If EnableFeatureUsageLogging Then
            If Not Me.DesignMode AndAlso m_FeatureUsage IsNot Nothing Then
                m_FeatureUsage.EndTime = CCCDateTimeLibrary.Now
                m_FeatureUsage.LogFeatureUsage(Me.ProductName, FeatureUsageType.Application)
            End If

            ' Save any usage data that has been added
            Try
                CCCFeatureUsageLibrary.SaveAnyFeatureUsageData()
            Catch ex As Exception
                If ShouldOptimiseForDebugging() Then
                    Throw
                Else
                    ShowExceptionMessage(ex, Me, Nothing)
                End If
            End Try
        End If
    End Sub
#End Region

    ''' <summary>
    ''' With no valid core licence, menus and panels are disabled and the user is asked to enter
    ''' one; with a valid licence, any module alerts are listed. Nothing happens when UseLicensing
    ''' is off.
    ''' </summary>
    Protected Overridable Sub StartLicensing()
        If UseLicensing Then
            If Not DoesHaveValidCoreLicence() Then
                DisableAllMenuItems()
                DisableAllContextPanels()
                Dim AboutBox As CCCbaseAboutBox
                ' A Nothing about box (no derived about box available) switches the messages below
                ' to their variant without an option to enter a licence.
                AboutBox = CreateAboutBoxToEnterLicences()
                ShowMessageWhenNoValidCoreLicence(AboutBox)
            Else
                Dim LicenceAlerts As CCCLicenceAlertItem() = GetModuleLicenceAlerts()
                If LicenceAlerts IsNot Nothing AndAlso LicenceAlerts.Length > 0 Then
                    Dim AboutBox As CCCbaseAboutBox
                    AboutBox = CreateAboutBoxToEnterLicences()
                    ShowLicenceAlertsMessage(AboutBox, LicenceAlerts)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The flag picks between asking the user what to do and pointing them to the user guide; the
    ''' ask variant is used only when an about box exists.
    ''' </summary>
    Protected Overridable Function FindMessageWhenRequiredProductLicenceIsNotPresent(ByVal blnAboutBoxExists As Boolean) As String
        Dim strMessage As String
        Dim strProductName As String = ApplicationInfo_ProductName
        If blnAboutBoxExists Then
            strMessage = String.Format("A licence has Not yet been entered For {0}. You cannot run this software without a valid licence. What would you Like To Do?", strProductName)
        Else
            strMessage = String.Format("A licence has Not yet been entered For {0}. You cannot run this software without a valid licence. Please check the application's user guide for instructions about how to enter the required licence.", strProductName)
        End If
        Return strMessage
    End Function

    ''' <summary>
    ''' The title does not depend on the flag.
    ''' </summary>
    Protected Overridable Function FindMessageTitleWhenRequiredProductLicenceIsNotPresent(ByVal blnAboutBoxExists As Boolean) As String
        Dim strProductName As String = ApplicationInfo_ProductName
        Return String.Format("Please Enter A Valid Licence for {0}", strProductName)
    End Function

    Protected Overridable Sub ShowMessageWhenNoValidCoreLicence(ByVal AboutBox As CCCbaseAboutBox)
        If AboutBox IsNot Nothing Then
            ' The answer is recognised by the caption of the chosen button, so this text must stay
            ' the same as the first button's caption.
            If ShowAskCustomQuestion(FindMessageWhenRequiredProductLicenceIsNotPresent(True), FindMessageTitleWhenRequiredProductLicenceIsNotPresent(True), Me, Nothing, New CCCButtonOption("Enter Licence", "Open about box to enter licence(s)"), New CCCButtonOption("Cancel", "Close this message box"), Nothing, Nothing, Nothing).Caption = "Enter Licence" Then
                AboutBox.ShowLicencesWhenOpened = True
                OpenFormModal(AboutBox, Me)
            End If
        Else
            ShowMessage(FindMessageWhenRequiredProductLicenceIsNotPresent(False), FindMessageTitleWhenRequiredProductLicenceIsNotPresent(False), Me, Nothing, MessageIconType.ErrorMessage, MessageType.DialogMessage)
        End If
    End Sub

    ''' <summary>
    ''' Lists each alert on its own " - " line; with an about box the user may open the licence
    ''' page, otherwise the list is only shown as a status notification.
    ''' </summary>
    Protected Overridable Sub ShowLicenceAlertsMessage(ByVal AboutBox As CCCbaseAboutBox, ByVal LicenceAlerts As CCCLicenceAlertItem())
        Dim sbMessage As New StringBuilder
        sbMessage.AppendLine("The following alerts were generated regarding the installed licences for this product:")
        sbMessage.AppendLine()
        For Each alert As CCCLicenceAlertItem In LicenceAlerts
            sbMessage.Append(" - ")
            sbMessage.AppendLine(alert.ToString())
        Next

        If AboutBox IsNot Nothing Then
            sbMessage.AppendLine("What would you like to do?")
            If ShowAskCustomQuestion(sbMessage.ToString(), "Licences Invalid or Expiring Soon", Me, Nothing, New CCCButtonOption("Manage Licences", "Open about box to enter licence(s)"), New CCCButtonOption("Ignore", "Close this message box"), Nothing, Nothing, Nothing).Caption = "Manage Licences" Then
                AboutBox.ShowLicencesWhenOpened = True
                OpenFormModal(AboutBox, Me)
            End If
        Else
            ShowStatusNotification("Licences Invalid or Expiring Soon", sbMessage.ToString())
        End If
    End Sub

    ''' <summary>
    ''' The object factory returns the base type when no derived about box replaces it, and that
    ''' base box cannot enter licences, so Nothing is returned in that case.
    ''' </summary>
    Protected Overridable Function CreateAboutBoxToEnterLicences() As CCCbaseAboutBox
        Dim AboutBox As CCCbaseAboutBox = CCCObjectFactory.CreateObject(Of CCCbaseAboutBox)(Me)
        If AboutBox.GetType().Equals(GetType(CCCbaseAboutBox)) Then
            ' This version of the about box is just a base box for inheriting from
            Return Nothing
        Else
            Return AboutBox
        End If
    End Function

    ''' <summary>
    ''' Hook for DisableAllMenuItems; this base version disables every item passed in.
    ''' </summary>
    Protected Overridable Function ShouldDisableMenuItem(ByVal MenuItem As ToolStripItem) As Boolean
        ' If we get here then we should disable all menu items
        Return True
    End Function

    ''' <summary>
    ''' Returns the menu only when exactly one MenuStrip is found, so with zero or several strips
    ''' the licence and permission code has no menu to work on.
    ''' </summary>
    Protected Overridable Function FindMainMenuStrip() As MenuStrip
        Dim Menus() As MenuStrip = GetAllChildControls(Of MenuStrip)(Me, False)
        If Menus.Length = 1 Then
            Return Menus(0)
        Else
            Return Nothing
        End If
    End Function


    ''' <summary>
    ''' Only top-level menu items are disabled, which also blocks their drop-downs.
    ''' </summary>
    Public Sub DisableAllMenuItems()
        Dim MenuStrip As MenuStrip = FindMainMenuStrip()
        If MenuStrip IsNot Nothing Then
            For Each ToolItem As ToolStripItem In MenuStrip.Items
                If ShouldDisableMenuItem(ToolItem) Then
                    ToolItem.Enabled = False
                End If
            Next
        End If
    End Sub

    Private Sub DisableAllContextPanels()
        Me.PanelIsVisible = False
    End Sub

    ''' <summary>
    ''' Loads the screen table and, for each screen with a main menu path, enables or disables that
    ''' menu item by whether the current user may open it; screens with no path are skipped.
    ''' </summary>
    Public Overridable Sub DisableAllMenuItemsBasedOnPermissions()
        Dim dt As CCC_ScreenDataTable = CCCObjectFactory.CreateObject(Of CCC_ScreenDataTable)(Me)
        Dim dv As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(dt)
        ' Only the name, menu path and ID columns are loaded for this pass.
        dv.Columns.EnsureColumnsAreSelected(False, False, dt.ScreenNameColumn, dt.MainMenuItemFullPathColumn, dt.ScreenIDColumn)
        dt.TableAdapter.Load(dt, dv)
        For Each row As CCC_ScreenRow In dt
            Dim strPath As String = Nothing
            If Not row.GetIsNull(row.Table.MainMenuItemFullPathColumn) Then
                strPath = row.MainMenuItemFullPath
            End If
            If Len(strPath) > 0 Then
                Dim HasPermission As Boolean = DoesUserHavePermission(CCCAuthenticationLibrary.GetCurrentUserName(Nothing), row.ScreenName, "Open", PermissionObjectType.Screen, False)
                EnableDisableMenuItem(strPath, HasPermission)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Compares menu text with a path element ignoring ampersands and case, so "&amp;File" matches
    ''' "file".
    ''' </summary>
    Private Function MenuItemMatchesPathElement(ByVal mi As System.Windows.Forms.ToolStripMenuItem, ByVal strPathElement As String) As Boolean
        If mi Is Nothing Then
            Return False
        Else
            Return String.Equals(mi.Text.Replace("&", ""), strPathElement.Replace("&", ""), StringComparison.OrdinalIgnoreCase)
        End If
    End Function

    ''' <summary>
    ''' Follows a "|" separated path from the main menu down through drop-downs; for example
    ''' "File|Reports|Sales" finds File, then Reports under it, then Sales. If any element is
    ''' missing, nothing is changed.
    ''' </summary>
    Protected Overridable Sub EnableDisableMenuItem(ByVal strPath As String, ByVal blnEnable As Boolean)
        If Len(strPath) <> 0 Then
            Dim currentMenuItem As ToolStripMenuItem
            currentMenuItem = Nothing
            Dim arrPathElements() As String
            arrPathElements = strPath.Split("|"c)
            For Each strPathElement As String In arrPathElements
                ' The first element is matched against the top-level items; each later element is
                ' matched only within the drop-down of the item found before it.
                If currentMenuItem Is Nothing Then
                    Dim menu As MenuStrip = FindMainMenuStrip()
                    If menu Is Nothing Then
                        Exit For
                    End If
                    Dim found As Boolean = False
                    For Each tsmi As ToolStripItem In menu.Items
                        Dim mi As ToolStripMenuItem = TryCast(tsmi, ToolStripMenuItem)
                        If mi IsNot Nothing AndAlso MenuItemMatchesPathElement(mi, strPathElement) Then
                            currentMenuItem = mi
                            found = True
                            Exit For
                        End If
                    Next
                    If Not found Then
                        currentMenuItem = Nothing
                        Exit For
                    End If
                Else
                    Dim found As Boolean = False
                    For Each tsmi As ToolStripItem In currentMenuItem.DropDownItems
                        Dim mi As ToolStripMenuItem = TryCast(tsmi, ToolStripMenuItem)
                        If mi IsNot Nothing AndAlso MenuItemMatchesPathElement(mi, strPathElement) Then
                            currentMenuItem = mi
                            found = True
                            Exit For
                        End If
                    Next
                    If Not found Then
                        currentMenuItem = Nothing
                        Exit For
                    End If
                End If
            Next
            If currentMenuItem IsNot Nothing Then
                currentMenuItem.Enabled = blnEnable
            End If
        End If
    End Sub

#Region "Show Form In Notification Icon"
    ''' <summary>
    ''' Safe to call from any code path because it only queues the message; the balloon is shown on
    ''' the next TimerShort tick.
    ''' </summary>
    Public Sub ShowNotifyIcon(ByVal Title As String, ByVal Message As String)
        m_Messages.Enqueue(New CCCNotificationMessage() With {.Title = Title, .Message = Message})
    End Sub

    Private m_Messages As New Queue(Of CCCNotificationMessage)()

    ''' <summary>
    ''' Drains the whole queue into one balloon, counting messages per title. For titles "Saved",
    ''' "Saved" and "Error", the title list is "Saved (2 items), Error"; with more than one distinct
    ''' title the balloon says "Messages..." and shows that list, and with one title it shows the
    ''' joined messages cut to 250 characters.
    ''' </summary>
    Private Sub DisplayAnyPendingNotificationMessages()
        If m_Messages.Count > 0 Then
            Dim sDetails As New System.Text.StringBuilder
            Dim sHeaders As New Dictionary(Of String, Integer)

            Do While m_Messages.Count > 0
                Dim m As CCCNotificationMessage
                m = m_Messages.Dequeue()

                Dim countOfHeader As Integer
                ' TryGetValue leaves the count at 0 for a new title, so the first message with a
                ' title counts as 1.
                sHeaders.TryGetValue(m.Title, countOfHeader)
                countOfHeader += 1
                sHeaders(m.Title) = countOfHeader

                If sDetails.Length > 0 Then
                    sDetails.Append(", ")
                End If
                sDetails.Append(m.Message)
            Loop

            Dim strTitle As String
            Dim strMessage As String

            Dim sTitle As New StringBuilder()
            ' Titles are listed in the order the dictionary returns its keys, and a count appears
            ' only after a title that occurred more than once.
            For Each header As String In sHeaders.Keys
                If sTitle.Length > 0 Then
                    sTitle.Append(", ")
                End If
                sTitle.Append(header)
                Dim cnt As Integer = sHeaders(header)
                If cnt > 1 Then
                    sTitle.Append(" (").Append(cnt).Append(" items)")
                End If
            Next

            If sHeaders.Count = 1 Then
                strTitle = sTitle.ToString()
                strMessage = sDetails.ToString()
                strMessage = TruncateText(250, strMessage, True)
            Else
                strTitle = "Messages..."
                strMessage = sTitle.ToString()
            End If


            Me.StatusNotifyIcon.Icon = Me.Icon
            Me.StatusNotifyIcon.Text = Me.Text
            Me.StatusNotifyIcon.Visible = True
            ' The title is passed to EnsureStringIsEnclosed with the application title and ": " as
            ' the opening text before the 4 second balloon is shown.
            strTitle = CCCStringLibrary.EnsureStringIsEnclosed(strTitle, ApplicationInfo_Title & ": ", "")
            Me.StatusNotifyIcon.ShowBalloonTip(4000, strTitle, strMessage, ToolTipIcon.Info)
        End If
    End Sub

    ''' <summary>
    ''' Registers ShowNotificationMessage as the callback for incoming notifications, then updates
    ''' the notification menu text from the cached count.
    ''' </summary>
    Public Overridable Sub EnsureNotificationsIsSetup()
        CCCWebAPICallLibrary.EnsureNotificationsIsSetup(AddressOf ShowNotificationMessage)
        UpdateCountOfNotificationsForMe(False)
    End Sub

    Public Delegate Sub ShowNotificationMessageDelegate(message As Object)

    ''' <summary>
    ''' Background-thread calls re-enter this method on the UI thread through Invoke, and the
    ''' UI-thread call then opens the notification form.
    ''' </summary>
    Public Overridable Sub ShowNotificationMessage(message As Object)
        ' We need to switch back to the UI thread
        If Threading.Thread.CurrentThread.IsBackground Then
            Dim d As New ShowNotificationMessageDelegate(AddressOf ShowNotificationMessage)
            Me.Invoke(d, New Object() {message})
        Else
            ShowNotificationMessageOpenForm(message)
        End If
    End Sub

    Protected Overridable Sub ShowNotificationMessageOpenForm(message As Object)
        CCCNotifications.ShowNotificationMessageOpenForm(message)
    End Sub

#End Region

    ''' <summary>
    ''' Adds the notification menu item once: it needs notifications to be enabled, a menu to exist
    ''' and no item to have been added yet.
    ''' </summary>
    Public Overridable Sub SetupMenuNotifications()
        If IsNotificationEnabled Then
            Dim mainMenu As MenuStrip = GetMenu()
            If (mainMenu IsNot Nothing) AndAlso (m_CCCNotificationMenuItem Is Nothing) Then
                Dim m As New CCCNotificationMenuItem()
                m_CCCNotificationMenuItem = m

                mainMenu.Items.Add(m_CCCNotificationMenuItem)
            End If
        End If
    End Sub

    Protected WithEvents m_CCCNotificationMenuItem As CCCNotificationMenuItem
    ''' <summary>
    ''' Cached count of unread notifications; Nothing means it has to be read from the database on
    ''' the next access.
    ''' </summary>
    Private m_CountOfNotificationsForMe As Integer?
    Public Sub UpdateCountOfNotificationsForMe(ForceRefresh As Boolean)
        If m_CCCNotificationMenuItem IsNot Nothing Then
            If ForceRefresh Then
                m_CountOfNotificationsForMe = Nothing
            End If
            m_CCCNotificationMenuItem.Text = CountOfNotificationsForMe
        End If
    End Sub

    ''' <summary>
    ''' Reads the unread count once and caches it, even when it is 0; a count of 3 gives "3", and 0
    ''' gives an empty string so the menu item shows no number.
    ''' </summary>
    Public ReadOnly Property CountOfNotificationsForMe() As String
        Get
            If Not m_CountOfNotificationsForMe.HasValue Then
                Dim userID As Guid = CCC_SystemUserDataTable.CurrentSystemUserID
                m_CountOfNotificationsForMe = CCC_NotificationDataTable.GetCountOfUnreadNotifications(userID)
            End If
            If m_CountOfNotificationsForMe.HasValue AndAlso m_CountOfNotificationsForMe.Value > 0 Then
                Return m_CountOfNotificationsForMe.Value.ToString()
            Else
                Return ""
            End If
        End Get
    End Property

#Region "Search Menu"
    ''' <summary>
    ''' Menu search index keyed by the item's path text, such as "File-&gt;Open", pointing at the
    ''' real menu item.
    ''' </summary>
    Public Class CCCToolStripItems
        Inherits Dictionary(Of String, ToolStripItem)

    End Class
    ''' <summary>
    ''' A search result entry that keeps its match score for sorting and the menu item it stands
    ''' for, which a click then invokes.
    ''' </summary>
    Public Class CCCToolStripItemsSearchItem
        Inherits ToolStripMenuItem

        Public Sub New(Text As String, Image As Image, onClick As EventHandler)
            MyBase.New(Text, Image, onClick)
        End Sub

        Public Score As Decimal
        Public OriginalItem As ToolStripItem
    End Class

    Protected WithEvents m_MenuSearch As ToolStripTextBox
    Protected WithEvents m_MenuSearchSub As ToolStripMenuItem

    ''' <summary>
    ''' Returns the first MenuStrip found, or Nothing; unlike FindMainMenuStrip it accepts more than
    ''' one strip.
    ''' </summary>
    Public Function GetMenu() As MenuStrip
        Dim Menus() As MenuStrip = GetAllChildControls(Of MenuStrip)(Me)
        Dim MainMenu As MenuStrip = Nothing
        If Menus.Length > 0 Then
            MainMenu = Menus(0)
        End If
        Return MainMenu
    End Function

    ''' <summary>
    ''' Puts a "..." item holding the search text box at the front of the main menu; the text box is
    ''' always index 0 in that drop-down, and results are added after it.
    ''' </summary>
    Public Overridable Sub SetupMenuSearch()
        Dim MainMenu As MenuStrip = GetMenu()
        If MainMenu IsNot Nothing Then
            m_MenuSearch = New ToolStripTextBox()
            m_MenuSearch.Name = "ctlSearch"
            m_MenuSearch.Size = New System.Drawing.Size(250, 19)
            m_MenuSearch.Text = ""

            m_MenuSearchSub = New ToolStripMenuItem()
            m_MenuSearchSub.Name = "ctlSearchSub"
            m_MenuSearchSub.Size = New System.Drawing.Size(8, 19)
            m_MenuSearchSub.Text = "..."
            m_MenuSearchSub.ToolTipText = "Search menu items"

            Dim itm1 As ToolStripItem = Nothing
            If MainMenu.Items.Count > 0 Then
                itm1 = MainMenu.Items(0)
            End If
            ' The item is inserted only when the first menu item is not already named
            ' ctlSearchSub, so a second call does not add a second search item.
            If (itm1 Is Nothing) OrElse itm1.Name <> m_MenuSearchSub.Name Then
                MainMenu.Items.Insert(0, m_MenuSearchSub)
                m_MenuSearchSub.DropDownItems.Insert(0, m_MenuSearch)
            End If
            SetStandardFormAppearance(MainMenu)
        End If
    End Sub

    ''' <summary>
    ''' Walks the menu tree depth first, adding only available, enabled leaf items under keys built
    ''' with "-&gt;", such as "File-&gt;Export-&gt;CSV". Items with empty text or "..." (the search
    ''' item itself) are skipped, and a duplicate key keeps the later item.
    ''' </summary>
    Protected Overridable Sub AddMenuItems(ByVal Item As ToolStripItem, ByVal ParentKey As String, ByVal MenuItems As CCCToolStripItems)
        If Item.Available AndAlso Item.Enabled Then
            Dim it As ToolStripMenuItem = TryCast(Item, ToolStripMenuItem)
            If it IsNot Nothing AndAlso it.Text <> "" AndAlso it.Text <> "..." Then
                Dim strKey As String = it.Text
                If Len(ParentKey) > 0 Then
                    strKey = ParentKey + "->" + strKey
                End If
                If it.DropDownItems.Count > 0 Then
                    For Each ci As ToolStripItem In it.DropDownItems
                        AddMenuItems(ci, strKey, MenuItems)
                    Next
                Else
                    MenuItems(strKey) = it
                End If
            End If
        End If
    End Sub

    Private Sub m_MenuSearchSub_DropDownOpened(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_MenuSearchSub.DropDownOpened
        m_MenuSearch.Focus()
    End Sub

    ''' <summary>
    ''' Down moves keyboard focus out of the text box into the results by sending Tab; Up is
    ''' swallowed; Enter clicks the first entry after the text box, which may be the "No Results"
    ''' item.
    ''' </summary>
    Private Sub m_MenuSearch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles m_MenuSearch.KeyDown
        If e.KeyCode = Keys.Down Then
            SendKeys.Send("{TAB}")
        ElseIf e.KeyCode = Keys.Up Then
            e.SuppressKeyPress = True
        ElseIf e.KeyCode = Keys.Enter Then
            If m_MenuSearchSub.DropDownItems.Count > 1 Then
                m_MenuSearchSub.DropDownItems(1).PerformClick()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Restarts a 500 ms timer on each keystroke, so the search only runs once typing pauses.
    ''' </summary>
    Private Sub m_MenuSearch_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_MenuSearch.TextChanged
        m_Timer.Stop()
        m_Timer.Interval = 500
        m_Timer.Start()
    End Sub

    Private WithEvents m_Timer As New System.Windows.Forms.Timer

    Private Sub m_Timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_Timer.Tick
        m_Timer.Stop()
        MenuSearchTextChanged()
    End Sub

    ''' <summary>
    ''' Rebuilds the result list: every item after the text box is removed, then each indexed item
    ''' that is still available and enabled, scoring above 20, becomes a result. An empty or blank
    ''' search only clears the old results.
    ''' </summary>
    Protected Overridable Sub MenuSearchTextChanged()
        If m_MenuSearchSub.DropDownItems.Count > 1 Then
            ' Removing from the end keeps the text box at index 0 in place.
            For count As Integer = m_MenuSearchSub.DropDownItems.Count - 1 To 1 Step -1
                m_MenuSearchSub.DropDownItems.RemoveAt(count)
            Next
        End If
        Dim strText As String
        strText = m_MenuSearch.Text.Trim()
        If Len(strText) > 0 Then
            Dim List As CCCToolStripItems = GetMenuItems()
            Dim lstSearch As New List(Of CCCToolStripItemsSearchItem)()
            For Each Item As KeyValuePair(Of String, ToolStripItem) In List
                If Item.Value.Available AndAlso Item.Value.Enabled Then
                    Dim intScore As Decimal = DoesTextMatchSearchScore(Item, strText)
                    If intScore > 20 Then
                        Dim strTextToDisplay As String
                        strTextToDisplay = Item.Value.Text
                        If Item.Key.Contains("->") Then
                            ' The parent path is the key without the item text; for key
                            ' "File->Open" and text "Open" this takes "File->", which is passed to
                            ' EnsureStringIsNotEnclosed with "->" as the closing text before it is
                            ' added in brackets after the item text.
                            Dim strParentKey As String = Item.Key.Substring(0, Item.Key.Length - Item.Value.Text.Length)
                            strParentKey = CCCStringLibrary.EnsureStringIsNotEnclosed(strParentKey.Trim(), "", "->")
                            strTextToDisplay &= " (" & strParentKey & ")"
                        End If
                        Dim lstItem As New CCCToolStripItemsSearchItem(strTextToDisplay, Item.Value.Image, AddressOf ItemSearchClicked)
                        lstItem.Score = intScore
                        lstItem.OriginalItem = Item.Value
                        lstSearch.Add(lstItem)
                    End If
                End If
            Next
            If lstSearch.Count > 0 Then
                ' Results are sorted by text and then by score, highest first; the sort is stable,
                ' so equal scores stay in text order. The loop stops once the drop-down holds more
                ' than 20 items, giving the text box plus 20 results.
                For Each smi As CCCToolStripItemsSearchItem In lstSearch.OrderBy(Function(i) i.Text).OrderByDescending(Function(i) i.Score)
                    m_MenuSearchSub.DropDownItems.Add(smi)
                    If m_MenuSearchSub.DropDownItems.Count > 20 Then
                        Exit For
                    End If
                Next
            Else
                Dim lstItem As New ToolStripMenuItem("No Results")
                ' The "No Results" entry has no click handler and uses the read-only grid text
                ' colour.
                lstItem.ForeColor = CCCHSLColour.BlendColours(ReadOnlyColourGridCell, ReadOnlyColourGridCellText, 1)
                m_MenuSearchSub.DropDownItems.Add(lstItem)
            End If
            Me.Refresh()
        End If
    End Sub

    Protected m_MenuItems As CCCToolStripItems
    ''' <summary>
    ''' Builds the search index once and reuses it; menu items added, hidden or disabled later are
    ''' not reflected until m_MenuItems is set back to Nothing.
    ''' </summary>
    Private Function GetMenuItems() As CCCToolStripItems
        Dim mi As MenuStrip = GetMenu()
        If mi IsNot Nothing Then
            If m_MenuItems Is Nothing Then
                Dim List As New CCCToolStripItems
                For Each MenuItem As ToolStripItem In mi.Items
                    If MenuItem.Visible AndAlso MenuItem.Available AndAlso MenuItem.Enabled Then
                        AddMenuItems(MenuItem, Nothing, List)
                    End If
                Next
                m_MenuItems = List
            End If
            Return m_MenuItems
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' For each search term, the best of the text score, 0.6 times the path key score and 0.3 times
    ''' the tooltip score is taken, and the terms are averaged. Two terms scoring 80 and 30 give 55,
    ''' which passes the threshold of 20 in MenuSearchTextChanged.
    ''' </summary>
    Protected Overridable Function DoesTextMatchSearchScore(ByVal Item As KeyValuePair(Of String, ToolStripItem), ByVal SearchTexts As String) As Decimal
        Dim strText As String = DoesTextMatchSearch_CleanText(Item.Value.Text)
        Dim strKey As String = DoesTextMatchSearch_CleanText(Item.Key)
        Dim strToolTip As String = DoesTextMatchSearch_CleanText(Item.Value.ToolTipText)
        Dim intScore As Integer
        Dim lstSearchItems As List(Of String) = CCCDataTable.GetSearchScoreFilterTexts(SearchTexts)
        For Each strSearchText As String In lstSearchItems
            Dim sd As Integer
            Dim keysd As Integer
            Dim tooltipsd As Integer
            Dim tpsd As Integer

            sd = CCCDataTable.GetSearchScore(CCCTypeLibrary.StringType, strText, strSearchText)
            keysd = CInt(0.6D * CCCDataTable.GetSearchScore(CCCTypeLibrary.StringType, strKey, strSearchText))
            tooltipsd = CInt(0.3D * CCCDataTable.GetSearchScore(CCCTypeLibrary.StringType, strToolTip, strSearchText))
            tpsd = sd
            If keysd > tpsd Then
                tpsd = keysd
            End If
            If tooltipsd > tpsd Then
                tpsd = tooltipsd
            End If
            intScore += tpsd
        Next
        ' The division yields a Double, and CInt rounds it to the nearest whole number.
        Return CInt(intScore / lstSearchItems.Count)
    End Function

    ''' <summary>
    ''' Strips ampersands, spaces and dots before scoring, so "Save &amp;As..." is compared as
    ''' "SaveAs".
    ''' </summary>
    Protected Overridable Function DoesTextMatchSearch_CleanText(ByVal Text As String) As String
        If Len(Text) = 0 Then
            Return ""
        Else
            Return Text.Replace("&", "").Replace(" ", "").Replace(".", "")
        End If
    End Function

    ''' <summary>
    ''' The original item is looked up by reference in the cached index and clicked; clearing the
    ''' text afterwards restarts the search timer, which then removes the results.
    ''' </summary>
    Private Sub ItemSearchClicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim Item As CCCToolStripItemsSearchItem = DirectCast(sender, CCCToolStripItemsSearchItem)
        For Each menu As KeyValuePair(Of String, ToolStripItem) In m_MenuItems
            If menu.Value Is Item.OriginalItem Then
                menu.Value.PerformClick()
                Exit For
            End If
        Next
        m_MenuSearch.Text = ""
    End Sub
    ''' <summary>
    ''' F1 without Shift opens help for the selected side panel and marks the key handled only when
    ''' a topic was found; F2 without Shift opens the menu search drop-down.
    ''' </summary>
    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        If Not e.Shift AndAlso e.KeyCode = Keys.F1 Then
            If IsHelpEnabled Then
                e.Handled = OpenHelpFromOtherContextPanels()
            End If
        ElseIf Not e.Shift AndAlso e.KeyCode = Keys.F2 Then
            If m_MenuSearchSub IsNot Nothing Then
                m_MenuSearchSub.ShowDropDown()
            End If
        End If
    End Sub
#End Region

#Region "Help"
    ''' <summary>
    ''' Maps the selected side panel's name to a help topic file and opens it, returning True only
    ''' then. The names checked are the same ones StoreSettings saves, with the notes panel matched
    ''' by its Janus panel name.
    ''' </summary>
    Public Overridable Function OpenHelpFromOtherContextPanels() As Boolean
        Dim strHelpID As String = ""
        If Me.pnlMain.SelectedPanel IsNot Nothing Then
            Dim cp As CCCbaseContextPanel = CCCbaseContextPanel.FindContextPanel(Me.pnlMain.SelectedPanel)
            Dim ss As String = ""
            If cp IsNot Nothing Then
                ss = cp.Name
            Else
                ss = pnlMain.SelectedPanel.Name
            End If
            If ss = "CCCAuditRecordPanel" Then
                strHelpID = "1a3ee780-af75-4b8b-b4fa-18ea47d6f2a4.htm"
            ElseIf ss = "CCCCommandContextPanel" Then
                strHelpID = "241c02b2-5666-476b-a014-92b708fa635e.htm"
            ElseIf ss = "CCCListContextPanel" Then
                strHelpID = "5251fe01-31a0-4af2-83ee-a4ebc5900d7c.htm"
            ElseIf ss = "CCCMessageContextPanel" Then
                strHelpID = "57f5bdfd-07a5-42a5-b04b-e480e6e11bad.htm"
            ElseIf ss = "CCCRecentRecordContextPanel" Then
                strHelpID = "518303ed-9576-49b7-ab22-be49fc853474.htm"
            ElseIf ss = "CCCReportContextPanel" Then
                strHelpID = "91fb1962-8752-4340-82e6-8002478795e3.htm"
            ElseIf ss = "CCCAttachmentContextPanel" Then
                strHelpID = "e6fc56a3-9ec7-4af8-ac99-cd3d006be8a4.htm"
            ElseIf ss = "pnlNotes" Then
                strHelpID = "c7971113-5db6-4eff-9073-e30f23bca586.htm"
            End If
            If Len(strHelpID) > 0 Then
                CCCHelpTopicListForm.OpenSelectedHelp(strHelpID)
                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Uses the help panel when it exists; otherwise a help topic list form is opened as an MDI
    ''' child.
    ''' </summary>
    Public Overridable Sub OpenHelpForm()
        If HelpPanel IsNot Nothing Then
            HelpPanel.OpenSelectedHelp()
        Else
            Dim frm As CCCHelpTopicListForm = CCCObjectFactory.CreateObject(Of CCCHelpTopicListForm)(Me)
            OpenFormMDI(frm)
        End If
    End Sub
#End Region

    Public Function FindMdiTab(ByVal frm As CCCbaseForm) As Janus.Windows.UI.Dock.UIMdiChildTab
        Return MainFormPanelManager.FindMdiTab(frm)
    End Function


    ''' <summary>
    ''' Lets other code set the tab the context menu handlers will act on.
    ''' </summary>
    Public Sub SetCurrentContextTab(ByVal tab As UIMdiChildTab)
        CurrentContextTab = tab
    End Sub

    Public Class CCCNotificationMessage
        Public Property Title As String
        Public Property Message As String
    End Class

    ''' <summary>
    ''' Identifies the side panels; None means no panel, and Custom is the panel that holds the
    ''' developer context panel.
    ''' </summary>
    Public Enum CCCPanelPage As Integer
        None = 0
        Lists = 1
        RecentItems = 2
        Messages = 3
        Reports = 4
        Notes = 5
        Commands = 6
        Attachments = 7
        Custom = 8
        Help = 9
        Audit = 10
    End Enum

    ''' <summary>
    ''' Direction of the MDI tab split; None means a single tab group.
    ''' </summary>
    Public Enum CCCTabSplitterEnum As Integer
        None = 0
        Horizontal = 1
        Vertical = 2
    End Enum

End Class
