Imports EvlaVan.TorbeRel.VallaDor

Public Interface ICCCAutoTabOrder
    ''' <summary>
    ''' Typed as AutoBoolean from VallaDor, not as Boolean.
    ''' </summary>
    Property AutoTabOrder() As AutoBoolean
End Interface
