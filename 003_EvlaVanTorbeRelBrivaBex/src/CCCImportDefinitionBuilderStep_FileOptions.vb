Option Explicit On
Option Strict On
Imports Janus.Windows.GridEX
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCImportDefinitionBuilderStep_FileOptions
    Inherits CCCBaseWizardStep

    Public Overloads ReadOnly Property MyWizard() As ICCCImportDefinitionBuilderWizard
        Get
            ' The hosting wizard must implement ICCCImportDefinitionBuilderWizard, otherwise this
            ' cast throws.
            Return CType(MyBase.MyWizard, ICCCImportDefinitionBuilderWizard)
        End Get
    End Property

    Public ReadOnly Property MyImportDefinition() As Global.EvlaVan.TorbeRel.VallaDor.FENSALIXFileImportDefinitionDataSet
        Get
            Return Me.MyWizard.ImportDefinition
        End Get
    End Property

    Private Property IsOnStepInitialise As Boolean = False

    Private ReadOnly Property CurrentImportSourceType As Global.EvlaVan.TorbeRel.VallaDor.ImportSourceType
        Get
            Return CType(Me.cboImportSourceType.Value, ImportSourceType)
        End Get
    End Property

    Private ReadOnly Property IsOLEDBType As Boolean
        Get
            Return CCCImportSession.CheckIsImportSourceTypeOLEDBType(CurrentImportSourceType)
        End Get
    End Property

    Private ReadOnly Property IsXMLType As Boolean
        Get
            Return CurrentImportSourceType = ImportSourceType.XML
        End Get
    End Property

    Private Sub SetupPanel()
        ' Exactly one options panel is visible at a time. The OLEDB panel's required-field display
        ' is updated only by RefreshFileImportTypeOptionsFileNameRequiredFieldStatus.
        If IsOLEDBType Then
            Me.grpWhenImporting.Text = "End-user access to Connection details..."
            Me.OLEDBType_Connection.Visible = True
            Me.CccFileOptions_FileType1.Visible = False
            Me.CccFileOptions_XmlType1.Visible = False
        ElseIf Me.IsXMLType Then
            Me.grpWhenImporting.Text = "End-user access to Filename..."
            Me.OLEDBType_Connection.Visible = False
            Me.CccFileOptions_FileType1.Visible = False
            Me.CccFileOptions_XmlType1.Visible = True
            Me.RefreshFileImportTypeOptionsFileNameRequiredFieldStatus()
        Else
            Me.grpWhenImporting.Text = "End-user access to Filename..."
            Me.OLEDBType_Connection.Visible = False
            Me.CccFileOptions_FileType1.Visible = True
            Me.CccFileOptions_XmlType1.Visible = False
            Me.RefreshFileImportTypeOptionsFileNameRequiredFieldStatus()
        End If
    End Sub

#Region "On Step load"
    Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As WizardArgs)
        ' The line-format handlers are detached while the step loads, so ReadData setting
        ' optMultipleLine cannot trigger the delete-destinations prompt or clear the first line
        ' format. Removing first also stops a handler being attached twice when the step is
        ' entered again.
        RemoveHandler optMultipleLine.CheckedChanged, AddressOf LineFormat_CheckedChanged
        RemoveHandler optSingleLine.CheckedChanged, AddressOf LineFormat_CheckedChanged

        ' While this flag is set, cboImportSourceType_ValueChanged keeps FileImportTypeID and
        ' skips the NotInList exit when ReadData sets the combo.
        Me.IsOnStepInitialise = True
        ' See OnConnectionTypeValueChanged, where the connection type is set from the source
        ' combo.
        Me.OLEDBType_Connection.ConnectionTypeReadonlyOverride = True
        Me.OLEDBType_Connection.Initialise(MyWizard)
        Me.CccFileOptions_FileType1.Initialise(MyWizard)
        Me.CccFileOptions_XmlType1.Initialise(MyWizard)

        Call Me.SetupIsFixedControl()

        If MyWizard.IsAdHocImportWizard Then
            ' Ad hoc import wizard - force the data source to be ad hoc and prevent it being changed
            ' Also, tweak data to ensure user is asked for connection string and that data preview does not occur
            Me.MyImportDefinition.ImportDefinition(0).FileNameOrConnectionMode = ImportFileNameOrConnectionMode.AllowConnectionToBeModified
            Me.MyImportDefinition.ImportDefinition(0).AllowUserToPreviewData = False
            Me.grpWhenImporting.Visible = False
            Me.chkAllowMultipleFilesPerSession.Visible = False
        End If

        ' The combo must be filled before ReadData assigns its Value.
        Call Me.LoadImportSourceTypeCombo()

        Call Me.ReadData()

        Call Me.SetupPanel()

        ' Reattached only after ReadData and SetupPanel, so only user clicks reach
        ' LineFormat_CheckedChanged.
        AddHandler optMultipleLine.CheckedChanged, AddressOf LineFormat_CheckedChanged
        AddHandler optSingleLine.CheckedChanged, AddressOf LineFormat_CheckedChanged

        Me.IsOnStepInitialise = False

    End Sub
#End Region

#Region "On Step Leave"
    Protected Overrides Sub OnWizardValidateStep(ByVal sender As Object, ByVal e As WizardArgs)
        If e.Direction = NavigationDirection.Forward Then
            Dim Rules As New CCCBrokenRulesList
            CCCValidationLibrary.ValidateNotBlank(Me.cboImportSourceType.Value, "Import Source Type", EnforcementLevel.StrictEnforcement, Rules)
            If Me.cboImportSourceType.NotInList Then
                Rules.Add("Please select an import source type from the list.")
            End If

            If Me.chkCustomController.Checked AndAlso CCCBlankLibrary.IsBlank(Me.txtCustomController.Text) Then
                Rules.Add("Custom import controller name cannot be blank.")
            End If

            ValidateCustomisedImportController(Rules)
            ' Type-specific checks run only after the basic checks pass.
            If Rules.IsAllValid Then
                If IsOLEDBType Then
                    If OLEDBType_Connection.ctlConnectionStringEditor.SelectedConnectionType Is Nothing _
                        OrElse Len(OLEDBType_Connection.ctlConnectionStringEditor.SelectedConnectionType.ConnectionString) = 0 Then
                        ' With no connection string, this blocks only when the end user gets no
                        ' later chance to enter one. Otherwise it is a warning.
                        If optWhenImportingUserCannotModifyConnectionString.Checked OrElse Me.MyWizard.IsAdHocImportWizard Then
                            ' Is an ad hoc wizard OR modify mode does not give the end-user an opportunity to change the connection string. Therefore a connection string must be specified before continuing
                            Rules.Add("You must enter a connection string before continuing", EnforcementLevel.StrictEnforcement)
                        Else
                            ' These two modes give the end-user an opportunity to provide a connection string at run-time. Therefore, a connection string is optional
                            Rules.Add("You have not entered a connection string", EnforcementLevel.WarningEnforcement)
                        End If
                    Else
                        ' Connection string supplied. Validate.
                        Dim FileRules As CCCBrokenRulesList
                        ' The first argument is true only when the end user can still change the
                        ' connection (neither ad hoc nor "Cannot modify"). The second is false
                        ' only in the ad hoc wizard.
                        FileRules = OLEDBType_Connection.ctlConnectionStringEditor.SelectedConnectionType.Validate(Not Me.MyWizard.IsAdHocImportWizard AndAlso Not optWhenImportingUserCannotModifyConnectionString.Checked, Not Me.MyWizard.IsAdHocImportWizard)
                        Rules.AddRange(FileRules)
                    End If
                ElseIf Me.IsXMLType Then
                    ' These replace Rules rather than adding to it. This is reached only when the
                    ' earlier checks all passed.
                    Rules = Me.CccFileOptions_XmlType1.ValidateFields()
                Else
                    Rules = Me.CccFileOptions_FileType1.ValidateFields()
                End If
            End If

            If Not Rules.IsAllValid Then e.BrokenRules.AddRange(Rules)

            ' Data is stored even when there are warnings. e.BrokenRules may already hold rules
            ' that did not come from this step.
            If e.BrokenRules.IsAllValidAllowWarnings Then
                Call Me.StoreData()
            End If
        End If
    End Sub
#End Region

#Region "On Step Arrival"
    Protected Overrides Sub OnWizardCancelStep(ByVal sender As Object, ByVal e As WizardArgs)
        ' Stores without validating.
        Call Me.StoreData()
    End Sub

    ''' <summary>
    ''' A filename is required when the end user has no chance to supply one: in the ad hoc wizard
    ''' or under "Cannot modify". The OLEDB flag is the inverse.
    ''' </summary>
    Private Sub RefreshFileImportTypeOptionsFileNameRequiredFieldStatus()
        ' Ad hoc import wizard - force input of filename
        Me.CccFileOptions_FileType1.UpdateFilenameFieldRequiredStatus(Me.MyWizard.IsAdHocImportWizard OrElse Me.optWhenImportingUserCannotModifyConnectionString.Checked)
        Me.CccFileOptions_XmlType1.UpdateFilenameFieldRequiredStatus(MyWizard.IsAdHocImportWizard OrElse Me.optWhenImportingUserCannotModifyConnectionString.Checked)
        Me.OLEDBType_Connection.ShowRequiredFieldsAsOptional = Not Me.MyWizard.IsAdHocImportWizard AndAlso Not Me.optWhenImportingUserCannotModifyConnectionString.Checked
    End Sub

    ''' <summary>
    ''' One handler serves all three options. Changing the selection raises it for both the checked
    ''' and the unchecked button, and the refresh gives the same result each time.
    ''' </summary>
    Private Sub optWhenImportingPromptForConnection_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) _
        Handles optWhenImportingAllowUserToModifyConnectionString.CheckedChanged, optWhenImportingPromptForConnection.CheckedChanged, optWhenImportingUserCannotModifyConnectionString.CheckedChanged
        Call Me.RefreshFileImportTypeOptionsFileNameRequiredFieldStatus()
    End Sub

#Region "Setup Import Type"
    Private Sub cboImportSourceType_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboImportSourceType.ValueChanged
        If Not Me.IsOnStepInitialise Then
            ' The import type has just been changed and thus the previous import ID of this import definition is no longer valid.
            MyImportDefinition.ImportDefinition(0).FileImportTypeID = Nothing
            ' Text that matches no item stops here, before the panels are switched.
            If cboImportSourceType.NotInList Then
                Exit Sub
            End If
        End If
        ' The Result of this is that none of the combos will be updated with values
        ' but a file type will be selected as none have previously been loaded so
        ' nothing other than the respective import file options will be displayed
        ' so no invalid fields can be shown (which could occur through code changes
        ' if the specific import type was then altered).
        Me.CccFileOptions_FileType1.SetFieldsForImportType(CurrentImportSourceType)
        Call Me.SetupPanel()
        If Me.IsOLEDBType Then
            Call Me.OnConnectionTypeValueChanged()
        End If
        If Not Me.cboImportSourceType.Value Is Nothing Then
            ' Guarded because Value is Nothing when the combo is empty.
            Me.MyImportDefinition.ImportDefinition(0).ImportSourceType = CType(CType(Me.cboImportSourceType.Value, Integer), ImportSourceType)
        End If
    End Sub

    Public Sub OnConnectionTypeValueChanged()
        Dim ea As New CCCOLEDBConnectionTypeChangesArgs
        ' The import source type is passed as the connection type, which is why the panel's own
        ' connection type choice is locked.
        ea.ConnectionType = CType(Me.cboImportSourceType.Value, ImportSourceType)
        Me.OLEDBType_Connection.OnConnectionTypeValueChanged(ea)
    End Sub

#End Region

    Private Sub chkCustomController_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCustomController.CheckedChanged
        ' The text box is enabled only while the box is checked.
        Me.txtCustomController.Enabled = Me.chkCustomController.Checked
    End Sub

#Region "Setup Is Fixed control"
    ''' <summary>
    ''' Is Fixed control
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetupIsFixedControl()
        ' The Is Fixed check box is shown and usable only in the development environment.
        Me.chkIsFixed.Visible = CCCEnvironmentLibrary.IsDevelopmentEnvironment
        Me.chkIsFixed.Enabled = CCCEnvironmentLibrary.IsDevelopmentEnvironment
    End Sub

#End Region

#End Region

#Region "Processing data"
    ''' <summary>
    ''' Reads a set of records from the data table (in the necessary order)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ReadData()
        ' The definition is expected to hold one row at index 0. Every read and write on this step
        ' uses that row.
        With MyImportDefinition.ImportDefinition(0)
            If .ImportSourceType.HasValue Then
                Me.cboImportSourceType.Value = .ImportSourceType.Value
            Else
                ' With no stored source type, the step defaults to flat text.
                Me.cboImportSourceType.Value = ImportSourceType.Delimited
            End If
            ' IsFixed and IsMultiLineFile must have values here because .Value is read directly.
            ' AllowMultipleFilesPerSession falls back to False.
            Me.chkIsFixed.Checked = .IsFixed.Value
            Me.optMultipleLine.Checked = .IsMultiLineFile.Value
            Me.txtOptionPanel.Text = .ImportOptionPanelName
            Me.chkAllowMultipleFilesPerSession.Checked = .AllowMultipleFilesPerSession.GetValueOrDefault
            If .FileNameOrConnectionMode.HasValue Then
                ' An unknown or missing mode shows as "Allow modify".
                Select Case .FileNameOrConnectionMode.Value
                    Case ImportFileNameOrConnectionMode.AllowConnectionToBeModified
                        Me.optWhenImportingAllowUserToModifyConnectionString.Checked = True
                    Case ImportFileNameOrConnectionMode.AllowConnectionToBeModified
                        Me.optWhenImportingUserCannotModifyConnectionString.Checked = True
                    Case ImportFileNameOrConnectionMode.PromptForNewConnection
                        Me.optWhenImportingPromptForConnection.Checked = True
                    Case Else
                        Me.optWhenImportingAllowUserToModifyConnectionString.Checked = True
                End Select
            Else
                Me.optWhenImportingAllowUserToModifyConnectionString.Checked = True
            End If
        End With
        Call Me.SetupCustomImportController(MyImportDefinition.ImportDefinition(0))
        ' All three option panels load their data. StoreData saves only the panel for the current
        ' source type.
        Me.OLEDBType_Connection.ReadData()
        Me.CccFileOptions_FileType1.ReadData()
        Me.CccFileOptions_XmlType1.ReadData()
    End Sub

    Private Sub StoreData()
        With MyImportDefinition.ImportDefinition(0)
            .ImportSourceType = CType(Me.cboImportSourceType.Value, ImportSourceType)
            .IsMultiLineFile = Me.optMultipleLine.Checked
            .IsFixed = Me.chkIsFixed.Checked
            .AllowMultipleFilesPerSession = Me.chkAllowMultipleFilesPerSession.Checked
            ' An unchecked box stores no controller name, whatever the text box holds.
            If Me.chkCustomController.Checked Then
                .CodeImportControllerName = Me.txtCustomController.Text
            Else
                .CodeImportControllerName = Nothing
            End If

            ' This maps back to the modes read in ReadData. When neither of the first two options
            ' is checked, the result is "Cannot modify".
            If Me.optWhenImportingAllowUserToModifyConnectionString.Checked Then
                .FileNameOrConnectionMode = ImportFileNameOrConnectionMode.AllowConnectionToBeModified
            ElseIf optWhenImportingPromptForConnection.Checked Then
                .FileNameOrConnectionMode = ImportFileNameOrConnectionMode.PromptForNewConnection
            Else
                .FileNameOrConnectionMode = ImportFileNameOrConnectionMode.AllowConnectionToBeModified
            End If
            .ImportOptionPanelName = Me.txtOptionPanel.Text
        End With
        If IsOLEDBType Then
            Me.OLEDBType_Connection.StoreData()
        Else
            If Me.IsXMLType Then
                Me.CccFileOptions_XmlType1.StoreData()
            Else
                Me.CccFileOptions_FileType1.StoreData()
            End If
        End If
    End Sub

#Region "Setup Import Type"
    Private Sub LoadImportSourceTypeCombo()
        Me.cboImportSourceType.DropDownList.ClearItems()
        ' Each item is {value, description}, matching ValueMember "ImportSourceType" and
        ' DisplayMember "ImportSourceTypeDescription".
        Me.cboImportSourceType.DropDownList.AddItem(New Object() {ImportSourceType.Delimited, String.Format("Flat Text File ({0})", ImportSourceType.Delimited.ToString)})
        Me.cboImportSourceType.DropDownList.AddItem(New Object() {ImportSourceType.FixedWidth, String.Format("Flat Text File ({0})", CCCStringLibrary.ChangeNameToFriendlyName(ImportSourceType.FixedWidth.ToString))})
        Me.cboImportSourceType.DropDownList.AddItem(New Object() {ImportSourceType.Custom, CCCStringLibrary.ChangeNameToFriendlyName(ImportSourceType.Custom.ToString)})
        Me.cboImportSourceType.DropDownList.AddItem(New Object() {ImportSourceType.Access, ImportSourceType.Access.ToString})
        Me.cboImportSourceType.DropDownList.AddItem(New Object() {ImportSourceType.Excel, ImportSourceType.Excel.ToString})
        Me.cboImportSourceType.DropDownList.AddItem(New Object() {ImportSourceType.XML, ImportSourceType.XML.ToString})
        Me.cboImportSourceType.DropDownList.AddItem(New Object() {ImportSourceType.OLEDB, ImportSourceType.OLEDB.ToString})
    End Sub

#End Region

#Region "Setup Custom import data service"
    Private Sub SetupCustomImportController(ByVal ImportDefinitionRow As CCC_FileImportDefinitionRow)
        With ImportDefinitionRow
            ' Len returns 0 for Nothing as well as for an empty string, so both mean no custom
            ' controller.
            If Len(.CodeImportControllerName) = 0 Then
                Me.chkCustomController.Checked = False
            Else
                Me.chkCustomController.Checked = True
                Me.txtCustomController.Text = .CodeImportControllerName
            End If
        End With
        ' Outside the development environment, and always in the ad hoc wizard, the group is
        ' hidden and disabled.
        Me.grpDevelopmentEnvironmentOnly.Visible = CCCEnvironmentLibrary.IsDevelopmentEnvironment AndAlso Not Me.MyWizard.IsAdHocImportWizard
        Me.grpDevelopmentEnvironmentOnly.Enabled = CCCEnvironmentLibrary.IsDevelopmentEnvironment AndAlso Not Me.MyWizard.IsAdHocImportWizard
    End Sub

    Private Sub ValidateCustomisedImportController(ByVal rules As CCCBrokenRulesList)
        ' A blank name is reported in OnWizardValidateStep, so it is skipped here to avoid a
        ' second message.
        If Me.chkCustomController.Checked AndAlso Not CCCBlankLibrary.IsBlank(Me.txtCustomController.Text) Then
            ' Need to validate that the type for the custom import data service matches the import type selected
            Dim ImportController As CCCbaseImportController

            Try
                ' If the controller cannot be created, no rule is added. Only a controller that
                ' was created is checked against the source type.
                ImportController = CCCObjectFactory.CreateObject(Of CCCbaseImportController)(Me.txtCustomController.Text, AssemblyType.Classes, Me)
            Catch ex As Exception
                ImportController = Nothing
            End Try

            If ImportController IsNot Nothing Then
                If Not CCCImportSession.GetIsCustomImportControllerTypeValid(ImportController, CurrentImportSourceType) Then
                    ' Custom import data service not of correct type
                    rules.Add("The type of the customised import controller does not match the import source type")
                End If
            End If
        End If
    End Sub

#End Region

#End Region

    Private Sub LineFormat_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        If optSingleLine.Checked Then
            ' The first line format is cleared only for text source types. Destinations are
            ' handled for every type.
            If CCCImportSession.CheckIsImportSourceTypeTextType(CType(Me.cboImportSourceType.Value, ImportSourceType)) Then
                CccFileOptions_FileType1.ClearFirstLineFormat()
                MyWizard.ImportDefinition.ImportDefinition(0).FirstLineFormat = Nothing
            End If
            RemoveLineFormatForSingleLineFormat()
        End If

    End Sub

    Private Sub RemoveLineFormatForSingleLineFormat()
        If Not MyWizard.ImportDefinition Is Nothing Then
            ' Set the line format to remove from the database if it exists
            Dim RowFilter = MyWizard.ImportDefinition.LineFormats.Select()
            ' More than one destination needs confirmation before anything is removed. Exactly one
            ' has its LineFormat cleared. With none, nothing changes.
            If RowFilter.Length > 1 Then
                ' If there are more than one import destination, delete this as they zero or more than one import destinations
                ' are not good here. This functionality hsa to have teh addition of the single destination removing all multiples in there to ensure
                ' specific data entry functions actually get a user to enter the data.
                ' Same for text only imports
                Dim singleFormat As New CCCButtonOption("Confirm single", "Confirm switch to single Import Destination (removing all existing import destinations)")
                Dim multipleFormat As New CCCButtonOption("Leave as multiple", "Cancel (Keep as multiple Import Destinations)")

                ' Only the "Confirm single" button clears the line formats and fields. Any other
                ' answer re-checks Multiple, and the handler then does nothing because Single is
                ' no longer checked.
                If CCCMessagePresentation.ShowAskCustomQuestion("The " & RowFilter.Length.ToString & " existing import destinations will be removed." &
                                         vbCrLf & vbCrLf &
                                         "This is as a result of switching from multiple import destinations to a single import destination." & vbCrLf &
                                         "Do you want to ...",
                                         "Confirm remove existing Import Destinations",
                                         Me.FindForm, optSingleLine, MessageIconType.QuestionMessage, singleFormat, multipleFormat, Nothing, Nothing, Nothing).Equals(singleFormat) Then
                    ' Accepting removing the multiple formats
                    Me.MyWizard.ImportDefinition.LineFormats.Rows.Clear()
                    'remove existing fields as there is the single to multiple check there as well.
                    'Only point this will go wrong is where the right mapping has not been fully dine before switching to the multiple import destination
                    Me.MyWizard.ImportDefinition.Fields.Rows.Clear()
                Else
                    ' Reverse check where multiple "had" to be selected
                    Me.optMultipleLine.Checked = True
                End If
            ElseIf RowFilter.Length = 1 Then
                ' Remove line format from definition - not necessary as the DB import BASE will determine which SQL to generate at run-time
                RowFilter(0).LineFormat = Nothing
            End If
        End If
    End Sub

End Class
