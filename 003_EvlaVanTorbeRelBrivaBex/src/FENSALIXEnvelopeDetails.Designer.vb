<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXEnvelopeDetails
    Inherits CCCbaseDetailsForm(Of VallaDor.FENSALIX_EnvelopeRow, VallaDor.FENSALIXDataSet)

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tabEmail = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab()
        Me.pgRecipients = New Janus.Windows.UI.Tab.UITabPage()
        Me.btnRefreshEmailHistory = New EvlaVan.TorbeRel.BrivaBex.CCCCommandButton()
        Me.btnResendEmailCmd = New EvlaVan.TorbeRel.BrivaBex.CCCCommandButton()
        Me.grdRecipients = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.pgDocuments = New Janus.Windows.UI.Tab.UITabPage()
        Me.btnPauseResumeSendingEmails = New EvlaVan.TorbeRel.BrivaBex.CCCCommandButton()
        Me.btnPreviewDoc = New Janus.Windows.EditControls.UIButton()
        Me.btnOnlyPreviewDoc = New EvlaVan.TorbeRel.BrivaBex.CCCCommandButton()
        Me.grdDocuments = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.pgAdditionalDoccuments = New Janus.Windows.UI.Tab.UITabPage()
        Me.grdAdditionalDocuments = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        CType(Me.tabEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabEmail.SuspendLayout()
        Me.pgRecipients.SuspendLayout()
        Me.pgDocuments.SuspendLayout()
        Me.pgAdditionalDoccuments.SuspendLayout()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 409)
        Me.DetailsToolbar.Size = New System.Drawing.Size(794, 38)
        '
        'tabEmail
        '
        Me.tabEmail.BackColor = System.Drawing.Color.Transparent
        Me.tabEmail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabEmail.Location = New System.Drawing.Point(3, 3)
        Me.tabEmail.Name = "tabEmail"
        Me.tabEmail.Size = New System.Drawing.Size(794, 406)
        Me.tabEmail.TabIndex = 1001
        Me.tabEmail.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pgRecipients, Me.pgDocuments, Me.pgAdditionalDoccuments})
        Me.tabEmail.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'pgRecipients
        '
        Me.pgRecipients.Controls.Add(Me.btnRefreshEmailHistory)
        Me.pgRecipients.Controls.Add(Me.btnResendEmailCmd)
        Me.pgRecipients.Controls.Add(Me.grdRecipients)
        Me.pgRecipients.Location = New System.Drawing.Point(1, 21)
        Me.pgRecipients.Name = "pgRecipients"
        Me.pgRecipients.Padding = New System.Windows.Forms.Padding(3)
        Me.pgRecipients.Size = New System.Drawing.Size(792, 384)
        Me.pgRecipients.TabStop = True
        Me.pgRecipients.Text = "Recipients"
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
        Me.btnResendEmailCmd.Location = New System.Drawing.Point(161, 343)
        Me.btnResendEmailCmd.Name = "btnResendEmailCmd"
        Me.btnResendEmailCmd.Size = New System.Drawing.Size(96, 32)
        Me.btnResendEmailCmd.TabIndex = 1
        Me.btnResendEmailCmd.Text = ""
        '
        'grdRecipients
        '
        Me.grdRecipients.AllowDefaultViews = EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions.True
        Me.grdRecipients.AllowEdit = False
        Me.grdRecipients.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdRecipients.BackColor = System.Drawing.Color.Transparent
        Me.grdRecipients.BulkUpdatesCommand.IsVisible = False
        Me.grdRecipients.DataCaption = ""
        Me.grdRecipients.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdRecipients.Location = New System.Drawing.Point(6, 6)
        Me.grdRecipients.Name = "grdRecipients"
        Me.grdRecipients.NewRecordCommand.IsVisible = False
        Me.grdRecipients.DeleteCommand.IsVisible = False
        Me.grdRecipients.Size = New System.Drawing.Size(780, 372)
        Me.grdRecipients.SizeColumnstoFitGrid = True
        Me.grdRecipients.TabIndex = 0
        Me.grdRecipients.UseRecentItems = False
        '
        'pgDocuments
        '
        Me.pgDocuments.Controls.Add(Me.btnPauseResumeSendingEmails)
        Me.pgDocuments.Controls.Add(Me.btnPreviewDoc)
        Me.pgDocuments.Controls.Add(Me.btnOnlyPreviewDoc)
        Me.pgDocuments.Controls.Add(Me.grdDocuments)
        Me.pgDocuments.Location = New System.Drawing.Point(1, 21)
        Me.pgDocuments.Name = "pgDocuments"
        Me.pgDocuments.Padding = New System.Windows.Forms.Padding(3)
        Me.pgDocuments.Size = New System.Drawing.Size(792, 384)
        Me.pgDocuments.TabStop = True
        Me.pgDocuments.Text = "Documents"
        '
        'btnPauseResumeSendingEmails
        '
        Me.btnPauseResumeSendingEmails.Location = New System.Drawing.Point(409, 525)
        Me.btnPauseResumeSendingEmails.Name = "btnPauseResumeSendingEmails"
        Me.btnPauseResumeSendingEmails.Size = New System.Drawing.Size(96, 32)
        Me.btnPauseResumeSendingEmails.TabIndex = 5
        Me.btnPauseResumeSendingEmails.Text = ""
        '
        'btnPreviewDoc
        '
        Me.btnPreviewDoc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnPreviewDoc.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnPreviewDoc.Location = New System.Drawing.Point(212, 343)
        Me.btnPreviewDoc.Name = "btnPreviewDoc"
        Me.btnPreviewDoc.Size = New System.Drawing.Size(96, 32)
        Me.btnPreviewDoc.TabIndex = 4
        Me.btnPreviewDoc.Text = "Pre&view..."
        Me.btnPreviewDoc.ToolTipText = "Preview Selected Document(s)"
        '
        'btnOnlyPreviewDoc
        '
        Me.btnOnlyPreviewDoc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOnlyPreviewDoc.Name = "btnOnlyPreviewDoc"
        Me.btnOnlyPreviewDoc.Location = New System.Drawing.Point(212, 343)
        Me.btnOnlyPreviewDoc.Size = New System.Drawing.Size(96, 32)
        Me.btnOnlyPreviewDoc.TabIndex = 4
        Me.btnOnlyPreviewDoc.Text = ""
        Me.btnOnlyPreviewDoc.Visible = False
        '
        'grdDocuments
        '
        Me.grdDocuments.AllowDefaultViews = EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions.True
        Me.grdDocuments.AllowEdit = False
        Me.grdDocuments.AllowMultiSelect = False
        Me.grdDocuments.AllowSelectAll = False
        Me.grdDocuments.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdDocuments.BackColor = System.Drawing.Color.Transparent
        Me.grdDocuments.BulkUpdatesCommand.IsVisible = False
        Me.grdDocuments.DataCaption = ""
        Me.grdDocuments.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdDocuments.Location = New System.Drawing.Point(6, 6)
        Me.grdDocuments.Name = "grdDocuments"
        Me.grdDocuments.NewRecordCommand.IsVisible = False
        Me.grdDocuments.Size = New System.Drawing.Size(780, 372)
        Me.grdDocuments.SizeColumnstoFitGrid = True
        Me.grdDocuments.TabIndex = 1
        Me.grdDocuments.ViewDetailsCommand.IsVisible = False
        Me.grdDocuments.DeleteCommand.IsVisible = False
        Me.grdDocuments.UseRecentItems = False
        '
        'pgAdditionalDoccuments
        '
        Me.pgAdditionalDoccuments.Controls.Add(Me.grdAdditionalDocuments)
        Me.pgAdditionalDoccuments.Location = New System.Drawing.Point(1, 21)
        Me.pgAdditionalDoccuments.Name = "pgAdditionalDoccuments"
        Me.pgAdditionalDoccuments.Padding = New System.Windows.Forms.Padding(3)
        Me.pgAdditionalDoccuments.Size = New System.Drawing.Size(792, 384)
        Me.pgAdditionalDoccuments.TabStop = True
        Me.pgAdditionalDoccuments.Text = "Additional Documents"
        '
        'grdAdditionalDocuments
        '
        Me.grdAdditionalDocuments.AllowDefaultViews = EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions.True
        Me.grdAdditionalDocuments.AllowEdit = False
        Me.grdAdditionalDocuments.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdAdditionalDocuments.BackColor = System.Drawing.Color.Transparent
        Me.grdAdditionalDocuments.BulkUpdatesCommand.IsVisible = False
        Me.grdAdditionalDocuments.DataCaption = ""
        Me.grdAdditionalDocuments.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdAdditionalDocuments.Location = New System.Drawing.Point(6, 6)
        Me.grdAdditionalDocuments.Name = "grdAdditionalDocuments"
        Me.grdAdditionalDocuments.NewRecordCommand.IsVisible = False
        Me.grdAdditionalDocuments.Size = New System.Drawing.Size(780, 372)
        Me.grdAdditionalDocuments.SizeColumnstoFitGrid = True
        Me.grdAdditionalDocuments.TabIndex = 2
        Me.grdAdditionalDocuments.UseRecentItems = False
        Me.grdAdditionalDocuments.ViewDetailsCommand.IsVisible = False
        '
        'FENSALIXEnvelopeDetails
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.tabEmail)
        Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.Yes
        Me.Name = "FENSALIXEnvelopeDetails"
        Me.ShowDetailsToolbar = True
        Me.Text = "FENSALIXEnvelopeDetails"
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.tabEmail, 0)
        CType(Me.tabEmail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabEmail.ResumeLayout(False)
        Me.pgRecipients.ResumeLayout(False)
        Me.pgDocuments.ResumeLayout(False)
        Me.pgAdditionalDoccuments.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabEmail As FENSALIXTab
    Friend WithEvents pgRecipients As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents btnRefreshEmailHistory As FENSALIXCommandButton
    Public WithEvents btnResendEmailCmd As FENSALIXCommandButton
    Public WithEvents grdRecipients As FENSALIXWinDataGrid
    Friend WithEvents pgDocuments As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents btnPauseResumeSendingEmails As FENSALIXCommandButton
    Friend WithEvents btnPreviewDoc As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnOnlyPreviewDoc As FENSALIXCommandButton
    Public WithEvents grdDocuments As FENSALIXWinDataGrid
    Friend WithEvents pgAdditionalDoccuments As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents grdAdditionalDocuments As FENSALIXWinDataGrid
End Class
