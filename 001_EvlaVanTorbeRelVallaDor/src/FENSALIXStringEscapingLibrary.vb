''' <summary>
''' Escapes strings for single-quoted JavaScript literals, and packs a list of strings into one
''' comma-separated string that uses backslash escaping. ConcatenateString escapes each item and
''' joins the results with commas. SplitString reverses this by splitting on the shared
''' NonEscapedCommaRegex and unescaping each piece. RemoveEscapingCharactersFromString runs
''' SplitString and then joins the pieces with plain commas.
''' </summary>
Public Class FENSALIXStringEscapingLibrary

    ''' <summary>
    ''' Escapes a string message so that it can be used in javascript (inside a single quote)
    ''' </summary>
    Public Shared Function EscapeForJavascriptMessage(ByVal Message As String) As String
        If Len(Message) = 0 Then
            Return ""
        Else
            ' Backslashes are doubled first so that the backslashes added for quotes and line
            ' breaks are not doubled again. U+2028 and U+2029 end lines inside JavaScript strings.
            Message = Message.Replace("\", "\\").Replace("'", "\'").Replace(vbCr, "\r").Replace(vbLf, "\n").Replace(ChrW(&H2028), "\u2028").Replace(ChrW(&H2029), "\u2029")
            Return Message

        End If
    End Function

    Private Shared Function EscapeString(s As String) As String
        If Len(s) = 0 Then
            Return ""
        Else
            ' Doubling backslashes before escaping commas keeps the added backslashes single: for
            ' example, a,b\c becomes a\,b\\c.
            s = s.Replace("\", "\\")
            Return s.Replace(",", "\,")
        End If
    End Function

    Private Shared Function UnescapeString(s As String) As String
        If Len(s) = 0 Then
            Return ""
        Else
            s = s.Replace("\\", "\")
            Return s.Replace("\,", ",")
        End If
    End Function

    Public Shared Function ConcatenateString(ParamArray s() As String) As String
        If s Is Nothing OrElse s.Length = 0 Then
            Return ""
        Else
            Dim sb = New System.Text.StringBuilder()

            Dim FirstTime As Boolean = True
            ' A Nothing item escapes to an empty string, so ("a,b", Nothing) yields a\,b followed
            ' by a trailing comma.
            For Each item In s
                If Not FirstTime Then
                    sb.Append(",")
                End If
                sb.Append(EscapeString(item))
                FirstTime = False
            Next

            Return sb.ToString()

        End If
    End Function

    Public Shared Function SplitString(s As String) As String()
        If Len(s) = 0 Then
            ' Empty input gives an array with one empty element, never an empty array.
            Return {""}
        End If
        Dim array = FENSALIXGeneralRegExLibrary.NonEscapedCommaRegex.Split(s)
        If array Is Nothing OrElse array.Length = 0 Then
            Return {""}
        Else
            Dim result As List(Of String) = New List(Of String)

            For Each item In array
                result.Add(UnescapeString(item))
            Next

            Return result.ToArray()

        End If
    End Function

    Public Shared Function RemoveEscapingCharactersFromString(s As String) As String
        Dim array = SplitString(s)
        Return String.Join(",", array)
    End Function

End Class
