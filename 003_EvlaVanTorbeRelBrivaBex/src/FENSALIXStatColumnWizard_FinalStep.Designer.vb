<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXStatColumnWizard_FinalStep
    Inherits FENSALIXDataEntryWizardFinalStep

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtReportColumnName = New FENSALIXEditBox()
        Me.lblSummary = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblChanges
        '
        Me.lblChanges.Location = New System.Drawing.Point(55, 102)
        Me.lblChanges.Size = New System.Drawing.Size(579, 213)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(52, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(129, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Report Column Name:"
        '
        'txtReportColumnName
        '
        Me.txtReportColumnName.Location = New System.Drawing.Point(190, 16)
        Me.txtReportColumnName.Name = "txtReportColumnName"
        Me.txtReportColumnName.Size = New System.Drawing.Size(293, 21)
        Me.txtReportColumnName.TabIndex = 1
        '
        'lblSummary
        '
        Me.lblSummary.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblSummary.Location = New System.Drawing.Point(0, 363)
        Me.lblSummary.Name = "lblSummary"
        Me.lblSummary.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.lblSummary.Size = New System.Drawing.Size(704, 65)
        Me.lblSummary.TabIndex = 12
        Me.lblSummary.Text = "<Summary>"
        '
        'FENSALIXStatColumnWizard_FinalStep
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.lblSummary)
        Me.Controls.Add(Me.txtReportColumnName)
        Me.Controls.Add(Me.Label1)
        Me.Name = "FENSALIXStatColumnWizard_FinalStep"
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.txtReportColumnName, 0)
        Me.Controls.SetChildIndex(Me.lblChanges, 0)
        Me.Controls.SetChildIndex(Me.lblSummary, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtReportColumnName As EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox
    Friend WithEvents lblSummary As System.Windows.Forms.Label
End Class
