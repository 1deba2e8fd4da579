' Builds the delete command for help grids: whether delete is offered and what happens when one
' row is deleted. GetIsEnabled combines the licence, single-selection and base checks, and when
' system help is not editable it also requires every selected row's fixed flag to be false.
' DeleteSingleRecord first warns if a help topic file's image is still used by topics. It then
' blocks fixed rows unless system help editing is allowed, and otherwise passes the row to the
' base delete.
Imports EvlaVan.TorbeRel.VallaDor
Imports System.Drawing

Public Class FENSALIXHelpGridDeleteCommand
    Inherits FENSALIXGridDeleteCommand
    ''' <summary>
    ''' Names the Boolean column read both in GetIsEnabled, where a missing column skips the check,
    ''' and in DeleteSingleRecord, where the column is read from the row directly.
    ''' </summary>
    Public Property IsFixedColumnName As String = "IsFixed"
    Public Overrides Function GetIsEnabled() As Boolean
        If Not FENSALIXLicence.DoesHaveValidCoreLicence Then
            Return False
        End If
        If Not Grid.IsSingleRecordSelected Then
            Return False
        End If
        Dim result As Boolean = MyBase.GetIsEnabled()
        If result AndAlso Not FENSALIX_HelpTopicDataTable.AllowEditSystemHelp Then
            Dim fixCol As DataColumn = CType(Table, System.Data.DataTable).Columns(IsFixedColumnName)
            ' The fixed-flag check runs only if the column exists, a row is selected, and the
            ' selected row's table has the same type as Table.
            If fixCol IsNot Nothing AndAlso Grid.SelectedRow IsNot Nothing AndAlso Table.GetType Is Grid.SelectedRow.Table.GetType Then
                For Each curCompRow As FENSALIXDataRow In Grid.SelectedRows
                    Try
                        ' Non-short-circuit And folds every selected row into the result, so one
                        ' fixed row disables delete. For example, flags False and True give True
                        ' And Not True = False.
                        result = result And Not CBool(curCompRow.GetItemData(fixCol))
                    Catch ex As Exception
                        Throw
                    End Try
                Next
            End If
        End If
        Return result
    End Function
    Protected Overrides Sub DeleteSingleRecord(CallingControl As Control)
        Dim compRow As FENSALIXDataRow = Grid.SelectedRow
        'Check if it's being used by any Help Topic
        Dim helpTopicFileRow As FENSALIX_HelpTopicFileRow = TryCast(compRow, FENSALIX_HelpTopicFileRow)
        If helpTopicFileRow IsNot Nothing Then
            ' Loads a fresh, separate table holding only this file's row, with the usage column
            ' explicitly selected, so the usage flag reflects the database rather than the grid's
            ' copy.
            Dim helpTopicFileDT As FENSALIX_HelpTopicFileDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_HelpTopicFileDataTable)()
            Dim helpTopicFileDVDS As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(helpTopicFileDT)
            helpTopicFileDVDS.Columns.EnsureColumnsAreSelected(False, _
                                                               False, _
                                                               New DataColumn() {helpTopicFileDT.IsImageBeingUsedInHelpTopicsColumn})
            helpTopicFileDVDS.Filters.SetColumnFilter(helpTopicFileDT.HelpTopicFileIDColumn, _
                                            helpTopicFileRow.HelpTopicFileID)
            helpTopicFileDT.TableAdapter.Load(helpTopicFileDT, helpTopicFileDVDS)
            ' If no row is loaded for the ID, no warning is shown and the deletion continues to
            ' the fixed check.
            Dim helpTopicFileDR As FENSALIX_HelpTopicFileRow = helpTopicFileDT.Select().FirstOrDefault
            If helpTopicFileDR IsNot Nothing Then
                If helpTopicFileDR.IsImageBeingUsedInHelpTopics Then
                    If Not FENSALIXMessagePresentation.ShowAskQuestion("There are one or more Help Topics that are still using this image, the Image should really not be deleted." & vbCrLf & vbCrLf & "Are you definitely sure you want to delete this image?", _
                                                                   "Confirm Delete Help Topic File ", _
                                                                   Me.FindForm, CallingControl) Then
                        ' Declining the prompt ends the method before the fixed check, so nothing
                        ' is deleted.
                        Return
                    End If
                End If
            End If
        End If

        ' The selected row's fixed value must convert to Boolean here; fixed rows are deleted only
        ' when system help editing is allowed.
        If compRow IsNot Nothing AndAlso CBool(CType(compRow, DataRow).Item(IsFixedColumnName)) Then
            If FENSALIX_HelpTopicDataTable.AllowEditSystemHelp Then
                MyBase.DeleteSingleRecord(CallingControl)
            Else
                FENSALIXMessagePresentation.ShowMessage("This Help Topic File is System defined and cannot be edited or deleted.", "Read-only System Help File", Me.FindForm, TryCast(Grid, Control))
            End If
        Else

            MyBase.DeleteSingleRecord(CallingControl)
        End If
    End Sub
    Protected Overrides Sub DeleteMultipleRecords(CallingControl As Control)
    End Sub

    ''' <summary>
    ''' Offers three choices for a system help row: flag it as deleted, remove it locally, or
    ''' cancel.
    ''' </summary>
    Private Sub DeleteSingleRecordX(CallingControl As Control)
        Dim compRow As FENSALIXDataRow = Grid.SelectedRow
        Dim topicRow As FENSALIX_HelpTopicRow = TryCast(compRow, FENSALIX_HelpTopicRow)
        Dim fileRow As FENSALIX_HelpTopicFileRow = TryCast(compRow, FENSALIX_HelpTopicFileRow)
        Dim ret As FENSALIXButtonOption = FENSALIXMessagePresentation.ShowAskCustomQuestion("This is a System Help file, to remove it from help in all users systems you will need to " & _
                                                  "leave the record and set the IsDeleted flag to True" & vbCrLf & "NOTE: This option is only available in Devel", _
                                  "How to Delete", Me.FindForm, CallingControl, _
                                  New FENSALIXButtonOption("Flag IsDeleted", "Flag as Is Deleted (System will flag the row so it will be hidden in Devel ... and eventually be removed from customer's databases)"), _
                                  New FENSALIXButtonOption("Actually Delete", "Delete row (Actually remove the row from the local database, assuming it's not in the user's databases)"), _
                                  New FENSALIXButtonOption("Cancel", "Cancel the delete"))
        ' The branches match on caption text, so these strings must stay identical to the captions
        ' passed to the button options above.
        If ret.Caption = "Flag IsDeleted" Then
            'Mark It as Deleted
            If topicRow IsNot Nothing Then
                topicRow.Table.MarkRowAsDeleted(topicRow)  'MarkRowAsDeleted
            End If
            If fileRow IsNot Nothing Then
                fileRow.Table.MarkRowAsDeleted(fileRow)  'MarkRowAsDeleted
            End If
            ' Flagging leaves the row in the table; the reload makes the grid show the changed
            ' data.
            Grid.ReloadListToShowChangedData()
        ElseIf ret.Caption = "Actually Delete" Then
            PerformDeleteSingleRecord(compRow, True, Nothing)
            FENSALIXSoundPlayer.PlayDeleteSound()
            Try
                ' The row is removed and accepted locally only if it is still Unchanged after the
                ' delete call; any exception from this step is discarded.
                If CType(compRow, DataRow).RowState = DataRowState.Unchanged Then
                    CType(compRow, DataRow).Delete()
                    CType(compRow, DataRow).AcceptChanges()
                End If
            Catch ex As Exception
            End Try
            Grid.ReloadListToShowChangedData()
        ElseIf ret.Caption = "Cancel" Then
        End If
    End Sub

End Class
