<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXTeamsMessageDetail
    Inherits EvlaVan.TorbeRel.BrivaBex.CCCbaseDetailsForm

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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXTeamsMessageDetail))
        Me.FENSALIX_TeamsMessageDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.lblBody = New System.Windows.Forms.Label()
        Me.tblPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlBody = New System.Windows.Forms.Panel()
        Me.HtmlEditBoxBody = New EvlaVan.TorbeRel.BrivaBex.HTMLEditBox()
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.fensalixFieldRecipientAddress = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.fensalixFieldTeamsMessageStatus = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.fensalixFieldReportName = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.fensalixFieldRowDescription = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        CType(Me.FENSALIX_TeamsMessageDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tblPanel.SuspendLayout()
        Me.pnlBody.SuspendLayout()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 395)
        Me.DetailsToolbar.Size = New System.Drawing.Size(764, 38)
        '
        'FENSALIX_TeamsMessageDataTableBindingSource
        '
        Me.FENSALIX_TeamsMessageDataTableBindingSource.DataSource = GetType(EvlaVan.TorbeRel.VallaDor.FENSALIX_TeamsMessageDataTable)
        '
        'lblBody
        '
        Me.lblBody.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblBody.AutoSize = True
        Me.lblBody.Location = New System.Drawing.Point(3, 3)
        Me.lblBody.Margin = New System.Windows.Forms.Padding(3)
        Me.lblBody.Name = "lblBody"
        Me.lblBody.Size = New System.Drawing.Size(35, 13)
        Me.lblBody.TabIndex = 1002
        Me.lblBody.Text = "Body:"
        '
        'tblPanel
        '
        Me.tblPanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tblPanel.ColumnCount = 1
        Me.tblPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblPanel.Controls.Add(Me.pnlBody, 0, 1)
        Me.tblPanel.Controls.Add(Me.lblBody, 0, 0)
        Me.tblPanel.Location = New System.Drawing.Point(6, 90)
        Me.tblPanel.Name = "tblPanel"
        Me.tblPanel.RowCount = 2
        Me.tblPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblPanel.Size = New System.Drawing.Size(758, 299)
        Me.tblPanel.TabIndex = 9
        '
        'pnlBody
        '
        Me.pnlBody.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlBody.Controls.Add(Me.HtmlEditBoxBody)
        Me.pnlBody.Controls.Add(Me.WebBrowser1)
        Me.pnlBody.Location = New System.Drawing.Point(0, 19)
        Me.pnlBody.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlBody.Name = "pnlBody"
        Me.pnlBody.Size = New System.Drawing.Size(758, 280)
        Me.pnlBody.TabIndex = 1003
        '
        'HtmlEditBoxBody
        '
        Me.HtmlEditBoxBody.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HtmlEditBoxBody.BackColor = System.Drawing.Color.Transparent
        Me.HtmlEditBoxBody.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HtmlEditBoxBody.HtmlText = resources.GetString("HtmlEditBoxBody.HtmlText")
        Me.HtmlEditBoxBody.Location = New System.Drawing.Point(3, 3)
        Me.HtmlEditBoxBody.Name = "HtmlEditBoxBody"
        Me.HtmlEditBoxBody.Size = New System.Drawing.Size(752, 274)
        Me.HtmlEditBoxBody.TabIndex = 8
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebBrowser1.Location = New System.Drawing.Point(3, 3)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(752, 274)
        Me.WebBrowser1.TabIndex = 0
        '
        'fensalixFieldRecipientAddress
        '
        Me.fensalixFieldRecipientAddress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fensalixFieldRecipientAddress.AutoWidth = False
        Me.fensalixFieldRecipientAddress.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_TeamsMessageDataTableBindingSource, "RecipientAddress", True))
        Me.fensalixFieldRecipientAddress.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fensalixFieldRecipientAddress.IsReadOnlyOverride = True
        Me.fensalixFieldRecipientAddress.LabelWidth = 110
        Me.fensalixFieldRecipientAddress.Location = New System.Drawing.Point(6, 6)
        Me.fensalixFieldRecipientAddress.Name = "fensalixFieldRecipientAddress"
        Me.fensalixFieldRecipientAddress.Size = New System.Drawing.Size(434, 21)
        Me.fensalixFieldRecipientAddress.TabIndex = 1021
        '
        'fensalixFieldTeamsMessageStatus
        '
        Me.fensalixFieldTeamsMessageStatus.CaptionOverride = "Status"
        Me.fensalixFieldTeamsMessageStatus.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_TeamsMessageDataTableBindingSource, "TeamsMessageStatusID", True))
        Me.fensalixFieldTeamsMessageStatus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fensalixFieldTeamsMessageStatus.IsReadOnlyOverride = True
        Me.fensalixFieldTeamsMessageStatus.LabelWidth = 110
        Me.fensalixFieldTeamsMessageStatus.Location = New System.Drawing.Point(446, 6)
        Me.fensalixFieldTeamsMessageStatus.Name = "fensalixFieldTeamsMessageStatus"
        Me.fensalixFieldTeamsMessageStatus.Size = New System.Drawing.Size(318, 21)
        Me.fensalixFieldTeamsMessageStatus.TabIndex = 1022
        '
        'fensalixFieldReportName
        '
        Me.fensalixFieldReportName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fensalixFieldReportName.AutoWidth = False
        Me.fensalixFieldReportName.CaptionOverride = "Report Name"
        Me.fensalixFieldReportName.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_TeamsMessageDataTableBindingSource, "ReportName", True))
        Me.fensalixFieldReportName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fensalixFieldReportName.IsReadOnlyOverride = True
        Me.fensalixFieldReportName.LabelWidth = 110
        Me.fensalixFieldReportName.Location = New System.Drawing.Point(6, 33)
        Me.fensalixFieldReportName.Name = "fensalixFieldReportName"
        Me.fensalixFieldReportName.Size = New System.Drawing.Size(758, 21)
        Me.fensalixFieldReportName.TabIndex = 1003
        '
        'fensalixFieldRowDescription
        '
        Me.fensalixFieldRowDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fensalixFieldRowDescription.AutoWidth = False
        Me.fensalixFieldRowDescription.CaptionOverride = "Row Description"
        Me.fensalixFieldRowDescription.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_TeamsMessageDataTableBindingSource, "RowDescription", True))
        Me.fensalixFieldRowDescription.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fensalixFieldRowDescription.IsReadOnlyOverride = True
        Me.fensalixFieldRowDescription.LabelWidth = 110
        Me.fensalixFieldRowDescription.Location = New System.Drawing.Point(6, 60)
        Me.fensalixFieldRowDescription.Name = "fensalixFieldRowDescription"
        Me.fensalixFieldRowDescription.Size = New System.Drawing.Size(758, 24)
        Me.fensalixFieldRowDescription.TabIndex = 1023
        '
        'FENSALIXTeamsMessageDetail
        '
        Me.AddAnotherCommand.IsVisible = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(770, 436)
        Me.Controls.Add(Me.fensalixFieldRowDescription)
        Me.Controls.Add(Me.fensalixFieldReportName)
        Me.Controls.Add(Me.fensalixFieldTeamsMessageStatus)
        Me.Controls.Add(Me.fensalixFieldRecipientAddress)
        Me.Controls.Add(Me.tblPanel)
        Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.Yes
        Me.MinimumSize = New System.Drawing.Size(770, 475)
        Me.Name = "FENSALIXTeamsMessageDetail"
        Me.ShowDetailsToolbar = True
        Me.Text = "Teams Details Form"
        Me.Controls.SetChildIndex(Me.tblPanel, 0)
        Me.Controls.SetChildIndex(Me.fensalixFieldRecipientAddress, 0)
        Me.Controls.SetChildIndex(Me.fensalixFieldTeamsMessageStatus, 0)
        Me.Controls.SetChildIndex(Me.fensalixFieldReportName, 0)
        Me.Controls.SetChildIndex(Me.fensalixFieldRowDescription, 0)
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        CType(Me.FENSALIX_TeamsMessageDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tblPanel.ResumeLayout(False)
        Me.tblPanel.PerformLayout()
        Me.pnlBody.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FENSALIX_TeamsMessageDataTableBindingSource As BindingSource
    Public WithEvents tblPanel As TableLayoutPanel
    Public WithEvents lblBody As Label
    Friend WithEvents fensalixFieldRecipientAddress As FENSALIXField
    Friend WithEvents fensalixFieldTeamsMessageStatus As FENSALIXField
    Friend WithEvents fensalixFieldReportName As FENSALIXField
    Friend WithEvents fensalixFieldRowDescription As FENSALIXField
    Public WithEvents pnlBody As Panel
    Public WithEvents HtmlEditBoxBody As HTMLEditBox
    Public WithEvents WebBrowser1 As WebBrowser
End Class
