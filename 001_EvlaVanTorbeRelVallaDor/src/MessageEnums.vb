' Declares enumerations for messaging: how much of a message is recorded, required or optional
' event emails, envelope sending status and recipient roles, document print status, message wizard
' steps, text-message sender kinds, a response status and chat message kinds.
Option Strict On
Option Explicit On


#Region "Enum MessageRecordingOption"
Public Enum MessageRecordingOption As Byte
    NoRecord = 1
    DetailsOnly
    FullRecord
End Enum
#End Region

#Region "Enum EventsEmailType"
Public Enum EventsEmailType
    Required = 0
    [Optional]
End Enum
#End Region

#Region "Enum EnvelopeMessageSendingStatus"
Public Enum EnvelopeMessageSendingStatus
    Pending
    SentSuccessfully
    Failed
    Resent
    [Expired]
End Enum
#End Region

#Region "Enum EnvelopeRecipientRole"
Public Enum EnvelopeRecipientRole
    NeedsToSign
    ReceivesACopy
End Enum
#End Region

#Region "Enum DocumentStatus"
Public Enum DocumentStatus
    Pending
    Printed
    Failed
    Reprinted
End Enum
#End Region

#Region "Enum MessageWizardArrivedStep"
''' <summary>
''' Byte-backed and starting at EmailLayout = 1, so Recipients is 5 and PreviewEnvelope 6.
''' </summary>
Public Enum MessageWizardArrivedStep As Byte
    EmailLayout = 1
    DocumentLayout
    SMSTextLayout
    NotificationLayout
    Recipients
    PreviewEnvelope
End Enum
#End Region

#Region "Enum ModemStatus"
''' <summary>
''' Values run from CAFTestSMS = 0 to FENSALIXDataDrivenSender = 10.
''' </summary>
Public Enum ModemStatusType
    CAFTestSMS = 0
    GSMModem
    TextTools
    BulkSMS
    Esendex
    TextMessageServer
    TextAnywhere
    JanetTxt
    ConnectionSoftware
    TextLocal
    FENSALIXDataDrivenSender
End Enum
#End Region

#Region "Enum TextLocalResponseStatus"
Public Enum TextLocalResponseStatus
    Success = 0
    Failure
End Enum
#End Region

#Region "enum ChatMessageType"
Public Enum ChatMessageType
    Message
    ChatEvent
    Typing
    UnknownFutureValue
End Enum
#End Region
