' Serves as the base import wizard form. It owns one import session, created on first read of
' ImportSession, and holds an import definition dataset supplied from outside. Forward navigation
' from the summary step is redirected to the importing step while the session still has importing
' work to do. Cancelling asks for confirmation, with a message built from the stages of the
' session's file import controllers. Cancel, close and finish all end in CloseSession, which a
' flag limits to one close per created session.
Imports EvlaVan.TorbeRel.VallaDor
Imports System.ComponentModel


Public Class CCCbaseImportWizard
    Inherits CCCbaseWizardForm
    Implements ICCCImportDefinitionBuilderWizard

    Dim m_ImportSession As FENSALIXImportSession
    Dim m_ImportDefinition As FENSALIXFileImportDefinitionDataSet = Nothing
    ''' <summary>
    ''' Set once CloseSession has closed the session, so that cancel followed by the closed event,
    ''' or finish followed by close, closes it only once.
    ''' </summary>
    Dim m_HasSessionBeenClosed As Boolean = False

    Public Property ImportSession() As FENSALIXImportSession Implements ICCCImportDefinitionBuilderWizard.ImportSession
        Get
            ' Any read, including those in CloseSession and OnWizardNavigateToStep, creates the
            ' session through the overridable CreateImportSession if none is held yet.
            If m_ImportSession Is Nothing Then
                m_ImportSession = CreateImportSession()
            End If
            Return m_ImportSession
        End Get
        Set(ByVal Value As FENSALIXImportSession)
            m_ImportSession = Value
        End Set
    End Property

    Public Overridable Function CreateImportSession() As FENSALIXImportSession
        ' Clears the closed flag so that a freshly created session can be closed again by
        ' CloseSession.
        m_HasSessionBeenClosed = False
        Return FENSALIXObjectFactory.CreateObject(Of FENSALIXImportSession)(Me)
    End Function

    Public ReadOnly Property ImportDefinition() As FENSALIXFileImportDefinitionDataSet Implements ICCCImportDefinitionBuilderWizard.ImportDefinition
        Get
            Return m_ImportDefinition
        End Get
    End Property

    Public Sub SetImportDefinition(ByVal ImportDefinition As FENSALIXFileImportDefinitionDataSet)
        m_ImportDefinition = ImportDefinition
    End Sub

    Public Overridable ReadOnly Property IsNew() As Boolean Implements ICCCImportDefinitionBuilderWizard.IsNew
        Get
            Return False
        End Get
    End Property

    Public Overridable ReadOnly Property IsAdHocImportWizard() As Boolean Implements ICCCImportDefinitionBuilderWizard.IsAdHocImportWizard
        Get
            Return False
        End Get
    End Property

    Public Sub NavigateToImportStart() Implements ICCCImportDefinitionBuilderWizard.NavigateToImportStart
        ' Moves to the first wizard step as a backward move.
        Me.SetCurrentStep(True, Me.WizardSteps(0), NavigationDirection.Backward, Nothing)
    End Sub

    Public Overrides Sub OnWizardNavigateToStep(ByVal sender As Object, ByVal e As WizardArgs)
        ' For example, pressing Next on the import summary step while the session reports work
        ' still to do replaces the next step with the importing step; in any other case e.NextStep
        ' is left unchanged.
        If (e.CurrentStep IsNot Nothing) AndAlso _
           FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.CurrentStep, GetType(FENSALIXImportWizardStep_ImportSummary)) AndAlso _
           e.Direction = NavigationDirection.Forward AndAlso _
           Me.ImportSession.IsImportingWorkStillToDo Then
            e.NextStep = Me.GetWizardStep(GetType(FENSALIXImportWizardStep_Importing))
        End If
    End Sub

    ''' <summary>
    ''' Returns True without asking when no controller is counted. Otherwise it returns the user's
    ''' answer, with the form's cancel button as the dialog's reference button.
    ''' </summary>
    Public Overridable Function ConfirmCancelImport(ByVal ImportSession As FENSALIXImportSession, ByVal WizardForm As CCCbaseWizardForm) As Boolean
        ' Query if ok to cancel 
        Dim ImportsCompleted As Integer = 0
        Dim ImportsToCancelCount As Integer = 0
        Dim ImportsInProgress As Integer = 0
        ' Completed controllers count as completed, and those at ReadyForPreviewInMemory count as
        ' in progress; both add to the total that decides whether a prompt is needed.
        For Each FileImportController As CCCbaseImportController In ImportSession.FileImportControllers
            If FileImportController.ImportStage = ImportStage.Completed Then
                ImportsCompleted += 1
                ImportsToCancelCount += 1
            ElseIf (FileImportController.ImportStage = ImportStage.ReadyForPreviewInMemory) Or _
                   (FileImportController.ImportStage = ImportStage.Completed) Then
                ImportsInProgress += 1
                ImportsToCancelCount += 1
            End If
        Next
        If ImportsToCancelCount = 0 Then
            ' All is ok
            Return True
        End If

        Dim MessageBuilder As New System.Text.StringBuilder
        ' Example: 2 completed and 1 in progress falls to the third branch, giving "2 imports are
        ' complete..." and "1 imports are still in progress...".
        If (ImportsCompleted > 0) And (ImportsInProgress = 0) Then
            MessageBuilder.AppendLine("All data importing is complete. (Cancelling will have no effect)")
        ElseIf (ImportsCompleted = 0) And (ImportsInProgress > 0) Then
            MessageBuilder.AppendLine("None of the data importing is complete. (Cancelling will undo all data imported into the system)")
        ElseIf (ImportsCompleted > 0) AndAlso (ImportsInProgress > 0) Then
            MessageBuilder.AppendFormat("{0} imports are complete (Cancelling will have no effect on these imports)", ImportsCompleted).AppendLine()
            MessageBuilder.AppendFormat("{0} imports are still in progress (Cancelling will undo all data imported into the system for these imports)", ImportsInProgress).AppendLine()
        End If

        Return FENSALIXMessagePresentation.ShowAskQuestion(MessageBuilder.ToString & vbCrLf & "Are you sure you want to cancel?", "Confirm Cancel", WizardForm, WizardForm.CancelButton)
    End Function

    Public Overrides Sub OnWizardCancel(ByVal Sender As Object, ByVal e As CancelEventArgs)
        ' A False answer sets e.Cancel, which keeps the wizard open; the session is closed only
        ' when the user confirms.
        e.Cancel = Not Me.ConfirmCancelImport(ImportSession, Me)
        If Not e.Cancel Then
            CloseSession()
        End If
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Public Overrides Sub OnWizardClosed(ByVal Sender As Object, ByVal e As EventArgs)
        MyBase.OnWizardClosed(Sender, e)
        ' Releases the session after the base close handling, however the form was closed.
        CloseSession()
    End Sub

    ''' <summary>
    ''' Wizard ends on user clicking the Finish button
    ''' </summary>
    ''' <param name="Sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Overrides Sub OnWizardFinish(ByVal Sender As Object, ByVal e As EventArgs)
        MyBase.OnWizardFinish(Sender, e)

        ' The session is closed before the dialog result is set to OK.
        CloseSession()
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Protected Overridable Sub CloseSession()
        ' Close Import Session - return all resources
        If Not m_HasSessionBeenClosed AndAlso Me.ImportSession IsNot Nothing Then
            Me.ImportSession.CloseSession()
            m_HasSessionBeenClosed = True
        End If
    End Sub

    ''' <summary>
    ''' Private explicit implementation that forwards the interface's ScreenID to the form's own
    ''' ScreenID.
    ''' </summary>
    Private ReadOnly Property ScreenID1() As Guid? Implements ICCCImportDefinitionBuilderWizard.ScreenID
        Get
            Return ScreenID
        End Get
    End Property
End Class
