Option Strict On
Option Explicit On

''' <summary>
''' Exposes a single read-write FENSALIXUserProps value on the implementing object.
''' </summary>
Public Interface ICCCUserProps
	Property UserProps() As FENSALIXUserProps
End Interface
