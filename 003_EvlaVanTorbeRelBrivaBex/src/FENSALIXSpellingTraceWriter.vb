''' <summary>
''' Static helpers only. Every level has its own switch, and all levels are also silenced when
''' FENSALIXTrace.DisableTracing is set.
''' </summary>
Friend NotInheritable Class FENSALIXSpellingTraceWriter
	Private Sub New()
		' Do not allow an instance of this class to be created
	End Sub

	Private Enum TraceMessageType
		TraceError
		TraceInfo
		TraceWarning
		TraceVerbose
	End Enum

	''' <summary>
	''' Errors and warnings are traced by default. Info and verbose messages are off until switched
	''' on.
	''' </summary>
	Private Shared m_blnAllowTraceErrors As Boolean = True
	Public Shared Property AllowTraceErrors As Boolean
		Get
			Return m_blnAllowTraceErrors
		End Get
		Set(value As Boolean)
			m_blnAllowTraceErrors = value
		End Set
	End Property

	Private Shared m_blnAllowTraceInfo As Boolean = False
	Public Shared Property AllowTraceInfo As Boolean
		Get
			Return m_blnAllowTraceInfo
		End Get
		Set(value As Boolean)
			m_blnAllowTraceInfo = value
		End Set
	End Property

	Private Shared m_blnAllowTraceWarnings As Boolean = True
	Public Shared Property AllowTraceWarnings As Boolean
		Get
			Return m_blnAllowTraceWarnings
		End Get
		Set(value As Boolean)
			m_blnAllowTraceWarnings = value
		End Set
	End Property

	Private Shared m_blnAllowTraceVerbose As Boolean = False
	Public Shared Property AllowTraceVerbose As Boolean
		Get
			Return m_blnAllowTraceVerbose
		End Get
		Set(value As Boolean)
			m_blnAllowTraceVerbose = value
		End Set
	End Property

	' Sub to allow a message to be traced, usually to a file
	' Assumes the message is an error message
	Public Shared Sub TraceError(Format As String, ParamArray args() As Object)
		' The stack trace and formatting are built only after both checks pass, so a disabled
		' level costs nothing beyond the checks.
		If Not EvlaVan.TorbeRel.VallaDor.FENSALIXTrace.DisableTracing AndAlso m_blnAllowTraceErrors Then
			' StackTrace(1) skips this method's own frame, so frame 0 is whoever called TraceError
			' and becomes the message category.
			EvlaVan.TorbeRel.VallaDor.FENSALIXTrace.TraceMessage(
				GetTraceMessage(TraceMessageType.TraceError, Format, GetCallingMethod(New System.Diagnostics.StackTrace(1)), args))
		End If
	End Sub
	''' <summary>
	''' The single string overload never goes through String.Format, so text containing braces is
	''' written unchanged.
	''' </summary>
	Public Shared Sub TraceError(Value As String)
		If Not EvlaVan.TorbeRel.VallaDor.FENSALIXTrace.DisableTracing AndAlso m_blnAllowTraceErrors Then
			EvlaVan.TorbeRel.VallaDor.FENSALIXTrace.TraceMessage(
				GetTraceMessage(TraceMessageType.TraceError, Value, GetCallingMethod(New System.Diagnostics.StackTrace(1))))
		End If
	End Sub

	' Sub to allow a message to be traced to a file
	' Assumes the message is an information message
	' Information messages are not traced by default in releases of data entry
	Public Shared Sub TraceInfo(Format As String, ParamArray args() As Object)
		If Not EvlaVan.TorbeRel.VallaDor.FENSALIXTrace.DisableTracing AndAlso m_blnAllowTraceInfo Then
			EvlaVan.TorbeRel.VallaDor.FENSALIXTrace.TraceMessage(
				GetTraceMessage(TraceMessageType.TraceInfo, Format, GetCallingMethod(New System.Diagnostics.StackTrace(1)), args))
		End If
	End Sub
	Public Shared Sub TraceInfo(Value As String)
		If Not EvlaVan.TorbeRel.VallaDor.FENSALIXTrace.DisableTracing AndAlso m_blnAllowTraceInfo Then
			EvlaVan.TorbeRel.VallaDor.FENSALIXTrace.TraceMessage(
				GetTraceMessage(TraceMessageType.TraceInfo, Value, GetCallingMethod(New System.Diagnostics.StackTrace(1))))
		End If
	End Sub

	Public Shared Sub TraceWarning(Format As String, ParamArray args() As Object)
		If Not EvlaVan.TorbeRel.VallaDor.FENSALIXTrace.DisableTracing AndAlso m_blnAllowTraceWarnings Then
			EvlaVan.TorbeRel.VallaDor.FENSALIXTrace.TraceMessage(
				GetTraceMessage(TraceMessageType.TraceWarning, Format, GetCallingMethod(New System.Diagnostics.StackTrace(1)), args))
		End If
	End Sub
	Public Shared Sub TraceWarning(Value As String)
		If Not EvlaVan.TorbeRel.VallaDor.FENSALIXTrace.DisableTracing AndAlso m_blnAllowTraceWarnings Then
			EvlaVan.TorbeRel.VallaDor.FENSALIXTrace.TraceMessage(
				GetTraceMessage(TraceMessageType.TraceWarning, Value, GetCallingMethod(New System.Diagnostics.StackTrace(1))))
		End If
	End Sub

	Public Shared Sub TraceVerbose(Format As String, ParamArray args() As Object)
		If Not EvlaVan.TorbeRel.VallaDor.FENSALIXTrace.DisableTracing AndAlso m_blnAllowTraceVerbose Then
			EvlaVan.TorbeRel.VallaDor.FENSALIXTrace.TraceMessage(
				GetTraceMessage(TraceMessageType.TraceVerbose, Format, GetCallingMethod(New System.Diagnostics.StackTrace(1)), args))
		End If
	End Sub
	Public Shared Sub TraceVerbose(Value As String)
		If Not EvlaVan.TorbeRel.VallaDor.FENSALIXTrace.DisableTracing AndAlso m_blnAllowTraceVerbose Then
			EvlaVan.TorbeRel.VallaDor.FENSALIXTrace.TraceMessage(
				GetTraceMessage(TraceMessageType.TraceVerbose, Value, GetCallingMethod(New System.Diagnostics.StackTrace(1))))
		End If
	End Sub


	''' <summary>
	''' Expects frame 0 to be the caller. The result is the full type name plus the method, for
	''' example "EvlaVan.TorbeRel.BrivaBex.Foo.Save".
	''' </summary>
	Private Shared Function GetCallingMethod(Stack As System.Diagnostics.StackTrace) As String
		Dim currentFrame As System.Diagnostics.StackFrame = Stack.GetFrame(0)

		Dim strClass As String = currentFrame.GetMethod().DeclaringType.ToString()
		Dim strMethod As String = currentFrame.GetMethod().Name

		Return String.Format("{0}.{1}", strClass, strMethod)
	End Function

	''' <summary>
	''' Applies args with String.Format, so a placeholder with no matching argument throws
	''' FormatException, and literal braces must be doubled.
	''' </summary>
	Private Shared Function GetTraceMessage(MessageType As TraceMessageType, strMessageWithFormat As String,
							  strCategory As String, ParamArray args() As Object) As String
		Return GetTraceMessage(MessageType, String.Format(strMessageWithFormat, args), strCategory)
	End Function

	''' <summary>
	''' Builds "PREFIX: message; category", for example "ERROR: Save failed;
	''' EvlaVan.TorbeRel.BrivaBex.Foo.Save".
	''' </summary>
	Private Shared Function GetTraceMessage(MessageType As TraceMessageType, strMessage As String, strCategory As String) As String
		Dim sbTraceMessage As New System.Text.StringBuilder()

		If MessageType = TraceMessageType.TraceError Then
			sbTraceMessage.Append("ERROR: ")
		ElseIf MessageType = TraceMessageType.TraceInfo Then
			sbTraceMessage.Append("INFO: ")
		ElseIf MessageType = TraceMessageType.TraceVerbose Then
			sbTraceMessage.Append("VERBOSE: ")
		Else
			' TraceWarning, and any message type without its own branch, get the WARNING prefix.
			sbTraceMessage.Append("WARNING: ")
		End If
		sbTraceMessage.Append(strMessage)
		sbTraceMessage.Append("; ")
		sbTraceMessage.Append(strCategory)
		Return sbTraceMessage.ToString
	End Function

End Class
