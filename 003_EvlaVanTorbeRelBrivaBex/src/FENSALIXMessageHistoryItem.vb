Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Pairs a message with its time and renders both as one display string.
''' </summary>
Public Class FENSALIXMessageHistoryItem
	Property Message As String
	''' <summary>
	''' Initialized once at construction, so it keeps the creation time unless reassigned.
	''' </summary>
	Property Time As Date = FENSALIXDateTimeLibrary.Now
	ReadOnly Property MessageWithTime As String
		Get
			' 24-hour time, e.g. "Saved (14:05)".
			Return String.Format("{0} ({1:HH:mm})", Message, Time)
		End Get
	End Property
End Class
