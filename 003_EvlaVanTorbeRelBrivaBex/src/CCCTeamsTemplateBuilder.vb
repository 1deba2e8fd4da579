' A data-entry wizard that builds a Teams template on an Azure AD data source data set created
' through the object factory. After the form is set up for a row, five steps run in order: pick
' data source, teams and channels, filter options, preview team, and a final step. The preview
' step is skipped unless the data set reports it enabled. Finishing or cancelling sets the dialog
' result before the base handler runs.
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCTeamsTemplateBuilder
    Inherits CCCBaseDataEntryWizardForm

    Public ReadOnly Property AzureADTeamsDefinition() As CCCAzureADDataSourceDataSet
        Get
            Return DirectCast(DataSet, CCCAzureADDataSourceDataSet)
        End Get
    End Property

    Public Overloads ReadOnly Property DataRow() As CCC_AzureAD_DataSourceRow
        Get
            Return DirectCast(MyBase.DataRow, CCC_AzureAD_DataSourceRow)
        End Get
    End Property

    Protected Overrides Sub SetupCommands()

        ' Events are held off while the audit command is added and the commands are bound to this
        ' table and form.
        Commands.SuspendEvents = True
        Commands.EnsureCommandIsAdded(AuditDetailsCommand)
        Commands.Initialise(Me.DataTable, Me)
        Commands.SuspendEvents = False

    End Sub

    Protected Overrides Sub OnCreateDataSet(ByVal e As CCCCreateDataSetEventArgs)

        e.DataSet = CCCObjectFactory.CreateObject(Of CCCAzureADDataSourceDataSet)(Me)

    End Sub

    Public Overrides Sub InitialiseFormForDataRow(ByVal Row As Object, ByVal MakeFieldsReadOnly As Boolean)

        MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)

        ' A row still in the Added state has never been stored, so the wizard treats it as new.
        If DataRow.RowState = DataRowState.Added Then
            Me.IsNew = True
        Else
            Me.IsNew = False
        End If

        ' Makes sure the data view data is loaded before any step reads it.
        AzureADTeamsDefinition.EnsureDataViewDataIsPresent()

        Me.Text = "Teams Template Builder Wizard (" & DataRow.TemplateName & ")"

    End Sub

    Public Overrides Sub OnWizardInitialise()

        AddWizardStep(CCCObjectFactory.CreateObject(Of CCCTeamsTemplateBuilderStep_PickDataSource)(Me))
        AddWizardStep(CCCObjectFactory.CreateObject(Of CCCTeamsTemplateBuilderStep_TeamsAndChannels)(Me))
        AddWizardStep(CCCObjectFactory.CreateObject(Of CCCTeamsTemplateBuilderStep_FilterOptions)(Me))
        AddWizardStep(CCCObjectFactory.CreateObject(Of CCCTeamsTemplateBuilderStep_PreviewTeam)(Me))
        AddWizardStep(CCCObjectFactory.CreateObject(Of CCCTeamsTemplateBuilderStep_FinalWizardStep)(Me))

    End Sub

    Public Overrides Sub OnWizardShouldStepOccur(ByVal sender As Object, ByVal e As WizardOccurArgs)

        ' The type test includes subclasses, so derived preview steps are gated the same way.
        If CCCTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(CCCTeamsTemplateBuilderStep_PreviewTeam)) Then
            e.ShouldStepOccur = AzureADTeamsDefinition.IsPreviewStepEnabled
        End If

    End Sub

    Public Overrides Sub OnWizardFinish(ByVal Sender As Object, ByVal e As System.EventArgs)

        ' The result is set first so it is already in place when the base finish handler runs.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

        MyBase.OnWizardFinish(Sender, e)

    End Sub

    Public Overrides Sub OnWizardCancel(ByVal Sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

        MyBase.OnWizardCancel(Sender, e)

    End Sub
End Class
