''' <summary>
''' A wizard form that builds a file import definition data set. OnCreateDataSet creates that data
''' set, and the ImportDefinition property casts it back. InitialiseFormForDataRow loads the child
''' tables and sets the title. OnWizardInitialise registers five steps in order.
''' OnWizardShouldStepOccur then uses the first definition row's IsMultiLineFile flag to show
''' exactly one of the two line-format steps. It also hides the behaviour step when temp tables are
''' used.
''' </summary>
Public Class FENSALIXImportDefinitionBuilder
	Inherits FENSALIXBaseDataEntryWizardForm
	Implements ICCCImportDefinitionBuilderWizard


	Public Property ImportSession As TorbeRel.VallaDor.FENSALIXImportSession Implements ICCCImportDefinitionBuilderWizard.ImportSession
		Get
			Return Nothing
		End Get
		Set(value As TorbeRel.VallaDor.FENSALIXImportSession)
		End Set
	End Property

	Public ReadOnly Property ImportDefinition() As VallaDor.FENSALIXFileImportDefinitionDataSet Implements ICCCImportDefinitionBuilderWizard.ImportDefinition
		Get
			' The cast holds because OnCreateDataSet creates the form's data set as this type.
			Return DirectCast(Me.DataSet, VallaDor.FENSALIXFileImportDefinitionDataSet)
		End Get
	End Property

	Public Overloads ReadOnly Property IsNew() As Boolean Implements ICCCImportDefinitionBuilderWizard.IsNew
		Get
			Return MyBase.IsNew
		End Get
	End Property

	Public ReadOnly Property IsAdHocImportWizard As Boolean Implements ICCCImportDefinitionBuilderWizard.IsAdHocImportWizard
		Get
			Return False
		End Get
	End Property

	Public Sub NavigateToImportStart() Implements ICCCImportDefinitionBuilderWizard.NavigateToImportStart

	End Sub

	Protected Overrides Sub OnCreateDataSet(ByVal e As FENSALIXCreateDataSetEventArgs)
		e.DataSet = VallaDor.FENSALIXObjectFactory.CreateObject(Of VallaDor.FENSALIXFileImportDefinitionDataSet)(Me)
	End Sub

	Public Overrides Sub InitialiseFormForDataRow(ByVal Row As Object, ByVal MakeFieldsReadOnly As Boolean)
		Call MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)

		With Me.ImportDefinition
			' load in the child tables required for wizard steps
			.LoadRelatedChildData(.ImportDefinition)
			.LoadRelatedChildData(.LineFormats)
		End With

		' set form title to indicate record type
		If Me.FormDataMode = FormDataMode.NewRecord Then
			' For example, a caption of "Import Definition" gives "Import Definition Builder
			' Wizard (New Import Definition)". Existing records show the row description in the
			' brackets instead.
			Me.Text = String.Concat(Me.DataTable.DataSourceDefinitionRow.Caption, " Builder Wizard (New ", Me.DataTable.DataSourceDefinitionRow.Caption, ")")
		Else
			Me.Text = String.Concat(Me.DataTable.DataSourceDefinitionRow.Caption, " Builder Wizard (", Me.DataRow.GetRowDescription, ")")
		End If
	End Sub

	Public Overrides Sub OnWizardInitialise()
		' Steps are added in display order. Only one of the two line-format steps is later allowed
		' to occur.
		MyBase.AddWizardStep(VallaDor.FENSALIXObjectFactory.CreateObject(Of FENSALIXImportDefinitionBuilderStep_FileOptions)(Me))
		MyBase.AddWizardStep(VallaDor.FENSALIXObjectFactory.CreateObject(Of FENSALIXImportDefinitionBuilderStep_SingleLineFormat)(Me))
		MyBase.AddWizardStep(VallaDor.FENSALIXObjectFactory.CreateObject(Of FENSALIXImportDefinitionBuilderStep_MultiLineFormat)(Me))
		MyBase.AddWizardStep(VallaDor.FENSALIXObjectFactory.CreateObject(Of FENSALIXImportDefinitionBuilderStep_ImportBehaviour)(Me))
		MyBase.AddWizardStep(VallaDor.FENSALIXObjectFactory.CreateObject(Of FENSALIXImportDefinitionBuilderStep_FinalStep)(Me))
	End Sub

	Public Overrides Sub OnWizardShouldStepOccur(ByVal sender As Object, ByVal e As WizardOccurArgs)

		' disable Single Line step if we have a multi-line file
		If VallaDor.FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXImportDefinitionBuilderStep_MultiLineFormat)) Then
			' IsMultiLineFile must hold a value on the first definition row, because .Value on an
			' empty nullable throws.
			e.ShouldStepOccur = Me.ImportDefinition.ImportDefinition(0).IsMultiLineFile.Value

		ElseIf VallaDor.FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXImportDefinitionBuilderStep_SingleLineFormat)) Then
			e.ShouldStepOccur = Not Me.ImportDefinition.ImportDefinition(0).IsMultiLineFile.Value

		ElseIf VallaDor.FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXImportDefinitionBuilderStep_ImportBehaviour)) Then
			' disable Import Behaviour if using Import File Temp Tables
			e.ShouldStepOccur = Not Me.ImportDefinition.ShouldUseTempTables().GetValueOrDefault()

		End If
	End Sub

	Public Overrides Sub OnWizardFinish(ByVal Sender As Object, ByVal e As System.EventArgs)
		Call MyBase.OnWizardFinish(Sender, e)
	End Sub

	Public Overrides Sub OnWizardCancel(ByVal Sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
		Call MyBase.OnWizardCancel(Sender, e)
	End Sub

	Private ReadOnly Property ICCCImportDefinitionBuilderWizard_ScreenID As Guid? Implements ICCCImportDefinitionBuilderWizard.ScreenID
		Get
			' Exposes the base ScreenID through the interface.
			Return ScreenID
		End Get
	End Property
End Class
