' Event argument types for wizard navigation. WizardArgs carries the current, next and target
' steps, the direction, a broken-rules list and a Cancel flag, and CancelWizardArgs reuses it to
' confirm cancelling. WizardOccurArgs lets a step be vetoed, WizardSetButtonsArgs holds button
' enable flags and tooltip texts, and CCCFormClosedEventArgs adds an opening token to the standard
' form-closed data. Each WizardArgs constructor creates its own empty BrokenRules list, so code
' receiving the args can add rules without a Nothing check.
Imports System.ComponentModel

Imports EvlaVan.TorbeRel.VallaDor

#Region "Wizard Args"
''' <summary>
''' Base Wizard Args Object
''' </summary>
''' <remarks>Other args objects inherit from this one...</remarks>
Public Class WizardArgs
    Inherits EventArgs
    ''' <summary>
    ''' The constructor with an optional target step never sets this, so it keeps the enum's default
    ''' value there.
    ''' </summary>
    Public Direction As NavigationDirection
    Public CurrentStep As CCCBaseWizardStep
    Public NextStep As CCCBaseWizardStep

    ''' <summary>
    ''' Set only through the constructors; it stays Nothing when no target step is passed.
    ''' </summary>
    Private m_TargetStep As CCCBaseWizardStep
    Public ReadOnly Property TargetStep As CCCBaseWizardStep
        Get
            Return Me.m_TargetStep
        End Get
    End Property

    Public BrokenRules As CCCBrokenRulesList
    ''' <summary>
    ''' Starts False and, unlike TargetStep, can be changed after construction.
    ''' </summary>
    Private m_IsPassingThrough As Boolean = False

    Public Property IsPassingThrough As Boolean
        Get
            Return Me.m_IsPassingThrough
        End Get
        Set(value As Boolean)
            Me.m_IsPassingThrough = value
        End Set
    End Property

    ''' <summary>
    ''' Starts False because no constructor assigns it.
    ''' </summary>
    Public Cancel As Boolean

    Public Sub New(ByVal CurrentStep As CCCBaseWizardStep, Optional ByVal TargetStep As CCCBaseWizardStep = Nothing)
        Me.CurrentStep = CurrentStep
        BrokenRules = New CCCBrokenRulesList()
        Me.m_TargetStep = TargetStep
    End Sub

    Public Sub New(ByVal CurrentStep As CCCBaseWizardStep, ByVal TargetStep As CCCBaseWizardStep, ByVal Direction As NavigationDirection)
        Me.CurrentStep = CurrentStep
        Me.Direction = Direction
        BrokenRules = New CCCBrokenRulesList()
        Me.m_TargetStep = TargetStep
    End Sub

    Public Sub New(ByVal CurrentStep As CCCBaseWizardStep, ByVal Direction As NavigationDirection)
        Me.CurrentStep = CurrentStep
        Me.Direction = Direction
        BrokenRules = New CCCBrokenRulesList()
        ' Explicitly Nothing, because this overload takes no target step.
        Me.m_TargetStep = Nothing
    End Sub
End Class

''' <summary>
''' Inherits WizardArgs, used to confirm canceling
''' </summary>
Public Class CancelWizardArgs
    Inherits WizardArgs

    Public Sub New(ByVal CurrentStep As CCCBaseWizardStep, ByVal TargetStep As CCCBaseWizardStep, ByVal Direction As NavigationDirection)
        MyBase.New(CurrentStep, TargetStep, Direction)
    End Sub
End Class

''' <summary>
''' Used to indicate navigation to the next wizard step
''' </summary>
Public Class WizardOccurArgs
    Inherits EventArgs
    Public WizardStep As CCCBaseWizardStep
    Public Direction As NavigationDirection
    Public ShouldStepOccur As Boolean

    Public Sub New(ByVal WizardStep As CCCBaseWizardStep, ByVal Direction As NavigationDirection)
        Me.WizardStep = WizardStep
        Me.Direction = Direction
        ' Defaults to True, so the step goes ahead unless something sets this to False.
        Me.ShouldStepOccur = True
    End Sub
End Class

''' <summary>
''' Used to set our buttons
''' </summary>
Public Class WizardSetButtonsArgs
    Inherits EventArgs

    ''' <summary>
    ''' There is no constructor, so all flags start False and all tooltip strings start as Nothing
    ''' until they are assigned.
    ''' </summary>
    Public IsCancelEnabled As Boolean
    Public IsNextEnabled As Boolean
    Public IsPreviousEnabled As Boolean
    Public IsFinishEnabled As Boolean
    Public IsFinalStep As Boolean
    Public IsNextButtonSavingData As Boolean
    Public CustomNextButtonToolTipText As String
    Public CustomPreviousButtonToolTipText As String
    Public CustomFinishButtonToolTipText As String
    Public CustomCancelButtonToolTipText As String

End Class

Public Class CCCFormClosedEventArgs
    Inherits System.Windows.Forms.FormClosedEventArgs

    Public Property FormOpeningToken As String

    ''' <summary>
    ''' The close reason goes to the base FormClosedEventArgs, and only the token is stored here.
    ''' </summary>
    Public Sub New(CloseReason As System.Windows.Forms.CloseReason, FormOpeningToken As String)
        MyBase.New(CloseReason)
        Me.FormOpeningToken = FormOpeningToken
    End Sub
End Class


#End Region
