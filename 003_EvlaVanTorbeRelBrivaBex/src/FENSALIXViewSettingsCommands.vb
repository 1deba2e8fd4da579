' Three grid commands for the Data View Settings screens: deleting one data view after
' confirmation and a usage check, opening one for editing, and exporting one or many view
' definitions to XML files. Each command refuses the built-in system view identified by
' FENSALIXDataViewDataSet.uidDEFAULTSYSTEM. Delete runs its steps in order: enablement check,
' confirmation, usage lookup, delete inside an execution context, removal of the in-memory row,
' then grid reload. Export looks up an import/export dataset for each selected row by its
' DataViewID and writes that dataset with WriteXml.
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Deletes the selected Data View from the Data View Settings screens, ensuring the current Fixed and Usage restrictions are enforced.
''' </summary>
Public Class FENSALIXViewSettingsDeleteCommand
    Inherits FENSALIXGridDeleteCommand

#Region "Overridden Methods"
    ''' <summary>
    ''' The confirmation prompt appears before the system-view test, so for the system view doDelete
    ''' is forced to False whatever the user answered.
    ''' </summary>
    Protected Overrides Sub ExecuteCore(ByVal ctl As Windows.Forms.Control)
        ' This check also guarantees the selected row is a FENSALIX_DataViewRow, which the code
        ' below relies on without its own null check.
        If Not GetIsEnabled() Then
            Throw New FENSALIXBusinessException("Deleting Records is not currently allowed")
        End If

        Dim row = TryCast(Grid.SelectedRow, FENSALIX_DataViewRow)
        ' The index is captured before deleting so that MoveToNearestRow can reposition the grid
        ' once the deleted row has left the list.
        Dim selectedRowIndex As Integer = Grid.SelectedRowNumber

        ' Only a single selection can be deleted. A multiple selection throws, and an empty
        ' selection skips straight to MoveToNearestRow.
        If Grid.IsSingleRecordSelected Then
            Dim viewName As String = row.Table.DataSourceDefinition.DataSourceRow.Caption
            Dim doDelete As Boolean = PromptUserToConfirmDelete(viewName, 1, True, row.GetRowDescription, ctl, New FENSALIXDataRow() {row})
            If row.DataViewID = FENSALIXDataViewDataSet.uidDEFAULTSYSTEM Then
                doDelete = False
                FENSALIXMessagePresentation.ShowMessage("The [System View] doesn't exist in the database and cannot be Deleted.", "Unable to delete", Nothing, ctl, MessageIconType.InfoMessage)
                'a message needs to be displayed so that the system does not attempt to delete the default system data view from the database.
            End If

            'Check usage of view
            If doDelete Then
                'Find any usage in the system; ie if the data view is being used in the Merge Manager or Quick Reports
                Dim _usageDataTable As FENSALIX_DataView_UsageDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataView_UsageDataTable)(Me)
                ' Builds a data view over the usage table with every column and a filter on this
                ' row's DataViewID, so Load fetches only the usage entries that reference the view
                ' being deleted.
                Dim _usageDataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(_usageDataTable)
                _usageDataView.Columns.AddAllColumns()
                _usageDataView.Filters.SetColumnFilter(_usageDataTable.DataViewIDColumn, row.DataViewID)
                _usageDataTable.Load(_usageDataView)

                ' Any usage row triggers a second confirmation listing each usage description,
                ' sorted, one per line. With two usages the question has the warning line, two " -
                ' " lines, a blank line and the final prompt.
                If _usageDataTable.Count > 0 Then
                    Dim question As String = "WARNING: The Data View is being used in other parts of the system:" & vbCrLf
                    For Each r In _usageDataTable.Select.OrderBy(Function(x) x.Description)
                        question &= " - " & r.Description & vbCrLf
                    Next
                    question &= vbCrLf & "Please confirm you really want to delete this view?"
                    ' The answer replaces doDelete, so choosing No cancels the delete even though
                    ' the first prompt was confirmed.
                    doDelete = FENSALIXMessagePresentation.ShowAskQuestion(question, "Confirm Delete View", Nothing, ctl)
                End If
            End If

            If doDelete Then
                Try
                    ' The execution context stays open across the delete, the in-memory removal
                    ' and the grid reload.
                    Using CreateExecutionContext()
                        row.Table.TableAdapter.DeleteDataView(row, True) 'Deletes within a single Sql Transaction
                        FENSALIXSoundPlayer.PlayDeleteSound()
                        Try
                            ' Only an Unchanged row is removed locally. In ADO.NET, Delete
                            ' followed by AcceptChanges detaches an Unchanged row from its table,
                            ' while a modified row is left as the user edited it.
                            If row.RowState = DataRowState.Unchanged Then
                                'Mark row as deleted so that it is removed from the Grid's DataView, 
                                'which would otherwise stop DataSet.Default.Send(...) from working.
                                row.Delete()
                                row.AcceptChanges()
                            End If
                        Catch ex As Exception
                            'Ignore, can safely occur when the user modified the record, 
                            'as these deletes don't effect the modified row
                        End Try

                        Grid.ReloadListToShowChangedData()
                    End Using
                Catch ex As Exception
                    ' In a debugging-optimised environment the exception is rethrown with its
                    ' original stack. Otherwise it is shown to the user and the command carries on
                    ' to MoveToNearestRow.
                    If FENSALIXEnvironmentLibrary.ShouldOptimiseForDebugging Then
                        Throw
                    End If
                    FENSALIXMessagePresentation.ShowExceptionMessage(ex, Nothing, ctl)
                End Try
            End If
        ElseIf Grid.AreMultipleRecordsSelected Then
            Throw New FENSALIXBusinessException("Deleting multiple Views is not allowed")
        End If
        ' This runs on every path that does not throw, including a cancelled delete.
        Grid.MoveToNearestRow(selectedRowIndex)
    End Sub

    ''' <summary>
    ''' Starts from the base result, then applies rules for data view rows. A fixed row needs both a
    ''' development environment and the views-delete permission. A shared row needs the
    ''' shared-views-delete permission. Any other data view row keeps the base result, and a
    ''' non-data-view row disables the command.
    ''' </summary>
    Public Overrides Function GetIsEnabled() As Boolean
        Dim result As Boolean = MyBase.GetIsEnabled()

        'If the selected row is not a Data View Row, then cannot delete the record.
        Dim _row = TryCast(Grid.SelectedRow, FENSALIX_DataViewRow)
        If _row Is Nothing Then
            result = False
        Else
            If _row.IsFixed Then
                result = FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment AndAlso
                            FENSALIX_DataViewDataTable.DoesUserHavePermissionForViewsDelete
            ElseIf _row.IsSharedView Then
                result = FENSALIX_DataViewDataTable.DoesUserHavePermissionForSharedViewsDelete
            End If
        End If

        Return result
    End Function
#End Region

End Class

''' <summary>
''' Opens the selected Data View from the Data View Settings screens, preventing the System View from being edited.
''' </summary>
Public Class FENSALIXViewSettingsDetailsCommand
    Inherits FENSALIXGridDetailsCommand

#Region "ViewSettings - Properties"
    ''' <summary>
    ''' Should the system be able to fallback to view the Default View when determining which DataView to use for a FENSALIXDataViewSettings dialog?
    ''' </summary>
    Public Property AllowToUseDefaultView() As Boolean = True

    Public Property ViewSettingsForm() As CCCbaseForm = Nothing
#End Region

    ''' <summary>
    ''' Copies this command's AllowToUseDefaultView onto the form built by the base class, so the
    ''' dialog knows whether it may fall back to the default view.
    ''' </summary>
    Public Overrides Function GetDataEntryForm() As ICCCDataEntryForm
        Dim dataEntry As ICCCDataEntryForm = MyBase.GetDataEntryForm()
        Dim dataViewSettings As FENSALIXDataViewSettings = TryCast(dataEntry, FENSALIXDataViewSettings)
        ' The fallback setting only applies when the entry form is a FENSALIXDataViewSettings
        ' dialog. Other forms are returned unchanged.
        If dataViewSettings IsNot Nothing Then
            dataViewSettings.AllowToUseDefaultView = AllowToUseDefaultView
        End If
        Return dataEntry
    End Function

    ''' <summary>
    ''' Acts only when the control is a FENSALIXWinDataGrid whose selected row is a data view row.
    ''' Otherwise nothing happens, and the base command is not called.
    ''' </summary>
    Protected Overrides Sub ExecuteCore(ctl As Windows.Forms.Control)
        Dim grid As FENSALIXWinDataGrid = TryCast(ctl, FENSALIXWinDataGrid)
        If grid IsNot Nothing Then
            Dim row = TryCast(grid.SelectedRow, FENSALIX_DataViewRow)
            If row IsNot Nothing Then
                ' The system view exists only in memory, so the command shows a message and
                ' returns before the base command would open it.
                If row.DataViewID = FENSALIXDataViewDataSet.uidDEFAULTSYSTEM Then
                    FENSALIXMessagePresentation.ShowMessage("The [System View] doesn't exist in the database and cannot be Edited.", "Unable to Edit", Nothing, ctl, MessageIconType.InfoMessage)
                    Exit Sub
                End If
                MyBase.ExecuteCore(ctl)
            End If
        End If
    End Sub
End Class

''' <summary>
''' Exports the definitions of the selected data views to ".cccviw.xml" files, asking for a single
''' file path or, when several rows are selected, a folder.
''' </summary>
Public Class FENSALIXExportDataViewCommand
    Inherits CCCbaseGridCommand

#Region "Public Constructors"
    Sub New()
        Me.New("Export the Definitions of the Selected Data Views(s) to a file")
    End Sub

    Sub New(ByVal CommandDescription As String)
        ' Sets the caption "Export...", the export icon and the Ctrl+Alt+E shortcut.
        SetProperties("Export...", CommandDescription, BrivaBexResourcesLibrary.Export, Keys.Control Or Keys.Alt Or Keys.E)
    End Sub
#End Region

#Region "FENSALIXBaseCommand Member"
    ''' <summary>
    ''' A missing grid or a hidden command disables export at once. Otherwise at least one row must
    ''' be selected. For a multiple selection every row must pass, so among three selected rows a
    ''' single fixed view outside development disables the whole command.
    ''' </summary>
    Public Overrides Function GetIsEnabled() As Boolean
        Dim result As Boolean = MyBase.GetIsEnabled
        If Grid Is Nothing OrElse Not IsVisible Then Return False
        result = result AndAlso (Grid.IsSingleRecordSelected OrElse Grid.AreMultipleRecordsSelected) _
                 AndAlso Grid.SelectedRow IsNot Nothing

        If (Grid.AreMultipleRecordsSelected) Then
            ' Each selected row is cast to FENSALIX_DataViewRow, so the selection must hold only
            ' data view rows. A null IsFixed counts as not fixed.
            For Each r As FENSALIX_DataViewRow In Grid.SelectedRows
                Dim isSystemView As Boolean = (r.DataViewID.GetValueOrDefault() = FENSALIXDataViewDataSet.uidDEFAULTSYSTEM)
                result = result AndAlso Not isSystemView AndAlso
                    (FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment OrElse
                     Not r.IsFixed.GetValueOrDefault())
            Next
        ElseIf Grid.IsSingleRecordSelected Then
            ' The single-row case applies the same two rules through SelectedRow: the row is not
            ' the system view, and it is not fixed unless the environment is development.
            result = (result And SelectedRow IsNot Nothing) AndAlso
                (SelectedRow.DataViewID.GetValueOrDefault() <> FENSALIXDataViewDataSet.uidDEFAULTSYSTEM) AndAlso _
                (FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment OrElse
                 Not SelectedRow.IsFixed.GetValueOrDefault())
        Else
            result = False
        End If
        Return result
    End Function

#End Region

#Region "Export Utilities"

    ''' <summary>
    ''' DirectCast returns Nothing when no row is selected and raises InvalidCastException for any
    ''' other row type.
    ''' </summary>
    Protected Overridable ReadOnly Property SelectedRow() As FENSALIX_DataViewRow
        Get
            Return DirectCast(Grid.SelectedRow, FENSALIX_DataViewRow)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property SelectedDataView() As FENSALIXDataViewImportExportDataSet
        Get
            ' Reads the "DataViewID" column by name and looks up the matching import/export
            ' dataset. Returns Nothing when no row is selected.
            If Grid.SelectedRow Is Nothing Then Return Nothing Else Return FENSALIXDataViewImportExportDataSet.FindDataView(Grid.SelectedRow("DataViewID"))
        End Get
    End Property

    Protected Overrides Sub ExecuteCore(ByVal ctl As Windows.Forms.Control)
        If Grid.IsSingleRecordSelected Then
            Dim DataViewSet As FENSALIXDataViewImportExportDataSet = SelectedDataView
            ' A missing dataset fails here, before any dialog is shown.
            FENSALIXCheck.CheckNotNothing(DataViewSet, "Data View DataSet")

            Dim fileDialog As New System.Windows.Forms.SaveFileDialog
            fileDialog.Title = "Please select a file path to export data view to..."
            ' The suggested name is the view's name with invalid file-name characters removed,
            ' plus the ".cccviw.xml" extension.
            fileDialog.FileName = FENSALIXStringLibrary.RemoveCharactersFromString(System.IO.Path.GetInvalidFileNameChars(), DataViewSet.GetMainDataViewRow.DataViewName) & ".cccviw.xml"
            fileDialog.DefaultExt = "cccviw.xml"
            fileDialog.Filter = "Data View Definition (*.cccviw.xml)|*.cccviw.xml"
            If fileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Try
                    DataViewSet.WriteXml(fileDialog.FileName)

                    FENSALIXMessagePresentation.ShowMessage("Exported Data View to '" & fileDialog.FileName & "'", _
                                                       "Export success", ctl.FindForm(), ctl, MessageIconType.InfoMessage, MessageType.FadingMessage)
                Catch ex As System.IO.IOException
                    FENSALIXMessagePresentation.ShowExceptionMessage(ex, ctl.FindForm(), ctl)
                End Try
            End If
        ElseIf Grid.AreMultipleRecordsSelected Then
            Dim folderDialog As New System.Windows.Forms.FolderBrowserDialog
            folderDialog.Description = "Please select a folder to export data views to..."
            If folderDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                ' Each file is written straight into the chosen folder without per-file error
                ' handling. Views whose cleaned names match share one path, so the later write
                ' replaces the earlier file.
                For Each row In Grid.SelectedRows
                    Dim DataViewSet As FENSALIXDataViewImportExportDataSet = FENSALIXDataViewImportExportDataSet.FindDataView(row("DataViewID"))
                    FENSALIXCheck.CheckNotNothing(DataViewSet, "Data View DataSet")

                    DataViewSet.WriteXml(System.IO.Path.Combine(folderDialog.SelectedPath, FENSALIXStringLibrary.RemoveCharactersFromString(System.IO.Path.GetInvalidFileNameChars(), DataViewSet.GetMainDataViewRow.DataViewName) & ".cccviw.xml"))
                Next
                ' The reported count is the number of selected rows, taken after every file has
                ' been written.
                FENSALIXMessagePresentation.ShowMessage("Exported " & Grid.SelectedRows.Length.ToString & " data view(s) to:" & vbCrLf & folderDialog.SelectedPath, _
                                                   "Export success", ctl.FindForm(), ctl, MessageIconType.InfoMessage, MessageType.FadingMessage)
            End If
        End If
    End Sub
#End Region

End Class
