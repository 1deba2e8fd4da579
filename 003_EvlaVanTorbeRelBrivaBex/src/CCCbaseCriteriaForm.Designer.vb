<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCbaseCriteriaForm
    Inherits CCCbaseDialogFormWithButtons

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
        Me.btnClear = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.lblCriteriaOptions = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.FensalixReportToolTipDisplay1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXReportToolTipDisplay()
        Me.pnlToolTip = New System.Windows.Forms.Panel()
        Me.pnlToolTip.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnClear
        '
        Me.btnClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnClear.Location = New System.Drawing.Point(5, 320)
        Me.btnClear.MaximumSize = New System.Drawing.Size(9999, 32)
        Me.btnClear.MinimumSize = New System.Drawing.Size(0, 32)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(65, 32)
        Me.btnClear.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.RegularCustomWidth
        Me.btnClear.TabIndex = 999
        Me.btnClear.Text = "Clear"
        Me.btnClear.ToolTipText = "Clear criteria values and close form"
        '
        'lblCriteriaOptions
        '
        Me.lblCriteriaOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCriteriaOptions.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lblCriteriaOptions.Location = New System.Drawing.Point(75, 320)
        Me.lblCriteriaOptions.Name = "lblCriteriaOptions"
        Me.lblCriteriaOptions.Size = New System.Drawing.Size(202, 31)
        Me.lblCriteriaOptions.TabIndex = 1001
        Me.lblCriteriaOptions.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FensalixReportToolTipDisplay1
        '
        Me.FensalixReportToolTipDisplay1.BackColor = System.Drawing.SystemColors.Control
        Me.FensalixReportToolTipDisplay1.Location = New System.Drawing.Point(2, 2)
        Me.FensalixReportToolTipDisplay1.Name = "FensalixReportToolTipDisplay1"
        Me.FensalixReportToolTipDisplay1.Size = New System.Drawing.Size(474, 39)
        Me.FensalixReportToolTipDisplay1.TabIndex = 1002
        Me.FensalixReportToolTipDisplay1.ToolTipText = "<Tool Tip>"
        '
        'pnlToolTip
        '
        Me.pnlToolTip.Controls.Add(Me.FensalixReportToolTipDisplay1)
        Me.pnlToolTip.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlToolTip.Location = New System.Drawing.Point(3, 276)
        Me.pnlToolTip.Name = "pnlToolTip"
        Me.pnlToolTip.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlToolTip.Size = New System.Drawing.Size(478, 41)
        Me.pnlToolTip.TabIndex = 1004
        '
        'CCCbaseCriteriaForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(484, 358)
        Me.Controls.Add(Me.pnlToolTip)
        Me.Controls.Add(Me.lblCriteriaOptions)
        Me.Controls.Add(Me.btnClear)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "CCCbaseCriteriaForm"
        Me.Text = "Criteria"
        Me.Controls.SetChildIndex(Me.btnClear, 0)
        Me.Controls.SetChildIndex(Me.lblCriteriaOptions, 0)
        Me.Controls.SetChildIndex(Me.pnlToolTip, 0)
        Me.pnlToolTip.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents btnClear As BrivaBex.FENSALIXButton
    Friend WithEvents lblCriteriaOptions As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents FensalixReportToolTipDisplay1 As BrivaBex.FENSALIXReportToolTipDisplay
    Friend WithEvents pnlToolTip As System.Windows.Forms.Panel
End Class
