''' <summary>
''' The trackbar the user preferences form scales the screen with.
''' </summary>
Public Class FENSALIXTrackbar
    Inherits TrackBar
End Class
