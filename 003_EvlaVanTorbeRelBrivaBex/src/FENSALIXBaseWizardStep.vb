' Provides the base user control for one wizard page, whose Friend methods are called by the
' owning wizard form to initialise, arrive at, validate, leave and cancel the step. Each Friend
' method sets a state flag, calls an overridable hook for subclasses, and clears the flag in a
' Finally block, so a subclass can check IsArivingAtStep, IsLeavingStep or IsValidatingStep while
' that call runs. When optimising for debugging, an exception from a hook is rethrown; otherwise
' it is shown as a message owned by the wizard. ChildFormClosed events from the wizard are raised
' again on the step, and child forms open modally over the wizard.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXBaseWizardStep
    Inherits BrivaBex.CCCbaseUserControl

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub
#End Region

    Public Event ChildFormClosed(ByVal sender As Object, ByVal e As FENSALIXFormClosedEventArgs)


#Region " Wizard Instance Variables "

    'Not very elegant, but there's no other way. :)
    Private WithEvents m_Wizard As CCCbaseWizardForm
    ''' <summary>
    ''' m_blnIsCurrentStep is set on arrival and cleared on leaving. The other three flags are true
    ''' only while their own call is running.
    ''' </summary>
    Private m_blnIsCurrentStep, m_IsArivingAtStep, m_IsLeavingStep, m_IsValidatingStep As Boolean

#End Region

#Region " Managing Wizard "

    ''' <summary>
    ''' Storing the wizard makes HasBeenInitialised true and hooks the WithEvents ChildFormClosed
    ''' handler before subclasses get the initialised hook.
    ''' </summary>
    Friend Sub InitialiseStep(ByVal Wizard As CCCbaseWizardForm)
        Me.m_Wizard = Wizard
        Me.OnWizardStepInitialised(Me, New EventArgs)
    End Sub

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property HasBeenInitialised() As Boolean
        Get
            Return Me.m_Wizard IsNot Nothing
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property IsCurrentStep() As Boolean
        Get
            Return Me.m_blnIsCurrentStep
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property IsArivingAtStep() As Boolean
        Get
            Return Me.m_IsArivingAtStep
        End Get
    End Property

    ''' <summary>
    ''' Marks the step as current before the hook runs, so the arrival hook already sees
    ''' IsCurrentStep as True.
    ''' </summary>
    Friend Sub ArriveAtStep(ByVal e As WizardArgs)
        Me.m_blnIsCurrentStep = True
        Me.m_IsArivingAtStep = True

        Try
            Me.OnWizardArriveAtStep(Me, e)
        Catch ex As Exception
            ' A bare Throw keeps the original stack trace. In the non-debug branch the error is
            ' only shown, and the step stays current.
            If FENSALIXEnvironmentLibrary.ShouldOptimiseForDebugging() Then
                Throw
            Else
                FENSALIXMessagePresentation.ShowExceptionMessage(ex, Me.MyWizard, Nothing)
            End If
        Finally
            Me.m_IsLeavingStep = False
            Me.m_IsArivingAtStep = False
        End Try
    End Sub
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property IsLeavingStep() As Boolean
        Get
            Return Me.m_IsLeavingStep
        End Get
    End Property

    Friend Sub CancelStep()
        Me.OnWizardCancelStep(Me, New WizardArgs(Me, Nothing, NavigationDirection.Forward))
    End Sub

    ''' <summary>
    ''' Clears the current flag before the hook. The hook sets e.Cancel to stop navigation, and
    ''' broken rules are shown only when it cancels and at least one rule exists.
    ''' </summary>
    Friend Sub LeaveStep(ByVal e As CancelWizardArgs)
        Me.m_blnIsCurrentStep = False
        Me.m_IsLeavingStep = True

        Try
            Me.OnWizardLeaveStep(Me, e)
            If e.Cancel AndAlso (e.BrokenRules.Count > 0) Then
                FENSALIXMessagePresentation.ShowValidationMessage(e.BrokenRules, Me.MyWizard, Nothing)
            End If
        Catch ex As Exception
            ' Any failure in the leave hook cancels navigation, so the wizard does not move on
            ' from a step that failed part way.
            e.Cancel = True
            If FENSALIXEnvironmentLibrary.ShouldOptimiseForDebugging() Then
                Throw
            Else
                FENSALIXMessagePresentation.ShowExceptionMessage(ex, Me.MyWizard, Nothing)
            End If
        Finally
            Me.m_IsLeavingStep = False
        End Try
    End Sub

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property IsValidatingStep() As Boolean
        Get
            Return Me.m_IsValidatingStep
        End Get
    End Property

    ''' <summary>
    ''' Pending binding edits are flushed first, so the rules see the values the user typed.
    ''' Required-field checks run only when moving Forward, so Back works with blank fields. The
    ''' hook runs only if nothing is broken yet. The caller gets back the same list object as
    ''' e.BrokenRules.
    ''' </summary>
    Friend Function ValidateStep(ByVal e As WizardArgs) As FENSALIXBrokenRulesList
        Me.m_IsValidatingStep = True
        Try
            e.BrokenRules.AppendRules(Me.EnsureDataBindingsAreWritten())
            If e.Direction = NavigationDirection.Forward Then
                e.BrokenRules.AppendRules(Me.ValidateIsRequiredFieldOverride())
            End If
            If e.BrokenRules.IsAllValid Then
                Me.OnWizardValidateStep(Me, e)
            End If
        Catch ex As FENSALIXDataValidationException
            e.BrokenRules.AppendRules(ex.Rules)
        Catch ex As FENSALIXBusinessException
            e.BrokenRules.Add(ex.Message)
        Catch ex As Exception
            Throw
        Finally
            Me.m_IsValidatingStep = False
        End Try

        Return e.BrokenRules
    End Function

    Protected Overridable Sub OnWizardStepInitialised(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    Protected Overridable Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As WizardArgs)
    End Sub

    Protected Overridable Sub OnWizardValidateStep(ByVal sender As Object, ByVal e As WizardArgs)
    End Sub

    Protected Overridable Sub OnWizardLeaveStep(ByVal sender As Object, ByVal e As CancelWizardArgs)
    End Sub

    Protected Overridable Sub OnWizardCancelStep(ByVal sender As Object, ByVal e As WizardArgs)
    End Sub

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property MyWizard() As CCCbaseWizardForm
        Get
            Return Me.m_Wizard
        End Get
    End Property

    Private m_StepName As String
    Public Property StepName() As String
        Get
            Return Me.m_StepName
        End Get
        Set(ByVal value As String)
            Me.m_StepName = value
        End Set
    End Property


    Private m_StepDescription As String
    Public Property StepDescription() As String
        Get
            Return Me.m_StepDescription
        End Get
        Set(ByVal value As String)
            Me.m_StepDescription = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Applies the standard appearance before the base OnLoad, so Load handlers already see the
    ''' styled control.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(Me)
        MyBase.OnLoad(e)
    End Sub

    ''' <summary>
    ''' Calls EndEdit on each binding source in turn. The first failure stops the loop and becomes a
    ''' single strict rule. If every EndEdit succeeds, the result is Nothing.
    ''' </summary>
    Protected Overridable Function EnsureDataBindingsAreWritten() As FENSALIXBrokenRulesList
        Dim ResultingBrokenRules As FENSALIXBrokenRulesList = Nothing
        Try
            For Each bs As BindingSource In FENSALIXBindingSourceLibrary.GetBindingSources(Me)
                bs.EndEdit()
            Next
        Catch ex As Exception
            ResultingBrokenRules = New FENSALIXBrokenRulesList()
            ResultingBrokenRules.Add(ex.Message, EnforcementLevel.StrictEnforcement)
        End Try
        Return ResultingBrokenRules
    End Function


    Protected Overridable Function ValidateIsRequiredFieldOverride() As FENSALIXBrokenRulesList
        Return BrivaBexCCCFieldLibrary.ValidateRequiredFENSALIXFields(Me, True)
    End Function

    Protected Overridable Sub OnChildFormClosed(ByVal sender As Object, ByVal e As FENSALIXFormClosedEventArgs)
        RaiseEvent ChildFormClosed(sender, e)
    End Sub

    ''' <summary>
    ''' Passes through the overridable OnChildFormClosed, so a subclass can act before or instead of
    ''' raising the event.
    ''' </summary>
    Private Sub m_Wizard_ChildFormClosed(ByVal sender As Object, ByVal e As FENSALIXFormClosedEventArgs) Handles m_Wizard.ChildFormClosed
        Me.OnChildFormClosed(sender, e)
    End Sub

    Public Overridable Sub OpenChildForm(ByVal frm As Form)
        FENSALIXFormOpener.OpenFormModal(frm, Me.MyWizard)
    End Sub

  End Class
