' Edits the settings of an Active Directory user-account action: a data source with its filter,
' one of three options (disable, move, create mailbox), the text fields that option uses, and a
' to-address. Saved values are written into the controls by CopyValuesFromActionDataIntoControls
' and read back by CopyValuesFromControlsIntoActionData, and ValidatePanel checks only the fields
' the current option needs. Edits to controls call OnActionDataChanged, and edits to the username
' or LDAP path also rebuild the script preview. The button on each edit box opens a string-builder
' child form, which needs a chosen data source and writes its result back into the box that opened
' it.
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXActiveDirectoryLibrary

Public Class FENSALIXActiveDirectoryUserAccountConfigurationPanel
    Inherits CCCbaseActionConfigurationPanel(Of FENSALIXActiveDirectoryUserAccountActionData)

#Region "class level variables"
    ''' <summary>
    ''' Hold the filter data
    ''' </summary>
    Private _DatasourceFilter As FENSALIXDataViewDataSet

    ''' <summary>
    ''' Set True while saved values are copied into the controls and set back to False at the end of
    ''' OnLoad.
    ''' </summary>
    Private m_IsInitialising As Boolean
#End Region

#Region "Public Properties"
    ''' <summary>
    ''' Hold the filter data
    ''' </summary>
    Public Property DatasourceFilter() As FENSALIXDataViewDataSet
        Get
            Return _DatasourceFilter
        End Get
        Set(ByVal value As FENSALIXDataViewDataSet)
            _DatasourceFilter = value
        End Set
    End Property
#End Region

#Region "Private Properties"
    ''' <summary>
    ''' Declared WithEvents so the OnSavingChanges handler below follows each new instance assigned
    ''' in OpenStringBuilderWindow.
    ''' </summary>
    Private WithEvents StringBuilderForm As FENSALIXActiveDirectoryExportConfigurationPanel_StringBuilder

    ''' <summary>
    ''' Checks the disable and move buttons in that order and treats every other state as
    ''' CreateMailAccount. For example, with neither optDisableAccount nor optMoveAccount checked,
    ''' the result is CreateMailAccount.
    ''' </summary>
    Private ReadOnly Property SelectedActionOption() As ADUserAccountActionOptions
        Get
            If optDisableAccount.Checked Then
                Return ADUserAccountActionOptions.DisableAccount
            ElseIf optMoveAccount.Checked Then
                Return ADUserAccountActionOptions.MoveAccount
            Else
                ' they have to have selected a radio button because one can be selected once open the panel
                Return ADUserAccountActionOptions.CreateMailAccount
            End If
        End Get
    End Property

    ''' <summary>
    ''' Maps the checked Exchange radio button to its enum value and is read only when the mailbox
    ''' option is saved.
    ''' </summary>
    Private ReadOnly Property SelectedExchangeServerVersion() As ExchangeServerVersion
        Get
            If optExchange2007.Checked Then
                Return ExchangeServerVersion.Exchange2007
            ElseIf optExchange2010.Checked Then
                Return ExchangeServerVersion.Exchange2010
            End If
        End Get
    End Property
#End Region

#Region "Methods"

    ''' <summary>
    ''' initialise the panel
    ''' </summary>
    Public Overrides Sub Initialise(ByVal TaskStepRow As FENSALIX_Task_ConfiguredTask_StepRow)
        MyBase.Initialise(TaskStepRow)
        ' Runs after the base initialisation, so the enabled state of the child controls follows
        ' IsPanelReadonly as it stands at that point.
        SetEnabledControls()
    End Sub

    ''' <summary>
    ''' handle the form loading event
    ''' </summary>
    ''' <param name="e">event arguments</param>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)

        ' The filter-panel handler is detached while the combo is filled, so any DataViewChanged
        ' raised during loading does not call OnActionDataChanged. Removing it first also keeps it
        ' from being attached twice if OnLoad runs again.
        RemoveHandler pnlDataSourceFilter.DataViewChanged, AddressOf DataViewDataChangedHandler
        FENSALIXActionPanelLibrary.LoadDataSourceCombo(cboDataSource)
        AddHandler pnlDataSourceFilter.DataViewChanged, AddressOf DataViewDataChangedHandler

        m_IsInitialising = False
    End Sub

    ''' <summary>
    ''' initialise the filter panel based upon the selected data source
    ''' </summary>
    ''' <param name="DatasourceID">identifier of the data source to initialise</param>
    Private Sub InitialiseFilterPanel(ByVal DatasourceID As Guid, ByVal ShouldImportFilterDataView As Boolean)
        ' Builds the filter dataset from the stored ActionData.DatasourceFilter and the import
        ' flag. Restoring saved data passes True, and a new choice in the combo passes False.
        DatasourceFilter = FENSALIXActionPanelLibrary.CreateFilterDataViewDataSet(DatasourceID, ShouldImportFilterDataView, ActionData.DatasourceFilter)
        pnlDataSourceFilter.Initialise(DatasourceID, DatasourceFilter)
    End Sub

    ''' <summary>
    ''' validate the panel
    ''' </summary>
    Public Overrides Function ValidatePanel() As FENSALIXBrokenRulesList
        Dim brl As FENSALIXBrokenRulesList
        ' Starts from the base class's broken rules, so rules from this panel are added to them.
        brl = MyBase.ValidatePanel()

        ' make sure we have a data source
        FENSALIXValidationLibrary.ValidateNotBlank(cboDataSource.Value, FENSALIXActionPanelLibrary.GetLabelText(lblDataSource), EnforcementLevel.StrictEnforcement, brl)

        ' Only the fields of the selected option are required, and the to-address is never
        ' checked. For example, MoveAccount with a blank LDAP path adds one strict rule labelled
        ' with lblLPDALPath's text.
        Select Case SelectedActionOption
            Case ADUserAccountActionOptions.DisableAccount
                FENSALIXValidationLibrary.ValidateNotBlank(txtUsername.Text, FENSALIXActionPanelLibrary.GetLabelText(lblUsername), EnforcementLevel.StrictEnforcement, brl)
            Case ADUserAccountActionOptions.MoveAccount
                FENSALIXValidationLibrary.ValidateNotBlank(txtUsername.Text, FENSALIXActionPanelLibrary.GetLabelText(lblUsername), EnforcementLevel.StrictEnforcement, brl)
                FENSALIXValidationLibrary.ValidateNotBlank(txtLDAPPath.Text, FENSALIXActionPanelLibrary.GetLabelText(lblLPDALPath), EnforcementLevel.StrictEnforcement, brl)
            Case ADUserAccountActionOptions.CreateMailAccount
                FENSALIXValidationLibrary.ValidateNotBlank(txtMailbox_Username.Text, FENSALIXActionPanelLibrary.GetLabelText(lblMailbox_Username), EnforcementLevel.StrictEnforcement, brl)
                FENSALIXValidationLibrary.ValidateNotBlank(txtMailbox_Password.Text, FENSALIXActionPanelLibrary.GetLabelText(lblMailbox_Password), EnforcementLevel.StrictEnforcement, brl)
                FENSALIXValidationLibrary.ValidateNotBlank(txtMailbox_Domain.Text, FENSALIXActionPanelLibrary.GetLabelText(lblMailbox_domain), EnforcementLevel.StrictEnforcement, brl)
                FENSALIXValidationLibrary.ValidateNotBlank(txtMailbox_Database.Text, FENSALIXActionPanelLibrary.GetLabelText(lblMailbox_Database), EnforcementLevel.StrictEnforcement, brl)
                FENSALIXValidationLibrary.ValidateNotBlank(txtMailbox_Firstnames.Text, FENSALIXActionPanelLibrary.GetLabelText(lblMailbox_Firstnames), EnforcementLevel.StrictEnforcement, brl)
                FENSALIXValidationLibrary.ValidateNotBlank(txtMainbox_Surname.Text, FENSALIXActionPanelLibrary.GetLabelText(lblMailbox_Surname), EnforcementLevel.StrictEnforcement, brl)
                FENSALIXValidationLibrary.ValidateNotBlank(txtMailbox_OU.Text, FENSALIXActionPanelLibrary.GetLabelText(lblMailbox_OU), EnforcementLevel.StrictEnforcement, brl)
        End Select

        Return brl
    End Function

    ''' <summary>
    ''' copy the action data into the controls
    ''' </summary>
    Protected Overrides Sub CopyValuesFromActionDataIntoControls()
        ' set initialising flag so that we are not marked as having changed
        m_IsInitialising = True

        Dim AD As FENSALIXActiveDirectoryUserAccountActionData = Me.ActionData
        ' A saved record still on the default system source restores nothing, and the controls
        ' keep their designer defaults.
        If Not AD.DatasourceID = FENSALIXDataViewDataSet.uidDEFAULTSYSTEM Then
            cboDataSource.Value = AD.DatasourceID

            ' Passing True brings the saved filter back into the filter panel rather than starting
            ' a blank one.
            InitialiseFilterPanel(AD.DatasourceID, True)

            txtToAddress.Text = AD.ToAddress
            ' Checking the matching radio button fires its CheckedChanged handler, which shows or
            ' hides the controls that option needs before the values are filled in.
            Select Case AD.ActionOption
                Case ADUserAccountActionOptions.DisableAccount
                    optDisableAccount.Checked = True
                    txtUsername.Text = AD.Username
                Case ADUserAccountActionOptions.MoveAccount
                    optMoveAccount.Checked = True
                    txtUsername.Text = AD.Username
                    txtLDAPPath.Text = AD.LDAPPath
                Case ADUserAccountActionOptions.CreateMailAccount
                    optCreateMailbox.Checked = True
                    ' The Exchange version is restored only for the mailbox option, because only
                    ' that option saves it.
                    Select Case AD.ExchangeServerVersion
                        Case ExchangeServerVersion.Exchange2007
                            optExchange2007.Checked = True
                        Case ExchangeServerVersion.Exchange2010
                            optExchange2010.Checked = True
                    End Select
                    txtMailbox_Username.Text = AD.Mailbox_alias
                    txtMailbox_Password.Text = AD.Mailbox_password
                    txtMailbox_Domain.Text = AD.Mailbox_domain
                    txtMailbox_Database.Text = AD.Mailbox_database
                    txtMailbox_Firstnames.Text = AD.Mailbox_firstnames
                    txtMainbox_Surname.Text = AD.Mailbox_surname
                    txtMailbox_OU.Text = AD.Mailbox_OU
            End Select
        End If

    End Sub

    ''' <summary>
    ''' copy the control values into the action data
    ''' </summary>
    Protected Overrides Sub CopyValuesFromControlsIntoActionData()
        With Me.ActionData
            .DatasourceID = cboDataSource.Value
            ' A non-blank filter is merged into the action data's filter list, and a blank filter
            ' clears the stored filter.
            If FENSALIXBlankLibrary.IsBlank(DatasourceFilter) = False Then
                FENSALIXFilterValue.AddFilterToList(Me.ActionData.DatasourceFilter, Me.DatasourceFilter)
            Else
                Me.ActionData.DatasourceFilter = Nothing
            End If

            ' Only the fields of the selected option are written, so values stored for the other
            ' options keep what they held before.
            Select Case SelectedActionOption
                Case ADUserAccountActionOptions.DisableAccount
                    .Username = txtUsername.Text
                Case ADUserAccountActionOptions.MoveAccount
                    .LDAPPath = txtLDAPPath.Text
                    .Username = txtUsername.Text
                Case ADUserAccountActionOptions.CreateMailAccount
                    .ExchangeServerVersion = SelectedExchangeServerVersion
                    .Mailbox_alias = txtMailbox_Username.Text
                    .Mailbox_password = txtMailbox_Password.Text
                    .Mailbox_domain = txtMailbox_Domain.Text
                    .Mailbox_database = txtMailbox_Database.Text
                    .Mailbox_firstnames = txtMailbox_Firstnames.Text
                    .Mailbox_surname = txtMainbox_Surname.Text
                    .Mailbox_OU = txtMailbox_OU.Text
            End Select
            .ActionOption = SelectedActionOption

            .ToAddress = txtToAddress.Text
        End With
    End Sub

    Private Sub OpenStringBuilderWindow(ByVal IsEditingOU As Boolean, ByVal SenderControl As FENSALIXEditBox, ByVal SenderCaption As String)
        ' The string builder needs a real data source, so a blank value or the default system id
        ' shows a message and focuses the combo instead.
        If FENSALIXBlankLibrary.IsBlank(cboDataSource.Value) = False AndAlso CType(cboDataSource.Value, Guid) <> FENSALIXDataViewDataSet.uidDEFAULTSYSTEM Then
            StringBuilderForm = FENSALIXObjectFactory.CreateObject(Of FENSALIXActiveDirectoryExportConfigurationPanel_StringBuilder)()
            ' The sender box and caption go to the form, so the save event can write the built
            ' string back into that same box.
            StringBuilderForm.Initialise(cboDataSource.Value, IsEditingOU, SenderControl, SenderCaption)

            ' The hosting form must be a CCCbaseForm, or the CType conversion throws.
            CType(Me.FindForm, CCCbaseForm).OpenChildForm(StringBuilderForm)
        Else
            FENSALIXMessagePresentation.ShowMessage("Please select an data source before continuing.", "Data Source Invalid", Me.FindForm(), cboDataSource)
        End If
    End Sub

    ''' <summary>
    ''' Update the script template
    ''' </summary>
    Private Sub BuildScript()
        ' Only the disable and move options have a script, so for CreateMailAccount txtScript is
        ' left as it is, and its tab is hidden.
        Select Case SelectedActionOption
            Case ADUserAccountActionOptions.DisableAccount
                txtScript.Text = FENSALIXActiveDirectoryLibrary.BuildDisableUserAccountScriptTemplate(txtLDAPPath.Text, txtUsername.Text, txtToAddress.Text)
            Case ADUserAccountActionOptions.MoveAccount
                txtScript.Text = FENSALIXActiveDirectoryLibrary.BuildMoveUserAccountScriptTemplate(txtUsername.Text, txtToAddress.Text, txtLDAPPath.Text)
        End Select
    End Sub

    Private Sub SetEnabledControls()
        For Each c As Control In Me.Controls
            ' Each direct child is enabled only when the panel is not read-only, and nested
            ' controls inside a disabled child are unusable too.
            c.Enabled = IsPanelReadonly = False
        Next
    End Sub
#End Region

#Region "event handlers"
    ''' <summary>
    ''' The two Exchange buttons form a pair, so any switch between them toggles optExchange2010,
    ''' and this one handler covers both directions.
    ''' </summary>
    Private Sub optExchange2010_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optExchange2010.CheckedChanged
        OnActionDataChanged()
    End Sub

    Private Sub optMoveAccount_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optMoveAccount.CheckedChanged
        Dim IsVisible As Boolean = optMoveAccount.Checked

        ' The LDAP path is shown only for the move option.
        lblLPDALPath.Visible = IsVisible
        txtLDAPPath.Visible = IsVisible

        OnActionDataChanged()
    End Sub

    Private Sub optCreateMailbox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optCreateMailbox.CheckedChanged
        Dim IsVisible As Boolean = optCreateMailbox.Checked

        ' The mailbox option swaps the single username box for the mailbox panel and hides the
        ' script tab, and the other options reverse this.
        optExchange2007.Visible = IsVisible
        optExchange2010.Visible = IsVisible
        pnlUsername.Visible = IsVisible
        txtUsername.Visible = Not IsVisible
        pgScriptTemplate.TabVisible = Not IsVisible

        OnActionDataChanged()
    End Sub

    ''' <summary>
    ''' Any change to the filter panel's data view counts as a change to the action data.
    ''' </summary>
    Public Overridable Sub DataViewDataChangedHandler(ByVal sender As Object, ByVal e As FENSALIXViewForReportChangedEventArgs)
        OnActionDataChanged()
    End Sub

    Private Sub StringBuilderFormOnSaveChangedHandler(ByVal e As FENSALIXActiveDirectoryExportEventArgs) Handles StringBuilderForm.OnSavingChanges
        ' Setting Text on txtUsername or txtLDAPPath also raises their TextChanged handlers, which
        ' rebuild the script as well.
        e.Sender.Text = e.StringToBuild
        ' The mailbox option has no script template, so the script is rebuilt only for the other
        ' two options.
        If Not SelectedActionOption = ADUserAccountActionOptions.CreateMailAccount Then
            BuildScript()
        End If
        OnActionDataChanged()
    End Sub

    Private Sub txtLDAPPath_ButtonClick(sender As Object, e As EventArgs) Handles txtLDAPPath.ButtonClick
        ' This is the only caller that passes True for IsEditingOU.
        OpenStringBuilderWindow(True, txtLDAPPath, FENSALIXActionPanelLibrary.GetLabelText(lblLPDALPath))
    End Sub
    Private Sub txtUsername_ButtonClick(sender As Object, e As EventArgs) Handles txtUsername.ButtonClick
        OpenStringBuilderWindow(False, txtUsername, FENSALIXActionPanelLibrary.GetLabelText(lblUsername))
    End Sub

    Private Sub cboDataSource_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDataSource.ValueChanged
        ' Only a real source rebuilds the filter panel, and without importing, so a fresh filter
        ' replaces the saved one. A blank or default choice leaves the panel as it was but is
        ' still reported as a change.
        If FENSALIXBlankLibrary.IsBlank(cboDataSource.Value) = False AndAlso CType(cboDataSource.Value, Guid) <> FENSALIXDataViewDataSet.uidDEFAULTSYSTEM Then
            InitialiseFilterPanel(cboDataSource.Value, False)
        End If

        OnActionDataChanged()
    End Sub


    Private Sub txtLDAPPath_TextChanged(sender As Object, e As EventArgs) Handles txtLDAPPath.TextChanged
        ' The script uses the LDAP path and the username, so editing either one rebuilds it before
        ' the change is reported.
        BuildScript()
        OnActionDataChanged()
    End Sub

    Private Sub txtUsername_TextChanged(sender As Object, e As EventArgs) Handles txtUsername.TextChanged
        BuildScript()
        OnActionDataChanged()
    End Sub

    Private Sub txtMailbox_Username_ButtonClick(sender As Object, e As EventArgs) Handles txtMailbox_Username.ButtonClick
        OpenStringBuilderWindow(False, txtMailbox_Username, FENSALIXActionPanelLibrary.GetLabelText(lblMailbox_Username))
    End Sub

    Private Sub txtMailbox_Password_ButtonClick(sender As Object, e As EventArgs) Handles txtMailbox_Password.ButtonClick
        OpenStringBuilderWindow(False, txtMailbox_Password, FENSALIXActionPanelLibrary.GetLabelText(lblMailbox_Password))
    End Sub

    Private Sub txtMailbox_Domain_ButtonClick(sender As Object, e As EventArgs) Handles txtMailbox_Domain.ButtonClick
        OpenStringBuilderWindow(False, txtMailbox_Domain, FENSALIXActionPanelLibrary.GetLabelText(lblMailbox_domain))
    End Sub

    Private Sub txtMailbox_Database_ButtonClick(sender As Object, e As EventArgs) Handles txtMailbox_Database.ButtonClick
        OpenStringBuilderWindow(False, txtMailbox_Database, FENSALIXActionPanelLibrary.GetLabelText(lblMailbox_Database))
    End Sub

    Private Sub txtMailbox_OU_ButtonClick(sender As Object, e As EventArgs) Handles txtMailbox_OU.ButtonClick
        OpenStringBuilderWindow(False, txtMailbox_OU, FENSALIXActionPanelLibrary.GetLabelText(lblMailbox_OU))
    End Sub

    Private Sub txtMainbox_Surname_ButtonClick(sender As Object, e As EventArgs) Handles txtMainbox_Surname.ButtonClick
        OpenStringBuilderWindow(False, txtMainbox_Surname, FENSALIXActionPanelLibrary.GetLabelText(lblMailbox_Surname))
    End Sub

    Private Sub txtMailbox_Firstnames_ButtonClick(sender As Object, e As EventArgs) Handles txtMailbox_Firstnames.ButtonClick
        OpenStringBuilderWindow(False, txtMailbox_Firstnames, FENSALIXActionPanelLibrary.GetLabelText(lblMailbox_Firstnames))
    End Sub

    ''' <summary>
    ''' One handler covers all seven mailbox boxes and only reports the change, because the mailbox
    ''' option has no script to rebuild.
    ''' </summary>
    Private Sub txtMailbox_Username_TextChanged(sender As Object, e As EventArgs) Handles txtMailbox_Firstnames.TextChanged, txtMailbox_OU.TextChanged, txtMainbox_Surname.TextChanged, txtMailbox_Password.TextChanged, txtMailbox_Domain.TextChanged, txtMailbox_Database.TextChanged, txtMailbox_Username.TextChanged
        OnActionDataChanged()
    End Sub

#End Region

End Class
