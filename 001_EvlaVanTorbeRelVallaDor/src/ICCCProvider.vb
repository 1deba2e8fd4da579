''' <summary>
''' Marks a provider class that CCCbaseSharedProviderLibrary hands out as a single shared instance
''' and that FENSALIXObjectFactory registers as the replacement of the provider interface it
''' implements.
''' </summary>
Public Interface ICCCProvider
End Interface
