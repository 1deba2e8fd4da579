''' <summary>
''' Defines storage of object values, set and read by string key.
''' </summary>
Public Interface ICCCThreadLocalStorageProvider
	Sub SetItem(ByVal Key As String, ByVal Value As Object)
	Function GetItem(ByVal Key As String) As Object
End Interface
