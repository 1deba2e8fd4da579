' Defines an item that can be printed or previewed; each action has a matching Supports flag.
Option Strict On
Option Explicit On
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Interface ICCCPrintableItem
	ReadOnly Property ItemDescription() As String
	ReadOnly Property ItemTooltip() As String
	ReadOnly Property SupportsPrint() As Boolean
	Sub Print()
	ReadOnly Property SupportsPreview() As Boolean
	Sub Preview()
End Interface   ' End of Interface ICCCPrintableItem
