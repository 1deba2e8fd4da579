Option Explicit On
Option Strict On
Option Infer Off

Imports System.Xml

#Region " CCCSQLCodeLibrary "

''' <summary>
''' Shared helpers for error text that holds an XML block rooted at an Error element, possibly
''' with plain text before it.
''' </summary>
Public Class CCCSQLCodeLibrary
    Inherits CCCbaseSharedReplaceableLibrary(Of CCCSQLCodeLibrary)

    ''' <summary>
    ''' The parameterless form is the same as passing False.
    ''' </summary>
    Public Sub New()
        MyBase.New(False)
    End Sub

    Public Sub New(ByVal UseAsLocalInstance As Boolean)
        MyBase.New(UseAsLocalInstance)
    End Sub

#Region " Child Classes "

#End Region

#Region " Member Variables "
#End Region

#Region " Methods "

    Public Shared ReadOnly Property RootNodeName() As String
        Get
            Return "Error"
        End Get
    End Property

    Public Shared ReadOnly Property StackTraceNodeName() As String
        Get
            Return "StackTrace"
        End Get
    End Property

    Public Shared ReadOnly Property ErrorNoNodeName() As String
        Get
            Return "ErrorNo"
        End Get
    End Property

    Public Shared ReadOnly Property ErrorMessageNodeName() As String
        Get
            Return "ErrorMessage"
        End Get
    End Property

    Public Shared ReadOnly Property StackTraceMessageNodeName() As String
        Get
            Return "StackTraceMessage"
        End Get
    End Property

    ''' <summary>
    ''' Both tags are matched ignoring case, so "&lt;error&gt;" and "&lt;StackTrace&gt;" also
    ''' count. Message must not be Nothing, since IndexOf is called on it.
    ''' </summary>
    Public Shared Function IsCompassStandardSQLCodeLibraryError(ByVal Message As String) As Boolean
        Dim blnIsError As Boolean = False
        If Message.IndexOf("<ERROR>", StringComparison.OrdinalIgnoreCase) <> -1 AndAlso _
            Message.IndexOf("<STACKTRACE>", StringComparison.OrdinalIgnoreCase) <> -1 Then
            blnIsError = True
        Else
            ' Not an error
            blnIsError = False
        End If

        Return blnIsError
    End Function


    ''' <summary>Create a CCCSQLCodeLibrary_StandardError Object</summary>
    ''' <param name="Message">Error Message</param>
    ''' <returns>A CCCSQLCodeLibrary_StandardError Object.</returns>
    Public Shared Function CreateStandardErrorObject(ByVal Message As String) As CCCSQLCodeLibrary_StandardError

        'Remove extra unwanted lines
        Message = RemoveNonRequiredMessageLines(Message)

        ' Now Load into the XML object
        Dim xmlDoc As New XmlDocument
        ' With no resolver, DTD or external entity references in the message are not fetched
        ' while loading.
        xmlDoc.XmlResolver = Nothing
        Dim objError As CCCSQLCodeLibrary_StandardError = Nothing
        Dim xnlErrorNo As XmlNodeList
        Dim xnlErrorMessage As XmlNodeList
        Dim xnlStackTrace As XmlNodeList

        ' Any failure below leaves objError with whatever was read so far, or a fresh empty
        ' one, so callers never get Nothing.
        Try
            xmlDoc.LoadXml(Message)
            objError = CCCObjectFactory.CreateObject(Of CCCSQLCodeLibrary_StandardError)()

            ' First get a list of all the Records
            xnlErrorNo = xmlDoc.GetElementsByTagName(ErrorNoNodeName)
            xnlErrorMessage = xmlDoc.GetElementsByTagName(ErrorMessageNodeName)
            xnlStackTrace = xmlDoc.GetElementsByTagName(StackTraceNodeName)

            ' Error No
            For Each objNode As XmlNode In xnlErrorNo
                If objNode.Name = ErrorNoNodeName Then
                    objError.ErrorNo = objNode.InnerText.Trim()
                End If
            Next

            ' Error Message 
            For Each objNode As XmlNode In xnlErrorMessage
                If objNode.Name = ErrorMessageNodeName Then
                    objError.ErrorMessage = objNode.InnerText.Trim()
                End If
            Next

            ' Stack Trace
            For Each objNode As XmlNode In xnlStackTrace

                Dim xnlList As XmlNodeList = objNode.ChildNodes

                ' Look over nodes to get values
                For Each objNode2 As XmlNode In xnlList
                    If objNode2.Name = StackTraceMessageNodeName Then
                        objError.StackTrace.Add(objNode2.InnerText.Trim())
                    End If
                Next
            Next

        Catch ex As Exception
            ' Not Loadable so return empty object
            If objError Is Nothing Then
                objError = CCCObjectFactory.CreateObject(Of CCCSQLCodeLibrary_StandardError)()
            End If
        End Try

        Return objError

    End Function

    ''' <summary>Used to remove any non required error message lines.</summary>
    ''' <param name="Message">Full Formatted Error Message</param>
    ''' <returns>Short Error Message</returns>
    Public Shared Function RemoveNonRequiredMessageLines(ByVal Message As String) As String
        Dim strRootName As String = String.Format("<{0}>", RootNodeName)
        Dim strMessage As String = Message

        ' Check the start tag <ERROR>
        If Not Message.StartsWith(strRootName, StringComparison.OrdinalIgnoreCase) AndAlso _
           Message.IndexOf(strRootName, StringComparison.OrdinalIgnoreCase) <> -1 Then

            ' The Error Message does not start with <ERROR> but it has it somewhere in it.
            ' So remove the start part and still include the <ERORR>
            strMessage = Message.Substring(Message.IndexOf(strRootName, StringComparison.OrdinalIgnoreCase))
        Else
            strMessage = Message
        End If

        ' Check of the </ERROR>
        Dim intPosition As Integer = strMessage.IndexOf(String.Format("</{0}>", RootNodeName), StringComparison.OrdinalIgnoreCase)
        If intPosition <> -1 Then
            ' We have a </ERROR> Get position afterwards 
            intPosition = intPosition + 8
            strMessage = strMessage.Substring(0, intPosition)
        End If


        'Return the string without all the un-nessacry lines.
        Return strMessage
    End Function


    Public Shared Function GetErrorMessage(ByVal StandardError As CCCSQLCodeLibrary_StandardError) As String

        Return StandardError.ErrorMessage

    End Function


    ''' <summary>Gets the error message from the errormessage.</summary>
    ''' <param name="Message">The error message.</param>
    ''' <returns>Error message in string format. If not a standard SQL Code Library Error, then returns existing message.</returns>
    Public Shared Function GetErrorMessage(ByVal Message As String) As String

        If CCCSQLCodeLibrary.IsCompassStandardSQLCodeLibraryError(Message) Then
            ' Extra Message
            Dim strExtraMessage As String = CCCSQLCodeLibrary.GetExtraMessage_BeforeTag(Message)

            ' Get Error Object
            Dim objError As CCCSQLCodeLibrary_StandardError = CCCSQLCodeLibrary.CreateStandardErrorObject(Message)

            ' Return the Error message.
            Return objError.ErrorMessage
        Else
            ' Normal Error Message so just return that.
            Return Message
        End If

    End Function

    Public Shared Function GetErrorNumber(ByVal StandardError As CCCSQLCodeLibrary_StandardError) As Integer

        ' Try to convert the error number value to an integer.
        Try
            Return CInt(StandardError.ErrorNo)
        Catch ex As Exception
            ' Unable to convert string value of error number to an integer.
            ' So just return 0
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Returns 0 for non-standard messages, blank numbers and numbers that will not convert, so
    ''' 0 cannot be told apart from a real error number of 0.
    ''' </summary>
    Public Shared Function GetErrorNumber(ByVal Message As String) As Integer
        ' Check to see if the error message is a CCC standard SQL code library error.
        If CCCSQLCodeLibrary.IsCompassStandardSQLCodeLibraryError(Message) Then
            ' Create the error object from the error message and try to read the error number from it.
            Dim objError As CCCSQLCodeLibrary_StandardError

            objError = CCCSQLCodeLibrary.CreateStandardErrorObject(Message)

            If Not CCCBlankLibrary.IsBlank(objError.ErrorNo) Then

                ' Try to convert the error number value to an integer.
                Try
                    Return CInt(objError.ErrorNo)
                Catch ex As Exception
                    ' Unable to convert string value of error number to an integer.
                    ' So just return 0
                    Return 0
                End Try

            Else

                Return 0

            End If
        Else
            Return 0
        End If
    End Function

    Public Shared Function GetStackTrace(ByVal StandardError As CCCSQLCodeLibrary_StandardError) As String

        Dim strStackTrace As String = String.Empty

        ' Every entry is preceded by a line break, so a non-empty result starts with one. For
        ' ["a","b"] the result is vbCrLf & "a" & vbCrLf & "b". An empty list gives an empty
        ' string.
        For Each strMessage As String In StandardError.StackTrace
            strStackTrace = String.Format("{0}{1}{2}", strStackTrace, vbCrLf, strMessage)
        Next

        Return strStackTrace

    End Function

    Public Shared Function GetStackTrace(ByVal Message As String) As String
        ' Check to see if the error message is a CCC standard SQL code library error.
        If CCCSQLCodeLibrary.IsCompassStandardSQLCodeLibraryError(Message) Then

            ' Create the error object from the error message and try to read the error number from it.
            Dim objError As CCCSQLCodeLibrary_StandardError = CCCSQLCodeLibrary.CreateStandardErrorObject(Message)

            Dim strStackTrace As String = String.Empty

            ' Same joining as the overload above. Each entry starts a new line, including the
            ' first.
            For Each strMessage As String In objError.StackTrace
                strStackTrace = String.Format("{0}{1}{2}", strStackTrace, vbCrLf, strMessage)
            Next

            Return strStackTrace

        Else
            Return String.Empty
        End If
    End Function

    ''' <summary>Get the extra information added to the standard error message before the <error> tag.</summary>
    ''' <param name="Message">The error message.</param>
    ''' <returns>Extra information which is in string format. Returns an empty string if there is no extra information or no <error> tag.</returns>
    ''' <remarks>The standard SQL code library uses a <error> tag to have the error information in XML format, but flexible enough to be able to add other formatted data before this.
    ''' This method gets the extra, non XML, data before this tag.</remarks>
    Public Shared Function GetExtraMessage_BeforeTag(ByVal Message As String) As String

        Dim intTagStart As Integer
        Dim strExtraInformation As String = String.Empty

        ' The tag is found in any case, so text before "<ERROR>" is returned too.
        intTagStart = Message.IndexOf(String.Format("<{0}>", RootNodeName), StringComparison.OrdinalIgnoreCase)
        If intTagStart <> -1 Then
            strExtraInformation = strExtraInformation + Message.Substring(0, intTagStart)
        End If

        Return strExtraInformation

    End Function

#End Region

End Class

#End Region
