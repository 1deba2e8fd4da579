' Deletes the Azure AD data source rows selected in a grid through the table adapter's
' DeleteAzureADData call rather than a plain row delete. Both single and multiple selections are
' confirmed with the user first, using the data source caption as the type name. The multi-row
' path runs every delete inside one transaction scope. Any error is rethrown as a formatted
' exception, and a delete sound and grid reload follow success.
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCTeamDeleteCommand
    Inherits CCCGridDeleteNoneFixedDataCommand

    Protected Overrides Sub ExecuteCore(ByVal ctl As Control)

        MyBase.ExecuteCore(ctl)

    End Sub


    Protected Overrides Sub DeleteSingleRecord(ByVal CallingControl As Control)

        Dim Row As CCC_AzureAD_DataSourceRow = DirectCast(Grid.SelectedRow, CCC_AzureAD_DataSourceRow)
        Dim Table As CCC_AzureAD_DataSourceDataTable = DirectCast(Me.Table, CCC_AzureAD_DataSourceDataTable)

        Dim TypeString As String = Table.DataSourceDefinition.DataSourceRow.Caption

        If PromptUserToConfirmDelete(TypeString, 1, True, Row.GetRowDescription(), CallingControl, {Row}) Then

            Try
                ' The True flag and the row are passed straight to the adapter along with the
                ' row's data source ID.
                Table.TableAdapter.DeleteAzureADData(Row.AzureADDataSourceID.GetValueOrDefault(), True, Row)

            Catch ex As Exception

                ' Should never occur unless database consistency or referential constrains are broken.
                Throw CCCSQLErrorFormatter.CreateMeaningfulException(ex, Table, Nothing, Nothing)

            End Try

            ' Indicate Data Change
            CCCSoundPlayer.PlayDeleteSound()

            ' Reloads the list so the grid reflects a delete that was made through the adapter,
            ' not the local table.
            Grid.ReloadListToShowChangedData()

        End If

    End Sub

    Protected Overrides Sub DeleteMultipleRecords(ByVal CallingControl As Control)
        Dim rows() As CCCDataRow = Grid.SelectedRows
        Dim Table As CCC_AzureAD_DataSourceDataTable = DirectCast(Me.Table, CCC_AzureAD_DataSourceDataTable)

        Dim TypeString As String = Me.Table.DataSourceDefinition.DataSourceRow.Caption

        If PromptUserToConfirmDelete(TypeString, rows.Length, True, "", CallingControl, rows) Then

            ' Stays False when the selection is empty, so the sound and reload are skipped if no
            ' row was deleted.
            Dim Deleted As Boolean = False

            Try
                Using tx As New CCCTransactionScope()

                    ' Each selected row is cast to the data source row type; a row of another type
                    ' throws inside the try and is reformatted.
                    For Each Row As CCC_AzureAD_DataSourceRow In rows

                        Table.TableAdapter.DeleteAzureADData(Row.AzureADDataSourceID.GetValueOrDefault(), True, Row)

                        Deleted = True

                    Next

                    ' Marked complete only after every delete has returned; an exception before
                    ' this leaves the scope incomplete when Using disposes it.
                    tx.Complete()

                End Using

            Catch ex As Exception

                ' Should never occur unless database consistency or referential constrains are broken.
                Throw CCCSQLErrorFormatter.CreateMeaningfulException(ex, Table, Nothing, Nothing)

            End Try

            If Deleted Then ' Indicate Data Change
                CCCSoundPlayer.PlayDeleteSound()

                Grid.ReloadListToShowChangedData()
            End If

        End If
    End Sub

End Class
