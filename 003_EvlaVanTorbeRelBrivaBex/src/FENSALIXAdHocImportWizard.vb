' Sets up the wizard for a one-off (ad hoc) file import. On initialise it creates a new in-memory
' import definition with a single blank row and registers the wizard steps. The definition-builder
' steps come first, then the importing and summary steps, then an optional step to save the
' definition. OnWizardShouldStepOccur reads that single row each time a step is about to be shown.
' It uses the row to show exactly one of the single-line and multi-line format steps, and to skip
' the import behaviour step when temp tables are used.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXAdHocImportWizard
    Inherits CCCbaseImportWizard
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Builds a new definition holding one new row. Every later Item(0) access in this wizard and
    ''' its steps reads that row.
    ''' </summary>
    Private Sub SetupImportDefinitionDataSet()
        Dim objImportDefinitionDataSet As New FENSALIXFileImportDefinitionDataSet()
        Dim ImportDefinitionRow As FENSALIX_FileImportDefinitionRow = objImportDefinitionDataSet.ImportDefinition.NewRow
        objImportDefinitionDataSet.ImportDefinition.Rows.Add(ImportDefinitionRow)
        ' Each of the three tables is flagged as already loaded, because the definition is built
        ' from scratch here rather than read from storage.
        CType(objImportDefinitionDataSet.ImportDefinition(), FENSALIXDataTable).HasLoadedData = True
        CType(objImportDefinitionDataSet.Fields(), FENSALIXDataTable).HasLoadedData = True
        CType(objImportDefinitionDataSet.LineFormats(), FENSALIXDataTable).HasLoadedData = True
        objImportDefinitionDataSet.IsAdHocImport = True
        Me.SetImportDefinition(objImportDefinitionDataSet)
    End Sub
    Public Overrides Sub OnWizardInitialise()
        MyBase.OnWizardInitialise()
        ' Runs before any step is created, so the definition is already set when the steps receive
        ' this wizard.
        Me.SetupImportDefinitionDataSet()
        ' Steps are registered in this order. Which of them actually run is decided in
        ' OnWizardShouldStepOccur.
        Me.AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXImportDefinitionBuilderStep_FileOptions)(Me))
        Me.AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXImportDefinitionBuilderStep_SingleLineFormat)(Me))
        Me.AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXImportDefinitionBuilderStep_MultiLineFormat)(Me))
        Me.AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXImportDefinitionBuilderStep_ImportBehaviour)(Me))
        Me.AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXAdHocImporter_ReadyToImportStep)(Me))
        Me.AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXImportWizardStep_Importing)(Me))
        Me.AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXImportWizardStep_ImportSummary)(Me))
        Me.AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXAdHocImporter_SaveImportDefinitionStep)(Me))
        Me.AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXImportWizardStep_FinalStep)(Me))
    End Sub


    Public Overrides Sub OnWizardShouldStepOccur(sender As Object, e As WizardOccurArgs)
        MyBase.OnWizardShouldStepOccur(sender, e)
        ' The single-line and multi-line checks are exact opposites on the same flag, so exactly
        ' one of the two format steps runs.
        If FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXImportDefinitionBuilderStep_MultiLineFormat)) Then
            e.ShouldStepOccur = Me.ImportDefinition.ImportDefinition.Item(0).IsMultiLineFile.Value
        ElseIf FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXImportDefinitionBuilderStep_SingleLineFormat)) Then
            e.ShouldStepOccur = Not Me.ImportDefinition.ImportDefinition.Item(0).IsMultiLineFile.Value
        ElseIf FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXImportDefinitionBuilderStep_ImportBehaviour)) Then
            ' A missing ShouldUseTempTables value counts as False, so the import behaviour step is
            ' shown.
            e.ShouldStepOccur = Not Me.ImportDefinition.ShouldUseTempTables().GetValueOrDefault()
        End If
    End Sub
    Public Overrides ReadOnly Property IsAdHocImportWizard As Boolean
        Get
            Return True
        End Get
    End Property
    Public Overrides ReadOnly Property IsNew As Boolean
        Get
            Return True
        End Get
    End Property
End Class
