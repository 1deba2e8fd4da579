Imports Common = EvlaVan.TorbeRel.VallaDor

Public Interface ICCCImportDefinitionBuilderWizard
    ReadOnly Property ImportDefinition() As Common.FENSALIXFileImportDefinitionDataSet
    ReadOnly Property IsNew() As Boolean
    ReadOnly Property IsAdHocImportWizard() As Boolean

    'Must be set for things to work on an ad hoc basis in that ad hoc storage and retrieval are sorted out properly.
    'We can't get rid of the need for an import session just yet
    'ImportSession needs to contain data source
    Property ImportSession() As Common.FENSALIXImportSession

    Sub NavigateToImportStart()
    ''' <summary>
    ''' ScreenID is nullable, so implementations may return Nothing and callers must handle it.
    ''' </summary>
    ReadOnly Property ScreenID() As Guid?
End Interface
