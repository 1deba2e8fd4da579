<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXDataSourceFilter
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
        Me.grpDataSource = New Janus.Windows.EditControls.UIGroupBox()
        Me.btnBrowseDataSource = New Janus.Windows.EditControls.UIButton()
        Me.btnDataSourceViewBuilder = New Janus.Windows.EditControls.UIButton()
        Me.lblDataSourceFilter = New System.Windows.Forms.Label()
        Me.txtDataSourceFilter = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.grpDataSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDataSource.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpDataSource
        '
        Me.grpDataSource.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.grpDataSource.Controls.Add(Me.btnBrowseDataSource)
        Me.grpDataSource.Controls.Add(Me.btnDataSourceViewBuilder)
        Me.grpDataSource.Controls.Add(Me.lblDataSourceFilter)
        Me.grpDataSource.Controls.Add(Me.txtDataSourceFilter)
        Me.grpDataSource.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpDataSource.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpDataSource.Location = New System.Drawing.Point(0, 0)
        Me.grpDataSource.Name = "grpDataSource"
        Me.grpDataSource.Size = New System.Drawing.Size(659, 110)
        Me.grpDataSource.TabIndex = 1
        Me.grpDataSource.Text = "Data Source Filter"
        '
        'btnBrowseDataSource
        '
        Me.btnBrowseDataSource.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowseDataSource.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowseDataSource.Location = New System.Drawing.Point(453, 8)
        Me.btnBrowseDataSource.Name = "btnBrowseDataSource"
        Me.btnBrowseDataSource.Size = New System.Drawing.Size(96, 32)
        Me.btnBrowseDataSource.TabIndex = 1
        Me.btnBrowseDataSource.Text = "Bro&wse..."
        Me.btnBrowseDataSource.ToolTipText = "Browse the data source data (and apply a filter) on the data source the report i" &
    "s based on."
        '
        'btnDataSourceViewBuilder
        '
        Me.btnDataSourceViewBuilder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDataSourceViewBuilder.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDataSourceViewBuilder.Location = New System.Drawing.Point(555, 8)
        Me.btnDataSourceViewBuilder.Name = "btnDataSourceViewBuilder"
        Me.btnDataSourceViewBuilder.Size = New System.Drawing.Size(96, 32)
        Me.btnDataSourceViewBuilder.TabIndex = 2
        Me.btnDataSourceViewBuilder.Text = "&Edit..."
        Me.btnDataSourceViewBuilder.ToolTipText = "Edit View Settings (Filter) for the data source the report is based on."
        '
        'lblDataSourceFilter
        '
        Me.lblDataSourceFilter.AutoSize = True
        Me.lblDataSourceFilter.BackColor = System.Drawing.Color.Transparent
        Me.lblDataSourceFilter.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataSourceFilter.Location = New System.Drawing.Point(9, 27)
        Me.lblDataSourceFilter.Name = "lblDataSourceFilter"
        Me.lblDataSourceFilter.Size = New System.Drawing.Size(87, 13)
        Me.lblDataSourceFilter.TabIndex = 3
        Me.lblDataSourceFilter.Text = "Filter Description"
        '
        'txtDataSourceFilter
        '
        Me.txtDataSourceFilter.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDataSourceFilter.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txtDataSourceFilter.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataSourceFilter.Location = New System.Drawing.Point(10, 42)
        Me.txtDataSourceFilter.Multiline = True
        Me.txtDataSourceFilter.Name = "txtDataSourceFilter"
        Me.txtDataSourceFilter.ReadOnly = True
        Me.txtDataSourceFilter.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDataSourceFilter.Size = New System.Drawing.Size(639, 61)
        Me.txtDataSourceFilter.TabIndex = 4
        '
        'FENSALIXDataSourceFilter
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.grpDataSource)
        Me.Name = "FENSALIXDataSourceFilter"
        Me.Size = New System.Drawing.Size(659, 110)
        CType(Me.grpDataSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDataSource.ResumeLayout(False)
        Me.grpDataSource.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpDataSource As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents btnBrowseDataSource As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnDataSourceViewBuilder As Janus.Windows.EditControls.UIButton
    Friend WithEvents lblDataSourceFilter As System.Windows.Forms.Label
    Friend WithEvents txtDataSourceFilter As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
