Imports System.IO
Imports System.Text
Imports System.Xml

Public Class FENSALIXFileEncodingLibrary

    Public Shared Sub CheckFileExists(ByVal Filename As String)
        ' A blank or whitespace-only name fails the check as well as a missing file.
        FENSALIXCheck.CheckCondition(Filename.Trim.Length > 0 AndAlso IO.File.Exists(Filename), "The file '{0}' could not be found", Filename)
    End Sub

    ''' <summary>
    ''' Gets the encoding of the specified file.
    ''' Tries to read the first 4 bytes as a Byte Order mark to identify the encoding
    ''' (UTF-8, UTF-32, UTF-16 little or big endian, or UTF-7: 2B 2F 76 and one of 38, 39, 2B, 2F).
    ''' If this fails, returns Windows-1257 encoding (or ASCII if that is not available).
    ''' </summary>
    ''' <param name="strFilename">Path and filename to check</param>
    ''' <returns>An Encoding Object.</returns>
    ''' <remarks></remarks>
    Public Shared Function GetFileEncoding(ByVal strFilename As String) As Encoding
        Return GetFileEncoding(strFilename, False)
    End Function

    ''' <summary>
    ''' Gets the encoding of the specified file.
    ''' a.	For XML files: Tries to read the file as XML and get the encoding direct from the header (if this is requested)
    ''' b.	Otherwise: tries to read the first 4 bytes as a Byte Order mark to identify the encoding
    ''' 	(UTF-8, UTF-32, UTF-16 little or big endian, or UTF-7: 2B 2F 76 and one of 38, 39, 2B, 2F).
    ''' 	If this fails, returns Windows-1257 encoding (or ASCII if that is not available).
    ''' </summary>
    ''' <param name="strFilename">Path and filename to check</param>
    ''' <param name="blnReadXMLEncodingIfPresent">
    ''' Pass True to read XML encoding, if requested, for files starting with a &lt;xml tag
    ''' Pass False for standard behaviour 
    ''' </param>
    ''' <returns>An Encoding Object.</returns>
    ''' <remarks>
    ''' The behaviour of this function when reading XML encoding conflicts with the standard behaviour of Visual Basic and NotePad. If
    ''' the XML Encoding conflicts with the file encoding, these tools use the file encoding as the default Encoding.
    ''' </remarks>
    Public Shared Function GetFileEncoding(ByVal strFilename As String, ByVal blnReadXMLEncodingIfPresent As Boolean) As Encoding

        CheckFileExists(strFilename)

        Dim ioStream As FileStream = Nothing
        Dim acByteOrderMark() As Byte

        Try
            ioStream = New FileStream(strFilename, FileMode.Open, FileAccess.Read, FileShare.Read)

            ' Optionally attempt to read XML encoding from the file contents
            If blnReadXMLEncodingIfPresent Then
                ' Reading the XML moves the stream position, which is reset below before the
                ' byte-order read.
                Dim encEncoding = FindDocumentEncoding(ioStream)
                If encEncoding IsNot Nothing Then Return encEncoding
            End If

            ' Read the first 4 bytes of the file into ByteOrderMark
            ReDim acByteOrderMark(3)
            ' A non-seekable stream, or a file shorter than 4 bytes, leaves the unread bytes zero.
            If ioStream.CanSeek = True Then
                ioStream.Position = 0
                ioStream.Read(acByteOrderMark, 0, acByteOrderMark.Length)
            End If

            ioStream.Close()
            ioStream = Nothing

            ' The UTF-8 byte order mark is EF BB BF

            If acByteOrderMark(0) = 239 AndAlso acByteOrderMark(1) = 187 AndAlso acByteOrderMark(2) = 191 Then
                Return Encoding.UTF8
            ElseIf acByteOrderMark(0) = 255 AndAlso acByteOrderMark(1) = 254 AndAlso acByteOrderMark(2) = 0 AndAlso acByteOrderMark(3) = 0 Then
                Return System.Text.Encoding.UTF32
            ElseIf acByteOrderMark(0) = 255 AndAlso acByteOrderMark(1) = 254 Then
                Return System.Text.Encoding.Unicode
            ElseIf acByteOrderMark(0) = 254 AndAlso acByteOrderMark(1) = 255 Then
                Return System.Text.Encoding.BigEndianUnicode
            ElseIf acByteOrderMark(0) = &H2B AndAlso acByteOrderMark(1) = &H2F AndAlso acByteOrderMark(2) = &H76 _
            AndAlso (acByteOrderMark(3) = &H38 OrElse acByteOrderMark(3) = &H39 OrElse _
                     acByteOrderMark(3) = &H2B OrElse acByteOrderMark(3) = &H2F) Then
                Return Encoding.UTF7
            Else
                ' This is reached whenever no mark is found, including UTF-8 files without a mark.
                Try
                    ' Default to Windows-1257
                    Return Encoding.GetEncoding("Windows-1257")
                Catch ex As Exception
                    ' Fall back to ASCII if Windows-1257 is not available
                    Return Encoding.ASCII
                End Try
            End If

        Catch ex As Exception
            ' Open and read failures are rethrown with the original as the inner exception. The
            ' existence check above runs outside this handler.
            Throw New FENSALIXTechnicalException(ex.Message, ex)
        Finally
            If ioStream IsNot Nothing Then ioStream.Close()
        End Try

    End Function

    ''' <summary>
    ''' Attempts to find the encoding specified within the document. If this is not possible, returns nothing.
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared Function FindDocumentEncoding(stmDocument As FileStream) As Encoding
        If stmDocument.CanSeek Then
            stmDocument.Position = 0

            ' The StreamReader is not disposed, because that would close the FileStream still
            ' needed for the byte-order read. The whole file is read into memory.
            Return GetDocumentEncoding(New IO.StreamReader(stmDocument).ReadToEnd(), Nothing)
        End If

        Return Nothing
    End Function

    Public Shared Function GetDocumentEncoding(ByVal DocumentText As String) As Encoding

        Return GetDocumentEncoding(DocumentText, FENSALIXStringLibrary.GetDefaultASCIITextEncoding)

    End Function

    ''' <summary>
    ''' Attempts to find the encoding specified within the document. If this is not possible, returns DefaultEncodingToReturn
    ''' </summary>
    ''' <param name="DocumentText"></param>
    ''' <param name="DefaultEncodingToReturn"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function GetDocumentEncoding(ByVal DocumentText As String, DefaultEncodingToReturn As Encoding) As Encoding

        Dim encOutput = DefaultEncodingToReturn

        ' RTF text skips XML parsing and returns the default.
        If Not DocumentText.StartsWith("{\rtf1", StringComparison.OrdinalIgnoreCase) Then
            Try
                ' Try to retrieve the encoding from the XML declaration in the document itself.
                ' If the document cannot be loaded as XML, the default encoding is returned.

                Dim xmlDocument As New Xml.XmlDocument
                xmlDocument.LoadXml(DocumentText)

                ' A declaration without an encoding attribute, or with an unknown name, makes
                ' GetEncoding throw. The catch then returns the default.
                If xmlDocument.FirstChild.GetType Is GetType(XmlDeclaration) Then encOutput = Encoding.GetEncoding(CType(xmlDocument.FirstChild, XmlDeclaration).Encoding)

            Catch ex As Exception
                encOutput = DefaultEncodingToReturn
            End Try
        End If

        Return encOutput

    End Function

    ''' <summary>
    ''' Gets the contents of the specified file. Ensures any file that exists is read correctly, whatever the format.
    ''' </summary>
    ''' <param name="strFilename">Path and filename to check</param>
    ''' <returns>The contents of the file, as text.</returns>
    ''' <remarks>
    ''' .Net does not detect that a file is in UTF-8 unless a marker exists at the start, so the code
    ''' has to determine the encoding and read the file as text explicitly.
    ''' </remarks>
    Public Shared Function ReadAllText(ByVal strFilename As String) As String
        Return ReadAllText(strFilename, False)
    End Function

    ''' <summary>
    ''' Gets the contents of the specified file. Ensures any file that exists is read correctly, whatever the format.
    ''' </summary>
    ''' <param name="strFilename">Path and filename to check</param>
    ''' <param name="blnReadXMLEncodingIfPresent">
    ''' Pass True to read XML encoding, if requested, for files starting with a &lt;xml tag
    ''' Pass False for standard behaviour 
    ''' </param>
    ''' <returns>The contents of the file, as text.</returns>
    ''' <remarks>
    ''' .Net does not detect that a file is in UTF-8 unless a marker exists at the start, Unix-style files
    ''' do not have such a marker. This means that every file without a marker needs to be checked to
    ''' determine its encoding, and the file read as text explicitly.
    ''' </remarks>
    Public Shared Function ReadAllText(ByVal strFilename As String, ByVal blnReadXMLEncodingIfPresent As Boolean) As String

        CheckFileExists(strFilename) : Dim encEncoding As Encoding = GetFileEncoding(strFilename, blnReadXMLEncodingIfPresent)
        ' The file is opened again here and read with the detected encoding.
        Return IO.File.ReadAllText(strFilename, encEncoding)

    End Function

End Class
