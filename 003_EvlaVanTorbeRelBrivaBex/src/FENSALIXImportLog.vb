' Shows a grid of import log entries filtered by the import definition chosen in a combo box.
' Initialise fills the combo's lookup with import definitions, optionally preselects the given
' row's definition, and then loads the grid once. While m_blnIsInitialising is set, the combo's
' change handler skips reloading, so setting the lookup and selection does not trigger extra
' loads.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXImportLog

    Private m_blnIsInitialising As Boolean = False

#Region " Public Functions"
    Public Sub Initialise(ByVal Row As FENSALIX_FileImportDefinitionRow)
        Me.m_blnIsInitialising = True
        Try
            Dim importDefinitionTable As FENSALIX_FileImportDefinitionDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_FileImportDefinitionDataTable)()
            Dim importDefinitionView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(importDefinitionTable)
            Dim importDefinitionLookup As FENSALIXLookup = New FENSALIXLookup(importDefinitionTable, importDefinitionView)
            Me.cboImportDefinition.Lookup = (importDefinitionLookup)
            If Row IsNot Nothing Then
                Me.cboImportDefinition.SelectedValue = Row.FileImportDefinitionID
            End If
        Finally
            ' Reset in Finally so a failure while filling the combo does not leave later selection
            ' changes ignored.
            Me.m_blnIsInitialising = False
        End Try

        Me.LoadGrid()
    End Sub
#End Region


#Region " Private Functions"

    Private Sub LoadGrid()
        Dim table As FENSALIX_FileImportLogDataTable = Me.grdImportLog.GetTable(Of FENSALIX_FileImportLogDataTable)()
        Dim view As FENSALIXDataViewDataSet = Me.grdImportLog.GetView(table)
        ' Sort order and column layout are applied only on the grid's first setup; later calls
        ' just refilter and rebind.
        If (Not Me.grdImportLog.GetHasBeenInitialised) Then
            view.SortOrders.SetColumnSortOrder(SortDirection.Descending, table.ImportedDateColumn)
            view.Columns.AddPKColumns()
            view.Columns.EnsureColumnsAreSelected(True, False, _
                                                  table.ImportedByColumn, _
                                                  table.ImportedDateColumn, _
                                                  table.OriginalSourceColumn)
            Dim col As FENSALIX_DataView_ColumnRow = view.Columns.EnsureColumnIsSelected(True, False, table.FileImportDefinitionNameColumn)
            col.ColumnWidth = 50
        End If

        ' Runs on every load so the grid follows the current combo selection.
        view.Filters.SetOrRemoveColumnFilter(table.FileImportDefinitionIDColumn, Me.cboImportDefinition.SelectedValue)
        Me.grdImportLog.SetDataSource(table, view)

    End Sub

#End Region

    Private Sub cboImportDefinition_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboImportDefinition.SelectedValueChanged
        If Not Me.m_blnIsInitialising Then
            Me.LoadGrid()
        End If
    End Sub
End Class
