' Details form over DataSourceAndCode rows; its empty constructor adds no setup.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXDataSourceDetailsFormInner
    Inherits CCCbaseDetailsForm(Of DataSourceAndCodeRow, DataSourceAndCodeDataSet)

    Public Sub New()
    End Sub

End Class
