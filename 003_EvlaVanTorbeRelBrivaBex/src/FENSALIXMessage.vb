''' <summary>
''' The speech-bubble message that is not a dialog: shown beside the control it concerns, it
''' either stays until closed (a persistent message) or fades away by itself (a fading message).
''' </summary>
Public Class FENSALIXMessage
    Inherits FENSALIXCustomDialogMessage

    ''' <summary>How long a fading message stays fully visible before it fades.</summary>
    Private Const FadeDelayMilliseconds As Integer = 4000
    Private Const FadeStepMilliseconds As Integer = 50
    Private WithEvents m_FadeTimer As Timer

    ''' <summary>
    ''' As the dialog message, with one button (OK where Button1Caption is Nothing). The help
    ''' button is offered where a help path is given.
    ''' </summary>
    Public Sub New(ByVal Message As String, ByVal Title As String, ByVal Button1Caption As FENSALIXButtonOption, ByVal IconType As MessageIconType, ByVal OwnerForm As Form, ByVal SpeechBubbleArrowLocation As Point, ByVal CustomMessageType As FENSALIXMessagePresentation.FENSALIXCustomMessageType, ByVal HelpPath As String, ByVal ShowCopyButton As VallaDor.AutoBoolean)
        MyBase.New(Message, Title, OwnerForm, SpeechBubbleArrowLocation, IconType, If(CustomMessageType = FENSALIXMessagePresentation.FENSALIXCustomMessageType.Email, Nothing, HelpPath), ShowCopyButton, If(Button1Caption, New FENSALIXButtonOption("OK")))
        Me.ShowInTaskbar = False
    End Sub

    ''' <summary>The picture shown beside a message of the given kind; Nothing for a message without one.</summary>
    Public Shared Function GetIconImage(ByVal IconType As MessageIconType) As Image
        Select Case IconType
            Case MessageIconType.ErrorMessage : Return BrivaBexResourcesLibrary.ErrorIcon
            Case MessageIconType.WarningMessage : Return BrivaBexResourcesLibrary.Exclamation
            Case MessageIconType.InfoMessage : Return BrivaBexResourcesLibrary.Info
            Case MessageIconType.QuestionMessage : Return BrivaBexResourcesLibrary.Question
            Case Else : Return Nothing
        End Select
    End Function

    ''' <summary>Leaves the message up for a few seconds, then fades it out and closes it.</summary>
    Public Sub StartFadeAway()
        m_FadeTimer = New Timer With {.Interval = FadeDelayMilliseconds}
        m_FadeTimer.Start()
    End Sub

    Private Sub m_FadeTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_FadeTimer.Tick
        m_FadeTimer.Interval = FadeStepMilliseconds
        If Me.IsDisposed Then
            m_FadeTimer.Stop()
        ElseIf Me.Opacity > 0.1 Then
            Me.Opacity -= 0.1
        Else
            m_FadeTimer.Stop()
            Me.Close()
        End If
    End Sub

    Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
        If m_FadeTimer IsNot Nothing Then m_FadeTimer.Dispose()
        MyBase.OnFormClosed(e)
    End Sub

End Class
