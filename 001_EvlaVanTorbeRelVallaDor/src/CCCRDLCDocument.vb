' Wraps an RDLC report template as an XmlDocument, and groups chart gauge columns so that
' additional scales sit under the gauge they extend. Callers must call Initialise with a template
' stream first. The RDLC property then loads the document on first use and finds the root Report
' element by trying the 2016, 2010, 2008 and 2005 schema namespaces in that order. It keeps the
' matching namespace manager, the root node and a 2010-or-newer flag, and the XPath helpers depend
' on all three. Those helpers add the schema prefix to every path step and place body and page
' paths under ReportSection for newer schemas.
Option Explicit On
Option Strict On
Imports System.IO
Imports System.Xml
''' <summary>
''' Pairs a report column with its view column; a main gauge also collects the columns that only add
''' scales to it.
''' </summary>
Public Class CCCGaugeColumn
  Public Property ReportColumn As CCC_Report_ColumnRow
  Public Property ViewColumn As CCC_DataView_ColumnRow
  Public Property AdditionalGaugeScales As List(Of CCCGaugeColumn) = New List(Of CCCGaugeColumn)
  ''' <summary>
  ''' One-based position counted across all chart Y columns, additional scales included, so numbers
  ''' keep rising across gauge groups.
  ''' </summary>
  Public Property GaugeNumber As Integer
  ''' <summary>
  ''' GetOrderedMainGaugeColumns does not set this.
  ''' </summary>
  Public Property RadiusOrPosition As Byte?
  ''' <summary>
  ''' Gets the list of gauge columns from report columns and view columns - the gauge columns are ordered
  ''' </summary>
  ''' <param name="Report"></param>
  ''' <param name="ViewForReport"></param>
  ''' <returns></returns>
  Public Shared Function GetOrderedMainGaugeColumns(Report As CCCReportDataSet, ViewForReport As CCCDataViewDataSet) As List(Of CCCGaugeColumn)
    'Order the list of gauge columns - now including any additional gauge scales
    Dim MainGaugeList = (From vc In ViewForReport.Columns
                       Join rc In Report.Columns
                     On vc.DataViewColumnName Equals rc.Caption
                     Select vc, rc
                     Where vc.ChartColumnType = "Y" AndAlso
                             vc.IncludeInChart.GetValueOrDefault
                     Order By rc.ReportColumnOrder
                     ).Select(
                     Function(a) New CCCGaugeColumn With {.ReportColumn = a.rc, .ViewColumn = a.vc
                     }).ToList
    ' The join keeps only view columns whose DataViewColumnName equals some report column's
    ' Caption, sorted by ReportColumnOrder; with no matches an empty list is returned.
    Dim List As List(Of CCCGaugeColumn) = New List(Of CCCGaugeColumn)
    Dim GaugeNumber As Integer = 0
    ' Example: A (normal), B (additional), C (normal) get numbers 1, 2, 3, and the result holds A
    ' with B in its AdditionalGaugeScales, then C.
    For Each GaugeColumn In MainGaugeList
      GaugeNumber += 1
      GaugeColumn.GaugeNumber = GaugeNumber
      ' The first column always starts a gauge, even if its arrangement says additional scale,
      ' because there is no earlier gauge to attach it to.
      If List.Count = 0 Then
        'First column so will never be an additional gauge scale
        'just add it to the list
        List.Add(GaugeColumn)
      Else
        ' A Nothing arrangement takes the enum's default value.
        If GaugeColumn.ReportColumn.GaugeArrangement.GetValueOrDefault = GaugeArrangement.AdditionalGaugeScale Then
          'This is an additional gauge scale
          'Add the additional gauge scale to the list of additional gauge scales for the last main gauge in the list
          List(List.Count - 1).AdditionalGaugeScales.Add(GaugeColumn)
        Else
          'This is an ordinary gauge column (ie. it starts a new gauge)
          'so add it to the list
          List.Add(GaugeColumn)
        End If
      End If
    Next GaugeColumn
    Return List
  End Function
End Class
''' <summary>
''' Template stream, loaded document, namespace manager and root node are shared state, reset by
''' Initialise and filled lazily by RDLC.
''' </summary>
Public Class CCCRDLCDocument
  Private m_xmlDocument As XmlDocument
  Private m_xmlNamespace As XmlNamespaceManager
  Private m_stmRDLCTemplate As Stream
  ''' <summary>
  ''' Root Report element found during namespace detection; Nothing when no known namespace matched.
  ''' </summary>
  Private m_xmlNodeReport As XmlNode
  Public ReadOnly Property RDLC() As XmlDocument
    Get
      ' Loads only once; later calls return the cached document until Initialise clears it.
      If m_xmlDocument Is Nothing Then
        CCCCheck.CheckNotNothing(m_stmRDLCTemplate, "Template (Initialise has not been run)")
        m_xmlDocument = GetXMLDocumentForTemplate(m_stmRDLCTemplate)
        Dim xmlNode As XmlNode = Nothing
        ' Each candidate manager uses the document's own name table so prefix lookups resolve
        ' against the loaded document.
        Dim xmlNSManager As XmlNamespaceManager = New XmlNamespaceManager(m_xmlDocument.NameTable)
        xmlNSManager.AddNamespace(SchemaPrefix, GetRDLSchemaNamespace_2016)
        xmlNode = m_xmlDocument.SelectSingleNode(String.Format("/{0}:Report", SchemaPrefix), xmlNSManager)
        ' m_xmlNamespace is replaced only on a match, so a failed attempt never overwrites a
        ' working manager.
        If xmlNode IsNot Nothing Then m_xmlNamespace = xmlNSManager
        If xmlNode Is Nothing Then
          'Try 2010 namespace
          xmlNSManager = New XmlNamespaceManager(m_xmlDocument.NameTable)
          xmlNSManager.AddNamespace(SchemaPrefix, GetRDLSchemaNamespace_2010)
          xmlNode = m_xmlDocument.SelectSingleNode(String.Format("/{0}:Report", SchemaPrefix), xmlNSManager)
          If xmlNode IsNot Nothing Then m_xmlNamespace = xmlNSManager
        End If
        'Set the IsRDLSchema2010OrGreater
        If xmlNode IsNot Nothing Then
          'Must be 2010 newer as we have a match using the prefix for 2010 or newer
          m_IsRDLSchema2010OrGreater = True
        Else
          'Must be an RDLC 2008 template
          m_IsRDLSchema2010OrGreater = False
        End If
        ' The flag is fixed before the 2008 and 2005 attempts, so a match on either of those
        ' leaves it False.
        If xmlNode Is Nothing Then
          'Try 2008 Namespace
          xmlNSManager = New XmlNamespaceManager(m_xmlDocument.NameTable)
          xmlNSManager.AddNamespace(SchemaPrefix, GetRDLSchemaNamespace_2008)
          xmlNode = m_xmlDocument.SelectSingleNode(String.Format("/{0}:Report", SchemaPrefix), xmlNSManager)
          If xmlNode IsNot Nothing Then m_xmlNamespace = xmlNSManager
        End If
        If xmlNode Is Nothing Then
          'Try 2005 namespace
          xmlNSManager = New XmlNamespaceManager(m_xmlDocument.NameTable)
          xmlNSManager.AddNamespace(SchemaPrefix, GetRDLSchemaNamespace_2005)
          xmlNode = m_xmlDocument.SelectSingleNode(String.Format("/{0}:Report", SchemaPrefix), xmlNSManager)
          If xmlNode IsNot Nothing Then m_xmlNamespace = xmlNSManager
        End If
        ' Stays Nothing when none of the four namespaces matched the root.
        m_xmlNodeReport = xmlNode
      End If
      Return m_xmlDocument
    End Get
  End Property
  Public ReadOnly Property NamespaceManager As XmlNamespaceManager
    Get
      ' Falls back to the 2008 namespace when detection found none; m_xmlDocument must already be
      ' loaded through RDLC.
      If m_xmlNamespace Is Nothing Then
        Dim xmlNSManager As XmlNamespaceManager = New XmlNamespaceManager(m_xmlDocument.NameTable)
        xmlNSManager.AddNamespace(SchemaPrefix, GetRDLSchemaNamespace_2008)
        m_xmlNamespace = xmlNSManager
      End If
      Return m_xmlNamespace
    End Get
  End Property
  Public ReadOnly Property RDLNamespace As String
    Get
      ' Reports the namespace actually detected on the root, or Nothing before loading or when
      ' nothing matched.
      If m_xmlNodeReport IsNot Nothing Then
        Return m_xmlNodeReport.NamespaceURI
      Else
        Return Nothing
      End If
    End Get
  End Property
  Public Sub New()
  End Sub
  ''' <summary>
  ''' The prefix is only the alias used in XPath queries and need not match any prefix written in
  ''' the template.
  ''' </summary>
  Public Overridable ReadOnly Property SchemaPrefix() As String
    Get
      Return "rdl"
    End Get
  End Property
  Public Shared Function GetRDLSchemaNamespace_2016() As String
    Return "http://schemas.microsoft.com/sqlserver/reporting/2016/01/reportdefinition"
  End Function
  Public Shared Function GetRDLSchemaNamespace_2010() As String
    Return "http://schemas.microsoft.com/sqlserver/reporting/2010/01/reportdefinition"
  End Function
  Public Shared Function GetRDLSchemaNamespace_2008() As String
    Return "http://schemas.microsoft.com/sqlserver/reporting/2008/01/reportdefinition"
  End Function
  Public Shared Function GetRDLSchemaNamespace_2005() As String
    Return "http://schemas.microsoft.com/sqlserver/reporting/2005/01/reportdefinition"
  End Function
  ''' <summary>
  ''' Rewinds first so a reload after Initialise reads the whole template; the stream must therefore
  ''' be seekable.
  ''' </summary>
  Protected Overridable Function GetXMLDocumentForTemplate(RDLCTemplate As Stream) As XmlDocument
    RDLCTemplate.Position = 0
    Dim xmlDoc As New XmlDocument
    xmlDoc.Load(RDLCTemplate)
    Return xmlDoc
  End Function
  ''' <summary>
  ''' Only stores the stream and clears cached state; the template is parsed on the next RDLC
  ''' access.
  ''' </summary>
  Public Sub Initialise(RDLCTemplate As Stream)
    m_stmRDLCTemplate = RDLCTemplate
    m_xmlDocument = Nothing
    m_xmlNodeReport = Nothing
  End Sub
  Private m_IsRDLSchema2010OrGreater As Boolean
  Public ReadOnly Property IsRDLSchema2010OrGreater As Boolean
    Get
      ' Reading RDLC forces the load, since the flag is only set there.
      Dim xmlDocCheckingTemplateLoaded = Me.RDLC
      Return m_IsRDLSchema2010OrGreater
    End Get
  End Property

#Region " XPath operations "
  Public Function GetNode(xpathFormatExpression As String, ParamArray FormatArgs() As Object) As XmlNode
    Dim xpath As String = String.Format(xpathFormatExpression, FormatArgs)
    Return GetNode(xpath)
  End Function
  Public Function GetNode(xpath As String) As XmlNode
    ' Queries run from the document element, but the fixed path begins with a slash, so it is
    ' evaluated from the document root.
    xpath = FixXPathExpression(xpath)
    Return RDLC.DocumentElement.SelectSingleNode(xpath, NamespaceManager)
  End Function
  Public Function GetNodeFromReportSection(xpath As String) As XmlNode
    ' A leading slash is ensured so the concatenation below forms a valid path.
    xpath = CCCStringLibrary.EnsureStringIsEnclosed(xpath, "/", "")
    ' From the 2010 schema on, Body, Page and Width sit under ReportSections/ReportSection; older
    ' schemas keep them directly under Report.
    If IsRDLSchema2010OrGreater Then
      Return GetNode("/Report/ReportSections/ReportSection" & xpath)
    Else
      Return GetNode("/Report" & xpath)
    End If
  End Function
  Public Function GetNodeList(xpathFormatExpression As String, ParamArray FormatArgs() As Object) As XmlNodeList
    Dim xpath As String = String.Format(xpathFormatExpression, FormatArgs)
    Return GetNodeList(xpath)
  End Function
  Public Function GetNodeList(xpath As String) As XmlNodeList
    xpath = FixXPathExpression(xpath)
    Return RDLC.DocumentElement.SelectNodes(xpath, NamespaceManager)
  End Function
  Public Function GetNodeListFromReportSection(xpath As String) As XmlNodeList
    xpath = CCCStringLibrary.EnsureStringIsEnclosed(xpath, "/", "")
    If IsRDLSchema2010OrGreater Then
      Return GetNodeList("/Report/ReportSections/ReportSection" & xpath)
    Else
      Return GetNodeList("/Report" & xpath)
    End If
  End Function

#End Region

#Region " Node Prefixes "
  ''' <summary>
  ''' Example: "Report/Body" becomes "/rdl:Report/rdl:Body", "{0}:Chart" becomes "rdl:Chart", and
  ''' "x:Item" is left as it is.
  ''' </summary>
  Private Function FixXPathExpression(xpath As String) As String
    xpath = CCCStringLibrary.EnsureStringIsEnclosed(xpath, "/", "")
    ' Empty segments are removed, so a doubled slash collapses into a single child step.
    Dim Nodes() As String = xpath.Split(New Char() {CChar("/")}, StringSplitOptions.RemoveEmptyEntries)
    For i As Integer = 0 To Nodes.Length - 1
      If Nodes(i).StartsWith("{0}:", StringComparison.OrdinalIgnoreCase) Then
        Nodes(i) = String.Format(Nodes(i), SchemaPrefix)
      ElseIf Not Nodes(i).Contains(":") Then
        Nodes(i) = SchemaPrefix & ":" & Nodes(i)
      End If
    Next
    xpath = String.Join("/", Nodes)
    xpath = CCCStringLibrary.EnsureStringIsEnclosed(xpath, "/", "") 'maybe add a lead slash
    Return xpath
  End Function
#End Region

#Region " GetNode(s) "
  Public Function GetReportNode() As XmlNode
    ' Returns the root cached during loading and queries only when detection found nothing; this
    ' check runs before anything triggers the load.
    If m_xmlNodeReport IsNot Nothing Then
      Return m_xmlNodeReport
    Else
      Return GetNode("/Report")
    End If
  End Function
  Public Function GetReportWidthNode() As XmlNode
    Return GetNodeFromReportSection("/Width")
  End Function
  Public Function GetDataSetsNode() As XmlNode
    ' DataSets, DataSources, ReportParameters and EmbeddedImages stay directly under Report in
    ' every schema, so no section routing is used for them.
    Return GetNode("/Report/DataSets")
  End Function
  Public Function GetDataSourcesNode() As XmlNode
    Return GetNode("/Report/DataSources")
  End Function
  Public Function GetBodyNode() As XmlNode
    Return GetNodeFromReportSection("/Body")
  End Function
  Public Function GetPageNode() As XmlNode
    Return GetNodeFromReportSection("/Page")
  End Function
  Public Function GetPageHeaderNode() As XmlNode
    Return GetNodeFromReportSection("/Page/PageHeader")
  End Function
  Public Function GetPageFooterNode() As XmlNode
    Return GetNodeFromReportSection("/Page/PageFooter")
  End Function
  Public Function GetReportParametersNode() As XmlNode
    Return GetNode("/Report/ReportParameters")
  End Function
  Public Function GetReportEmbeddedImagesNode() As XmlNode
    Return GetNode("/Report/EmbeddedImages")
  End Function
#End Region

#Region " Extend "
  Public Sub Save(outStream As Stream)
    ' Accessing RDLC loads the template if needed, so an untouched template can still be saved.
    Me.RDLC.Save(outStream)
  End Sub


#End Region

#Region "CODE FOR DOc GEN"

  '(Chart or gauge panel)
  Public Function GetChartWidthNode() As XmlNode
    ' A GaugePanel is preferred over a Chart; Nothing is returned if the body holds neither.
    Dim Node As XmlNode = GetNodeFromReportSection("/Body/ReportItems/GaugePanel/Width")
    If Node Is Nothing Then
      Node = GetNodeFromReportSection("/Body/ReportItems/Chart/Width")
    End If
    Return Node
  End Function
  Public Function GetChartHeightNode() As XmlNode
    Dim Node As XmlNode = GetNodeFromReportSection("/Body/ReportItems/GaugePanel/Height")
    If Node Is Nothing Then
      Node = GetNodeFromReportSection("/Body/ReportItems/Chart/Height")
    End If
    Return Node
  End Function
  Public Function GetTablixNode() As XmlNode
    ' Only the first Tablix under the body's report items is returned.
    Return GetNodeFromReportSection("/Body/ReportItems/Tablix")
  End Function
  Public Function GetReportItemsNode() As XmlNode
    Return GetNodeFromReportSection("/Body/ReportItems")
  End Function
  Public Function GetChartLeftNode() As XmlNode
    Dim Node As XmlNode = GetNodeFromReportSection("/Body/ReportItems/GaugePanel/Left")
    If Node Is Nothing Then
      Node = GetNodeFromReportSection("/Body/ReportItems/Chart/Left")
    End If
    Return Node
  End Function
  Public Function GetChartTopNode() As XmlNode
    Dim Node As XmlNode = GetNodeFromReportSection("/Body/ReportItems/GaugePanel/Top")
    If Node Is Nothing Then
      Node = GetNodeFromReportSection("/Body/ReportItems/Chart/Top")
    End If
    Return Node
  End Function

#End Region
End Class
