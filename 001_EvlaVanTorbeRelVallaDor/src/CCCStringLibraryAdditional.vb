Imports System.Runtime.CompilerServices

''' <summary>
''' String helpers kept apart from CCCStringLibrary, callable as extensions of String.
''' </summary>
Public Module CCCStringLibraryAdditional

    ''' <summary>
    ''' Matches Text against a Visual Basic Like pattern (* ? # [list]), comparing characters
    ''' exactly, so callers lower-case both sides where case should not count.
    ''' </summary>
    <Extension()>
    Public Function IsLike(ByVal Text As String, ByVal Pattern As String) As Boolean
        Return Text Like Pattern
    End Function

    ''' <summary>
    ''' The text with every line indented, as CCCStringLibrary.IndentString does it.
    ''' </summary>
    <Extension()>
    Public Function IndentString(ByVal Value As String, ByVal NumberOfspacesToIndent As Integer) As String
        Return CCCStringLibrary.IndentString(Value, NumberOfspacesToIndent)
    End Function

End Module
