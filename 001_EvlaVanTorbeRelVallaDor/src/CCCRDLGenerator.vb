Imports System.IO
Imports System.Xml

''' <summary>
''' Writes a report's whole report definition (RDL): the report's template (or its custom paper
''' layout), with the data regions the report needs written into the body by the matching writer
''' (chart, gauge, table or matrix, which also writes the sub-reports), and the data sources and
''' data sets the report viewer fills with the report's rows.
''' </summary>
Public Class CCCRDLGenerator
    Inherits CCCbaseRDL

    ''' <summary>The font of text for which the report sets none.</summary>
    Public Shared Property DefaultFontName As String = CCCRDLLibrary.c_DefaultFontName

    Private Const c_DataSourceName As String = "DataSource1"

    Public Property UseCollapsibleHeadingsOverride As Boolean?
    Public Property LoadInDashboard As Boolean = False
    Public Property DashboardScalarWidth As Decimal = 1
    Public Property ScaleRangeMaximumValueOverride As Decimal?
    Public Property ScaleRangeMinimumValueOverride As Decimal?
    Public Property TargetDashboardHeight As Decimal = 9
    Public Property TargetDashboardWidth As Decimal = 9
    ''' <summary>Whether the report's data has rows; Nothing counts as having data.</summary>
    Public Property ReportHasData As Boolean? = Nothing

    Private m_DataRegion As RDLDataRegion = RDLDataRegion.AllDataRegion
    Private m_SubReportRow As FENSALIX_Report_AllocatedSubReportRow
    Private m_ReportWidth As Single?
    Private m_IncludeLastPageNotes As Boolean = True
    Private m_SubReportCounter As Integer
    Private m_DrillthroughReport_DataSourceLink As FENSALIX_DataSource_LinkRow
    Private m_DrillthroughParentReportDataset As FENSALIXReportDataSet

#Region " Initialise "

    ''' <summary>Views not given are the report's default views.</summary>
    Public Overloads Sub Initialise(ByVal dstReport As FENSALIXReportDataSet, ByVal dstUserViewForReport As FENSALIXDataViewDataSet, ByVal dstUserViewForReportDataSource As FENSALIXDataViewDataSet, ByVal DataRegion As RDLDataRegion)
        FENSALIXCheck.CheckNotNothing(dstReport, "dstReport")
        If dstUserViewForReport Is Nothing Then dstUserViewForReport = dstReport.CreateDefaultUserViewForReport()
        If dstUserViewForReportDataSource Is Nothing Then dstUserViewForReportDataSource = dstReport.CreateDefaultUserViewForReportDataSource()
        m_DataRegion = DataRegion
        MyBase.Initialise(dstReport, dstUserViewForReport, dstUserViewForReportDataSource)
    End Sub

    ''' <summary>For a sub-report: laid out ReportWidth wide (when given) and numbered SubReportCounter.</summary>
    Public Overloads Sub Initialise(ByVal dstReport As FENSALIXReportDataSet, ByVal dstUserViewForReport As FENSALIXDataViewDataSet, ByVal dstUserViewForReportDataSource As FENSALIXDataViewDataSet, ByVal DataRegion As RDLDataRegion,
                                    ByVal SubReportRow As FENSALIX_Report_AllocatedSubReportRow, ByVal ReportWidth As Single?, ByVal IncludeLastPageNotes As Boolean, ByVal SubReportCounter As Integer)
        m_SubReportRow = SubReportRow
        m_ReportWidth = ReportWidth
        m_IncludeLastPageNotes = IncludeLastPageNotes
        m_SubReportCounter = SubReportCounter
        Initialise(dstReport, dstUserViewForReport, dstUserViewForReportDataSource, DataRegion)
    End Sub

    ''' <summary>The report is opened by drilling through from the parent report over the data source link.</summary>
    Public Sub InitialiseDrillThroughReportDataSourceLink(ByVal DrillthroughReport_DataSourceLink As FENSALIX_DataSource_LinkRow, ByVal DrillthroughParentReportDataset As FENSALIXReportDataSet)
        m_DrillthroughReport_DataSourceLink = DrillthroughReport_DataSourceLink
        m_DrillthroughParentReportDataset = DrillthroughParentReportDataset
    End Sub

#End Region

#Region " Template and width "

    ''' <summary>A plain empty report: used when neither the report's template nor a system template is found.</summary>
    Protected Overridable Function GetEmptyTemplateRDL() As String
        Return "<?xml version=""1.0"" encoding=""utf-8""?>" &
               "<Report xmlns=""" & CCCRDLCDocument.GetRDLSchemaNamespace_2008() & """>" &
               "<Body><ReportItems /><Height>1cm</Height></Body>" &
               "<Width>18cm</Width>" &
               "<Page><PageHeight>29.7cm</PageHeight><PageWidth>21cm</PageWidth>" &
               "<LeftMargin>1.5cm</LeftMargin><RightMargin>1.5cm</RightMargin><TopMargin>1.5cm</TopMargin><BottomMargin>1.5cm</BottomMargin></Page>" &
               "</Report>"
    End Function

    Private Shared Function ToStream(ByVal Text As String) As Stream
        Return New MemoryStream(System.Text.Encoding.UTF8.GetBytes(Text))
    End Function

    ''' <summary>The report's template: its own named template, else the system A4 portrait one.</summary>
    Protected Overridable Function GetTemplateStream() As Stream
        Dim rowTemplate As FENSALIX_Report_TemplateRow = Nothing
        If Len(ReportRow.PaperReportTemplateName) > 0 Then rowTemplate = FENSALIX_Report_TemplateDataTable.FindRowForTemplateName(ReportRow.PaperReportTemplateName, Report.UserProps)
        If rowTemplate IsNot Nothing AndAlso Len(rowTemplate.TemplateRDL) > 0 Then Return ToStream(rowTemplate.TemplateRDL)
        Dim stm As Stream = CCCRDLLibrary.GetStdA4PortraitTemplate(Report.UserProps)
        If stm IsNot Nothing Then Return stm
        Return ToStream(GetEmptyTemplateRDL())
    End Function

    Private m_TemplateDocument As CCCRDLCDocument

    Private Function GetTemplateDocument() As CCCRDLCDocument
        If m_TemplateDocument Is Nothing Then
            m_TemplateDocument = New CCCRDLCDocument
            m_TemplateDocument.Initialise(GetTemplateStream())
        End If
        Return m_TemplateDocument
    End Function

    ''' <summary>The width (in pixels) the data regions are laid out in: the given one, else the template's report width.</summary>
    Public Function GetReportWidth() As Single
        If m_ReportWidth.HasValue Then Return m_ReportWidth.Value
        Dim WidthNode As XmlNode = GetTemplateDocument().GetReportWidthNode()
        If WidthNode IsNot Nothing AndAlso Len(WidthNode.InnerText) > 0 Then Return CSng(CCCRDLLibrary.ParseMeasurementFromRDL(WidthNode.InnerText))
        Return CSng(18 * CCCRDLLibrary.c_decPixelsPerCM)
    End Function

#End Region

#Region " Data regions "

    Private ReadOnly Property WriteChartRegion As Boolean
        Get
            If m_DataRegion = RDLDataRegion.TableOnly Then Return False
            Return ReportRow.IsChart.GetValueOrDefault()
        End Get
    End Property

    Private ReadOnly Property WriteTableRegion As Boolean
        Get
            If m_DataRegion = RDLDataRegion.ChartOnly Then Return False
            If m_DataRegion = RDLDataRegion.TableOnly Then Return True
            If LoadInDashboard AndAlso Len(ReportRow.PaperLayoutCustom) = 0 Then Return Not ReportRow.IsChart.GetValueOrDefault()
            Return Not Report.IsChartOnlyReport()
        End Get
    End Property

    Private Function CreateColumnFormatExpressions() As CCCRDLColumnFormatList
        Dim Formats As New CCCRDLColumnFormatList
        Formats.Initialise(Report, ViewForReport)
        Return Formats
    End Function

    ''' <summary>Writes the chart or gauge region, then the table or matrix region below it.</summary>
    Protected Overridable Sub WriteDataRegions(ByVal Block As CCCRDLLibrary.XMLBlock, ByVal ReportWidth As Single)
        Dim ColumnFormats As CCCRDLColumnFormatList = CreateColumnFormatExpressions()
        ' The size last set for the reports' text, else the library's default size.
        Dim FontSize As Decimal? = If(DefaultFontSize, CCCRDLLibrary.c_DefaultFontSize)

        If WriteChartRegion Then
            If CCCRDLLibrary.IsGauge(ReportRow.ChartTypeID) Then
                Dim Gauge As CCCRDLCGauge = FENSALIXObjectFactory.CreateObject(Of CCCRDLCGauge)(Me)
                With Gauge
                    .RDLSuffix = RDLSuffix
                    .LoadInDashboard = LoadInDashboard
                    .DashboardScalarWidth = DashboardScalarWidth
                    .ScaleRangeMaximumValueOverride = ScaleRangeMaximumValueOverride
                    .ScaleRangeMinimumValueOverride = ScaleRangeMinimumValueOverride
                    .TargetDashboardHeight = TargetDashboardHeight
                    .Initialise(Report, ViewForReport, ViewForReportDataSource)
                    .WriteGaugeDataRegion(Block, ReportWidth)
                End With
            Else
                Dim Chart As CCCRDLChart = FENSALIXObjectFactory.CreateObject(Of CCCRDLChart)(Me)
                With Chart
                    .RDLSuffix = RDLSuffix
                    .LoadInDashboard = LoadInDashboard
                    .DashboardScalarWidth = DashboardScalarWidth
                    .ScaleRangeMaximumValueOverride = ScaleRangeMaximumValueOverride
                    .ScaleRangeMinimumValueOverride = ScaleRangeMinimumValueOverride
                    .ReportHasData = ReportHasData
                    .InitialiseChart(Report, ViewForReport, ViewForReportDataSource, m_DrillthroughParentReportDataset, ColumnFormats, FontSize)
                    .WriteChartDataRegion(Block, ReportWidth)
                End With
            End If
        End If

        If WriteTableRegion Then
            Dim Table As CCCRDLCTablix
            If ReportRow.PaperDataRegionTypeID.GetValueOrDefault() = PaperDataRegion.MatrixDataRegion Then
                Table = FENSALIXObjectFactory.CreateObject(Of CCCRDLCMatrix)(Me)
            Else
                Table = FENSALIXObjectFactory.CreateObject(Of CCCRDLCTablix)(Me)
            End If
            With Table
                .RDLSuffix = RDLSuffix
                .LoadInDashboard = LoadInDashboard
                .UseCollapsibleHeadingsOverride = UseCollapsibleHeadingsOverride
                .SubReportCounter = m_SubReportCounter
                .InitialiseTable(Report, ViewForReport, ViewForReportDataSource, CCCRDLLibrary.GetReportHeadingCount(Report, ViewForReport),
                                 DefaultFontName, FontSize, ReportWidth, ColumnFormats, Block.sngHeightSoFar, m_IncludeLastPageNotes)
                .WriteTablixDataRegion(Block, ReportWidth)
            End With
        End If
    End Sub

#End Region

#Region " Data sets "

    ''' <summary>The field name a data region reads a column by (its caption without spaces or invalid characters).</summary>
    Public Shared Function GetFieldName(ByVal ColumnName As String) As String
        Return CCCRDLLibrary.CleanColumnName(CCCRDLLibrary.CleanDataFieldColumnName(ColumnName).Replace(" ", ""))
    End Function

    Private Function CreateElement(ByVal Doc As XmlDocument, ByVal Name As String, ByVal NamespaceURI As String, Optional ByVal Text As String = Nothing) As XmlElement
        Dim el As XmlElement = Doc.CreateElement(Name, NamespaceURI)
        If Text IsNot Nothing Then el.InnerText = Text
        Return el
    End Function

    ''' <summary>One data set: a field for each report column, by the column's name in the report's data.</summary>
    Private Function CreateDataSetElement(ByVal Doc As XmlDocument, ByVal NamespaceURI As String, ByVal GenerateChartSQL As Boolean) As XmlElement
        Dim DataSet As XmlElement = CreateElement(Doc, "DataSet", NamespaceURI)
        DataSet.SetAttribute("Name", GetDataSetName(GenerateChartSQL))
        Dim Query As XmlElement = CreateElement(Doc, "Query", NamespaceURI)
        Query.AppendChild(CreateElement(Doc, "DataSourceName", NamespaceURI, c_DataSourceName & GetRDLSuffix()))
        Query.AppendChild(CreateElement(Doc, "CommandText", NamespaceURI, "/* Local Query */"))
        DataSet.AppendChild(Query)
        Dim Fields As XmlElement = CreateElement(Doc, "Fields", NamespaceURI)
        Dim Used As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        Dim Names As New List(Of String)
        For Each Column As FENSALIX_Report_ColumnRow In Report.Columns.SelectOrdered()
            Names.Add(Column.Caption)
        Next
        If ViewForReport IsNot Nothing Then
            For Each ViewColumn As DataRow In ViewForReport.Columns.Rows
                If ViewColumn.RowState <> DataRowState.Deleted Then Names.Add(CStr(ViewColumn("DataViewColumnName")))
            Next
        End If
        For Each Name As String In Names
            If Len(Name) = 0 Then Continue For
            Dim FieldName As String = GetFieldName(Name)
            If Len(FieldName) = 0 OrElse Not Used.Add(FieldName) Then Continue For
            Dim Field As XmlElement = CreateElement(Doc, "Field", NamespaceURI)
            Field.SetAttribute("Name", FieldName)
            Field.AppendChild(CreateElement(Doc, "DataField", NamespaceURI, Name))
            Fields.AppendChild(Field)
        Next
        DataSet.AppendChild(Fields)
        Return DataSet
    End Function

    ''' <summary>Replaces the document's DataSources and DataSets with the ones of this report.</summary>
    Protected Overridable Sub WriteDataSections(ByVal Document As CCCRDLCDocument)
        Dim Doc As XmlDocument = Document.RDLC
        Dim ReportNode As XmlNode = Document.GetReportNode()
        Dim NamespaceURI As String = ReportNode.NamespaceURI

        Dim DataSources As XmlElement = CreateElement(Doc, "DataSources", NamespaceURI)
        Dim DataSource As XmlElement = CreateElement(Doc, "DataSource", NamespaceURI)
        DataSource.SetAttribute("Name", c_DataSourceName & GetRDLSuffix())
        Dim Connection As XmlElement = CreateElement(Doc, "ConnectionProperties", NamespaceURI)
        Connection.AppendChild(CreateElement(Doc, "DataProvider", NamespaceURI, "System.Data.DataSet"))
        Connection.AppendChild(CreateElement(Doc, "ConnectString", NamespaceURI, "/* Local Connection */"))
        DataSource.AppendChild(Connection)
        DataSources.AppendChild(DataSource)

        Dim DataSets As XmlElement = CreateElement(Doc, "DataSets", NamespaceURI)
        DataSets.AppendChild(CreateDataSetElement(Doc, NamespaceURI, False))
        If ReportRow.IsChart.GetValueOrDefault() Then DataSets.AppendChild(CreateDataSetElement(Doc, NamespaceURI, True))

        ReplaceOrAppend(ReportNode, Document.GetDataSourcesNode(), DataSources)
        ReplaceOrAppend(ReportNode, Document.GetDataSetsNode(), DataSets)
    End Sub

    Private Shared Sub ReplaceOrAppend(ByVal Parent As XmlNode, ByVal OldNode As XmlNode, ByVal NewNode As XmlNode)
        If OldNode IsNot Nothing Then
            OldNode.ParentNode.ReplaceChild(NewNode, OldNode)
        Else
            Parent.AppendChild(NewNode)
        End If
    End Sub

#End Region

#Region " RDL "

    Private Shared Function GetDocumentText(ByVal Document As CCCRDLCDocument) As String
        Using stm As New MemoryStream
            Document.Save(stm)
            Return System.Text.Encoding.UTF8.GetString(stm.ToArray()).TrimStart(ChrW(&HFEFF))
        End Using
    End Function

    ''' <summary>
    ''' The custom layout with its data sources and data sets rewritten for this report, so that
    ''' they name the fields the report's data now has.
    ''' </summary>
    Public Function UpdateRDLDataSections(ByVal Layout As String) As String
        FENSALIXCheck.CheckNotBlank(Layout, "Layout")
        Dim Document As New CCCRDLCDocument
        Document.Initialise(ToStream(Layout))
        FENSALIXCheck.CheckCondition(Document.GetReportNode() IsNot Nothing, "The layout is not a report definition")
        WriteDataSections(Document)
        Return GetDocumentText(Document)
    End Function

    ''' <summary>
    ''' The report's definition: its custom paper layout when it has one (with its data sections
    ''' brought up to date unless the report says not to), else its template with the data regions
    ''' written into the body.
    ''' </summary>
    Public Function GetRDL() As String
        FENSALIXCheck.CheckCondition(Report IsNot Nothing, "Initialise has not been run")
        If Len(ReportRow.PaperLayoutCustom) > 0 Then
            If ReportRow.RDLUpdateDataSetsAndDataSources.GetValueOrDefault(True) Then Return UpdateRDLDataSections(ReportRow.PaperLayoutCustom)
            Return ReportRow.PaperLayoutCustom
        End If

        Dim Document As CCCRDLCDocument = GetTemplateDocument()
        Dim ReportWidth As Single = GetReportWidth()
        Dim Block As New CCCRDLLibrary.XMLBlock
        Block.sngHeightSoFar = TopLocation
        WriteDataRegions(Block, ReportWidth)

        Dim Body As XmlNode = Document.GetBodyNode()
        FENSALIXCheck.CheckCondition(Body IsNot Nothing, "The report template has no Body")
        Dim ReportItems As XmlNode = Document.GetReportItemsNode()
        If ReportItems Is Nothing Then
            ReportItems = Document.RDLC.CreateElement("ReportItems", Body.NamespaceURI)
            Body.PrependChild(ReportItems)
        End If
        ' The writers write without a namespace: their elements are read into the template's.
        Dim Fragment As String = Block.ToString()
        If Len(Fragment.Trim()) > 0 Then
            Dim Wrapper As New XmlDocument
            Wrapper.LoadXml("<ReportItems xmlns=""" & Body.NamespaceURI & """>" & Fragment & "</ReportItems>")
            For Each Item As XmlNode In Wrapper.DocumentElement.ChildNodes
                ReportItems.AppendChild(Document.RDLC.ImportNode(Item, True))
            Next
        End If

        Dim Height As XmlNode = Document.GetNodeFromReportSection("/Body/Height")
        If Height IsNot Nothing AndAlso Block.sngHeightSoFar > 0 Then
            Dim TemplateHeight As Single = CSng(CCCRDLLibrary.ParseMeasurementFromRDL(Height.InnerText))
            If Block.sngHeightSoFar > TemplateHeight Then Height.InnerText = CCCRDLLibrary.FormatMeasurementForRDL(Block.sngHeightSoFar)
        End If

        WriteDataSections(Document)
        Return GetDocumentText(Document)
    End Function

    Public Function GetRDLAsStreamReader() As StreamReader
        Return New StreamReader(ToStream(GetRDL()), System.Text.Encoding.UTF8)
    End Function

#End Region

End Class
