''' <summary>
''' Holds the data for each sub report to be output, keyed by the sub report name with the current
''' SubreportCounter appended, so several outputs of the same sub report under one master can sit
''' side by side. Every item added is handed this collection's single font table and single colour
''' table, both created lazily on first read, so the rich text bodies of all items are processed
''' against shared tables. Callers set SubreportCounter before Add when a sub report name recurs,
''' then look items up by key through GetReportDataItem or by parent and sub report name through
''' FindReportDataItem.
''' </summary>
Public Class FENSALIXReportDataCollection
    Inherits Dictionary(Of String, FENSALIXReportDataItem)

    Private m_GlobalFontTable As CCCRTFFontTable = Nothing
    Private m_GlobalColourTable As FENSALIXColourTableProcessor = Nothing
    ''' <summary>
    ''' Appended to the sub report name to form each dictionary key; this class only reads it and
    ''' never advances it itself.
    ''' </summary>
    Private m_intSubreportCounter As Integer

    Public ReadOnly Property GlobalFontTable() As CCCRTFFontTable
        Get
            ' The table is created the first time anything reads this property; Add reads it for
            ' every item, so all items share this one instance.
            If m_GlobalFontTable Is Nothing Then
                m_GlobalFontTable = FENSALIXObjectFactory.CreateObject(Of CCCRTFFontTable)()
            End If
            Return m_GlobalFontTable
        End Get
    End Property

    Public ReadOnly Property GlobalColourTable() As FENSALIXColourTableProcessor
        Get
            ' Same lazy creation as the font table: one colour table per collection, shared by
            ' every item.
            If m_GlobalColourTable Is Nothing Then
                m_GlobalColourTable = FENSALIXObjectFactory.CreateObject(Of FENSALIXColourTableProcessor)()
            End If
            Return m_GlobalColourTable
        End Get
    End Property

    ''' <summary>
    ''' Counter for outputted Subreport as it is possible for multiple subreports using the same Master Report to be added
    ''' </summary>
    ''' <value>Counter Value for Subreport</value>
    ''' <returns>Counter value for Subreport</returns>
    ''' <remarks> CP-12559</remarks>
    Public Property SubreportCounter As Integer
        Get
            Return m_intSubreportCounter
        End Get
        Set(ByVal value As Integer)
            m_intSubreportCounter = value
        End Set
    End Property

    ''' <summary>
    ''' Builds an item and stores it under the key from GetKey; the font and colour tables come from
    ''' this collection, not from the caller.
    ''' </summary>
    Public Shadows Sub Add(ByVal ParentReportName As String, _
                ByVal SubReportName As String, _
                ByVal Link As FENSALIX_DataSource_LinkRow, _
                ByVal Data As FENSALIXReportDataForChartAndPaper, _
                ByVal ParentReportDefinition As FENSALIXReportDataSet, _
                ByVal UserViewForParentReport As FENSALIXDataViewDataSet, _
                ByVal UserViewForParentReportDataSource As FENSALIXDataViewDataSet, _
                ByVal SubReportDefinition As FENSALIXReportDataSet, _
                ByVal UserViewForReport As FENSALIXDataViewDataSet, _
                ByVal UserViewForReportDataSource As FENSALIXDataViewDataSet, _
                ByVal IsSubAttachment As Boolean,
                ByVal SubAttachmentRequestedFormat As ReportFormat)

        Dim strKey As String

        ' With counter 0, sub report "Invoice" gets key "Invoice0"; adding the same name again
        ' without changing SubreportCounter produces the same key, and the base Dictionary.Add
        ' throws ArgumentException for a duplicate key.
        strKey = GetKey(SubReportName, SubreportCounter)

        ' The item's constructor processes its body text against the shared tables during this
        ' call, so that work happens at Add time rather than on later reads.
        MyBase.Add(strKey, New FENSALIXReportDataItem(ParentReportName, SubReportName, Link, Data, _
                                             ParentReportDefinition, UserViewForParentReport, UserViewForParentReportDataSource, _
                                             SubReportDefinition, UserViewForReport, UserViewForReportDataSource, _
                                             GlobalFontTable, GlobalColourTable, IsSubAttachment, SubAttachmentRequestedFormat))

    End Sub

    Private Overloads Shared Function GetKey(ByVal SubReportName As String, ByVal Counter As Integer) As String

        ' Plain concatenation with no separator, so "Report2" with counter 1 gives "Report21".
        Return (SubReportName & Counter.ToString())

    End Function

    Public Function GetReportDataItem(ByVal SubReportName As String) As FENSALIXReportDataItem
        Dim kvp As KeyValuePair(Of String, FENSALIXReportDataItem)
        Dim obj As FENSALIXReportDataItem
        Dim str As String
        Dim intCounter As Integer

        ' First pass: exact key match ignoring case, so a name that already carries its counter,
        ' such as "Invoice1", is found directly.
        For Each kvp In Me
            If String.Equals(kvp.Key, SubReportName, StringComparison.OrdinalIgnoreCase) Then
                Return kvp.Value
            End If
        Next

        ' Second pass: remove trailing characters one at a time while the removed suffix is
        ' numeric, and look for items whose SubReportName equals what remains. Example: for
        ' "Invoice7" with one item named "Invoice" keyed "Invoice0", suffix length 1 leaves
        ' "Invoice" and finds it; with items keyed "Invoice0" and "Invoice1", that length finds
        ' two.
        intCounter = 1
        str = SubReportName
        While intCounter <= Len(SubReportName) AndAlso IsNumeric(Right(SubReportName, intCounter))
            Dim lst As List(Of FENSALIXReportDataItem)
            lst = New List(Of FENSALIXReportDataItem)
            str = SubReportName.Substring(0, Len(SubReportName) - intCounter)
            For Each obj In Me.Values
                If String.Equals(obj.SubReportName, str, StringComparison.OrdinalIgnoreCase) Then
                    lst.Add(obj)
                End If
            Next
            ' Only a single unambiguous match is returned; two or more items with the same name
            ' move on to the next suffix length.
            If lst.Count = 1 Then
                Return lst.FirstOrDefault
            End If
            intCounter = intCounter + 1
        End While

        ' Last pass: compare the whole argument with each item's SubReportName, which finds an
        ' item whose own name ends in digits.
        For Each obj In Me.Values
            If String.Equals(obj.SubReportName, SubReportName, StringComparison.OrdinalIgnoreCase) Then
                Return obj
            End If
        Next

        ' Reached when no pass matches; unlike FindReportDataItem, this lookup throws instead of
        ' returning Nothing.
        Throw New FENSALIXTechnicalException("Unable to locate sub report data for report :" & SubReportName)

    End Function


    Public Function FindReportDataItem(ByVal ParentReportName As String, ByVal SubReportName As String) As FENSALIXReportDataItem
        Dim obj As FENSALIXReportDataItem

        ' Returns the first item whose parent and sub report names both match, ignoring case;
        ' items added for the same pair under different counters are not told apart.
        For Each obj In Me.Values
            If String.Equals(obj.MainReportName, ParentReportName, StringComparison.OrdinalIgnoreCase) AndAlso String.Equals(obj.SubReportName, SubReportName, StringComparison.OrdinalIgnoreCase) Then
                Return obj
            End If
        Next

        Return Nothing

    End Function

End Class

''' <summary>
''' Carries everything one sub report output needs: names, link row, data, parent and sub report
''' definitions with their user views, and, for message or document sub reports, body text processed
''' once at construction.
''' </summary>
Public Class FENSALIXReportDataItem
    Private _MainReportName As String
    Private _SubReportName As String
    Private _Link As FENSALIX_DataSource_LinkRow
    Private _Data As FENSALIXReportDataForChartAndPaper
    Private _MainReportDefinition As FENSALIXReportDataSet
    Private _SubReportDefinition As FENSALIXReportDataSet
    Private _UserViewForReport As FENSALIXDataViewDataSet
    Private _UserViewForParentReportDataSource As FENSALIXDataViewDataSet
    Private _UserViewForParentReport As FENSALIXDataViewDataSet
    Private _UserViewForReportDataSource As FENSALIXDataViewDataSet
    ''' <summary>
    ''' Stays Nothing unless the sub report definition is a message or a document.
    ''' </summary>
    Private m_ProcessedBodyText As String = Nothing
    Private m_blnIsSubAttachment As Boolean = False
    Private m_SubAttachmentRequestedFormat As ReportFormat = ReportFormat.Paper


    Public Sub New(ByVal ParentReportName As String, _
                ByVal SubReportName As String, _
                ByVal Link As FENSALIX_DataSource_LinkRow, _
                ByVal Data As FENSALIXReportDataForChartAndPaper, _
                ByVal ParentReportDefinition As FENSALIXReportDataSet, _
                ByVal UserViewForParentReport As FENSALIXDataViewDataSet, _
                ByVal UserViewForParentReportDataSource As FENSALIXDataViewDataSet, _
                ByVal SubReportDefinition As FENSALIXReportDataSet, _
                ByVal UserViewForReport As FENSALIXDataViewDataSet, _
                ByVal UserViewForReportDataSource As FENSALIXDataViewDataSet, _
                ByVal GlobalFontTable As CCCRTFFontTable, _
                ByVal GlobalColourTable As FENSALIXColourTableProcessor, _
                ByVal IsSubAttachment As Boolean, _
                ByVal SubAttachmentRequestedFormat As ReportFormat)

        ' Both tables are required because rich text bodies are processed against them below; a
        ' Nothing here fails before any field is set.
        FENSALIXCheck.CheckNotNothing(GlobalFontTable, "GlobalFontTable")
        FENSALIXCheck.CheckNotNothing(GlobalColourTable, "GlobalColourTable")

        Me.MainReportName = ParentReportName
        Me.SubReportName = SubReportName
        Me.Link = Link
        Me.Data = Data
        Me.MainReportDefinition = ParentReportDefinition
        Me.SubReportDefinition = SubReportDefinition
        Me.UserViewForReport = UserViewForReport
        Me.UserViewForReportDataSource = UserViewForReportDataSource
        Me.UserViewForParentReport = UserViewForParentReport
        Me.UserViewForParentReportDataSource = UserViewForParentReportDataSource

        ' Only the first Report row is examined, so a definition passed here must contain at least
        ' one row.
        If SubReportDefinition IsNot Nothing AndAlso _
            (SubReportDefinition.Report(0).IsMessage OrElse SubReportDefinition.Report(0).IsDocument) Then

            Dim DocumentParser As FENSALIXDocumentParser

            DocumentParser = FENSALIXMessageLibrary.CreateParser(SubReportDefinition)

            ' The body text is produced once here using the sub report's own user view and data
            ' source view, then stored for ProcessedBodyText.
            m_ProcessedBodyText = FENSALIXMessageLibrary.GetMainMessageBodyText(SubReportDefinition, DocumentParser, Nothing, UserViewForReport, UserViewForReportDataSource, False, False)

            ' The colour, font and stylesheet steps apply only to rich text bodies; other formats
            ' keep the text exactly as GetMainMessageBodyText returned it.
            If FENSALIXMessageLibrary.GetMessageFormat(SubReportDefinition, True).Value = TextFormat.RichTextFile Then
                ' Each step takes the output of the previous one: colours through the shared
                ' colour table first, then fonts through the shared font table, then styles.
                m_ProcessedBodyText = GlobalColourTable.ProcessDocument(m_ProcessedBodyText, False)
                m_ProcessedBodyText = GlobalFontTable.ExtractFontsFromRTFDocument(m_ProcessedBodyText, False, DocumentParser)
                ' With False the stylesheet block itself stays in the text;
                ' ExtractStylesFromRTFDocument then strips only StyleSheetIndexRegEx matches found
                ' after that block, or from the start when no stylesheet is found.
                m_ProcessedBodyText = CCCRTFStyleSheet.ExtractStylesFromRTFDocument(m_ProcessedBodyText, False, DocumentParser)
            End If
        Else
            m_ProcessedBodyText = Nothing
        End If

        ' Stored as given; nothing in this class reads these two values except their properties.
        m_blnIsSubAttachment = IsSubAttachment
        m_SubAttachmentRequestedFormat = SubAttachmentRequestedFormat

    End Sub

    Public Property MainReportName() As String
        Get
            Return _MainReportName
        End Get
        Set(ByVal value As String)
            _MainReportName = value
        End Set
    End Property

    Public Property SubReportName() As String
        Get
            Return _SubReportName
        End Get
        Set(ByVal value As String)
            _SubReportName = value
        End Set
    End Property

    Public Property Link() As FENSALIX_DataSource_LinkRow
        Get
            Return _Link
        End Get
        Set(ByVal value As FENSALIX_DataSource_LinkRow)
            _Link = value
        End Set
    End Property

    Public Property Data() As FENSALIXReportDataForChartAndPaper
        Get
            Return _Data
        End Get
        Set(ByVal value As FENSALIXReportDataForChartAndPaper)
            _Data = value
        End Set
    End Property

    Public Property MainReportDefinition() As FENSALIXReportDataSet
        Get
            Return _MainReportDefinition
        End Get
        Set(ByVal value As FENSALIXReportDataSet)
            _MainReportDefinition = value
        End Set
    End Property

    Public Property SubReportDefinition() As FENSALIXReportDataSet
        Get
            Return _SubReportDefinition
        End Get
        Set(ByVal value As FENSALIXReportDataSet)
            _SubReportDefinition = value
        End Set
    End Property

    Public Property UserViewForReport() As FENSALIXDataViewDataSet
        Get
            Return _UserViewForReport
        End Get
        Set(ByVal value As FENSALIXDataViewDataSet)
            _UserViewForReport = value
        End Set
    End Property

    Public Property UserViewForParentReportDataSource() As FENSALIXDataViewDataSet
        Get
            Return _UserViewForParentReportDataSource
        End Get
        Set(ByVal value As FENSALIXDataViewDataSet)
            _UserViewForParentReportDataSource = value
        End Set
    End Property

    Public Property UserViewForParentReport() As FENSALIXDataViewDataSet
        Get
            Return _UserViewForParentReport
        End Get
        Set(ByVal value As FENSALIXDataViewDataSet)
            _UserViewForParentReport = value
        End Set
    End Property

    Public Property UserViewForReportDataSource() As FENSALIXDataViewDataSet
        Get
            Return _UserViewForReportDataSource
        End Get
        Set(ByVal value As FENSALIXDataViewDataSet)
            _UserViewForReportDataSource = value
        End Set
    End Property

    Public ReadOnly Property ProcessedBodyText() As String
        Get
            ' The stored body is not returned directly; it is passed through NoBlank with an
            ' empty-string default.
            Return FENSALIXBlankLibrary.NoBlank(m_ProcessedBodyText, "")
        End Get
    End Property

    Public ReadOnly Property IsSubAttachment() As Boolean
        Get
            Return m_blnIsSubAttachment
        End Get
    End Property

    Public ReadOnly Property SubAttachmentRequestedFormat() As ReportFormat
        Get
            Return m_SubAttachmentRequestedFormat
        End Get
    End Property

End Class
