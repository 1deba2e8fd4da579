''' <summary>
''' Enumerations that classify a message: its presentation style, its icon, whether it is a dialog
''' or a persistent or fading message, and whether the user ignores warnings or fixes the data.
''' </summary>
Public Enum MessagePresentationType As Integer
    Basic = 0
    Primary = 1
    Danger = 2
    Success = 3
End Enum

Public Enum MessageIconType As Integer
    ErrorMessage = 0
    WarningMessage = 1
    InfoMessage = 2
    NoIconMessage = 3
    QuestionMessage = 4
End Enum

Public Enum MessageType As Integer
    DialogMessage = 0
    PersistantMessage = 1
    FadingMessage = 2
End Enum

Public Enum WarningsResult As Byte
IgnoreWarnings = 0
UserWillFixData = 1
End Enum
