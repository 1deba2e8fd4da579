Public Class CCCRTFStyleSheet

    ''' <summary>
    ''' Used to remove the *.rtf file's underlying stylesheet text
    ''' </summary>
    ''' <param name="strRTF">The *.rtf file this function will remove the style sheet text from</param>
    Public Shared Function RemoveStyleSheet(ByVal strRTF As String) As String
        Dim objSSLocation As CCCRTFStyleSheetLocation

        ' Len treats Nothing as zero, so a Nothing input also returns an empty string rather than
        ' Nothing.
        If Len(strRTF) = 0 Then
            Return String.Empty
        End If

        objSSLocation = FindStyleSheet(strRTF)

        If objSSLocation Is Nothing Then
            Return strRTF
        End If

        ' The span runs from the group's opening brace through its closing brace, so the whole
        ' stylesheet group is removed.
        If objSSLocation.StyleSheetStartLocation >= 0 AndAlso objSSLocation.StyleSheetLength > 0 Then
            Return strRTF.Remove(objSSLocation.StyleSheetStartLocation, objSSLocation.StyleSheetLength)
        End If
        Return strRTF
    End Function

    ''' <summary>
    ''' Extracts the style sheet from a section of RTF text.
    ''' </summary>
    ''' <param name="strRTF">The *.rtf text this function will extract the style sheet from</param>
    Public Shared Function ExtractStylesFromRTFDocument(ByVal strRTF As String, ByVal DocumentParser As FENSALIXDocumentParser) As String
        Return ExtractStylesFromRTFDocument(strRTF, True, DocumentParser)
    End Function

    ''' <summary>
    ''' Extracts the style sheet from a section of RTF text.
    ''' </summary>
    ''' <param name="strRTF">The *.rtf text this function will extract the style sheet from</param>
    Public Shared Function ExtractStylesFromRTFDocument(ByVal strRTF As String, ByVal blnRemoveStyleSheet As Boolean, _
                                                       ByVal DocumentParser As FENSALIXDocumentParser) As String
        Dim objSSLocation As CCCRTFStyleSheetLocation
        Dim intStartPosn As Integer

        ' Text for any other parser is returned untouched, including Nothing.
        If Not TypeOf DocumentParser Is FENSALIXDocumentRichTextParser Then
            Return strRTF
        End If

        If Len(strRTF) = 0 Then
            Return ""
        End If

        ' Once the stylesheet is removed, the search below normally finds none and replacement
        ' starts at position 0.
        If blnRemoveStyleSheet Then
            strRTF = RemoveStyleSheet(strRTF)
        End If

        objSSLocation = FindStyleSheet(strRTF)

        intStartPosn = 0
        If objSSLocation IsNot Nothing Then
            ' Replacement starts after the stylesheet's closing brace, so when the stylesheet is
            ' kept, its own style entries survive.
            intStartPosn = objSSLocation.StyleSheetStartLocation + objSSLocation.StyleSheetLength
        End If

        ' Count -1 replaces every match from intStartPosn on; text before that position is
        ' returned unchanged.
        Return CCCRTFRegExLibrary.StyleSheetIndexRegEx.Replace(strRTF, "", -1, intStartPosn)
    End Function

    Friend Shared Function FindStyleSheetEndIndex(ByVal DocText As String) As Integer?
        Dim objStyleSheet As CCCRTFStyleSheetLocation

        objStyleSheet = FindStyleSheet(DocText)
        If objStyleSheet Is Nothing Then
            Return New Integer?
        End If
        ' This is the index of the closing brace itself; for example, start 10 and length 26 give
        ' 35.
        Return objStyleSheet.StyleSheetStartLocation + objStyleSheet.StyleSheetLength - 1
    End Function

    ''' <summary>
    ''' Locates the style sheet portion of an *.rtf file's text
    ''' </summary>
    ''' <param name="strRTF">The *.rtf file text this function will search for the stylesheet text within</param>
    Private Shared Function FindStyleSheet(ByVal strRTF As String) As CCCRTFStyleSheetLocation
        Dim intStyleSheetStart As Integer
        Dim intOpenBrace As Integer
        Dim intCloseBrace As Integer
        Dim intOpenBracesCount As Integer
        Dim intCloseBracesCount As Integer
        Dim intStyleSheetLength As Integer
        Dim intCounter As Integer
        Dim strStyleSheet As String

        intStyleSheetStart = -1

        intStyleSheetStart = strRTF.IndexOf("\stylesheet")
        If intStyleSheetStart < 0 Then
            Return Nothing
        End If

        intOpenBrace = strRTF.IndexOf("{", intStyleSheetStart + 1)
        intCloseBrace = strRTF.IndexOf("}", intStyleSheetStart + 1)

        ' The first '{' after the keyword must come before the first '}' after it; a missing '}'
        ' (-1) also fails this test.
        If intOpenBrace < 0 OrElse intOpenBrace >= intCloseBrace Then
            Return Nothing
        End If

        ' Starts at two to count the brace before \stylesheet and the one at intOpenBrace, so the
        ' loop stops on the '}' that closes the whole group.
        intOpenBracesCount = 2
        intCloseBracesCount = 0
        For intCounter = intOpenBrace + 1 To strRTF.Length - 1
            If strRTF.Chars(intCounter) = "{" Then
                intOpenBracesCount = intOpenBracesCount + 1
            ElseIf strRTF.Chars(intCounter) = "}" Then
                intCloseBracesCount = intCloseBracesCount + 1
            End If

            If intOpenBracesCount = intCloseBracesCount Then
                Exit For
            End If
        Next

        ' With no balancing brace the loop runs out and leaves intCounter at strRTF.Length.
        If intCounter >= strRTF.Length Then
            Return Nothing
        End If

        ' Despite the name, this is the index just before the closing brace, used as the inclusive
        ' end of the inner text.
        intStyleSheetLength = intCounter - 1

        ' Rejects a group with no text after the keyword.
        If intStyleSheetLength < intStyleSheetStart + Len("\stylesheet") Then
            Return Nothing
        End If

        Dim intEndOfStyleSheet As Integer = intCounter
        Dim intStartOfStyleSheet As Integer = intStyleSheetStart

        ' Try to find out the start position of stylesheet
        Dim intOpenBraceStart As Integer = -1
        ' The group opener is taken as the nearest '{' before the keyword.
        For intCounter = intStartOfStyleSheet - 1 To 0 Step -1
            If strRTF.Chars(intCounter) = "{" Then
                intOpenBraceStart = intCounter
                Exit For
            End If
        Next intCounter

        If intOpenBraceStart < 0 Then
            Return Nothing
        End If

        ' Any exception from the substring or the location constructor is reported as no
        ' stylesheet found.
        Try
            ' Get the stylesheet data out.
            strStyleSheet = strRTF.Substring(intStyleSheetStart + Len("\stylesheet"), _
                                             (intStyleSheetLength - (intStyleSheetStart + Len("\stylesheet"))) + 1)

            ' For "{\stylesheet{\s0 Normal;}}" the keyword is at 1 and the closing brace at 25, so
            ' the inner text is Substring(12, 13) = "{\s0 Normal;}" and the span is start 0,
            ' length 26.
            Return New CCCRTFStyleSheetLocation(strStyleSheet, intOpenBraceStart, _
                                                (intEndOfStyleSheet - intOpenBraceStart) + 1)
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

End Class

''' <summary>
''' Holds the trimmed inner text plus the span of the whole group, from opening brace to closing
''' brace inclusive.
''' </summary>
Friend Class CCCRTFStyleSheetLocation
    Private m_strStyleSheetInnerText As String = ""
    Private m_intStyleSheetStartLocation As Integer = -1
    Private m_intStyleSheetLength As Integer = 0

    Public Sub New(ByVal strStyleSheetInnerText As String, ByVal intStyleSheetStartLocation As Integer, ByVal intStyleSheetLength As Integer)

        ' Trimmed before the check, so whitespace-only inner text fails it.
        strStyleSheetInnerText = Trim(strStyleSheetInnerText)
        FENSALIXCheck.CheckCondition(Len(strStyleSheetInnerText) > 0, "'strStyleSheetInnerText' cannot be blank")
        FENSALIXCheck.CheckCondition(intStyleSheetStartLocation >= 0, "'intStyleSheetStartLocation' must be at least 0")
        FENSALIXCheck.CheckCondition(intStyleSheetLength >= 1, "'intStyleSheetLength' must be at least 1")

        m_strStyleSheetInnerText = strStyleSheetInnerText
        m_intStyleSheetStartLocation = intStyleSheetStartLocation
        m_intStyleSheetLength = intStyleSheetLength

    End Sub

    Public ReadOnly Property Styles() As String
        Get
            Return m_strStyleSheetInnerText
        End Get
    End Property

    ''' <summary>
    ''' The location within the RTF text to obtain the stylesheet's information from
    ''' </summary>
    Public ReadOnly Property StyleSheetStartLocation() As Integer
        Get
            Return m_intStyleSheetStartLocation
        End Get
    End Property

    ''' <summary>
    ''' The length within the RTF text to search for the stylesheet's information
    ''' </summary>
    Public ReadOnly Property StyleSheetLength() As Integer
        Get
            Return m_intStyleSheetLength
        End Get
    End Property

End Class
