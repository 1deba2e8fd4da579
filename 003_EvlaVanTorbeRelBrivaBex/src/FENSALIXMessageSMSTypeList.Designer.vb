<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXMessageSMSTypeList
    Inherits CCCbaseForm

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
        Me.grdMessageSMSTypes = New FENSALIXWinDataGrid()
        Me.lbl1 = New System.Windows.Forms.Label()
        Me.txtProvider = New FENSALIXEditBox()
        Me.pnlLabel = New System.Windows.Forms.Panel()
        Me.FensalixTooltip1 = New FENSALIXTooltip()
        Me.pnlLabel.SuspendLayout()
        Me.SuspendLayout()
        '
        'grdMessageSMSTypes
        '
        Me.grdMessageSMSTypes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdMessageSMSTypes.BackColor = System.Drawing.Color.Transparent
        Me.grdMessageSMSTypes.Location = New System.Drawing.Point(6, 31)
        Me.grdMessageSMSTypes.Name = "grdMessageSMSTypes"
        Me.grdMessageSMSTypes.Size = New System.Drawing.Size(565, 393)
        Me.grdMessageSMSTypes.SizeColumnstoFitGrid = True
        Me.grdMessageSMSTypes.TabIndex = 0
        '
        'lbl1
        '
        Me.lbl1.AutoSize = True
        Me.lbl1.Location = New System.Drawing.Point(3, 6)
        Me.lbl1.Name = "lbl1"
        Me.lbl1.Size = New System.Drawing.Size(114, 13)
        Me.lbl1.TabIndex = 1
        Me.lbl1.Text = "Current SMS Provider:"
        '
        'txtProvider
        '
        Me.txtProvider.Enabled = False
        Me.txtProvider.Location = New System.Drawing.Point(123, 3)
        Me.txtProvider.Name = "txtProvider"
        Me.txtProvider.Size = New System.Drawing.Size(258, 21)
        Me.txtProvider.TabIndex = 2
        '
        'pnlLabel
        '
        Me.pnlLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlLabel.Controls.Add(Me.FensalixTooltip1)
        Me.pnlLabel.Controls.Add(Me.lbl1)
        Me.pnlLabel.Controls.Add(Me.txtProvider)
        Me.pnlLabel.Location = New System.Drawing.Point(0, 0)
        Me.pnlLabel.Name = "pnlLabel"
        Me.pnlLabel.Size = New System.Drawing.Size(575, 26)
        Me.pnlLabel.TabIndex = 3
        '
        'FensalixTooltip1
        '
        Me.FensalixTooltip1.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTooltip1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FensalixTooltip1.Location = New System.Drawing.Point(385, 5)
        Me.FensalixTooltip1.MaximumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.MinimumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.Name = "FensalixTooltip1"
        Me.FensalixTooltip1.Size = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.TabIndex = 3
        Me.FensalixTooltip1.Tooltip = "This is coming from the System Setting 'SMSSenderType' and is used to select one" &
    " of the items below in the Worker Service."
        '
        'FENSALIXMessageSMSTypeList
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(577, 430)
        Me.Controls.Add(Me.pnlLabel)
        Me.Controls.Add(Me.grdMessageSMSTypes)
        Me.MaximiseWhenOpening = False
        Me.Name = "FENSALIXMessageSMSTypeList"
        Me.Text = "Message SMS Type List"
        Me.pnlLabel.ResumeLayout(False)
        Me.pnlLabel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grdMessageSMSTypes As FENSALIXWinDataGrid
    Friend WithEvents lbl1 As Label
    Friend WithEvents txtProvider As FENSALIXEditBox
    Friend WithEvents pnlLabel As Panel
    Friend WithEvents FensalixTooltip1 As FENSALIXTooltip
End Class
