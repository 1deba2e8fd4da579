<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXReportBuilderStep_SelectWebReportURL
    Inherits EvlaVan.TorbeRel.BrivaBex.FENSALIXBaseReportBuilderWizardStep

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
        Me.lblURL = New System.Windows.Forms.Label()
        Me.txtURL = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblURL
        '
        Me.lblURL.AutoSize = True
        Me.lblURL.Location = New System.Drawing.Point(7, 31)
        Me.lblURL.Name = "lblURL"
        Me.lblURL.Size = New System.Drawing.Size(30, 13)
        Me.lblURL.TabIndex = 0
        Me.lblURL.Text = "URL:"
        '
        'txtURL
        '
        Me.txtURL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtURL.Location = New System.Drawing.Point(43, 28)
        Me.txtURL.Name = "txtURL"
        Me.txtURL.Size = New System.Drawing.Size(643, 21)
        Me.txtURL.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.SystemColors.GrayText
        Me.Label1.Location = New System.Drawing.Point(40, 68)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(409, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "NOTE: A URL (Uniform Resource Locator) is the location (path) of a web page or fi" & _
            "le"
        '
        'FENSALIXReportBuilderStep_SelectWebReportURL
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtURL)
        Me.Controls.Add(Me.lblURL)
        Me.Name = "FENSALIXReportBuilderStep_SelectWebReportURL"
        Me.StepDescription = "Use this step to set a webpage as a report"
        Me.StepName = "External Report URL"
        Me.Tag = "Use this step to set the URL to the web page to use as a report"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblURL As Label
    Friend WithEvents txtURL As FENSALIXEditBox
    Friend WithEvents Label1 As Label
End Class
