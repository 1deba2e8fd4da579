<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FENSALIXReportBuilder_SubReportList
    Inherits EvlaVan.TorbeRel.BrivaBex.CCCbaseDialogFormWithButtons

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
        Me.grdSubReports = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.OrderSubReport = New EvlaVan.TorbeRel.BrivaBex.FENSALIXUpDown()
        Me.btnCopySelectedReport = New TorbeRel.BrivaBex.FENSALIXButton()
        Me.txtSelectedReport = New TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.SuspendLayout()
        '
        'grdSubReports
        '
        Me.grdSubReports.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdSubReports.BackColor = System.Drawing.Color.Transparent
        Me.grdSubReports.Location = New System.Drawing.Point(6, 6)
        Me.grdSubReports.Name = "grdSubReports"
        Me.grdSubReports.Size = New System.Drawing.Size(711, 316)
        Me.grdSubReports.SizeColumnstoFitGrid = True
        Me.grdSubReports.TabIndex = 0
        '
        'OrderSubReport
        '
        Me.OrderSubReport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OrderSubReport.BackColor = System.Drawing.Color.Transparent
        Me.OrderSubReport.Location = New System.Drawing.Point(720, 22)
        Me.OrderSubReport.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.OrderSubReport.MaximumSize = New System.Drawing.Size(26, 52)
        Me.OrderSubReport.MinimumSize = New System.Drawing.Size(26, 52)
        Me.OrderSubReport.Name = "OrderSubReport"
        Me.OrderSubReport.Size = New System.Drawing.Size(26, 52)
        Me.OrderSubReport.TabIndex = 1002
        '
        'btnCopySelectedReport
        '
        Me.btnCopySelectedReport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCopySelectedReport.Location = New System.Drawing.Point(668, 291)
        Me.btnCopySelectedReport.MaximumSize = New System.Drawing.Size(9999, 26)
        Me.btnCopySelectedReport.MinimumSize = New System.Drawing.Size(0, 26)
        Me.btnCopySelectedReport.Name = "btnCopySelectedReport"
        Me.btnCopySelectedReport.Size = New System.Drawing.Size(49, 26)
        Me.btnCopySelectedReport.StandardButtonSize = TorbeRel.BrivaBex.StandardButtonSize.SmallCustomWidth
        Me.btnCopySelectedReport.TabIndex = 1003
        Me.btnCopySelectedReport.Text = "Copy"
        Me.btnCopySelectedReport.ToolTipText = "Copy the selected SubReport/Message to the clipboard so you can paste it into an " &
    "external editor."
        '
        'txtSelectedReport
        '
        Me.txtSelectedReport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSelectedReport.Location = New System.Drawing.Point(462, 293)
        Me.txtSelectedReport.Name = "txtSelectedReport"
        Me.txtSelectedReport.ReadOnly = True
        Me.txtSelectedReport.Size = New System.Drawing.Size(204, 21)
        Me.txtSelectedReport.TabIndex = 1004
        '
        'FENSALIXReportBuilder_SubReportList
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(749, 366)
        Me.Controls.Add(Me.txtSelectedReport)
        Me.Controls.Add(Me.btnCopySelectedReport)
        Me.Controls.Add(Me.OrderSubReport)
        Me.Controls.Add(Me.grdSubReports)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.MaximiseWhenOpening = False
        Me.Name = "FENSALIXReportBuilder_SubReportList"
        Me.Text = "Linked Report/Message List"
        Me.Controls.SetChildIndex(Me.grdSubReports, 0)
        Me.Controls.SetChildIndex(Me.OrderSubReport, 0)
        Me.Controls.SetChildIndex(Me.btnCopySelectedReport, 0)
        Me.Controls.SetChildIndex(Me.txtSelectedReport, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grdSubReports As EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid
    Friend WithEvents OrderSubReport As FENSALIXUpDown
    Friend WithEvents btnCopySelectedReport As TorbeRel.BrivaBex.FENSALIXButton
    Friend WithEvents txtSelectedReport As TorbeRel.BrivaBex.FENSALIXEditBox
End Class
