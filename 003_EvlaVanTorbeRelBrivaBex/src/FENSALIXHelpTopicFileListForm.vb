Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXHelpTopicFileListForm

    Protected Overrides Function GetContextType() As ContextType
        Return ContextType.IgnoreMeImNotHereEvenForHelp
    End Function

    Public Property FilterHelpTopicFileIDs As List(Of Guid)

    Protected Overrides Sub OnLoadSafe(e As System.EventArgs)
        MyBase.OnLoadSafe(e)

        Me.OKButtonControl.ToolTipText = "Insert the selected image into the Help Topic page"
        SplitContainer1.Panel2.BackColor = Color.White

        ' Topic mode is chosen only when the caller passed at least one ID.
        If FilterHelpTopicFileIDs IsNot Nothing AndAlso FilterHelpTopicFileIDs.Count > 0 Then
            optImagesTopic.Checked = True
        Else
            ' The list is never left as Nothing here, because ChildFormClosed adds to it without a
            ' check.
            If FilterHelpTopicFileIDs Is Nothing Then FilterHelpTopicFileIDs = New List(Of Guid)
            'use an all zero guid to prevent all files from being loaded.
            FilterHelpTopicFileIDs.Add(Guid.Empty)
            optImagesAll.Checked = True
        End If

        ' This must follow the radio button choice, because LoadGrid reads optImagesTopic.Checked
        ' to pick the filter.
        LoadGrid()

    End Sub

    ''' <summary>
    ''' Rebuilds the table, view and filters from scratch on each call, so nothing from an earlier
    ''' filter carries over.
    ''' </summary>
    Private Sub LoadGrid()

        grdHelpTopicFile.DeleteCommand = New FENSALIXHelpGridDeleteCommand

        Dim HelpTopicFileDT As FENSALIX_HelpTopicFileDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_HelpTopicFileDataTable)(Me)
        Dim HelpTopicFileDVDS As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(HelpTopicFileDT)
        HelpTopicFileDVDS.Columns.EnsureColumnsAreSelected(True, False, HelpTopicFileDT.FileCaptionColumn)
        HelpTopicFileDVDS.Columns.EnsureColumnIsSelected(True, False, HelpTopicFileDT.IsFixedColumn).ColumnWidth = 32
        HelpTopicFileDVDS.Columns.EnsureColumnsAreSelected(False, False, _
                                                           HelpTopicFileDT.OriginalFileNameColumn,
                                                           HelpTopicFileDT.HelpTopicFileIDColumn,
                                                           HelpTopicFileDT.IsCAFColumn,
                                                           HelpTopicFileDT.IsDeletedColumn,
                                                           HelpTopicFileDT.IsFixedColumn)

        HelpTopicFileDVDS.SortOrders.SetColumnsSortOrder(SortDirection.Ascending, HelpTopicFileDT.FileCaptionColumn)

        HelpTopicFileDVDS.Filters.SetColumnFilter(HelpTopicFileDT.IsDeletedColumn, False)   'never display soft deleted files

        If optImagesTopic.Checked Then
            HelpTopicFileDVDS.Filters.SetOrRemoveColumnFilter(HelpTopicFileDT.HelpTopicFileIDColumn, FilterHelpTopicFileIDs, FilterOperator.OperatorInList)
        Else
            ' All mode drops only the ID filter, so deleted files stay hidden.
            HelpTopicFileDVDS.Filters.RemoveColumnFilter(HelpTopicFileDT.HelpTopicFileIDColumn)
        End If
        grdHelpTopicFile.SizeColumnstoFitGrid = True
        grdHelpTopicFile.SetDataSource(HelpTopicFileDT, HelpTopicFileDVDS)
    End Sub

    Private Sub FENSALIXHelpTopicFileListForm_ChildFormClosed(sender As Object, e As FENSALIXFormClosedEventArgs) Handles Me.ChildFormClosed

        'if a child form was closed, then refresh the grid, so we can see changes to the files including new files.

        Dim DetailsForm As FENSALIXHelpTopicFileDetailsForm = TryCast(sender, FENSALIXHelpTopicFileDetailsForm)

        'Protect if the cancel button was click, either on the details form or on _this_ form
        If DetailsForm IsNot Nothing AndAlso DetailsForm.DataRow IsNot Nothing Then
            Dim NewHelpTopicFilePK = DetailsForm.DataRow.HelpTopicFileID
            ' The new ID is added so a file created from the details form still shows when only
            ' topic images are listed.
            FilterHelpTopicFileIDs.Add(NewHelpTopicFilePK.Value)    'forcibly add the new primary key
            LoadGrid()
            ' FindRow runs only after the reload has finished, so the new row can be found and
            ' selected.
            grdHelpTopicFile.WaitForDataToLoad()
            grdHelpTopicFile.FindRow(NewHelpTopicFilePK.Value, True, True)
        End If
    End Sub

    ''' <summary>
    ''' The list query never selects FileColumn, so the image bytes are fetched here for just the
    ''' one selected ID.
    ''' </summary>
    Private Sub grdHelpTopicFile_SelectedRowChanged(sender As Object, e As EventArgs) Handles grdHelpTopicFile.SelectedRowChanged
        Dim Row As FENSALIX_HelpTopicFileRow = TryCast(grdHelpTopicFile.SelectedRow, FENSALIX_HelpTopicFileRow)

        If Row IsNot Nothing Then
            'when a selected a row, display the image.
            'Go to the database to get the actual picture. 
            Dim DT As FENSALIX_HelpTopicFileDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_HelpTopicFileDataTable)(Me)
            Dim DVDS As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(DT)

            DVDS.Columns.EnsureColumnsAreSelected(False, False, DT.HelpTopicFileIDColumn, DT.FileColumn, DT.FileCaptionColumn)
            DVDS.Filters.SetColumnFilter(DT.HelpTopicFileIDColumn, Row.HelpTopicFileID)

            DT.TableAdapter.Load(DT, DVDS)
            ' Any count other than one leaves the previous image in the preview.
            If DT.Count = 1 Then
                Dim NewRow As FENSALIX_HelpTopicFileRow = DT(0)
                PictureBox1.Image = FENSALIXImageLibrary.GetImageFromByteArray(NewRow.File)
            End If
        Else
            PictureBox1.Image = Nothing
        End If
    End Sub

    Property SelectedImageRow As FENSALIX_HelpTopicFileRow

    Protected Overrides Sub OnOKClick()
        'When the user clicks the OKButton, capture the currently selected row and close the form.
        Me.SelectedImageRow = TryCast(grdHelpTopicFile.SelectedRow, FENSALIX_HelpTopicFileRow)
        MyBase.OnOKClick()
    End Sub

    Protected Overrides Sub OnCancelClick()
        'When the user cancels, close the form with nothing selected.
        Me.SelectedImageRow = Nothing
        MyBase.OnCancelClick()
    End Sub

    Private Sub grpImageFilter_BindableValueChanged(sender As Object, e As EventArgs) Handles grpImageFilter.BindableValueChanged
        ' OnLoadSafe sets the radio buttons before its own LoadGrid call, so this skips reloading
        ' until the grid has been set up.
        If grdHelpTopicFile.GetHasBeenInitialised Then
            LoadGrid()
        End If
    End Sub
End Class
