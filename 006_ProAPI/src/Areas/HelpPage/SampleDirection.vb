Namespace Areas.HelpPage
    ''' <summary>
    ''' Indicates whether the sample is a request or a response.
    ''' </summary>
    Public Enum SampleDirection
        ''' <summary>
        ''' Request is explicitly zero, so it is also the enum's default value.
        ''' </summary>
        Request = 0
        Response
    End Enum
End Namespace
