''' <summary>
''' Plain-text descriptions of a time span, as grids show durations.
''' </summary>
Public Class FENSALIXTimeSpanLibrary

    ''' <summary>
    ''' A span under a minute with a part second is given in milliseconds (2.5 s is "2,500 ms");
    ''' any other span in days, hours, minutes and seconds (90 s is "1 min 30 s"), leaving out the
    ''' parts that are zero unless IncludeZeroParts. ShortUnits gives "d h min s ms" for the units.
    ''' </summary>
    Public Shared Function GetDescription(ByVal Span As TimeSpan, ByVal ShortUnits As Boolean, ByVal IncludeZeroParts As Boolean) As String
        If Span.Duration.TotalSeconds < 60 AndAlso Span.Milliseconds <> 0 Then
            Return Span.TotalMilliseconds.ToString("N0") & " " & If(ShortUnits, "ms", "milliseconds")
        End If
        Dim Parts As New List(Of String)
        Dim Units()() As String = {New String() {"d", "days"}, New String() {"h", "hours"}, New String() {"min", "minutes"}, New String() {"s", "seconds"}}
        Dim Values() As Integer = {Math.Abs(Span.Days), Math.Abs(Span.Hours), Math.Abs(Span.Minutes), Math.Abs(Span.Seconds)}
        For i As Integer = 0 To Values.Length - 1
            If Values(i) <> 0 OrElse IncludeZeroParts Then Parts.Add(Values(i) & " " & Units(i)(If(ShortUnits, 0, 1)))
        Next
        If Parts.Count = 0 Then Parts.Add("0 " & If(ShortUnits, "s", "seconds"))
        Return If(Span < TimeSpan.Zero, "-", "") & String.Join(" ", Parts)
    End Function

End Class

''' <summary>
''' Whole-number conversions of values read from grids and data rows.
''' </summary>
Public Class FENSALIXIntegerLibrary

    ''' <summary>The value as a Byte: blank is 0, and a number outside 0 to 255 is held at the nearer end.</summary>
    Public Shared Function ForceToByte(ByVal Value As Object) As Byte
        If VallaDor.FENSALIXBlankLibrary.IsBlank(Value) Then Return 0
        Dim Number As Decimal = CDec(Value)
        Return CByte(Math.Min(Math.Max(Math.Round(Number), 0D), 255D))
    End Function

End Class
