' Parses plain text by treating CRLF as the only line, page and section break. The whole document
' counts as repeatable text, and images are replaced by a fixed notice.
Imports System.IO
Public Class FENSALIXDocumentPlainTextParser
    Inherits FENSALIXDocumentParser


    Public Overrides Function FormatImage(ByVal ImageData() As Byte, ByVal Width As Integer, ByVal Height As Integer) As String
        Return ("(Cannot display image data in a plain text file)")
    End Function

    Public Overrides Function GetNewLineSeparator() As String()
        Return ({vbCrLf})
    End Function

    Public Overrides Function GetPageSeparator() As String
        Return (vbCrLf)
    End Function

    ''' <summary>
    ''' An empty or Nothing document gives Nothing; otherwise the location spans index 0 to the last
    ''' character.
    ''' </summary>
    Public Overrides Function GetRepeatableTextFromDoc(ByVal DocText As String) As FENSALIXStringLocation
        If Len(DocText) > 0 Then
            Return (New FENSALIXStringLocation(DocText, 0, DocText.Length - 1))
        Else
            Return (Nothing)
        End If
    End Function


    Public Overrides Function GetSectionSeparator() As String
        Return (vbCrLf)
    End Function

    ''' <summary>
    ''' Removes only one leading CRLF; a lone LF or any further breaks remain.
    ''' </summary>
    Public Overrides Function RemoveInitialNewLine(ByVal str As String) As String
        If str.StartsWith(vbCrLf) Then
            Return (str.Substring(Len(vbCrLf)))
        Else
            Return (str)
        End If
    End Function

End Class
