Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Edits a design-time data source row (name, caption, description, location, SQL, cache level
''' and availability); fields and bindings live in the designer file.
''' </summary>
Public Class CCCDataSourceDetailsForm
    Inherits FENSALIXDataSourceDetailsFormInner

End Class
