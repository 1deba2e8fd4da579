Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' A FENSALIXActionConfigurationPanel that setups an active directory export
''' </summary>
''' <remarks></remarks>
Public Class FENSALIXActiveDirectoryExportConfigurationPanel
    Inherits CCCbaseActionConfigurationPanel(Of FENSALIXActiveDirectoryExportActionData)

#Region "Properties"

    ''' <summary>
    ''' This stays Nothing until InitialiseFilterPanel runs for a data source other than
    ''' uidDEFAULTSYSTEM.
    ''' </summary>
    Public Property DatasourceFilter As FENSALIXDataViewDataSet

#End Region

    ''' <summary>
    ''' Because this field is WithEvents, assigning a new form moves the OnSavingChanges handler to
    ''' it. Only the most recently opened form reports its saves here.
    ''' </summary>
    Private WithEvents StringBuilderForm As FENSALIXActiveDirectoryExportConfigurationPanel_StringBuilder

    Private m_IsInitialising As Boolean

#Region "Form Initialising Code"

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)

        ' The handler is removed before loading the combo and added back afterwards, so it stays
        ' subscribed at most once and data view changes raised while the combo loads do not call
        ' OnActionDataChanged.
        RemoveHandler pnlDataSourceFilter.DataViewChanged, AddressOf DataViewDataChangedHandler
        FENSALIXActionPanelLibrary.LoadDataSourceCombo(cboDataSource)
        AddHandler pnlDataSourceFilter.DataViewChanged, AddressOf DataViewDataChangedHandler

        ' This clears the flag set by CopyValuesFromActionDataIntoControls. GenerateScript builds
        ' the script only once the flag is False.
        m_IsInitialising = False
    End Sub

    ''' <summary>
    '''  Initialises the filter panel
    ''' </summary>
    ''' <param name="DatasourceID"></param>
    ''' <param name="ShouldImportFilterDataView"></param>
    ''' <remarks></remarks>
    Private Sub InitialiseFilterPanel(DatasourceID As Guid, ShouldImportFilterDataView As Boolean)
        ' The third argument passes the filter saved in the action data.
        ' ShouldImportFilterDataView is True when loading saved values and False when the user
        ' picks a new data source.
        DatasourceFilter = FENSALIXActionPanelLibrary.CreateFilterDataViewDataSet(DatasourceID, ShouldImportFilterDataView, ActionData.DatasourceFilter)
        pnlDataSourceFilter.Initialise(DatasourceID, DatasourceFilter)
    End Sub

    ''' <summary>
    ''' This subroutine initialises the UI
    ''' </summary>
    ''' <remarks>
    ''' This subroutine is called when it is not bound to its TaskStepRow field. When you need to link 
    ''' a UI control to TaskStepRow field then override the Initialise method.
    ''' </remarks>
    Public Overrides Sub Initialise(ByVal TaskStepRow As TorbeRel.VallaDor.FENSALIX_Task_ConfiguredTask_StepRow)
        MyBase.Initialise(TaskStepRow)

        ' This runs after the base Initialise, so the enabled state is set once the task step row
        ' has been applied.
        SetEnabledControls()
    End Sub

#End Region

#Region "Panel Actions"

    ''' <summary>
    ''' This code updates the ui controls with the values from the action data.
    ''' </summary>
    ''' <remarks>
    ''' This subroutine is called during After_Initialise.
    ''' </remarks>
    Protected Overrides Sub CopyValuesFromActionDataIntoControls()
        'Set value flag to indicate to other code that we don't want to update the connection detail values during initialisation
        m_IsInitialising = True

        With ActionData
            'populate comboboxes
            If .DatasourceID <> FENSALIXDataViewDataSet.uidDEFAULTSYSTEM Then
                ' Setting the combo raises cboDataSource_ValueChanged, which initialises the panel
                ' with False. The filter panel is then loaded again with the saved filter (True).
                cboDataSource.Value = .DatasourceID
                'load the drilldown fields for the table and set the filter
                InitialiseFilterPanel(.DatasourceID, True)
            End If

            txtOU.Text = .ActionData
            txtUsername.Text = .Username
            txtToAddress.Text = .ToAddress
            txtPassword.Text = .Password
            txtFirstnames.Text = .Firstnames
            txtSurname.Text = .Surname

            ' The script is rebuilt once all six fields are set.
            BuildScript()
        End With
    End Sub

    ''' <summary>
    ''' This code updates the action data with the values from the ui controls.
    ''' </summary>
    ''' <remarks>
    ''' This subroutine is called during Before_Save and During Validation.
    ''' </remarks>
    Protected Overrides Sub CopyValuesFromControlsIntoActionData()
        With ActionData
            'populate combos
            .DatasourceID = CType(cboDataSource.Value, Guid)

            If FENSALIXBlankLibrary.IsBlank(DatasourceFilter) = False Then
                FENSALIXFilterValue.AddFilterToList(.DatasourceFilter, DatasourceFilter)
            Else
                ' With no filter data set, the saved filter is cleared instead of keeping the
                ' previous one.
                .DatasourceFilter = Nothing
            End If

            .ActionData = txtOU.Text()
            .Username = txtUsername.Text()
            .ToAddress = txtToAddress.Text()
            .Password = txtPassword.Text()
            .Firstnames = txtFirstnames.Text()
            .Surname = txtSurname.Text()

        End With
    End Sub

    Public Overrides Function ValidatePanel() As FENSALIXBrokenRulesList
        Dim brokenRules As FENSALIXBrokenRulesList = MyBase.ValidatePanel()

        FENSALIXValidationLibrary.ValidateNotBlank(cboDataSource.Value, FENSALIXActionPanelLibrary.GetLabelText(lblDataSource), EnforcementLevel.StrictEnforcement, brokenRules)
        FENSALIXValidationLibrary.ValidateNotBlank(txtOU.Text, FENSALIXActionPanelLibrary.GetLabelText(lblLPDALPath), EnforcementLevel.StrictEnforcement, brokenRules)
        FENSALIXValidationLibrary.ValidateNotBlank(txtUsername.Text, FENSALIXActionPanelLibrary.GetLabelText(lblUsername), EnforcementLevel.StrictEnforcement, brokenRules)
        FENSALIXValidationLibrary.ValidateNotBlank(txtPassword.Text, FENSALIXActionPanelLibrary.GetLabelText(lblPassword), EnforcementLevel.StrictEnforcement, brokenRules)
        FENSALIXValidationLibrary.ValidateNotBlank(txtFirstnames.Text, FENSALIXActionPanelLibrary.GetLabelText(lblFirstnames), EnforcementLevel.StrictEnforcement, brokenRules)
        FENSALIXValidationLibrary.ValidateNotBlank(txtSurname.Text, FENSALIXActionPanelLibrary.GetLabelText(lblSurname), EnforcementLevel.StrictEnforcement, brokenRules)

        ' To Address is not checked, so it may be left empty.
        Return brokenRules
    End Function

#End Region

#Region "Generate Script Actions"

    Private Sub GenerateScript()
        If m_IsInitialising = False Then
            BuildScript()
        End If
    End Sub

    Private Sub BuildScript()
        txtScript.Text = FENSALIXActiveDirectoryLibrary.BuildCreateUserAccountScriptTemplate(txtOU.Text, txtUsername.Text, txtPassword.Text, txtFirstnames.Text, txtSurname.Text, txtToAddress.Text)
    End Sub

#End Region

#Region "Helper Functions"

    ''' <summary>
    ''' Opens up the ConfigurationForm for editing
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub OpenStringBuilderWindow(IsEditingOU As Boolean, SenderControl As FENSALIXEditBox, SenderCaption As String)
        ' The builder needs a real data source ID. A blank value and uidDEFAULTSYSTEM both show
        ' the same message.
        If FENSALIXBlankLibrary.IsBlank(cboDataSource.Value) = False Then
            If CType(cboDataSource.Value, Guid) <> FENSALIXDataViewDataSet.uidDEFAULTSYSTEM Then
                StringBuilderForm = FENSALIXObjectFactory.CreateObject(Of FENSALIXActiveDirectoryExportConfigurationPanel_StringBuilder)
                ' IsEditingOU is True only when called from txtOU.
                StringBuilderForm.Initialise(CType(cboDataSource.Value, Guid), IsEditingOU, SenderControl, SenderCaption)
                CType(Me.FindForm, CCCbaseForm).OpenChildForm(StringBuilderForm)
            Else
                FENSALIXMessagePresentation.ShowMessage("Please select a data source before continuing.", "Data Source Invalid", Me.FindForm(), cboDataSource)
            End If
        Else
            FENSALIXMessagePresentation.ShowMessage("Please select a data source before continuing.", "Data Source Invalid", Me.FindForm(), cboDataSource)
        End If
    End Sub

    ''' <summary>
    ''' Sets the Enabled field of the control
    ''' </summary>
    ''' <remarks>
    ''' This subroutine turns on/off the ui controls to restrict access to the panel
    ''' </remarks>
    Private Sub SetEnabledControls()
        ' Only direct child controls are toggled. Nested controls on the tab pages follow the
        ' enabled state of their parent tab.
        For Each ctrl As Control In Controls
            ctrl.Enabled = Not IsPanelReadonly
        Next
    End Sub

#End Region

#Region "Event Handlers"

    Public Overridable Sub DataViewDataChangedHandler(sender As Object, e As FENSALIXViewForReportChangedEventArgs)
        OnActionDataChanged()
    End Sub

    Private Sub StringBuilderFormOnSaveChangedHandler(e As FENSALIXActiveDirectoryExportEventArgs) Handles StringBuilderForm.OnSavingChanges
        ' Setting the text also raises that box's own TextChanged handler.
        e.Sender.Text = e.StringToBuild
        BuildScript()
        OnActionDataChanged()
    End Sub

    Private Sub txtOU_ButtonClick(sender As Object, e As EventArgs) Handles txtOU.ButtonClick
        OpenStringBuilderWindow(True, txtOU, FENSALIXActionPanelLibrary.GetLabelText(lblLPDALPath))
    End Sub

    Private Sub txtUsername_ButtonClick(sender As Object, e As EventArgs) Handles txtUsername.ButtonClick
        OpenStringBuilderWindow(False, txtUsername, FENSALIXActionPanelLibrary.GetLabelText(lblUsername))
    End Sub

    Private Sub cboDataSource_ValueChanged(sender As Object, e As EventArgs) Handles cboDataSource.ValueChanged
        If FENSALIXBlankLibrary.IsBlank(cboDataSource.Value) = False Then
            ' uidDEFAULTSYSTEM has no filter fields to load, so the filter panel is left as it is.
            If CType(cboDataSource.Value, Guid) <> FENSALIXDataViewDataSet.uidDEFAULTSYSTEM Then
                'Reload the filter.  Clear it first only when the selected value in the combo box changes
                InitialiseFilterPanel(CType(cboDataSource.Value, Guid), False)
            End If
        End If

        ' Raised even for a blank or default selection, so clearing the combo still marks the
        ' action data as changed.
        OnActionDataChanged()
    End Sub

    Private Sub txtOU_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtOU.TextChanged
        BuildScript()
        OnActionDataChanged()
    End Sub

    Private Sub txtUsername_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtUsername.TextChanged
        BuildScript()
        OnActionDataChanged()
    End Sub

    Private Sub txtToAddress_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtToAddress.TextChanged
        BuildScript()
        OnActionDataChanged()
    End Sub

    Private Sub txtPassword_ButtonClick(sender As System.Object, e As System.EventArgs) Handles txtPassword.ButtonClick
        OpenStringBuilderWindow(False, txtPassword, FENSALIXActionPanelLibrary.GetLabelText(lblPassword))
    End Sub

    Private Sub txtSurname_ButtonClick(sender As System.Object, e As System.EventArgs) Handles txtSurname.ButtonClick
        OpenStringBuilderWindow(False, txtSurname, FENSALIXActionPanelLibrary.GetLabelText(lblSurname))
    End Sub

    Private Sub txtFirstnames_ButtonClick(sender As System.Object, e As System.EventArgs) Handles txtFirstnames.ButtonClick
        OpenStringBuilderWindow(False, txtFirstnames, FENSALIXActionPanelLibrary.GetLabelText(lblFirstnames))
    End Sub

    Private Sub txtPassword_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtPassword.TextChanged
        BuildScript()
        OnActionDataChanged()
    End Sub

    Private Sub txtSurname_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtSurname.TextChanged
        BuildScript()
        OnActionDataChanged()
    End Sub

    Private Sub txtFirstnames_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtFirstnames.TextChanged
        BuildScript()
        OnActionDataChanged()
    End Sub

#End Region

End Class
