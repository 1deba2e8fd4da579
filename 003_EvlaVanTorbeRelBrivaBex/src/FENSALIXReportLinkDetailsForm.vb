' A form shows the data source links a report definition can use. Setup renames the form for
' messages, gathers the link IDs already allocated, and queries the links for the report's data
' source. It binds them to a grid with fixed columns and a fixed sort. Double-clicking the grid
' acts as OK.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXReportLinkDetailsForm
    Public Sub Setup(ByVal MyReportDefinition As FENSALIXReportDataSet)


        With MyReportDefinition
            If .ReportRow.IsMessage Then
                ' Every "Report" in the caption becomes "Message".
                Me.Text = Me.Text.Replace("Report", "Message")
            End If

            'Find ID of datasource for this report
            Dim DataSourceLinkIDList As String = FENSALIXDataSetLibrary.GetListFromColumn(.AllocatedLinks.DataSourceLinkIDColumn, False, False)

            ' Setup reads the first Report row, so it needs at least one row with a DataSourceID
            ' value; an empty Nullable's Value throws.
            Dim dssl As FENSALIX_vDataSourceLinkDataTable = FENSALIX_vDataSourceLinkDataTable.GetDataSourceLinks(DataSourceLinkIDList, .Report(0).DataSourceID.Value, False)
            Dim dv As FENSALIXDataViewDataSet

            dv = FENSALIXDataViewDataSet.CreateDataView(dssl)
            dv.Columns.EnsureColumnIsSelected(True, False, dssl.ParentCaptionColumn)
            dv.Columns.EnsureColumnsAreSelected(True, False, dssl.ParentApplicationScreensColumn, dssl.ChildKeyFieldsColumn)
            ' Rows sort ascending by parent caption, then application screens, then child key
            ' fields.
            dv.SortOrders.SetColumnsSortOrder(SortDirection.Ascending, dssl.ParentCaptionColumn, dssl.ParentApplicationScreensColumn, dssl.ChildKeyFieldsColumn)
            grdAvailableLinks.SetDataSource(dssl, dv)

        End With
    End Sub

    Private Sub grdAvailableLinks_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grdAvailableLinks.MouseDoubleClick
        Me.OnOKClick()
    End Sub
End Class
