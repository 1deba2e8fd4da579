''' <summary>
''' Data table of the sub-reports allocated to a report.
''' </summary>
Public Class FENSALIX_Report_AllocatedSubReportDataTable
    Inherits baseFENSALIX_Report_AllocatedSubReportDataTable

    ''' <summary>
    ''' Which allocated rows a list or a loop works on: SubReport(s) are the rows that are not
    ''' attachments (a missing IsAttachment counts as not an attachment), Attachment the attached
    ''' ones; every other value takes all rows. None also tells the details form that no
    ''' attachment may be chosen.
    ''' </summary>
    Public Enum SubReportFilterType
        None = 0
        All
        NoFilter
        ReportsAndMessages
        SubReport
        SubReports = SubReport
        Attachment
    End Enum

    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()
        MyBase.New()
    End Sub

    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
        MyBase.New()
    End Sub

    ''' <summary>The rows of the given kind (all by default) in SubReportOrder.</summary>
    Public Function SelectOrdered(Optional ByVal Filter As SubReportFilterType = SubReportFilterType.All) As FENSALIX_Report_AllocatedSubReportRow()
        Dim strFilter As String = ""
        Select Case Filter
            Case SubReportFilterType.SubReport
                strFilter = String.Format("{0} IS NULL OR {0} = False", IsAttachmentColumn.ColumnName)
            Case SubReportFilterType.Attachment
                strFilter = String.Format("{0} = True", IsAttachmentColumn.ColumnName)
        End Select
        Return [Select](strFilter, SubReportOrderColumn.ColumnName)
    End Function

    Public Function CountOfSubReports(ByVal Filter As SubReportFilterType) As Integer
        Return SelectOrdered(Filter).Length
    End Function

    ''' <summary>The report definition of a sub-report, Nothing when it cannot be found.</summary>
    Public Function GetSubReport(ByVal SubReportID As Guid) As FENSALIXReportDataSet
        Return FENSALIXMetaData.FindReport(SubReportID, Nothing, Me.UserProps)
    End Function

    ''' <summary>Renumbers the rows 1..n in their current order, closing any gaps.</summary>
    Public Sub RecalculateSubReportOrder()
        Dim Order As Short = 0
        For Each Row As FENSALIX_Report_AllocatedSubReportRow In SelectOrdered(SubReportFilterType.All)
            Order += 1S
            Row.SetItemDataIfChanged(SubReportOrderColumn, Order)
        Next
    End Sub

    ''' <summary>Drops the sub-report definitions the rows hold, so they are read again when next needed.</summary>
    Public Sub ClearLoadedSubReports()
        For Each Row As FENSALIX_Report_AllocatedSubReportRow In Me.Select()
            Row.m_Report = Nothing
        Next
    End Sub

    ''' <summary>
    ''' Sets each row's SubReportType text from its attachment, separate and location settings.
    ''' </summary>
    Public Sub UpdateSubReportTypes()
        For Each Row As FENSALIX_Report_AllocatedSubReportRow In Me.Select()
            Dim TypeText As String = Nothing
            If Row.IsAttachment.GetValueOrDefault() Then
                TypeText = "Attachment"
            ElseIf Row.IsLinkedSeparateSubReport.GetValueOrDefault() Then
                TypeText = "Separate Linked Sub Report"
            ElseIf Row.SubReportLocation.HasValue Then
                Select Case Row.SubReportLocation.Value
                    Case SubReportLocation.DrillThrough
                        TypeText = "Drillthrough Report"
                    Case SubReportLocation.Linked
                        TypeText = "Linked Sub Report"
                    Case SubReportLocation.Container
                        TypeText = "Sub Report"
                End Select
            End If
            Row.SetItemDataIfChanged(SubReportTypeColumn, If(TypeText Is Nothing, CObj(DBNull.Value), TypeText))
        Next
    End Sub

    ''' <summary>
    ''' The view for the grids that list the allocated rows, in SubReportOrder. ShowLinkDetails
    ''' adds the type, link and drillthrough columns; the name column is captioned for a report or
    ''' a message; the filter type limits the rows as in SelectOrdered.
    ''' </summary>
    Public Function CreateDataViewForPickSubreportWizardStep(ByVal ShowLinkDetails As Boolean, ByVal IsReport As Boolean, ByVal Filter As SubReportFilterType) As FENSALIXDataViewDataSet
        Dim dstView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(Me)
        dstView.Columns.AddPKColumns()
        dstView.Columns.EnsureColumnsAreSelected(False, False, {ReportIDColumn, SubReportIDColumn, SubReportOrderColumn, IsAttachmentColumn,
                                                                IsDrillthroughReportColumn, IsLinkedSeparateSubReportColumn, DataSourceLinkIDColumn})
        dstView.Columns.EnsureColumnIsSelected(True, False, ReportNameColumn).Caption = If(IsReport, "Sub Report", "Sub Message")
        If ShowLinkDetails Then
            dstView.Columns.EnsureColumnsAreSelected(True, False, {SubReportTypeColumn, LinkDescriptionColumn, DrillthroughColumnNameColumn})
        End If
        Select Case Filter
            Case SubReportFilterType.SubReport
                dstView.Filters.SetColumnFilter(IsAttachmentColumn, True, FilterOperator.OperatorNotEqualsAllowBlank)
            Case SubReportFilterType.Attachment
                dstView.Filters.SetColumnFilter(IsAttachmentColumn, True)
        End Select
        dstView.SortOrders.SetColumnSortOrder(SortDirection.Ascending, SubReportOrderColumn)
        Return dstView
    End Function

End Class
