''' <summary>
''' Combines plain-text documents with empty header and footer text, separating sections by two CRLF
''' pairs so a blank line falls between them.
''' </summary>
Public Class FENSALIXDocumentPlainTextCombiner
    Inherits FENSALIXBaseDocumentCombiner

    Public Overrides Function GetDocumentType() As TextFormat
        Return (TextFormat.PlainTextFile)
    End Function

    Public Overrides Function GetFooter() As String
        Return ("")
    End Function

    Public Overrides Function GetHeader() As String
        Return ("")
    End Function


    Public Overrides Function GetSectionBreak() As String
        Return (vbCrLf + vbCrLf)
    End Function

End Class
