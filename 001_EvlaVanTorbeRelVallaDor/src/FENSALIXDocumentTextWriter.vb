''' <summary>
''' Buffers document output one line at a time, so that a line can be dropped once it turns out to
''' hold no data. Write splits incoming text at the parser's first and last new-line markers and
''' passes each piece to WriteCore. WriteCore either writes the buffered line and its marker, or
''' keeps only the line's formatting. Text after the last marker stays buffered until the next
''' marker, Flush or Dispose. IgnoreRemovalOfBlankLines bypasses the buffer and writes straight
''' through.
''' </summary>
Public Class FENSALIXDocumentTextWriter : Implements IDisposable
	Private m_DocumentStream As IO.TextWriter
	Private m_Parser As FENSALIXDocumentParser
	Private m_sbCurrentLineBuffer As New Text.StringBuilder
	Private m_blnIgnoreRemovalOfBlankLines As Boolean
	Private m_blnRemoveLineIfNoData As Boolean
	Private m_blnIsDataInCurrentLine As Boolean

	Public Sub New(ByVal UnderlyingStream As IO.TextWriter, ByVal Parser As FENSALIXDocumentParser)
		MyBase.new()
		m_DocumentStream = UnderlyingStream
		m_Parser = Parser
	End Sub

	Public Property IgnoreRemovalOfBlankLines() As Boolean
		Get
			Return m_blnIgnoreRemovalOfBlankLines
		End Get
		Set(value As Boolean)
			m_blnIgnoreRemovalOfBlankLines = value
		End Set
	End Property

	Public ReadOnly Property RemoveCurrentLineIfNoData() As Boolean
		Get
			Return m_blnRemoveLineIfNoData
		End Get
	End Property

	Public Sub FoundRemoveLineIfNoDataTag()
		m_blnRemoveLineIfNoData = True
	End Sub

	Public Property IsDataInCurrentLine() As Boolean
		Get
			Return m_blnIsDataInCurrentLine
		End Get
		Set(value As Boolean)
			m_blnIsDataInCurrentLine = value
		End Set
	End Property

	Public Sub WriteDataValue(ByVal ValueText As String)
		If m_blnIgnoreRemovalOfBlankLines Then
			WriteCurrentLineBufferToDocument()
			m_DocumentStream.Write(ValueText)
		Else
			' Once any non-blank value reaches the line, the flag stays true until the line ends,
			' so a later blank value cannot mark the line empty again.
			m_blnIsDataInCurrentLine = (m_blnIsDataInCurrentLine OrElse (Not FENSALIXBlankLibrary.IsBlankIgnoreSpaces(ValueText)))
			WriteCore(ValueText, Nothing)
		End If
	End Sub

	Public Sub Write(ByVal Text As String)
		If Len(Text) > 0 Then
			If m_blnIgnoreRemovalOfBlankLines Then
				WriteCurrentLineBufferToDocument()
				WriteTextToDocument(Text)
			Else
				Dim StartPos As Integer = 0
				Dim first As FENSALIXStringLocation = m_Parser.GetFirstNewLineLocation(Text, StartPos)
				Dim last As FENSALIXStringLocation = m_Parser.GetLastNewLineLocation(Text)
				If (Not (first Is Nothing)) AndAlso (Not (last Is Nothing)) Then
					' With a single marker, first and last are the same location. If last lies
					' before first, it is collapsed onto first, so the text is split at one point
					' only.
					If first.StartPosition > last.StartPosition Then
						last = first
					End If
					Dim firstPart As String = Text.Substring(StartPos, first.StartPosition - StartPos)
					Dim firstEndOfLineMarker As String = first.GetTextAtLocation
					WriteCore(firstPart, firstEndOfLineMarker)
					' Everything between the first and last markers goes out as one piece, ending
					' with the last marker, and inner markers are not treated separately. For
					' example, 'a<br>b<br>c<br>d' gives 'a' then '<br>', 'b<br>c' then '<br>', and
					' 'd' is left in the buffer.
					If last.StartPosition > first.StartPosition Then
						StartPos = first.EndPosition + 1
						Dim middlePart As String = Text.Substring(StartPos, last.StartPosition - StartPos)
						Dim middleEndOfLineMarker As String = last.GetTextAtLocation
						WriteCore(middlePart, middleEndOfLineMarker)
					End If
					StartPos = last.EndPosition + 1
					Dim lastPart As String = Text.Substring(StartPos)
					WriteCore(lastPart, Nothing)
				Else
					WriteCore(Text, Nothing)
				End If
			End If
		End If
	End Sub

	Private Sub WriteCore(ByVal Text As String, ByVal EndOfLineMarker As String)
		If Len(EndOfLineMarker) > 0 Then
			' The line is dropped: the buffered text and this piece are reduced to their
			' formatting through GetTagFormatting. The marker is written only when it is not one
			' of the parser's plain new-line separators, so the visible break disappears.
			If m_blnRemoveLineIfNoData AndAlso (Not m_blnIsDataInCurrentLine) Then
				DiscardCurrentLineBuffer()
				WriteTextToDocument(m_Parser.GetTagFormatting(Text, False))
				Dim numNewLineSeparators As Integer = m_Parser.GetNewLineSeparator.Where(Function(str As String) String.Equals(str, EndOfLineMarker, StringComparison.OrdinalIgnoreCase)).Count
				If numNewLineSeparators <= 0 Then
					WriteTextToDocument(EndOfLineMarker)
				End If
			Else
				WriteCurrentLineBufferToDocument()
				WriteTextToDocument(Text)
				WriteTextToDocument(EndOfLineMarker)
			End If
			' Both flags reset at every end of line, so a remove-line tag affects only the line it
			' appeared on.
			m_blnIsDataInCurrentLine = False
			m_blnRemoveLineIfNoData = False
		Else
			WriteTextToCurrentLineBuffer(Text)
		End If
	End Sub

	Private Sub WriteTextToDocument(ByVal Text As String)
		m_DocumentStream.Write(Text)
	End Sub

	Private Sub WriteTextToCurrentLineBuffer(ByVal Text As String)
		m_sbCurrentLineBuffer.Append(Text)
	End Sub

	Private Sub WriteCurrentLineBufferToDocument()
		If m_sbCurrentLineBuffer.Length > 0 Then
			WriteTextToDocument(Me.CurrentLineBuffer)
			m_sbCurrentLineBuffer.Length = 0
		End If
	End Sub

	Private Sub DiscardCurrentLineBuffer()
		If m_sbCurrentLineBuffer.Length > 0 Then
			' A discarded line still keeps its formatting markup. Passing True asks the parser to
			' leave out tab and line-break text.
			WriteTextToDocument(m_Parser.GetTagFormatting(CurrentLineBuffer, True))
			m_sbCurrentLineBuffer.Length = 0
		End If
	End Sub

	Public Sub Flush()
		WriteCurrentLineBufferToDocument()
		m_DocumentStream.Flush()
	End Sub

	Public Property CurrentLineBuffer() As String
		Get
			Return m_sbCurrentLineBuffer.ToString
		End Get
		Set(value As String)
			m_sbCurrentLineBuffer.Length = 0
			m_sbCurrentLineBuffer.Append(value)
		End Set
	End Property

	Public Overrides Function ToString() As String
		Return m_DocumentStream.ToString & Me.CurrentLineBuffer
	End Function

	Private disposedValue As Boolean = False		' To detect redundant calls

	' IDisposable
	Protected Overridable Sub Dispose(ByVal disposing As Boolean)
		' Flush runs first, so the pending line reaches the stream before the stream itself is
		' disposed.
		If Not Me.disposedValue Then
			' Clean up any resources owned by this object
			Me.Flush()
			m_DocumentStream.Dispose()
		End If
		Me.disposedValue = True
	End Sub

#Region " IDisposable Support "
	' This code added by Visual Basic to correctly implement the disposable pattern.
	Public Sub Dispose() Implements IDisposable.Dispose
		Dispose(True)
		GC.SuppressFinalize(Me)
	End Sub
#End Region

End Class
