' This wizard step collects the import definition's name, tooltip and optional import type. It
' writes them back to the first row of the wizard's import definition dataset, and saves the
' dataset when the user moves forward from the step. On arrival it prefills the text boxes,
' reloads the import type combo and picks the radio option, with the option's change handler
' detached so that setting it in code does no work. The IsOnStepInitialise flag stops combo value
' changes from reaching the row during that setup. A modal list form for maintaining import types
' can be opened, and the combo is reloaded when that form deletes a type or the user clicks OK.
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Final step in the Import Definition builder wizard, basically to store the name and type
''' </summary>
''' <remarks></remarks>
Public Class FENSALIXImportDefinitionBuilderStep_FinalStep
    Inherits FENSALIXBaseWizardStep

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        btnTaskInfo.Image = BrivaBexResourcesLibrary.InfoSmall
    End Sub


    ''' <summary>
    ''' True only while OnWizardArriveAtStep sets up controls. cboImportType_ValueChanged ignores
    ''' changes while it is set, and it is also passed to CreateImportTypeLookup.
    ''' </summary>
    Private Property IsOnStepInitialise As Boolean = False

    ''' <summary>
    ''' Shadows the base property with a typed cast. CType throws InvalidCastException if the wizard
    ''' does not implement ICCCImportDefinitionBuilderWizard.
    ''' </summary>
    Public Shadows ReadOnly Property MyWizard() As ICCCImportDefinitionBuilderWizard
        Get
            Return CType(MyBase.MyWizard, ICCCImportDefinitionBuilderWizard)
        End Get
    End Property

    Public ReadOnly Property MyImportDefinition() As FENSALIXFileImportDefinitionDataSet
        Get
            Return MyWizard.ImportDefinition
        End Get
    End Property

#Region "Wizard & Step level events"

    Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As WizardArgs)

        ' Detached so that checking a radio button below does not run SetupImportTypeCombo early.
        ' It is reattached at the end of this method, and removing it again in OnWizardLeaveStep
        ' keeps repeated arrivals from adding it twice.
        RemoveHandler optNoImportType.CheckedChanged, AddressOf optNoImportType_CheckedChanged

        IsOnStepInitialise = True

        ' Set length of text
        txtImportName.MaxLength = MyImportDefinition.ImportDefinition.FileImportDefinitionNameColumn.MaxLength

        ' Task info is looked up by the definition's ID, so the button only shows for existing
        ' definitions and only when the tasks feature is on.
        btnTaskInfo.Visible = FENSALIXFeatures.IsTasksFeatureEnabled AndAlso MyWizard.IsNew = False
        btnTaskInfo.Enabled = FENSALIXFeatures.IsTasksFeatureEnabled AndAlso MyWizard.IsNew = False

        ' Prefill happens only when moving forward, and only into empty boxes, so text the user
        ' typed before stepping back and forth is kept.
        If e.Direction = NavigationDirection.Forward Then
            ' Prefill
            With MyImportDefinition.ImportDefinition(0)
                ' Import Name
                If Len(txtImportName.Text) = 0 AndAlso Len(.FileImportDefinitionName) > 0 Then
                    txtImportName.Text = .FileImportDefinitionName
                End If
                ' Import Tooltip
                If Len(txtImportTooltip.Text) = 0 AndAlso Len(.Tooltip) > 0 Then
                    txtImportTooltip.Text = .Tooltip
                End If

            End With
        End If

        ' Runs while IsOnStepInitialise is still True, so the combo value set during loading is
        ' not written back through cboImportType_ValueChanged.
        LoadDatasource_ImportType()

        OriginalImportTypeID = MyImportDefinition.ImportDefinition(0).FileImportTypeID

        'NB Need to set the custom radio button state before datagridex has been set
        Dim isCustomImportType As Boolean = False
        ' A type counts as custom only when an ID is present and it is not a system type. A null
        ' ID or a system type both select the "no import type" option.
        If MyImportDefinition.ImportDefinition(0).FileImportTypeID.HasValue Then
            If FENSALIX_FileImportTypeDataTable.IsImportTypeASystemImportType(MyImportDefinition.ImportDefinition(0).FileImportTypeID.Value) Then
                isCustomImportType = False
            Else
                isCustomImportType = True
            End If
        Else
            isCustomImportType = False
        End If
        If isCustomImportType = True Then
            'Dont trigger a reset of the selected item by setting the radio option
            optSpecifiedImportType.Checked = True
        Else
            optNoImportType.Checked = True
        End If

        ' Cleared before SetupImportTypeCombo, so clearing the combo under the "none" option does
        ' reach the row. For example, a row holding a system type ID arrives, that ID is loaded
        ' into the combo, "none" is checked, and the combo is then set to Nothing, which sets
        ' FileImportTypeID to Nothing.
        IsOnStepInitialise = False

        SetupImportTypeCombo()

        AddHandler optNoImportType.CheckedChanged, AddressOf optNoImportType_CheckedChanged

    End Sub

    ''' <summary>
    ''' On cancel the control values are copied into the row without validation, and nothing is
    ''' saved here.
    ''' </summary>
    Protected Overrides Sub OnWizardCancelStep(sender As Object, e As WizardArgs)

        ' Store the data
        StoreData()

    End Sub

    ''' <summary>
    ''' Copies control values into the first definition row. FileImportTypeID comes from the combo,
    ''' so it is Nothing when the combo is empty or its value cannot be converted.
    ''' </summary>
    Private Sub StoreData()

        With MyImportDefinition.ImportDefinition(0)

            .FileImportDefinitionName = txtImportName.Text
            .Tooltip = txtImportTooltip.Text

            .FileImportTypeID = SelectedImportTypeID

        End With


    End Sub

    Protected Overrides Sub OnWizardValidateStep(ByVal sender As Object, ByVal e As WizardArgs)

        Dim br As New FENSALIXBrokenRulesList

        ' Moving backward skips validation entirely, and the row is only updated on a successful
        ' forward move or on cancel.
        If e.Direction = NavigationDirection.Forward Then
            ' Validate data
            br.AppendRules(MyImportDefinition.Validate)

            ' Must enter a name
            FENSALIXValidationLibrary.ValidateFileName(txtImportName.Text, EnforcementLevel.StrictEnforcement, br)

            ' True when the combo's text matches no list item.
            If cboImportType.NotInList Then
                br.Add("Please select an import type from the list.")
            End If

            ' Check for broken rules!
            If br.IsAllValid = False Then
                e.BrokenRules.AddRange(br)
            End If

            ' Checks every rule on the args, including any added elsewhere. Warnings alone still
            ' let the data be stored.
            If e.BrokenRules.IsAllValidAllowWarnings Then
                ' All OK so save the data
                StoreData()

            End If
        End If

    End Sub

    Protected Overrides Sub OnWizardLeaveStep(sender As Object, e As CancelWizardArgs)

        RemoveHandler optNoImportType.CheckedChanged, AddressOf optNoImportType_CheckedChanged

        ' Saving happens only on forward leave. The save runs inside a transaction scope whose
        ' Complete is reached only if Save returns without throwing.
        If e.Direction = NavigationDirection.Forward Then

            ' Save
            Using ts As New FENSALIXTransactionScope
                If MyWizard.IsNew Then
                    ' New definitions have all their rows marked as added before Save.
                    EvlaVan.TorbeRel.VallaDor.CCCDataSetLibrary.MarkRowsAsAdded(MyImportDefinition.ImportDefinition.Select)
                End If
                MyImportDefinition.Save()
                ts.Complete()
            End Using

            FENSALIXMessagePresentation.ShowMessage("Import '" & txtImportName.Text & "' saved", "Saved", Me.FindForm, Nothing, MessageIconType.InfoMessage, MessageType.FadingMessage)

        End If

    End Sub

#End Region

#Region "User input handling"

    Private Sub btnTaskInfo_Click(sender As Object, e As EventArgs) Handles btnTaskInfo.Click

        ' GetValueOrDefault gives an empty Guid when there is no ID, but the button is hidden for
        ' new definitions.
        Dim info As String = EvlaVan.TorbeRel.VallaDor.FENSALIXTaskLibrary.GetTaskInfoText(TaskActionType.Import, MyImportDefinition.ImportDefinition(0).FileImportDefinitionID.GetValueOrDefault)
        Dim Caption As String = "Scheduling && Triggering Information"

        If Not FENSALIXBlankLibrary.IsBlank(info) Then
            FENSALIXMessagePresentation.ShowMessage(info, Caption, Me.FindForm, btnTaskInfo, MessageIconType.InfoMessage, MessageType.PersistantMessage)

        Else
            FENSALIXMessagePresentation.ShowMessage("No Scheduling or Triggering task has been planned against this import definition", Caption, Me.FindForm, btnTaskInfo, MessageIconType.InfoMessage, MessageType.FadingMessage)
        End If

    End Sub

    Private Sub cboImportType_ValueChanged(sender As Object, e As EventArgs) Handles cboImportType.ValueChanged
        ' Set data source to null if no selected item, set it to dataset value provided
        If Not IsOnStepInitialise Then
            If Not cboImportType.NotInList Then
                If cboImportType.Value Is Nothing _
                 Then
                    MyImportDefinition.ImportDefinition(0).FileImportTypeID = Nothing
                Else
                    MyImportDefinition.ImportDefinition(0).FileImportTypeID = SelectedImportTypeID
                End If
            End If
        End If
    End Sub

#Region "Setup Combo data"

    Private Sub LoadDatasource_ImportType()

        Dim vLookup As FENSALIXLookup = FENSALIX_FileImportTypeDataTable.CreateImportTypeLookup(MyImportDefinition, OriginalImportTypeID, IsOnStepInitialise)

        ' Loading replaces the combo's items, so the row's current type ID is put back as the
        ' combo value afterwards, when it is not blank.
        FENSALIXLookupFieldLibrary.LoadComboBox(cboImportType, vLookup)

        If Not FENSALIXBlankLibrary.IsBlank(MyImportDefinition.ImportDefinition(0).FileImportTypeID) Then
            cboImportType.Value = MyImportDefinition.ImportDefinition(0).FileImportTypeID

        End If

    End Sub

#End Region

#Region "Maintain Lookup Data"
    ''' <summary>
    ''' WithEvents lets the Handles clauses below follow whichever list form instance is assigned
    ''' here.
    ''' </summary>
    Private WithEvents m_MaintainDataForComboForm_FENSALIXBaseSearchForm As FENSALIXImportTypeCategoryList

    Private Sub btnImportTypeFind_Click(sender As Object, e As EventArgs) Handles btnImportTypeFind.Click

        ' Create Editable List
        m_MaintainDataForComboForm_FENSALIXBaseSearchForm = FENSALIXObjectFactory.CreateObject(Of FENSALIXImportTypeCategoryList)
        m_MaintainDataForComboForm_FENSALIXBaseSearchForm.ButtonPanelVisible = True

        ' The list form gets the definition's source type and current selection, so it can
        ' position the grid on that type.
        m_MaintainDataForComboForm_FENSALIXBaseSearchForm.ImportSourceTypeValue = MyImportDefinition.ImportDefinition(0).ImportSourceType
        m_MaintainDataForComboForm_FENSALIXBaseSearchForm.ImportFileImportTypeID = SelectedImportTypeID

        ' Open Form
        FENSALIXFormOpener.OpenFormModal(m_MaintainDataForComboForm_FENSALIXBaseSearchForm, Me.ParentForm)

        Dim grid As FENSALIXWinDataGrid = TryCast(m_MaintainDataForComboForm_FENSALIXBaseSearchForm.FindGrid, FENSALIXWinDataGrid)

        ' Move selection to currently selected import type
        grid.WaitForDataToLoad()
        grid.FindRow(SelectedImportTypeID, True, True)

    End Sub

    ''' <summary>
    ''' Converts the combo value to a Guid. A null value or a failed conversion both give Nothing
    ''' instead of an exception.
    ''' </summary>
    Protected ReadOnly Property SelectedImportTypeID() As Guid?
        Get
            Dim lngReturnValue As Guid? = Nothing

            ' Check if nullable constraint deals with null value
            Try
                If cboImportType.Value IsNot Nothing Then
                    lngReturnValue = FENSALIXDataTypeConverter.Convert(Of Guid)(cboImportType.Value)
                End If
            Catch ex As Exception
                lngReturnValue = Nothing
            End Try

            Return lngReturnValue

        End Get

    End Property

    ''' <summary>
    ''' A deleted type may still be in the combo, so the lookup is rebuilt. The row's type ID is
    ''' then reapplied if it is not blank.
    ''' </summary>
    Private Sub m_MaintainDataForComboForm_OnGridDeleteCommandExecuted() _
     Handles m_MaintainDataForComboForm_FENSALIXBaseSearchForm.OnImportTypeGridDeleteCommandExecuted

        ' Refresh list
        LoadDatasource_ImportType()


    End Sub

    Private Sub m_MaintainDataForComboForm_FENSALIXBaseSearchForm_OKClicked() _
     Handles m_MaintainDataForComboForm_FENSALIXBaseSearchForm.OKButton_Clicked
        SetSelectedItem()
    End Sub
    ''' <summary>
    ''' Reloads the combo, then sets it to the grid's selected primary key. Since setup has finished
    ''' by then, cboImportType_ValueChanged writes that ID to the row.
    ''' </summary>
    Private Sub SetSelectedItem()

        ' move selection to the chosen row (important when clicking OK)
        Dim grid As FENSALIXWinDataGrid = TryCast(m_MaintainDataForComboForm_FENSALIXBaseSearchForm.FindGrid, FENSALIXWinDataGrid)

        If grid IsNot Nothing Then

            ' Refresh list
            LoadDatasource_ImportType()

            ' Move selection to the row selected in the list
            If grid.SelectedRow IsNot Nothing Then
                cboImportType.Value = grid.SelectedRow.RowPrimaryKey
            End If

        End If

    End Sub

#End Region


    ''' <summary>
    ''' Captured on each arrival and passed to CreateImportTypeLookup when the lookup is rebuilt.
    ''' </summary>
    Private Property OriginalImportTypeID() As Guid?

    ''' <summary>
    ''' Under "none", the combo is cleared and disabled along with the find button. Under
    ''' "specified", both controls are enabled and the current value is kept.
    ''' </summary>
    Private Sub SetupImportTypeCombo()

        If optNoImportType.Checked Then
            'Clear existing selected items
            cboImportType.Value = Nothing
        End If

        cboImportType.Enabled = optSpecifiedImportType.Checked
        btnImportTypeFind.Enabled = optSpecifiedImportType.Checked

    End Sub


    ''' <summary>
    ''' Wired by AddHandler rather than Handles, so it can be detached during setup and leave.
    ''' </summary>
    Private Sub optNoImportType_CheckedChanged(sender As Object, e As EventArgs)
        SetupImportTypeCombo()
    End Sub

#End Region

End Class
