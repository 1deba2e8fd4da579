''' <summary>
''' Provides a colour table for an RTF document which Is added to incrementally
''' </summary>
Public Class CCCRTFColourTable
    ''' <summary>
    ''' Keyed by each colour's position in the table. Keys start at 0 and rise by one per entry.
    ''' Entries are never removed singly, only all at once.
    ''' </summary>
    Private m_clnColours As New Dictionary(Of Integer, CCCRTFColour)
    Private m_intNextIndex As Integer = 0
    Private m_intLastDocumentColourTableStartLocation As Integer = -1

    ''' <summary>
    ''' Cached copy of the dictionary values, built by Colours. It must be reset to Nothing whenever
    ''' an entry is added or the table is cleared, or Colours returns a stale array.
    ''' </summary>
    Private m_Colours() As CCCRTFColour = Nothing

    ''' <summary>
    ''' Initializes a new instance of the <see cref="CCCRTFColourTable"/> class.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ClearColours()
    End Sub

    ''' <summary>
    ''' Finds the end index of the colour table within an RTF string.
    ''' </summary>
    ''' <param name="strRTF">The RTF string to search for the colour table.</param>
    ''' <returns>The end index of the colour table if found; otherwise, Nothing.</returns>
    Public Shared Function FindColourTableEndIndex(strRTF As String) As Integer?
        Dim intStartIndex As Integer = -1
        ' The first "}" after the keyword is taken as the end, since colour entries hold no
        ' braces. The result has no value when either the keyword or the brace is missing.
        intStartIndex = strRTF.IndexOf("\colortbl")
        If intStartIndex >= 0 Then
            Dim intEndIndex As Integer = strRTF.IndexOf("}", intStartIndex)
            If intEndIndex >= 0 Then
                Return intEndIndex
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Clears all colours from the colour table
    ''' </summary>
    Public Sub ClearColours()
        m_intNextIndex = 0
        m_Colours = Nothing
        m_intLastDocumentColourTableStartLocation = -1
        m_clnColours.Clear()
    End Sub

    ''' <summary>
    ''' Adds a colour to the colour table if it doesn't already exist.
    ''' </summary>
    ''' <param name="strColour">The colour string to add.</param>
    ''' <returns>The index of the colour in the colour table.</returns>
    Public Function AddRTFColourIfNotExistsAndGetCurrentIndex(strColour As String) As Integer
        ' Trim turns Nothing into an empty string, so a Nothing colour is stored as an empty
        ' entry.
        strColour = Trim(strColour)

        Dim intCurrentIndex As Integer? = Nothing

        ' The scan does not stop at the first match, so if the table holds the same colour twice,
        ' the later index is returned. Matching is ordinal and ignores case but not spacing.
        For Each objColour As CCCRTFColour In m_clnColours.Values
            If String.Equals(strColour, objColour.Colour, StringComparison.OrdinalIgnoreCase) Then
                intCurrentIndex = objColour.CurrentIndex
            End If
        Next

        If Not intCurrentIndex.HasValue Then
            m_clnColours.Add(m_intNextIndex, New CCCRTFColour(m_intNextIndex, strColour))
            intCurrentIndex = m_intNextIndex
            m_intNextIndex += 1
            m_Colours = Nothing
        End If

        Return intCurrentIndex.Value
    End Function

    ''' <summary>
    ''' Extracts and removes the colour table from a document.
    ''' </summary>
    ''' <param name="Document">The document to extract the colour table from.</param>
    Public Sub ExtractAndRemoveColourTableFromDocument(Document As System.Text.StringBuilder)
        ExtractAndRemoveColourTableFromDocument(Document, True)
    End Sub

    ''' <summary>
    ''' Extracts and removes the colour table from a document.
    ''' </summary>
    ''' <param name="Document">The document to extract the colour table from.</param>
    ''' <param name="blnRemoveColourTable">Specifies whether to remove the colour table from the document.</param>
    Public Sub ExtractAndRemoveColourTableFromDocument(Document As System.Text.StringBuilder,
                                                       blnRemoveColourTable As Boolean)
        FENSALIXCheck.CheckNotNothing(Document, NameOf(Document))

        ' Each call replaces whatever this table held, so one instance describes only the last
        ' document extracted.
        ClearColours()

        Dim intStartPos As Integer = Document.IndexOf("{\colortbl", 0, True)
        If intStartPos >= 0 Then
            Dim intEndPos As Integer = Document.IndexOf("}", intStartPos + 1, True)
            If intEndPos >= 0 Then
                ' Skips the 10 characters of "{\colortbl". Every entry ends with ";", so the split
                ' leaves one extra trailing piece. For example, ";\red255\green0\blue0;" gives "",
                ' "\red255\green0\blue0" and "".
                Dim strColours() As String = Trim(Document.SubStringBetween(intStartPos + 10, intEndPos - 1)).Split(";"c)
                ' Drops that trailing piece. An empty "{\colortbl}" leaves an empty array.
                ReDim Preserve strColours(0 To strColours.Length - 2)

                For Each strCurrentColour As String In strColours
                    ' There is no duplicate check here because each entry must keep its own
                    ' position, so the document's \cf numbers still point at it.
                    m_clnColours.Add(m_intNextIndex, New CCCRTFColour(m_intNextIndex, Trim(strCurrentColour)))
                    m_intNextIndex += 1
                Next

                If blnRemoveColourTable Then
                    Document.RemoveBetween(intStartPos, intEndPos)
                    ' Only set when the table was removed. Otherwise it stays -1 from
                    ' ClearColours.
                    m_intLastDocumentColourTableStartLocation = intStartPos
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removes the colour table from an RTF string.
    ''' </summary>
    ''' <param name="strRTF">The RTF string.</param>
    ''' <returns>The RTF string with the colour table removed.</returns>
    Public Function RemoveColourTable(strRTF As String) As String
        ' Len of Nothing is 0, so Nothing also gives an empty string.
        If Len(strRTF) = 0 Then Return String.Empty

        ' Removes from the first "{\colortbl" through the first "}" after it, inclusive. The
        ' colours held by this instance are not touched.
        Dim intStartPos As Integer = strRTF.IndexOf("{\colortbl", 0, StringComparison.OrdinalIgnoreCase)
        If intStartPos >= 0 Then
            Dim intEndPos As Integer = strRTF.IndexOf("}", intStartPos + 1, StringComparison.OrdinalIgnoreCase)
            If intEndPos >= 0 Then
                'The length to remove is intEndPos - intStartPos + 1
                Return strRTF.Remove(intStartPos, intEndPos - intStartPos + 1)
            Else
                Return strRTF
            End If
        End If

        Return strRTF
    End Function

    ''' <summary>
    ''' Gets the new index of a colour in the colour table.
    ''' </summary>
    ''' <param name="intCurrentIndex">The current index of the colour.</param>
    ''' <returns>The new index of the colour in the colour table.</returns>
    Public Function GetNewIndex(intCurrentIndex As Integer) As Integer
        If m_clnColours.ContainsKey(intCurrentIndex) Then
            Return m_clnColours(intCurrentIndex).NewIndex
        End If

        ' -1 marks an index that the document's table does not define.
        Return -1
    End Function

    ''' <summary>
    ''' Writes the colour table to a stream writer.
    ''' </summary>
    ''' <param name="stmWriter">The stream writer to write to.</param>
    Public Sub WriteColourTable(stmWriter As IO.StreamWriter)
        FENSALIXCheck.CheckNotNothing(stmWriter, NameOf(stmWriter))

        stmWriter.Write("{\colortbl")
        For Each objColour As CCCRTFColour In Colours
            If Len(objColour.Colour) > 0 Then
                stmWriter.Write(objColour.Colour)
            End If
            ' Every entry, including an empty one, is followed by ";", so an empty colour still
            ' keeps its position.
            stmWriter.Write(";")
        Next
        stmWriter.Write("}")
        stmWriter.Write(vbNewLine)
    End Sub

    ''' <summary>
    ''' Gets the colour table as a string.
    ''' </summary>
    ''' <param name="blnReturnBlankStringIfNoColourTable">Specifies whether to return a blank string if no colour table exists.</param>
    ''' <returns>The colour table as a string.</returns>
    Public Function GetColourTableAsString(blnReturnBlankStringIfNoColourTable As Boolean) As String
        ' Without the flag, an empty table still produces "{\colortbl}" and a newline.
        If blnReturnBlankStringIfNoColourTable AndAlso Colours.Length = 0 Then Return String.Empty
        Dim sbdColourTable As New Text.StringBuilder()
        sbdColourTable.Append("{\colortbl")
        For Each objColour As CCCRTFColour In Colours
            If Len(objColour.Colour) > 0 Then
                sbdColourTable.Append(objColour.Colour)
            End If
            sbdColourTable.Append(";")
        Next
        sbdColourTable.Append("}")
        sbdColourTable.Append(vbNewLine)

        Return sbdColourTable.ToString
    End Function

    ''' <summary>
    ''' Gets the start location of the last document colour table.
    ''' </summary>
    Public ReadOnly Property LastDocumentColourTableStartLocation As Integer
        Get
            Return m_intLastDocumentColourTableStartLocation
        End Get
    End Property

    ''' <summary>
    ''' Gets an array of colours in the colour table.
    ''' </summary>
    Public ReadOnly Property Colours() As CCCRTFColour()
        Get
            If m_Colours Is Nothing Then
                ' With no entries this gives an empty array. The array holds the same CCCRTFColour
                ' objects as the dictionary, so setting NewIndex on an element changes what
                ' GetNewIndex returns.
                ReDim m_Colours(0 To m_clnColours.Values.Count - 1)
                m_clnColours.Values.CopyTo(m_Colours, 0)
            End If

            Return m_Colours
        End Get
    End Property
End Class

''' <summary>
''' Represents a colour in the RTF colour table.
''' </summary>
Public Class CCCRTFColour

    Private m_intCurrentIndex As Integer
    Private m_strColour As String = Nothing

    ''' <summary>
    ''' Initializes a new instance of the <see cref="CCCRTFColour"/> class.
    ''' </summary>
    ''' <param name="intCurrentIndex">The current index of the colour.</param>
    ''' <param name="strColour">The colour string.</param>
    Public Sub New(intCurrentIndex As Integer, strColour As String)
        MyBase.New()

        strColour = Trim(strColour)
        m_intCurrentIndex = intCurrentIndex
        m_strColour = strColour
        ' Starts equal to the current index, so a colour that is never remapped maps to itself.
        NewIndex = m_intCurrentIndex
    End Sub

    ''' <summary>
    ''' Gets the current index of the colour.
    ''' </summary>
    Public ReadOnly Property CurrentIndex As Integer
        Get
            Return m_intCurrentIndex
        End Get
    End Property

    ''' <summary>
    ''' Gets the colour string.
    ''' </summary>
    Public ReadOnly Property Colour As String
        Get
            Return m_strColour
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the new index of the colour in the colour table.
    ''' </summary>
    Public Property NewIndex As Integer
End Class
