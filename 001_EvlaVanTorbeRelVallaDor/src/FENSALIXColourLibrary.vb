' Maps System.Drawing colours to readable names and converts between integer ARGB values, HTML hex
' codes and clamped RGB components. GetKnownColours builds a shared lookup keyed by ARGB once and
' then reuses it. GetHSLColours and GetColourName both read from that lookup, so whichever is
' called first pays the cost of enumerating KnownColor. GetColourDescription falls back to
' Color.Name when the lookup has no entry for the exact ARGB value.
Imports System.Drawing

Public Class FENSALIXColourLibrary
    ''' <summary>
    ''' Cache keyed by ToArgb, filled on demand; it stays Nothing until GetKnownColours first runs.
    ''' </summary>
    Private Shared m_KnownColours As Dictionary(Of Integer, Color)

    Public Shared Function GetKnownColours() As Dictionary(Of Integer, Color)
        If m_KnownColours Is Nothing Then
            Dim colours As Array = [Enum].GetValues(GetType(KnownColor))
            Dim query As New Dictionary(Of Integer, Color)(colours.Length)
            For Each c As KnownColor In colours
                Try
                    Dim col As Color = Color.FromKnownColor(c)
                    ' System colours are skipped because their values follow the desktop settings
                    ' rather than a fixed ARGB.
                    If col.IsNamedColor AndAlso Not col.IsSystemColor Then
                        ' Name clashes exist - ie. two or more colors may have the same name (but different argb)
                        If Not query.ContainsKey(col.ToArgb) Then
                            ' The first enumerated colour with a given ARGB keeps the key, and
                            ' later aliases with the same value are dropped.
                            query.Add(col.ToArgb, col)
                        End If
                    End If
                Catch ex As Exception
                    ' Not all colours can be derived
                End Try
            Next c

            m_KnownColours = query
        End If

        Return m_KnownColours
    End Function

    Private Shared m_ColoursHSL As List(Of Tuple(Of CCCHSLColour, Color, String))

    Public Shared Function GetHSLColours() As List(Of Tuple(Of CCCHSLColour, Color, String))
        If m_ColoursHSL Is Nothing Then
            Dim lst As New List(Of Tuple(Of CCCHSLColour, Color, String))

            Dim dictKnownColours As Dictionary(Of Integer, Color) = GetKnownColours()
            For Each col As Color In dictKnownColours.Values
                ' Each tuple pairs the HSL form with the source colour and the same text that
                ' GetColourDescription returns for it.
                Dim colHSL As CCCHSLColour = CCCHSLColour.RGB_to_HSL(col)
                lst.Add(New Tuple(Of CCCHSLColour, Color, String)(colHSL, col, GetColourDescription(col)))
            Next col

            m_ColoursHSL = lst
        End If

        Return m_ColoursHSL
    End Function

    Public Shared Function GetColourDescription(ByVal RGBColourValue As Integer) As String
        Return GetColourDescription(Color.FromArgb(RGBColourValue))
    End Function

    Public Shared Function GetColourDescription(ByVal col As Color) As String
        Dim Return_strDescription As String

        Dim strColourName As String = GetColourName(col)
        If Len(strColourName) > 0 Then
            Return_strDescription = strColourName
        Else
            ' No known colour name.  Use default .NET handling
            Return_strDescription = col.Name
        End If

        Return Return_strDescription
    End Function

    Public Shared Function GetColourName(ByVal RGBColourValue As Integer) As String
        Return GetColourName(Color.FromArgb(RGBColourValue))
    End Function

    Public Shared Function GetColourName(ByVal col As Color) As String
        Dim Return_strColourName As String

        Dim col2 As Color
        ' A miss leaves col2 at its default value, which equals Color.Empty, so an unknown value
        ' yields an empty name.
        GetKnownColours.TryGetValue(col.ToArgb, col2)
        If col2 = Color.Empty Then
            Return_strColourName = ""
        Else
            ' Use the friendly name 
            'converts UpperLowerUpperLower to "Upper Lower Upper Lower".
            Return_strColourName = FENSALIXStringLibrary.ChangeNameToFriendlyName(col2.Name)
        End If

        Return Return_strColourName
    End Function

    ''' <summary>
    ''' Each component is clamped to 0-255 before use, so FromArgb(300, -5, 128) gives (255, 0, 128)
    ''' instead of throwing.
    ''' </summary>
    Public Shared Function FromArgb(ByVal Red As Integer, ByVal Green As Integer, ByVal Blue As Integer) As Color
        If Red < 0 Then Red = 0
        If Green < 0 Then Green = 0
        If Blue < 0 Then Blue = 0
        If Red > 255 Then Red = 255
        If Green > 255 Then Green = 255
        If Blue > 255 Then Blue = 255

        Return Color.FromArgb(Red, Green, Blue)
    End Function

    Public Shared Function FromHtml(ByVal HtmlColourCode As String) As Color
        HtmlColourCode = HtmlColourCode.Replace("#", "")
        ' A six-digit code carries no alpha byte, so "#FF0000" parses to 0x00FF0000 with alpha 0
        ' and is then forced to alpha 255.
        Return EnsureColourHasNoTransparency(Color.FromArgb(Integer.Parse(HtmlColourCode, Globalization.NumberStyles.HexNumber)))
    End Function

    ''' <summary>
    ''' Differences must be strictly below Threshold on all four channels, alpha included, so with
    ''' the default of 3 a gap of 2 matches and a gap of 3 does not.
    ''' </summary>
    Public Shared Function AreColoursSimilar(ByVal Colour1 As Color, ByVal Colour2 As Color, Optional ByVal Threshold As Integer = 3) As Boolean
        If Colour1.ToArgb = Colour2.ToArgb Then
            Return True
        ElseIf Math.Abs(CInt(Colour1.R) - CInt(Colour2.R)) < Threshold AndAlso Math.Abs(CInt(Colour1.G) - CInt(Colour2.G)) < Threshold AndAlso Math.Abs(CInt(Colour1.B) - CInt(Colour2.B)) < Threshold AndAlso Math.Abs(CInt(Colour1.A) - CInt(Colour2.A)) < Threshold Then
            Return True
        End If

        Return False
    End Function

    Public Shared Function EnsureColourHasNoTransparency(ByVal Colour As Color) As Color
        Return Color.FromArgb(255, Colour)
    End Function

    Public Shared Function ToHTML(ByVal colorName As String) As String
        Dim c As System.Drawing.Color = System.Drawing.Color.FromName(colorName)
        ' Alpha is dropped, and each channel is written as two uppercase hex digits, so "Red"
        ' becomes #FF0000.
        Return $"#{c.R:X2}{c.G:X2}{c.B:X2}"
    End Function

End Class
