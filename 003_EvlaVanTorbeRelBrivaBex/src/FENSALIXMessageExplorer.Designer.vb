Imports System.ComponentModel
Imports EvlaVan.TorbeRel.VallaDor
Imports Janus.Windows.UI.Tab

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXMessageExplorer
    Inherits CCCbaseForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tabMessageType = New FENSALIXTab
        Me.pagEmail = New UITabPage
        Me.tabEmail = New FENSALIXTab
        Me.pgEmailHistory = New UITabPage
        Me.btnRefreshEmailHistory = New FENSALIXCommandButton
        Me.btnResendEmailCmd = New FENSALIXCommandButton
        Me.grdEmail = New FENSALIXWinDataGrid
        Me.pgEmailQueue = New UITabPage
        Me.infoMaxEmailRateExceeded = New FENSALIXTooltip
        Me.btnPauseResumeSendingEmails = New FENSALIXCommandButton
        Me.lblMaxEmailRateExceeded = New System.Windows.Forms.Label
        Me.btnRefreshEmailQueue = New FENSALIXCommandButton
        Me.grdEmailQueue = New FENSALIXWinDataGrid
        Me.pagDocuments = New UITabPage
        Me.tabDocument = New FENSALIXTab
        Me.pgDocHistory = New UITabPage
        Me.btnPreviewDocHistory = New FENSALIXCommandButton
        Me.btnPrintDocHistory = New FENSALIXCommandButton
        Me.btnRefreshDocumentHistory = New FENSALIXCommandButton
        Me.grdDocuments = New FENSALIXWinDataGrid
        Me.pgDocQueue = New UITabPage
        Me.btnPreview = New FENSALIXCommandButton
        Me.btnPrint = New FENSALIXCommandButton
        Me.btnRefreshDocumentQueue = New FENSALIXCommandButton
        Me.grdDocumentsQueue = New FENSALIXWinDataGrid
        Me.pagSMS = New UITabPage
        Me.tabSMS = New FENSALIXTab
        Me.pgSMSHistory = New UITabPage
        Me.btnRefreshSMSHistory = New FENSALIXCommandButton
        Me.btnResendSMSCmd = New FENSALIXCommandButton
        Me.grdSMS = New FENSALIXWinDataGrid
        Me.pgSMSQueue = New UITabPage
        Me.infoMaxSMSRateExceeded = New FENSALIXTooltip
        Me.lblMaxSMSRateExceeded = New System.Windows.Forms.Label
        Me.btnPauseResumeSendingSMS = New FENSALIXCommandButton
        Me.btnSMSStatusCommand = New FENSALIXCommandButton
        Me.btnRefreshSMSQueue = New FENSALIXCommandButton
        Me.grdSMSQueue = New FENSALIXWinDataGrid
        Me.pagReceivedSMS = New UITabPage
        Me.btnSMSStatusReceivedCommand = New FENSALIXCommandButton
        Me.grdReceivedSMS = New FENSALIXWinDataGrid
        Me.pagNotifications = New UITabPage
        Me.cboUsers = New FENSALIXMultiColumnComboSearchable
        Me.Label1 = New System.Windows.Forms.Label
        Me.grd = New FENSALIXWinDataGrid
        Me.pagEnvelopes = New UITabPage
        Me.tabEnvelope = New FENSALIXTab
        Me.pgEnvelopeHistory = New UITabPage
        Me.btnPreviewEnvelopeHistory = New FENSALIXCommandButton
        Me.btnViewEnvelopeHistory = New FENSALIXCommandButton
        Me.btnPrintEnvelopeHistory = New FENSALIXCommandButton
        Me.btnRefreshEnvelopeHistory = New FENSALIXCommandButton
        Me.btnResendEnvelopeCmd = New FENSALIXCommandButton
        Me.grdEnvelopeHistory = New FENSALIXWinDataGrid
        Me.pgEnvelopeQueue = New UITabPage
        Me.infoMaxEnvelopeRateExceeded = New FENSALIXTooltip
        Me.lblMaxEnvelopeRateExceeded = New System.Windows.Forms.Label
        Me.btnPauseResumeSendingEnvelope = New FENSALIXCommandButton
        Me.btnPreviewEnvelopeQueue = New FENSALIXCommandButton
        Me.btnPrintEnvelopeQueue = New FENSALIXCommandButton
        Me.btnRefreshEnvelopeQueue = New FENSALIXCommandButton
        Me.grdEnvelopeQueue = New FENSALIXWinDataGrid
        Me.pagTeamsMessage = New UITabPage
        Me.tabTeamsMessage = New FENSALIXTab
        Me.pgTeamsMessageHistory = New UITabPage
        Me.btnResendTeamsMessageCmd = New FENSALIXCommandButton
        Me.grdTeamsMessageHistory = New FENSALIXWinDataGrid
        Me.pgTeamsMessageQueue = New UITabPage
        Me.btnRefreshTeamsMessageQueue = New FENSALIXCommandButton
        Me.btnPauseResumeSendingTeamsMessage = New FENSALIXCommandButton
        Me.grdTeamsMessageQueue = New FENSALIXWinDataGrid
        Me.lblSendingPaused = New System.Windows.Forms.Label
        CType(Me.tabMessageType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabMessageType.SuspendLayout()
        Me.pagEmail.SuspendLayout()
        CType(Me.tabEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabEmail.SuspendLayout()
        Me.pgEmailHistory.SuspendLayout()
        Me.pgEmailQueue.SuspendLayout()
        Me.pagDocuments.SuspendLayout()
        CType(Me.tabDocument, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabDocument.SuspendLayout()
        Me.pgDocHistory.SuspendLayout()
        Me.pgDocQueue.SuspendLayout()
        Me.pagSMS.SuspendLayout()
        CType(Me.tabSMS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSMS.SuspendLayout()
        Me.pgSMSHistory.SuspendLayout()
        Me.pgSMSQueue.SuspendLayout()
        Me.pagReceivedSMS.SuspendLayout()
        Me.pagNotifications.SuspendLayout()
        Me.pagEnvelopes.SuspendLayout()
        CType(Me.tabEnvelope, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabEnvelope.SuspendLayout()
        Me.pgEnvelopeHistory.SuspendLayout()
        Me.pgEnvelopeQueue.SuspendLayout()
        Me.pagTeamsMessage.SuspendLayout()
        CType(Me.tabTeamsMessage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabTeamsMessage.SuspendLayout()
        Me.pgTeamsMessageHistory.SuspendLayout()
        Me.pgTeamsMessageQueue.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabMessageType
        '
        Me.tabMessageType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tabMessageType.BackColor = System.Drawing.Color.Transparent
        Me.tabMessageType.Location = New System.Drawing.Point(6, 6)
        Me.tabMessageType.Name = "tabMessageType"
        Me.tabMessageType.PanelFormatStyle.BackColor = System.Drawing.Color.Transparent
        Me.tabMessageType.ShowFocusRectangle = False
        Me.tabMessageType.Size = New System.Drawing.Size(900, 622)
        Me.tabMessageType.TabIndex = 1
        Me.tabMessageType.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pagEmail, Me.pagDocuments, Me.pagSMS, Me.pagReceivedSMS, Me.pagNotifications, Me.pagEnvelopes, Me.pagTeamsMessage})
        Me.tabMessageType.TabStripFormatStyle.BackColor = System.Drawing.Color.Transparent
        Me.tabMessageType.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.ListView
        '
        'pagEmail
        '
        Me.pagEmail.Controls.Add(Me.tabEmail)
        Me.pagEmail.Location = New System.Drawing.Point(1, 21)
        Me.pagEmail.Name = "pagEmail"
        Me.pagEmail.Padding = New System.Windows.Forms.Padding(3)
        Me.pagEmail.Size = New System.Drawing.Size(898, 600)
        Me.pagEmail.TabStop = True
        Me.pagEmail.Text = "Emails"
        '
        'tabEmail
        '
        Me.tabEmail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tabEmail.BackColor = System.Drawing.Color.Transparent
        Me.tabEmail.Location = New System.Drawing.Point(6, 6)
        Me.tabEmail.Name = "tabEmail"
        Me.tabEmail.Size = New System.Drawing.Size(886, 588)
        Me.tabEmail.TabIndex = 2
        Me.tabEmail.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pgEmailHistory, Me.pgEmailQueue})
        Me.tabEmail.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.ListView
        '
        'pgEmailHistory
        '
        Me.pgEmailHistory.Controls.Add(Me.btnRefreshEmailHistory)
        Me.pgEmailHistory.Controls.Add(Me.btnResendEmailCmd)
        Me.pgEmailHistory.Controls.Add(Me.grdEmail)
        Me.pgEmailHistory.Location = New System.Drawing.Point(1, 21)
        Me.pgEmailHistory.Name = "pgEmailHistory"
        Me.pgEmailHistory.Padding = New System.Windows.Forms.Padding(3)
        Me.pgEmailHistory.Size = New System.Drawing.Size(884, 566)
        Me.pgEmailHistory.TabStop = True
        Me.pgEmailHistory.Text = "History"
        '
        'btnRefreshEmailHistory
        '
        Me.btnRefreshEmailHistory.Location = New System.Drawing.Point(307, 525)
        Me.btnRefreshEmailHistory.Name = "btnRefreshEmailHistory"
        Me.btnRefreshEmailHistory.Size = New System.Drawing.Size(96, 32)
        Me.btnRefreshEmailHistory.TabIndex = 3
        Me.btnRefreshEmailHistory.Text = ""
        '
        'btnResendEmailCmd
        '
        Me.btnResendEmailCmd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnResendEmailCmd.Location = New System.Drawing.Point(161, 525)
        Me.btnResendEmailCmd.Name = "btnResendEmailCmd"
        Me.btnResendEmailCmd.Size = New System.Drawing.Size(96, 32)
        Me.btnResendEmailCmd.TabIndex = 1
        Me.btnResendEmailCmd.Text = ""
        '
        'grdEmail
        '
        Me.grdEmail.AllowDefaultViews = CType(DefaultViewSettingsOptions.True, EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions)
        Me.grdEmail.AllowEdit = False
        Me.grdEmail.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdEmail.BackColor = System.Drawing.Color.Transparent
        Me.grdEmail.BulkUpdatesCommand.IsVisible = False
        Me.grdEmail.DataCaption = ""
        Me.grdEmail.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdEmail.Location = New System.Drawing.Point(6, 6)
        Me.grdEmail.Name = "grdEmail"
        Me.grdEmail.NewRecordCommand.IsVisible = False
        Me.grdEmail.Size = New System.Drawing.Size(872, 554)
        Me.grdEmail.SizeColumnstoFitGrid = True
        Me.grdEmail.TabIndex = 0
        Me.grdEmail.UseRecentItems = False
        '
        'pgEmailQueue
        '
        Me.pgEmailQueue.Controls.Add(Me.infoMaxEmailRateExceeded)
        Me.pgEmailQueue.Controls.Add(Me.btnPauseResumeSendingEmails)
        Me.pgEmailQueue.Controls.Add(Me.lblMaxEmailRateExceeded)
        Me.pgEmailQueue.Controls.Add(Me.btnRefreshEmailQueue)
        Me.pgEmailQueue.Controls.Add(Me.grdEmailQueue)
        Me.pgEmailQueue.Location = New System.Drawing.Point(1, 21)
        Me.pgEmailQueue.Name = "pgEmailQueue"
        Me.pgEmailQueue.Padding = New System.Windows.Forms.Padding(3)
        Me.pgEmailQueue.Size = New System.Drawing.Size(884, 566)
        Me.pgEmailQueue.TabStop = True
        Me.pgEmailQueue.Text = "Queue"
        '
        'infoMaxEmailRateExceeded
        '
        Me.infoMaxEmailRateExceeded.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.infoMaxEmailRateExceeded.BackColor = System.Drawing.Color.Transparent
        Me.infoMaxEmailRateExceeded.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.infoMaxEmailRateExceeded.HelpTopicURL = "b7b4a06e-4570-4835-b64d-2dfe842753eb.htm"
        Me.infoMaxEmailRateExceeded.Location = New System.Drawing.Point(599, 531)
        Me.infoMaxEmailRateExceeded.MaximumSize = New System.Drawing.Size(18, 18)
        Me.infoMaxEmailRateExceeded.MinimumSize = New System.Drawing.Size(18, 18)
        Me.infoMaxEmailRateExceeded.Name = "infoMaxEmailRateExceeded"
        Me.infoMaxEmailRateExceeded.Size = New System.Drawing.Size(18, 18)
        Me.infoMaxEmailRateExceeded.TabIndex = 13
        Me.infoMaxEmailRateExceeded.Tooltip = Nothing
        '
        'btnPauseResumeSendingEmails
        '
        Me.btnPauseResumeSendingEmails.Location = New System.Drawing.Point(409, 525)
        Me.btnPauseResumeSendingEmails.Name = "btnPauseResumeSendingEmails"
        Me.btnPauseResumeSendingEmails.Size = New System.Drawing.Size(96, 32)
        Me.btnPauseResumeSendingEmails.TabIndex = 5
        Me.btnPauseResumeSendingEmails.Text = ""
        '
        'lblMaxEmailRateExceeded
        '
        Me.lblMaxEmailRateExceeded.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblMaxEmailRateExceeded.AutoEllipsis = True
        Me.lblMaxEmailRateExceeded.ForeColor = System.Drawing.Color.Red
        Me.lblMaxEmailRateExceeded.Location = New System.Drawing.Point(519, 531)
        Me.lblMaxEmailRateExceeded.Name = "lblMaxEmailRateExceeded"
        Me.lblMaxEmailRateExceeded.Size = New System.Drawing.Size(74, 17)
        Me.lblMaxEmailRateExceeded.TabIndex = 12
        Me.lblMaxEmailRateExceeded.Text = "Email Backlog"
        '
        'btnRefreshEmailQueue
        '
        Me.btnRefreshEmailQueue.Location = New System.Drawing.Point(307, 525)
        Me.btnRefreshEmailQueue.Name = "btnRefreshEmailQueue"
        Me.btnRefreshEmailQueue.Size = New System.Drawing.Size(96, 32)
        Me.btnRefreshEmailQueue.TabIndex = 2
        Me.btnRefreshEmailQueue.Text = "Refresh"
        '
        'grdEmailQueue
        '
        Me.grdEmailQueue.AllowDefaultViews = CType(DefaultViewSettingsOptions.True, EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions)
        Me.grdEmailQueue.AllowEdit = False
        Me.grdEmailQueue.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdEmailQueue.BackColor = System.Drawing.Color.Transparent
        Me.grdEmailQueue.BulkUpdatesCommand.IsVisible = False
        Me.grdEmailQueue.DataCaption = ""
        Me.grdEmailQueue.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdEmailQueue.Location = New System.Drawing.Point(6, 6)
        Me.grdEmailQueue.Name = "grdEmailQueue"
        Me.grdEmailQueue.NewRecordCommand.IsVisible = False
        Me.grdEmailQueue.Size = New System.Drawing.Size(872, 554)
        Me.grdEmailQueue.SizeColumnstoFitGrid = True
        Me.grdEmailQueue.TabIndex = 1
        Me.grdEmailQueue.UseRecentItems = False
        '
        'pagDocuments
        '
        Me.pagDocuments.Controls.Add(Me.tabDocument)
        Me.pagDocuments.Location = New System.Drawing.Point(1, 21)
        Me.pagDocuments.Name = "pagDocuments"
        Me.pagDocuments.Padding = New System.Windows.Forms.Padding(3)
        Me.pagDocuments.Size = New System.Drawing.Size(898, 600)
        Me.pagDocuments.TabStop = True
        Me.pagDocuments.Text = "Documents"
        '
        'tabDocument
        '
        Me.tabDocument.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabDocument.BackColor = System.Drawing.Color.Transparent
        Me.tabDocument.Location = New System.Drawing.Point(6, 6)
        Me.tabDocument.Name = "tabDocument"
        Me.tabDocument.Size = New System.Drawing.Size(886, 588)
        Me.tabDocument.TabIndex = 3
        Me.tabDocument.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pgDocHistory, Me.pgDocQueue})
        Me.tabDocument.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.ListView
        '
        'pgDocHistory
        '
        Me.pgDocHistory.Controls.Add(Me.btnPreviewDocHistory)
        Me.pgDocHistory.Controls.Add(Me.btnPrintDocHistory)
        Me.pgDocHistory.Controls.Add(Me.btnRefreshDocumentHistory)
        Me.pgDocHistory.Controls.Add(Me.grdDocuments)
        Me.pgDocHistory.Location = New System.Drawing.Point(1, 21)
        Me.pgDocHistory.Name = "pgDocHistory"
        Me.pgDocHistory.Padding = New System.Windows.Forms.Padding(3)
        Me.pgDocHistory.Size = New System.Drawing.Size(884, 566)
        Me.pgDocHistory.TabStop = True
        Me.pgDocHistory.Text = "History"
        '
        'btnPreviewDocHistory
        '
        Me.btnPreviewDocHistory.Location = New System.Drawing.Point(407, 525)
        Me.btnPreviewDocHistory.Name = "btnPreviewDocHistory"
        Me.btnPreviewDocHistory.Size = New System.Drawing.Size(96, 32)
        Me.btnPreviewDocHistory.TabIndex = 10
        Me.btnPreviewDocHistory.Text = ""
        '
        'btnPrintDocHistory
        '
        Me.btnPrintDocHistory.Location = New System.Drawing.Point(305, 525)
        Me.btnPrintDocHistory.Name = "btnPrintDocHistory"
        Me.btnPrintDocHistory.Size = New System.Drawing.Size(96, 32)
        Me.btnPrintDocHistory.TabIndex = 9
        Me.btnPrintDocHistory.Text = ""
        '
        'btnRefreshDocumentHistory
        '
        Me.btnRefreshDocumentHistory.Location = New System.Drawing.Point(509, 525)
        Me.btnRefreshDocumentHistory.Name = "btnRefreshDocumentHistory"
        Me.btnRefreshDocumentHistory.Size = New System.Drawing.Size(96, 32)
        Me.btnRefreshDocumentHistory.TabIndex = 4
        Me.btnRefreshDocumentHistory.Text = ""
        '
        'grdDocuments
        '
        Me.grdDocuments.AllowDefaultViews = CType(DefaultViewSettingsOptions.True, EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions)
        Me.grdDocuments.AllowEdit = False
        Me.grdDocuments.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdDocuments.BackColor = System.Drawing.Color.Transparent
        Me.grdDocuments.BulkUpdatesCommand.IsVisible = False
        Me.grdDocuments.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdDocuments.Location = New System.Drawing.Point(6, 6)
        Me.grdDocuments.Name = "grdDocuments"
        Me.grdDocuments.NewRecordCommand.IsVisible = False
        Me.grdDocuments.Size = New System.Drawing.Size(872, 554)
        Me.grdDocuments.SizeColumnstoFitGrid = True
        Me.grdDocuments.TabIndex = 0
        Me.grdDocuments.UseRecentItems = False
        Me.grdDocuments.ViewDetailsCommand.IsVisible = False
        '
        'pgDocQueue
        '
        Me.pgDocQueue.Controls.Add(Me.btnPreview)
        Me.pgDocQueue.Controls.Add(Me.btnPrint)
        Me.pgDocQueue.Controls.Add(Me.btnRefreshDocumentQueue)
        Me.pgDocQueue.Controls.Add(Me.grdDocumentsQueue)
        Me.pgDocQueue.Location = New System.Drawing.Point(1, 21)
        Me.pgDocQueue.Name = "pgDocQueue"
        Me.pgDocQueue.Padding = New System.Windows.Forms.Padding(3)
        Me.pgDocQueue.Size = New System.Drawing.Size(884, 566)
        Me.pgDocQueue.TabStop = True
        Me.pgDocQueue.Text = "Queue"
        '
        'btnPreview
        '
        Me.btnPreview.Location = New System.Drawing.Point(408, 525)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(96, 32)
        Me.btnPreview.TabIndex = 8
        Me.btnPreview.Text = ""
        '
        'btnPrint
        '
        Me.btnPrint.Location = New System.Drawing.Point(306, 525)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(96, 32)
        Me.btnPrint.TabIndex = 7
        Me.btnPrint.Text = ""
        '
        'btnRefreshDocumentQueue
        '
        Me.btnRefreshDocumentQueue.Location = New System.Drawing.Point(510, 525)
        Me.btnRefreshDocumentQueue.Name = "btnRefreshDocumentQueue"
        Me.btnRefreshDocumentQueue.Size = New System.Drawing.Size(96, 32)
        Me.btnRefreshDocumentQueue.TabIndex = 3
        Me.btnRefreshDocumentQueue.Text = ""
        '
        'grdDocumentsQueue
        '
        Me.grdDocumentsQueue.AllowDefaultViews = CType(DefaultViewSettingsOptions.True, EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions)
        Me.grdDocumentsQueue.AllowEdit = False
        Me.grdDocumentsQueue.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdDocumentsQueue.BackColor = System.Drawing.Color.Transparent
        Me.grdDocumentsQueue.BulkUpdatesCommand.IsVisible = False
        Me.grdDocumentsQueue.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdDocumentsQueue.Location = New System.Drawing.Point(6, 6)
        Me.grdDocumentsQueue.Name = "grdDocumentsQueue"
        Me.grdDocumentsQueue.NewRecordCommand.IsVisible = False
        Me.grdDocumentsQueue.Size = New System.Drawing.Size(872, 554)
        Me.grdDocumentsQueue.SizeColumnstoFitGrid = True
        Me.grdDocumentsQueue.TabIndex = 1
        Me.grdDocumentsQueue.UseRecentItems = False
        Me.grdDocumentsQueue.ViewDetailsCommand.IsVisible = False
        '
        'pagSMS
        '
        Me.pagSMS.Controls.Add(Me.tabSMS)
        Me.pagSMS.Location = New System.Drawing.Point(1, 21)
        Me.pagSMS.Name = "pagSMS"
        Me.pagSMS.Padding = New System.Windows.Forms.Padding(3)
        Me.pagSMS.Size = New System.Drawing.Size(898, 600)
        Me.pagSMS.TabStop = True
        Me.pagSMS.Text = "SMS Text"
        '
        'tabSMS
        '
        Me.tabSMS.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabSMS.BackColor = System.Drawing.Color.Transparent
        Me.tabSMS.Location = New System.Drawing.Point(6, 6)
        Me.tabSMS.Name = "tabSMS"
        Me.tabSMS.Size = New System.Drawing.Size(886, 588)
        Me.tabSMS.TabIndex = 4
        Me.tabSMS.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pgSMSHistory, Me.pgSMSQueue})
        Me.tabSMS.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.ListView
        '
        'pgSMSHistory
        '
        Me.pgSMSHistory.Controls.Add(Me.btnRefreshSMSHistory)
        Me.pgSMSHistory.Controls.Add(Me.btnResendSMSCmd)
        Me.pgSMSHistory.Controls.Add(Me.grdSMS)
        Me.pgSMSHistory.Location = New System.Drawing.Point(1, 21)
        Me.pgSMSHistory.Name = "pgSMSHistory"
        Me.pgSMSHistory.Padding = New System.Windows.Forms.Padding(3)
        Me.pgSMSHistory.Size = New System.Drawing.Size(884, 566)
        Me.pgSMSHistory.TabStop = True
        Me.pgSMSHistory.Text = "History"
        '
        'btnRefreshSMSHistory
        '
        Me.btnRefreshSMSHistory.Location = New System.Drawing.Point(409, 526)
        Me.btnRefreshSMSHistory.Name = "btnRefreshSMSHistory"
        Me.btnRefreshSMSHistory.Size = New System.Drawing.Size(96, 32)
        Me.btnRefreshSMSHistory.TabIndex = 4
        Me.btnRefreshSMSHistory.Text = ""
        '
        'btnResendSMSCmd
        '
        Me.btnResendSMSCmd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnResendSMSCmd.Location = New System.Drawing.Point(307, 526)
        Me.btnResendSMSCmd.Name = "btnResendSMSCmd"
        Me.btnResendSMSCmd.Size = New System.Drawing.Size(96, 32)
        Me.btnResendSMSCmd.TabIndex = 1
        Me.btnResendSMSCmd.Text = ""
        '
        'grdSMS
        '
        Me.grdSMS.AllowDefaultViews = CType(DefaultViewSettingsOptions.True, EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions)
        Me.grdSMS.AllowEdit = False
        Me.grdSMS.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdSMS.BackColor = System.Drawing.Color.Transparent
        Me.grdSMS.BulkUpdatesCommand.IsVisible = False
        Me.grdSMS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdSMS.Location = New System.Drawing.Point(6, 6)
        Me.grdSMS.Name = "grdSMS"
        Me.grdSMS.NewRecordCommand.IsVisible = False
        Me.grdSMS.ShowHeadings = True
        Me.grdSMS.Size = New System.Drawing.Size(872, 554)
        Me.grdSMS.SizeColumnstoFitGrid = True
        Me.grdSMS.TabIndex = 0
        Me.grdSMS.UseRecentItems = False
        '
        'pgSMSQueue
        '
        Me.pgSMSQueue.Controls.Add(Me.infoMaxSMSRateExceeded)
        Me.pgSMSQueue.Controls.Add(Me.lblMaxSMSRateExceeded)
        Me.pgSMSQueue.Controls.Add(Me.btnPauseResumeSendingSMS)
        Me.pgSMSQueue.Controls.Add(Me.btnSMSStatusCommand)
        Me.pgSMSQueue.Controls.Add(Me.btnRefreshSMSQueue)
        Me.pgSMSQueue.Controls.Add(Me.grdSMSQueue)
        Me.pgSMSQueue.Location = New System.Drawing.Point(1, 21)
        Me.pgSMSQueue.Name = "pgSMSQueue"
        Me.pgSMSQueue.Padding = New System.Windows.Forms.Padding(3)
        Me.pgSMSQueue.Size = New System.Drawing.Size(884, 566)
        Me.pgSMSQueue.TabStop = True
        Me.pgSMSQueue.Text = "Queue"
        '
        'infoMaxSMSRateExceeded
        '
        Me.infoMaxSMSRateExceeded.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.infoMaxSMSRateExceeded.BackColor = System.Drawing.Color.Transparent
        Me.infoMaxSMSRateExceeded.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.infoMaxSMSRateExceeded.HelpTopicURL = "b7b4a06e-4570-4835-b64d-2dfe842753eb.htm"
        Me.infoMaxSMSRateExceeded.Location = New System.Drawing.Point(699, 533)
        Me.infoMaxSMSRateExceeded.MaximumSize = New System.Drawing.Size(18, 18)
        Me.infoMaxSMSRateExceeded.MinimumSize = New System.Drawing.Size(18, 18)
        Me.infoMaxSMSRateExceeded.Name = "infoMaxSMSRateExceeded"
        Me.infoMaxSMSRateExceeded.Size = New System.Drawing.Size(18, 18)
        Me.infoMaxSMSRateExceeded.TabIndex = 15
        Me.infoMaxSMSRateExceeded.Tooltip = Nothing
        '
        'lblMaxSMSRateExceeded
        '
        Me.lblMaxSMSRateExceeded.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblMaxSMSRateExceeded.AutoEllipsis = True
        Me.lblMaxSMSRateExceeded.ForeColor = System.Drawing.Color.Red
        Me.lblMaxSMSRateExceeded.Location = New System.Drawing.Point(619, 533)
        Me.lblMaxSMSRateExceeded.Name = "lblMaxSMSRateExceeded"
        Me.lblMaxSMSRateExceeded.Size = New System.Drawing.Size(74, 17)
        Me.lblMaxSMSRateExceeded.TabIndex = 14
        Me.lblMaxSMSRateExceeded.Text = "SMS Backlog"
        '
        'btnPauseResumeSendingSMS
        '
        Me.btnPauseResumeSendingSMS.Location = New System.Drawing.Point(510, 526)
        Me.btnPauseResumeSendingSMS.Name = "btnPauseResumeSendingSMS"
        Me.btnPauseResumeSendingSMS.Size = New System.Drawing.Size(96, 32)
        Me.btnPauseResumeSendingSMS.TabIndex = 6
        Me.btnPauseResumeSendingSMS.Text = ""
        '
        'btnSMSStatusCommand
        '
        Me.btnSMSStatusCommand.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSMSStatusCommand.Location = New System.Drawing.Point(408, 526)
        Me.btnSMSStatusCommand.Name = "btnSMSStatusCommand"
        Me.btnSMSStatusCommand.Size = New System.Drawing.Size(96, 32)
        Me.btnSMSStatusCommand.TabIndex = 4
        Me.btnSMSStatusCommand.Text = ""
        '
        'btnRefreshSMSQueue
        '
        Me.btnRefreshSMSQueue.Location = New System.Drawing.Point(306, 526)
        Me.btnRefreshSMSQueue.Name = "btnRefreshSMSQueue"
        Me.btnRefreshSMSQueue.Size = New System.Drawing.Size(96, 32)
        Me.btnRefreshSMSQueue.TabIndex = 3
        Me.btnRefreshSMSQueue.Text = ""
        '
        'grdSMSQueue
        '
        Me.grdSMSQueue.AllowDefaultViews = CType(DefaultViewSettingsOptions.True, EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions)
        Me.grdSMSQueue.AllowEdit = False
        Me.grdSMSQueue.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdSMSQueue.BackColor = System.Drawing.Color.Transparent
        Me.grdSMSQueue.BulkUpdatesCommand.IsVisible = False
        Me.grdSMSQueue.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdSMSQueue.Location = New System.Drawing.Point(6, 6)
        Me.grdSMSQueue.Name = "grdSMSQueue"
        Me.grdSMSQueue.NewRecordCommand.IsVisible = False
        Me.grdSMSQueue.ShowHeadings = True
        Me.grdSMSQueue.Size = New System.Drawing.Size(872, 554)
        Me.grdSMSQueue.SizeColumnstoFitGrid = True
        Me.grdSMSQueue.TabIndex = 1
        Me.grdSMSQueue.UseRecentItems = False
        '
        'pagReceivedSMS
        '
        Me.pagReceivedSMS.Controls.Add(Me.btnSMSStatusReceivedCommand)
        Me.pagReceivedSMS.Controls.Add(Me.grdReceivedSMS)
        Me.pagReceivedSMS.Location = New System.Drawing.Point(1, 21)
        Me.pagReceivedSMS.Name = "pagReceivedSMS"
        Me.pagReceivedSMS.Padding = New System.Windows.Forms.Padding(3)
        Me.pagReceivedSMS.Size = New System.Drawing.Size(898, 600)
        Me.pagReceivedSMS.TabStop = True
        Me.pagReceivedSMS.Text = "Received SMS Text"
        '
        'btnSMSStatusReceivedCommand
        '
        Me.btnSMSStatusReceivedCommand.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSMSStatusReceivedCommand.Location = New System.Drawing.Point(310, 559)
        Me.btnSMSStatusReceivedCommand.Name = "btnSMSStatusReceivedCommand"
        Me.btnSMSStatusReceivedCommand.Size = New System.Drawing.Size(96, 32)
        Me.btnSMSStatusReceivedCommand.TabIndex = 4
        Me.btnSMSStatusReceivedCommand.Text = ""
        '
        'grdReceivedSMS
        '
        Me.grdReceivedSMS.AllowEdit = False
        Me.grdReceivedSMS.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdReceivedSMS.BackColor = System.Drawing.Color.Transparent
        Me.grdReceivedSMS.BulkUpdatesCommand.IsVisible = False
        Me.grdReceivedSMS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdReceivedSMS.Location = New System.Drawing.Point(6, 6)
        Me.grdReceivedSMS.Name = "grdReceivedSMS"
        Me.grdReceivedSMS.NewRecordCommand.IsVisible = False
        Me.grdReceivedSMS.ShowHeadings = True
        Me.grdReceivedSMS.Size = New System.Drawing.Size(886, 588)
        Me.grdReceivedSMS.SizeColumnstoFitGrid = True
        Me.grdReceivedSMS.TabIndex = 0
        Me.grdReceivedSMS.UseRecentItems = False
        Me.grdReceivedSMS.ViewDetailsCommand.DataEntryFormName = "CCCSMSreceivedDetails"
        '
        'pagNotifications
        '
        Me.pagNotifications.Controls.Add(Me.cboUsers)
        Me.pagNotifications.Controls.Add(Me.Label1)
        Me.pagNotifications.Controls.Add(Me.grd)
        Me.pagNotifications.Location = New System.Drawing.Point(1, 21)
        Me.pagNotifications.Name = "pagNotifications"
        Me.pagNotifications.Padding = New System.Windows.Forms.Padding(3)
        Me.pagNotifications.Size = New System.Drawing.Size(898, 600)
        Me.pagNotifications.TabStop = True
        Me.pagNotifications.Text = "Notifications"
        '
        'cboUsers
        '
        Me.cboUsers.AcceptsReturn = True
        Me.cboUsers.AcceptsTab = True
        Me.cboUsers.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.Ellipsis
        Me.cboUsers.Location = New System.Drawing.Point(56, 7)
        Me.cboUsers.Name = "cboUsers"
        Me.cboUsers.Size = New System.Drawing.Size(229, 21)
        Me.cboUsers.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Users : "
        '
        'grd
        '
        Me.grd.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grd.BackColor = System.Drawing.Color.Transparent
        Me.grd.BulkUpdatesCommand.IsEnabled = False
        Me.grd.BulkUpdatesCommand.IsVisible = False
        Me.grd.DeleteCommand.IsEnabled = False
        Me.grd.DeleteCommand.IsVisible = False
        Me.grd.Location = New System.Drawing.Point(6, 34)
        Me.grd.Name = "grd"
        Me.grd.Size = New System.Drawing.Size(886, 560)
        Me.grd.SizeColumnstoFitGrid = True
        Me.grd.TabIndex = 1
        '
        'pagEnvelopes
        '
        Me.pagEnvelopes.Controls.Add(Me.tabEnvelope)
        Me.pagEnvelopes.Location = New System.Drawing.Point(1, 21)
        Me.pagEnvelopes.Name = "pagEnvelopes"
        Me.pagEnvelopes.Padding = New System.Windows.Forms.Padding(3)
        Me.pagEnvelopes.Size = New System.Drawing.Size(898, 600)
        Me.pagEnvelopes.TabStop = True
        Me.pagEnvelopes.Text = "Envelopes"
        '
        'tabEnvelope
        '
        Me.tabEnvelope.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabEnvelope.BackColor = System.Drawing.Color.Transparent
        Me.tabEnvelope.Location = New System.Drawing.Point(6, 6)
        Me.tabEnvelope.Name = "tabEnvelope"
        Me.tabEnvelope.Size = New System.Drawing.Size(886, 588)
        Me.tabEnvelope.TabIndex = 3
        Me.tabEnvelope.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pgEnvelopeHistory, Me.pgEnvelopeQueue})
        Me.tabEnvelope.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.ListView
        '
        'pgEnvelopeHistory
        '
        Me.pgEnvelopeHistory.Controls.Add(Me.btnPreviewEnvelopeHistory)
        Me.pgEnvelopeHistory.Controls.Add(Me.btnViewEnvelopeHistory)
        Me.pgEnvelopeHistory.Controls.Add(Me.btnPrintEnvelopeHistory)
        Me.pgEnvelopeHistory.Controls.Add(Me.btnRefreshEnvelopeHistory)
        Me.pgEnvelopeHistory.Controls.Add(Me.btnResendEnvelopeCmd)
        Me.pgEnvelopeHistory.Controls.Add(Me.grdEnvelopeHistory)
        Me.pgEnvelopeHistory.Location = New System.Drawing.Point(1, 21)
        Me.pgEnvelopeHistory.Name = "pgEnvelopeHistory"
        Me.pgEnvelopeHistory.Padding = New System.Windows.Forms.Padding(3)
        Me.pgEnvelopeHistory.Size = New System.Drawing.Size(884, 566)
        Me.pgEnvelopeHistory.TabStop = True
        Me.pgEnvelopeHistory.Text = "History"
        '
        'btnPreviewEnvelopeHistory
        '
        Me.btnPreviewEnvelopeHistory.Location = New System.Drawing.Point(509, 525)
        Me.btnPreviewEnvelopeHistory.Name = "btnPreviewEnvelopeHistory"
        Me.btnPreviewEnvelopeHistory.Size = New System.Drawing.Size(96, 32)
        Me.btnPreviewEnvelopeHistory.TabIndex = 10
        Me.btnPreviewEnvelopeHistory.Text = ""
        '
        'btnViewEnvelopeHistory
        '
        Me.btnViewEnvelopeHistory.Location = New System.Drawing.Point(509, 525)
        Me.btnViewEnvelopeHistory.Name = "btnViewEnvelopeHistory"
        Me.btnViewEnvelopeHistory.Size = New System.Drawing.Size(96, 32)
        Me.btnViewEnvelopeHistory.TabIndex = 10
        Me.btnViewEnvelopeHistory.Text = ""
        '
        'btnPrintEnvelopeHistory
        '
        Me.btnPrintEnvelopeHistory.Location = New System.Drawing.Point(407, 525)
        Me.btnPrintEnvelopeHistory.Name = "btnPrintEnvelopeHistory"
        Me.btnPrintEnvelopeHistory.Size = New System.Drawing.Size(96, 32)
        Me.btnPrintEnvelopeHistory.TabIndex = 9
        Me.btnPrintEnvelopeHistory.Text = ""
        '
        'btnRefreshEnvelopeHistory
        '
        Me.btnRefreshEnvelopeHistory.Location = New System.Drawing.Point(611, 525)
        Me.btnRefreshEnvelopeHistory.Name = "btnRefreshEnvelopeHistory"
        Me.btnRefreshEnvelopeHistory.Size = New System.Drawing.Size(96, 32)
        Me.btnRefreshEnvelopeHistory.TabIndex = 3
        Me.btnRefreshEnvelopeHistory.Text = ""
        '
        'btnResendEnvelopeCmd
        '
        Me.btnResendEnvelopeCmd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnResendEnvelopeCmd.Location = New System.Drawing.Point(305, 525)
        Me.btnResendEnvelopeCmd.Name = "btnResendEnvelopeCmd"
        Me.btnResendEnvelopeCmd.Size = New System.Drawing.Size(96, 32)
        Me.btnResendEnvelopeCmd.TabIndex = 1
        Me.btnResendEnvelopeCmd.Text = ""
        '
        'grdEnvelopeHistory
        '
        Me.grdEnvelopeHistory.AllowDefaultViews = CType(DefaultViewSettingsOptions.True, EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions)
        Me.grdEnvelopeHistory.AllowEdit = False
        Me.grdEnvelopeHistory.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdEnvelopeHistory.BackColor = System.Drawing.Color.Transparent
        Me.grdEnvelopeHistory.BulkUpdatesCommand.IsVisible = False
        Me.grdEnvelopeHistory.DataCaption = ""
        Me.grdEnvelopeHistory.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdEnvelopeHistory.Location = New System.Drawing.Point(6, 6)
        Me.grdEnvelopeHistory.Name = "grdEnvelopeHistory"
        Me.grdEnvelopeHistory.NewRecordCommand.IsVisible = False
        Me.grdEnvelopeHistory.Size = New System.Drawing.Size(872, 554)
        Me.grdEnvelopeHistory.SizeColumnstoFitGrid = True
        Me.grdEnvelopeHistory.TabIndex = 0
        Me.grdEnvelopeHistory.UseRecentItems = False
        '
        'pgEnvelopeQueue
        '
        Me.pgEnvelopeQueue.Controls.Add(Me.infoMaxEnvelopeRateExceeded)
        Me.pgEnvelopeQueue.Controls.Add(Me.lblMaxEnvelopeRateExceeded)
        Me.pgEnvelopeQueue.Controls.Add(Me.btnPauseResumeSendingEnvelope)
        Me.pgEnvelopeQueue.Controls.Add(Me.btnPreviewEnvelopeQueue)
        Me.pgEnvelopeQueue.Controls.Add(Me.btnPrintEnvelopeQueue)
        Me.pgEnvelopeQueue.Controls.Add(Me.btnRefreshEnvelopeQueue)
        Me.pgEnvelopeQueue.Controls.Add(Me.grdEnvelopeQueue)
        Me.pgEnvelopeQueue.Location = New System.Drawing.Point(1, 21)
        Me.pgEnvelopeQueue.Name = "pgEnvelopeQueue"
        Me.pgEnvelopeQueue.Padding = New System.Windows.Forms.Padding(3)
        Me.pgEnvelopeQueue.Size = New System.Drawing.Size(884, 566)
        Me.pgEnvelopeQueue.TabStop = True
        Me.pgEnvelopeQueue.Text = "Queue"
        '
        'infoMaxEnvelopeRateExceeded
        '
        Me.infoMaxEnvelopeRateExceeded.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.infoMaxEnvelopeRateExceeded.BackColor = System.Drawing.Color.Transparent
        Me.infoMaxEnvelopeRateExceeded.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.infoMaxEnvelopeRateExceeded.HelpTopicURL = "b7b4a06e-4570-4835-b64d-2dfe842753eb.htm"
        Me.infoMaxEnvelopeRateExceeded.Location = New System.Drawing.Point(822, 533)
        Me.infoMaxEnvelopeRateExceeded.MaximumSize = New System.Drawing.Size(18, 18)
        Me.infoMaxEnvelopeRateExceeded.MinimumSize = New System.Drawing.Size(18, 18)
        Me.infoMaxEnvelopeRateExceeded.Name = "infoMaxEnvelopeRateExceeded"
        Me.infoMaxEnvelopeRateExceeded.Size = New System.Drawing.Size(18, 18)
        Me.infoMaxEnvelopeRateExceeded.TabIndex = 17
        Me.infoMaxEnvelopeRateExceeded.Tooltip = Nothing
        '
        'lblMaxEnvelopeRateExceeded
        '
        Me.lblMaxEnvelopeRateExceeded.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblMaxEnvelopeRateExceeded.AutoEllipsis = True
        Me.lblMaxEnvelopeRateExceeded.ForeColor = System.Drawing.Color.Red
        Me.lblMaxEnvelopeRateExceeded.Location = New System.Drawing.Point(717, 533)
        Me.lblMaxEnvelopeRateExceeded.Name = "lblMaxEnvelopeRateExceeded"
        Me.lblMaxEnvelopeRateExceeded.Size = New System.Drawing.Size(99, 17)
        Me.lblMaxEnvelopeRateExceeded.TabIndex = 16
        Me.lblMaxEnvelopeRateExceeded.Text = "Envelope Backlog"
        '
        'btnPauseResumeSendingEnvelope
        '
        Me.btnPauseResumeSendingEnvelope.Location = New System.Drawing.Point(612, 525)
        Me.btnPauseResumeSendingEnvelope.Name = "btnPauseResumeSendingEnvelope"
        Me.btnPauseResumeSendingEnvelope.Size = New System.Drawing.Size(96, 32)
        Me.btnPauseResumeSendingEnvelope.TabIndex = 9
        Me.btnPauseResumeSendingEnvelope.Text = ""
        '
        'btnPreviewEnvelopeQueue
        '
        Me.btnPreviewEnvelopeQueue.Location = New System.Drawing.Point(408, 525)
        Me.btnPreviewEnvelopeQueue.Name = "btnPreviewEnvelopeQueue"
        Me.btnPreviewEnvelopeQueue.Size = New System.Drawing.Size(96, 32)
        Me.btnPreviewEnvelopeQueue.TabIndex = 8
        Me.btnPreviewEnvelopeQueue.Text = ""
        '
        'btnPrintEnvelopeQueue
        '
        Me.btnPrintEnvelopeQueue.Location = New System.Drawing.Point(306, 525)
        Me.btnPrintEnvelopeQueue.Name = "btnPrintEnvelopeQueue"
        Me.btnPrintEnvelopeQueue.Size = New System.Drawing.Size(96, 32)
        Me.btnPrintEnvelopeQueue.TabIndex = 7
        Me.btnPrintEnvelopeQueue.Text = ""
        '
        'btnRefreshEnvelopeQueue
        '
        Me.btnRefreshEnvelopeQueue.Location = New System.Drawing.Point(510, 525)
        Me.btnRefreshEnvelopeQueue.Name = "btnRefreshEnvelopeQueue"
        Me.btnRefreshEnvelopeQueue.Size = New System.Drawing.Size(96, 32)
        Me.btnRefreshEnvelopeQueue.TabIndex = 5
        Me.btnRefreshEnvelopeQueue.Text = ""
        '
        'grdEnvelopeQueue
        '
        Me.grdEnvelopeQueue.AllowDefaultViews = CType(DefaultViewSettingsOptions.True, EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions)
        Me.grdEnvelopeQueue.AllowEdit = False
        Me.grdEnvelopeQueue.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdEnvelopeQueue.BackColor = System.Drawing.Color.Transparent
        Me.grdEnvelopeQueue.BulkUpdatesCommand.IsVisible = False
        Me.grdEnvelopeQueue.DataCaption = ""
        Me.grdEnvelopeQueue.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdEnvelopeQueue.Location = New System.Drawing.Point(6, 6)
        Me.grdEnvelopeQueue.Name = "grdEnvelopeQueue"
        Me.grdEnvelopeQueue.NewRecordCommand.IsVisible = False
        Me.grdEnvelopeQueue.Size = New System.Drawing.Size(872, 554)
        Me.grdEnvelopeQueue.SizeColumnstoFitGrid = True
        Me.grdEnvelopeQueue.TabIndex = 1
        Me.grdEnvelopeQueue.UseRecentItems = False
        '
        'pagTeamsMessage
        '
        Me.pagTeamsMessage.Controls.Add(Me.tabTeamsMessage)
        Me.pagTeamsMessage.Location = New System.Drawing.Point(1, 21)
        Me.pagTeamsMessage.Name = "pagTeamsMessage"
        Me.pagTeamsMessage.Padding = New System.Windows.Forms.Padding(3)
        Me.pagTeamsMessage.Size = New System.Drawing.Size(898, 600)
        Me.pagTeamsMessage.TabStop = True
        Me.pagTeamsMessage.Text = "Teams Message"
        '
        'tabTeamsMessage
        '
        Me.tabTeamsMessage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabTeamsMessage.BackColor = System.Drawing.Color.Transparent
        Me.tabTeamsMessage.Location = New System.Drawing.Point(6, 6)
        Me.tabTeamsMessage.Name = "tabTeamsMessage"
        Me.tabTeamsMessage.Size = New System.Drawing.Size(886, 588)
        Me.tabTeamsMessage.TabIndex = 4
        Me.tabTeamsMessage.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pgTeamsMessageHistory, Me.pgTeamsMessageQueue})
        Me.tabTeamsMessage.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.ListView
        '
        'pgTeamsMessageHistory
        '
        Me.pgTeamsMessageHistory.Controls.Add(Me.btnResendTeamsMessageCmd)
        Me.pgTeamsMessageHistory.Controls.Add(Me.grdTeamsMessageHistory)
        Me.pgTeamsMessageHistory.Location = New System.Drawing.Point(1, 21)
        Me.pgTeamsMessageHistory.Name = "pgTeamsMessageHistory"
        Me.pgTeamsMessageHistory.Padding = New System.Windows.Forms.Padding(3)
        Me.pgTeamsMessageHistory.Size = New System.Drawing.Size(884, 566)
        Me.pgTeamsMessageHistory.TabStop = True
        Me.pgTeamsMessageHistory.Text = "History"
        '
        'btnResendTeamsMessageCmd
        '
        Me.btnResendTeamsMessageCmd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnResendTeamsMessageCmd.Location = New System.Drawing.Point(307, 528)
        Me.btnResendTeamsMessageCmd.Name = "btnResendTeamsMessageCmd"
        Me.btnResendTeamsMessageCmd.Size = New System.Drawing.Size(96, 32)
        Me.btnResendTeamsMessageCmd.TabIndex = 2
        Me.btnResendTeamsMessageCmd.Text = ""
        '
        'grdTeamsMessageHistory
        '
        Me.grdTeamsMessageHistory.AllowDefaultViews = CType(DefaultViewSettingsOptions.True, EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions)
        Me.grdTeamsMessageHistory.AllowEdit = False
        Me.grdTeamsMessageHistory.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdTeamsMessageHistory.BackColor = System.Drawing.Color.Transparent
        Me.grdTeamsMessageHistory.BulkUpdatesCommand.IsVisible = False
        Me.grdTeamsMessageHistory.DataCaption = ""
        Me.grdTeamsMessageHistory.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdTeamsMessageHistory.Location = New System.Drawing.Point(6, 6)
        Me.grdTeamsMessageHistory.Name = "grdTeamsMessageHistory"
        Me.grdTeamsMessageHistory.NewRecordCommand.IsVisible = False
        Me.grdTeamsMessageHistory.Size = New System.Drawing.Size(872, 554)
        Me.grdTeamsMessageHistory.SizeColumnstoFitGrid = True
        Me.grdTeamsMessageHistory.TabIndex = 0
        Me.grdTeamsMessageHistory.UseRecentItems = False
        '
        'pgTeamsMessageQueue
        '
        Me.pgTeamsMessageQueue.Controls.Add(Me.btnRefreshTeamsMessageQueue)
        Me.pgTeamsMessageQueue.Controls.Add(Me.btnPauseResumeSendingTeamsMessage)
        Me.pgTeamsMessageQueue.Controls.Add(Me.grdTeamsMessageQueue)
        Me.pgTeamsMessageQueue.Location = New System.Drawing.Point(1, 21)
        Me.pgTeamsMessageQueue.Name = "pgTeamsMessageQueue"
        Me.pgTeamsMessageQueue.Padding = New System.Windows.Forms.Padding(3)
        Me.pgTeamsMessageQueue.Size = New System.Drawing.Size(884, 566)
        Me.pgTeamsMessageQueue.TabStop = True
        Me.pgTeamsMessageQueue.Text = "Queue"
        '
        'btnRefreshTeamsMessageQueue
        '
        Me.btnRefreshTeamsMessageQueue.Location = New System.Drawing.Point(313, 528)
        Me.btnRefreshTeamsMessageQueue.Name = "btnRefreshTeamsMessageQueue"
        Me.btnRefreshTeamsMessageQueue.Size = New System.Drawing.Size(96, 32)
        Me.btnRefreshTeamsMessageQueue.TabIndex = 12
        Me.btnRefreshTeamsMessageQueue.Text = "Refresh"
        '
        'btnPauseResumeSendingTeamsMessage
        '
        Me.btnPauseResumeSendingTeamsMessage.Location = New System.Drawing.Point(415, 528)
        Me.btnPauseResumeSendingTeamsMessage.Name = "btnPauseResumeSendingTeamsMessage"
        Me.btnPauseResumeSendingTeamsMessage.Size = New System.Drawing.Size(96, 32)
        Me.btnPauseResumeSendingTeamsMessage.TabIndex = 6
        Me.btnPauseResumeSendingTeamsMessage.Text = ""
        '
        'grdTeamsMessageQueue
        '
        Me.grdTeamsMessageQueue.AllowDefaultViews = CType(DefaultViewSettingsOptions.True, EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions)
        Me.grdTeamsMessageQueue.AllowEdit = False
        Me.grdTeamsMessageQueue.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdTeamsMessageQueue.BackColor = System.Drawing.Color.Transparent
        Me.grdTeamsMessageQueue.BulkUpdatesCommand.IsVisible = False
        Me.grdTeamsMessageQueue.DataCaption = ""
        Me.grdTeamsMessageQueue.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdTeamsMessageQueue.Location = New System.Drawing.Point(6, 6)
        Me.grdTeamsMessageQueue.Name = "grdTeamsMessageQueue"
        Me.grdTeamsMessageQueue.NewRecordCommand.IsVisible = False
        Me.grdTeamsMessageQueue.Size = New System.Drawing.Size(872, 554)
        Me.grdTeamsMessageQueue.SizeColumnstoFitGrid = True
        Me.grdTeamsMessageQueue.TabIndex = 1
        Me.grdTeamsMessageQueue.UseRecentItems = False
        '
        'lblSendingPaused
        '
        Me.lblSendingPaused.AutoSize = True
        Me.lblSendingPaused.ForeColor = System.Drawing.Color.Red
        Me.lblSendingPaused.Location = New System.Drawing.Point(582, 11)
        Me.lblSendingPaused.Name = "lblSendingPaused"
        Me.lblSendingPaused.Size = New System.Drawing.Size(38, 13)
        Me.lblSendingPaused.TabIndex = 11
        Me.lblSendingPaused.Text = "Label1"
        '
        'FENSALIXMessageExplorer
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(912, 634)
        Me.Controls.Add(Me.lblSendingPaused)
        Me.Controls.Add(Me.tabMessageType)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(530, 288)
        Me.Name = "FENSALIXMessageExplorer"
        Me.Text = "Message Explorer"
        CType(Me.tabMessageType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabMessageType.ResumeLayout(False)
        Me.pagEmail.ResumeLayout(False)
        CType(Me.tabEmail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabEmail.ResumeLayout(False)
        Me.pgEmailHistory.ResumeLayout(False)
        Me.pgEmailQueue.ResumeLayout(False)
        Me.pagDocuments.ResumeLayout(False)
        CType(Me.tabDocument, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabDocument.ResumeLayout(False)
        Me.pgDocHistory.ResumeLayout(False)
        Me.pgDocQueue.ResumeLayout(False)
        Me.pagSMS.ResumeLayout(False)
        CType(Me.tabSMS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSMS.ResumeLayout(False)
        Me.pgSMSHistory.ResumeLayout(False)
        Me.pgSMSQueue.ResumeLayout(False)
        Me.pagReceivedSMS.ResumeLayout(False)
        Me.pagNotifications.ResumeLayout(False)
        Me.pagNotifications.PerformLayout()
        Me.pagEnvelopes.ResumeLayout(False)
        CType(Me.tabEnvelope, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabEnvelope.ResumeLayout(False)
        Me.pgEnvelopeHistory.ResumeLayout(False)
        Me.pgEnvelopeQueue.ResumeLayout(False)
        Me.pagTeamsMessage.ResumeLayout(False)
        CType(Me.tabTeamsMessage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabTeamsMessage.ResumeLayout(False)
        Me.pgTeamsMessageHistory.ResumeLayout(False)
        Me.pgTeamsMessageQueue.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents tabMessageType As FENSALIXTab
    Public WithEvents pagEmail As UITabPage
    Public WithEvents grdEmail As FENSALIXWinDataGrid
    Public WithEvents pagSMS As UITabPage
    Public WithEvents grdSMS As FENSALIXWinDataGrid
    Public WithEvents pagDocuments As UITabPage
    Public WithEvents grdDocuments As FENSALIXWinDataGrid
    Public WithEvents pagReceivedSMS As UITabPage
    Public WithEvents btnResendSMSCmd As FENSALIXCommandButton
    Public WithEvents grdReceivedSMS As FENSALIXWinDataGrid
    Public WithEvents btnResendEmailCmd As FENSALIXCommandButton
    Friend WithEvents lblSendingPaused As System.Windows.Forms.Label
    Public WithEvents btnSMSStatusReceivedCommand As FENSALIXCommandButton
    Friend WithEvents tabEmail As FENSALIXTab
    Friend WithEvents pgEmailHistory As UITabPage
    Friend WithEvents pgEmailQueue As UITabPage
    Public WithEvents grdEmailQueue As FENSALIXWinDataGrid
    Friend WithEvents btnRefreshEmailQueue As FENSALIXCommandButton
    Friend WithEvents btnRefreshEmailHistory As FENSALIXCommandButton
    Friend WithEvents tabSMS As FENSALIXTab
    Friend WithEvents pgSMSHistory As UITabPage
    Friend WithEvents pgSMSQueue As UITabPage
    Public WithEvents grdSMSQueue As FENSALIXWinDataGrid
    Friend WithEvents btnRefreshSMSHistory As FENSALIXCommandButton
    Friend WithEvents btnRefreshSMSQueue As FENSALIXCommandButton
    Public WithEvents btnSMSStatusCommand As FENSALIXCommandButton
    Friend WithEvents tabDocument As FENSALIXTab
    Friend WithEvents pgDocHistory As UITabPage
    Friend WithEvents btnRefreshDocumentHistory As FENSALIXCommandButton
    Friend WithEvents pgDocQueue As UITabPage
    Friend WithEvents btnRefreshDocumentQueue As FENSALIXCommandButton
    Public WithEvents grdDocumentsQueue As FENSALIXWinDataGrid
    Friend WithEvents btnPreview As FENSALIXCommandButton
    Friend WithEvents btnPrint As FENSALIXCommandButton
    Friend WithEvents btnPreviewDocHistory As FENSALIXCommandButton
    Friend WithEvents btnPrintDocHistory As FENSALIXCommandButton
    Friend WithEvents btnPauseResumeSendingEmails As FENSALIXCommandButton
    Friend WithEvents btnPauseResumeSendingSMS As FENSALIXCommandButton
    Friend WithEvents lblMaxEmailRateExceeded As System.Windows.Forms.Label
    Friend WithEvents infoMaxEmailRateExceeded As FENSALIXTooltip
    Friend WithEvents infoMaxSMSRateExceeded As FENSALIXTooltip
    Friend WithEvents lblMaxSMSRateExceeded As System.Windows.Forms.Label
    Public WithEvents pagNotifications As UITabPage
    Friend WithEvents grd As FENSALIXWinDataGrid
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboUsers As FENSALIXMultiColumnComboSearchable
    Public WithEvents pagEnvelopes As UITabPage
    Friend WithEvents tabEnvelope As FENSALIXTab
    Friend WithEvents pgEnvelopeHistory As UITabPage
    Friend WithEvents btnRefreshEnvelopeHistory As FENSALIXCommandButton
    Public WithEvents grdEnvelopeHistory As FENSALIXWinDataGrid
    Friend WithEvents pgEnvelopeQueue As UITabPage
    Friend WithEvents btnRefreshEnvelopeQueue As FENSALIXCommandButton
    Public WithEvents grdEnvelopeQueue As FENSALIXWinDataGrid
    Friend WithEvents btnPreviewEnvelopeQueue As FENSALIXCommandButton
    Friend WithEvents btnPrintEnvelopeQueue As FENSALIXCommandButton
    Friend WithEvents btnPreviewEnvelopeHistory As FENSALIXCommandButton
    Friend WithEvents btnViewEnvelopeHistory As FENSALIXCommandButton
    Friend WithEvents btnResendEnvelopeCmd As FENSALIXCommandButton
    Friend WithEvents btnPrintEnvelopeHistory As FENSALIXCommandButton
    Friend WithEvents btnPauseResumeSendingEnvelope As FENSALIXCommandButton
    Friend WithEvents infoMaxEnvelopeRateExceeded As FENSALIXTooltip
    Friend WithEvents lblMaxEnvelopeRateExceeded As System.Windows.Forms.Label
    Public WithEvents pagTeamsMessage As UITabPage
    Friend WithEvents tabTeamsMessage As FENSALIXTab
    Friend WithEvents pgTeamsMessageHistory As UITabPage
    Public WithEvents grdTeamsMessageHistory As FENSALIXWinDataGrid
    Friend WithEvents pgTeamsMessageQueue As UITabPage
    Public WithEvents grdTeamsMessageQueue As FENSALIXWinDataGrid
    Friend WithEvents btnPauseResumeSendingTeamsMessage As FENSALIXCommandButton
    Friend WithEvents btnRefreshTeamsMessageQueue As FENSALIXCommandButton
    Friend WithEvents btnResendTeamsMessageCmd As FENSALIXCommandButton

End Class
