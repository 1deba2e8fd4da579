Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' A strip of command buttons for one report: preview, print, export and send. It holds the
''' report row (and, once loaded, the report and its two user views) that its commands act on,
''' shows only the commands that apply to that report, and passes on CommandExecuting so the
''' form can cancel a command.
''' </summary>
Public Class FENSALIXReportToolbar
    Inherits System.Windows.Forms.UserControl
    Implements ICCCCommandOwner

    Public Event CommandExecuting As FENSALIXCommandCancelEventHandler

    Private WithEvents m_cmds As New FENSALIXCommandList
    Private ReadOnly m_pnlButtons As New System.Windows.Forms.FlowLayoutPanel

    Private m_rowReport As FENSALIX_ReportRow
    Private m_ReportUserViews As CCCReportUserViews
    Private m_DataSourceLinkID As Guid
    Private m_blnPreventDefaultViewsLoading As Boolean
    Private m_blnIsLinkedReport As Boolean
    Private m_blnIsViewedFromReportBuilder As Boolean
    Private m_blnUseSelectedRows As Boolean
    Private m_Context As ICCCApplicationContext

    Public ReadOnly Property PreviewPaperCommand As New CCCPreviewPaperReportCommand
    Public ReadOnly Property PreviewChartOnlyCommand As New FENSALIXPreviewChartOnlyReportCommand
    Public ReadOnly Property PreviewGridCommand As New CCCPreviewGridReportCommand
    Public ReadOnly Property PreviewExportCommand As New CCCPreviewExportReportCommand
    Public ReadOnly Property PreviewDocumentCommand As New CCCPreviewDocumentReportCommand
    Public ReadOnly Property PreviewDocumentMessageCommand As New CCCPreviewDocumentMessageCommand
    Public ReadOnly Property PreviewSSRSCommand As New FENSALIXPreviewSSRSReportCommand
    Public ReadOnly Property PreviewURLCommand As New FENSALIXPreviewURLReportCommand
    Public ReadOnly Property PreviewPrintableItemCommand As New FENSALIXPreviewPrintableItemCommand
    Public ReadOnly Property PrintPaperCommand As New CCCPrintPaperReportCommand
    Public ReadOnly Property PrintExportCommand As New CCCPrintExportReportCommand
    Public ReadOnly Property PrintDocumentCommand As New CCCPrintDocumentReportCommand
    Public ReadOnly Property PrintDocumentMessageCommand As New CCCPrintDocumentMessageCommand
    Public ReadOnly Property PrintPrintableItemCommand As New FENSALIXPrintPrintableItemCommand
    Public ReadOnly Property ExportSaveAsCommand As New FENSALIXExportSaveAsCommand
    Public ReadOnly Property SendDocumentCommand As New CCCSendDocumentReportCommand
    Public ReadOnly Property SendEmailCommand As New CCCSendEmailReportCommand
    Public ReadOnly Property SendSMSCommand As New CCCSendSMSReportCommand
    Public ReadOnly Property SendNotificationCommand As New FENSALIXSendNotificationMessageCommand
    Public ReadOnly Property SendTeamsCommand As New FENSALIXSendTeamsMessageCommand
    Public ReadOnly Property SendEnvelopeCommand As New FENSALIXSendEnvelopeCommand

    Public Sub New()
        MyBase.New()
        m_pnlButtons.AutoSize = True
        m_pnlButtons.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        m_pnlButtons.WrapContents = False
        m_pnlButtons.Dock = System.Windows.Forms.DockStyle.Fill
        m_pnlButtons.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(m_pnlButtons)

        For Each cmd As CCCbaseCommand In New CCCbaseCommand() {PreviewPaperCommand, PreviewChartOnlyCommand, PreviewGridCommand, PreviewExportCommand, PreviewDocumentCommand, PreviewDocumentMessageCommand,
                                                                 PreviewSSRSCommand, PreviewURLCommand, PreviewPrintableItemCommand,
                                                                 PrintPaperCommand, PrintExportCommand, PrintDocumentCommand, PrintDocumentMessageCommand, PrintPrintableItemCommand,
                                                                 ExportSaveAsCommand, SendDocumentCommand, SendEmailCommand, SendSMSCommand, SendNotificationCommand, SendTeamsCommand, SendEnvelopeCommand}
            cmd.IsSystemCommand = True
            m_cmds.Add(cmd)
            Dim btn As New FENSALIXCommandButton
            btn.AutoSize = True
            m_pnlButtons.Controls.Add(btn)
            btn.Command = cmd
        Next
    End Sub

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property MyContext() As ICCCApplicationContext
        Get
            Return m_Context
        End Get
        Set(ByVal Value As ICCCApplicationContext)
            m_Context = Value
        End Set
    End Property

    Public Property IsLinkedReport() As Boolean
        Get
            Return m_blnIsLinkedReport
        End Get
        Set(ByVal Value As Boolean)
            m_blnIsLinkedReport = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property PreventDefaultViewsLoading() As Boolean
        Get
            Return m_blnPreventDefaultViewsLoading
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property ReportDataRow() As FENSALIX_ReportRow
        Get
            Return m_rowReport
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property DataSourceLinkID() As Guid
        Get
            Return m_DataSourceLinkID
        End Get
    End Property

    ''' <summary>
    ''' The report the commands run: the one in the views handed over, else the row's report
    ''' (or its replacement) read from the meta data with its criteria set up. Nothing for a row
    ''' that holds a printable item.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property ReportDataSet() As FENSALIXReportDataSet
        Get
            Dim ruv As CCCReportUserViews = GetUserViews()
            If ruv Is Nothing Then Return Nothing
            Return ruv.Report
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property UserViewForReport() As FENSALIXDataViewDataSet
        Get
            Dim ruv As CCCReportUserViews = GetUserViews()
            If ruv Is Nothing Then Return Nothing
            Return ruv.UserDataViewReport
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property UserViewForReportDataSource() As FENSALIXDataViewDataSet
        Get
            Dim ruv As CCCReportUserViews = GetUserViews()
            If ruv Is Nothing Then Return Nothing
            Return ruv.UserDataViewDataSource
        End Get
    End Property

    Private Function GetUserViews() As CCCReportUserViews
        If m_ReportUserViews Is Nothing AndAlso m_rowReport IsNot Nothing AndAlso m_rowReport.GetPrintableItem Is Nothing AndAlso m_rowReport.ReportID.HasValue Then
            Dim dstReport As FENSALIXReportDataSet
            If m_blnPreventDefaultViewsLoading Then
                dstReport = FENSALIXMetaData.FindReport(m_rowReport.ReportID.Value)
            Else
                dstReport = FENSALIXMetaData.FindReportOrReplacement(m_rowReport.ReportID.Value)
            End If
            If dstReport IsNot Nothing Then
                m_ReportUserViews = dstReport.InitialiseAndSetupCriteria(Nothing, Nothing, True)
            End If
        End If
        Return m_ReportUserViews
    End Function

    ''' <summary>
    ''' The view of the data the given context shows, which a report run from this toolbar reads.
    ''' </summary>
    Public Function GetView(ByVal Context As ICCCApplicationContext) As FENSALIXDataViewDataSet
        If Context Is Nothing Then Return Nothing
        Return Context.GetFilter()
    End Function

    ''' <summary>
    ''' Sets the report row; its report and views are read when a command first needs them.
    ''' </summary>
    Public Sub InitialiseWithoutReportViews(ByVal Report As FENSALIX_ReportRow, ByVal DataSourceLinkID As Guid, ByVal IsViewedFromReportBuilder As Boolean, ByVal UseSelectedRows As Boolean)
        m_rowReport = Report
        m_ReportUserViews = Nothing
        m_DataSourceLinkID = DataSourceLinkID
        m_blnIsViewedFromReportBuilder = IsViewedFromReportBuilder
        m_blnUseSelectedRows = UseSelectedRows
        m_blnPreventDefaultViewsLoading = False
        InitialiseCommands()
    End Sub

    ''' <summary>
    ''' Sets the report and the user views the commands run with.
    ''' </summary>
    Public Sub InitialiseWithReportViews(ByVal ReportUserViews As CCCReportUserViews, ByVal PreventDefaultViewsLoading As Boolean)
        m_ReportUserViews = ReportUserViews
        m_rowReport = Nothing
        If ReportUserViews IsNot Nothing AndAlso ReportUserViews.Report IsNot Nothing Then m_rowReport = ReportUserViews.Report.ReportRow
        m_DataSourceLinkID = Guid.Empty
        m_blnPreventDefaultViewsLoading = PreventDefaultViewsLoading
        InitialiseCommands()
    End Sub

    ''' <summary>
    ''' Replaces the views (with the criteria entered) while keeping the report row.
    ''' </summary>
    Public Sub SetCriteria(ByVal ReportUserViews As CCCReportUserViews)
        m_ReportUserViews = ReportUserViews
    End Sub

    ''' <summary>
    ''' Forgets the report, which hides every command.
    ''' </summary>
    Public Sub ClearToolbar()
        m_rowReport = Nothing
        m_ReportUserViews = Nothing
        m_DataSourceLinkID = Guid.Empty
        InitialiseCommands()
    End Sub

    Private Sub InitialiseCommands()
        Dim tbl As FENSALIXDataTable = Nothing
        If m_rowReport IsNot Nothing Then tbl = m_rowReport.Table
        m_cmds.Initialise(tbl, Me)
        m_cmds.RefreshAllCommands()
    End Sub

    Private Sub m_cmds_CommandExecuting(ByVal sender As Object, ByVal e As FENSALIXCommandCancelEventArgs) Handles m_cmds.CommandExecuting
        RaiseEvent CommandExecuting(Me, e)
    End Sub

    Public Function GetCommands(ByVal EnsureCommandsAreSetup As Boolean) As FENSALIXCommandList Implements ICCCCommandOwner.GetCommands
        Return m_cmds
    End Function

    Public Shadows Function FindForm() As CCCbaseForm Implements ICCCCommandOwner.FindForm
        Return TryCast(MyBase.FindForm(), CCCbaseForm)
    End Function

End Class
