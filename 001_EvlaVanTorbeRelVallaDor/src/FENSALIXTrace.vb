' Writes timestamped diagnostic messages to System.Diagnostics.Trace and to the application log,
' gated by shared switches and an optional duration threshold. Every public TraceMessage overload
' builds its text in a StringBuilder and hands it to TraceCore. TraceCore truncates the text,
' flattens line breaks, writes the message and records it in a bounded recent-messages queue,
' which GetRecentTraceMessages reads back. With the default switch values nothing is written until
' DisableTracing is set to False and LogOpOtherEnabled to True. The exception is the overload that
' takes its own SQL flag.
Imports System.Text

Public Class FENSALIXTrace
    Private Shared m_blnDisableTracing As Boolean = True        ' disable logging completely
    Private Shared m_blnLogOpSQLEnabled As Boolean = False      ' for use with FENSALIXDataCommandBase operations
    Private Shared m_blnLogOpOtherEnabled As Boolean = False    ' other (non-DataCommandBase) activities
    Public Shared Property DisableTracing As Boolean
        Get
            Return m_blnDisableTracing
        End Get
        Set(value As Boolean)
            m_blnDisableTracing = value
        End Set
    End Property
    Public Shared Property LogOpSQLEnabled As Boolean
        Get
            Return m_blnLogOpSQLEnabled
        End Get
        Set(value As Boolean)
            m_blnLogOpSQLEnabled = value
        End Set
    End Property
    Public Shared Property LogOpOtherEnabled As Boolean
        Get
            Return m_blnLogOpOtherEnabled
        End Get
        Set(value As Boolean)
            m_blnLogOpOtherEnabled = value
        End Set
    End Property

    Public Shared Sub TraceMessage(ByVal Message As String)
        If m_blnDisableTracing Then Exit Sub  ' Tracing disabled
        If Not m_blnLogOpOtherEnabled Then Exit Sub  ' not tracing these ops

        ' The extra capacity covers the fixed timestamp prefix; Len of Nothing is 0, so a Nothing
        ' message gets only the prefix.
        Dim strbdTraceMessage As New StringBuilder(Len(Message) + 50)
        strbdTraceMessage.AppendFormat("Message Time: {0:yyyyMMdd HH:mm:ss fff} Message: ", FENSALIXDateTimeLibrary.Now)
        strbdTraceMessage.Append(Message)

        TraceCore(strbdTraceMessage)
    End Sub

    Public Shared Sub TraceMessage(ByVal MessageWithFormat As String, ByVal ParamArray FormatArgs() As Object)
        If m_blnDisableTracing Then Exit Sub  ' Tracing disabled
        If Not m_blnLogOpOtherEnabled Then Exit Sub  ' not tracing these ops

        Dim strbdTraceMessage As New StringBuilder(Len(MessageWithFormat) + 100)
        strbdTraceMessage.AppendFormat("Message Time: {0:yyyyMMdd HH:mm:ss fff} Message: ", FENSALIXDateTimeLibrary.Now)
        ' MessageWithFormat is itself a composite format string, so any literal braces in it must
        ' be doubled or AppendFormat throws FormatException.
        strbdTraceMessage.AppendFormat(MessageWithFormat, FormatArgs)

        TraceCore(strbdTraceMessage)
    End Sub

    Public Shared Sub TraceMessage(ByVal Message As String, ByVal watch As Stopwatch)

        If m_blnDisableTracing Then Exit Sub  ' Tracing disabled
        If Not m_blnLogOpOtherEnabled Then Exit Sub  ' not tracing these ops

        ' A threshold of 0 records every call; otherwise only strictly longer durations pass, so
        ' with 500 a 500 ms call is skipped and a 501 ms call is logged.
        If m_intElapsedMillisecondsRecordThreshold = 0 OrElse watch.ElapsedMilliseconds > m_intElapsedMillisecondsRecordThreshold Then
            Dim strbdMessage As New StringBuilder(Len(Message) + 70)
            strbdMessage.AppendFormat("Message Time: {0:yyyyMMdd HH:mm:ss fff} Duration(ms):{1} Message: ", FENSALIXDateTimeLibrary.Now, watch.ElapsedMilliseconds)
            strbdMessage.Append(Message)

            TraceCore(strbdMessage)
        End If
    End Sub
    Public Shared Sub TraceMessage(ByVal MessageWithFormat As String, ByVal watch As Stopwatch, ByVal SQLTraceEnabled As Boolean, ByVal ParamArray FormatArgs() As Object)
        ' Only the caller's flag is checked here; DisableTracing and LogOpOtherEnabled are not
        ' consulted, so SQL timing traces depend entirely on the value passed in.
        If Not SQLTraceEnabled Then Exit Sub

        If m_intElapsedMillisecondsRecordThreshold = 0 OrElse watch.ElapsedMilliseconds > m_intElapsedMillisecondsRecordThreshold Then
            Dim strbdMessage As New StringBuilder(Len(MessageWithFormat) + 115)
            strbdMessage.AppendFormat("Message Time: {0:yyyyMMdd HH:mm:ss fff} Duration(ms):{1} Message: ", FENSALIXDateTimeLibrary.Now, watch.ElapsedMilliseconds)
            strbdMessage.AppendFormat(MessageWithFormat, FormatArgs)

            TraceCore(strbdMessage)
        End If
    End Sub
    Public Shared Sub TraceMessage(ByVal MessageWithFormat As String, ByVal watch As Stopwatch, ByVal ParamArray FormatArgs() As Object)
        If m_blnDisableTracing Then Exit Sub  ' Tracing disabled
        If Not m_blnLogOpOtherEnabled Then Exit Sub  ' not tracing these ops

        If m_intElapsedMillisecondsRecordThreshold = 0 OrElse watch.ElapsedMilliseconds > m_intElapsedMillisecondsRecordThreshold Then
            Dim strbdMessage As New StringBuilder(Len(MessageWithFormat) + 115)
            strbdMessage.AppendFormat("Message Time: {0:yyyyMMdd HH:mm:ss fff} Duration(ms):{1} Message: ", FENSALIXDateTimeLibrary.Now, watch.ElapsedMilliseconds)
            strbdMessage.AppendFormat(MessageWithFormat, FormatArgs)

            TraceCore(strbdMessage)
        End If
    End Sub

    Private Shared Sub TraceCore(ByVal Message As StringBuilder)
        ' Truncation runs before line breaks are replaced, so each CRLF within the kept part
        ' becomes one space and the result can end up shorter than the limit.
        If TruncateMessageAfter > 0 AndAlso Message.Length > TruncateMessageAfter Then
            Message.Length = TruncateMessageAfter
        End If
        If TraceMessageOnSingleLineOnly Then
            ' Only the CRLF pair is replaced; a lone LF or CR stays in the message.
            Message.Replace(vbCrLf, " ")
        End If
        Trace.WriteLine(Message.ToString)
        FENSALIXApplicationLoggingLibrary.WriteTraceEntry(Message.ToString)
        If RecentTraceMessagesCount > 0 Then
            AddToRecentTraceMessages(Message.ToString)
        End If
    End Sub

    Public Shared Property TruncateMessageAfter As Integer = 0
    Public Shared Property TraceMessageOnSingleLineOnly As Boolean = True
    ''' <summary>
    ''' Shared by all the duration-aware overloads; a value of 0 turns the filtering off.
    ''' </summary>
    Private Shared m_intElapsedMillisecondsRecordThreshold As Long = 0
    Public Shared Property ElapsedMillisecondsRecordThreshold As Long
        Get
            Return m_intElapsedMillisecondsRecordThreshold
        End Get
        Set(value As Long)
            m_intElapsedMillisecondsRecordThreshold = value
        End Set
    End Property
    Private Shared Property RecentTraceMessagesCount As Integer = 50
    ''' <summary>
    ''' Holds the recent-messages queue behind Value; the queue is created on the first add, so it
    ''' is Nothing until a message has been added.
    ''' </summary>
    Private Shared m_RecentTraceMessages As New FENSALIXThreadLocal(Of Queue(Of String))("FENSALIXTrace.m_RecentTraceMessages")

    Public Shared Sub AddToRecentTraceMessages(ByVal Message As String)
        If RecentTraceMessagesCount <= 0 Then Exit Sub

        If m_RecentTraceMessages.Value Is Nothing Then
            m_RecentTraceMessages.Value = New Queue(Of String)
        End If

        Dim queMessages As Queue(Of String) = m_RecentTraceMessages.Value
        If queMessages IsNot Nothing Then
            queMessages.Enqueue(Message)
            ' Enqueuing then trimming keeps only the newest RecentTraceMessagesCount entries, so
            ' with 50 the 51st message pushes out the oldest.
            If queMessages.Count > RecentTraceMessagesCount Then
                queMessages.Dequeue()
            End If
        End If
    End Sub

    Public Shared Function GetRecentTraceMessages() As String
        Dim queMessages As Queue(Of String) = m_RecentTraceMessages.Value
        ' Returns Nothing rather than an empty string when no message has been queued yet. Empty
        ' entries are skipped, and CRLF is flattened again for messages added directly through
        ' AddToRecentTraceMessages.
        If queMessages IsNot Nothing Then
            Dim bd As New StringBuilder
            For Each Message As String In queMessages
                If Len(Message) > 0 Then
                    bd.AppendLine(Message.Replace(vbCrLf, " "))
                End If
            Next Message

            Return bd.ToString
        Else
            Return Nothing
        End If
    End Function
End Class
