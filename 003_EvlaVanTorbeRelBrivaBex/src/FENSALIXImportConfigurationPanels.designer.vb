<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXImportActionConfigurationPanel
    Inherits CCCbaseActionConfigurationPanel(Of TorbeRel.VallaDor.FENSALIXImportActionData)

    'UserControl overrides dispose to clean up the component list.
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
        Me.FensalixImportSourcePanel1 = New TorbeRel.BrivaBex.FENSALIXImportSourcePanel()
        Me.tabImport = New TorbeRel.BrivaBex.FENSALIXTab()
        Me.pgSource = New Janus.Windows.UI.Tab.UITabPage()
        CType(Me.tabImport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabImport.SuspendLayout()
        Me.pgSource.SuspendLayout()
        Me.SuspendLayout()
        '
        'FensalixImportSourcePanel1
        '
        Me.FensalixImportSourcePanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.FensalixImportSourcePanel1.ImportFileName = ""
        Me.FensalixImportSourcePanel1.IsOLEDBSourceQuery = False
        Me.FensalixImportSourcePanel1.IsReadOnly = False
        Me.FensalixImportSourcePanel1.Location = New System.Drawing.Point(6, 6)
        Me.FensalixImportSourcePanel1.Name = "FensalixImportSourcePanel1"
        Me.FensalixImportSourcePanel1.OLEDBSource = ""
        Me.FensalixImportSourcePanel1.Size = New System.Drawing.Size(641, 392)
        Me.FensalixImportSourcePanel1.TabIndex = 0
        '
        'tabImport
        '
        Me.tabImport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tabImport.BackColor = System.Drawing.Color.Transparent
        Me.tabImport.Location = New System.Drawing.Point(6, 6)
        Me.tabImport.Name = "tabImport"
        Me.tabImport.Size = New System.Drawing.Size(655, 426)
        Me.tabImport.TabIndex = 1
        Me.tabImport.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pgSource})
        Me.tabImport.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2007
        '
        'pgSource
        '
        Me.pgSource.Controls.Add(Me.FensalixImportSourcePanel1)
        Me.pgSource.Location = New System.Drawing.Point(1, 21)
        Me.pgSource.Name = "pgSource"
        Me.pgSource.Padding = New System.Windows.Forms.Padding(3)
        Me.pgSource.Size = New System.Drawing.Size(653, 404)
        Me.pgSource.TabStop = True
        Me.pgSource.Text = "Source"
        '
        'FENSALIXImportActionConfigurationPanel
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.tabImport)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "FENSALIXImportActionConfigurationPanel"
        Me.Size = New System.Drawing.Size(667, 438)
        CType(Me.tabImport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabImport.ResumeLayout(False)
        Me.pgSource.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tabImport As FENSALIXTab
    Friend WithEvents pgSource As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents FensalixImportSourcePanel1 As FENSALIXImportSourcePanel

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXMessageActionConfigurationPanel
    Inherits CCCbaseActionConfigurationPanel(Of TorbeRel.VallaDor.FENSALIXMessageActionData)

    'UserControl overrides dispose to clean up the component list.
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
        Me.pnlCriteria = New TorbeRel.BrivaBex.CCCCriteriaPanel()
        Me.FensalixReportMessageLinkPanel1 = New TorbeRel.BrivaBex.FENSALIXReportMessageLinkPanel()
        Me.SuspendLayout()
        '
        'pnlCriteria
        '
        Me.pnlCriteria.BackColor = System.Drawing.Color.Transparent
        Me.pnlCriteria.Location = New System.Drawing.Point(6, 61)
        Me.pnlCriteria.Name = "pnlCriteria"
        Me.pnlCriteria.Size = New System.Drawing.Size(490, 191)
        Me.pnlCriteria.TabIndex = 0
        '
        'FensalixReportMessageLinkPanel1
        '
        Me.FensalixReportMessageLinkPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.FensalixReportMessageLinkPanel1.Location = New System.Drawing.Point(6, 10)
        Me.FensalixReportMessageLinkPanel1.Name = "FensalixReportMessageLinkPanel1"
        Me.FensalixReportMessageLinkPanel1.Size = New System.Drawing.Size(490, 45)
        Me.FensalixReportMessageLinkPanel1.TabIndex = 1
        '
        'FENSALIXMessageActionConfigurationPanel
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.FensalixReportMessageLinkPanel1)
        Me.Controls.Add(Me.pnlCriteria)
        Me.Name = "FENSALIXMessageActionConfigurationPanel"
        Me.Size = New System.Drawing.Size(502, 262)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnlCriteria As FENSALIXCriteriaPanel
    Friend WithEvents FensalixReportMessageLinkPanel1 As FENSALIXReportMessageLinkPanel

End Class
