Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Drawing
Public Class FENSALIXDocumentRichTextParser
    Inherits FENSALIXDocumentParser


#Region "Methods"

    Public Overrides Function CleanTag(ByVal Tag As String) As String

        Tag = CCCRTFRegExLibrary.MainRTFRegEx.Replace(Tag, "")

        'Tags under RTF are still enclosed in {} characters so lets remove them and any indervening formatting information
        ''Clean up the tag by removing any carriage returns, linefeeds,tabs, and specific css styles

        Tag = Tag.Replace(vbCr, "")
        Tag = Tag.Replace(vbLf, "")
        Tag = Tag.Replace(vbTab, "")
        Tag = Tag.Replace(vbFormFeed, "")
        ' The RTF non-breaking space code is removed so it cannot split the tag name.
        Tag = Tag.Replace("\~", "")

        Return MyBase.CleanTag(Tag)
    End Function

    ''' <summary>
    ''' Converts the tag formatting into RTF formatting
    ''' </summary>
    ''' <param name="Tag"></param>
    ''' <returns></returns>
    Public Overrides Function GetTagFormatting(ByVal Tag As String, ByVal blnIgnoreTabsAndCRLF As Boolean) As String
        Dim sbForm As New System.Text.StringBuilder
        For Each m As Match In CCCRTFRegExLibrary.MainRTFRegEx.Matches(Tag)
            If blnIgnoreTabsAndCRLF Then
                ' LCase lets "\TAB " match as well. With the flag set, CR, LF and tab codes are
                ' dropped and all other codes are kept.
                Select Case LCase(m.Value)
                    Case vbCr, vbLf, vbCrLf, "\tab "
                    Case Else
                        sbForm.Append(m.Value)
                End Select
            Else
                sbForm.Append(m.Value)
            End If

        Next
        Return sbForm.ToString
    End Function

    ''' <summary>
    ''' RTF page separators always end with a space
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function GetPageSeparator() As String
        ' The trailing space ends the control word so the next text is not read as part of it.
        Return "\page "
    End Function


    Private Function FindFontTableEndIndex(ByVal DocText As String) As Integer?      'this is the lower of either the start of the font table or the end of the color table

        Dim objFontTableLocation As CCCRTFFontTableLocation

        objFontTableLocation = CCCRTFFontTable.FindFontTable(DocText)
        If Not objFontTableLocation Is Nothing Then
            ' Inclusive end index. For example, start 40 and length 100 give 139.
            Return objFontTableLocation.FontTableStartLocation + objFontTableLocation.FontTableLength - 1
        Else
            Return Nothing
        End If
    End Function


    Public Overrides Function GetRepeatableTextFromDoc(ByVal DocText As String) As FENSALIXStringLocation
        'Rich text files always start with "{\rtf1\ansi\ansicpg1252\deff0\deflang2057{"

        'This includes fonts and colours which need to be maniuplated from DocBodyText. These tables function as a global font and 
        'colour look up table for the document - so they lie at the start of the document.

        'Find a repeatable function containign the xml document text between the first and last curly braces

        '**************************************************************************************************************
        'This function should only be called after the Font tabel, font tables and colour sections have been 
        'resolved as this routine assumes that straight formatted text may appear after teh font and color tabldes - 
        'eg //line breaks between the tables
        '**************************************************************************************************************
        Dim intVarStartPos As Int32
        Dim intDocEndPos As Int32

        ' Skip the "{" that opens the document group and start at the second one. With fewer than
        ' two braces this is -1 and the check below fails.
        intVarStartPos = DocText.IndexOf("{")
        intVarStartPos = DocText.IndexOf("{", intVarStartPos + 1)
        ' Points to the character before the final "}", so the closing brace stays outside the
        ' body. With no "}" this is -2 and the check fails.
        intDocEndPos = DocText.LastIndexOf("}") - 1

        'Just check that these values are greater than zero and stop processing if not
        FENSALIXCheck.CheckCondition(intVarStartPos > 0, "This does not appear to be an RTF document, rich text files must start with text that is similar to this '{\rtf1\ansi\ansicpg1252\deff0\deflang2057{'")
        FENSALIXCheck.CheckCondition(intDocEndPos > 0, "This does not appear to be an RTF document, rich text files must end with the '}' character")


        'Check to see if the font table is after the start of the repeatable text
        Dim intPos As Integer? 'We assume that repeatable text occurs after the last font
        ' Each table or stylesheet found only moves the start forward, so the body begins after
        ' whichever of them ends last.
        intPos = FindFontTableEndIndex(DocText)
        If intPos.HasValue Then
            If intPos.Value + 1 > intVarStartPos Then intVarStartPos = intPos.Value + 1
        End If

        intPos = CCCRTFColourTable.FindColourTableEndIndex(DocText) 'We assume that repeatable text occurs after the last colout
        If intPos.HasValue Then
            If intPos.Value + 1 > intVarStartPos Then intVarStartPos = intPos.Value + 1
        End If

        'Look for the style sheet
        intPos = CCCRTFStyleSheet.FindStyleSheetEndIndex(DocText)
        If intPos.HasValue Then
            If intPos.Value + 1 > intVarStartPos Then intVarStartPos = intPos.Value + 1
        End If


        Dim objDocBody As New FENSALIXStringLocation(DocText, intVarStartPos, intDocEndPos)
        Dim strBodyText As String = objDocBody.GetTextAtLocation
        Dim strTextBeforeDocBody As String = objDocBody.GetTextBeforeLocation
        Dim strTextAfterDocBody As String = objDocBody.GetTextAfterLocation

        ''Before closing the tag make sure to ensure that there is a space after the text  - this will ensure that all other tags won't be removed as part of 
        ' the clean-up process and whose functionality will not be overwritten by the repeatable text.
        ' In addition make sure that there are codes to turn formatting off after the repeatable expression has been applied
        Dim strCombineText As String = strTextBeforeDocBody & strBodyText & GetCodesToTurnOffPreviousFormatting() & " " & strTextAfterDocBody

        ' The range covers the body plus the appended codes and space, with an inclusive end. For
        ' example, 10 characters before, a combined length of 50 and 5 after gives 10 to 44.
        Return New FENSALIXStringLocation(strCombineText, Len(strTextBeforeDocBody), Len(strCombineText) - Len(strTextAfterDocBody) - 1)
    End Function


    ''' <summary>
    ''' Rich text documents require a sectionBreak symbol of \page in Word to split pages
    ''' </summary>
    ''' <returns>The line break tag</returns>
    ''' <remarks></remarks>
    Public Overrides Function GetSectionSeparator() As String
        Return "\pgnrestart " & GetCodesToTurnOffPreviousFormatting() & " \sect " & vbCrLf
    End Function

    ''' <summary>
    ''' Get the codes required to ensure that all previously applied formatting is turned off
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetCodesToTurnOffPreviousFormatting() As String
        ' Each code switches off one property: underline, bold, italic, super or subscript,
        ' highlight, hidden, strike and double strike.
        Return "\ulnone\b0\i0\nosupersub\highlight0\v0\strike0\striked0"
    End Function

    Public Overrides Function RemoveInitialNewLine(ByVal str As String) As String
        'Use a regex to get rid of \pard which is how rich txet docuents start lines
        Return CCCRTFRegExLibrary.ParAfterRepeatStartRegEx.Replace(str, "")

    End Function

    Public Overrides Function GetNewLineSeparator() As String()
        ' Each control word must be followed by a delimiter, so "\pard" and other words that only
        ' begin with "\par" or "\line" do not count as new lines.
        Return New String() {"\par ", "\par}", "\par" & vbCrLf, "\par" & vbCr, "\par" & vbLf, "\par" & vbTab,
                             "\line ", "\line}", "\line" & vbCrLf, "\line" & vbCr, "\line" & vbLf, "\line" & vbTab}
    End Function

    Public Overrides Function GetFirstNewLineLocation(ByVal DocumentText As String, ByVal StartLocation As Integer) As FENSALIXStringLocation

        'First get the location of the first newline
        Dim objLocationOfFirstNewLine As FENSALIXStringLocation = MyBase.GetFirstNewLineLocation(DocumentText, StartLocation)

        'If the string contains tables then we will also need to check the location of a tbale newline matches - and 
        If DocumentText.IndexOf("\trowd") > -1 OrElse DocumentText.IndexOf("\cell") > -1 Then

            ' The match runs on a substring, so its indices are relative and StartLocation is
            ' added back.
            Dim objLocationOfFirstTableCell As Match = CCCRTFRegExLibrary.RTFTableCellRegEx.Match(DocumentText.Substring(StartLocation))

            If objLocationOfFirstTableCell.Success Then
                Dim objLastCell As Capture = objLocationOfFirstTableCell.Captures(objLocationOfFirstTableCell.Captures.Count - 1)
                Dim objTableCellLocation As New FENSALIXStringLocation(DocumentText, StartLocation + objLastCell.Index, StartLocation + objLastCell.Index + objLastCell.Length - 1)

                ' A table cell counts as the first new line when it comes before the first \par or
                ' \line, or when there is none.
                If objLocationOfFirstNewLine Is Nothing OrElse objTableCellLocation.StartPosition < objLocationOfFirstNewLine.StartPosition Then
                    objLocationOfFirstNewLine = objTableCellLocation

                End If

            End If

        End If

        Return objLocationOfFirstNewLine

    End Function

    Public Overrides Function GetLastNewLineLocation(ByVal DocumentText As String) As FENSALIXStringLocation

        'First getb the location of the first newline
        Dim objLocationOfLastNewLine As FENSALIXStringLocation = MyBase.GetLastNewLineLocation(DocumentText)
        ' Nothing here is 0, so without a found newline the table search covers the whole text.
        Dim intStartlocation As Int32 = Nothing    'Used to establish where to search for the table

        If Not objLocationOfLastNewLine Is Nothing Then
            intStartlocation = objLocationOfLastNewLine.StartPosition
        End If

        'If the string contains tables then we will also need to check the location of a table newline matches - and 
        If DocumentText.LastIndexOf("\trowd") > -1 OrElse DocumentText.LastIndexOf("\cell") > -1 Then

            Dim objLocationOfLastTableCell As MatchCollection = CCCRTFRegExLibrary.RTFTableCellRegEx.Matches(DocumentText.Substring(intStartlocation))

            If objLocationOfLastTableCell.Count > 0 Then
                Dim objMatch As Match = objLocationOfLastTableCell.Item(objLocationOfLastTableCell.Count - 1)
                Dim objLastCell As Capture = objMatch.Captures(objMatch.Captures.Count - 1)
                Dim objTableCellLocation As New FENSALIXStringLocation(DocumentText, intStartlocation + objLastCell.Index, intStartlocation + objLastCell.Index + objLastCell.Length - 1)


                ' A cell replaces the last newline only when it starts after it.
                If objLocationOfLastNewLine Is Nothing OrElse objTableCellLocation.StartPosition > objLocationOfLastNewLine.StartPosition Then
                    objLocationOfLastNewLine = objTableCellLocation
                End If
            End If

        End If

        Return objLocationOfLastNewLine

    End Function

#End Region

#Region "TextFormatting"

    Public Overrides Function FixValueFormattingForStringFormat(ValueText As String) As String
        'This function converts the value string according to the value format layed out in the XSL
        'RichText has \' in the Order Line Details String this patch will convert this
        Dim sbValueText As StringBuilder = Nothing
        Dim intLoc As Int32 = ValueText.IndexOf("\'")
        If intLoc >= 0 Then
            Dim intLen As Int32 = Len(ValueText)
            Dim intLastEndPos As Int32 = 0
            Do While intLoc >= 0
                If sbValueText Is Nothing Then sbValueText = New StringBuilder
                Dim intNonSpace As Int32 = intLoc - intLastEndPos
                If intNonSpace > 0 Then sbValueText.Append(ValueText.Substring(intLastEndPos, intNonSpace))
                intLastEndPos = intLoc
                ' If fewer than four characters remain, the \' is not converted, and the rest is
                ' appended unchanged after the loop.
                If intLoc + 4 <= intLen Then
                    Dim strOldChar As String = ValueText.Substring(intLoc, 4)
                    ' The two characters after \' are read as a hex byte. For example, "\'41"
                    ' gives 65, which is appended as Chr(65).
                    Dim bytNewChar As Byte = CByte("&H" & strOldChar.Substring(2, 2))
                    sbValueText.Append(Chr(bytNewChar))
                    intLastEndPos += 4
                End If
                intLoc = ValueText.IndexOf("\'", intLoc + 1)

            Loop
            If intLastEndPos < intLen Then sbValueText.Append(ValueText.Substring(intLastEndPos))
            Return sbValueText.ToString
        Else
            Return ValueText
        End If

    End Function

    ''' <summary>
    ''' In RTF only \ must be converted back
    ''' </summary>
    ''' <param name="ValueText"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function FixValueFormatting(ByVal ValueText As String) As String
        'I have done the code as below for speed which I think is significant enough to require the more obstruc code we hasve here. 


        Dim sbResult As StringBuilder = Nothing
        Dim intPos As Integer
        Dim intStartPos As Integer              'start + n

        intPos = 0
        intStartPos = 0
        For intPos = 0 To ValueText.Length - 1
            Select Case ValueText(intPos)
                ' Characters below code 31, above 127, and \ { } ~ are escaped. Code 31 itself
                ' passes through.
                Case Is < ChrW(31), Is > ChrW(127), "\"c, "{"c, "}"c, "~"c
                    ' The builder is created only when an escape is needed. Otherwise the original
                    ' string is returned as it is.
                    If sbResult Is Nothing Then
                        sbResult = New StringBuilder(ValueText.Length)
                    End If
                    sbResult.Append(ValueText.Substring(intStartPos, intPos - intStartPos))
                    Select Case ValueText(intPos)
                        Case ControlChars.Tab
                            'Slightly quicker to directly specify tabs rather that using vbtab which is supposed to be a constant but indeed is a var in some vb versions.
                            sbResult.Append("\tab ")          'the system will automatically add a space to delimitor a command word

                        Case ControlChars.Cr
                            sbResult.Append("\par ")
                            ' A CR LF pair becomes a single \par because the LF is skipped.
                            If ValueText.Length > intPos + 1 Then
                                If ValueText(intPos + 1) = ControlChars.Lf Then
                                    intPos = intPos + 1
                                End If
                            End If

                        Case ControlChars.Lf
                            sbResult.Append("\par ")

                        Case "\"c
                            sbResult.Append("\\")

                        ' Code 29 becomes \~, the RTF non-breaking space.
                        Case Chr(29)
                            sbResult.Append("\~")

                        Case "{"c
                            sbResult.Append("\{")

                        Case "}"c
                            sbResult.Append("\}")

                        Case Else
                            'we may need to convert amonst other things: &  < > and ASC>127 values
                            'The code below will add on average 3 characters to the value - in the conversaion, but is soo much quicker
                            sbResult.Append("\'" & Hex(Asc(ValueText(intPos))).PadLeft(2, "0"c))
                    End Select

                    ' The next plain run starts after the escaped character, or after the LF when
                    ' one was skipped.
                    intStartPos = intPos + 1
            End Select
        Next

        If Not sbResult Is Nothing Then
            sbResult.Append(ValueText.Substring(intStartPos))
            Return sbResult.ToString
        Else
            Return ValueText
        End If
    End Function


#End Region

#Region "Images"

    Public Overrides Function FormatImage(ByVal ImageData() As Byte, ByVal Width As Integer, ByVal Height As Integer) As String

        ' The image is resized before JPEG encoding, so the embedded data matches Width and
        ' Height.
        ImageData = ResizeImageIfNeeded(ImageData, Width, Height)

        Try
            Using objStream As New System.IO.MemoryStream(ImageData), objImage As Image = Image.FromStream(objStream), ms As New System.IO.MemoryStream()

            SaveJPGWithCompressionSetting(objImage, ms, 100)

            ' Doubled braces are literal braces in String.Format. The picture data is written as
            ' hex digits.
            Return String.Format("{{\pict\jpegblip {0}}}", ByteArrayToHexString(ms.ToArray()))
            End Using

        Catch ex As Exception
            ' Failures are returned as visible text in the document rather than thrown.
            Return "#Error processing image: " & ex.Message & "#"
        End Try

    End Function

    ''' <summary>
    ''' Saves the image as JPEG with the given quality 
    ''' (0L = worst, 100L = best, if you set 50L, the size 
    ''' of the file will be halved in relation to the 100L size 
    ''' but the quality of the image will also be halved). 
    ''' </summary>
    Private Sub SaveJPGWithCompressionSetting(ByVal image As Image, ByVal stm As System.IO.Stream, ByVal QualityPercent As Long)

        Dim eps As New System.Drawing.Imaging.EncoderParameters(1)

        ' The JPEG quality parameter takes a Long, which is why QualityPercent is declared as
        ' Long.
        eps.Param(0) = New System.Drawing.Imaging.EncoderParameter(Imaging.Encoder.Quality, QualityPercent)

        image.Save(stm, GetEncoderInfo("image/jpeg"), eps)

    End Sub
    ''' <summary>
    ''' Get imageencoder by mime type
    ''' </summary>
    ''' <param name="mimeType"></param>
    ''' <returns></returns>
    Private Function GetEncoderInfo(ByVal mimeType As String) As Imaging.ImageCodecInfo
        Dim Index As Integer
        Dim Current As Imaging.ImageCodecInfo
        Dim Encoders As Imaging.ImageCodecInfo()
        Encoders = Imaging.ImageCodecInfo.GetImageEncoders()

        For Index = 0 To Encoders.Length - 1
            Current = Encoders(Index)

            If Current.MimeType = mimeType Then
                Return Current
            End If
        Next

        ' Returns Nothing when no encoder has the requested MIME type.
        Return Nothing
    End Function

    Private Shared Function ByteArrayToHexString(ByVal buffer As Byte()) As String
        'Some of the most efficient way to do this

        FENSALIXCheck.CheckCondition(Not buffer Is Nothing AndAlso buffer.Length <> 0, "Byte array must not be Nothing or 0 Length")

        Dim sbResult As New System.Text.StringBuilder(3 * buffer.Length)

        'Loop through the contents of the started array and add the value
        For iPos As Integer = 0 To buffer.Length - 1
            ' Two uppercase hex digits are written per byte. For example, 10 becomes "0A".
            sbResult.AppendFormat("{0:X2}", buffer(iPos))
        Next iPos

        Return sbResult.ToString
    End Function

#End Region

End Class
