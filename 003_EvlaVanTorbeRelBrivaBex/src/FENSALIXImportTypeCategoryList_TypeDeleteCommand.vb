' Delete command for the import type grid. It stays disabled while any selected row is fixed or
' the advanced tasks feature is off. It deletes either the selected rows alone or, when Ctrl is
' held, each row's import type through DeleteImportType. Single and multiple deletes follow the
' same order: confirm with the user, delete in storage, play the delete sound, drop the rows from
' the in-memory table, then reload the grid. Failures are rethrown when optimising for debugging
' and otherwise shown as a message.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXImportTypeCategoryList_TypeDeleteCommand
    Inherits FENSALIXGridDeleteCommand

    Private m_strIsFixedColumnName As String = "IsFixed"

    <System.ComponentModel.DefaultValue("IsFixed")> _
    Public Property IsFixedColumnName() As String
        Get
            Return m_strIsFixedColumnName
        End Get
        Set(ByVal value As String)
            m_strIsFixedColumnName = value
        End Set
    End Property

    Public Overrides Function GetIsEnabled() As Boolean
        Dim booEnabled As Boolean = MyBase.GetIsEnabled()

        ' AndAlso short-circuits, so the fixed check below runs only when both the base and the
        ' feature allow deleting.
        booEnabled = booEnabled AndAlso FENSALIXFeatures.IsAdvancedTasksFeatureEnabled

        If booEnabled Then

            Dim colIsFixed As DataColumn = Me.Table.Columns(Me.IsFixedColumnName)

            ' The fixed check is skipped when nothing is selected or the selected row comes from a
            ' different table type, which leaves the result as computed so far.
            If Me.Grid.SelectedRow IsNot Nothing AndAlso Me.Table.GetType Is Me.Grid.SelectedRow.Table.GetType Then

                Dim booIsFixed As Boolean

                For Each rowTypeCategory As FENSALIXDataRow In Me.Grid.SelectedRows
                    Try
                        booIsFixed = CType(rowTypeCategory.GetItemData(colIsFixed), Boolean)
                        ' One fixed row disables the command for the whole selection. For example,
                        ' three rows with IsFixed False, True, False end with False.
                        booEnabled = booEnabled AndAlso (Not booIsFixed)
                    Catch ex As Exception
                        Throw
                    End Try
                Next

            End If
        End If

        Return booEnabled

    End Function

    Protected Overrides Sub DeleteSingleRecord(ByVal CallingControl As Control)
        Dim rowImportTypeCategory As FENSALIX_FileImportTypeRow = DirectCast(Me.Grid.SelectedRow, FENSALIX_FileImportTypeRow)
        Dim tblImportTypeCategory As FENSALIX_FileImportTypeDataTable = DirectCast(Me.Table, FENSALIX_FileImportTypeDataTable)
        Dim strRowDescription As String = tblImportTypeCategory.DataSourceDefinition.DataSourceRow.Caption

        ' Child deletion needs AutoDeleteChildData, which the list sets to True, and Ctrl held at
        ' the moment the delete runs.
        Dim booIsChildDeleteEnabled As Boolean = (Me.Grid IsNot Nothing AndAlso Me.AutoDeleteChildData AndAlso My.Computer.Keyboard.CtrlKeyDown)

        If PromptUserToConfirmDelete(strRowDescription, 1, booIsChildDeleteEnabled, rowImportTypeCategory.GetRowDescription, CallingControl, New FENSALIXDataRow() {rowImportTypeCategory}) Then

            Try
                If booIsChildDeleteEnabled Then
                    tblImportTypeCategory.TableAdapter.DeleteImportType(rowImportTypeCategory.FileImportTypeID.GetValueOrDefault())
                Else
                    Dim dvs As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(Me.Table)
                    ' The filter matches the selected row by primary key, so the adapter delete
                    ' covers only that record.
                    FENSALIXDataSetLibrary.AddFilterForRelatedRows(dvs.Filters, New DataRow() {rowImportTypeCategory}, Me.Table.PrimaryKey, Me.Table.PrimaryKey)

                    ' In this branch booIsChildDeleteEnabled is always False.
                    Me.Table.TableAdapter.Delete(Me.Table, dvs, booIsChildDeleteEnabled)
                End If

                FENSALIXSoundPlayer.PlayDeleteSound()

                ' Removal failures are ignored, so the grid reload still runs after the stored
                ' delete.
                Try
                    Me.Table.Rows.Remove(rowImportTypeCategory)
                Catch

                End Try

                Me.Grid.ReloadListToShowChangedData()

            Catch ex As Exception
                If FENSALIXEnvironmentLibrary.ShouldOptimiseForDebugging Then Throw
                FENSALIXMessagePresentation.ShowExceptionMessage(ex, Nothing, CallingControl)
            End Try
        End If
    End Sub
    Protected Overrides Sub DeleteMultipleRecords(ByVal CallingControl As Control)
        Dim arrRows() As FENSALIXDataRow = Me.Grid.SelectedRows

        Dim tblImportTypeCategory As FENSALIX_FileImportTypeDataTable = DirectCast(Me.Table, FENSALIX_FileImportTypeDataTable)
        Dim strRowDescription As String = Me.Table.DataSourceDefinition.DataSourceRow.Caption
        Dim booIsChildDeleteEnabled As Boolean = (Me.Grid IsNot Nothing AndAlso Me.AutoDeleteChildData AndAlso My.Computer.Keyboard.CtrlKeyDown)

        ' Multiple rows get an empty row description, and the count is the number of selected
        ' rows.
        If PromptUserToConfirmDelete(strRowDescription, arrRows.Length, booIsChildDeleteEnabled, "", CallingControl, arrRows) Then

            Try
                If booIsChildDeleteEnabled Then
                    ' Complete is called only after every row's DeleteImportType returns; an
                    ' exception leaves the Using block without it.
                    Using tx As New FENSALIXTransactionScope


                        For Each rowImportTypeCategory As FENSALIX_FileImportTypeRow In arrRows
                            tblImportTypeCategory.TableAdapter.DeleteImportType(rowImportTypeCategory.FileImportTypeID.GetValueOrDefault())
                        Next
                        tx.Complete()
                    End Using
                Else

                    Dim dvs As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(Me.Table)
                    FENSALIXDataSetLibrary.AddFilterForRelatedRows(dvs.Filters, arrRows, Me.Table.PrimaryKey, Me.Table.PrimaryKey)
                    Me.Table.TableAdapter.Delete(Me.Table, dvs)
                End If

                FENSALIXSoundPlayer.PlayDeleteSound()

                Try
                    ' The Try wraps the whole loop, so the first failed removal leaves the
                    ' remaining rows in the local table.
                    For Each rowSectionDefinition As DataRow In arrRows
                        Me.Table.Rows.Remove(rowSectionDefinition)
                    Next
                Catch

                End Try

                Me.Grid.ReloadListToShowChangedData()

            Catch ex As Exception
                If FENSALIXEnvironmentLibrary.ShouldOptimiseForDebugging Then Throw
                FENSALIXMessagePresentation.ShowExceptionMessage(ex, Nothing, CallingControl)
            End Try
        End If

    End Sub
End Class
