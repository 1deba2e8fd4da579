' Supplies bitmaps for the deployment screens. Four fixed status icons come straight from the
' project resources. Named images are fetched from the shared resources library, recoloured,
' scaled and then cached. A shared dictionary holds the processed images, keyed by name, size and
' colour settings. One lock guards it, so concurrent callers neither race on the dictionary nor
' build the same entry twice. ClearImages empties this cache and the shared library's own.
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.BrivaBex

Public Class DeploymentResourcesLibrary

    ' cache images for speed
    Protected Shared m_ResourceImages As New Dictionary(Of String, Bitmap)
    ''' <summary>
    ''' Guards every read and write of m_ResourceImages; ClearImages and GetImage both take it.
    ''' </summary>
    Protected Shared m_Lock As New Object

    Public Shared Sub ClearImages()
        SyncLock m_Lock
            m_ResourceImages.Clear()
        End SyncLock
        ' The underlying library's cache is emptied as well, so the next GetImage call rebuilds
        ' from its fresh images rather than old ones.
        BrivaBexResourcesLibrary.ClearImages()
    End Sub

    Public Shared ReadOnly Property Success As Bitmap
        Get
            Return My.Resources.Complete
        End Get
    End Property

    Public Shared ReadOnly Property [Error] As Bitmap
        Get
            Return My.Resources._Error
        End Get
    End Property

    Public Shared ReadOnly Property Warning As Bitmap
        Get
            Return My.Resources.Warning
        End Get
    End Property

    Public Shared ReadOnly Property Info As Bitmap
        Get
            Return My.Resources.infosmall
        End Get
    End Property


    Protected Shared Function GetImageSmall(ByVal OriginalImageName As String, ByVal UseStandardImageColour As Boolean, _
                    ByVal ControlColourToReplace As System.Nullable(Of Color)) As Bitmap

        ' Fixes the size at 16x16, which then also becomes part of the cache key.
        Return GetImage(OriginalImageName, UseStandardImageColour, New Size(16, 16), ControlColourToReplace)

    End Function


    Protected Shared Function GetImage(ByVal OriginalImageName As String, ByVal UseStandardImageColour As Boolean, _
                    ByVal ImageSize As System.Nullable(Of Size), ByVal ControlColourToReplace As System.Nullable(Of Color)) As Bitmap
        SyncLock m_Lock
            Dim img As Bitmap = Nothing
            Dim ImageSizeAppendedName As String
            If ImageSize.HasValue Then
                ' For example "Save" at 16x16 gives "Save{Width=16, Height=16}"; with standard
                ' colour and no replace colour the full key is "Save{Width=16, Height=16}|True|",
                ' since an empty Nullable prints as nothing.
                ImageSizeAppendedName = OriginalImageName & ImageSize.ToString
            Else
                ImageSizeAppendedName = OriginalImageName
            End If
            ' The colour arguments are appended to the key, so each colour setting is cached apart
            ' until ClearImages runs.
            ImageSizeAppendedName &= "|" & UseStandardImageColour.ToString & "|" & ControlColourToReplace.ToString
            m_ResourceImages.TryGetValue(ImageSizeAppendedName, img)
            If img Is Nothing Then
                ' Fetched with Nothing as the colour argument; any recolouring is done by the two
                ' branches below.
                img = TryCast(BrivaBexResourcesLibrary.GetImage(OriginalImageName, True, ImageSize, Nothing), Bitmap)
                ' A lookup that returns Nothing is not cached, so it is tried again on the next
                ' call.
                If img IsNot Nothing Then
                    ' With standard colour, the library's control colour goes first and
                    ' ControlColourToReplace last. Otherwise the two swap places. Nothing changes
                    ' when the colour that would go first has no value.
                    If UseStandardImageColour Then
                        If BrivaBexResourcesLibrary.ControlColour.HasValue Then img = CCCImageLibrary.ChangeImageColour(img, BrivaBexResourcesLibrary.ControlColour.Value, True, ControlColourToReplace)
                    End If

                    If Not UseStandardImageColour AndAlso ControlColourToReplace.HasValue Then
                        img = CCCImageLibrary.ChangeImageColour(img, ControlColourToReplace.Value, True, BrivaBexResourcesLibrary.ControlColour)
                    End If

                    ' Scaling comes after recolouring and before caching, so the dictionary holds
                    ' the final image.
                    img = BrivaBexStandardAppearanceLibrary.GetScaledImage(img, ImageSize)
                    m_ResourceImages.Item(ImageSizeAppendedName) = img
                End If
            End If
            Return img
        End SyncLock
    End Function

End Class
