' Shows an API audit-trail record as read-only and fills a grid with the audit-trail rows whose
' link ID matches that record.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXAuditTrailAPIDetailsForm

#Region "Function(s)"

    Public Overrides Sub InitialiseFormForDataRow(ByVal Row As VallaDor.FENSALIX_AuditTrail_APIRow, ByVal MakeFieldsReadOnly As Boolean)
        ' The caller's flag is overridden, so the base form always receives True.
        MakeFieldsReadOnly = True
        MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)

        SetupGrid()
    End Sub

    Protected Overridable Sub SetupGrid()
        Dim ATTable As FENSALIX_AuditTrailDataTable = Me.grdAuditTrail.GetTable(Of FENSALIX_AuditTrailDataTable)()
        Dim View As FENSALIXDataViewDataSet = Me.grdAuditTrail.GetView(ATTable)

        ' Column choice, the 450 width and the sort order are applied only when the grid reports
        ' it needs initialising.
        If Me.grdAuditTrail.GetNeedsToBeInitialised Then
            View.Columns.EnsureColumnsAreSelected(True, False, ATTable.TableNameColumn, ATTable.ChangeInfoColumn)
            View.Columns.EnsureColumnIsSelected(True, False, ATTable.ChangeInfoColumn).ColumnWidth = 450

            View.SortOrders.SetColumnsSortOrderUsingAllVisibleColumns()
        End If

        ' A blank link ID is replaced with Guid.Empty, so the filter always receives a value.
        Dim AuditTrailLookupID As Object = FENSALIXBlankLibrary.NoBlank(DataRow.AuditTrailAPILinkID, Guid.Empty)
        View.Filters.SetColumnFilter(ATTable.AuditTrailAPILinkIDColumn, AuditTrailLookupID)

        Me.grdAuditTrail.SetDataSource(ATTable, View)
    End Sub

#End Region

End Class
