''' <summary>
''' Contract with one parameterless method that applies a standard appearance.
''' </summary>
Public Interface IBrivaBexStandardAppearanceLibraryCustomAppearance

	Sub SetStandardAppearance()

End Interface
