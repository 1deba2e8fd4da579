Imports EvlaVan.TorbeRel.VallaDor
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCReportBuilderSelectionForm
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
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CCCReportBuilderSelectionForm))
        Me.tabReportType = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab()
        Me.pgReport = New Janus.Windows.UI.Tab.UITabPage()
        Me.btnOtherReportCmds = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiCommandButton()
        Me.grdReports = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.pgMessage = New Janus.Windows.UI.Tab.UITabPage()
        Me.infoMaxMessageRateExceeded = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip()
        Me.lblMaxMessageRateExceeded = New System.Windows.Forms.Label()
        Me.btnOtherMessageCmds = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiCommandButton()
        Me.grdMessages = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.lblSendingPaused = New System.Windows.Forms.Label()
        CType(Me.tabReportType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabReportType.SuspendLayout()
        Me.pgReport.SuspendLayout()
        Me.pgMessage.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabReportType
        '
        Me.tabReportType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tabReportType.BackColor = System.Drawing.Color.Transparent
        Me.tabReportType.Location = New System.Drawing.Point(6, 6)
        Me.tabReportType.Name = "tabReportType"
        Me.tabReportType.Size = New System.Drawing.Size(773, 616)
        Me.tabReportType.TabIndex = 0
        Me.tabReportType.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pgReport, Me.pgMessage})
        Me.tabReportType.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2007
        '
        'pgReport
        '
        Me.pgReport.Controls.Add(Me.btnOtherReportCmds)
        Me.pgReport.Controls.Add(Me.grdReports)
        Me.pgReport.Location = New System.Drawing.Point(1, 21)
        Me.pgReport.Name = "pgReport"
        Me.pgReport.Padding = New System.Windows.Forms.Padding(3)
        Me.pgReport.Size = New System.Drawing.Size(771, 594)
        Me.pgReport.TabStop = True
        Me.pgReport.Text = "Reports"
        '
        'btnOtherReportCmds
        '
        Me.btnOtherReportCmds.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOtherReportCmds.ButtonStyle = Janus.Windows.EditControls.ButtonStyle.ImageAndText
        Me.btnOtherReportCmds.Image = CType(resources.GetObject("btnOtherReportCmds.Image"), System.Drawing.Image)
        Me.btnOtherReportCmds.Location = New System.Drawing.Point(408, 553)
        Me.btnOtherReportCmds.MaximumSize = New System.Drawing.Size(40, 32)
        Me.btnOtherReportCmds.MinimumSize = New System.Drawing.Size(40, 32)
        Me.btnOtherReportCmds.Name = "btnOtherReportCmds"
        Me.btnOtherReportCmds.Size = New System.Drawing.Size(40, 32)
        Me.btnOtherReportCmds.StandardButtonSize = StandardButtonSize.RegularNarrow
        Me.btnOtherReportCmds.TabIndex = 4
        Me.btnOtherReportCmds.ToolTipText = "Use Drop down command list to execute commands"
        '
        'grdReports
        '
        Me.grdReports.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdReports.BackColor = System.Drawing.Color.Transparent
        Me.grdReports.BulkUpdatesCommand.IsEnabled = False
        Me.grdReports.BulkUpdatesCommand.IsVisible = False
        Me.grdReports.DeleteCommand.AutoDeleteChildData = True
        Me.grdReports.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdReports.Location = New System.Drawing.Point(6, 6)
        Me.grdReports.Name = "grdReports"
        Me.grdReports.NewRecordCommand.DataEntryFormName = "CCCReportBuilder"
        Me.grdReports.Size = New System.Drawing.Size(759, 582)
        Me.grdReports.SizeColumnstoFitGrid = True
        Me.grdReports.TabIndex = 3
        Me.grdReports.ViewDetailsCommand.DataEntryFormName = "CCCReportBuilder"
        '
        'pgMessage
        '
        Me.pgMessage.Controls.Add(Me.infoMaxMessageRateExceeded)
        Me.pgMessage.Controls.Add(Me.lblMaxMessageRateExceeded)
        Me.pgMessage.Controls.Add(Me.btnOtherMessageCmds)
        Me.pgMessage.Controls.Add(Me.grdMessages)
        Me.pgMessage.Location = New System.Drawing.Point(1, 21)
        Me.pgMessage.Name = "pgMessage"
        Me.pgMessage.Padding = New System.Windows.Forms.Padding(3)
        Me.pgMessage.Size = New System.Drawing.Size(771, 594)
        Me.pgMessage.TabStop = True
        Me.pgMessage.Text = "Messages"
        '
        'infoMaxMessageRateExceeded
        '
        Me.infoMaxMessageRateExceeded.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.infoMaxMessageRateExceeded.BackColor = System.Drawing.Color.Transparent
        Me.infoMaxMessageRateExceeded.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.infoMaxMessageRateExceeded.HelpTopicURL = "b7b4a06e-4570-4835-b64d-2dfe842753eb.htm"
        Me.infoMaxMessageRateExceeded.Location = New System.Drawing.Point(559, 559)
        Me.infoMaxMessageRateExceeded.MaximumSize = New System.Drawing.Size(18, 18)
        Me.infoMaxMessageRateExceeded.MinimumSize = New System.Drawing.Size(18, 18)
        Me.infoMaxMessageRateExceeded.Name = "infoMaxMessageRateExceeded"
        Me.infoMaxMessageRateExceeded.Size = New System.Drawing.Size(18, 18)
        Me.infoMaxMessageRateExceeded.TabIndex = 15
        Me.infoMaxMessageRateExceeded.Tooltip = Nothing
        '
        'lblMaxMessageRateExceeded
        '
        Me.lblMaxMessageRateExceeded.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblMaxMessageRateExceeded.AutoEllipsis = True
        Me.lblMaxMessageRateExceeded.ForeColor = System.Drawing.Color.Red
        Me.lblMaxMessageRateExceeded.Location = New System.Drawing.Point(458, 559)
        Me.lblMaxMessageRateExceeded.Name = "lblMaxMessageRateExceeded"
        Me.lblMaxMessageRateExceeded.Size = New System.Drawing.Size(95, 17)
        Me.lblMaxMessageRateExceeded.TabIndex = 14
        Me.lblMaxMessageRateExceeded.Text = "Message Backlog"
        '
        'btnOtherMessageCmds
        '
        Me.btnOtherMessageCmds.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOtherMessageCmds.ButtonStyle = Janus.Windows.EditControls.ButtonStyle.ImageAndText
        Me.btnOtherMessageCmds.Image = CType(resources.GetObject("btnOtherMessageCmds.Image"), System.Drawing.Image)
        Me.btnOtherMessageCmds.Location = New System.Drawing.Point(408, 553)
        Me.btnOtherMessageCmds.MaximumSize = New System.Drawing.Size(40, 32)
        Me.btnOtherMessageCmds.MinimumSize = New System.Drawing.Size(40, 32)
        Me.btnOtherMessageCmds.Name = "btnOtherMessageCmds"
        Me.btnOtherMessageCmds.Size = New System.Drawing.Size(40, 32)
        Me.btnOtherMessageCmds.StandardButtonSize = StandardButtonSize.RegularNarrow
        Me.btnOtherMessageCmds.TabIndex = 4
        Me.btnOtherMessageCmds.ToolTipText = "Use Drop down command list to execute commands"
        '
        'grdMessages
        '
        Me.grdMessages.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdMessages.BackColor = System.Drawing.Color.Transparent
        Me.grdMessages.BulkUpdatesCommand.IsEnabled = False
        Me.grdMessages.BulkUpdatesCommand.IsVisible = False
        Me.grdMessages.DataCaption = "Message"
        Me.grdMessages.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdMessages.Location = New System.Drawing.Point(6, 6)
        Me.grdMessages.Name = "grdMessages"
        Me.grdMessages.NewRecordCommand.DataEntryFormName = "CCCMessageBuilder"
        Me.grdMessages.Size = New System.Drawing.Size(759, 582)
        Me.grdMessages.SizeColumnstoFitGrid = True
        Me.grdMessages.TabIndex = 3
        Me.grdMessages.ViewDetailsCommand.DataEntryFormName = "CCCMessageBuilder"
        '
        'lblSendingPaused
        '
        Me.lblSendingPaused.AutoSize = True
        Me.lblSendingPaused.ForeColor = System.Drawing.Color.Red
        Me.lblSendingPaused.Location = New System.Drawing.Point(157, 11)
        Me.lblSendingPaused.Name = "lblSendingPaused"
        Me.lblSendingPaused.Size = New System.Drawing.Size(38, 13)
        Me.lblSendingPaused.TabIndex = 12
        Me.lblSendingPaused.Text = "Label1"
        '
        'CCCReportBuilderSelectionForm
        '
        Me.ClientSize = New System.Drawing.Size(785, 628)
        Me.Controls.Add(Me.lblSendingPaused)
        Me.Controls.Add(Me.tabReportType)
        Me.Name = "CCCReportBuilderSelectionForm"
        Me.Text = "Report/Message Builder"
        CType(Me.tabReportType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabReportType.ResumeLayout(False)
        Me.pgReport.ResumeLayout(False)
        Me.pgMessage.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tabReportType As EvlaVan.TorbeRel.BrivaBex.FENSALIXTab
    Protected WithEvents pgReport As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents pgMessage As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents btnOtherReportCmds As EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiCommandButton
    Friend WithEvents btnOtherMessageCmds As EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiCommandButton
    Public WithEvents grdReports As EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid
    Public WithEvents grdMessages As CCCWinDataGrid
    Friend WithEvents lblSendingPaused As System.Windows.Forms.Label
    Friend WithEvents infoMaxMessageRateExceeded As EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip
    Friend WithEvents lblMaxMessageRateExceeded As System.Windows.Forms.Label
End Class
