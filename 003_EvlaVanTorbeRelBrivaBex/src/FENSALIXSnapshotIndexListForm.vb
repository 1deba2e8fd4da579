' Lists the snapshot indexes of one data source in a grid and offers a button that adds a default
' index for each column not yet indexed. SnapshotIndexDataSourceID drives the button's visibility,
' the grid filter, the data source value of new rows and the lookup for defaults. On load, the
' button is added to the grid toolbar and shown only if some column qualifies, and then the grid
' is filled. A click re-checks, asks for confirmation listing the column captions, adds the
' indexes and reloads the grid.
Imports EvlaVan.TorbeRel.VallaDor


Public Class FENSALIXSnapshotIndexListForm
  Inherits CCCbaseForm

#Region " Properties "

  '********************************************************************************************************
  'Must be set prior to load
  Public Property SnapshotIndexDataSourceID As Guid

#End Region

#Region " Form Event Handlers "

  Protected Overrides Sub OnLoadSafe(ByVal e As EventArgs)
    MyBase.OnLoadSafe(e)

    'Hook up to the default toolbar item
    grdSnapshotIndexes.AddCustomButtons(btnAddDefaults)
    ' Visibility is decided once at load, so the click handler checks again.
    btnAddDefaults.Visible = HasAtLeastOneColumnToDefaultIndexFor()

    LoadSnapshotIndexesGrid()
  End Sub

  Private Sub LoadSnapshotIndexesGrid()
    Dim BasicAuditInfo As FENSALIX_DataSource_SnapshotIndexDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataSource_SnapshotIndexDataTable)(Me)
    Dim dv As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(BasicAuditInfo)
    ' Selects the primary key columns plus the index name for display.
    dv.Columns.AddPKColumns()
    dv.Columns.EnsureColumnIsSelected(True, False, BasicAuditInfo.IndexNameColumn)

    ' Rows added through the grid match this filter because CustomDefaultValues gives them the
    ' same ID.
    dv.Filters.SetColumnFilter(BasicAuditInfo.DataSourceIDColumn, SnapshotIndexDataSourceID)

    dv.SortOrders.SetColumnSortOrder(SortDirection.Ascending, BasicAuditInfo.IndexNameColumn)
    grdSnapshotIndexes.SetDataSource(BasicAuditInfo, dv)
  End Sub

#End Region

#Region " Grid Event Handlers "
  Private Sub grdSnapshotIndexes_CustomDefaultValues(ByVal sender As Object, ByVal e As FENSALIXDataRowEventArgs) Handles grdSnapshotIndexes.CustomDefaultValues
    CType(e.Row, FENSALIX_DataSource_SnapshotIndexRow).DataSourceID = SnapshotIndexDataSourceID
  End Sub
#End Region

  Private Function HasAtLeastOneColumnToDefaultIndexFor() As Boolean
    'Retrieve data source for later
    Dim dsds As FENSALIXDataSourceDataSet = FENSALIXMetaData.FindDataSource(SnapshotIndexDataSourceID)
    ' A missing data source yields False, which hides the button at load.
    If dsds Is Nothing Then Return False

    'Find columns that are not yet indexed
    Return FENSALIX_DataSource_SnapshotIndexDataTable.GetColumnsThatCanPotentiallyByDefaultedInAsIndexes(dsds.Columns).Length > 0
  End Function

  Private Sub btnAddDefaults_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAddDefaults.Click
    If Not HasAtLeastOneColumnToDefaultIndexFor() Then
      FENSALIXMessagePresentation.ShowMessage("There are no default indexes for this data source", "No Default Indexes To Add", Me, btnAddDefaults, MessageIconType.ErrorMessage, MessageType.DialogMessage)
      Exit Sub
    End If

    'Retrieve data source for later
    Dim dsds As FENSALIXDataSourceDataSet = FENSALIXMetaData.FindDataSource(SnapshotIndexDataSourceID)
    ' Stops with a message that includes the ID if this second lookup finds nothing.
    FENSALIXCheck.CheckCondition(dsds IsNot Nothing, "Data Source with ID '{0}' could not be found", SnapshotIndexDataSourceID.ToString)

    'Find columns that are not yet indexed
    Dim colsNotIndexed() As FENSALIX_DataSource_ColumnRow = FENSALIX_DataSource_SnapshotIndexDataTable.GetColumnsThatCanPotentiallyByDefaultedInAsIndexes(dsds.Columns())

    'Display the index name they will add so that it can be confirmed
    Dim sb As New System.Text.StringBuilder
    sb.AppendLine("The following data source columns will be added as indexes if you click ""Yes"". Each column will be added as its own index and will not be added as an index if the same column is already included as part of an existing index.")
    ' Each column appears by caption on its own line below the explanation.
    For Each col In colsNotIndexed
      sb.Append(" - ").AppendLine(col.Caption)
    Next
    ' Nothing is added unless the question returns True.
    If FENSALIXMessagePresentation.ShowAskQuestion(sb.ToString, "Confirm Add Default Indexes", Me, btnAddDefaults) Then

      'Add each column into a separate index
      FENSALIX_DataSource_SnapshotIndexDataTable.SetDefaultIndexes(dsds)

      'Refresh tree
      grdSnapshotIndexes.ReloadListToShowChangedData()
      FENSALIXMessagePresentation.ShowMessage("All default inxdexes have been added", "Default Indexes Added", Me, btnAddDefaults, MessageIconType.InfoMessage, MessageType.FadingMessage)
    End If
  End Sub

End Class
