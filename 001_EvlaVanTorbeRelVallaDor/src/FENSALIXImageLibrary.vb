' Converts GDI+ images to and from byte arrays, finds an image's MIME type among the installed
' decoders, and recolours bitmaps pixel by pixel. ChangeImageColour calls DoColoursMatch when only
' one colour should be replaced.
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D

Public Class FENSALIXImageLibrary

    ''' <summary>
    ''' The bytes come from re-encoding the loaded image in its RawFormat into memory rather than
    ''' from reading the file directly; the file is released when the inner Using block ends.
    ''' </summary>
    Public Shared Function GetByteArrayFromImageFile(ByVal FileName As String) As Byte()
        FENSALIXCheck.CheckNotBlank(FileName, "FileName")

        Dim ReturnValue As Byte()
        ReturnValue = Nothing

        Using ST As New MemoryStream

            Using FullImage As Image = Image.FromFile(FileName)
                FullImage.Save(ST, FullImage.RawFormat)
            End Using

            ' Save leaves the stream position at the end; without rewinding, ReadBytes would
            ' return nothing.
            ST.Position = 0

            Using BinRead As New BinaryReader(ST)
                Dim blobLength As Integer = Convert.ToInt32(ST.Length)

                ReturnValue = BinRead.ReadBytes(blobLength)
            End Using
        End Using

        Return ReturnValue
    End Function
    Public Shared Function GetByteArrayFromImage(ByVal image As Image) As Byte()

        Dim ic As New ImageConverter

        ' ImageConverter yields the encoded bytes of the image.
        Return CType(ic.ConvertTo(image, GetType(Byte())), Byte())

    End Function
    ''' <summary>
    ''' A null array is rejected by the check; a decoding failure is caught and gives Nothing.
    ''' </summary>
    Public Shared Function GetImageFromByteArray(ByVal ImageByteArray As Byte()) As Image
        FENSALIXCheck.CheckNotNothing(ImageByteArray, "Image Byte Array")

        Dim ReturnValue As Image = Nothing

        Try
            'The stream must stay open for the lifetime of the image, so it is kept in the Tag
            Dim ms As New MemoryStream(ImageByteArray)
            ms.Position = 0
            ReturnValue = Image.FromStream(ms)
            ReturnValue.Tag = ms
        Catch ex As Exception

        End Try

        Return ReturnValue

    End Function
    ''' <summary>
    ''' Compares the image's RawFormat GUID with each installed decoder; a format with no matching
    ''' decoder, such as an in-memory bitmap, gives "image/unknown".
    ''' </summary>
    Public Shared Function GetImageMimeType(ByVal Image As Image) As String

        Dim Codecs As ImageCodecInfo()
        Codecs = ImageCodecInfo.GetImageDecoders()

        Dim codec As ImageCodecInfo
        For Each codec In Codecs
            If codec.FormatID = Image.RawFormat.Guid Then
                Return codec.MimeType
            End If
        Next codec

        Return "image/unknown"
    End Function
    Public Shared Function ChangeImageColour(ByVal OriginalImage As Bitmap, ByVal NewColour As Color) As Bitmap
        Return ChangeImageColour(OriginalImage, NewColour, True, Nothing)
    End Function
    Public Shared Function ChangeImageColour(ByVal OriginalImage As Bitmap, ByVal NewColour As Color, ByVal AllowTransparent As Boolean) As Bitmap
        Return ChangeImageColour(OriginalImage, NewColour, AllowTransparent, Nothing)
    End Function
    ''' <summary>
    ''' Builds a new bitmap of the same size. With ColourToReplace Nothing every pixel is
    ''' recoloured; otherwise only pixels that DoColoursMatch accepts are. The alpha of NewColour
    ''' itself is never used.
    ''' </summary>
    Public Shared Function ChangeImageColour(ByVal OriginalImage As Bitmap, ByVal NewColour As Color, ByVal AllowTransparent As Boolean, ByVal ColourToReplace As Nullable(Of Color)) As Bitmap

        Dim NewImage As New Bitmap(OriginalImage.Width, OriginalImage.Height)

        For iX As Integer = 0 To OriginalImage.Width - 1
            For iY As Integer = 0 To OriginalImage.Height - 1

                Dim Pixel As Color = OriginalImage.GetPixel(iX, iY)
                Dim newPixel As Color = Pixel

                If ColourToReplace.HasValue = False OrElse DoColoursMatch(Pixel, ColourToReplace.Value) Then
                    ' AllowTransparent keeps each pixel's alpha; otherwise alpha collapses to 0 or
                    ' 255, so alpha 128 becomes 255 and alpha 0 stays 0.
                    If AllowTransparent Then
                        newPixel = Color.FromArgb(Pixel.A, NewColour)
                    Else
                        If Pixel.A = 0 Then
                            newPixel = Color.FromArgb(0, NewColour)
                        Else
                            newPixel = Color.FromArgb(255, NewColour)
                        End If
                    End If
                End If

                NewImage.SetPixel(iX, iY, newPixel)

            Next
        Next

        Return NewImage

    End Function
    ''' <summary>
    ''' Colours match when their RGB values are equal, whatever their alpha, or when both are pure
    ''' red, pure green or pure blue at any intensity. For example, (200,0,0) matches (90,0,0) but
    ''' not (200,10,0).
    ''' </summary>
    Public Shared Function DoColoursMatch(ByVal Colour1 As Color, ByVal Colour2 As Color) As Boolean

        If Color.FromArgb(255, Colour1) = Color.FromArgb(255, Colour2) Then
            Return True
        ElseIf Colour1.R > 0 AndAlso Colour2.R > 0 _
            AndAlso Colour1.G = 0 AndAlso Colour2.G = 0 _
            AndAlso Colour1.B = 0 AndAlso Colour2.B = 0 Then
            Return True
        ElseIf Colour1.R = 0 AndAlso Colour2.R = 0 _
            AndAlso Colour1.G > 0 AndAlso Colour2.G > 0 _
            AndAlso Colour1.B = 0 AndAlso Colour2.B = 0 Then
            Return True
        ElseIf Colour1.R = 0 AndAlso Colour2.R = 0 _
            AndAlso Colour1.G = 0 AndAlso Colour2.G = 0 _
            AndAlso Colour1.B > 0 AndAlso Colour2.B > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

End Class
