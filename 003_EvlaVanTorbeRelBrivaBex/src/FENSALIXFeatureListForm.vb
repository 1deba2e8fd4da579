' Lists feature rows in a grid for development users and lets them test whether a typed code has a
' valid key. OnLoadSafe runs LoadGrid only in the development environment, and btnTestKey passes
' the code in txtCode to FENSALIX_FeatureDataTable.IsFeatureEnabled.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXFeatureListForm

    Protected Overrides Sub OnLoadSafe(ByVal e As System.EventArgs)
        ' Outside development the grid is never loaded and a No access error is shown instead.
        If FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment Then
            MyBase.OnLoadSafe(e)

            '   ...Put code in here...that goes in the Find OnLoadSafe
            LoadGrid()
        Else
            FENSALIXMessagePresentation.ShowExceptionMessage(New FENSALIXDataAccessException("No access", Nothing, Nothing, Nothing), Me, Me)
        End If
    End Sub

    ''' <summary>
    ''' The Code column is forced into the view and rows are sorted ascending by FeatureID before
    ''' the table and view are bound to grdFeatures.
    ''' </summary>
    Private Sub LoadGrid()
        Dim aTable As FENSALIX_FeatureDataTable = grdFeatures.GetTable(Of FENSALIX_FeatureDataTable)()
        Dim aView As FENSALIXDataViewDataSet = grdFeatures.GetView(aTable)

        '   Load the table The Primary Key Columns Are Always Loaded
        aView.Columns.EnsureColumnIsSelected(True, False, aTable.CodeColumn)

        '   Setup The Default Sort Order
        aView.SortOrders.SetColumnSortOrder(SortDirection.Ascending, aTable.FeatureIDColumn)

        '   Load the grid
        grdFeatures.SetDataSource(aTable, aView)
    End Sub

    Private Sub btnTestKey_Click(sender As Object, e As EventArgs) Handles btnTestKey.Click
        If FENSALIX_FeatureDataTable.IsFeatureEnabled(txtCode.Text) Then
            FENSALIXMessagePresentation.ShowMessage("The Key for Code '" & txtCode.Text & "' is valid", "Valid", Me, btnTestKey, MessageIconType.InfoMessage)
        Else
            FENSALIXMessagePresentation.ShowMessage("The Key for Code '" & txtCode.Text & "' is NOT valid", "Invalid", Me, btnTestKey, MessageIconType.ErrorMessage)
        End If
    End Sub
End Class
