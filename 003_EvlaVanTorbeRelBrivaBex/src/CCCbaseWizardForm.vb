Imports EvlaVan.TorbeRel.VallaDor
Imports System.ComponentModel

Public Class CCCbaseWizardForm
    Inherits CCCbaseForm
    Implements ICCCCommandOwner
    Implements IBrivaBexStandardAppearanceLibraryCustomAppearance

    ''' <summary>
    ''' Shared by every wizard in the process.
    ''' </summary>
    Public Shared DisplayCoreCommandsInAllWIzards As Boolean = True

#Region "Wizard Form Methods and Properties"
    ' the level of cancellation.  If this is true, and you close form, where a step is active, 
    ' then you get the cancel events.
    Protected m_blnCloseFormCausesCancelEvent As Boolean = True
    Protected m_WizardSteps As New List(Of FENSALIXBaseWizardStep)
    Protected m_AllowSetFocusToStep As Boolean = True       'True means focus on set current step
    Protected m_blnIsNavigating As Boolean = False          'True means do not change current step
    Private m_HasEnabledFinish As Boolean = False
    Private m_IsNew As Boolean = False
    Private m_blnHasStarted As Boolean

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        'this is used for an exception case.  it needs to be overridden
        m_blnCloseFormCausesCancelEvent = True

        ' This overridable call runs inside the base constructor. A derived class's own field
        ' initialisers and constructor body have not run yet when it is called.
        InitializeWizard()
        Me.Text = "Wizard"
    End Sub

    ''' <summary>
    ''' Settings are restored before StartForm. StartForm runs OnWizardInitialise and requires at
    ''' least one step to exist.
    ''' </summary>
    Protected Overrides Sub OnLoadSafe(ByVal e As System.EventArgs)
        RetrieveSettings()
        StartForm()

        MyBase.OnLoadSafe(e)
    End Sub

    Public Sub SetStandardAppearance() Implements IBrivaBexStandardAppearanceLibraryCustomAppearance.SetStandardAppearance
        BrivaBexStandardAppearanceLibrary.SetStandardFormAppearanceOnChildControls(Me, IsDesignTime)
        BrivaBexStandardAppearanceLibrary.SetUIPanelState(UiPanelManager1)

        ' A base height of 30, scaled to the current display setting.
        grdStepList.RootTable.RowHeight = BrivaBexStandardAppearanceLibrary.GetScaledValue(30)

        'if the appearance is classic and the controls dont support classic then implement this custom methodology
        If BrivaBexStandardAppearanceLibrary.IsUsingWindowsClassicColours AndAlso BrivaBexStandardAppearanceLibrary.IsHighContrastTheme = False Then
            Exit Sub
        End If

        lblStepCaption.Font = New Font(lblStepCaption.Font, FontStyle.Regular)
        lblStepCaption.ForeColor = BrivaBexStandardAppearanceLibrary.ControlTextColour
        lblStepDescription.ForeColor = BrivaBexStandardAppearanceLibrary.ControlTextColour

        Dim PanelBackgroundColor As Color
        Dim PanelTextColour As Color

        'We are going to be smart about the colours used for the Tab Header
        'Ideally we'd like them to look like a Tab Header, but depending on the choice of colours that may not be possible
        'The safest course of action is to choose a set of colours which are high contrast.
        'As a fallback this works universally with High Contrast Themes
        If FENSALIXColourLibrary.AreColoursSimilar(BrivaBexStandardAppearanceLibrary.ControlBackgroundColour, BrivaBexStandardAppearanceLibrary.TabTextColour, 10) Then
            ' When the background colour and tab text colour are within tolerance 10 of each
            ' other, the tab colour and highlight text are used instead, so the text stays
            ' readable.
            PanelBackgroundColor = BrivaBexStandardAppearanceLibrary.TabColour
            PanelTextColour = BrivaBexStandardAppearanceLibrary.TabHighlightTextColour
        Else
            PanelBackgroundColor = BrivaBexStandardAppearanceLibrary.ControlBackgroundColour
            PanelTextColour = BrivaBexStandardAppearanceLibrary.TabTextColour
        End If

        PanelCaption.BackgroundImage = Nothing
        PanelCaption.BackColor = PanelBackgroundColor
        PanelCaption.ForeColor = PanelTextColour

        grdStepList.BackgroundImage = Nothing
        grdStepList.BackColor = PanelBackgroundColor

        grdStepList.RowFormatStyle.ForeColor = PanelTextColour
        grdStepList.SelectedFormatStyle.BackColor = Color.Empty
        grdStepList.SelectedInactiveFormatStyle.BackColor = Color.Empty
        grdStepList.FocusCellFormatStyle.BackColor = Color.Empty

        grdStepList.SelectedFormatStyle.ForeColor = Color.Empty
        grdStepList.SelectedInactiveFormatStyle.ForeColor = Color.Empty
        grdStepList.FocusCellFormatStyle.ForeColor = Color.Empty

        ' Restyles the first format condition of the design-time layout. That layout was lost with
        ' the form's .resx, so where it defines none there is nothing to restyle.
        If grdStepList.RootTable.FormatConditions.Count > 0 Then
            With grdStepList.RootTable.FormatConditions(0)
                .FormatStyle.BackColorAlphaMode = Janus.Windows.GridEX.AlphaMode.Opaque
                .FormatStyle.Blend = 0
                .FormatStyle.BackColor = BrivaBexStandardAppearanceLibrary.TabHighlightColour
                .FormatStyle.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.None
                .FormatStyle.ForeColor = BrivaBexStandardAppearanceLibrary.TabHighlightTextColour
                .FormatStyle.FontBold = Janus.Windows.GridEX.TriState.True
            End With
        End If

    End Sub

    ''' <summary>Override this method if you want to add steps once off</summary>
    ''' <remarks>Look carefully at the base FENSALIXBaseList "OnListInitialise" for an example of how it should be used.  
    ''' MOre importantly you need to add steps and you can also tailor the form to the users choices</remarks>
    Protected Overridable Sub InitializeWizard()

    End Sub

    Public Sub AddWizardStep(ByVal WizardStep As FENSALIXBaseWizardStep)
        ' The step is in WizardSteps before InitialiseStep runs, so lookups by name or type
        ' already find it.
        WizardSteps.Add(WizardStep)
        WizardStep.InitialiseStep(Me)
    End Sub

    <DefaultValue(False)>
    Public Property IsNew() As Boolean
        Get
            ' Reading IsNew also clears m_HasEnabledFinish, just as setting it does.
            m_HasEnabledFinish = False
            Return m_IsNew
        End Get
        Set(ByVal value As Boolean)
            m_HasEnabledFinish = False
            m_IsNew = value
        End Set
    End Property


    Public Function GetWizardStep(ByVal StepName As String) As FENSALIXBaseWizardStep
        For Each Step_Renamed As FENSALIXBaseWizardStep In WizardSteps
            ' Case-insensitive match. The first matching step wins when names repeat.
            If String.Equals(Step_Renamed.Name, StepName, StringComparison.OrdinalIgnoreCase) Then
                Return Step_Renamed
            End If
        Next Step_Renamed
        Return Nothing
    End Function


    Public Function GetWizardStep(ByVal StepType As Type) As FENSALIXBaseWizardStep
        For Each Step_Renamed As FENSALIXBaseWizardStep In WizardSteps
            ' The first step of that type or a subclass wins.
            If FENSALIXTypeLibrary.IsSameOrInheritedFrom(Step_Renamed, StepType) Then
                Return Step_Renamed
            End If
        Next Step_Renamed
        Return Nothing
    End Function


    ' Returns the parent of the Step controls
    Public ReadOnly Property StepPanel() As Control
        Get
            Return CurrentStepPanelContainer
        End Get
    End Property

    ' returns the current step -- typically based on the first control
    ' in the step panel
    Public ReadOnly Property CurrentStep() As FENSALIXBaseWizardStep
        Get
            ' The current step is whatever control sits first in the panel. SetCurrentStep keeps
            ' exactly one step there. DirectCast throws if any other control type is put first.
            If (StepPanel.Controls.Count > 0) Then
                Return DirectCast(StepPanel.Controls.Item(0), FENSALIXBaseWizardStep)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>Reports if the wizard is on the last step</summary>
    ''' <remarks>This isnt the same as the CurrentStepNumber = (last stepNumber) because that
    ''' says the current step is the last step.  This doesnt consider the current step, it just looks 
    ''' to see if later steps are going to be displayed or not.</remarks>
    Public ReadOnly Property IsLastStep() As Boolean
        Get
            Return FindNextStep(CurrentStep, NavigationDirection.Forward) Is Nothing
        End Get
    End Property

    Public ReadOnly Property GetNextButtonForErrors As Control
        Get
            If IsLastStep Then
                Return btnFinish
            Else
                Return btnNext
            End If
        End Get
    End Property

    ''' <summary>
    ''' Set's specific step as the current step
    ''' </summary>
    Public Function SetCurrentStep(ByVal PassingThrough As Boolean, ByVal NewStep As FENSALIXBaseWizardStep, ByVal Direction As NavigationDirection) As Boolean
        Return SetCurrentStep(PassingThrough, NewStep, Direction, Nothing)
    End Function

    ''' <summary>This is useful for logic which is non-step based but requires certatin actions when the user changes steps</summary>
    ''' <remarks>the CCCSQLChangeHistoryWizard uses this to add steps as the user requests their want to update a detail</remarks>
    Protected Overridable Sub OnWizardBetweenSteps(ByVal PreviousStep As FENSALIXBaseWizardStep, NextStep As FENSALIXBaseWizardStep, ByVal IsPassingThrough As Boolean)
    End Sub

    Public Function SetCurrentStep(ByVal PassingThrough As Boolean, ByVal NewStep As FENSALIXBaseWizardStep, ByVal Direction As NavigationDirection, ByVal TargetStep As FENSALIXBaseWizardStep) As Boolean

        Dim cwe As CancelWizardArgs

        ' On the very first navigation there is no step to leave, so no veto is possible.
        If (CurrentStep IsNot Nothing) Then
            ' When jumping, LeaveStep is told the final destination rather than the next hop.
            If TargetStep Is Nothing Then
                TargetStep = NewStep
            End If
            cwe = New CancelWizardArgs(CurrentStep, TargetStep, Direction)
            CurrentStep.LeaveStep(cwe)

            If cwe.Cancel Then
                Return False
            End If
        End If

        ' Runs before the panel changes, so CurrentStep here is still the step being left. It also
        ' runs on finish, when NewStep is Nothing.
        OnWizardBetweenSteps(CurrentStep, NewStep, PassingThrough)

        If (NewStep IsNot Nothing) Then

            ' Cleared first so that the new step becomes Controls(0) and therefore CurrentStep.
            StepPanel.Controls.Clear()

            ' Set the size of the Step so that the current
            ' layout is kept (rather than the default)

            BrivaBexStandardAppearanceLibrary.EnsureControlSizeAndFontAreScaled(NewStep)

            ' Matching the panel size before anchoring all four sides makes the step resize with
            ' the panel.
            NewStep.Size = StepPanel.Size
            NewStep.Anchor = AnchorStyles.Bottom Or AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right

            FENSALIXFormLibrary.AddControl(StepPanel, NewStep)

            ' Must follow AddControl, because SetButtons works from CurrentStepNumber, which is
            ' read from the panel.
            SetButtons()

            lblStepCaption.Text = NewStep.StepName
            lblStepDescription.Text = NewStep.StepDescription

            SetupStepList()

            Dim wa As WizardArgs = New WizardArgs(NewStep, TargetStep, Direction)
            wa.IsPassingThrough = PassingThrough

            ' Clears the previous step's messages before the new step arrives and may raise its
            ' own.
            FENSALIXMessagePresentation.RemoveAnyMessages()

            OnWizardArriveAtStep(Me, wa)

            NewStep.ArriveAtStep(wa)

            ' Caption, description and focus are set again only if the step still reports itself
            ' as current after ArriveAtStep. This shows any change made during arrival.
            If NewStep.IsCurrentStep Then

                lblStepCaption.Text = NewStep.StepName
                lblStepDescription.Text = NewStep.StepDescription

                NewStep.Focus()

                'This provides context information to any error messages which show up
                FENSALIXApplicationContext.SetCurrentContext(Me)

            End If
        Else
            'Finished Wizard
            SetButtons()
            lblStepCaption.Text = "Finished"
            lblStepDescription.Text = "Finished wizard"
        End If

        ' Rebuilt again after arrival, because ShouldStepOccur answers may have changed during
        ' ArriveAtStep.
        SetupStepList()

        Return True
    End Function

    ''' <summary>
    ''' Gives -1 when no step is shown. FindNextStep then searches forward from index 0, which is
    ''' how the first NextStep lands on the first step.
    ''' </summary>
    Private ReadOnly Property CurrentStepNumber() As Integer
        Get
            For StepNumber As Integer = 0 To WizardSteps.Count - 1
                If CurrentStep Is WizardSteps(StepNumber) Then
                    Return StepNumber
                End If
            Next StepNumber
            Return -1
        End Get
    End Property

    Protected Overridable Sub StartForm()
        If DesignMode Then
            Exit Sub
        End If

        grdStepList.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight

        OnWizardInitialise()
        FENSALIXCheck.CheckCondition(WizardSteps.Count > 0,
                             "No steps have been added (Usually done using AddWizardStep sub in the OnWizardInitialise override)")

    End Sub

    Protected Overridable Sub StartFormAfterPaint()
        ' The flag is set before NextStep, so a paint or visibility change raised while the first
        ' step loads does not start the wizard twice.
        If DesignMode OrElse m_blnHasStarted Then
            Exit Sub
        End If

        m_blnHasStarted = True

        NextStep()
        Application.DoEvents()
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)

        ' The wizard starts on the first paint or when the form first becomes visible, whichever
        ' comes first.
        If Not m_blnHasStarted Then
            StartFormAfterPaint()
        End If
    End Sub

    Protected Overrides Sub OnVisibleChanged(ByVal e As System.EventArgs)
        MyBase.OnVisibleChanged(e)

        If Not m_blnHasStarted AndAlso Me.Visible Then
            StartFormAfterPaint()
        End If

    End Sub

    Protected ReadOnly Property WizardSteps() As List(Of FENSALIXBaseWizardStep)
        Get
            Return m_WizardSteps
        End Get
    End Property

    Public Sub PreviousStep()
        AttemptNavigateToStep(NavigationDirection.Backward, False, CurrentStep, Nothing)
    End Sub

    Public Sub NextStep()
        AttemptNavigateToStep(NavigationDirection.Forward, False, CurrentStep, Nothing)
    End Sub

    Protected Overridable Function AttemptNavigateToStep(ByVal Direction As NavigationDirection, ByVal PassingThrough As Boolean, ByVal InitialStep As FENSALIXBaseWizardStep, ByVal TargetStep As FENSALIXBaseWizardStep) As Boolean

        Using CreateExecutionContext()
            If InitialStep Is Nothing Then
                InitialStep = CurrentStep
            End If

            Try

                If TargetStep Is Nothing Then
                    TargetStep = FindNextStep(CurrentStep, Direction)
                End If

                Dim wa As New WizardArgs(CurrentStep, TargetStep, Direction)
                wa.Direction = Direction
                ' This value is seen only by ValidateStep. It is true once a multi-step jump has
                ' moved past InitialStep. It is replaced at 771 by the caller's PassingThrough
                ' before NavigateToStep runs.
                wa.IsPassingThrough = Not (m_WizardSteps.IndexOf(wa.CurrentStep) = m_WizardSteps.IndexOf(InitialStep))
                ' ValidateStep sees this NextStep. NavigateToStep works it out again after
                ' validation.
                wa.NextStep = FindNextStep(wa.CurrentStep, wa.Direction)

                If wa.CurrentStep IsNot Nothing Then

                    wa.BrokenRules = wa.CurrentStep.ValidateStep(wa)

                End If

                ' Validation messages are anchored to Finish on the last step and to Next
                ' otherwise. The user's response decides the final BrokenRules.
                wa.BrokenRules = FENSALIXMessagePresentation.CheckValidationRulesWithUser(wa.BrokenRules, "Wizard Step", "", Me, GetNextButtonForErrors)

                ' A step that returns no rules counts as valid.
                If wa.BrokenRules Is Nothing OrElse wa.BrokenRules.IsAllValid Then
                    wa.IsPassingThrough = PassingThrough

                    NavigateToStep(wa)

                    If wa.Cancel Then
                        Return False
                    End If

                    Return True

                Else

                    Return False
                End If

            Catch ex As Exception
                ' In debug-optimised runs the exception propagates. Otherwise it is shown to the
                ' user and the move reports failure.
                If FENSALIXEnvironmentLibrary.ShouldOptimiseForDebugging() Then
                    Throw
                Else
                    FENSALIXMessagePresentation.ShowExceptionMessage(ex, Me, Nothing)
                    Return False
                End If
            End Try

        End Using

    End Function

    Public Property WizardHasFinished() As Boolean
    Protected Overridable Sub NavigateToStep(ByVal wa As WizardArgs)

        wa.NextStep = FindNextStep(wa.CurrentStep, wa.Direction)
        OnWizardNavigateToStep(Me, wa)

        ' If we receive a finish request, then we should attempt to navigate
        ' to the next step (in the case we are in rollforward mode and there
        ' are only a set of historic steps).  and when there are no more steps
        ' left, then we should catch the finish request.

        ' If the step request is vetoed then the resulting CurrentStep is the
        ' same.  So the condition (wa.NextStep is nothing AND 
        ' SetCurrentStep succeeded) covers the finish request.

        If (wa.NextStep Is Nothing) And (wa.Direction = NavigationDirection.Forward) Then
            ' Finish path: SetCurrentStep with no new step still runs LeaveStep on the current
            ' step. Finishing goes ahead only if LeaveStep does not veto it. The step panel is not
            ' cleared, so CurrentStep stays on the last step.
            If (Me.SetCurrentStep(False, wa.NextStep, wa.Direction, wa.TargetStep)) Then
                Try
                    ' Set before OnWizardFinish so finish handlers already see the wizard as
                    ' finished.
                    WizardHasFinished = True
                    OnWizardFinish(Me, New EventArgs)
                Catch ex As Exception
                    ' Resets the navigation guard before rethrowing, so the buttons respond again
                    ' after a failed finish.
                    m_blnIsNavigating = False
                    Throw
                End Try
                ' Cleared before Close so that FormClosing skips CancelStep and OnWizardCancel for
                ' a finished wizard.
                m_blnCloseFormCausesCancelEvent = False
                Me.Close()
                OnWizardClosed(Me, New EventArgs)
            End If
        Else
            If (Me.SetCurrentStep(wa.IsPassingThrough, wa.NextStep, wa.Direction, wa.TargetStep) = False) Then
                ' A vetoed move is reported through wa.Cancel, which makes AttemptNavigateToStep
                ' return False.
                wa.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>Overidable.  This sets the wizard buttons to reflect the current step</summary>
    Public Overridable Sub SetButtons()
        Dim e As New WizardSetButtonsArgs()
        Dim StepNumber As Integer

        ' Back is enabled if any earlier step would occur when moving backward.
        For StepNumber = CurrentStepNumber - 1 To 0 Step -1
            Dim Step_Renamed As FENSALIXBaseWizardStep = WizardSteps(StepNumber)
            Dim oc As New WizardOccurArgs(Step_Renamed, NavigationDirection.Backward)
            OnWizardShouldStepOccur(Me, oc)
            If oc.ShouldStepOccur Then
                e.IsPreviousEnabled = True
                Exit For
            End If
        Next StepNumber

        e.IsFinalStep = True
        ' The step is final when no later step would occur when moving forward.
        For StepNumber = CurrentStepNumber + 1 To m_WizardSteps.Count - 1
            Dim Step_Renamed As FENSALIXBaseWizardStep = WizardSteps(StepNumber)
            Dim oc As New WizardOccurArgs(Step_Renamed, NavigationDirection.Forward)
            OnWizardShouldStepOccur(Me, oc)
            If oc.ShouldStepOccur Then
                e.IsFinalStep = False
                Exit For
            End If
        Next StepNumber

        e.IsNextButtonSavingData = False
        e.IsNextEnabled = Not e.IsFinalStep
        ' Finish is enabled on the final step, for any record that is not new, or when
        ' m_HasEnabledFinish is set.
        e.IsFinishEnabled = e.IsFinalStep OrElse Not m_IsNew OrElse m_HasEnabledFinish
        e.IsCancelEnabled = True

        OnWizardSetButtons(Me, e)

        btnCancel.Enabled = e.IsCancelEnabled
        ' Len of Nothing is 0, so a null or empty custom tooltip falls back to the default.
        If Len(e.CustomCancelButtonToolTipText) = 0 Then
            btnCancel.ToolTipText = "Close the wizard and discard any changes"
        Else
            btnCancel.ToolTipText = e.CustomCancelButtonToolTipText
        End If

        btnPrevious.Enabled = e.IsPreviousEnabled
        If Len(e.CustomPreviousButtonToolTipText) = 0 Then
            btnPrevious.ToolTipText = "Go to previous step"
        Else
            btnPrevious.ToolTipText = e.CustomPreviousButtonToolTipText
        End If

        btnNext.Enabled = e.IsNextEnabled
        If Len(e.CustomNextButtonToolTipText) = 0 Then
            btnNext.ToolTipText = "Go to next step"
        Else
            btnNext.ToolTipText = e.CustomNextButtonToolTipText
        End If

        If e.IsNextButtonSavingData Then
            btnNext.ImageHorizontalAlignment = Janus.Windows.EditControls.ImageHorizontalAlignment.Far
            btnNext.Image = BrivaBexResourcesLibrary.Save
        Else
            btnNext.Image = Nothing
        End If

        btnFinish.Enabled = e.IsFinishEnabled
        If Len(e.CustomFinishButtonToolTipText) = 0 Then
            btnFinish.ToolTipText = "Close the wizard and save changes"
        Else
            btnFinish.ToolTipText = e.CustomFinishButtonToolTipText
        End If

        If DisplayCoreCommandsInAllWIzards Then
            btnNext.Tag = Nothing
            btnFinish.Tag = Nothing
            ' At most one button is tagged as the core command, and Next takes priority over
            ' Finish.
            If btnNext.Enabled Then
                btnNext.Tag = "IsCoreCommand"
            ElseIf btnFinish.Enabled Then
                btnFinish.Tag = "IsCoreCommand"
            End If

            'these controls follow the colours of command buttons
            BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(btnNext)
            BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(btnFinish)

        End If

    End Sub

    Public Overridable ReadOnly Property DisplayCoreCommandsInWIzard As Boolean
        Get
            Return DisplayCoreCommandsInAllWIzards
        End Get
    End Property

    Public Overridable Sub SetupStepList()
        'List Last
        Dim LastStepList As List(Of FENSALIXBaseWizardStep) = GenerateWizardSteps()
        ' The list shows each step by its name (the design-time layout's column was lost with the form's .resx).
        If grdStepList.RootTable.Columns.Count = 0 Then grdStepList.RootTable.Columns.Add("StepName")
        grdStepList.SetDataBinding(LastStepList, "")

        grdStepList.Refetch()
    End Sub

    Protected Overridable Function GenerateWizardSteps() As List(Of FENSALIXBaseWizardStep)
        Dim StepList As New List(Of FENSALIXBaseWizardStep)
        Dim StepNumber As Integer
        For StepNumber = 0 To m_WizardSteps.Count - 1
            Dim Step_Renamed As FENSALIXBaseWizardStep = WizardSteps(StepNumber)
            Dim oc As New WizardOccurArgs(Step_Renamed, NavigationDirection.Forward)
            OnWizardShouldStepOccur(Me, oc)
            If oc.ShouldStepOccur Then
                StepList.Add(Step_Renamed)
            End If
        Next StepNumber
        Return StepList
    End Function

    Public Function CurrentWizardSteps() As List(Of FENSALIXBaseWizardStep)
        ' Returns Nothing until the step list has been bound.
        Return TryCast(grdStepList.DataSource, List(Of FENSALIXBaseWizardStep))
    End Function

    Private Function FindNextStep(ByVal CurrentStep As FENSALIXBaseWizardStep, ByVal Direction As NavigationDirection) As FENSALIXBaseWizardStep
        Dim StepNumber As Integer
        Dim Step_Renamed As FENSALIXBaseWizardStep

        If Direction = NavigationDirection.Forward Then
            For StepNumber = CurrentStepNumber + 1 To WizardSteps.Count - 1
                Step_Renamed = WizardSteps(StepNumber)

                Dim oc As New WizardOccurArgs(Step_Renamed, Direction)
                OnWizardShouldStepOccur(Me, oc)
                If oc.ShouldStepOccur Then
                    ' Returns oc.WizardStep as it stands after the handler ran, not Step_Renamed
                    ' directly.
                    Return oc.WizardStep
                End If
            Next StepNumber
        Else
            ' Backward search needs a current step after index 0. Otherwise the condition check
            ' fails.
            FENSALIXCheck.CheckCondition(CurrentStepNumber > 0, "No PreviousStep to find")
            For StepNumber = CurrentStepNumber - 1 To 0 Step -1
                Step_Renamed = WizardSteps(StepNumber)

                Dim oc As New WizardOccurArgs(Step_Renamed, Direction)
                OnWizardShouldStepOccur(Me, oc)
                If oc.ShouldStepOccur Then
                    Return oc.WizardStep
                End If
            Next StepNumber
        End If
        Return Nothing
    End Function

#End Region

    Private Sub grdStepList_Click(ByVal sender As Object, ByVal e As EventArgs) Handles grdStepList.Click
        Dim targetWizardStep As FENSALIXBaseWizardStep = Nothing
        Dim CurrentRow As Janus.Windows.GridEX.GridEXRow = grdStepList.GetRow

        If Not CurrentRow Is Nothing Then
            targetWizardStep = TryCast(CurrentRow.DataRow, FENSALIXBaseWizardStep)
        End If

        MoveToStepPassingThrough(targetWizardStep)

    End Sub

    ''' <summary>Moves to last step in wizard and then if ThenCloseFormAndSaveRecord calls for NextStep for following logic to take over</summary>
    ''' <param name="ThenCloseFormAndSaveRecord">if true, then causes a save and close of the form - some wizards just move to last step</param>
    Private Function MoveToLastStep(ThenCloseFormAndSaveRecord As Boolean) As Boolean
        Dim TargetWizardStep As FENSALIXBaseWizardStep
        ' The last grid row is the last step whose ShouldStepOccur held when the list was last
        ' built.
        TargetWizardStep = DirectCast(grdStepList.GetRow(grdStepList.RowCount - 1).DataRow, FENSALIXBaseWizardStep)

        'then we are already on the last step
        If CurrentStep Is TargetWizardStep Then
            NextStep()
        Else
            If MoveToStepPassingThrough(TargetWizardStep) Then
                If ThenCloseFormAndSaveRecord Then
                    NextStep()
                End If
            End If
        End If


    End Function

    ''' <summary>This is used by the command control range and calculate commands in the wizard</summary>
    Public Function MoveToStepPassingThrough(ByVal WizardStep As FENSALIXBaseWizardStep) As Boolean

        Dim Direction As NavigationDirection

        ' Null, the current step, or a step not in m_WizardSteps all return False without
        ' navigating.
        If WizardStep IsNot Nothing AndAlso (Not CurrentStep Is WizardStep) AndAlso m_WizardSteps.Contains(WizardStep) Then

            Dim TargetStepPosition As Integer = m_WizardSteps.IndexOf(WizardStep)
            Dim CurrentStepPosition As Integer = CurrentStepNumber
            'get direction to go
            If CurrentStepPosition < TargetStepPosition Then
                Direction = NavigationDirection.Forward
            ElseIf CurrentStepPosition > TargetStepPosition Then
                Direction = NavigationDirection.Backward
            End If

            Dim InitialStep As FENSALIXBaseWizardStep = CurrentStep

            ' Moves one step at a time, so every intermediate step is validated and left in turn
            ' instead of being skipped.
            Do While (Direction = NavigationDirection.Forward And CurrentStepNumber < TargetStepPosition) OrElse
                    (Direction = NavigationDirection.Backward And CurrentStepNumber > TargetStepPosition)

                Dim NextStep As FENSALIXBaseWizardStep = FindNextStep(CurrentStep, Direction)

                'this looks at the NEXT step to determine if its passing through
                Dim PassingThrough As Boolean = Not (TargetStepPosition = m_WizardSteps.IndexOf(NextStep))

                ' Captured before the hop. It tells whether the wizard is still on the step where
                ' the jump began.
                Dim IsAtInitialStep As Boolean = (CurrentStepNumber = CurrentStepPosition)

                If Not AttemptNavigateToStep(Direction, PassingThrough, InitialStep, WizardStep) Then
                    'stops the application if there is a failure along the way
                    If Not IsAtInitialStep Then
                        ' The jump stopped on a step that was entered as passing through.
                        ' ArriveAtStep is run again there with IsPassingThrough False, so that
                        ' step acts as the real landing step.
                        Dim wa As WizardArgs = New WizardArgs(CurrentStep, WizardStep)
                        wa.Direction = Direction
                        wa.IsPassingThrough = False
                        CurrentStep.ArriveAtStep(wa)
                    End If
                    Return False
                End If
            Loop

            Return True
        Else
            'do nothing since there is no step
            Return False
        End If


    End Function

    ''' <remarks>This code was manually added here (not generated)</remarks>
    Protected Overrides Sub OnClosed(e As EventArgs)
        ' Settings are stored before base close handling. Steps are disposed last, after the form
        ' has closed.
        StoreSettings()
        MyBase.OnClosed(e)
        DisposeSteps()
    End Sub

    Private Sub DisposeSteps()
        For Each Step_Renamed As FENSALIXBaseWizardStep In m_WizardSteps
            Try
                ' Each step is disposed on its own, so one failing step does not stop the rest
                ' from being disposed.
                Step_Renamed.Dispose()
            Catch ex As Exception
                'we dont want any exception thrown in the middle of working with other steps 
                'so we are just going to throw them away
            End Try
        Next
    End Sub


    Protected Overridable Sub RetrieveSettings()
        StepListPanel.AutoHide = My.Settings.WizardStepPanelCollapsed
        StepListPanel.Width = My.Settings.WizardStepPanelWidth

    End Sub

    Protected Overridable Sub StoreSettings()
        My.Settings.WizardStepPanelCollapsed = StepListPanel.AutoHide
        My.Settings.WizardStepPanelWidth = StepListPanel.Width
    End Sub

#Region "Events"

    ' occurs for the step type
    Public Overridable Sub OnWizardShouldStepOccur(ByVal sender As Object, ByVal e As WizardOccurArgs)
    End Sub

    ' occurs after the navigate step validates
    Public Overridable Sub OnWizardNavigateToStep(ByVal sender As Object, ByVal e As WizardArgs)
    End Sub

    ' occurs after the current step is changed
    Public Overridable Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As WizardArgs)
    End Sub

    Public Overridable Sub OnWizardCancel(ByVal Sender As Object, ByVal e As CancelEventArgs)
    End Sub
    Public Overridable Sub OnWizardFinish(ByVal Sender As Object, ByVal e As EventArgs)
    End Sub
    Public Overridable Sub OnWizardClosed(ByVal Sender As Object, ByVal e As EventArgs)
    End Sub


    ' occurs before the wizard is started
    Public Overridable Sub OnWizardInitialise()
    End Sub

    ' occurs when the buttons change
    Public Overridable Sub OnWizardSetButtons(ByVal sender As Object, ByVal e As WizardSetButtonsArgs)
    End Sub

    Public Property CancelButtonEnabled() As Boolean
        Get
            Return Me.btnCancel.Enabled
        End Get
        Set(ByVal value As Boolean)
            Me.btnCancel.Enabled = value
        End Set
    End Property

    Public ReadOnly Property WizardCancelButton() As Control
        Get
            Return btnCancel
        End Get
    End Property

    Public ReadOnly Property WizardPreviousButton() As Control
        Get
            Return btnPrevious
        End Get
    End Property

    Public ReadOnly Property WizardNextButton() As Control
        Get
            Return btnNext
        End Get
    End Property

    Public ReadOnly Property WizardFinishButton() As Control
        Get
            Return btnFinish
        End Get
    End Property

    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNext.Click
        ' Guards against re-entrant clicks while a navigation is still running. Finally always
        ' clears the guard.
        If Not m_blnIsNavigating Then
            m_blnIsNavigating = True
            Try
                NextStep()
            Catch ex As Exception
                Throw
            Finally
                m_blnIsNavigating = False
            End Try
        End If
    End Sub

    Private Sub btnPrevious_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrevious.Click
        If Not m_blnIsNavigating Then
            m_blnIsNavigating = True
            Try
                PreviousStep()
            Catch ex As Exception
                Throw
            Finally
                m_blnIsNavigating = False
            End Try
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        If Not m_blnIsNavigating Then
            m_blnIsNavigating = True
            ' Forces the cancel path in FormClosing, even if an earlier finish had cleared the
            ' flag.
            Me.m_blnCloseFormCausesCancelEvent = True
            Me.Close()
            m_blnIsNavigating = False
        End If
    End Sub

    Private Sub btnFinish_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFinish.Click

        If Not m_blnIsNavigating Then
            m_blnIsNavigating = True

            Try

                If Not MoveToLastStep(True) Then
                    m_blnIsNavigating = False
                End If

            Catch ex As Exception
                Throw
            Finally
                m_blnIsNavigating = False
            End Try
        End If

    End Sub

    Private Sub CCCbaseWizardForm_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' GetCommands(False) returns the existing list without running SetupCommands.
        For Each com As ICCCCommand In GetCommands(False)
            com.Dispose()
        Next
    End Sub

    Private Sub FENSALIXBaseWizardForm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing

        ' On a cancelling close, the current step is cancelled first. OnWizardCancel can then keep
        ' the form open through ce.Cancel.
        If m_blnCloseFormCausesCancelEvent Then
            If CurrentStep IsNot Nothing Then
                CurrentStep.CancelStep()
            End If


            Dim ce As New System.ComponentModel.CancelEventArgs()

            OnWizardCancel(Me, ce)

            e.Cancel = ce.Cancel
        End If

    End Sub

    Protected Overrides Sub SetupTabChangedHandlers()
    End Sub
#End Region

    Private Sub UiPanelManager1_PanelAutoHideActiveChanged(sender As Object, e As Janus.Windows.UI.Dock.PanelActionEventArgs) Handles UiPanelManager1.PanelAutoHideActiveChanged

        Try
            ' Whenever auto-hide becomes active for the step list, it is switched off again,
            ' keeping the list pinned.
            If (e.Panel Is StepListPanel) AndAlso StepListPanel.AutoHide Then
                StepListPanel.AutoHide = False
            End If
        Catch ex As Exception

            'this sometimes triggers for some weird reason
            'do nothing - just handles the case where it occurs outside of a designer
        End Try

    End Sub

    'this makes it a normal context
    Protected Overrides Function GetContextType() As ContextType

        ' An explicitly set ContextType wins. Otherwise the context is NoContext unless there is a
        ' description and a filter.
        If Not Me.ContextType = Nothing Then
            Return Me.ContextType
        End If

        If Len(Me.ContextDescription) > 0 Then
            If GetFilter() Is Nothing Then
                Return ContextType.NoContext
            Else
                Return Me.ContextType
            End If
        Else
            Return ContextType.NoContext
        End If

    End Function

    ''' <summary>
    ''' Shadows Control.FindForm so command owners always get this form.
    ''' </summary>
    Public Shadows Function FindForm() As CCCbaseForm Implements ICCCCommandOwner.FindForm
        Return Me
    End Function


#Region "Context Menu Commands"

    Public Function GetCommands(EnsureCommandsAreSetup As Boolean) As FENSALIXCommandList _
           Implements ICCCCommandOwner.GetCommands
        If EnsureCommandsAreSetup Then
            SetupCommands()
        End If
        Return m_cmds
    End Function

    Public Overrides Function GetCommandOwner() As ICCCCommandOwner
        Return Me
    End Function

    Private WithEvents m_cmds As New FENSALIXCommandList

    Protected ReadOnly Property Commands() As FENSALIXCommandList
        Get
            Return m_cmds
        End Get
    End Property

    Protected Overridable Sub SetupCommands()

    End Sub

    ''' <summary>Handles the keydown event for most controls</summary>
    ''' <remarks>This is the appropriate way to implement keydown when you inherit a form</remarks>
    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        ' Command shortcut keys are consumed here and never reach base key handling.
        If m_cmds.KeysPressed(e.KeyData) Then
            e.Handled = True
            e.SuppressKeyPress = True
        Else
            MyBase.OnKeyDown(e)
        End If
    End Sub

#End Region


End Class
