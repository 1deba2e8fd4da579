' Provider contract, extending ICCCProvider, that plays a sound named by a resource name.
Imports EvlaVan.TorbeRel.VallaDor


Public Interface ICCCSoundPlayerProvider
	Inherits ICCCProvider

	Sub PlaySound(ByVal SoundResourceName As String)

End Interface
