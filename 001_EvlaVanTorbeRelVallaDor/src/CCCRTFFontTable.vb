Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>
''' This class represents a representation of a Font Table from an RTF Document. It is refenced by an index.
''' </summary>
Public Class CCCRTFFontTable
    ''' <summary>
    ''' This is the next NewIndex to hand out. It rises by one per entry added to the global
    ''' list and is reset only by ClearFonts, so global entries carry NewIndex 0, 1, 2... in
    ''' list order.
    ''' </summary>
    Private m_intCurrentNewFontIndex As Integer = 0

    Public Sub New()
        'This is to track the next font number that will be used when appending a font.

        ClearFonts()

    End Sub

    Private m_GlobalFontTable As List(Of CCCRTFFontTableItem) = New List(Of CCCRTFFontTableItem)

    ''' <summary>
    ''' This is the live list, not a copy, so changes made by callers change what is written
    ''' out.
    ''' </summary>
    Public ReadOnly Property GlobalFonts As List(Of CCCRTFFontTableItem)
        Get
            Return m_GlobalFontTable
        End Get
    End Property

    ''' <summary>
    ''' The values -1 and 0 mean no table has been found since ClearFonts.
    ''' </summary>
    Private m_intLastDocumentFontTableStartLocation As Integer = -1
    Private m_intLastDocumentFontTableLength As Integer = 0

    Public ReadOnly Property LastDocumentFontTableStartLocation As Integer
        Get
            Return m_intLastDocumentFontTableStartLocation
        End Get
    End Property
    Public ReadOnly Property LastDocumentFontTableLength As Integer
        Get
            Return m_intLastDocumentFontTableLength
        End Get
    End Property

    ''' <summary>
    ''' This function will search for the string "\fonttbl" in a string that is in RTF Format.
    ''' The index of the first occurrence of this string will be used to find the position of the first
    ''' occurrence of "{" following the "\fonttbl".  It will then count forward to locate the matching "}"
    ''' </summary>
    ''' <param name="strRTF"> A String that is in RTF Format.</param>
    ''' <returns>A CCCRTFFontTableLocation object containing the value of the Font Table(Innermost part) and the position of the 
    ''' beginning of the "{" that starts the Font Table and the length of the entire Font table(From "{" to the matching "}", inclusive of "{" and "}".
    ''' 
    ''' </returns>
    ''' <remarks>  We are looking for one occurrence of \fonttbl, one open brace, one close brace.  If this commonation does not exist, then 
    ''' Nothing will be returned.
    '''</remarks>
    Public Shared Function FindFontTable(ByVal strRTF As String) As CCCRTFFontTableLocation

        Dim intLastFontTableKeyLocation As Integer = -1 'This variable is used to locate the beginning of the "\fonttbl" text.
        intLastFontTableKeyLocation = strRTF.IndexOf("\fonttbl") 'Find the beginning location of the "\fonttbl" text.

        If (intLastFontTableKeyLocation >= 0) Then

            Dim intFirstOpenBrace As Integer = strRTF.IndexOf("{", intLastFontTableKeyLocation + 1)

            ' Nothing is returned unless an "{" follows \fonttbl before any "}". So a table
            ' with no entry groups, or text with no "}" after the keyword, is not found.
            If (intFirstOpenBrace >= 0 AndAlso intFirstOpenBrace < strRTF.IndexOf("}", intLastFontTableKeyLocation + 1)) Then

                'The count of open minus closed braces would represent the depth of which you are parsing the text.

                Dim intOpenBraceCount As Integer = 2
                Dim intClosedBraceCount As Integer = 0
                Dim intStart As Integer = intFirstOpenBrace + 1

                While (intStart < strRTF.Length)

                    If (strRTF.Chars(intStart) = "{") Then
                        intOpenBraceCount = intOpenBraceCount + 1
                    ElseIf (strRTF.Chars(intStart) = "}") Then
                        intClosedBraceCount = intClosedBraceCount + 1
                    End If

                    If (intClosedBraceCount = intOpenBraceCount) Then
                        Exit While
                    End If
                    intStart = intStart + 1
                End While

                'If intStart lands on the length of the string, then the matching close brace was never located.
                If (intStart < strRTF.Length) Then
                    Dim intEnd As Integer = intStart - 1
                    ' 8 is the length of "\fonttbl", so the inner text starts right after the
                    ' keyword.
                    Dim intStempBegin As Integer = intLastFontTableKeyLocation + 8

                    If (intEnd < intStempBegin) Then

                        Return Nothing

                    Else

                        'Now do the actual copy.
                        Dim intStempFinishIndex As Integer = intStart
                        Dim intStempStartIndex As Integer = intLastFontTableKeyLocation
                        Dim intFontDefinitionStart As Integer = -1

                        ' The table starts at the nearest "{" before the keyword. If there is
                        ' none, there is no table.
                        For intFindOpenBrace As Integer = intStempStartIndex - 1 To 0 Step -1

                            If (strRTF.Chars(intFindOpenBrace) = "{") Then
                                intFontDefinitionStart = intFindOpenBrace
                                Exit For
                            End If
                        Next

                        If (intFontDefinitionStart < 0) Then
                            Return Nothing
                        End If

                        Try

                            ' Continuing that example, the inner text is the 12 characters
                            ' from 15 to 26, the start is the brace at 6 found by the backward
                            ' search, and the length is 27 - 6 + 1 = 22, covering both outer
                            ' braces. Any exception while building the result gives Nothing
                            ' instead.
                            Return New CCCRTFFontTableLocation( _
                            strRTF.Substring(intStempBegin, intEnd - intStempBegin + 1), _
                            intFontDefinitionStart, _
                            intStempFinishIndex - intFontDefinitionStart + 1)

                        Catch ex As Exception

                            Return Nothing

                        End Try
                    End If
                Else

                    Return Nothing

                End If
            Else
                Return Nothing
            End If
        Else

            Return Nothing

        End If
    End Function


    ''' <summary>
    ''' This returns -1 unless the entry has exactly one font index match holding exactly one
    ''' digit run. Digits beyond Integer range make CInt throw, which also gives -1.
    ''' </summary>
    Private Function ExtractFontIndexFromFontTableEntry(ByVal strFontTableEntry As String) As Integer

        Dim matchFonts As MatchCollection = CCCRTFRegExLibrary.FontIndexRegEx.Matches(strFontTableEntry)

        If (matchFonts.Count = 1) Then
            Dim strFontIndex As String = strFontTableEntry.Substring(matchFonts(0).Index, matchFonts(0).Length)
            Dim matchDigit As MatchCollection = FENSALIXGeneralRegExLibrary.DigitRegEx.Matches(strFontIndex)

            If (matchDigit.Count = 1) Then
                strFontIndex = strFontIndex.Substring(matchDigit(0).Index, matchDigit(0).Length)

                Try
                    Dim intOut As Integer = CInt(strFontIndex)

                    If (intOut < 0) Then
                        Return -1
                    Else
                        Return intOut
                    End If
                Catch ex As Exception
                    Return -1
                End Try
            Else

                Return -1

            End If
        Else
            Return -1

        End If
    End Function

    ''' <summary>
    ''' After this the next document's fonts are numbered from 0 again.
    ''' </summary>
    Public Sub ClearFonts()

        m_intLastDocumentFontTableStartLocation = -1
        m_intLastDocumentFontTableLength = 0
        m_intCurrentNewFontIndex = 0 'Reset the Current Current Font.
        m_GlobalFontTable.Clear()

    End Sub

    ''' <summary>
    ''' 'This function will locate the actual string of the Font Table, append all unique fonts to the "Current Fonts" structure
    ''' and strips out the font table from the original RTF Document.
    ''' </summary>
    ''' <param name="strRTF"></param>
    ''' <returns></returns>
    Public Function ExtractFontsFromRTFDocument(ByVal strRTF As String) As String

        ' With no parser the "\f0" insertion is skipped, and the table is always removed.
        Return ExtractFontsFromRTFDocument(strRTF, True, Nothing)

    End Function

    Public Function RemoveFontTable(ByVal strRTF As String) As String

        ' Len treats Nothing as zero, so Nothing also returns an empty string. The global list
        ' and the last-location values are not touched here.
        If (Len(strRTF) = 0) Then
            Return String.Empty
        End If

        Dim theLocation As CCCRTFFontTableLocation = FindFontTable(strRTF)

        If theLocation IsNot Nothing AndAlso theLocation.FontTableStartLocation >= 0 AndAlso theLocation.FontTableLength > 0 Then
            Return strRTF.Remove(theLocation.FontTableStartLocation, theLocation.FontTableLength)
        Else
            Return strRTF
        End If
    End Function

    ''' <summary>
    ''' 'This function will locate the actual string of the Font Table, append all unique fonts to the "Current Fonts" structure
    ''' and strips out the font table from the original RTF Document.
    ''' </summary>
    ''' <param name="strRTF"></param>
    ''' <param name="blnRemoveFontTable">A boolean to indicate if the font table should be removed from the document or not.</param>
    ''' <returns></returns>
    ''' <remarks>This is written as a public function to allow for testing, as a Private function can't be tested.</remarks>
    Public Function ExtractFontsFromRTFDocument(ByVal strRTF As String, ByVal blnRemoveFontTable As Boolean, ByVal DocumentParser As FENSALIXDocumentParser) As String

        ' Len treats Nothing as zero, so Nothing and "" both return "" without touching any
        ' state.
        If (Len(strRTF) = 0) Then
            Return ""
        End If

        'First, we should consider that we may be using a parser that has different definitions for the key characters. 
        'So, we can't always rely on looking for the set of commands \viewkind4\pard\plain\f4\fs20 as a plain text command field.
        Dim theRichTextParser As FENSALIXDocumentRichTextParser

        theRichTextParser = TryCast(DocumentParser, FENSALIXDocumentRichTextParser)

        If theRichTextParser IsNot Nothing Then
            Dim rangeOfPlainText As FENSALIXStringLocation = theRichTextParser.GetRepeatableTextFromDoc(strRTF)
            Dim strPlainText As String = rangeOfPlainText.GetTextAtLocation()
            Dim strFontIndex As MatchCollection = CCCRTFRegExLibrary.FontIndexRegEx.Matches(strPlainText)

            If strFontIndex.Count = 0 Then
                Dim strTextBeforePlainText As String = rangeOfPlainText.GetTextBeforeLocation()
                Dim strTextAfterPlainText As String = rangeOfPlainText.GetTextAfterLocation()
                'Normally, I would advise against hard-coding a value here, but we so need to add \f0 to a text
                'field to get this to work, so it enables the user to add fonts without first making a font selection.
                strRTF = strTextBeforePlainText + "\f0" + strPlainText + strTextAfterPlainText
            End If
        End If

        Dim lstFontsInCurrentDocument As List(Of CCCRTFFontTableItem) = New List(Of CCCRTFFontTableItem)

        'This is a list of all font references in the document.
        Dim lstFontReferences As CCCRTFFontReferenceList = New CCCRTFFontReferenceList

        'Find the location of the Font Table.
        Dim theFontTableLocation As CCCRTFFontTableLocation = FindFontTable(strRTF)

        'If no Font Table location is found, then exit.
        Dim theHoldingStringBuilder As StringBuilder = New StringBuilder(strRTF)

        ' The last-location values are set only when a table is found. A document without one
        ' leaves the previous document's values in place.
        If theFontTableLocation IsNot Nothing Then
            m_intLastDocumentFontTableStartLocation = theFontTableLocation.FontTableStartLocation
            m_intLastDocumentFontTableLength = theFontTableLocation.FontTableLength
            'Now let's harvest the fonts

            Dim matchIndividualFontEntries As MatchCollection = CCCRTFRegExLibrary.ExtractIndividualFontTableEntries.Matches(theFontTableLocation.Fonts)

            For Each aFoundFontTableEntry As Match In matchIndividualFontEntries
                Dim strFoundFontTableEntry As String

                strFoundFontTableEntry = theFontTableLocation.Fonts.Substring(aFoundFontTableEntry.Index, aFoundFontTableEntry.Length)
                Dim intFoundFontIndex As Integer = ExtractFontIndexFromFontTableEntry(strFoundFontTableEntry)

                ' Entries without a usable index are dropped rather than numbered.
                If Len(strFoundFontTableEntry) > 0 AndAlso intFoundFontIndex >= 0 Then
                    ' Any exception while building the item drops just that entry, and the
                    ' rest are kept.
                    Try
                        Dim aNewFontItem As CCCRTFFontTableItem = New CCCRTFFontTableItem(intFoundFontIndex, strFoundFontTableEntry)
                        lstFontsInCurrentDocument.Add(aNewFontItem)
                    Catch ex As Exception

                    End Try

                End If
            Next
            ' The table is cut out before references are gathered, so the recorded positions
            ' match the builder's current content.
            If (blnRemoveFontTable) Then

                Dim intFontTableStart As Integer = Me.LastDocumentFontTableStartLocation
                Dim intFontTableLength As Integer = Me.LastDocumentFontTableLength

                If (intFontTableStart >= 0 AndAlso intFontTableLength > 0) Then
                    theHoldingStringBuilder.Remove(intFontTableStart, intFontTableLength)
                End If
            End If

            lstFontReferences.ClearFontReferences()
            lstFontReferences.AddFontReferencesFromRTFDoc(theHoldingStringBuilder.ToString)

            'Now we have all of the font reference from the document and any font tables from the document start locations.
            'So we can reassign all newindexes to each lstFontsInCurrentDocument items.
            For Each anItem In lstFontsInCurrentDocument
                ' Entries are matched across documents by their whole trimmed text, which
                ' includes their own \f number. So "{\f1 Arial;}" does not match an earlier
                ' "{\f0 Arial;}" and gets a new index. A repeated entry within one document
                ' finds the copy just added and shares its NewIndex.
                Dim aNewIndex As Nullable(Of Integer) = Nothing

                For Each aGlobalFontItem In m_GlobalFontTable
                    If (aGlobalFontItem.FontTableTag = anItem.FontTableTag) Then
                        aNewIndex = aGlobalFontItem.NewIndex
                        Exit For
                    End If
                Next

                If (aNewIndex.HasValue) Then
                    anItem.NewIndex = aNewIndex.Value
                Else
                    'It was not found in anItem Previously, so we are adding it.
                    anItem.NewIndex = m_intCurrentNewFontIndex
                    m_intCurrentNewFontIndex += 1
                    m_GlobalFontTable.Add(anItem) 'Add this to the Global List.
                End If
            Next
            'Now we have effectively resisigned the NewIndexes, so now we have to adjust all
            'of the font references in the document to reflect the new font index.
            'We are doing the font indexes in descending order so that we won't have a conflict later with having two font 
            'references with the same index.  So the assumption is that we can only increase the index of the old 
            'index to a value that is both large enough to generate new index values without wiping out any existing
            'old index values.
            For intRef As Integer = lstFontReferences.FontReferences.Count - 1 To 0 Step -1


                For Each aFontTableEntry In lstFontsInCurrentDocument

                    ' An entry whose index is unchanged is skipped, and references to an index
                    ' with no table entry are left as they are. If two entries share an
                    ' OldIndex, the first one wins.
                    If aFontTableEntry.OldIndex = lstFontReferences.FontReferences(intRef).FontIndex AndAlso aFontTableEntry.OldIndex <> aFontTableEntry.NewIndex Then
                        theHoldingStringBuilder.Remove(lstFontReferences.FontReferences(intRef).FontRefIndexStartLocation, lstFontReferences.FontReferences(intRef).FontRefIndexLength)
                        theHoldingStringBuilder.Insert(lstFontReferences.FontReferences(intRef).FontRefIndexStartLocation, CStr(aFontTableEntry.NewIndex))
                        Exit For

                    End If
                Next
            Next
            Return theHoldingStringBuilder.ToString
        Else
            ' Without a table the global list is untouched, but any "\f0" inserted above is
            ' still part of the result.
            Return theHoldingStringBuilder.ToString
        End If

    End Function

    Public Sub WriteFinalFontTable(ByVal stmWriter As IO.StreamWriter)

        FENSALIXCheck.CheckNotNothing(stmWriter, "stmWriter")
        ' An empty list still writes "{\fonttbl}" followed by CRLF. Entries are written in
        ' list order, which is NewIndex order.
        stmWriter.Write("{\fonttbl")

        For Each fontItem In m_GlobalFontTable
            stmWriter.Write(fontItem.ModifiedFontTableTag)
        Next
        stmWriter.Write("}")
        stmWriter.Write(vbCrLf)

    End Sub

    Public Function GetFinalFontTableAsString(ByVal blnReturnBlankStringIfNoFontTable As Boolean) As String

        ' Without the flag an empty list gives "{\fonttbl}" plus CRLF, the same text
        ' WriteFinalFontTable writes.
        If blnReturnBlankStringIfNoFontTable AndAlso m_GlobalFontTable.Count() = 0 Then
            Return String.Empty
        End If

        Dim theSB As StringBuilder = New StringBuilder

        theSB.Append("{\fonttbl")

        For Each fontItem In m_GlobalFontTable
            theSB.Append(fontItem.ModifiedFontTableTag)
        Next
        theSB.Append("}")
        theSB.Append(vbCrLf)

        Return theSB.ToString()

    End Function

End Class

''' <summary>
''' This class represents a unique font item  for an RTF Document Font Item object.
''' </summary>
''' <remarks></remarks>
Public Class CCCRTFFontTableItem
    Private m_intOldIndex As Integer
    Private m_intNewIndex As Integer
    Private m_strFontTableTag As String

    ''' <summary>
    ''' NewIndex starts equal to OldIndex, so ModifiedFontTableTag returns the tag unchanged
    ''' until it is renumbered.
    ''' </summary>
    Public Sub New(ByVal intIndex As Integer, ByVal strFontTableTag As String)

        ' The tag is trimmed before the check and stored trimmed. Whitespace-only tags fail,
        ' and surrounding whitespace does not affect tag matching.
        strFontTableTag = Trim(strFontTableTag)
        FENSALIXCheck.CheckCondition(intIndex >= 0, "Index must be at least 0")
        FENSALIXCheck.CheckCondition(Len(strFontTableTag) > 0, "No Font Table Tag specified")
        m_intOldIndex = intIndex
        m_intNewIndex = m_intOldIndex
        m_strFontTableTag = strFontTableTag

    End Sub

    Private Function ReplaceFontIndex(ByVal strFontTag As String, ByVal intNewFontIndex As Integer) As String

        Dim theMatchCollection As MatchCollection = CCCRTFRegExLibrary.FontIndexRegEx.Matches(strFontTag)

        If (theMatchCollection.Count = 1) Then

            Dim strFontIndexString As String = strFontTag.Substring(theMatchCollection(0).Index, theMatchCollection(0).Length)
            Dim theMatchCount As MatchCollection = FENSALIXGeneralRegExLibrary.DigitRegEx.Matches(strFontIndexString)

            If (theMatchCount.Count = 1) Then 'We have a valid digit.

                ' The digits' offset inside the match plus the match's offset in the tag gives
                ' their position in the tag. For example, a match at 1 with digits at 2 within
                ' it puts them at 3. Only that digit run is replaced, so other digits in the
                ' font name stay intact.
                Dim intFontIndex As Integer = theMatchCount(0).Index + theMatchCollection(0).Index
                strFontTag = strFontTag.Remove(intFontIndex, theMatchCount(0).Length)
                strFontTag = strFontTag.Insert(intFontIndex, CStr(intNewFontIndex))
                Return strFontTag

            Else
                Return strFontTag
            End If

        Else

            Return strFontTag

        End If

    End Function

    Public Property OldIndex As Integer
        Get
            Return m_intOldIndex
        End Get
        Set(value As Integer)

            FENSALIXCheck.CheckCondition(value >= 0, "'OldIndex' must be at least '0'")
            m_intOldIndex = value

        End Set
    End Property

    Public Property NewIndex As Integer
        Get
            Return m_intNewIndex
        End Get
        Set(value As Integer)
            FENSALIXCheck.CheckCondition(value >= 0, "'NewIndex' must be at least '0'")
            m_intNewIndex = value
        End Set
    End Property

    Public ReadOnly Property FontTableTag As String
        Get
            Return m_strFontTableTag
        End Get
    End Property

    Public ReadOnly Property ModifiedFontTableTag As String

        Get


            If (Me.NewIndex = Me.OldIndex) Then

                'If our old and new indexes are equal, we use just the font table tag to reflect that without going through
                'the procedure of looking for a valid integer and re-inserting it.
                Return Me.FontTableTag

            Else

                'Instead of using a simple replace function, we will use one that will first find the index of the appropriate
                'integer within the existing .FontTableTag, then replace the integer.
                'If we were to use a simple string.replace function, we would replace the first occurrence of the integer and we may not
                'have the correct value.
                Return ReplaceFontIndex(Me.FontTableTag, Me.NewIndex)
            End If
        End Get

    End Property

End Class

''' <summary>
''' This class represents the location of a Font Table in an RTF Document.
''' </summary>
''' <remarks></remarks>
Public Class CCCRTFFontTableLocation

    Private m_strFontTableInnerText As String = ""
    Private m_intFontTableStartLocation As Integer = -1
    Private m_intFontTableLength As Integer = 0


    Public Sub New(ByVal strFontTableInnerText As String, ByVal intFontTableStartLocation As Integer, ByVal intFontTableLength As Integer)
        ' The text is trimmed before the blank check, so whitespace-only inner text is
        ' rejected.
        strFontTableInnerText = Trim(strFontTableInnerText)

        FENSALIXCheck.CheckCondition(Len(strFontTableInnerText) > 0, "'strFontTableInnerText' cannot be blank")
        FENSALIXCheck.CheckCondition(intFontTableStartLocation >= 0, "'intFontTableStartLocation' must be at least 0")
        FENSALIXCheck.CheckCondition(intFontTableLength >= 1, "'intFontTableLength' must be at least 1")
        m_strFontTableInnerText = strFontTableInnerText
        m_intFontTableStartLocation = intFontTableStartLocation
        m_intFontTableLength = intFontTableLength
    End Sub

    Public ReadOnly Property Fonts() As String
        Get
            Return m_strFontTableInnerText
        End Get
    End Property

    Public ReadOnly Property FontTableStartLocation As Integer
        Get
            Return m_intFontTableStartLocation
        End Get

    End Property

    Public ReadOnly Property FontTableLength As Integer
        Get
            Return m_intFontTableLength
        End Get


    End Property


End Class
