''' <summary>
''' Class used to load data into a report, but not from the database but with sample data, used by functions that need sample data, 
''' but not from the database.  (i.e.  Report Designer, Paper layout designer)
''' </summary>
Public Class FENSALIXSampleReportDataLoader
	Inherits CCCbaseReportDataLoader


	''' <summary>
	''' The region picks the row count: TableOnly uses the paper count, ChartOnly uses ten rows
	''' with chart SQL, and anything else uses five rows with the caller's flag. The two user
	''' views are not used.
	''' </summary>
	Public Overrides Function GetReportDataCore(ByVal Report As FENSALIXReportDataSet, _
												ByVal UserViewForReport As FENSALIXDataViewDataSet, _
												ByVal UserViewForReportDataSource As FENSALIXDataViewDataSet, _
												ByVal DataRegion As RDLDataRegion, _
												ByVal GenerateChartSQL As Boolean) As FENSALIXDataTable

		Dim sampleData As FENSALIXReportDataTable = Nothing


		Select Case DataRegion
			Case RDLDataRegion.TableOnly

				sampleData = GetSampleReportDataForPaper(Report)

			Case RDLDataRegion.ChartOnly

				sampleData = GetSampleReportDataForChart(Report)

			Case Else

				sampleData = GetSampleReportData(Report, 5, GenerateChartSQL)

		End Select

		Return sampleData
	End Function



	''' <summary>
	''' No filtering is done, so every sub-report instance sees all sample rows whatever the
	''' parameter values.
	''' </summary>
	Public Overrides Function GetFilteredSubReportData(ByVal tblSubReportData As System.Data.DataTable, ByVal ParameterValues As System.Collections.Generic.Dictionary(Of FENSALIXDataColumn, String)) As System.Data.DataView
		Return New DataView(tblSubReportData)
	End Function

	Public Shared Function GetSampleReportDataForChart(ByVal Report As FENSALIXReportDataSet) As FENSALIXReportDataTable
		Dim NumberOfDatums As Integer = 10    '' DO NOT FORGET TO CHANGE "Apply TopN" on Charts!

		Return GetSampleReportData(Report, NumberOfDatums, True)
	End Function

	Public Shared Function GetSampleReportDataForPaper(ByVal Report As FENSALIXReportDataSet) As FENSALIXReportDataTable
		''Create a number of rows based on the Aggregate Breaks that we think will be need for a Paper Layout
		Dim NumberOfDatums As Integer = 3

		With Report.Report(0)
			' Example: headings up to level 2 give 3 x 2 = 6 rows. If the heading-level column
			' holds no values, Compute returns DBNull and CInt throws.
			If .PaperHasHeading.HasValue Then
				If .PaperHasHeading.Value Then
					''then we want to make sure that we generate sample data to cope with ALL the headings
					''i.e. for every H1, H2 etc show at least 3 in the sample data
					NumberOfDatums = NumberOfDatums * CInt(Report.Columns.Compute("MAX(" & Report.Columns.ReportHeadingLevelColumn.ColumnName & ")", ""))
				End If
			End If
			' This is checked after the heading rule, so a report with a sub-report always
			' gets exactly one row.
			If .IncludesSubreport.HasValue Then
				If .IncludesSubreport.Value Then
					''we only need to show one level of Sample Data
					NumberOfDatums = 1
				End If
			End If
		End With


		Return GetSampleReportData(Report, NumberOfDatums, False)
	End Function

	Public Shared Function GetSampleReportData(ByVal Report As FENSALIXReportDataSet, ByVal NumberOfSampleDataRows As Integer, ByVal GenerateChartSQL As Boolean) As FENSALIXReportDataTable
		' Same data-source preconditions as the database loader.
		FENSALIXCheck.CheckCondition(Report.ReportRow.DataSourceID.HasValue, "The ReportDataSet must have a data source defined")
		FENSALIXCheck.CheckGuidNotEmpty(Report.ReportRow.DataSourceID.Value, "DataSourceID")

		Return FENSALIXSampleDataGenerator.CreateSampleDataTable(Report, NumberOfSampleDataRows, True, GenerateChartSQL)
	End Function
End Class
