' Sets up the Message Builder wizard by reusing the report builder's steps and adding
' message-specific ones for data sources, recipients and email, SMS, Teams-style and notification
' layouts. OnWizardInitialise fixes the order of the steps. OnWizardShouldStepOccur then decides,
' step by step, whether each one runs, using the restricted-builder feature flag and the output
' flags on the first Report row of ReportDefinition. The two SetTextBasedOnWizardType overrides
' change "Report" to "Message" in captions, tool tips and step names.
Imports EvlaVan.TorbeRel.VallaDor
Imports System.Windows.Forms
Imports Janus.Windows.Schedule
Imports Janus.Windows.GridEX
Imports System.Drawing.Imaging

''' <summary>Class for the Message Builder Wizard, inheriting methods from ReportBuilder</summary>
Public Class FENSALIXMessageBuilder
    Inherits FENSALIXReportBuilder

    ''' <summary>Constructor that sets up the designer layout</summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>Sets the text of the form based from InitialiseFormForDataRow</summary>
    Public Overrides Sub InitialiseFormForDataRow(ByVal Row As Object, ByVal MakeFieldsReadOnly As Boolean)
        MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)
        ' This runs after the base call, so this caption is the one left on the form, and it is
        ' built from DataRow.ReportName.
        Text = "Message Builder Wizard (" & DataRow.ReportName & ")"
    End Sub

    ''' <summary>Determine the ordering of the Wizard Steps</summary>
    Public Overrides Sub OnWizardInitialise()
        ' The order of these calls is the order of the steps, so moving a line reorders the
        ' wizard.
        AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXReportBuilderStep_PickFormats)(Me))
        AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXMessageBuilderStep_PickDataSource)(Me))
        AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXReportBuilderStep_PickColumns)(Me))
        AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXReportBuilderStep_PickCriteria)(Me))
        AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXReportBuilderStep_FilterAndSort)(Me))
        AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXMessageBuilderStep_Envelope_Recipients)(Me))
        AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXMessageBuilderStep_EmailLayout)(Me))
        Dim sms As FENSALIXMessageBuilderStep_SMSLayout = FENSALIXObjectFactory.CreateObject(Of FENSALIXMessageBuilderStep_SMSLayout)(Me)
        ' This turns off the send-me-an-email-on-error check box before the step is added.
        sms.AllowSendMeAnEmailOnErrorCheckBox = False
        AddWizardStep(sms)
        AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXMessageBuilderStep_MessageLayout)(Me))
        AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXMessageBuilderStep_NotificationLayout)(Me))
        AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXReportBuilderStep_DocumentLayout)(Me))
        Dim AP As FENSALIXReportBuilderStep_AllocatePermissions = FENSALIXObjectFactory.CreateObject(Of FENSALIXReportBuilderStep_AllocatePermissions)(Me)
        ' The preview button is hidden on the permissions step.
        AP.ShowPreviewButton = False
        AddWizardStep(AP)
        AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXReportBuilderStep_FinalWizardStep)(Me))
    End Sub

    ''' <summary>Override method that handles when the Wizard tries to run a step.</summary>
    ''' <param name="sender">The Wizard sending the event</param>
    ''' <param name="e">The Wizard Occur argument to be acted upon</param>
    Public Overrides Sub OnWizardShouldStepOccur(ByVal sender As Object, ByVal e As WizardOccurArgs)
        ' The branches are tested top to bottom and the first match wins. Steps with no branch,
        ' such as criteria, permissions and the final step, leave ShouldStepOccur unchanged.
        If FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXReportBuilderStep_PickFormats)) Then
            ' The format, data source, column and filter/sort steps are skipped when the
            ' restricted report builder feature is on.
            e.ShouldStepOccur = Not FENSALIXFeatures.RestrictedReportBuilder
        ElseIf FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXMessageBuilderStep_PickDataSource)) Then
            e.ShouldStepOccur = Not FENSALIXFeatures.RestrictedReportBuilder
        ElseIf FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXReportBuilderStep_PickColumns)) Then
            e.ShouldStepOccur = Not FENSALIXFeatures.RestrictedReportBuilder
        ElseIf FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXReportBuilderStep_FilterAndSort)) Then
            e.ShouldStepOccur = Not FENSALIXFeatures.RestrictedReportBuilder
        ElseIf FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXMessageBuilderStep_NotificationLayout)) Then
            ' The layout steps depend on the flags of the first Report row only, each read through
            ' .Value.
            e.ShouldStepOccur = ReportDefinition.Report(0).IsNotification.Value
        ElseIf FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXMessageBuilderStep_MessageLayout)) Then
            e.ShouldStepOccur = ReportDefinition.Report(0).IsTeams.Value
        ElseIf FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXMessageBuilderStep_SMSLayout)) Then
            e.ShouldStepOccur = ReportDefinition.Report(0).IsSMS.Value
        ElseIf FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXReportBuilderStep_DocumentLayout)) Then
            ' A document layout is shown for document or envelope output.
            e.ShouldStepOccur = ReportDefinition.Report(0).IsDocument.Value OrElse ReportDefinition.Report(0).IsEnvelope.Value
        ElseIf FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXMessageBuilderStep_EmailLayout)) Then
            ' For example, with IsEmail False and IsEnvelope True, the email layout step still
            ' runs.
            e.ShouldStepOccur = ReportDefinition.Report(0).IsEmail.Value OrElse ReportDefinition.Report(0).IsEnvelope.Value
        ElseIf FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXMessageBuilderStep_Envelope_Recipients)) Then
            e.ShouldStepOccur = ReportDefinition.Report(0).IsEnvelope.Value
        End If
    End Sub

    ''' <summary>Override of SetTextBasedOnWizardType to change 'Report' to 'Message'</summary>
    ''' <param name="ctl">The control to modify</param>
    Public Overrides Sub SetTextBasedOnWizardTypeFromControl(ctl As Control)
        ' The type checks are exact, so subclasses of these editors are still processed. A skipped
        ' control's children are also skipped, because the recursion is inside this If.
        If Not ctl.GetType().Equals(GetType(FENSALIXEditBox)) AndAlso Not ctl.GetType().Equals(GetType(Janus.Windows.GridEX.EditControls.EditBox)) AndAlso Not ctl.GetType().Equals(GetType(FENSALIXCategoryPicker)) Then
            ' VB's Len returns 0 for Nothing, so controls with no text are left alone here.
            If Len(ctl.Text) > 0 Then
                Dim NewText As String = ctl.Text
                ' Replace is case-sensitive and matches only these two casings. "Run Report"
                ' becomes "Run Message", "reports" becomes "messages", and "REPORT" stays
                ' unchanged.
                NewText = NewText.Replace("Report", "Message")
                NewText = NewText.Replace("report", "message")
                ctl.Text = NewText
            End If
            ' UIButton tool tips get the same two replacements.
            Dim Button As Janus.Windows.EditControls.UIButton = TryCast(ctl, Janus.Windows.EditControls.UIButton)
            If Button IsNot Nothing Then
                Button.ToolTipText = Button.ToolTipText.Replace("Report", "Message")
                Button.ToolTipText = Button.ToolTipText.Replace("report", "message")
            End If
            ' A wizard step's StepName and StepDescription are renamed too.
            Dim WizardStep As FENSALIXBaseWizardStep = TryCast(ctl, FENSALIXBaseWizardStep)
            If WizardStep IsNot Nothing Then
                WizardStep.StepName = WizardStep.StepName.Replace("Report", "Message")
                WizardStep.StepName = WizardStep.StepName.Replace("report", "message")

                WizardStep.StepDescription = WizardStep.StepDescription.Replace("Report", "Message")
                WizardStep.StepDescription = WizardStep.StepDescription.Replace("report", "message")
            End If
            ' This walks every child depth-first, so one call on the form renames the whole
            ' control tree.
            For Each child As Control In ctl.Controls
                SetTextBasedOnWizardTypeFromControl(child)
            Next
        End If
    End Sub

    ''' <summary>Method to set 'Report' to 'Message' from a string.</summary>
    ''' <param name="Text">The text to change</param>
    ''' <returns>The changed text</returns>
    Public Overrides Function SetTextBasedOnWizardTypeFromText(ByVal Text As String) As String
        ' This applies the same case-sensitive pair of replacements to plain strings, for example
        ' "Save report" becomes "Save message".
        Return Text.Replace("Report", "Message").Replace("report", "message")
    End Function

End Class
