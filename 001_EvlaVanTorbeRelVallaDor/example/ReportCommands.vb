Imports System.IO

''' <summary>
''' report, import and export: each works on a data source whose definition comes from the
''' database and prints what it did.
''' </summary>
Public Module ReportCommands

    Private Function GetDataSource(DataSourceName As String) As CCCDataSourceDataSet
        Dim id As Guid? = CCCMetaData.FindDataSourceID(DataSourceName)
        If id Is Nothing Then Throw New ArgumentException("No data source named " & DataSourceName)
        Return CCCMetaData.GetDataSource(id.Value)
    End Function

    Private Function Arg(args As String(), i As Integer) As String
        Return If(args.Length > i, args(i), Nothing)
    End Function

#Region " report DATASOURCE OUT.rdl [FILTER] "

    ''' <summary>
    ''' The data source's saved report ("DATASOURCE report"), loaded by name; the first time it is
    ''' made of the data source's visible columns, as a user picks them in the report builder, and
    ''' saved.
    ''' </summary>
    Public Function GetOrCreateReport(DataSourceName As String) As CCCReportDataSet
        Dim ReportName As String = DataSourceName & " report"
        If CCCMetaData.FindReport(ReportName) Is Nothing Then
            Dim Definition As CCCDataSourceDataSet = GetDataSource(DataSourceName)
            Dim NewReport As New CCCReportDataSet(Definition)
            With NewReport.ReportRow
                .ReportName = ReportName
                .ReportTypeID = ReportType.Standard
                .ReportSourceID = ReportSource.Standard
                .IsPaper = True
                .IsGrid = True
            End With
            For Each Column As CCC_DataSource_ColumnRow In Definition.Columns.SelectOrdered()
                If Column.IsVisible.GetValueOrDefault() Then NewReport.Columns.EnsureColumnIsAdded(Column, False, True, False, True)
            Next
            NewReport.Save()
            Console.WriteLine("saved report definition '{0}' ({1} columns)", ReportName, NewReport.Columns.Count)
        End If
        Dim Loaded As CCCReportDataSet = CCCMetaData.GetReport(ReportName)
        Console.WriteLine("loaded report definition '{0}' by name ({1} columns)", ReportName, Loaded.Columns.Count)
        Return Loaded
    End Function

    ''' <summary>The report's RDL on the generator's built-in template, with the rows its data loader reads (FILTER as view takes it).</summary>
    Public Function Report(args As String()) As Integer
        If args.Length < 2 Then Return Usage("report DATASOURCE OUT.rdl [FILTER]")
        UserCommands.LoadSystemSettings()
        Dim Definition As CCCReportDataSet = GetOrCreateReport(args(0))
        Dim ViewForReport As FENSALIXDataViewDataSet = Definition.CreateDefaultUserViewForReport()
        Dim ViewForReportDataSource As FENSALIXDataViewDataSet = Definition.CreateDefaultUserViewForReportDataSource()
        If Len(Arg(args, 2)) > 0 Then AddFilter(ViewForReportDataSource, args(2))

        Dim Loader As CCCbaseReportDataLoader = CCCbaseReportDataLoader.CreateReportLoader(Definition, False)
        Dim Data As FENSALIXReportDataForChartAndPaper = Loader.GetReportDataForChartAndPaper(Definition, ViewForReport, ViewForReportDataSource, RDLDataRegion.AllDataRegion, False)
        Dim Rows As Integer = If(Data.PaperDataTable Is Nothing, 0, Data.PaperDataTable.Rows.Count)
        Dim Generator As CCCRDLGenerator = FENSALIXObjectFactory.CreateObject(Of CCCRDLGenerator)()
        Generator.Initialise(Definition, ViewForReport, ViewForReportDataSource, RDLDataRegion.AllDataRegion)
        Generator.ReportHasData = Rows > 0
        File.WriteAllText(args(1), Generator.GetRDL())
        Console.WriteLine("wrote {0}: data set '{1}' of {2} columns; {3} rows of data", args(1), Generator.GetDataSetName(False), Definition.Columns.Count, Rows)
        Return 0
    End Function

#End Region

#Region " import DATASOURCE FILE.csv "

    ''' <summary>
    ''' Imports a comma-delimited file whose header line names the data source's columns, through an
    ''' ad hoc import definition as the ad hoc import wizard builds one: its rows are inserted.
    ''' </summary>
    Public Function RunImport(DataSourceName As String, FileName As String) As CCCTextFileImportController
        Dim Definition As CCCDataSourceDataSet = GetDataSource(DataSourceName)
        Dim Import As New FENSALIXFileImportDefinitionDataSet()
        Import.IsAdHocImport = True
        Dim ImportRow As CCC_FileImportDefinitionRow = Import.ImportDefinition.NewRow
        With ImportRow
            .FileImportDefinitionName = DataSourceName & " CSV"
            .ImportSourceType = ImportSourceType.Delimited
            .FieldDelimiter = ","
            .TextQualifier = """"
            .RowDelimiter = If(File.ReadAllText(FileName).Contains(vbCrLf), vbCrLf, vbLf)
            .IncludesRowHeader = True
            .IsMultiLineFile = False
            .ImportBehaviour = ImportBehaviour.Insert
        End With
        Import.ImportDefinition.Rows.Add(ImportRow)
        Dim LineFormat As CCC_FileImportDefinition_LineFormatRow = Import.LineFormats.AddFENSALIX_FileImportDefinition_LineFormatRow(Definition.DataSourceRow.DataSourceID)
        Dim Header As String = File.ReadLines(FileName).FirstOrDefault()
        For Each Name As String In CCCDelimitedFileImportParser.ParseDelimited(Header, ",", """", New FENSALIXBrokenRulesList(), 0)
            Dim Column As CCC_DataSource_ColumnRow = Definition.Columns.FindByDataSourceColumnName(Name.Trim())
            If Column Is Nothing Then Throw New FENSALIXBusinessException("The header names '" & Name & "', which is no column of " & DataSourceName)
            Import.Fields.AddFENSALIX_FileImportDefinition_FieldRow(LineFormat.FileImportDefinitionLineFormatID.Value, Column)
        Next

        Dim Controller As CCCTextFileImportController = FENSALIXObjectFactory.CreateObject(Of CCCTextFileImportController)()
        Controller.Initialise(FileName, Import)
        Controller.PerformImporting()
        Return Controller
    End Function

    ''' <summary>The file's rows into the data source's table; each line the controller refuses is printed as it reports it.</summary>
    Public Function Import(args As String()) As Integer
        If args.Length < 2 Then Return Usage("import DATASOURCE FILE.csv")
        UserCommands.LoadSystemSettings()
        Dim Controller As CCCTextFileImportController = RunImport(args(0), args(1))
        For Each LineError As FENSALIXImportRowErrorsList.FENSALIXImportRowError In Controller.ImportErrorsIndividualLines.Values
            Console.WriteLine("line {0}: {1}", LineError.LineNumber, LineError.LineBrokenRulesText.Trim())
        Next
        For Each Rule As FENSALIXBrokenRule In Controller.ImportErrorsSummary
            Console.WriteLine(Rule.Description)
        Next
        If Controller.ImportStage = ImportStage.Completed Then
            Console.WriteLine("imported {0} rows from {1} into {2}; import log written", Controller.DataSet.GetTables().Sum(Function(t) t.Rows.Count), args(1), args(0))
            Return 0
        End If
        Console.WriteLine("nothing imported from {0}: the import stopped at {1}", args(1), Controller.ImportStage)
        Return 1
    End Function

#End Region

#Region " export DATASOURCE OUT.csv|OUT.xml|OUT.txt|OUT.xlsx|OUT.xls [FILTER] "

    ''' <summary>The data source's view as view loads it (with FILTER), written as the file's extension asks.</summary>
    Public Function Export(args As String()) As Integer
        Dim Extension As String = If(args.Length < 2, "", Path.GetExtension(args(1)).ToLowerInvariant())
        If Not {".csv", ".xml", ".txt", ".xlsx", ".xls"}.Contains(Extension) Then Return Usage("export DATASOURCE OUT.csv|OUT.xml|OUT.txt|OUT.xlsx|OUT.xls [FILTER]")
        Dim View As FENSALIXDataViewDataSet = Nothing
        Dim Table As CCCDataTable = LoadView(args(0), If(Arg(args, 2), ""), "", View)

        Dim Written As String = "fixed width"
        If Extension = ".xlsx" OrElse Extension = ".xls" Then
            FENSALIXExportToExcelLibrary.ExportTableToExcel(New DataView(Table), View, True, args(1))
            Written = "Excel"
        Else
            Using Stream As New FileStream(args(1), FileMode.Create, FileAccess.Write)
                Select Case Extension
                    Case ".csv"
                        FENSALIXExportLibrary.WriteDelimitedFile(Stream, Table, ",", True, True, View)
                        Written = "comma-delimited"
                    Case ".xml"
                        FENSALIXExportLibrary.WriteXMLExport(Stream, Table, False, args(0), View)
                        Written = "XML"
                    Case Else
                        FENSALIXExportLibrary.WriteFixedWidthFile(Stream, Table, True, View)
                End Select
            End Using
        End If
        Console.WriteLine("exported {0} rows of {1} to {2} ({3})", Table.Rows.Count, args(0), args(1), Written)
        Return 0
    End Function

#End Region

    Private Function Usage(Line As String) As Integer
        Console.WriteLine("usage: VallaDorExample " & Line)
        Return 2
    End Function

End Module
