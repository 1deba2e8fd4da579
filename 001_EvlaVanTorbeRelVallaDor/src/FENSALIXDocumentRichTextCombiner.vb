Public Class FENSALIXDocumentRichTextCombiner
    Inherits FENSALIXBaseDocumentCombiner


    ''' <summary>
    ''' One working file per instance. GetWorkingStream sets this name and CloseWorkingStream
    ''' deletes that file, so each working stream must be closed before the next is created.
    ''' </summary>
    Private m_strTempFilename As String = ""

#Region "Member Variables"
    ''' <summary>
    ''' Fonts and colours from every document in one combine build up here and form the single
    ''' shared table written into the final header.
    ''' </summary>
    Private m_RTFFontTable As CCCRTFFontTable = FENSALIXObjectFactory.CreateObject(Of CCCRTFFontTable)(Me)
    Private m_RTFColourTable As FENSALIXColourTableProcessor = FENSALIXObjectFactory.CreateObject(Of FENSALIXColourTableProcessor)(Me)
#End Region

#Region "Properties"
#End Region

#Region "Methods"
    '''<summary>
    '''Gets the type of document this is
    ''' </summary>
    Public Overrides Function GetDocumentType() As TextFormat
        Return TextFormat.RichTextFile
    End Function

    ''' <summary>
    ''' Gets the document footer
    ''' </summary>
    ''' <returns>The RTF document footer</returns>
    Public Overrides Function GetFooter() As String
        Return vbCrLf & "\pgnrestart }" & vbCrLf
    End Function

    ''' <summary>
    ''' Gets the document header
    ''' </summary>
    ''' <returns>An empty string as RTF documents don't require special header syntax</returns>
    Public Overrides Function GetHeader() As String
        Return ""
    End Function

    ''' <summary>
    ''' When we enlarge the main stream, we must first copy the current contents to another stream before resizing the original to 0.
    ''' Rather than copy the contents to a memory stream, we will just create a temporary file on disk and use that to store the 
    ''' current contents of the output stream.
    ''' </summary>
    ''' <param name="OutputStream"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function GetWorkingStream(ByVal OutputStream As System.IO.Stream) As System.IO.Stream

        'Create new temp file
        m_strTempFilename = FENSALIXDocumentLibrary.GetTempFilePath(Guid.NewGuid.ToString, TextFormat.RichTextFile)

        'Create file in the working directory and return that.
        Return New IO.FileStream(m_strTempFilename, IO.FileMode.CreateNew, IO.FileAccess.ReadWrite)

    End Function

    ''' <summary>
    ''' Copies the contents of the tempstream back to the main output stream. The contents of the main output stream
    ''' must be reinserted at this point as RTF files require both the header and footer information
    ''' </summary>
    ''' <param name="TempStream"></param>
    ''' <param name="MainStream"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub CopyWorkingStreamToMainOutputStream(ByVal TempStream As IO.Stream, ByVal MainStream As IO.Stream)
        ' The header goes in only after every body has been processed, because the final font and
        ' colour tables are not known until then. The "{" opened here is closed by the "}" in
        ' GetFooter.
        Dim strRichTextHeader As String = "{\rtf1\ansi\ansicpg1252\deff0\deflang1033" & vbCrLf
        Dim swStreamWriter As New IO.StreamWriter(MainStream)

        swStreamWriter.Write(strRichTextHeader)
        m_RTFFontTable.WriteFinalFontTable(swStreamWriter)
        m_RTFColourTable.WriteGlobalColourTable(swStreamWriter)
        ' Flush before copying, because StreamCopy writes straight to MainStream. Otherwise the
        ' buffered header would land after the body.
        swStreamWriter.Flush()

        'Copy the current content of the TempStream into the InstanceStream
        TempStream.Position = 0
        FENSALIXStreamLibrary.StreamCopy(TempStream, MainStream)
    End Sub


    Protected Overrides Sub CloseWorkingStream(ByVal TempStream As IO.Stream)
        ' Close before deleting, since the file cannot be deleted while this handle holds it open.
        ' A failed delete is ignored and leaves the temp file on disk.
        TempStream.Close()
        Try
            IO.File.Delete(m_strTempFilename)
        Catch ex As Exception

        End Try
    End Sub

    Public Overrides Function GetSectionBreak() As String
        Return "\pgnrestart \sect \cf0 " & vbCrLf
    End Function

    Public Overrides Sub CombineDocuments(ByVal DocumentRows() As FENSALIX_DocumentRow, ByVal OutputStream As System.IO.Stream)
        ' Reset the shared tables first so fonts and colours from an earlier combine on this
        ' instance do not reach the new output.
        m_RTFFontTable.ClearFonts()
        m_RTFColourTable.ClearColours()
        MyBase.CombineDocuments(DocumentRows, OutputStream)

    End Sub

    Public Overrides Sub CombineDocumentsFromDocumentText(ByVal DocumentText() As String, ByVal OutputStream As System.IO.Stream, ByVal CloseOutputStream As Boolean)
        m_RTFFontTable.ClearFonts()
        m_RTFColourTable.ClearColours()
        MyBase.CombineDocumentsFromDocumentText(DocumentText, OutputStream, CloseOutputStream)
    End Sub
    '''<summary>
    '''Rich text documents require modifications to the font and colour table so that they take their content from the
    '''document when close a document is opened.
    '''</summary>
    '''<param name="BodyText">The document as an RTF string</param>
    '''<returns>The main body text</returns>
    Protected Overrides Function GetCustomisedBodyText(ByVal BodyText As String) As String
        Dim strMainBody As String
        ' Only Nothing is rejected. An empty string goes through the extraction steps.
        If BodyText Is Nothing Then
            Throw New FENSALIXBusinessException("Document body text is empty")
        End If

        'Now get the main body contents
        'Gather up the line and character spacing, the document style etc by exctracting the font and colour tables and return

        BodyText = m_RTFFontTable.ExtractFontsFromRTFDocument(BodyText)

        BodyText = m_RTFColourTable.ProcessDocument(BodyText)


        'Extract the styles next as that function does not depend on the location of the tables recovering the source
        BodyText = CCCRTFStyleSheet.ExtractStylesFromRTFDocument(BodyText, GetDocumentParser)

        ' Remove the stylesheet only after its styles have been extracted.
        BodyText = CCCRTFStyleSheet.RemoveStyleSheet(BodyText)

        Dim intPos As Integer?
        ' Use the earlier of the font and colour table starts. If only one table was found, its
        ' start is used. If neither was found, Nothing is passed.
        If m_RTFFontTable.LastDocumentFontTableStartLocation >= 0 AndAlso m_RTFColourTable.LastDocumentColourTableStartLocation >= 0 Then
            'Find end position of these tabels
            intPos = Math.Min(m_RTFFontTable.LastDocumentFontTableStartLocation, m_RTFColourTable.LastDocumentColourTableStartLocation)
        ElseIf m_RTFFontTable.LastDocumentFontTableStartLocation < 0 AndAlso m_RTFColourTable.LastDocumentColourTableStartLocation >= 0 Then
            intPos = m_RTFColourTable.LastDocumentColourTableStartLocation
        ElseIf m_RTFFontTable.LastDocumentFontTableStartLocation >= 0 AndAlso m_RTFColourTable.LastDocumentColourTableStartLocation < 0 Then
            intPos = m_RTFFontTable.LastDocumentFontTableStartLocation
        Else
            'No values set for either of these tables therefore intPos is null
        End If

        strMainBody = FENSALIXDocumentLibrary.ExtractMainBodyText(BodyText, intPos)

        If Len(strMainBody) > 0 Then
            ' Only one leading space is dropped.
            If strMainBody.StartsWith(" ") Then strMainBody = strMainBody.Remove(0, 1)
        End If

        Return strMainBody
    End Function


#End Region

End Class
