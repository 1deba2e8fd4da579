' Lets the user edit the settings of an Active Directory import action: domain name, whether
' groups and/or users are imported, optional filters, ADO versus PowerShell mode, and password
' options for new accounts. CopyValuesFromActionDataIntoControls fills the controls from
' ActionData, CopyValuesFromControlsIntoActionData writes them back, and ValidatePanel checks them
' before saving. Group and user filters are held in two data view datasets; the view settings form
' and the browse filter form edit them, and their events refresh the filter descriptions and call
' OnActionDataChanged. The read-only PowerShell script previews are rebuilt from the filter text
' plus a library template whenever that text or a setting used by the template changes. Several
' handlers test Me.Created so that they skip their work while the control is still being
' populated.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXActiveDirectoryImportConfigurationPanel
#Region " Constructor "

    ''' <summary>
    ''' The buttons exist only after InitializeComponent has run, so their images are set
    ''' afterwards; both edit buttons share one image and both browse buttons share another.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.btnEdit_Group.Image = BrivaBexResourcesLibrary.ViewSettings
        Me.btnEdit_User.Image = BrivaBexResourcesLibrary.ViewSettings
        Me.btnBrowse_Group.Image = BrivaBexResourcesLibrary.Grid
        Me.btnBrowse_User.Image = BrivaBexResourcesLibrary.Grid
    End Sub

#End Region

#Region " Member Variables "

    ''' <summary>
    ''' WithEvents lets the Handles clause on FilterFormOnSaveChangedHandler follow whichever filter
    ''' form was assigned last, so each BrowseData call moves the handler to the new form.
    ''' </summary>
    Private WithEvents m_FilterForm As FENSALIXActiveDirectoryImportConfigurationPanel_FilterForm
    ''' <summary>
    ''' Holds the view settings form from the most recent BuildView call; a new one is created each
    ''' time.
    ''' </summary>
    Private m_frmViewSettings As FENSALIXDataViewSettings
#End Region

#Region " Properties "

    ''' <summary>
    ''' Reads the text box rather than ActionData, so browsing uses the domain as currently typed,
    ''' even if it has not been saved yet.
    ''' </summary>
    Public ReadOnly Property DomainName As String
        Get
            Return Me.txtDomain.Text
        End Get
    End Property

    ''' <summary>
    ''' Both filter datasets stay Nothing until they are initialised: EditFilterView creates a
    ''' default when one is blank, and CopyValuesFromActionDataIntoControls always recreates both.
    ''' </summary>
    Public Property GroupFilter As FENSALIXDataViewDataSet
    Public Property UserFilter As FENSALIXDataViewDataSet
    ''' <summary>
    ''' True only when filtering is switched on and groups are imported; it controls both the group
    ''' buttons and whether the group filter is saved.
    ''' </summary>
    Private ReadOnly Property IsGroupFilterApplied As Boolean
        Get
            Return Me.chkUseFilter.Checked AndAlso Me.chkImportGroup.Checked
        End Get
    End Property

    Private ReadOnly Property IsUserFilterApplied As Boolean
        Get
            Return Me.chkUseFilter.Checked AndAlso Me.chkImportUser.Checked
        End Get
    End Property

    ''' <summary>
    ''' Builds the preview as a first line that assigns the typed filter, in double quotes, to
    ''' $strFilter, followed by the template; for filter text X the script starts with $strFilter =
    ''' "X". The domain comes from ActionData, not from the text box.
    ''' </summary>
    Private ReadOnly Property PowershellScript_Groups As String
        Get
            Return String.Concat("$strFilter = """, Me.txtPSFilter_Groups.Text, """", vbNewLine, FENSALIXActiveDirectoryLibrary.GetPowershellScriptTemplate_Groups(Me.ActionData.DomainName))
        End Get
    End Property

    Private ReadOnly Property PowershellScript_Users As String
        Get
            ' The user template also takes overwrite and password settings, all read from
            ' ActionData, which is why the handlers copy those settings into ActionData before
            ' they refresh this preview.
            Return String.Concat("$strFilter = """, Me.txtPSFilter_Users.Text, """", vbNewLine, FENSALIXActiveDirectoryLibrary.GetPowershellScriptTemplate_Users(Me.ActionData.DomainName, Me.ActionData.OverwriteExisting, Me.ActionData.NewAccountPasswordOption, Me.ActionData.NewAccountCustomPassword, Me.ActionData.NewAccountForceChangePassword))
        End Get
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Shows a message and returns False when the domain is blank, so the browse and edit actions
    ''' stop before any form is opened.
    ''' </summary>
    Private Function IsDomainNameValid() As Boolean
        If FENSALIXBlankLibrary.IsBlank(Me.txtDomain.Text) Then
            FENSALIXMessagePresentation.ShowMessage("Please specify the Domain Name of the Active Directory!", "Domain Name Blank", Me.FindForm, Me.btnEdit_User)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Passes the current filter datasets, which may still be Nothing, along with which side was
    ''' clicked; results come back through FilterFormOnSaveChangedHandler.
    ''' </summary>
    Private Sub BrowseData(IsGroup As Boolean)
        If IsDomainNameValid() Then
            Me.m_FilterForm = FENSALIXObjectFactory.CreateObject(Of FENSALIXActiveDirectoryImportConfigurationPanel_FilterForm)()
            Me.m_FilterForm.Initialise(Me.DomainName, Me.chkImportGroup.Checked, Me.chkImportUser.Checked, Me.GroupFilter, Me.UserFilter, IsGroup, Me.chkIncludeDisabled.Checked)
            ' The hosting form is cast to CCCbaseForm, so this panel must sit on such a form, or
            ' the cast throws InvalidCastException.
            CType(Me.FindForm, CCCbaseForm).OpenChildForm(Me.m_FilterForm)
        End If
    End Sub

    ''' <summary>
    ''' A default dataset is created only when the chosen filter is blank, so filters that already
    ''' exist are kept and edited in place.
    ''' </summary>
    Private Sub EditFilterView(IsGroup As Boolean)
        If IsDomainNameValid() Then
            If IsGroup Then
                If FENSALIXBlankLibrary.IsBlank(Me.GroupFilter) Then InitialiseFilterDataViewDataSet_Group()
            Else
                If FENSALIXBlankLibrary.IsBlank(Me.UserFilter) Then InitialiseFilterDataViewDataSet_User()
            End If

            '***********************************************
            ' Show the formView settings full view
            '***********************************************
            BuildView(IsGroup)
        End If
    End Sub

    Private Sub BuildView(IsGroup As Boolean)
        Dim FilterDataSourceDefinition As FENSALIXDataSourceDataSet = Nothing, FilterDataViewDataSet As FENSALIXDataViewDataSet
        Dim docPickerFilterCaption As String = Nothing

        If IsGroup Then
            ' The definition may come back as Nothing, which is why the caption below is set only
            ' when it exists.
            FilterDataSourceDefinition = Me.GroupFilter.GetDataSourceDefinition()
            FilterDataViewDataSet = Me.GroupFilter
        Else
            FilterDataSourceDefinition = Me.UserFilter.GetDataSourceDefinition()
            FilterDataViewDataSet = Me.UserFilter
        End If

        '********************************************
        ' Get the latest definition of the data source
        ' and set the default Filter Name on the
        ' View Settings Page.
        '********************************************
        If Not FilterDataSourceDefinition Is Nothing Then docPickerFilterCaption = "Data Source: " & FilterDataSourceDefinition.DataSourceRow.Caption


        '********************************************************************
        ' Make sure the view settings window has been initialized
        ' and notify it to raise the correct events for things which
        ' have happened before it was initialized
        '********************************************************************
        m_frmViewSettings = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataViewSettings)(Me)
        m_frmViewSettings.Initialise(FilterDataViewDataSet, docPickerFilterCaption, True, False, False, False, False, False, False, Nothing, True, False, False)
        '****
        ' Add handler for Views Changed event
        ' (ensure there is only the 1 handler and it is
        ' not added multiple times and wired up in the right order
        '****
        RemoveHandler m_frmViewSettings.DataViewChanged, AddressOf ViewsChangedHandler
        AddHandler m_frmViewSettings.DataViewChanged, AddressOf ViewsChangedHandler

        ' Modal, so this returns only after the settings form closes; DataViewChanged events
        ' raised while it is open reach ViewsChangedHandler.
        FENSALIXFormOpener.OpenFormModal(m_frmViewSettings, Me.FindForm)
    End Sub

    Private Sub InitialiseFilterDataViewDataSet_Group()
        ' Replaces whatever GroupFilter held with a fresh default dataset built on the group table
        ' layout.
        Me.GroupFilter = FENSALIXActiveDirectoryLibrary.CreateDefaultDataViewDataSet(FENSALIXActiveDirectoryLibrary.CreateGroupTable())
    End Sub

    Private Sub InitialiseFilterDataViewDataSet_User()
        Me.UserFilter = FENSALIXActiveDirectoryLibrary.CreateDefaultDataViewDataSet(FENSALIXActiveDirectoryLibrary.CreateUserTable())
    End Sub

    Private Sub SetupControls_Group()
        ' Both group buttons follow the same rule: filtering on and groups imported.
        Me.btnEdit_Group.Enabled = Me.IsGroupFilterApplied
        Me.btnBrowse_Group.Enabled = Me.IsGroupFilterApplied
    End Sub

    Private Sub SetupControls_User()
        Me.btnEdit_User.Enabled = Me.IsUserFilterApplied
        Me.btnBrowse_User.Enabled = Me.IsUserFilterApplied
    End Sub

    Private Sub SetupPowershellControls_Groups()
        ' The groups page shows only in PowerShell mode with group import on, and it is brought to
        ' the front whenever groups are imported.
        Me.pgGroups.TabVisible = Me.optPowershell.Checked AndAlso Me.chkImportGroup.Checked
        If Me.tabPowershellOptions.TabPages.Count > 0 AndAlso Me.chkImportGroup.Checked Then
            Me.tabPowershellOptions.SelectedTab = Me.pgGroups
        End If
    End Sub


    Private Sub SetupPowershellControls_Users()
        Me.pgUsers.TabVisible = Me.optPowershell.Checked AndAlso Me.chkImportUser.Checked
        If Me.tabPowershellOptions.TabPages.Count > 0 AndAlso Me.chkImportUser.Checked Then
            Me.tabPowershellOptions.SelectedTab = Me.pgUsers
        End If
    End Sub

    ''' <summary>
    ''' Users are set up first and groups second, so when both are imported the groups page ends up
    ''' selected.
    ''' </summary>
    Private Sub SetupPowershellControls()
        SetupPowershellControls_Users()
        SetupPowershellControls_Groups()
    End Sub

#End Region

#Region " Event Handlers "

    ''' <summary>
    ''' Reads both GroupFilter and UserFilter whichever view was edited, so both must already hold a
    ''' dataset when this event fires.
    ''' </summary>
    Private Sub ViewsChangedHandler(ByVal sender As Object, ByVal e As FENSALIXViewForReportChangedEventArgs)
        ' Set filter details of the group
        Me.txtFilter_Groups.Text = GroupFilter.GetFilterDescription(False, vbNewLine)

        ' Set filter details of the user
        Me.txtFilter_Users.Text = UserFilter.GetFilterDescription(False, vbNewLine)

        '*********************************
        ' Notify the owning form of the changes
        ' and set the Action Data Object as changed
        '*********************************
        OnActionDataChanged()
    End Sub

    ''' <summary>
    ''' Takes only the side that the filter form reports as selected, replacing the panel's dataset
    ''' with the one from the event and refreshing its description.
    ''' </summary>
    Private Sub FilterFormOnSaveChangedHandler(e As FENSALIXActiveDirectoryImportEventArgs) Handles m_FilterForm.OnSavingChanges
        If e.IsGroupSelected Then
            Me.txtFilter_Groups.Text = e.GroupsFilterDataViewDataSet.GetFilterDescription(False, vbNewLine)
            Me.GroupFilter = e.GroupsFilterDataViewDataSet
        Else
            Me.txtFilter_Users.Text = e.UsersFilterDataViewDataSet.GetFilterDescription(False, vbNewLine)
            Me.UserFilter = e.UsersFilterDataViewDataSet
        End If
        OnActionDataChanged()
    End Sub

    ''' <summary>
    ''' Toggling the filter affects the buttons on both sides and the visibility of the PowerShell
    ''' tabs.
    ''' </summary>
    Private Sub chkUseFilter_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseFilter.CheckedChanged
        SetupControls_Group()
        SetupControls_User()
        SetupPowershellControls()
        OnActionDataChanged()
    End Sub

    Private Sub btnBrowse_User_Click(sender As Object, e As EventArgs) Handles btnBrowse_User.Click
        BrowseData(False)
    End Sub

    Private Sub btnEdit_User_Click(sender As Object, e As EventArgs) Handles btnEdit_User.Click
        EditFilterView(False)
    End Sub

    Private Sub btnBrowse_Group_Click(sender As Object, e As EventArgs) Handles btnBrowse_Group.Click
        BrowseData(True)
    End Sub

    Private Sub btnEdit_Group_Click(sender As Object, e As EventArgs) Handles btnEdit_Group.Click
        EditFilterView(True)
    End Sub

    ''' <summary>
    ''' Runs on both checking and unchecking, so SetupFilterTabControl sees the final mode either
    ''' way.
    ''' </summary>
    Private Sub optADO_CheckedChanged(sender As Object, e As EventArgs) Handles optADO.CheckedChanged
        SetupFilterTabControl()
    End Sub

    ''' <summary>
    ''' The use-filter box is usable only in ADO mode, and exactly one of the ADO and PowerShell
    ''' pages is visible at a time.
    ''' </summary>
    Private Sub SetupFilterTabControl()
        Me.chkUseFilter.Enabled = optADO.Checked
        Me.pgADO.TabVisible = optADO.Checked
        Me.pgPowershell.TabVisible = Not optADO.Checked
        ' A tab is selected only while the tab control has pages; the PowerShell sub-tabs are
        ' refreshed only when switching to PowerShell mode.
        If Me.tabFilter.TabPages.Count > 0 Then
            If optADO.Checked Then
                Me.tabFilter.SelectedTab = Me.pgADO
            Else
                Me.tabFilter.SelectedTab = Me.pgPowershell
                SetupPowershellControls()
            End If
        End If
    End Sub

    Private Sub chkImportGroup_CheckedChanged(sender As Object, e As EventArgs) Handles chkImportGroup.CheckedChanged
        SetupControls_Group()
        SetupPowershellControls_Groups()
        OnActionDataChanged()
    End Sub

    Private Sub chkImportUser_CheckedChanged(sender As Object, e As EventArgs) Handles chkImportUser.CheckedChanged
        SetupControls_User()
        SetupPowershellControls_Users()
        OnActionDataChanged()
    End Sub

    ''' <summary>
    ''' Overwrites any typed user filter with a library preset; the change to that text then
    ''' rebuilds the user script preview through txtPSFilter_Users_TextChanged.
    ''' </summary>
    Private Sub chkIncludeDisabled_CheckedChanged(sender As Object, e As EventArgs) Handles chkIncludeDisabled.CheckedChanged
        If Me.chkIncludeDisabled.Checked Then
            Me.txtPSFilter_Users.Text = FENSALIXActiveDirectoryLibrary.ADUserFilter_IncludeDisabledUsers
        Else
            Me.txtPSFilter_Users.Text = FENSALIXActiveDirectoryLibrary.ADUserFilter_ExcludeDisabledUsers
        End If
        OnActionDataChanged()
    End Sub

    ''' <summary>
    ''' Rebuilds the preview on every change to the filter text.
    ''' </summary>
    Private Sub txtPSFilter_Groups_TextChanged(sender As Object, e As EventArgs) Handles txtPSFilter_Groups.TextChanged
        Me.txtPSScript_Groups.Text = PowershellScript_Groups
    End Sub

    Private Sub txtPSFilter_Users_TextChanged(sender As Object, e As EventArgs) Handles txtPSFilter_Users.TextChanged
        Me.txtPSScript_Users.Text = PowershellScript_Users
    End Sub

    Private Sub chkOverwrite_CheckedChanged(sender As Object, e As EventArgs) Handles chkOverwrite.CheckedChanged
        ' Before the control is created, the checkbox value is not pushed into ActionData and the
        ' preview is not rebuilt.
        If Me.Created Then
            Me.ActionData.OverwriteExisting = Me.chkOverwrite.Checked
            Me.txtPSScript_Users.Text = PowershellScript_Users
        End If
        OnActionDataChanged()
    End Sub

#End Region

#Region " Change Control Methods "
    ''' <summary>
    ''' Filters are recreated and filled first, then the checkboxes and text, whose own change
    ''' handlers may fire along the way; tab setup comes last because it depends on the final ADO or
    ''' PowerShell choice.
    ''' </summary>
    Protected Overrides Sub CopyValuesFromActionDataIntoControls()
        With Me.ActionData
            InitialiseFilterDataViewDataSet_Group()
            InitialiseFilterDataViewDataSet_User()

            ' Fills the new datasets' Filters collections from the filter lists stored in
            ' ActionData.
            FENSALIXFilterValue.ImportFilterToDataViewDataSet(GroupFilter.Filters, .GroupFilter)
            FENSALIXFilterValue.ImportFilterToDataViewDataSet(UserFilter.Filters, .UserFilter)
            ' The description is set only when a stored filter exists; otherwise the text box
            ' keeps whatever it already showed.
            If Not FENSALIXBlankLibrary.IsBlank(.GroupFilter) Then
                Me.txtFilter_Groups.Text = GroupFilter.GetFilterDescription(False, vbNewLine)
            End If

            If Not FENSALIXBlankLibrary.IsBlank(.UserFilter) Then
                Me.txtFilter_Users.Text = UserFilter.GetFilterDescription(False, vbNewLine)
            End If

            Me.chkImportGroup.Checked = .ImportGroup
            Me.chkImportUser.Checked = .ImportUser

            Me.chkUseFilter.Checked = .IsFilterUsed
            Me.txtDomain.Text = .DomainName
            Me.chkIncludeDisabled.Checked = .IncludeDisabledUsers
            Me.chkOverwrite.Checked = .OverwriteExisting

            Me.optADO.Checked = Not .IsAdvancedPowershellSciptsUsed
            Me.optPowershell.Checked = .IsAdvancedPowershellSciptsUsed
            Me.txtPSFilter_Groups.Text = .Powershell_LDAP_Filter_Groups
            Me.txtPSFilter_Users.Text = .Powershell_LDAP_Filter_Users
            ' The previews are set explicitly because TextChanged does not fire when the stored
            ' filter text equals the text already in the box.
            Me.txtPSScript_Users.Text = PowershellScript_Users
            Me.txtPSScript_Groups.Text = PowershellScript_Groups

            ' Any option other than UseUserName or UseCustomPassword selects the blank-password
            ' radio, and the custom password is shown only for UseCustomPassword.
            If .NewAccountPasswordOption = FENSALIXActiveDirectoryImportActionData.AccountPasswordOption.UseUserName Then
                Me.optNewAccountPasswordOption_UseUserName.Checked = True
                Me.txtNewAccountCustomPassword.Text = ""
            ElseIf .NewAccountPasswordOption = FENSALIXActiveDirectoryImportActionData.AccountPasswordOption.UseCustomPassword Then
                Me.optNewAccountPasswordOption_UseCustomPassword.Checked = True
                Me.txtNewAccountCustomPassword.Text = .NewAccountCustomPassword
            Else
                Me.optNewAccountPasswordOption_LeavePasswordBlank.Checked = True
                Me.txtNewAccountCustomPassword.Text = ""
            End If

            Me.chkNewAccountForceChangePassword.Checked = .NewAccountForceChangePassword

        End With

        ' hide filter tab pages
        Me.tabFilter.ShowTabs = False

        ' Needed here because NewAccountPasswordOption_CheckedChanged skips this work before the
        ' control is created.
        EnableDisableCustomPasswordControls()

        SetupFilterTabControl()
    End Sub

    ''' <summary>
    ''' Writes all control values back into ActionData; filters are stored only when applied, and in
    ''' ADO mode the PowerShell filters are reset.
    ''' </summary>
    Protected Overrides Sub CopyValuesFromControlsIntoActionData()
        With Me.ActionData
            ' Set filter group filter
            If Me.IsGroupFilterApplied AndAlso Not FENSALIXBlankLibrary.IsBlank(GroupFilter) Then
                FENSALIXFilterValue.AddFilterToList(.GroupFilter, GroupFilter)
            Else
                .GroupFilter = Nothing
            End If

            ' Set filter user filter
            If Me.IsUserFilterApplied AndAlso Not FENSALIXBlankLibrary.IsBlank(UserFilter) Then
                FENSALIXFilterValue.AddFilterToList(.UserFilter, UserFilter)
            Else
                .UserFilter = Nothing
            End If

            .DomainName = Me.txtDomain.Text
            .IsFilterUsed = Me.chkUseFilter.Checked

            .ImportGroup = Me.chkImportGroup.Checked
            .ImportUser = Me.chkImportUser.Checked
            .IncludeDisabledUsers = Me.chkIncludeDisabled.Checked
            .IsAdvancedPowershellSciptsUsed = Me.optPowershell.Checked
            .OverwriteExisting = Me.chkOverwrite.Checked
            ' In ADO mode the stored PowerShell filters are replaced with library defaults, so
            ' typed PowerShell filter text is kept only in PowerShell mode.
            If Me.optPowershell.Checked Then
                .Powershell_LDAP_Filter_Users = Me.txtPSFilter_Users.Text
                .Powershell_LDAP_Filter_Groups = Me.txtPSFilter_Groups.Text
            Else
                .Powershell_LDAP_Filter_Users = FENSALIXActiveDirectoryLibrary.ADUserFilter_ExcludeDisabledUsers
                .Powershell_LDAP_Filter_Groups = FENSALIXActiveDirectoryLibrary.ADGroupFilter
            End If

            CopyPasswordOptionsFromControlsIntoActionData()
        End With
    End Sub

    ''' <summary>
    ''' Exactly one of the three radios decides the option; a custom password is stored only for
    ''' UseCustomPassword and is set to Nothing otherwise. Handlers call this too, so the previews
    ''' can read current values from ActionData.
    ''' </summary>
    Private Sub CopyPasswordOptionsFromControlsIntoActionData()
        With Me.ActionData
            If Me.optNewAccountPasswordOption_UseUserName.Checked Then
                .NewAccountPasswordOption = FENSALIXActiveDirectoryImportActionData.AccountPasswordOption.UseUserName
                .NewAccountCustomPassword = Nothing
            ElseIf Me.optNewAccountPasswordOption_UseCustomPassword.Checked Then
                .NewAccountPasswordOption = FENSALIXActiveDirectoryImportActionData.AccountPasswordOption.UseCustomPassword
                .NewAccountCustomPassword = Me.txtNewAccountCustomPassword.Text
            Else
                .NewAccountPasswordOption = FENSALIXActiveDirectoryImportActionData.AccountPasswordOption.LeavePasswordBlank
                .NewAccountCustomPassword = Nothing
            End If
            .NewAccountForceChangePassword = Me.chkNewAccountForceChangePassword.Checked
        End With
    End Sub

    ''' <summary>
    ''' Adds to the base class rules: the domain is always required, and the PowerShell filters are
    ''' required only in PowerShell mode for each kind being imported. For example, PowerShell mode
    ''' with only users imported, a blank user filter and a filled domain yields the single rule
    ''' about the user filter.
    ''' </summary>
    Public Overrides Function ValidatePanel() As FENSALIXBrokenRulesList
        Dim brokenRulesList As FENSALIXBrokenRulesList = MyBase.ValidatePanel()
        If FENSALIXBlankLibrary.IsBlank(Me.txtDomain.Text) Then
            brokenRulesList.Add("Domain Name cannot be left blank.")
        End If

        If Me.optPowershell.Checked Then
            If Me.chkImportGroup.Checked AndAlso FENSALIXBlankLibrary.IsBlank(Me.txtPSFilter_Groups.Text) Then
                brokenRulesList.Add("Group filter cannot be left blank.")
            End If
            If Me.chkImportUser.Checked AndAlso FENSALIXBlankLibrary.IsBlank(Me.txtPSFilter_Users.Text) Then
                brokenRulesList.Add("User filter cannot be left blank.")
            End If
        End If
        Return brokenRulesList
    End Function

    ''' <summary>
    ''' The label and text box for a custom password are enabled only while the custom password
    ''' option is selected.
    ''' </summary>
    Private Sub EnableDisableCustomPasswordControls()
        Me.lblNewAccountCustomPassword.Enabled = Me.optNewAccountPasswordOption_UseCustomPassword.Checked
        Me.txtNewAccountCustomPassword.Enabled = Me.optNewAccountPasswordOption_UseCustomPassword.Checked
    End Sub

    Private Sub NewAccountPasswordOption_CheckedChanged(sender As Object, e As EventArgs) Handles optNewAccountPasswordOption_UseCustomPassword.CheckedChanged, optNewAccountPasswordOption_UseUserName.CheckedChanged, optNewAccountPasswordOption_LeavePasswordBlank.CheckedChanged
        ' Switching radios raises CheckedChanged for both the radio being cleared and the one
        ' being set; the Checked test handles only the newly selected one, so the work runs once
        ' per switch.
        If Me.Created AndAlso CType(sender, FENSALIXRadioButton).Checked Then
            EnableDisableCustomPasswordControls()
            CopyPasswordOptionsFromControlsIntoActionData()
            ' Rebuilt after the copy because PowershellScript_Users reads the password settings
            ' from ActionData.
            Me.txtPSScript_Users.Text = PowershellScript_Users

            '*********************************
            ' Notify owning form that Action Data has been changed
            ' and set the object as changed
            '*********************************
            OnActionDataChanged()
        End If
    End Sub

    ''' <summary>
    ''' Only marks the action data as changed; the domain itself reaches ActionData when
    ''' CopyValuesFromControlsIntoActionData runs.
    ''' </summary>
    Private Sub txtDomain_TextChanged(sender As Object, e As EventArgs) Handles txtDomain.TextChanged
        If Me.Created Then
            OnActionDataChanged()
        End If
    End Sub

    ''' <summary>
    ''' Each keystroke copies every password setting into ActionData and rebuilds the user preview,
    ''' which includes the custom password.
    ''' </summary>
    Private Sub txtNewAccountCustomPassword_TextChanged(sender As Object, e As EventArgs) Handles txtNewAccountCustomPassword.TextChanged
        If Me.Created Then
            CopyPasswordOptionsFromControlsIntoActionData()
            Me.txtPSScript_Users.Text = PowershellScript_Users

            '*********************************
            ' Notify owning form that Action Data has been changed
            ' and set the object as changed
            '*********************************
            OnActionDataChanged()
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the other password handlers, because the force-change flag is also passed to
    ''' the user script template.
    ''' </summary>
    Private Sub chkNewAccountForceChangePassword_CheckedChanged(sender As Object, e As EventArgs) Handles chkNewAccountForceChangePassword.CheckedChanged
        If Me.Created Then
            CopyPasswordOptionsFromControlsIntoActionData()
            Me.txtPSScript_Users.Text = PowershellScript_Users

            '*********************************
            ' Notify owning form that Action Data has been changed
            ' and set the object as changed
            '*********************************
            OnActionDataChanged()
        End If
    End Sub

#End Region

End Class
