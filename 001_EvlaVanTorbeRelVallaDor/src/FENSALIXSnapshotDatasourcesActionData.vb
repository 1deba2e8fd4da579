''' <summary>
''' Holds one option: whether to snapshot only data sources in use.
''' </summary>
Public Class FENSALIXSnapshotDatasourcesActionData
  Inherits CCCbaseActionData


  Public Property OnlySnapshotDatasourcesThatAreInUse As Boolean


End Class
