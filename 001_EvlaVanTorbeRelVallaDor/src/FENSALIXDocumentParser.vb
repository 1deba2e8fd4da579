' Supplies the shared scanning logic for template documents. Derived formats provide the
' separators, image formatting and initial-newline handling, and this base class finds
' angle-bracket tags and newline positions in raw text. Tag searches start from each tag-start
' marker and ask GetLocationOfTagByStartIndex for the next end marker within MaxTagLength
' characters. They then compare the cleaned tag text with a requested prefix or an exact name.
' Every tag found goes through CleanTag and GetTagFormatting, so overriding TagStart, TagEnd or
' those methods changes how all searches read tags.
Imports System.Drawing
Imports System.IO


Public MustInherit Class FENSALIXDocumentParser
    ''' <summary>
    ''' Returns every string that counts as a line break; the newline searches below try each one
    ''' and keep the earliest or latest match.
    ''' </summary>
    Public MustOverride Function GetNewLineSeparator() As String()
    Public MustOverride Function GetPageSeparator() As String
    Public MustOverride Function GetSectionSeparator() As String
    Public MustOverride Function GetRepeatableTextFromDoc(ByVal DocText As String) As FENSALIXStringLocation
    Public MustOverride Function RemoveInitialNewLine(ByVal str As String) As String
    Public MustOverride Function FormatImage(ByVal ImageData As Byte(), ByVal Width As Integer, ByVal Height As Integer) As String


    ''' <summary>
    ''' Returns the bytes unchanged when neither dimension is positive or the data is Nothing or
    ''' empty. Otherwise it decodes, optionally rescales and re-encodes through
    ''' FENSALIXImageLibrary.GetByteArrayFromImage, so an image that ends up not resized still comes
    ''' back re-encoded.
    ''' </summary>
    Protected Overridable Function ResizeImageIfNeeded(ByVal ImageData As Byte(), ByVal Width As Integer, ByVal Height As Integer) As Byte()
        'Assume image must be changed to Width and/or Height, because we were passed values for those
        If Width > 0 OrElse Height > 0 Then
            'We have a width and/or height
            If (ImageData IsNot Nothing) AndAlso (ImageData.Length > 0) Then
                Dim Image As Image = Image.FromStream(New MemoryStream(ImageData))
                Try

                Dim Output As New MemoryStream
                Dim NewWidth As Integer = 0
                Dim NewHeight As Integer = 0

                Dim CurrentWidth As Integer = Image.Width
                Dim CurrentHeight As Integer = Image.Height

                ' When both sides are given, the image is stretched to exactly those values and
                ' the aspect ratio is ignored. When only one is given, the other side scales by
                ' the same ratio: a 400x300 image with Width 200 gets NewHeight = (200/400)*300 =
                ' 150.
                If Width > 0 AndAlso Height > 0 Then
                    NewWidth = Width
                    NewHeight = Height
                ElseIf Width > 0 AndAlso Height <= 0 Then
                    NewWidth = Width
                    NewHeight = ComputeNewLength(CurrentWidth, Width, CurrentHeight)
                ElseIf Width <= 0 AndAlso Height > 0 Then
                    NewWidth = ComputeNewLength(CurrentHeight, Height, CurrentWidth)
                    NewHeight = Height
                End If
                ' A computed side can round to zero for very thin images (1000x1 with Width 100
                ' gives 0.1, which becomes 0), and then the original size is kept.
                If (NewWidth > 0) AndAlso (NewHeight > 0) Then
                    ' The original is kept in its own variable so it can be disposed once the
                    ' Bitmap copy exists; the Finally block disposes only the image Image refers
                    ' to at that point.
                    Dim Original As Image = Image
                    Image = New Bitmap(Original, NewWidth, NewHeight)
                    Original.Dispose()
                End If
                ImageData = FENSALIXImageLibrary.GetByteArrayFromImage(Image)
                Finally
                    Image.Dispose()
                End Try
            End If
        End If

        Return ImageData
    End Function

    ''' <summary>
    ''' Scales OriginalLengthToCompute by the ratio NewLengthToChange/OriginalLengthToChange using
    ''' floating-point division; CInt rounds halves to even, so 2.5 becomes 2.
    ''' </summary>
    Protected Overridable Function ComputeNewLength(ByVal OriginalLengthToChange As Integer, ByVal NewLengthToChange As Integer, ByVal OriginalLengthToCompute As Integer) As Integer
        'Given new widths, absolutely maintain the proportionality of the height
        'Assume: 
        '         We want to compute the NewLengthToCompute from the NewLengthToChange
        Return CInt((NewLengthToChange / OriginalLengthToChange) * OriginalLengthToCompute)
    End Function

    Public Overridable Function FixDocumentFooter(ByVal FooterText As String) As String
        Return FooterText
    End Function

    ''' <summary>
    ''' Limits how far past a tag start the end marker may begin; a tag whose end lies further away
    ''' is treated as not found.
    ''' </summary>
    Public Overridable ReadOnly Property MaxTagLength() As Integer
        Get
            Return 1000
        End Get
    End Property
    Public Overridable ReadOnly Property TagStart() As String
        Get
            Return "<"
        End Get
    End Property
    Public Overridable ReadOnly Property TagEnd() As String
        Get
            Return ">"
        End Get
    End Property
    ''' <summary>
    ''' Strips one leading TagStart and one trailing TagEnd, then trims, so "&lt; data name &gt;"
    ''' becomes "data name".
    ''' </summary>
    Public Overridable Function CleanTag(ByVal Tag As String) As String
        If (Tag.StartsWith(TagStart)) Then
            Tag = Tag.Substring(Len(TagStart))
        End If
        If (Tag.EndsWith(TagEnd)) Then
            Tag = Tag.Substring(0, Len(Tag) - Len(TagEnd))
        End If
        Return (Tag.Trim)
    End Function

    ''' <summary>
    ''' The base format has no formatting to report; every FENSALIXTagLocation built below stores
    ''' this result.
    ''' </summary>
    Public Overridable Function GetTagFormatting(ByVal Tag As String, ByVal blnIgnoreTabsAndCRLF As Boolean) As String
        Return ("")
    End Function

    Public Overridable Function FixValueFormattingForStringFormat(ByVal ValueText As String) As String
        'Used for plain text and PDF
        Return (ValueText)
    End Function

    Public Overridable Function FixValueFormatting(ByVal ValueText As String) As String
        'Used for RTF
        Return (ValueText)
    End Function


    Public Function GetLocationOfTagByStartIndex(ByRef Text As String, ByVal StartIndexOfTag As Integer) As FENSALIXTagLocation
        Return (GetLocationOfTagByStartIndex(Text, StartIndexOfTag, StartIndexOfTag + MaxTagLength))
    End Function

    ''' <summary>
    ''' Collects every tag whose cleaned text starts with StartOfTag. Each new search restarts one
    ''' character after the previous match's start, so no tag start is skipped.
    ''' </summary>
    Public Function GetLocationsOfTags(ByRef Text As String, ByVal StartOfTag As String) As List(Of FENSALIXTagLocation)
        Dim List As New List(Of FENSALIXTagLocation)
        Dim TagLocation As FENSALIXTagLocation = (GetLocationOfTagByStartText(Text, StartOfTag, 0, True))

        Do Until TagLocation Is Nothing
            If (TagLocation IsNot Nothing) Then
                List.Add(TagLocation)
            End If
            TagLocation = (GetLocationOfTagByStartText(Text, StartOfTag, TagLocation.StartPosition + 1, True))
        Loop
        Return (List)
    End Function

    ''' <summary>
    ''' StartIndexOfTag is expected to sit on a TagStart. Only the next TagEnd is searched for, and
    ''' Nothing is returned when it is missing or begins after MaxEndPosition.
    ''' </summary>
    Public Overridable Function GetLocationOfTagByStartIndex(ByRef Text As String, ByVal StartIndexOfTag As Integer, ByVal MaxEndPosition As Integer) As FENSALIXTagLocation

        ' A start index equal to the text length gets past this test; IndexOf then returns -1 and
        ' the method returns Nothing.
        If (Len(Text) < (StartIndexOfTag)) Then Return (Nothing)
        'We assume no < > tag can have a < or > in it!
        Dim EndIndexOfTag As Integer = Text.IndexOf(TagEnd, StartIndexOfTag)
        If (EndIndexOfTag >= 0) AndAlso (EndIndexOfTag <= MaxEndPosition) Then
            EndIndexOfTag += ((Len(TagEnd)) - 1) 'Index of ">" not one character past it
            Dim TagRawText As String = Text.Substring(StartIndexOfTag, EndIndexOfTag - StartIndexOfTag + 1)
            Dim Tag As New FENSALIXTagLocation(StartIndexOfTag, EndIndexOfTag, Text, CleanTag(TagRawText), GetTagFormatting(TagRawText, True))
            ' Runs after the location is built, so a StartIndexOfTag that does not sit on TagStart
            ' is reported here.
            FENSALIXCheck.CheckCondition(TagRawText.StartsWith(TagStart) AndAlso TagRawText.EndsWith(TagEnd), "Expected TagRawText to start with '<' and end with '>'")
            Return (Tag)
        Else
            Return (Nothing)
        End If
    End Function

    Public Function GetLocationOfTagByStartText(ByRef Text As String, ByVal StartOfTag As String, ByVal blnAllowPartialTagMatch As Boolean) As FENSALIXTagLocation
        Return (GetLocationOfTagByStartText(Text, StartOfTag, 0, blnAllowPartialTagMatch))
    End Function

    ''' <summary>
    ''' Tries each TagStart from SearchStartPosition onward and returns the first whose cleaned
    ''' text, trimmed and lower-cased, starts with StartOfTag (partial match) or equals it (exact
    ''' match). Returns Nothing if none matches.
    ''' </summary>
    Public Overridable Function GetLocationOfTagByStartText(ByRef Text As String, ByVal StartOfTag As String, ByVal SearchStartPosition As Integer, ByVal blnAllowPartialTagMatch As Boolean) As FENSALIXTagLocation
        ' Callers pass only the tag name, such as "data", not "<data".
        FENSALIXCheck.CheckCondition((Len(StartOfTag) = 0) OrElse ((Not StartOfTag.StartsWith(TagStart)) AndAlso (Not StartOfTag.StartsWith("<"))), "StartOfTag should not include '<'")

        Dim MatchingTagResult As FENSALIXTagLocation = Nothing
        Dim Location As FENSALIXTagLocation

        If (Len(Text) = 0) OrElse
           (Len(Text) < SearchStartPosition) Then Return (Nothing)
        Dim StartIndexOfTag As Integer = Text.IndexOf(TagStart, SearchStartPosition)
        Dim MaxEndPosition As Integer
        ' A TagStart without a TagEnd in range does not stop the scan; the loop moves on to the
        ' next TagStart.
        Do While (StartIndexOfTag >= 0) AndAlso (MatchingTagResult Is Nothing)
            MaxEndPosition = StartIndexOfTag + MaxTagLength
            Location = GetLocationOfTagByStartIndex(Text, StartIndexOfTag, MaxEndPosition)
            If blnAllowPartialTagMatch Then
                If (Location IsNot Nothing) AndAlso
                         (Location.GetTextAtLocationCleaned.Trim.ToLower.StartsWith(StartOfTag.Trim.ToLower)) Then
                    MatchingTagResult = Location
                End If
            Else
                If (Location IsNot Nothing) AndAlso
                       (Location.GetTextAtLocationCleaned.Trim.ToLower.Equals(StartOfTag.Trim.ToLower)) Then
                    MatchingTagResult = Location
                End If
            End If

            ' Advancing one character past the current start means a "<" inside an unterminated
            ' tag is itself tried as a tag start.
            StartIndexOfTag += 1
            If StartIndexOfTag < (Len(Text)) Then
                StartIndexOfTag = Text.IndexOf(TagStart, StartIndexOfTag)
            Else
                StartIndexOfTag = -1
            End If
        Loop
        Return MatchingTagResult
    End Function

    ''' <summary>
    ''' Repeatedly finds the first tag starting with "data", always from position 0, and takes the
    ''' text returned by ReplaceValueOfTag(""), until no such tag remains.
    ''' </summary>
    Private Function RemoveTagsFromText(ByVal TextWithoutData As String) As String
        Dim CurrentLocation As Integer = 0

        Dim Location As FENSALIXTagLocation

        Do
            Location = (GetLocationOfTagByStartText(TextWithoutData, "data", CurrentLocation, True))
            If (Location IsNot Nothing) Then
                TextWithoutData = Location.ReplaceValueOfTag("")
            End If
        Loop Until (Location Is Nothing)
        Return TextWithoutData
    End Function

    Public Function GetFirstNewLineLocation(ByVal DocumentText As String) As FENSALIXStringLocation
        Return (GetFirstNewLineLocation(DocumentText, 0))
    End Function

    ''' <summary>
    ''' Searches for each separator from StartLocation using ordinal case-insensitive comparison and
    ''' keeps the earliest hit. The result spans the whole separator: vbCrLf at index 10 gives 10 to
    ''' 11. On a tie, the separator listed first wins, and Nothing is returned when none is found.
    ''' </summary>
    Public Overridable Function GetFirstNewLineLocation(ByVal DocumentText As String, ByVal StartLocation As Integer) As FENSALIXStringLocation
        Dim FirstNewLineLocation As FENSALIXStringLocation = Nothing

        For Each NewLineCharacter As String In GetNewLineSeparator()
            Dim pos As Integer = DocumentText.IndexOf(NewLineCharacter, StartLocation, StringComparison.OrdinalIgnoreCase)
            If pos >= 0 Then
                If (FirstNewLineLocation Is Nothing) OrElse (pos < FirstNewLineLocation.StartPosition) Then
                    FirstNewLineLocation = New FENSALIXStringLocation(DocumentText, pos, pos + (Len(NewLineCharacter) - 1))
                End If
            End If
        Next
        Return (FirstNewLineLocation)
    End Function

    ''' <summary>
    ''' Mirrors the forward search but uses LastIndexOf over the whole text, keeping the separator
    ''' that starts furthest right; ties again go to the separator listed first.
    ''' </summary>
    Public Overridable Function GetLastNewLineLocation(ByVal DocumentText As String) As FENSALIXStringLocation
        Dim LastNewLineLocation As FENSALIXStringLocation = Nothing

        For Each NewLineCharacter As String In GetNewLineSeparator()
            Dim pos As Integer = DocumentText.LastIndexOf(NewLineCharacter, StringComparison.OrdinalIgnoreCase)
            If pos >= 0 Then
                If (LastNewLineLocation Is Nothing) OrElse (pos > LastNewLineLocation.StartPosition) Then
                    LastNewLineLocation = New FENSALIXStringLocation(DocumentText, pos, pos + (Len(NewLineCharacter) - 1))
                End If
            End If
        Next
        Return (LastNewLineLocation)
    End Function

End Class
