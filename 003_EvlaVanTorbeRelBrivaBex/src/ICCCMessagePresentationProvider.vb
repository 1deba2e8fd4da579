' Contract for a provider that presents messages to the user, and is itself an ICCCProvider from
' the shared library. It covers plain messages with an icon and a message type, custom questions
' that return a button option, exceptions, and data conflicts that return a Boolean and may prompt
' for overwrite. It also covers status notifications by title and text, and clearing any messages
' shown. The calling form and control are passed as Object, so implementations must check their
' types.
Imports Common = EvlaVan.TorbeRel.VallaDor

Public Interface ICCCMessagePresentationProvider
    Inherits VallaDor.ICCCProvider

    Sub ShowMessageCore(ByVal Message As String, ByVal Title As String, ByVal CallingForm As Object, ByVal CallingControl As Object, ByVal MessageIconType As MessageIconType, ByVal MessageType As MessageType)

    ''' <summary>
    ''' Buttons three to five are optional and default to Nothing, so a caller can offer just two
    ''' choices.
    ''' </summary>
    Function ShowAskCustomQuestionCore(ByVal Message As String _
                                       , ByVal Title As String _
                                       , ByVal CallingForm As Object _
                                       , ByVal CallingControl As Object _
                                       , ByVal MessageIconType As MessageIconType _
                                       , ByVal Button1Caption As FENSALIXButtonOption _
                                       , ByVal Button2Caption As FENSALIXButtonOption _
                                       , Optional ByVal Button3Caption As FENSALIXButtonOption = Nothing _
                                       , Optional ByVal Button4Caption As FENSALIXButtonOption = Nothing _
                                       , Optional ByVal Button5Caption As FENSALIXButtonOption = Nothing _
                                       ) As FENSALIXButtonOption


    Sub ShowExceptionMessageCore(ByVal ex As Exception, ByVal CallingForm As Object, ByVal CallingControl As Object)
    Function ShowDataConflictMessageCore(ByVal ex As Common.CCCDataConflictException, ByVal CallingForm As Object, ByVal CallingControl As Object, ByVal PromptForOverwrite As Boolean) As Boolean

    Sub ShowStatusNotificationCore(ByVal Title As String, ByVal StatusMessage As String)

    Sub RemoveAnyMessages()
End Interface
