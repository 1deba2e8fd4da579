' Backs a data view's settings form with a grid that lists where the view is used and a button
' that copies the view's generated SQL. The grid is filtered to the current row's view ID, and the
' SQL is built from the view's original data set and its data source.
Imports EvlaVan.TorbeRel.VallaDor

Partial Public Class FENSALIXDataViewSettings
    Inherits FENSALIXDataViewSettingsInner

    Public Delegate Sub OnDataViewSavedEventHandler(Sender As Object, e As FENSALIXDataViewSavedEventArgs)

#Region " Set Table Data Source and User Settings"

    Protected Overridable Sub LoadViewUsageInfo()

        With grdViewUsage
            Dim tblViewUsage = .GetTable(Of FENSALIX_DataView_UsageDataTable)()
            Dim ViewUsageDataSet = .GetView(tblViewUsage)
            ' Column choice and sort are set only on first load, so reloads keep the user's grid
            ' layout.
            If Not .GetHasBeenInitialised Then
                ViewUsageDataSet.Columns.EnsureColumnsAreSelected(True, False, tblViewUsage.DescriptionColumn)

                ViewUsageDataSet.SortOrders.SetColumnsSortOrder(SortDirection.Ascending, tblViewUsage.DescriptionColumn)
            End If

            ' The filter is reapplied on every load, which limits the rows to usages of the edited
            ' view.
            ViewUsageDataSet.Filters.SetColumnFilter(tblViewUsage.DataViewIDColumn, DataRow.DataViewID)

            .SetDataSource(tblViewUsage, ViewUsageDataSet)
        End With

    End Sub
#End Region

#Region " Clipboard button - Copy data view into the clipboard to allow it to be placed in another document (Word, Email etc)  "

    Private Sub btnCopySQL_Click(sender As Object, e As EventArgs) Handles btnCopySQL.Click
        Dim Data_View_Data_Set = DirectCast(DataSet.OriginalDataSet, FENSALIXDataViewDataSet)
        ' A missing data source ID falls back to the default value.
        Dim theDataTable As FENSALIXDataTable = FENSALIXDataTableFactory.CreateDataTable(FENSALIXMetaData.GetDataSource(Data_View_Data_Set.GetMainDataViewRow.DataSourceID.GetValueOrDefault))

        ' The query is only built, not run, and only its command text is kept.
        Dim theSQLText As String = DataTable.TableAdapter.BuildSelectCommand(theDataTable, theDataTable.DataSourceDefinition, Data_View_Data_Set, theDataTable.UseOfflineData, theDataTable.GetDBInfoDataWillComeFrom, theDataTable.GetDBInfoQueryWillBeExecutedUsing).CommandText
        Clipboard.SetText(theSQLText)
        FENSALIXMessagePresentation.ShowMessage("SQL copied to clipboard", "Copy SQL", Me, btnCopySQL, MessageIconType.InfoMessage)
    End Sub

#End Region

End Class

''' <summary>
''' Fixes the generic base form's row and data set types.
''' </summary>
Public Class FENSALIXDataViewSettingsInner
        Inherits CCCbaseDetailsForm(Of FENSALIX_DataViewRow, FENSALIXDataViewDataSet)

End Class
