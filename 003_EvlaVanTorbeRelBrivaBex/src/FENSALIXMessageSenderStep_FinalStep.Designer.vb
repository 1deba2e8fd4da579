<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXMessageSenderStep_FinalStep
    Inherits FENSALIXBaseWizardStep

    'UserControl overrides dispose to clean up the component list.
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
        Me.FensalixErrorPanelErrors = New FENSALIXErrorPanel
        Me.btnMsgExplorer = New Global.EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.btnPrint = New Global.EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.btnPreview = New Global.EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'FensalixErrorPanelErrors
        '
        Me.FensalixErrorPanelErrors.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.FensalixErrorPanelErrors.BackColor = System.Drawing.Color.Transparent
        Me.FensalixErrorPanelErrors.Location = New System.Drawing.Point(19, 39)
        Me.FensalixErrorPanelErrors.Name = "FensalixErrorPanelErrors"
        Me.FensalixErrorPanelErrors.Size = New System.Drawing.Size(581, 221)
        Me.FensalixErrorPanelErrors.TabIndex = 0
        '
        'btnMsgExplorer
        '
        Me.btnMsgExplorer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnMsgExplorer.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnMsgExplorer.Image = My.Resources.Resources.MessageEmail
        Me.btnMsgExplorer.Location = New System.Drawing.Point(19, 371)
        Me.btnMsgExplorer.MaximumSize = New System.Drawing.Size(9999, 32)
        Me.btnMsgExplorer.MinimumSize = New System.Drawing.Size(0, 32)
        Me.btnMsgExplorer.Name = "btnMsgExplorer"
        Me.btnMsgExplorer.Size = New System.Drawing.Size(164, 32)
        Me.btnMsgExplorer.StandardButtonSize = Global.EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.RegularCustomWidth
        Me.btnMsgExplorer.TabIndex = 7
        Me.btnMsgExplorer.Text = "&Message Explorer..."
        Me.btnMsgExplorer.ToolTipText = "Open the Message Explorer to view the Document(s) that have just been generated."
        '
        'btnPrint
        '
        Me.btnPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnPrint.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnPrint.Location = New System.Drawing.Point(291, 371)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(96, 32)
        Me.btnPrint.TabIndex = 12
        Me.btnPrint.Text = "&Print..."
        Me.btnPrint.ToolTipText = "Print the Document(s) that have just been generated to the default windows printe" & _
            "r."
        '
        'btnPreview
        '
        Me.btnPreview.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnPreview.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnPreview.Location = New System.Drawing.Point(189, 371)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(96, 32)
        Me.btnPreview.TabIndex = 11
        Me.btnPreview.Text = "Pre&view..."
        Me.btnPreview.ToolTipText = "Preview the Document(s) that have just been generated. NOTE: Any change in the do" & _
            "cument(s) cannot be included in the actual document."
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(19, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 13)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Status:"
        '
        'FENSALIXMessageSenderStep_FinalStep
        '
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.FensalixErrorPanelErrors)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.btnPreview)
        Me.Controls.Add(Me.btnMsgExplorer)
        Me.Name = "FENSALIXMessageSenderStep_FinalStep"
        Me.Size = New System.Drawing.Size(699, 427)
        Me.StepDescription = "Finished - Please review any errors below"
        Me.StepName = "Final Step - Finished"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnMsgExplorer As FENSALIXButton
    Friend WithEvents btnPrint As FENSALIXButton
    Friend WithEvents btnPreview As FENSALIXButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents FensalixErrorPanelErrors As FENSALIXErrorPanel

End Class
