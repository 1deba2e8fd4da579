' Decides from a file's extension whether it is an image this code accepts, and turns raw image
' bytes or a stream into a thumbnail returned as a byte array. The byte-array overload copies the
' data into a memory stream and passes it to the stream overload. The stream overload rewinds the
' stream and decodes it with GDI+. It then asks the image for a thumbnail, encodes that into a
' memory stream and copies the result out.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Drawing.Drawing2D

Public Class CCCAttachmentThumbnailGenerator

    Public Shared Function FilenameIndicatesFileIsCompatibleImage(ByVal Filename As String) As Boolean
        ' The extension is compared in lower case, so ".JPG" and ".jpg" both return True; a name
        ' with no extension gives an empty string and falls to False.
        Dim ext As String = Path.GetExtension(Filename).ToLower.Trim.Trim.ToLower
        Select Case ext
            Case ".jpg"
                Return True
            Case ".jpe"
                Return True
            Case ".jpeg"
                Return True
            Case ".gif"
                Return True
            Case ".png"
                Return True
            Case ".bmp"
                Return True
            Case Else
                Return False
        End Select
    End Function
    ''' <summary>
    ''' GetThumbnailImage requires an abort delegate; returning False means thumbnail generation is
    ''' never aborted.
    ''' </summary>
    Private Shared Function ThumbnailCallback() As Boolean
        Return False
    End Function

    Public Shared Function CreateThumbnailAsByteArray(ByVal ImageData() As Byte, ByVal ThumbnailSideLength As Integer) As Byte()
        Dim strm As New System.IO.MemoryStream
        strm.Write(ImageData, 0, ImageData.Length)
        Return CreateThumbnailAsByteArray(strm, ThumbnailSideLength)
    End Function
    Public Shared Function CreateThumbnailAsByteArray(ByVal ImageData As Stream, ByVal ThumbnailSideLength As Integer) As Byte()
        ' Rewinding is required because the byte-array overload leaves the stream positioned at
        ' its end after Write.
        ImageData.Position = 0
        CCCCheck.CheckCondition(ThumbnailSideLength >= 32, "The width must be at least 32")
        Dim arrReturn(-1) As Byte
        Dim myThumbnailCallback As System.Drawing.Image.GetThumbnailImageAbort = New System.Drawing.Image.GetThumbnailImageAbort(AddressOf ThumbnailCallback)
        Using imgRaw As Image = Image.FromStream(ImageData)
        ' The output is ThumbnailSideLength pixels square and is JPEG-encoded, whatever the source format.
        Using imgThumb As Image = imgRaw.GetThumbnailImage(ThumbnailSideLength, ThumbnailSideLength, myThumbnailCallback, System.IntPtr.Zero)
        Dim instream As Stream = New MemoryStream
        imgThumb.Save(instream, ImageFormat.Jpeg)
        instream.Position = 0
        ' ReDim takes the upper bound, so Length - 1 gives exactly Length elements (a 2048-byte
        ' JPEG gives indices 0 to 2047).
        ReDim arrReturn(CInt(instream.Length - 1))
        instream.Read(arrReturn, 0, CInt(instream.Length))
        End Using
        End Using

        Return arrReturn
    End Function

End Class
