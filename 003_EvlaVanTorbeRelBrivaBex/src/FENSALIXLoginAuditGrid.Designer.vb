Imports EvlaVan.TorbeRel.VallaDor

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<System.ComponentModel.ToolboxItem(True)> _
<System.ComponentModel.DesignTimeVisible(True)> _
Partial Class FENSALIXLoginAuditGrid
  Inherits System.Windows.Forms.UserControl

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
    Dim ControlExtensionProperites1 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
    Dim ControlExtensionProperites2 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.datTo = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCalendarCombo()
    Me.datFrom = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCalendarCombo()
    Me.grdLoginAudit = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
    Me.SuspendLayout()
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Location = New System.Drawing.Point(166, 9)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(23, 13)
    Me.Label2.TabIndex = 8
    Me.Label2.Text = "To:"
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(3, 9)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(33, 13)
    Me.Label1.TabIndex = 6
    Me.Label1.Text = "From:"
    '
    'datTo
    '
    Me.datTo.Location = New System.Drawing.Point(195, 4)
    Me.datTo.Name = "datTo"
    Me.datTo.Size = New System.Drawing.Size(95, 20)
    Me.datTo.TabIndex = 7
    Me.datTo.Tag = ControlExtensionProperites1
    '
    'datFrom
    '
    Me.datFrom.Location = New System.Drawing.Point(44, 4)
    Me.datFrom.Name = "datFrom"
    Me.datFrom.Size = New System.Drawing.Size(95, 20)
    Me.datFrom.TabIndex = 5
    Me.datFrom.Tag = ControlExtensionProperites2
    '
    'grdLoginAudit
    '
    Me.grdLoginAudit.AllowEdit = False
    Me.grdLoginAudit.AllowListDragDrop = False
    Me.grdLoginAudit.AllowMultiSelect = False
    Me.grdLoginAudit.AllowSelectAll = False
    Me.grdLoginAudit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.grdLoginAudit.BackColor = System.Drawing.Color.Transparent
    Me.grdLoginAudit.BulkUpdatesCommand.IsEnabled = False
    Me.grdLoginAudit.BulkUpdatesCommand.IsVisible = False
    Me.grdLoginAudit.DeleteCommand.IsEnabled = False
    Me.grdLoginAudit.DeleteCommand.IsVisible = False
    Me.grdLoginAudit.DisplayDataSourceOptionsCommand.IsEnabled = False
    Me.grdLoginAudit.DisplayDataSourceOptionsCommand.IsVisible = False
    Me.grdLoginAudit.Location = New System.Drawing.Point(3, 30)
    Me.grdLoginAudit.Name = "grdLoginAudit"
    Me.grdLoginAudit.NewRecordCommand.IsEnabled = False
    Me.grdLoginAudit.NewRecordCommand.IsVisible = False
    Me.grdLoginAudit.Size = New System.Drawing.Size(552, 379)
    Me.grdLoginAudit.SizeColumnstoFitGrid = True
    Me.grdLoginAudit.TabIndex = 9
    Me.grdLoginAudit.ViewDetailsCommand.DataEntryFormName = "FENSALIXLoginAuditDetails"
    '
    'FENSALIXLoginAuditGrid
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.Controls.Add(Me.grdLoginAudit)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.datTo)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.datFrom)
    Me.Name = "FENSALIXLoginAuditGrid"
    Me.Size = New System.Drawing.Size(558, 412)
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents datTo As FENSALIXCalendarCombo
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents datFrom As FENSALIXCalendarCombo
  Friend WithEvents grdLoginAudit As FENSALIXWinDataGrid

End Class
