''' <summary>
''' A colour as hue (0 to 360), saturation and lightness (each 0 to 1), with its alpha, and the
''' colour arithmetic done in that form.
''' </summary>
Public Class CCCHSLColour

    Public Property H As Double
    Public Property S As Double
    Public Property L As Double
    Public Property A As Integer = 255

    Public Sub New()
    End Sub

    Public Sub New(ByVal H As Double, ByVal S As Double, ByVal L As Double)
        Me.H = H
        Me.S = S
        Me.L = L
    End Sub

    Public Shared Function RGB_to_HSL(ByVal Colour As Color) As CCCHSLColour
        Dim r As Double = Colour.R / 255.0
        Dim g As Double = Colour.G / 255.0
        Dim b As Double = Colour.B / 255.0
        Dim Max As Double = Math.Max(r, Math.Max(g, b))
        Dim Min As Double = Math.Min(r, Math.Min(g, b))
        Dim Result As New CCCHSLColour With {.A = Colour.A, .L = (Max + Min) / 2}
        Dim Delta As Double = Max - Min
        If Delta > 0 Then
            Result.S = If(Result.L <= 0.5, Delta / (Max + Min), Delta / (2 - Max - Min))
            Dim Hue As Double
            If Max = r Then
                Hue = (g - b) / Delta + If(g < b, 6, 0)
            ElseIf Max = g Then
                Hue = (b - r) / Delta + 2
            Else
                Hue = (r - g) / Delta + 4
            End If
            Result.H = Hue * 60
        End If
        Return Result
    End Function

    Public Shared Function HSL_to_RGB(ByVal Colour As CCCHSLColour) As Color
        Dim s As Double = Clamp(Colour.S)
        Dim l As Double = Clamp(Colour.L)
        Dim r, g, b As Double
        If s = 0 Then
            r = l : g = l : b = l
        Else
            Dim q As Double = If(l < 0.5, l * (1 + s), l + s - l * s)
            Dim p As Double = 2 * l - q
            Dim h As Double = (Colour.H Mod 360) / 360
            If h < 0 Then h += 1
            r = HueToRGB(p, q, h + 1 / 3)
            g = HueToRGB(p, q, h)
            b = HueToRGB(p, q, h - 1 / 3)
        End If
        Return Color.FromArgb(Colour.A, ToByte(r), ToByte(g), ToByte(b))
    End Function

    Private Shared Function HueToRGB(ByVal p As Double, ByVal q As Double, ByVal t As Double) As Double
        If t < 0 Then t += 1
        If t > 1 Then t -= 1
        If t < 1 / 6 Then Return p + (q - p) * 6 * t
        If t < 1 / 2 Then Return q
        If t < 2 / 3 Then Return p + (q - p) * (2 / 3 - t) * 6
        Return p
    End Function

    Private Shared Function Clamp(ByVal Value As Double) As Double
        Return Math.Max(0, Math.Min(1, Value))
    End Function

    Private Shared Function ToByte(ByVal Value As Double) As Integer
        Return CInt(Math.Round(Clamp(Value) * 255))
    End Function

    ''' <summary>Multiplies the lightness by Factor (at most full lightness).</summary>
    Public Shared Function ModifyBrightness(ByVal Colour As Color, ByVal Factor As Double) As Color
        Dim hsl As CCCHSLColour = RGB_to_HSL(Colour)
        hsl.L = Clamp(hsl.L * Factor)
        Return HSL_to_RGB(hsl)
    End Function

    ''' <summary>Multiplies the saturation by Factor (at most full saturation).</summary>
    Public Shared Function ModifySaturation(ByVal Colour As Color, ByVal Factor As Double) As Color
        Dim hsl As CCCHSLColour = RGB_to_HSL(Colour)
        hsl.S = Clamp(hsl.S * Factor)
        Return HSL_to_RGB(hsl)
    End Function

    ''' <summary>
    ''' Mixes two colours, Colour1 weighted Ratio to Colour2's 1: a Ratio of 1 gives the halfway
    ''' colour, 2 gives two parts Colour1 to one part Colour2.
    ''' </summary>
    Public Shared Function BlendColours(ByVal Colour1 As Color, ByVal Colour2 As Color, ByVal Ratio As Double) As Color
        Dim w1 As Double = Ratio / (Ratio + 1)
        Dim w2 As Double = 1 - w1
        Return Color.FromArgb(CInt(Math.Round(Colour1.A * w1 + Colour2.A * w2)),
                              CInt(Math.Round(Colour1.R * w1 + Colour2.R * w2)),
                              CInt(Math.Round(Colour1.G * w1 + Colour2.G * w2)),
                              CInt(Math.Round(Colour1.B * w1 + Colour2.B * w2)))
    End Function

End Class
