' Extends the reports-with-data-source-links table with views for the report context panel and the
' pick-subreport wizard step, and with printable-item rows added in memory.
' CreateDataViewForContextPanel sets columns and sort, then hands over to
' UpdateDataViewForContextPanel for filters. A subclass can extend those filters through
' AdditionalFiltersToApply, and the wizard view builds on the context panel view. A flag for
' ignoring the report screen context is kept per table and carried across Clone.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Imports EvlaVan
Public Class FENSALIX_vReportsWithDataSourceLinksDataTable
  Inherits baseFENSALIX_vReportsWithDataSourceLinksDataTable

#Region "Class Variables"

''' <summary>
''' Starts True; Clone copies it to the new table.
''' </summary>
Private m_blnIgnoreReportScreenContextWhenLoading As Boolean = True

#End Region

#Region "Constructors"

''' <summary>
''' Warns, without failing the build, when called directly instead of through the object factory.
''' </summary>
<Obsolete("Use FENSALIXObjectFactory to create this DataTable", False)>
Public Sub New()
End Sub

''' <summary>
''' The argument is unused. It only gives a signature that differs from the obsolete one, so derived
''' code can construct without the warning.
''' </summary>
Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
  MyBase.New()
End Sub

#End Region

#Region "Methods"

Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
      MyBase.JustBuiltSelectCommandText(CommandText)
End Sub

Public Overrides Sub InitVars()
    MyBase.InitVars()
    ' A value of -1 removes the length limit on report names, so long descriptions passed to
    ' AddRow are accepted.
    ReportNameColumn.MaxLength = -1
End Sub

Public Property IgnoreReportScreenContextWhenLoading() As Boolean
  Get
    Return m_blnIgnoreReportScreenContextWhenLoading
  End Get
  Set(Value As Boolean)
    m_blnIgnoreReportScreenContextWhenLoading = Value
  End Set
End Property

Public Overrides Function Clone() As DataTable
  Dim ret As DataTable = MyBase.Clone
  ' The flag is a field, not a column, so it is set on the copy here.
  CType(ret, FENSALIX_vReportsWithDataSourceLinksDataTable).IgnoreReportScreenContextWhenLoading = Me.IgnoreReportScreenContextWhenLoading
  Return ret
End Function

''' <summary>
''' Add a Row to the table
''' </summary>
''' <param name="LinkIDForItems">The ID of the Link (DataSourceLinkID from FENSALIX_DataSourceLinks)</param>
''' <param name="PrintableItem">The object to store as the Item</param>
''' <param name="Description">What to show for the user in the list</param>
Public Function AddRow(LinkIDForItems As Guid, PrintableItem As Object, Description As String) As FENSALIX_vReportsWithDataSourceLinksRow

  ' Fails on a missing item; the description and link ID are not checked.
  FENSALIXCheck.CheckNotNothing(PrintableItem, "PrintableItem")
  ' The row describes an in-memory standard report. It has new GUIDs for report and data source,
  ' IsReport as the only type flag set, a fixed link name, and the description stored as the
  ' report name the list shows.
  Dim row As FENSALIX_vReportsWithDataSourceLinksRow = NewRow()
  row.DataSourceLinkID = LinkIDForItems
  row.LinkName = "Printable Items"
  row.ReportID = New System.Guid
  row.ReportSourceID = ReportSource.Standard ' Standard Report
  row.DataSourceID = New System.Guid
  row.IsMessage = False
  row.IsReport = True
  row.IsPaper = False
  row.IsChart = False
  row.IsGrid = False
  row.IsDocument = False
  row.IsExport = False
  row.IsEmail = False
  row.IsEnvelope = False
  row.IsNotification = False
  row.IsSMS = False
  row.IsTeams = False
  row.PrintableItem = PrintableItem
  row.ReportName = Description
  Me.Rows.Add(row)

  Return row

End Function

Public Overridable Function CreateDataViewForContextPanel(IsMessageView As Boolean, ContextDataSourceID As Guid) As FENSALIXDataViewDataSet

  Dim dstView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(Me)
  dstView.Columns.AddAllColumns(False, False)
  dstView.Columns.EnsureColumnsAreSelected(True, False, ReportNameColumn)
  dstView.Columns.EnsureColumnsAreSelected(False, False, ScreenContextColumn)

  Dim colInfo As FENSALIX_DataView_ColumnRow = dstView.Columns.EnsureColumnIsSelected(True, False, TooltipColumn)
  colInfo.UseIndicatorIcon = True
  colInfo.ColumnWidth = 30

  dstView.SortOrders.SetColumnSortOrder(SortDirection.Ascending, ReportNameColumn)
  ' Filters are set in the shared update step, so a view built here and one refreshed later get
  ' the same filters.
  UpdateDataViewForContextPanel(dstView, IsMessageView, ContextDataSourceID)

  Return dstView

End Function

Public Overridable Sub UpdateDataViewForContextPanel(dstView As FENSALIXDataViewDataSet, IsMessageView As Boolean, ContextDataSourceID As Guid)

  Dim flt As FENSALIX_DataView_FilterExpressionDataTable = dstView.Filters
  ' Clearing the system-added expressions first lets this run again on the same view without
  ' stacking duplicate criteria, while filters the user entered stay.
  flt.RemoveAllNonUserExpressions()
  flt.SetColumnFilter(ReportSourceIDColumn, ReportSource.Standard)
  flt.SetColumnFilter(ReportIDToReplaceColumn, Nothing, FilterOperator.OperatorNotIsBlank)

  ' There are two blocks, joined by Or at the start of the second. The first matches reports
  ' linked to the context through a child or parent link but on another data source. The second
  ' matches reports on the context source itself that are linked to its screens. Both must match
  ' the message or non-message kind. Example: with context X, a report on Y whose parent source is
  ' X passes the first block, while a report on X passes only through the second.
  flt.StartBracketBlock()

  flt.StartBracketBlock()
  flt.AddRow(LogicAndOr.And, ChildDataSourceIDColumn, FilterOperator.OperatorEquals, ContextDataSourceID, False)
  flt.AddRow(LogicAndOr.Or, ParentDataSourceIDColumn, FilterOperator.OperatorEquals, ContextDataSourceID, False)
  flt.EndBracketBlock()

  flt.AddRow(LogicAndOr.And, DataSourceIDColumn, FilterOperator.OperatorNotEquals, ContextDataSourceID, False)

  If IsMessageView = True Then
      flt.AddRow(LogicAndOr.And, IsMessageColumn, FilterOperator.OperatorEquals, True, False)
    Else
      flt.AddRow(LogicAndOr.And, IsMessageColumn, FilterOperator.OperatorEquals, False, False)
    End If
    flt.EndBracketBlock()

    flt.StartBracketBlock()
    flt.AddRow(LogicAndOr.Or, DataSourceIDColumn, FilterOperator.OperatorEquals, ContextDataSourceID, False)
    flt.AddRow(LogicAndOr.And, IsLinkedToDataSourceScreensColumn, FilterOperator.OperatorEquals, True, False)

    If IsMessageView = True Then
      flt.AddRow(LogicAndOr.And, IsMessageColumn, FilterOperator.OperatorEquals, True, False)
    Else
      flt.AddRow(LogicAndOr.And, IsMessageColumn, FilterOperator.OperatorEquals, False, False)
    End If
    flt.EndBracketBlock()

    ' Runs after the built-in filters, so an override can narrow them further; here it adds
    ' nothing.
    AdditionalFiltersToApply(dstView, IsMessageView, ContextDataSourceID)

    flt = Nothing

    If IsMessageView = True Then
      ' This lookup relies on the report name column being in the view, which
      ' CreateDataViewForContextPanel adds.
      dstView.Columns.FindByDataViewColumnName(ReportNameColumn.ColumnName).Caption = "Message Name"
    End If

  End Sub

  Protected Overridable Sub AdditionalFiltersToApply(dstView As FENSALIXDataViewDataSet, ByVal IsMessageView As Boolean, ByVal contextDataSourceID As Guid)

  End Sub

  Public Function CreateDataViewForPickSubreportWizardStep(IsMessageView As Boolean, ContextDataSourceID As Guid) As FENSALIXDataViewDataSet

    Dim dstView As FENSALIXDataViewDataSet = CreateDataViewForContextPanel(IsMessageView, ContextDataSourceID)

    Dim flt As FENSALIX_DataView_FilterExpressionDataTable = dstView.Filters

    ' Added after the context panel filters with And, so only the paper or chart reports from that
    ' list remain.
    flt.StartBracketBlock()
    flt.AddRow(LogicAndOr.And, IsPaperColumn, FilterOperator.OperatorEquals, True, False)
    flt.AddRow(LogicAndOr.Or, IsChartColumn, FilterOperator.OperatorEquals, True, False)
    flt.EndBracketBlock()

    Return dstView

  End Function

Public Overrides Function GetAdditionalDataSourcesForInvalidateCache() As String()
  ' Cache invalidation for this view uses the same data sources as the report table.
  Return FENSALIX_ReportDataTable.GetReportsDataSourcesForInvalidateCache()
End Function

#End Region

End Class
