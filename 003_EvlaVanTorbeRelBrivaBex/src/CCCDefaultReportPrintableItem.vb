' Exposes a default report as a printable item. Once Initialise has supplied the application
' context and report panel, Preview and Print ask the panel's report toolbar for a data view. They
' pass that view and the context description to the default report generator.
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCDefaultReportPrintableItem
    Implements ICCCPrintableItem

    Private m_Context As ICCCApplicationContext
    Private m_ReportContext As CCCReportContextPanel

    Public Sub New()
        'all initialisation must be done through the Initialise method
    End Sub


    ''' <summary>
    ''' Must run before Preview or Print. Until then m_Context is Nothing and both methods return
    ''' without doing anything.
    ''' </summary>
    Public Sub Initialise(ByVal Context As ICCCApplicationContext, ByVal ReportContext As CCCReportContextPanel)
        m_Context = Context
        m_ReportContext = ReportContext
    End Sub

    Public ReadOnly Property ItemDescription() As String Implements ICCCPrintableItem.ItemDescription
        Get
            Return "[Default Report]"
        End Get
    End Property

    Public Sub Preview() Implements ICCCPrintableItem.Preview
        ' Only a grid context produces a report. For any other context, or with no context, the
        ' call does nothing and raises no error.
        If m_Context Is Nothing OrElse Not m_Context.IsGrid Then Exit Sub
        Dim clnDataView As CCCDataViewDataSet = GetViewForReport()
        Dim strContextDescription As String = m_Context.ContextDescription
        CCCDefaultReportGenerator.ExecuteReport(clnDataView, PrintPreviewOption.Preview, strContextDescription)
    End Sub

    ''' <summary>
    ''' Same steps as Preview. The only difference is the PrintPreviewOption passed to the
    ''' generator.
    ''' </summary>
    Public Sub Print() Implements ICCCPrintableItem.Print
        If m_Context Is Nothing OrElse Not m_Context.IsGrid Then Exit Sub
        Dim clnDataView As CCCDataViewDataSet = GetViewForReport()
        Dim strContextDescription As String = m_Context.ContextDescription
        CCCDefaultReportGenerator.ExecuteReport(clnDataView, PrintPreviewOption.Print, strContextDescription)
    End Sub

    ''' <summary>
    ''' The report toolbar on the panel builds the view for the current context, so Preview and
    ''' Print report the same data.
    ''' </summary>
    Private Function GetViewForReport() As CCCDataViewDataSet
        Return m_ReportContext.ReportToolbar.GetView(m_Context)
    End Function

    ''' <summary>
    ''' Both capabilities always report True, whatever the context.
    ''' </summary>
    Public ReadOnly Property SupportsPreview() As Boolean Implements ICCCPrintableItem.SupportsPreview
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property SupportsPrint() As Boolean Implements ICCCPrintableItem.SupportsPrint
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property ItemTooltip() As String Implements ICCCPrintableItem.ItemTooltip
        Get
            Return "Opens a report based on the current columns, sort order and filter. " & vbCrLf & "NOTE: This is now also available as 'Default Report' in the Grid right-click Commands menu."
        End Get
    End Property
End Class
