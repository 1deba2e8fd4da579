''' <summary>
''' Use this class to capture a string of changes agains datasources
''' The result of this string will be stored in the VersionUpdates
''' Doc Section
''' </summary>
Public Class FENSALIXDataSourceChangeList
  Inherits List(Of FENSALIXDataSourceChange)

  ''' <param name="DataSource">Data source that the fix applies to, eg, PRICING, COLOUR, etc</param>
  ''' <param name="Change">eg, Updated file 'FENSALIXSetup_DVWebServer.xsd' to fix this cause of data view validation</param>
  Public Sub Add(DataSource As FENSALIX_DataSourceRow, Change As String)
    MyBase.Add(New FENSALIXDataSourceChange(DataSource, Change))
  End Sub

  Public Overrides Function ToString() As String
    ToString = ""
    ' Items are sorted by data source name, then change text, so the result does not depend on
    ' the order they were added. Changes are joined with no separator.
    For Each Item As FENSALIXDataSourceChange In Me.OrderBy(Function(x) x.DataSourceName & "_" & x.Change)
      ToString &= Item.Change
    Next
  End Function

End Class

Public Class FENSALIXDataSourceChange
  Public Sub New(DataSource As FENSALIX_DataSourceRow, Change As String)
    Me.DataSource = DataSource
    Me.Change = Change
  End Sub
  Public Property Change As String
  Public Property DataSource As FENSALIX_DataSourceRow
  Public ReadOnly Property DataSourceName As String
    Get
      ' DataSource must be set. The sort in ToString reads this for every item.
      Return DataSource.DataSourceName
    End Get
  End Property
End Class
