' Read-only contract exposing an import definition dataset and an OLE DB connection type, both
' typed from the shared library.
Imports EvlaVan.TorbeRel.VallaDor
Imports Common = EvlaVan.TorbeRel.VallaDor

Public Interface ICCCImportWizard_PickTableOrQuerySource
    ReadOnly Property ImportDefinition() As Common.FENSALIXFileImportDefinitionDataSet


    ReadOnly Property OLEDBConnectionType() As Common.CCCOLEDBBaseConnectionType

End Interface
