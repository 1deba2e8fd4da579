''' <summary>
''' Preset button sizes, including custom-width and fully custom options.
''' </summary>
Public Enum StandardButtonSize
	Regular = 0
	RegularNarrow = 1
	RegularCustomWidth = 2
	SmallSquare = 3
	SmallCustomWidth = 4
	DetailsButon = 5
	Custom = 6
End Enum
