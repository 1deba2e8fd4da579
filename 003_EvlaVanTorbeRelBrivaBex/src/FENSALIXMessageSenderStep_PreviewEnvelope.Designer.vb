<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXMessageSenderStep_PreviewEnvelope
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
        Me.grdEnvelopesHistory = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.SuspendLayout()
        '
        'grdEnvelopesHistory
        '
        Me.grdEnvelopesHistory.AllowDefaultViews = EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions.True
        Me.grdEnvelopesHistory.AllowEdit = False
        Me.grdEnvelopesHistory.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdEnvelopesHistory.BackColor = System.Drawing.Color.Transparent
        Me.grdEnvelopesHistory.BulkUpdatesCommand.IsVisible = False
        Me.grdEnvelopesHistory.DataCaption = ""
        Me.grdEnvelopesHistory.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdEnvelopesHistory.Location = New System.Drawing.Point(0, 0)
        Me.grdEnvelopesHistory.Name = "grdEnvelopesHistory"
        Me.grdEnvelopesHistory.NewRecordCommand.IsVisible = False
        Me.grdEnvelopesHistory.Size = New System.Drawing.Size(699, 427)
        Me.grdEnvelopesHistory.SizeColumnstoFitGrid = True
        Me.grdEnvelopesHistory.TabIndex = 1
        Me.grdEnvelopesHistory.UseRecentItems = False
        '
        'FENSALIXMessageSenderStep_PreviewEnvelope
        '
        Me.Controls.Add(Me.grdEnvelopesHistory)
        Me.Name = "FENSALIXMessageSenderStep_PreviewEnvelope"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.Size = New System.Drawing.Size(699, 427)
        Me.StepDescription = "Preview envelopes before sending. You can also remove envelope messages."
        Me.StepName = "Preview Envelopes"
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents grdEnvelopesHistory As FENSALIXWinDataGrid
End Class
