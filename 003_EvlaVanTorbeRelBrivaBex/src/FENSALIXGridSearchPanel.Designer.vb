<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXGridSearchPanel
    Inherits EvlaVan.TorbeRel.BrivaBex.CCCbaseUserControl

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
        Dim GridSearch_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXGridSearchPanel))
        Dim ControlExtensionProperites1 As BrivaBex.ControlExtensionProperites = New BrivaBex.ControlExtensionProperites()
        Me.GridSearch = New Janus.Windows.GridEX.GridEX()
        Me.txtSearch = New BrivaBex.FENSALIXEditBox()
        Me.btnAdvanced = New BrivaBex.FENSALIXButton()
        CType(Me.GridSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridSearch
        '
        Me.GridSearch.AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridSearch.AllowCardSizing = False
        Me.GridSearch.AllowColumnDrag = False
        Me.GridSearch.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GridSearch.AutoEdit = True
        Me.GridSearch.AutomaticSort = False
        Me.GridSearch.ColumnAutoResize = True
        GridSearch_DesignTimeLayout.LayoutString = resources.GetString("GridSearch_DesignTimeLayout.LayoutString")
        Me.GridSearch.DesignTimeLayout = GridSearch_DesignTimeLayout
        Me.GridSearch.FocusCellFormatStyle.BackColor = System.Drawing.Color.White
        Me.GridSearch.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GridSearch.GroupByBoxVisible = False
        Me.GridSearch.HideSelection = Janus.Windows.GridEX.HideSelection.None
        Me.GridSearch.Location = New System.Drawing.Point(0, 0)
        Me.GridSearch.Name = "GridSearch"
        Me.GridSearch.SelectedInactiveFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.GridSearch.SelectedInactiveFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.GridSearch.SelectionMode = Janus.Windows.GridEX.SelectionMode.SingleSelection
        Me.GridSearch.Size = New System.Drawing.Size(530, 114)
        Me.GridSearch.TabIndex = 1
        '
        'txtSearch
        '
        Me.txtSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSearch.Location = New System.Drawing.Point(3, 1)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(527, 21)
        Me.txtSearch.TabIndex = 2
        Me.txtSearch.Tag = ControlExtensionProperites1
        Me.txtSearch.WatermarkText = "Search Text"
        '
        'btnAdvanced
        '
        Me.btnAdvanced.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAdvanced.Image = My.Resources.Resources.Down
        Me.btnAdvanced.Location = New System.Drawing.Point(532, 1)
        Me.btnAdvanced.Name = "btnAdvanced"
        Me.btnAdvanced.Size = New System.Drawing.Size(23, 21)
        Me.btnAdvanced.StandardButtonSize = BrivaBex.StandardButtonSize.Custom
        Me.btnAdvanced.TabIndex = 3
        '
        'FENSALIXGridSearchPanel
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.btnAdvanced)
        Me.Controls.Add(Me.txtSearch)
        Me.Controls.Add(Me.GridSearch)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "FENSALIXGridSearchPanel"
        Me.Size = New System.Drawing.Size(557, 114)
        CType(Me.GridSearch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GridSearch As Janus.Windows.GridEX.GridEX
    Friend WithEvents txtSearch As BrivaBex.FENSALIXEditBox
    Friend WithEvents btnAdvanced As BrivaBex.FENSALIXButton

End Class
