Imports System.Runtime.CompilerServices


Public Module StringBuilderExtensions

    ''' <summary>
    ''' Removes an inclusive range: on "abcdef", RemoveBetween(1, 3) leaves "aef"; a start after the
    ''' end does nothing.
    ''' </summary>
    <Extension()>
    Public Sub RemoveBetween(ctl As System.Text.StringBuilder, intStartIndex As Integer, intEndIndex As Integer)
        If intStartIndex > intEndIndex Then Exit Sub

        ctl.Remove(intStartIndex, intEndIndex - intStartIndex + 1)

    End Sub

    ''' <summary>
    ''' A plain character-by-character search that returns the first match at or after the clamped
    ''' start, or -1. With ignore case, both the search value and each compared character are
    ''' lowercased. An empty search value matches at the start index.
    ''' </summary>
    <Extension()>
    Public Function IndexOf(ctl As System.Text.StringBuilder, strValue As String, intStartIndex As Integer, blnIgnoreCase As Boolean) As Integer

        'Sets checks. Can now integrate with other code because the start index does not have to be valid
        If intStartIndex < 0 Then
            intStartIndex = 0
        End If
        If intStartIndex >= ctl.Length Then
            intStartIndex = ctl.Length - 1
        End If
        If ctl IsNot Nothing Then
            If Not blnIgnoreCase = False Then
                strValue = LCase(strValue)
            End If
            Dim intlen As Integer = Len(strValue)
            For x As Integer = intStartIndex To ctl.Length - intlen
                Dim NotFound As Boolean = False
                For y As Integer = 0 To intlen - 1
                    If Not blnIgnoreCase Then
                        If strValue(y) <> ctl(x + y) Then
                            NotFound = True
                        End If
                    Else
                        If strValue(y) <> LCase(ctl(x + y)) Then
                            NotFound = True
                        End If
                    End If
                Next
                If Not NotFound = True Then Return x
            Next
            Return -1
        Else
            Return -1
        End If
    End Function

    ''' <summary>
    ''' Clamps instead of throwing: a negative start becomes 0 and the length is cut to what
    ''' remains, so on "hello" SubString(3, 10) returns "lo". A start at or past the end leaves a
    ''' length of zero or less and returns an empty string.
    ''' </summary>
    <Extension()>
    Public Function SubString(ctl As System.Text.StringBuilder, intStartIndex As Integer, intLength As Integer) As String

        If intStartIndex < 0 Then intStartIndex = 0

        If intLength > ctl.Length - intStartIndex Then
            intLength = ctl.Length - intStartIndex
        End If

        If intLength > 0 Then
            Dim ca(intLength - 1) As Char
            ctl.CopyTo(intStartIndex, ca, 0, intLength)
            Dim sbReturn As New System.Text.StringBuilder
            sbReturn.Append(ca)
            Return sbReturn.ToString
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Both indexes are inclusive; reversed indexes give an empty string.
    ''' </summary>
    <Extension()>
    Public Function SubStringBetween(ctl As System.Text.StringBuilder, intStartIndex As Integer, intEndIndex As Integer) As String
        If intStartIndex <= intEndIndex Then
            Return SubString(ctl, intStartIndex, intEndIndex - intStartIndex + 1)
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Converts the inclusive end to a length; for example, 2 to 4 becomes length 3.
    ''' </summary>
    <Extension()>
    Public Sub ModifyTextBetween(ctl As System.Text.StringBuilder, intStartIndex As Integer, intEndIndex As Integer, strNewText As String)
        ModifyTextInRange(ctl, intStartIndex, intEndIndex - intStartIndex + 1, strNewText)
    End Sub

    ''' <summary>
    ''' Removes intLength characters and inserts the new text at the same index, so the replacement
    ''' may be shorter or longer. Unlike SubString it does not clamp, and StringBuilder.Remove
    ''' throws for a range outside the text.
    ''' </summary>
    <Extension()>
    Public Sub ModifyTextInRange(ctl As System.Text.StringBuilder, intStartIndex As Integer, intLength As Integer, strNewText As String)

        ctl.Remove(intStartIndex, intLength)
        ctl.Insert(intStartIndex, strNewText)
    End Sub

End Module
