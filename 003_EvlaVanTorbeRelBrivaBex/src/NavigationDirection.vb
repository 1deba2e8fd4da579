''' <summary>
''' Two-valued navigation direction, stored as a Byte.
''' </summary>
Public Enum NavigationDirection As Byte
	Forward = 0
	Backward = 1
End Enum
