' Provides the closing page of a data-entry wizard. On arrival it shows a summary of the dataset's
' changes; moving Forward it validates the dataset, and when it leaves it saves. Saving goes
' through AttemptStoreChanges, which retries with conflicts ignored if the user agrees to
' override. Save failures become broken rules that cancel navigation.
Imports EvlaVan.TorbeRel.VallaDor
Partial Public Class FENSALIXDataEntryWizardFinalStep
    Inherits FENSALIXBaseWizardStep

    Public Sub New()
        MyBase.New()

        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The cast throws if the wizard is not a FENSALIXBaseDataEntryWizardForm. Before
    ''' InitialiseStep it returns Nothing, and MyDataSet then fails.
    ''' </summary>
    Public Shadows ReadOnly Property MyWizard() As FENSALIXBaseDataEntryWizardForm
        Get
            Return CType(MyBase.MyWizard, FENSALIXBaseDataEntryWizardForm)
        End Get
    End Property

    Public ReadOnly Property MyDataSet() As FENSALIXDataSet
        Get
            Return MyWizard.DataSet
        End Get
    End Property

    Public Overridable ReadOnly Property SummaryText() As String
        Get
            Dim FullText As String = FENSALIXDataSetLibrary.SummariseDataSetChanges(Me.MyDataSet)
            ' Len of Nothing or an empty string is 0. In that case the text reads "You have made
            ' the following changes:", two line breaks, then " - No changes have been made.".
            Return String.Format("You have made the following changes: " & vbCrLf & vbCrLf & _
            "{0}", IIf(Len(FullText) > 0, FullText, " - No changes have been made."))
        End Get
    End Property

    Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As WizardArgs)
        Me.lblChanges.Text = Me.SummaryText
    End Sub

    Protected Overrides Sub OnWizardValidateStep(ByVal sender As Object, ByVal e As WizardArgs)
        If (e.Direction = NavigationDirection.Forward) Then
            ' Removed any messages which might be on screen (Success or Info messages e.g. Update success)
            FENSALIXMessagePresentation.RemoveAnyMessages()
            FENSALIXCheck.CheckNotNothing(Me.MyDataSet, "DataSet")
            e.BrokenRules.AppendRules(Me.MyDataSet.Validate())
        End If
    End Sub

    Protected Overrides Sub OnWizardLeaveStep(ByVal sender As Object, ByVal e As CancelWizardArgs)
        If (e.Direction = NavigationDirection.Forward) Then
            ' Check that no broken rules exist e.g. certain fields are blank
            If e.BrokenRules Is Nothing OrElse e.BrokenRules.IsAllValid Then
                Try
                    ' False means the user declined to override a data conflict, so the page stays
                    ' open without any rule being added.
                    If Me.AttemptStoreChanges(Nothing) Then

                        Dim IsMergingChangesToOriginalDataSet As Boolean = Me.MyDataSet.ShouldMergeChangesToOriginalDataSet

                        ' The OK sound plays only when the changes are not being merged back into
                        ' an original dataset.
                        If (Not IsMergingChangesToOriginalDataSet) Then
                            FENSALIXSoundPlayer.PlayOKSound()
                        End If
                    Else
                        e.Cancel = True
                    End If
                Catch ex As FENSALIXDataValidationException
                    e.BrokenRules.AppendRules(ex.Rules)
                Catch ex As Exception
                    FENSALIXApplicationLoggingLibrary.WriteException(ex, "Error saving report/message", Nothing)
                    e.BrokenRules.Add("Error whilst saving data: " + ex.Message, EnforcementLevel.StrictEnforcement)
                End Try

                ' Warnings let navigation go ahead, but any strict rule added during the save
                ' cancels it.
                If (Not e.BrokenRules.IsAllValidAllowWarnings) Then
                    e.Cancel = True
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves without ignoring conflicts first. On a conflict the user is asked; if they agree, it
    ''' saves again with conflicts ignored and marks the audit records as overwritten.
    ''' CallingControl is passed on to that prompt.
    ''' </summary>
    Protected Overridable Function AttemptStoreChanges(ByVal CallingControl As Control) As Boolean
        Try
            Me.StoreChanges(False)
            Return True
        Catch ex As FENSALIXDataConflictException
            If FENSALIXMessagePresentation.ShowAskDataConflictOverrideMessage(ex, Me.FindForm(), CallingControl) Then
                Me.StoreChanges(True)
                ex.MarkAuditRecordsAsOverwritten()
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    Protected Overridable Sub StoreChanges(ByVal IgnoreDataConflicts As Boolean)
        ' The flag is set on every call, so a later plain save passes False again instead of
        ' keeping an earlier True.
        Me.MyDataSet.SetIgnoreDataConflicts(IgnoreDataConflicts)
        Me.MyDataSet.StoreChanges()
    End Sub

End Class
