''' <summary>
''' A thumbnail of a file (the support e-mail's screenshot or attachment): images are shown scaled
''' to fit, other files by their icon and name.
''' </summary>
Public Class FENSALIXFilePreview
    Inherits UserControl

    Private ReadOnly picPreview As New PictureBox With {.Dock = DockStyle.Fill, .SizeMode = PictureBoxSizeMode.Zoom}
    Private ReadOnly tipPreview As New ToolTip

    Public Sub New()
        Me.Controls.Add(picPreview)
    End Sub

    Public Sub PreviewFile(ByVal FileName As String)
        Clear()
        Dim imgPreview As Image
        Try
            ' Read through a copy so the file is not held open while shown.
            Using fs As New System.IO.FileStream(FileName, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
                Using img As Image = Image.FromStream(fs)
                    imgPreview = New Bitmap(img)
                End Using
            End Using
        Catch ex As ArgumentException
            ' Not an image: show the file's icon.
            imgPreview = Icon.ExtractAssociatedIcon(FileName).ToBitmap()
        End Try
        picPreview.Image = imgPreview
        tipPreview.SetToolTip(picPreview, System.IO.Path.GetFileName(FileName))
    End Sub

    Public Sub Clear()
        Dim imgOld As Image = picPreview.Image
        picPreview.Image = Nothing
        If imgOld IsNot Nothing Then imgOld.Dispose()
        tipPreview.SetToolTip(picPreview, Nothing)
    End Sub
End Class
