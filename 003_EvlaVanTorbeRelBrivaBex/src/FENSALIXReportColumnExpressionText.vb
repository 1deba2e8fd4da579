' A user control that edits a report column's expression text over the column's lookup data
' source. Initialise must be called first. It stores the column row and enables the editor only
' when the column allows expression text and a lookup data source is found. The default button
' builds a comma-joined expression from the lookup's description columns. It asks before
' overwriting text that is already there.
Imports EvlaVan.TorbeRel.VallaDor
Imports System.Text
Imports System.ComponentModel

<ToolboxItem(True), DesignTimeVisible(True)> _
Public Class FENSALIXReportColumnExpressionText

    Private m_ReportColumnRow As FENSALIX_Report_ColumnRow = Nothing

    Public Sub Initialise(ByVal Report As FENSALIXReportDataSet, ByVal ReportColumnRow As FENSALIX_Report_ColumnRow)
        FENSALIXCheck.CheckNotNothing(Report, "Report")
        FENSALIXCheck.CheckNotNothing(ReportColumnRow, "ReportColumnRow")
        ' This field stays Nothing until Initialise runs, and the click handler checks for that.
        m_ReportColumnRow = ReportColumnRow
        SetupReportColumnExpressionTextEditor(Report)
    End Sub

    Private Sub SetupReportColumnExpressionTextEditor(ByVal Report As FENSALIXReportDataSet)
        If m_ReportColumnRow.IsReportColumnExpressionTextApplicable Then
            Dim lookupDataSource As FENSALIXDataSourceDataSet = m_ReportColumnRow.FindLookupDataSource()
            If (lookupDataSource IsNot Nothing) Then

                txtReportColumnExpressionText.Enabled = True
                btnUseDefaultReportColumnExpressionText.Enabled = True

                ' The editor is set up for a String result, which matches the concatenated text
                ' the default builds.
                Dim ColumnDataType As Type = GetType(String)
                Dim ReportDataSet As FENSALIXReportDataSet = CType(m_ReportColumnRow.Table.DataSet, FENSALIXReportDataSet)

                txtReportColumnExpressionText.ExpressionType = ColumnType.Unspecified
                ' The report's OriginalDataSet is passed, not Report itself, along with the column
                ' caption and its aggregation type.
                txtReportColumnExpressionText.Initialise(lookupDataSource, ColumnType.Unspecified, ColumnDataType, lookupDataSource.GetDBObjectName(), CType(Report.OriginalDataSet, FENSALIXReportDataSet), m_ReportColumnRow.Caption, m_ReportColumnRow.ColumnAggregationTypeID)
            Else
                ' Both failing branches disable the text box and the default button together.
                txtReportColumnExpressionText.Enabled = False
                btnUseDefaultReportColumnExpressionText.Enabled = False
            End If
        Else
            txtReportColumnExpressionText.Enabled = False
            btnUseDefaultReportColumnExpressionText.Enabled = False
        End If
    End Sub

    Public Property ReportColumnExpressionText() As String
        Get
            Return txtReportColumnExpressionText.Text
        End Get
        Set(ByVal value As String)
            txtReportColumnExpressionText.Text = value
        End Set
    End Property

    Private Function GetDefaultReportColumnExpressionText(ByVal LookupDataSource As FENSALIXDataSourceDataSet) As String
        FENSALIXCheck.CheckNotNothing(LookupDataSource, "LookupDataSource")

        Dim ReportColumnExpressionText As New StringBuilder()
        ' Example: a non-OLEDB source named T with description columns Name (String) and Code
        ' (Int32) gives "[T].[Name] + ',' + CAST([T].[Code] AS VARCHAR(MAX))". If there are no
        ' description columns, the result is an empty string.
        For Each DataSourceColumn As FENSALIX_DataSource_ColumnRow In LookupDataSource.Columns.GetDescriptionColumns()
            If ReportColumnExpressionText.Length > 0 Then
                ReportColumnExpressionText.Append(" + ',' + ")
            End If
            Dim TableName As String
            ' OLEDB sources are addressed by their caption and all others by their data source
            ' name. The name is the same on every pass of the loop.
            If LookupDataSource.IsOLEDB Then
                TableName = LookupDataSource.DataSourceRow.Caption
            Else
                TableName = LookupDataSource.DataSourceRow.DataSourceName
            End If
            ' CodeDataType is compared to "system.string" without regard to case. Every other type
            ' is cast, so the concatenation stays textual.
            If String.Equals(DataSourceColumn.CodeDataType, "system.string", StringComparison.OrdinalIgnoreCase) Then
                ReportColumnExpressionText.Append(String.Format("[{0}].[{1}]", TableName, DataSourceColumn.DataSourceColumnName))
            Else
                ReportColumnExpressionText.Append(String.Format("CAST([{0}].[{1}] AS VARCHAR(MAX))", TableName, DataSourceColumn.DataSourceColumnName))
            End If
        Next

        Return ReportColumnExpressionText.ToString()

    End Function

    Private Sub btnUseDefaultReportColumnExpressionText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUseDefaultReportColumnExpressionText.Click

        If m_ReportColumnRow IsNot Nothing Then
            ' OrElse short-circuits, so empty text is replaced without a prompt. Only non-empty
            ' text needs confirmation.
            If Len(txtReportColumnExpressionText.Text) <= 0 OrElse FENSALIXMessagePresentation.ShowAskQuestion("Do you want to replace the current Report Column Expression Text with the default for the current lookup column", "Confirm Replace Report Column Expression Text", FindForm(), btnUseDefaultReportColumnExpressionText) Then
                ' The lookup is found again at click time. If none is found, the text is left as
                ' it was.
                Dim lookupDataSource As FENSALIXDataSourceDataSet = m_ReportColumnRow.FindLookupDataSource()
                If (lookupDataSource IsNot Nothing) Then
                    txtReportColumnExpressionText.Text = GetDefaultReportColumnExpressionText(lookupDataSource)
                End If
            End If
        End If
    End Sub
End Class
