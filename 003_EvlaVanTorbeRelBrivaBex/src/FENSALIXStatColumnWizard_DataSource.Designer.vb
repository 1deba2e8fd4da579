Imports EvlaVan.TorbeRel.VallaDor

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXStatColumnWizard_DataSource
    Inherits BrivaBex.FENSALIXBaseWizardStep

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
        Me.components = New System.ComponentModel.Container()
        Dim cboDataSourcePicker_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXStatColumnWizard_DataSource))
        Dim cboDataSourcePicker_Properites As ControlExtensionProperites = New ControlExtensionProperites()
        Dim GridAvailableColumns_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim FensalixEditBox1_Properites As ControlExtensionProperites = New ControlExtensionProperites()
        Dim cboColumnAggregationType_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.cboDataSourcePicker = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnCombo()
        Me.GridAvailableColumns = New Janus.Windows.GridEX.GridEX()
        Me.txtSearch = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblAggregateFunction = New System.Windows.Forms.Label()
        Me.cboColumnAggregationType = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnCombo()
        Me.pnlColumnPicker = New System.Windows.Forms.Panel()
        Me.lblSelectedColumnDescription = New System.Windows.Forms.Label()
        Me.lblSummary = New System.Windows.Forms.Label()
        Me.lblDataSourceHint = New System.Windows.Forms.Label()
        CType(Me.cboDataSourcePicker, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridAvailableColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboColumnAggregationType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlColumnPicker.SuspendLayout()
        Me.SuspendLayout()
        '
        'cboDataSourcePicker
        '
        Me.cboDataSourcePicker.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDataSourcePicker.ComboStyle = Janus.Windows.GridEX.ComboStyle.DropDownList
        Me.cboDataSourcePicker.ControlStyle.HoverBaseColor = System.Drawing.SystemColors.GradientInactiveCaption
        cboDataSourcePicker_DesignTimeLayout.LayoutString = resources.GetString("cboDataSourcePicker_DesignTimeLayout.LayoutString")
        Me.cboDataSourcePicker.DesignTimeLayout = cboDataSourcePicker_DesignTimeLayout
        Me.cboDataSourcePicker.Location = New System.Drawing.Point(13, 25)
        Me.cboDataSourcePicker.Name = "cboDataSourcePicker"
        Me.cboDataSourcePicker.SelectedIndex = -1
        Me.cboDataSourcePicker.SelectedItem = Nothing
        Me.cboDataSourcePicker.Size = New System.Drawing.Size(362, 21)
        Me.cboDataSourcePicker.TabIndex = 1
        Me.cboDataSourcePicker.Tag = cboDataSourcePicker_Properites
        '
        'GridAvailableColumns
        '
        Me.GridAvailableColumns.AllowCardSizing = False
        Me.GridAvailableColumns.AllowColumnDrag = False
        Me.GridAvailableColumns.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridAvailableColumns.ColumnAutoResize = True
        GridAvailableColumns_DesignTimeLayout.LayoutString = resources.GetString("GridAvailableColumns_DesignTimeLayout.LayoutString")
        Me.GridAvailableColumns.DesignTimeLayout = GridAvailableColumns_DesignTimeLayout
        Me.GridAvailableColumns.FocusCellDisplayMode = Janus.Windows.GridEX.FocusCellDisplayMode.UseSelectedFormatStyle
        Me.GridAvailableColumns.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.GridAvailableColumns.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.GridAvailableColumns.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridAvailableColumns.GroupByBoxVisible = False
        Me.GridAvailableColumns.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridAvailableColumns.Location = New System.Drawing.Point(1, 26)
        Me.GridAvailableColumns.Name = "GridAvailableColumns"
        Me.GridAvailableColumns.SelectedInactiveFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.GridAvailableColumns.SelectedInactiveFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.GridAvailableColumns.Size = New System.Drawing.Size(361, 210)
        Me.GridAvailableColumns.TabIndex = 3
        '
        'txtSearch
        '
        Me.txtSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSearch.ButtonFont = New System.Drawing.Font("Symbol", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.txtSearch.ButtonText = ChrW(&HF0B4)
        Me.txtSearch.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Cursor
        Me.txtSearch.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSearch.Location = New System.Drawing.Point(111, 1)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(250, 21)
        Me.txtSearch.TabIndex = 4
        Me.txtSearch.Tag = FensalixEditBox1_Properites
        Me.txtSearch.WatermarkText = "Column Search"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Data Source:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(-2, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(108, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Data Source Column:"
        '
        'lblAggregateFunction
        '
        Me.lblAggregateFunction.BackColor = System.Drawing.Color.Transparent
        Me.lblAggregateFunction.Location = New System.Drawing.Point(10, 75)
        Me.lblAggregateFunction.Name = "lblAggregateFunction"
        Me.lblAggregateFunction.Size = New System.Drawing.Size(107, 21)
        Me.lblAggregateFunction.TabIndex = 8
        Me.lblAggregateFunction.Text = "Aggregate Function:"
        Me.lblAggregateFunction.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboColumnAggregationType
        '
        Me.cboColumnAggregationType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboColumnAggregationType.ComboStyle = Janus.Windows.GridEX.ComboStyle.DropDownList
        cboColumnAggregationType_DesignTimeLayout.LayoutString = resources.GetString("cboColumnAggregationType_DesignTimeLayout.LayoutString")
        Me.cboColumnAggregationType.DesignTimeLayout = cboColumnAggregationType_DesignTimeLayout
        Me.cboColumnAggregationType.DisplayMember = "Description"
        Me.cboColumnAggregationType.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboColumnAggregationType.Location = New System.Drawing.Point(13, 97)
        Me.cboColumnAggregationType.Name = "cboColumnAggregationType"
        Me.cboColumnAggregationType.SelectedIndex = -1
        Me.cboColumnAggregationType.SelectedItem = Nothing
        Me.cboColumnAggregationType.Size = New System.Drawing.Size(362, 21)
        Me.cboColumnAggregationType.TabIndex = 9
        Me.cboColumnAggregationType.ValueMember = "ColumnAggregationTypeID"
        '
        'pnlColumnPicker
        '
        Me.pnlColumnPicker.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlColumnPicker.Controls.Add(Me.lblSelectedColumnDescription)
        Me.pnlColumnPicker.Controls.Add(Me.Label2)
        Me.pnlColumnPicker.Controls.Add(Me.GridAvailableColumns)
        Me.pnlColumnPicker.Controls.Add(Me.txtSearch)
        Me.pnlColumnPicker.Location = New System.Drawing.Point(13, 126)
        Me.pnlColumnPicker.Name = "pnlColumnPicker"
        Me.pnlColumnPicker.Size = New System.Drawing.Size(675, 234)
        Me.pnlColumnPicker.TabIndex = 10
        '
        'lblSelectedColumnDescription
        '
        Me.lblSelectedColumnDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSelectedColumnDescription.Location = New System.Drawing.Point(368, 48)
        Me.lblSelectedColumnDescription.Name = "lblSelectedColumnDescription"
        Me.lblSelectedColumnDescription.Size = New System.Drawing.Size(304, 186)
        Me.lblSelectedColumnDescription.TabIndex = 13
        Me.lblSelectedColumnDescription.Text = "<lblSelectedColumnDescription>"
        '
        'lblSummary
        '
        Me.lblSummary.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblSummary.Location = New System.Drawing.Point(0, 363)
        Me.lblSummary.Name = "lblSummary"
        Me.lblSummary.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.lblSummary.Size = New System.Drawing.Size(704, 65)
        Me.lblSummary.TabIndex = 11
        Me.lblSummary.Text = "<Summary>"
        '
        'lblDataSourceHint
        '
        Me.lblDataSourceHint.AutoSize = True
        Me.lblDataSourceHint.Location = New System.Drawing.Point(11, 49)
        Me.lblDataSourceHint.Name = "lblDataSourceHint"
        Me.lblDataSourceHint.Size = New System.Drawing.Size(42, 13)
        Me.lblDataSourceHint.TabIndex = 12
        Me.lblDataSourceHint.Text = "<Hint>"
        '
        'FENSALIXStatColumnWizard_DataSource
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.lblDataSourceHint)
        Me.Controls.Add(Me.lblSummary)
        Me.Controls.Add(Me.pnlColumnPicker)
        Me.Controls.Add(Me.lblAggregateFunction)
        Me.Controls.Add(Me.cboColumnAggregationType)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboDataSourcePicker)
        Me.Name = "FENSALIXStatColumnWizard_DataSource"
        Me.StepDescription = "Choose a Data Source and an Aggregate Function used to summarise the Data. Also, i" & _
            "f not using ""Count"", choose the column that the Aggregate Function will be used " & _
            "against."
        Me.StepName = "Pick Data Source/Column"
        CType(Me.cboDataSourcePicker, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridAvailableColumns, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboColumnAggregationType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlColumnPicker.ResumeLayout(False)
        Me.pnlColumnPicker.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboDataSourcePicker As FENSALIXMultiColumnCombo
    Friend WithEvents GridAvailableColumns As Janus.Windows.GridEX.GridEX
    Friend WithEvents txtSearch As FENSALIXEditBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents lblAggregateFunction As Label
    Friend WithEvents cboColumnAggregationType As FENSALIXMultiColumnCombo
    Friend WithEvents pnlColumnPicker As Panel
    Friend WithEvents lblSummary As Label
    Friend WithEvents lblDataSourceHint As Label
    Friend WithEvents lblSelectedColumnDescription As Label
End Class
