' Provides the closing step where the user may save the ad hoc definition under a name and an
' import type. The combo of import types comes from a lookup that is reloaded on arrival, after a
' type is deleted in the maintenance form, and when OK is clicked there. IsOnStepInitialise is
' true while the step is being set up. During that time combo changes are not written back to the
' definition row. Saving happens only when the user moves forward with the save box ticked. Rule
' failures and save exceptions are both returned through the step's broken rules.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXAdHocImporter_SaveImportDefinitionStep
    Inherits FENSALIXBaseWizardStep
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub
    ''' <summary>
    ''' True only while OnWizardArriveAtStep runs. It also tells the lookup built in
    ''' LoadDatasource_ImportType that the combo is being set up.
    ''' </summary>
    Private Property IsOnStepInitialise As Boolean = False
    Public Shadows ReadOnly Property MyWizard As ICCCImportDefinitionBuilderWizard
        Get
            Return CType(MyBase.MyWizard, ICCCImportDefinitionBuilderWizard)
        End Get
    End Property
    Public ReadOnly Property MyImportDefinition() As FENSALIXFileImportDefinitionDataSet
        Get
            Return Me.MyWizard.ImportDefinition()
        End Get
    End Property
    Protected Overrides Sub OnWizardArriveAtStep(sender As Object, e As WizardArgs)
        Me.IsOnStepInitialise = True
        MyBase.OnWizardArriveAtStep(sender, e)
        Me.txtImportDefinitionName.Text = Me.MyWizard.ImportDefinition.ImportDefinition.Item(0).FileImportDefinitionName
        SetControls()
        LoadDatasource_ImportType()
        ' This is stored after LoadDatasource_ImportType runs. The lookup therefore gets the value
        ' kept from the previous arrival, which is Nothing on the first.
        Me.OriginalImportTypeID = Me.MyImportDefinition.ImportDefinition().Item(0).FileImportTypeID
        Me.IsOnStepInitialise = False
    End Sub
    ''' <summary>
    ''' The name, type and find controls are usable only while saving is ticked.
    ''' </summary>
    Private Sub SetControls()
        Me.lblImportDefinitionName.Enabled = Me.chkSaveImportDefinition.Checked
        Me.txtImportDefinitionName.Enabled = Me.chkSaveImportDefinition.Checked
        Me.cboImportType.Enabled = Me.chkSaveImportDefinition.Checked
        Me.btnImportTypeFind.Enabled = Me.chkSaveImportDefinition.Checked
    End Sub
    Private Sub chkSaveImportDefinition_CheckedChanged(sender As Object, e As EventArgs) Handles chkSaveImportDefinition.CheckedChanged
        SetControls()
    End Sub
    Protected Overrides Sub OnWizardValidateStep(ByVal sender As Object, ByVal e As WizardArgs)
        MyBase.OnWizardValidateStep(sender, e)
        ' Going back, or going forward without ticking save, skips all checks and nothing is
        ' saved.
        If e.Direction = NavigationDirection.Forward AndAlso Me.chkSaveImportDefinition.Checked Then
            Dim objbrokenrules As New FENSALIXBrokenRulesList()
            ' Rules are first collected in a local list and merged in only if some fail.
            FENSALIXValidationLibrary.ValidateNotBlank(Me.txtImportDefinitionName.Text, "Import Name", EnforcementLevel.StrictEnforcement, objbrokenrules, False)
            If Me.cboImportType.NotInList() Then
                objbrokenrules.Add("Please select an import type from the list.")
            End If
            ' The base call may leave BrokenRules as Nothing, so it is created before AddRange or
            ' Add use it.
            If e.BrokenRules Is Nothing Then
                e.BrokenRules = New FENSALIXBrokenRulesList
            End If
            If Not objbrokenrules.IsAllValid Then
                e.BrokenRules.AddRange(objbrokenrules)
            End If
            ' Warnings do not stop the save. The name and type are copied to the row just before
            ' Save so they match what was validated.
            If e.BrokenRules.IsAllValidAllowWarnings Then
                Me.MyWizard.ImportDefinition.ImportDefinition.Item(0).FileImportDefinitionName = Me.txtImportDefinitionName.Text
                Me.MyWizard.ImportDefinition.ImportDefinition.Item(0).FileImportTypeID = Me.cboImportType.Value
                Try
                    Me.MyWizard.ImportDefinition.Save()
                Catch ex As Exception
                    ' A failed save is turned into a strict broken rule carrying the exception
                    ' message, not thrown on.
                    e.BrokenRules.Add(ex.Message, EnforcementLevel.StrictEnforcement)
                End Try
            End If
        End If
    End Sub

    Private Sub cboImportType_ValueChanged(sender As Object, e As EventArgs) Handles cboImportType.ValueChanged
        ' Changes made during setup, and text typed that is not in the list, leave the row alone.
        ' An empty selection clears the type.
        If Not Me.IsOnStepInitialise AndAlso Not Me.cboImportType.NotInList Then
            If Me.cboImportType.Value Is Nothing Then
                Me.MyImportDefinition.ImportDefinition().Item(0).FileImportTypeID = Nothing
            Else
                Me.MyImportDefinition.ImportDefinition().Item(0).FileImportTypeID = CType(Me.cboImportType.Value, Guid)
            End If
        End If
    End Sub
    Private Sub LoadDatasource_ImportType()
        Dim objLookup As FENSALIXLookup = FENSALIX_FileImportTypeDataTable.CreateImportTypeLookup(Me.MyImportDefinition, Me.OriginalImportTypeID, Me.IsOnStepInitialise)
        FENSALIXLookupFieldLibrary.LoadComboBox(Me.cboImportType, objLookup)
        ' The current type is reselected only when it is not blank. Otherwise the combo keeps
        ' whatever LoadComboBox left.
        If Not FENSALIXBlankLibrary.IsBlank(Me.MyImportDefinition.ImportDefinition.Item(0).FileImportTypeID) Then
            Me.cboImportType.Value = Me.MyImportDefinition.ImportDefinition.Item(0).FileImportTypeID
        End If
    End Sub
    ''' <summary>
    ''' Kept as a WithEvents field so that the delete and OK events of the open form reach the
    ''' handlers below.
    ''' </summary>
    Private WithEvents m_MaintainDataForComboForm_FENSALIXBaseSearchForm As FENSALIXImportTypeCategoryList
    Private Sub btnImportTypeFind_Click(sender As Object, e As EventArgs) Handles btnImportTypeFind.Click
        Me.m_MaintainDataForComboForm_FENSALIXBaseSearchForm = FENSALIXObjectFactory.CreateObject(Of FENSALIXImportTypeCategoryList)()
        Me.m_MaintainDataForComboForm_FENSALIXBaseSearchForm.ButtonPanelVisible = True
        ' The form is seeded with the definition's source type and the current combo value. After
        ' OpenFormModal returns, its grid is waited on and the row matching the combo value is
        ' found.
        Me.m_MaintainDataForComboForm_FENSALIXBaseSearchForm.ImportSourceTypeValue = Me.MyImportDefinition.ImportDefinition.Item(0).ImportSourceType
        Me.m_MaintainDataForComboForm_FENSALIXBaseSearchForm.ImportFileImportTypeID = Me.cboImportType.Value
        FENSALIXFormOpener.OpenFormModal(Me.m_MaintainDataForComboForm_FENSALIXBaseSearchForm, Me.ParentForm)
        Dim findGrid As FENSALIXWinDataGrid = Me.m_MaintainDataForComboForm_FENSALIXBaseSearchForm.FindGrid()
        findGrid.WaitForDataToLoad()
        findGrid.FindRow(Me.cboImportType.Value, True, True)
    End Sub
    Private Sub m_MaintainDataForComboForm_OnGridDeleteCommandExecuted() Handles m_MaintainDataForComboForm_FENSALIXBaseSearchForm.OnImportTypeGridDeleteCommandExecuted
        LoadDatasource_ImportType()
    End Sub
    Private Sub m_MaintainDataForComboForm_FENSALIXBaseSearchForm_OKClicked() Handles m_MaintainDataForComboForm_FENSALIXBaseSearchForm.OKButton_Clicked
        SetSelectedItem()
    End Sub
    ''' <summary>
    ''' The list is reloaded before the value is set, so a type added in the form is already in the
    ''' combo when the grid's selected key is applied.
    ''' </summary>
    Private Sub SetSelectedItem()
        Dim maintainGrid As FENSALIXWinDataGrid = TryCast(Me.m_MaintainDataForComboForm_FENSALIXBaseSearchForm.FindGrid, FENSALIXWinDataGrid)
        If maintainGrid IsNot Nothing Then
            LoadDatasource_ImportType()
            Me.cboImportType.Value = maintainGrid.SelectedRow.RowPrimaryKey
        End If
    End Sub
    Private Property OriginalImportTypeID() As Guid?

End Class
