' Gathers a report row and thirteen tables that reference it or its data views, and wires them
' together with named and unnamed relations. InitClass must run before the relation calls can read
' column objects through the table getters. ReportID and ReportRow give access to the report only
' when exactly one report row is present. ImportData merges rows from a CCCReportDataSet into
' whichever of these tables share a name with the source tables. Constraint checks are held off
' until all rows are in.
Imports EvlaVan.Data.Common

Public Class CCCReportDataSetBasic
  Inherits TorbeRel.VallaDor.FENSALIXDataSet

  ''' <summary>
  ''' Every table is added before any relation, because each relation reads its column objects
  ''' through the table getters, which look the tables up by name.
  ''' </summary>
  Protected Overrides Sub InitClass()
    EnsureTableIsAdded(CCCObjectFactory.CreateObject(Of CCC_ReportDataTable)(Me))
    EnsureTableIsAdded(CCCObjectFactory.CreateObject(Of CCC_Report_ColumnDataTable)(Me))
    EnsureTableIsAdded(CCCObjectFactory.CreateObject(Of CCC_Report_Column_IndicatorIconDataTable)(Me))
    EnsureTableIsAdded(CCCObjectFactory.CreateObject(Of CCC_DataViewDataTable)(Me))
    EnsureTableIsAdded(CCCObjectFactory.CreateObject(Of CCC_DataView_CriteriaExpressionDataTable)(Me))
    EnsureTableIsAdded(CCCObjectFactory.CreateObject(Of CCC_DataView_FilterExpressionDataTable)(Me))
    EnsureTableIsAdded(CCCObjectFactory.CreateObject(Of CCC_DataView_SortOrderExpressionDataTable)(Me))
    EnsureTableIsAdded(CCCObjectFactory.CreateObject(Of CCC_Report_MessageAttachmentDataTable)(Me))
    EnsureTableIsAdded(CCCObjectFactory.CreateObject(Of CCC_Report_AllocatedLinkDataTable)(Me))
    EnsureTableIsAdded(CCCObjectFactory.CreateObject(Of CCC_Report_AllocatedSubReportDataTable)(Me))
    EnsureTableIsAdded(CCCObjectFactory.CreateObject(Of CCC_DataView_ConditionalFormattingExpressionDataTable)(Me))
    EnsureTableIsAdded(CCCObjectFactory.CreateObject(Of CCC_DataView_CriteriaLinkDataTable)(Me))
    EnsureTableIsAdded(CCCObjectFactory.CreateObject(Of CCC_Report_EnvelopeRecipientDataTable)(Me))

    ' Me.Columns here is the report-column table getter, not a DataTable column collection.
    EnsureRelationIsAdded(Report.ReportIDColumn, Me.Columns.ReportIDColumn, "")
    EnsureRelationIsAdded(Report.ReportIDColumn, Me.Column_IndicatorIcon.ReportIDColumn, "")
    EnsureRelationIsAdded(Report.ReportIDColumn, Me.MessageAttachments.ReportIDColumn, "")
    EnsureRelationIsAdded(Report.ReportIDColumn, Me.AllocatedLinks.ReportIDColumn, "")
    EnsureRelationIsAdded(Report.ReportIDColumn, Me.AllocatedSubReports.ReportIDColumn, "")
    EnsureRelationIsAdded(Report.ReportIDColumn, Me.Report_EnvelopeRecipients.ReportIDColumn, "")

    EnsureRelationIsAdded(Me.Views.DataViewIDColumn, Me.Filters.DataViewIDColumn, "")
    ' Filters has two columns that point at Views, so a filter row can refer both to its own view
    ' and to a linked view. Formats does the same with DataViewID and FilterDataViewID.
    EnsureRelationIsAdded(Me.Views.DataViewIDColumn, Me.Filters.LinkedFilterDataViewIDColumn, "")
    EnsureRelationIsAdded(Me.Views.DataViewIDColumn, Me.Criteria.DataViewIDColumn, "")
    EnsureRelationIsAdded(Me.Views.DataViewIDColumn, Me.SortOrders.DataViewIDColumn, "")
    EnsureRelationIsAdded(Me.Views.DataViewIDColumn, Me.Formats.DataViewIDColumn, "")
    EnsureRelationIsAdded(Me.Views.DataViewIDColumn, Me.Formats.FilterDataViewIDColumn, "")
    EnsureRelationIsAdded(Me.Criteria.DataViewCriteriaExpressionIDColumn, Me.CriteriaLinks.DataViewCriteriaExpressionIDColumn, "")

    ' Here Views is the parent and Report the child. The same two tables are linked twice through
    ' different Report columns, and each link gets its own explicit relation name.
    EnsureRelationIsAdded(Report.ReportDataViewIDColumn, Me.Views.DataViewIDColumn, "_CCC_Report_ReportDataViewID")
    EnsureRelationIsAdded(Report.DataSourceDataViewIDColumn, Me.Views.DataViewIDColumn, "_CCC_Report_DataSourceDataViewID")
  End Sub

  Public ReadOnly Property ReportID() As Guid?
    Get
      ' The result is Nothing for zero rows and also for two or more rows, for example after two
      ' reports have been imported.
      If Report.Count = 1 Then
        Return Report(0).ReportID
      Else
        Return Nothing
      End If
    End Get
  End Property

  Public ReadOnly Property ReportRow() As CCC_ReportRow
    Get
      ' The same single-row rule as ReportID applies. Callers must handle Nothing whenever the
      ' table does not hold exactly one report.
      If Report.Count = 1 Then
        Return Report(0)
      Else
        Return Nothing
      End If
    End Get
  End Property

  Public ReadOnly Property Report() As CCC_ReportDataTable
    Get
      Return CType(Tables.Item("FENSALIX_Report"), CCC_ReportDataTable)
    End Get
  End Property

  Public ReadOnly Property Columns() As CCC_Report_ColumnDataTable
    Get
      Return CType(Tables.Item("CCC_Report_Column"), CCC_Report_ColumnDataTable)
    End Get
  End Property

  Public ReadOnly Property Column_IndicatorIcon() As CCC_Report_Column_IndicatorIconDataTable
    Get
      Return CType(Tables.Item("CCC_Report_Column_IndicatorIcon"), CCC_Report_Column_IndicatorIconDataTable)
    End Get
  End Property

  Public ReadOnly Property Views() As CCC_DataViewDataTable
    Get
      Return CType(Tables.Item("FENSALIX_DataView"), CCC_DataViewDataTable)
    End Get
  End Property

  Public ReadOnly Property Criteria() As CCC_DataView_CriteriaExpressionDataTable
    Get
      Return CType(Tables.Item("CCC_DataView_CriteriaExpression"), CCC_DataView_CriteriaExpressionDataTable)
    End Get
  End Property

  Public ReadOnly Property Filters() As CCC_DataView_FilterExpressionDataTable
    Get
      Return CType(Tables.Item("FENSALIX_DataView_FilterExpression"), CCC_DataView_FilterExpressionDataTable)
    End Get
  End Property

  Public ReadOnly Property SortOrders() As CCC_DataView_SortOrderExpressionDataTable
    Get
      Return CType(Tables.Item("CCC_DataView_SortOrderExpression"), CCC_DataView_SortOrderExpressionDataTable)
    End Get
  End Property

  Public ReadOnly Property Formats() As CCC_DataView_ConditionalFormattingExpressionDataTable
    Get
      Return CType(Tables.Item("CCC_DataView_ConditionalFormattingExpression"), CCC_DataView_ConditionalFormattingExpressionDataTable)
    End Get
  End Property

  Public ReadOnly Property CriteriaLinks() As CCC_DataView_CriteriaLinkDataTable
    Get
      Return CType(Tables.Item("FENSALIX_DataView_CriteriaLink"), CCC_DataView_CriteriaLinkDataTable)
    End Get
  End Property

  Public ReadOnly Property MessageAttachments() As CCC_Report_MessageAttachmentDataTable
    Get
      Return CType(Tables.Item("CCC_Report_MessageAttachment"), CCC_Report_MessageAttachmentDataTable)
    End Get
  End Property

  Public ReadOnly Property AllocatedLinks() As CCC_Report_AllocatedLinkDataTable
    Get
      Return CType(Tables.Item("CCC_Report_AllocatedLink"), CCC_Report_AllocatedLinkDataTable)
    End Get
  End Property

  Public ReadOnly Property AllocatedSubReports() As CCC_Report_AllocatedSubReportDataTable
    Get
      Return CType(Tables.Item("FENSALIX_Report_AllocatedSubReport"), CCC_Report_AllocatedSubReportDataTable)
    End Get
  End Property

  Public ReadOnly Property Report_EnvelopeRecipients() As CCC_Report_EnvelopeRecipientDataTable
    Get
      Return CType(Tables.Item("CCC_Report_EnvelopeRecipient"), CCC_Report_EnvelopeRecipientDataTable)
    End Get
  End Property

  'As this class will probably always be used to store data for a report for which the parent definition exists, we have to merge in.
  Public Sub ImportData(ByVal r As CCCReportDataSet)
    ' Constraints are switched off so rows can be copied in any order without per-row constraint
    ' failures. They are checked all at once when enforcement is turned back on below.
    Me.EnforceConstraints = False
    For Each tsource As DataTable In r.GetTablesInInsertOrder
      Dim tdest As DataTable = Me.FindTableByTableName(tsource.TableName)
      ' Source tables with no table of the same name here are skipped silently.
      If tdest IsNot Nothing Then
        For Each row As DataRow In tsource.Select
          ' ImportRow copies the row's values and its RowState, so the destination keeps each
          ' row's original change status.
          tdest.ImportRow(row)
        Next
      End If
    Next

    Try
      ' Turning EnforceConstraints back on validates all the imported rows together. A violation
      ' throws and is passed on to the caller.
      Me.EnforceConstraints = True
    Catch ex As Exception
      Throw
    End Try
  End Sub
End Class
