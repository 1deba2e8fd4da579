<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXImportWizard_PickTableOrQuery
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
        Me.grpOLEDBSource = New Janus.Windows.EditControls.UIGroupBox()
        Me.btnEditQuery = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.btnBrowseOLEDBData = New Janus.Windows.EditControls.UIButton()
        Me.txtOLEDBSource = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.optQuery = New Janus.Windows.EditControls.UIRadioButton()
        Me.optTable = New Janus.Windows.EditControls.UIRadioButton()
        CType(Me.grpOLEDBSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOLEDBSource.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpOLEDBSource
        '
        Me.grpOLEDBSource.Controls.Add(Me.btnEditQuery)
        Me.grpOLEDBSource.Controls.Add(Me.btnBrowseOLEDBData)
        Me.grpOLEDBSource.Controls.Add(Me.txtOLEDBSource)
        Me.grpOLEDBSource.Controls.Add(Me.optQuery)
        Me.grpOLEDBSource.Controls.Add(Me.optTable)
        Me.grpOLEDBSource.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpOLEDBSource.Location = New System.Drawing.Point(0, 0)
        Me.grpOLEDBSource.Name = "grpOLEDBSource"
        Me.grpOLEDBSource.Size = New System.Drawing.Size(677, 58)
        Me.grpOLEDBSource.TabIndex = 6
        '
        'btnEditQuery
        '
        Me.btnEditQuery.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEditQuery.Location = New System.Drawing.Point(551, 16)
        Me.btnEditQuery.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnEditQuery.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnEditQuery.Name = "btnEditQuery"
        Me.btnEditQuery.Size = New System.Drawing.Size(26, 26)
        Me.btnEditQuery.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.SmallSquare
        Me.btnEditQuery.TabIndex = 3
        Me.btnEditQuery.Text = "..."
        Me.btnEditQuery.ToolTipText = "Edit/View Query"
        '
        'btnBrowseOLEDBData
        '
        Me.btnBrowseOLEDBData.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowseOLEDBData.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowseOLEDBData.Location = New System.Drawing.Point(583, 13)
        Me.btnBrowseOLEDBData.Name = "btnBrowseOLEDBData"
        Me.btnBrowseOLEDBData.Size = New System.Drawing.Size(88, 32)
        Me.btnBrowseOLEDBData.TabIndex = 4
        Me.btnBrowseOLEDBData.Text = "B&rowse Data..."
        Me.btnBrowseOLEDBData.ToolTipText = "Browse Selected Data Source"
        '
        'txtOLEDBSource
        '
        Me.txtOLEDBSource.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOLEDBSource.Location = New System.Drawing.Point(143, 19)
        Me.txtOLEDBSource.Name = "txtOLEDBSource"
        Me.txtOLEDBSource.Size = New System.Drawing.Size(402, 20)
        Me.txtOLEDBSource.TabIndex = 2
        '
        'optQuery
        '
        Me.optQuery.Location = New System.Drawing.Point(86, 16)
        Me.optQuery.Name = "optQuery"
        Me.optQuery.Size = New System.Drawing.Size(55, 23)
        Me.optQuery.TabIndex = 1
        Me.optQuery.Text = "Query"
        '
        'optTable
        '
        Me.optTable.Location = New System.Drawing.Point(6, 16)
        Me.optTable.Name = "optTable"
        Me.optTable.Size = New System.Drawing.Size(73, 23)
        Me.optTable.TabIndex = 0
        Me.optTable.Text = "Table"
        '
        'FENSALIXImportWizard_PickTableOrQuery
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.grpOLEDBSource)
        Me.Name = "FENSALIXImportWizard_PickTableOrQuery"
        Me.Size = New System.Drawing.Size(677, 58)
        CType(Me.grpOLEDBSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOLEDBSource.ResumeLayout(False)
        Me.grpOLEDBSource.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpOLEDBSource As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents btnEditQuery As FENSALIXButton
    Friend WithEvents btnBrowseOLEDBData As Janus.Windows.EditControls.UIButton
    Friend WithEvents txtOLEDBSource As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents optQuery As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optTable As Janus.Windows.EditControls.UIRadioButton

End Class
