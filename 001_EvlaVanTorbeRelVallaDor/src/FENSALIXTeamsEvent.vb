''' <summary>
''' Plain data classes shaped like the JSON event sample below, holding the subject, body, start and
''' end with time zones, location and attendees of an online meeting request. AddAttendees is the
''' only logic: it turns a list of addresses into attendee entries.
''' </summary>
Public Class FENSALIXTeamsEvent

    '{
    '"subject": "Let's go for lunch",
    '    "body": {
    '        "contentType": "HTML",
    '        "content": "Does noon work for you?"
    '    },
    '    "isOnlineMeeting": true,
    '    "onlineMeetingProvider": "teamsForBusiness",
    '    "start": {
    '        "dateTime": "2019-03-15T12:00:00",
    '        "timeZone": "Pacific Standard Time"
    '    },
    '    "end": {
    '        "dateTime": "2019-03-15T14:00:00",
    '        "timeZone": "Pacific Standard Time"
    '    },
    '    "attendees": [
    '        {
    '            "emailAddress": {
    '                "address": "...",
    '                "name": "..."
    '            },
    '            "type": "required"
    '        }
    '    ]
    '}


    Public Property Subject As String
    Public Property AllowNewTimeProposals As Boolean
    Public Property IsOnlineMeeting As Boolean
    Public Property OnlineMeetingProvider As String = "TeamsForBusiness"
    Public Property TransactionId As String
    Public Property Body As Body
    Public Property Attendees As List(Of Attendees)


    ''' <summary>
    ''' Replaces any earlier attendee list and copies each address and name into a new EmailAddress,
    ''' leaving Type at its default. An empty input gives an empty list.
    ''' </summary>
    Public Sub AddAttendees(emailAddress As List(Of EmailAddress))

        Attendees = New List(Of Attendees)
        For Each address As EmailAddress In emailAddress
            Dim attendee As New Attendees
            attendee.EmailAddress = New EmailAddress
            attendee.EmailAddress.Address = address.Address
            attendee.EmailAddress.Name = address.Name
            Attendees.Add(attendee)
        Next

    End Sub

    ''' <summary>
    ''' Start and End each pair a DateTime with a separate time zone name, as in the sample's start
    ''' and end blocks.
    ''' </summary>
    Public Property Start As Start

    Public Property [End] As [End]

    Public Property Location As Location

End Class

Public Class Body
    Public Property ContentType As TextFormat

    Public Property Content As String

End Class

Public Class Start

    Public Property DateTime As DateTime

    Public Property TimeZone As String
End Class

''' <summary>
''' The brackets let the reserved word End serve as both class name and property name.
''' </summary>
Public Class [End]

    Public Property DateTime As DateTime

    Public Property TimeZone As String

End Class

Public Class Location

    Public Property DisplayName As String

End Class

Public Class Attendees

    Public Property EmailAddress As EmailAddress

    ''' <summary>
    ''' AddAttendees never sets this, so attendees it builds keep the enum's default.
    ''' </summary>
    Public Property Type As EventsEmailType

End Class

Public Class EmailAddress
    Public Property Address As String

    Public Property Name As String
End Class
