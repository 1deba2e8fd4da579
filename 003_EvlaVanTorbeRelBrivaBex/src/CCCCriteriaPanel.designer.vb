<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCCriteriaPanel
    Inherits CCCbaseSystemUserControl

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
        Me.components = New System.ComponentModel.Container()
        Me.CccPanel1 = New TorbeRel.BrivaBex.FENSALIXPanel(Me.components)
        Me.btnCollapseAll = New TorbeRel.BrivaBex.FENSALIXButton()
        Me.btnExpandAll = New TorbeRel.BrivaBex.FENSALIXButton()
        Me.btnClearAll = New TorbeRel.BrivaBex.FENSALIXButton()
        Me.DataViewPickerControl = New TorbeRel.BrivaBex.FENSALIXDataViewPickerControl()
        Me.CccPanel2 = New TorbeRel.BrivaBex.FENSALIXColumnPickerPanel()
        Me.lblCriteria = New System.Windows.Forms.Label()
        Me.lblColumns = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'CccPanel1
        '
        Me.CccPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CccPanel1.AutoScroll = True
        Me.CccPanel1.BackColor = System.Drawing.SystemColors.Window
        Me.CccPanel1.Location = New System.Drawing.Point(0, 179)
        Me.CccPanel1.Name = "CccPanel1"
        Me.CccPanel1.Size = New System.Drawing.Size(340, 239)
        Me.CccPanel1.TabIndex = 0
        '
        'btnCollapseAll
        '
        Me.btnCollapseAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCollapseAll.ImageHorizontalAlignment = Janus.Windows.EditControls.ImageHorizontalAlignment.Center
        Me.btnCollapseAll.Location = New System.Drawing.Point(1, 425)
        Me.btnCollapseAll.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnCollapseAll.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnCollapseAll.Name = "btnCollapseAll"
        Me.btnCollapseAll.Size = New System.Drawing.Size(26, 26)
        Me.btnCollapseAll.StandardButtonSize = TorbeRel.BrivaBex.StandardButtonSize.SmallSquare
        Me.btnCollapseAll.TabIndex = 1
        Me.btnCollapseAll.ToolTipText = "Collapse All"
        '
        'btnExpandAll
        '
        Me.btnExpandAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnExpandAll.ImageHorizontalAlignment = Janus.Windows.EditControls.ImageHorizontalAlignment.Center
        Me.btnExpandAll.Location = New System.Drawing.Point(30, 425)
        Me.btnExpandAll.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnExpandAll.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnExpandAll.Name = "btnExpandAll"
        Me.btnExpandAll.Size = New System.Drawing.Size(26, 26)
        Me.btnExpandAll.StandardButtonSize = TorbeRel.BrivaBex.StandardButtonSize.SmallSquare
        Me.btnExpandAll.TabIndex = 2
        Me.btnExpandAll.ToolTipText = "Expand All"
        '
        'btnClearAll
        '
        Me.btnClearAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnClearAll.ImageHorizontalAlignment = Janus.Windows.EditControls.ImageHorizontalAlignment.Center
        Me.btnClearAll.Location = New System.Drawing.Point(59, 425)
        Me.btnClearAll.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnClearAll.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnClearAll.Name = "btnClearAll"
        Me.btnClearAll.Size = New System.Drawing.Size(26, 26)
        Me.btnClearAll.StandardButtonSize = TorbeRel.BrivaBex.StandardButtonSize.SmallSquare
        Me.btnClearAll.TabIndex = 3
        Me.btnClearAll.ToolTipText = "Clear All Criteria Values"
        '
        'DataViewPickerControl
        '
        Me.DataViewPickerControl.AllowSavingLoadingViews = True
        Me.DataViewPickerControl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataViewPickerControl.BackColor = System.Drawing.Color.Transparent
        Me.DataViewPickerControl.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataViewPickerControl.Location = New System.Drawing.Point(100, 425)
        Me.DataViewPickerControl.Margin = New System.Windows.Forms.Padding(0, 0, 6, 0)
        Me.DataViewPickerControl.Name = "DataViewPickerControl"
        Me.DataViewPickerControl.SelectingViewsIsEnabled = True
        Me.DataViewPickerControl.Size = New System.Drawing.Size(239, 32)
        Me.DataViewPickerControl.TabIndex = 8
        '
        'CccPanel2
        '
        Me.CccPanel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CccPanel2.AutoScroll = True
        Me.CccPanel2.BackColor = System.Drawing.SystemColors.Window
        Me.CccPanel2.Location = New System.Drawing.Point(0, 21)
        Me.CccPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.CccPanel2.Name = "CccPanel2"
        Me.CccPanel2.Size = New System.Drawing.Size(340, 136)
        Me.CccPanel2.TabIndex = 9
        '
        'lblCriteria
        '
        Me.lblCriteria.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCriteria.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblCriteria.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCriteria.Location = New System.Drawing.Point(0, 158)
        Me.lblCriteria.Name = "lblCriteria"
        Me.lblCriteria.Size = New System.Drawing.Size(340, 20)
        Me.lblCriteria.TabIndex = 10
        Me.lblCriteria.Text = "Criteria"
        Me.lblCriteria.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblColumns
        '
        Me.lblColumns.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblColumns.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblColumns.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblColumns.Location = New System.Drawing.Point(0, 0)
        Me.lblColumns.Name = "lblColumns"
        Me.lblColumns.Size = New System.Drawing.Size(340, 20)
        Me.lblColumns.TabIndex = 11
        Me.lblColumns.Text = "Columns"
        Me.lblColumns.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CCCCriteriaPanel
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.lblColumns)
        Me.Controls.Add(Me.lblCriteria)
        Me.Controls.Add(Me.CccPanel2)
        Me.Controls.Add(Me.DataViewPickerControl)
        Me.Controls.Add(Me.btnClearAll)
        Me.Controls.Add(Me.btnExpandAll)
        Me.Controls.Add(Me.btnCollapseAll)
        Me.Controls.Add(Me.CccPanel1)
        Me.Name = "CCCCriteriaPanel"
        Me.Size = New System.Drawing.Size(340, 458)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CccPanel1 As TorbeRel.BrivaBex.FENSALIXPanel
    Friend WithEvents btnCollapseAll As TorbeRel.BrivaBex.FENSALIXButton
    Friend WithEvents btnExpandAll As TorbeRel.BrivaBex.FENSALIXButton
    Friend WithEvents btnClearAll As TorbeRel.BrivaBex.FENSALIXButton
    Friend WithEvents DataViewPickerControl As TorbeRel.BrivaBex.FENSALIXDataViewPickerControl
    Friend WithEvents CccPanel2 As TorbeRel.BrivaBex.FENSALIXColumnPickerPanel
    Friend WithEvents lblCriteria As System.Windows.Forms.Label
    Friend WithEvents lblColumns As System.Windows.Forms.Label
End Class
