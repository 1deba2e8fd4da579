Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Maps file extensions to shared icons. The map holds trimmed lowercase extensions without the
''' dot, and is built once on the first lookup that has an extension.
''' </summary>
Public Class CCCFileIconLibrary

    '--------------------------------------------------------------------------------------------------------------
    ' CCCFileIconLibrary.vb
    ' 
    ' A library used to find the correct icon for a given file. As icons for various file types are added, 
    ' only this class and the resource library need updating to allow the icon to be picked up.
    '--------------------------------------------------------------------------------------------------------------


    'dictionary of all file types that have their own icons
    Private Shared m_clnFileTypes As System.Collections.Generic.Dictionary(Of String, CCCFileIcon) = Nothing

    '--------------------------------------------------------------------------------------------------------------
    ' EnsureIconsAreSetUp
    '
    ' Ensure that the collection of known file types is set up
    '--------------------------------------------------------------------------------------------------------------
    Private Shared Sub EnsureIconsAreSetUp()

        ' Built only while Nothing, so the table is filled once per process.
        If m_clnFileTypes Is Nothing Then
            m_clnFileTypes = New System.Collections.Generic.Dictionary(Of String, CCCFileIcon)

            AddFileTypes("Text Files", My.Resources.TextFileIcon, "txt")

            AddFileTypes("Portable Document Format Files", My.Resources.PDFFileIcon, "pdf")

            ' Every extension in one call maps to the same CCCFileIcon instance, e.g. "jpg" and
            ' "png" share one object.
            AddFileTypes("Image Files", My.Resources.ImageFileIcon,
                                        "jpg", "jpeg", "gif", "png", "bmp"
                                        )

            AddFileTypes("Compressed ZIP Files", My.Resources.ZIPFileIcon, "zip")

            AddFileTypes("Word/RTF Documents", My.Resources.WordFileIcon,
                                                "doc", "docx", "rtf"
                                                )

            AddFileTypes("Excel Documents", My.Resources.ExcelFileIcon,
                                             "xls", "xlsx"
                                             )
            AddFileTypes("CSV Documents", My.Resources.CSVFileIcon, "csv")
            AddFileTypes("HTML Documents", My.Resources.HTMLFileIcon, "html", "htm")
        End If

    End Sub

    '--------------------------------------------------------------------------------------------------------------
    ' AddFileTypes
    '
    ' Add an icon for the specified file types
    '--------------------------------------------------------------------------------------------------------------
    Private Shared Sub AddFileTypes(ByVal strDescription As String, ByVal vIcon As System.Drawing.Icon, ByVal ParamArray aFileTypes() As String)
        Dim objFileIcon As CCCFileIcon
        Dim strFileType As String

        objFileIcon = New CCCFileIcon(strDescription, vIcon)

        For Each strFileType In aFileTypes
            ' Normalised the same way as FindFileIcon normalises its lookups, so "JPG " and "jpg"
            ' are one key.
            strFileType = Trim(LCase(strFileType))

            ' An extension listed in two groups fails here instead of silently replacing the first
            ' icon.
            CCCCheck.CheckCondition(Not m_clnFileTypes.ContainsKey(strFileType), "The file type '{0}' already exists", strFileType)

            m_clnFileTypes.Add(strFileType, objFileIcon)
        Next

    End Sub

    '--------------------------------------------------------------------------------------------------------------
    ' FindFileIcon
    '
    ' Return the icon corresponding to the given file name.
    '--------------------------------------------------------------------------------------------------------------
    Public Shared Function FindFileIcon(ByVal strFilePath As String) As CCCFileIcon
        ' Any failure, such as invalid path characters, returns Nothing, the same as an unknown
        ' type. Callers must handle Nothing.
        Try
            Dim strExtn As String

            strExtn = Trim(System.IO.Path.GetExtension(strFilePath))

            If Len(strExtn) > 0 Then

                ' GetExtension keeps the dot: "Report.PDF" gives ".PDF", reduced here to "pdf".
                ' Only the last extension counts: "a.tar.zip" gives "zip".
                strExtn = Trim(LCase(strExtn.Remove(0, 1)))

                ' Rejects an extension that is just a dot once trimmed.
                If Len(strExtn) > 0 Then

                    EnsureIconsAreSetUp()

                    If m_clnFileTypes.ContainsKey(strExtn) Then
                        Return m_clnFileTypes(strExtn)
                    Else
                        Return Nothing
                    End If

                Else
                    Return Nothing
                End If

            Else
                Return Nothing
            End If

        Catch ex As Exception
            Return Nothing
        End Try

    End Function

End Class
