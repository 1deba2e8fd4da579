<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FENSALIXMultiSelectList
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnCancel As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnOK As Janus.Windows.EditControls.UIButton
    Friend WithEvents Grid As Janus.Windows.GridEX.GridEX
    Friend WithEvents btnAll As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnNone As Janus.Windows.EditControls.UIButton

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim Grid_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXMultiSelectList))
		Me.Grid = New Janus.Windows.GridEX.GridEX()
		Me.btnCancel = New Janus.Windows.EditControls.UIButton()
		Me.btnOK = New Janus.Windows.EditControls.UIButton()
		Me.btnAll = New Janus.Windows.EditControls.UIButton()
		Me.btnNone = New Janus.Windows.EditControls.UIButton()
		CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Grid
		'
		Me.Grid.AllowColumnDrag = False
		Me.Grid.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
		Me.Grid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
			Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		Grid_DesignTimeLayout.LayoutString = resources.GetString("Grid_DesignTimeLayout.LayoutString")
		Me.Grid.DesignTimeLayout = Grid_DesignTimeLayout
		Me.Grid.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.ActiveCaption
		Me.Grid.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
		Me.Grid.GroupByBoxVisible = False
		Me.Grid.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
		Me.Grid.Location = New System.Drawing.Point(0, 0)
		Me.Grid.Name = "Grid"
		Me.Grid.SelectedInactiveFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
		Me.Grid.SelectedInactiveFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
		Me.Grid.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection
		Me.Grid.Size = New System.Drawing.Size(208, 224)
		Me.Grid.TabIndex = 0
		'
		'btnCancel
		'
		Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnCancel.Location = New System.Drawing.Point(153, 224)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(56, 24)
		Me.btnCancel.TabIndex = 1
		Me.btnCancel.Text = "&Cancel"
		'
		'btnOK
		'
		Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnOK.Location = New System.Drawing.Point(97, 224)
		Me.btnOK.Name = "btnOK"
		Me.btnOK.Size = New System.Drawing.Size(56, 24)
		Me.btnOK.TabIndex = 2
		Me.btnOK.Text = "&OK"
		'
		'btnAll
		'
		Me.btnAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.btnAll.Location = New System.Drawing.Point(-1, 224)
		Me.btnAll.Name = "btnAll"
		Me.btnAll.Size = New System.Drawing.Size(35, 24)
		Me.btnAll.TabIndex = 4
		Me.btnAll.Text = "All"
		Me.btnAll.ToolTipText = "Select all the items in the list"
		'
		'btnNone
		'
		Me.btnNone.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.btnNone.Location = New System.Drawing.Point(34, 224)
		Me.btnNone.Name = "btnNone"
		Me.btnNone.Size = New System.Drawing.Size(38, 24)
		Me.btnNone.TabIndex = 5
		Me.btnNone.Text = "None"
		Me.btnNone.ToolTipText = "Select no items"
		'
		'FENSALIXMultiSelectList
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.ClientSize = New System.Drawing.Size(208, 248)
		Me.Controls.Add(Me.btnNone)
		Me.Controls.Add(Me.btnAll)
		Me.Controls.Add(Me.btnOK)
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.Grid)
		Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
		Me.Name = "FENSALIXMultiSelectList"
		Me.ShowInTaskbar = False
		Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "FENSALIXMultiSelectList"
		Me.TopMost = True
		CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
End Class
