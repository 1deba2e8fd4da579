''' <summary>
''' Chooses horizontal (0) or vertical (1) placement of matrix statistics.
''' </summary>
Public Enum MatrixOrientation
    HorizontalStats = 0
    VerticalStats = 1
End Enum
