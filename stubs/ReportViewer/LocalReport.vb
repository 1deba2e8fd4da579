' Stand-in for Microsoft.Reporting.WinForms.LocalReport / ServerReport and the report data and
' event types the program uses. A report definition (RDL/RDLC XML) and its data sources are kept;
' Render and the viewer write a plain text rendering: the title, the fixed texts of the layout and
' the rows of every data source. Layout, expressions and page formats are not rendered.
Imports System.Collections.ObjectModel
Imports System.Text

Public Delegate Function CreateStreamCallback(ByVal name As String, ByVal extension As String, ByVal encoding As Encoding,
                                              ByVal mimeType As String, ByVal willSeek As Boolean) As Stream
Public Delegate Sub SubreportProcessingEventHandler(ByVal sender As Object, ByVal e As SubreportProcessingEventArgs)
Public Delegate Sub ReportErrorEventHandler(ByVal sender As Object, ByVal e As ReportErrorEventArgs)
Public Delegate Sub RenderingCompleteEventHandler(ByVal sender As Object, ByVal e As RenderingCompleteEventArgs)
Public Delegate Sub BookmarkNavigationEventHandler(ByVal sender As Object, ByVal e As BookmarkNavigationEventArgs)

Public Enum Severity
    Warning = 0
    [Error] = 1
End Enum

Public Class ReportDataSource
    Public Sub New()
    End Sub
    Public Sub New(ByVal name As String, ByVal dataSourceValue As Object)
        Me.Name = name
        Me.Value = dataSourceValue
    End Sub
    Public Property Name As String
    Public Property Value As Object
End Class

Public Class ReportDataSourceCollection
    Inherits Collection(Of ReportDataSource)
    Default Public Overloads ReadOnly Property Item(ByVal name As String) As ReportDataSource
        Get
            For Each ds In Me
                If String.Equals(ds.Name, name, StringComparison.OrdinalIgnoreCase) Then Return ds
            Next
            Return Nothing
        End Get
    End Property
End Class

Public Class LocalReport
    Public Event SubreportProcessing As SubreportProcessingEventHandler

    Private ReadOnly m_DataSources As New ReportDataSourceCollection
    Private m_Definition As XmlDocument
    Private ReadOnly m_SubreportDefinitions As New Dictionary(Of String, XmlDocument)(StringComparer.OrdinalIgnoreCase)

    Public ReadOnly Property DataSources As ReportDataSourceCollection
        Get
            Return m_DataSources
        End Get
    End Property
    Public Property DisplayName As String = ""
    Public Property EnableHyperlinks As Boolean
    Public Property EnableExternalImages As Boolean
    Public Property IsDrillthroughReport As Boolean

    Public Sub LoadReportDefinition(ByVal report As TextReader)
        Dim doc As New XmlDocument
        doc.Load(report)
        m_Definition = doc
    End Sub

    Public Sub LoadSubreportDefinition(ByVal reportName As String, ByVal report As TextReader)
        Dim doc As New XmlDocument
        doc.Load(report)
        m_SubreportDefinitions(reportName) = doc
    End Sub

    Public Sub ExecuteReportInCurrentAppDomain(ByVal reportEvidence As System.Security.Policy.Evidence)
        ' Reports always run in the current domain here.
    End Sub

    Public Sub ReleaseSandboxAppDomain()
    End Sub

    ''' <summary>Writes the text rendering into the stream the callback hands out.</summary>
    Public Sub Render(ByVal format As String, ByVal deviceInfo As String, ByVal createStream As CreateStreamCallback, ByRef warnings As Warning())
        Dim bytes = Encoding.UTF8.GetBytes(RenderText())
        Dim stm = createStream(If(DisplayName, "Report"), "txt", Encoding.UTF8, "text/plain", False)
        stm.Write(bytes, 0, bytes.Length)
        stm.Flush()
        warnings = New Warning() {}
    End Sub

    Public Function Render(ByVal format As String) As Byte()
        Return Encoding.UTF8.GetBytes(RenderText())
    End Function

    ''' <summary>Title, the fixed texts of the definition, then every data source as a table.</summary>
    Public Function RenderText() As String
        Dim sb As New StringBuilder
        sb.AppendLine(DisplayName)
        If m_Definition IsNot Nothing Then
            AppendFixedTexts(sb, m_Definition)
            For Each SubreportName As String In SubreportNames(m_Definition)
                AppendSubreport(sb, SubreportName)
            Next
        End If
        For Each ds In m_DataSources
            AppendData(sb, ds)
        Next
        Return sb.ToString
    End Function

    Private Shared Iterator Function Elements(ByVal doc As XmlDocument, ByVal localName As String) As IEnumerable(Of XmlElement)
        For Each n As XmlNode In doc.GetElementsByTagName("*")
            If n.LocalName = localName Then Yield DirectCast(n, XmlElement)
        Next
    End Function

    Private Shared Sub AppendFixedTexts(ByVal sb As StringBuilder, ByVal doc As XmlDocument)
        For Each v In Elements(doc, "Value")
            If v.ParentNode IsNot Nothing AndAlso v.ParentNode.LocalName = "TextRun" AndAlso Not v.InnerText.StartsWith("=") AndAlso v.InnerText.Trim.Length > 0 Then
                sb.AppendLine(v.InnerText)
            End If
        Next
    End Sub

    Private Shared Function SubreportNames(ByVal doc As XmlDocument) As List(Of String)
        Dim l As New List(Of String)
        For Each s In Elements(doc, "Subreport")
            For Each c As XmlNode In s.ChildNodes
                If c.LocalName = "ReportName" Then l.Add(c.InnerText)
            Next
        Next
        Return l
    End Function

    Private Sub AppendSubreport(ByVal sb As StringBuilder, ByVal ReportName As String)
        Dim doc As XmlDocument = Nothing
        If Not m_SubreportDefinitions.TryGetValue(ReportName, doc) Then Exit Sub
        sb.AppendLine()
        sb.AppendLine("[" & ReportName & "]")
        AppendFixedTexts(sb, doc)
        Dim args As New SubreportProcessingEventArgs(ReportName)
        RaiseEvent SubreportProcessing(Me, args)
        For Each ds In args.DataSources
            AppendData(sb, ds)
        Next
    End Sub

    Private Shared Sub AppendData(ByVal sb As StringBuilder, ByVal ds As ReportDataSource)
        Dim view As DataView = Nothing
        If TypeOf ds.Value Is DataTable Then
            view = DirectCast(ds.Value, DataTable).DefaultView
        ElseIf TypeOf ds.Value Is DataView Then
            view = DirectCast(ds.Value, DataView)
        End If
        sb.AppendLine()
        sb.AppendLine(ds.Name)
        If view Is Nothing Then Exit Sub
        Dim cols = view.Table.Columns
        sb.AppendLine(String.Join(vbTab, (From c As DataColumn In cols Select c.Caption)))
        For Each r As DataRowView In view
            sb.AppendLine(String.Join(vbTab, (From c As DataColumn In cols Select Convert.ToString(r(c.ColumnName)))))
        Next
    End Sub

End Class

Public Class ServerReport
    Public Property ReportServerUrl As Uri
    Public Property ReportPath As String
    ''' <summary>A sign-in token sent to the report server; there is no server here.</summary>
    Public Property BearerToken As String
    Public ReadOnly Property ReportServerCredentials As New ReportServerCredentials
End Class

Public Class ReportServerCredentials
    Public Property NetworkCredentials As System.Net.ICredentials
End Class

Public Class Warning
    Public Sub New(ByVal Code As String, ByVal Message As String, ByVal ObjectName As String, ByVal ObjectType As String, ByVal Severity As Severity)
        Me.Code = Code
        Me.Message = Message
        Me.ObjectName = ObjectName
        Me.ObjectType = ObjectType
        Me.Severity = Severity
    End Sub
    Public ReadOnly Property Code As String
    Public ReadOnly Property Message As String
    Public ReadOnly Property ObjectName As String
    Public ReadOnly Property ObjectType As String
    Public ReadOnly Property Severity As Severity
End Class

Public Class ReportParameterInfo
    Public Sub New(ByVal Name As String, ByVal Prompt As String, ByVal Values As IList(Of String))
        Me.Name = Name
        Me.Prompt = Prompt
        Me.Values = Values
    End Sub
    Public ReadOnly Property Name As String
    Public ReadOnly Property Prompt As String
    Public ReadOnly Property Values As IList(Of String)
End Class

Public Class ReportParameterInfoCollection
    Inherits ReadOnlyCollection(Of ReportParameterInfo)
    Public Sub New(ByVal list As IList(Of ReportParameterInfo))
        MyBase.New(list)
    End Sub
End Class

Public Class SubreportProcessingEventArgs
    Inherits EventArgs
    Public Sub New(ByVal ReportPath As String)
        Me.ReportPath = ReportPath
    End Sub
    Public ReadOnly Property ReportPath As String
    Public ReadOnly Property Parameters As New ReportParameterInfoCollection(New List(Of ReportParameterInfo))
    Public ReadOnly Property DataSources As New ReportDataSourceCollection
End Class

Public Class ReportErrorEventArgs
    Inherits EventArgs
    Public Sub New(ByVal Exception As Exception)
        Me.Exception = Exception
    End Sub
    Public ReadOnly Property Exception As Exception
    Public Property Handled As Boolean
End Class

Public Class RenderingCompleteEventArgs
    Inherits EventArgs
    Public Sub New(ByVal Warnings As Warning())
        Me.Warnings = Warnings
    End Sub
    Public ReadOnly Property Warnings As Warning()
End Class

Public Class BookmarkNavigationEventArgs
    Inherits System.ComponentModel.CancelEventArgs
    Public Sub New(ByVal BookmarkId As String)
        Me.BookmarkId = BookmarkId
    End Sub
    Public ReadOnly Property BookmarkId As String
End Class
