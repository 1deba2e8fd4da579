<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXValidationRuleBuilderStep_AddFilter
     Inherits FENSALIXBaseWizardStep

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
        Me.txtFilter = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.btnBrowseData = New Janus.Windows.EditControls.UIButton()
        Me.optBadFilter = New System.Windows.Forms.RadioButton()
        Me.optGoodFilter = New System.Windows.Forms.RadioButton()
        Me.lblFilter = New System.Windows.Forms.Label()
        Me.grpFilter = New Janus.Windows.EditControls.UIGroupBox()
        Me.btnFilterBuilder = New Janus.Windows.EditControls.UIButton()
        Me.grpScreenContext = New BrivaBex.FENSALIXGroupBox()
        Me.FensalixContextStringPicker1 = New BrivaBex.FENSALIXContextStringPicker()
        Me.grpDataContext = New BrivaBex.FENSALIXGroupBox()
        Me.chkAppliestoModifiedData = New BrivaBex.FENSALIXCheckBox()
        Me.chkAppliestoNewData = New BrivaBex.FENSALIXCheckBox()
        Me.lblDataSource = New System.Windows.Forms.Label()
        Me.chkIsFixed = New BrivaBex.FENSALIXCheckBox()
        Me.cboDataSourceID = New BrivaBex.FENSALIXMultiColumnComboSearchable()
        Me.grpFilterOptions = New BrivaBex.FENSALIXGroupBox()
        Me.FensalixTooltip1 = New BrivaBex.FENSALIXTooltip()
        Me.optFilterSQLServer = New BrivaBex.FENSALIXRadioButton()
        Me.optFilterADONET = New BrivaBex.FENSALIXRadioButton()
        CType(Me.grpFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFilter.SuspendLayout()
        CType(Me.grpScreenContext, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpScreenContext.SuspendLayout()
        CType(Me.grpDataContext, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDataContext.SuspendLayout()
        CType(Me.grpFilterOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFilterOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtFilter
        '
        Me.txtFilter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtFilter.BackColor = System.Drawing.SystemColors.Control
        Me.txtFilter.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFilter.Location = New System.Drawing.Point(11, 86)
        Me.txtFilter.Margin = New System.Windows.Forms.Padding(10)
        Me.txtFilter.Multiline = True
        Me.txtFilter.Name = "txtFilter"
        Me.txtFilter.ReadOnly = True
        Me.txtFilter.Size = New System.Drawing.Size(668, 145)
        Me.txtFilter.TabIndex = 5
        '
        'btnBrowseData
        '
        Me.btnBrowseData.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowseData.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowseData.Location = New System.Drawing.Point(481, 20)
        Me.btnBrowseData.Name = "btnBrowseData"
        Me.btnBrowseData.Size = New System.Drawing.Size(96, 32)
        Me.btnBrowseData.TabIndex = 3
        Me.btnBrowseData.Text = "B&rowse..."
        Me.btnBrowseData.ToolTipText = "Browse data source data (and apply a filter)"
        '
        'optBadFilter
        '
        Me.optBadFilter.AutoSize = True
        Me.optBadFilter.Location = New System.Drawing.Point(11, 43)
        Me.optBadFilter.Name = "optBadFilter"
        Me.optBadFilter.Size = New System.Drawing.Size(205, 17)
        Me.optBadFilter.TabIndex = 1
        Me.optBadFilter.Text = "Define a Filter to find the Invalid data"
        Me.optBadFilter.UseVisualStyleBackColor = True
        '
        'optGoodFilter
        '
        Me.optGoodFilter.AutoSize = True
        Me.optGoodFilter.Checked = True
        Me.optGoodFilter.Location = New System.Drawing.Point(11, 20)
        Me.optGoodFilter.Name = "optGoodFilter"
        Me.optGoodFilter.Size = New System.Drawing.Size(195, 17)
        Me.optGoodFilter.TabIndex = 0
        Me.optGoodFilter.TabStop = True
        Me.optGoodFilter.Text = "Define a Filter to find the Valid data"
        Me.optGoodFilter.UseVisualStyleBackColor = True
        '
        'lblFilter
        '
        Me.lblFilter.AutoSize = True
        Me.lblFilter.Location = New System.Drawing.Point(10, 71)
        Me.lblFilter.Name = "lblFilter"
        Me.lblFilter.Size = New System.Drawing.Size(35, 13)
        Me.lblFilter.TabIndex = 4
        Me.lblFilter.Text = "Filter:"
        '
        'grpFilter
        '
        Me.grpFilter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grpFilter.Controls.Add(Me.txtFilter)
        Me.grpFilter.Controls.Add(Me.btnFilterBuilder)
        Me.grpFilter.Controls.Add(Me.lblFilter)
        Me.grpFilter.Controls.Add(Me.btnBrowseData)
        Me.grpFilter.Controls.Add(Me.optGoodFilter)
        Me.grpFilter.Controls.Add(Me.optBadFilter)
        Me.grpFilter.Location = New System.Drawing.Point(6, 30)
        Me.grpFilter.Name = "grpFilter"
        Me.grpFilter.Size = New System.Drawing.Size(692, 244)
        Me.grpFilter.TabIndex = 0
        Me.grpFilter.Text = "Validation Filter"
        '
        'btnFilterBuilder
        '
        Me.btnFilterBuilder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFilterBuilder.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFilterBuilder.Location = New System.Drawing.Point(583, 20)
        Me.btnFilterBuilder.Name = "btnFilterBuilder"
        Me.btnFilterBuilder.Size = New System.Drawing.Size(96, 32)
        Me.btnFilterBuilder.TabIndex = 2
        Me.btnFilterBuilder.Text = "E&dit..."
        Me.btnFilterBuilder.ToolTipText = "Use Filter editor screen to edit filter on the columns from the data source the " & _
    "report is based on."
        '
        'grpScreenContext
        '
        Me.grpScreenContext.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpScreenContext.BackColor = System.Drawing.Color.Transparent
        Me.grpScreenContext.BindableValue = Nothing
        Me.grpScreenContext.Controls.Add(Me.FensalixContextStringPicker1)
        Me.grpScreenContext.Location = New System.Drawing.Point(6, 336)
        Me.grpScreenContext.Name = "grpScreenContext"
        Me.grpScreenContext.Size = New System.Drawing.Size(692, 50)
        Me.grpScreenContext.TabIndex = 2
        Me.grpScreenContext.Text = "Context the rule applies to:"
        '
        'FensalixContextStringPicker1
        '
        Me.FensalixContextStringPicker1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FensalixContextStringPicker1.Location = New System.Drawing.Point(6, 16)
        Me.FensalixContextStringPicker1.m_strAvailableContexts = Nothing
        Me.FensalixContextStringPicker1.Name = "FensalixContextStringPicker1"
        Me.FensalixContextStringPicker1.Size = New System.Drawing.Size(680, 26)
        Me.FensalixContextStringPicker1.TabIndex = 0
        '
        'grpDataContext
        '
        Me.grpDataContext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grpDataContext.BackColor = System.Drawing.Color.Transparent
        Me.grpDataContext.BindableValue = Nothing
        Me.grpDataContext.Controls.Add(Me.chkAppliestoModifiedData)
        Me.grpDataContext.Controls.Add(Me.chkAppliestoNewData)
        Me.grpDataContext.Location = New System.Drawing.Point(6, 280)
        Me.grpDataContext.Name = "grpDataContext"
        Me.grpDataContext.Size = New System.Drawing.Size(230, 50)
        Me.grpDataContext.TabIndex = 1
        Me.grpDataContext.Text = "Type of Data the rule applies to:"
        '
        'chkAppliestoModifiedData
        '
        Me.chkAppliestoModifiedData.Location = New System.Drawing.Point(111, 17)
        Me.chkAppliestoModifiedData.Name = "chkAppliestoModifiedData"
        Me.chkAppliestoModifiedData.Size = New System.Drawing.Size(109, 23)
        Me.chkAppliestoModifiedData.TabIndex = 1
        Me.chkAppliestoModifiedData.Text = "Modified Data"
        '
        'chkAppliestoNewData
        '
        Me.chkAppliestoNewData.Location = New System.Drawing.Point(10, 17)
        Me.chkAppliestoNewData.Name = "chkAppliestoNewData"
        Me.chkAppliestoNewData.Size = New System.Drawing.Size(109, 23)
        Me.chkAppliestoNewData.TabIndex = 0
        Me.chkAppliestoNewData.Text = "New Data"
        '
        'lblDataSource
        '
        Me.lblDataSource.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataSource.Location = New System.Drawing.Point(9, 3)
        Me.lblDataSource.Name = "lblDataSource"
        Me.lblDataSource.Size = New System.Drawing.Size(82, 20)
        Me.lblDataSource.TabIndex = 3
        Me.lblDataSource.Text = "Data Source:"
        Me.lblDataSource.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkIsFixed
        '
        Me.chkIsFixed.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkIsFixed.Location = New System.Drawing.Point(6, 392)
        Me.chkIsFixed.Name = "chkIsFixed"
        Me.chkIsFixed.Size = New System.Drawing.Size(109, 23)
        Me.chkIsFixed.TabIndex = 8
        Me.chkIsFixed.Text = "Is Fixed"
        '
        'cboDataSourceID
        '
        Me.cboDataSourceID.AcceptsReturn = True
        Me.cboDataSourceID.AcceptsTab = True
        Me.cboDataSourceID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDataSourceID.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.Ellipsis
        Me.cboDataSourceID.Location = New System.Drawing.Point(112, 3)
        Me.cboDataSourceID.Name = "cboDataSourceID"
        Me.cboDataSourceID.Size = New System.Drawing.Size(573, 21)
        Me.cboDataSourceID.TabIndex = 9
        '
        'grpFilterOptions
        '
        Me.grpFilterOptions.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grpFilterOptions.BindableValue = Nothing
        Me.grpFilterOptions.Controls.Add(Me.FensalixTooltip1)
        Me.grpFilterOptions.Controls.Add(Me.optFilterSQLServer)
        Me.grpFilterOptions.Controls.Add(Me.optFilterADONET)
        Me.grpFilterOptions.Location = New System.Drawing.Point(242, 280)
        Me.grpFilterOptions.Name = "grpFilterOptions"
        Me.grpFilterOptions.Size = New System.Drawing.Size(228, 50)
        Me.grpFilterOptions.TabIndex = 6
        Me.grpFilterOptions.Text = "Type of Filtering to Use:"
        '
        'FensalixTooltip1
        '
        Me.FensalixTooltip1.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTooltip1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FensalixTooltip1.HelpTopicURL = "a720d007-bc61-4a3b-9dcb-d1674d7385fc.htm#TypeOfFilteringToUse"
        Me.FensalixTooltip1.Location = New System.Drawing.Point(192, 21)
        Me.FensalixTooltip1.MaximumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.MinimumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.Name = "FensalixTooltip1"
        Me.FensalixTooltip1.Size = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.TabIndex = 2
        Me.FensalixTooltip1.Tooltip = "You can use SQL Server advanced filtering to validate a record before it has been" & _
    " saved back to the database."
        '
        'optFilterSQLServer
        '
        Me.optFilterSQLServer.AutoSize = True
        Me.optFilterSQLServer.Location = New System.Drawing.Point(117, 20)
        Me.optFilterSQLServer.Name = "optFilterSQLServer"
        Me.optFilterSQLServer.Size = New System.Drawing.Size(71, 18)
        Me.optFilterSQLServer.TabIndex = 1
        Me.optFilterSQLServer.Text = "SQL Sever"
        '
        'optFilterADONET
        '
        Me.optFilterADONET.AutoSize = True
        Me.optFilterADONET.Checked = True
        Me.optFilterADONET.Location = New System.Drawing.Point(12, 20)
        Me.optFilterADONET.Name = "optFilterADONET"
        Me.optFilterADONET.Size = New System.Drawing.Size(66, 18)
        Me.optFilterADONET.TabIndex = 0
        Me.optFilterADONET.TabStop = True
        Me.optFilterADONET.Text = "ADO.NET"
        '
        'FENSALIXValidationRuleBuilderStep_AddFilter
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.grpFilterOptions)
        Me.Controls.Add(Me.cboDataSourceID)
        Me.Controls.Add(Me.chkIsFixed)
        Me.Controls.Add(Me.lblDataSource)
        Me.Controls.Add(Me.grpScreenContext)
        Me.Controls.Add(Me.grpDataContext)
        Me.Controls.Add(Me.grpFilter)
        Me.Name = "FENSALIXValidationRuleBuilderStep_AddFilter"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.Size = New System.Drawing.Size(704, 424)
        Me.StepDescription = "Define the Filter that decides which data violates this Validation Rule. Then cli" & _
    "ck Next to continue."
        Me.StepName = "Build Validation Rule Filter"
        CType(Me.grpFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFilter.ResumeLayout(False)
        Me.grpFilter.PerformLayout()
        CType(Me.grpScreenContext, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpScreenContext.ResumeLayout(False)
        CType(Me.grpDataContext, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDataContext.ResumeLayout(False)
        CType(Me.grpFilterOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFilterOptions.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents optBadFilter As System.Windows.Forms.RadioButton
    Friend WithEvents optGoodFilter As System.Windows.Forms.RadioButton
    Friend WithEvents lblFilter As System.Windows.Forms.Label
    Friend WithEvents btnBrowseData As Janus.Windows.EditControls.UIButton
    Friend WithEvents txtFilter As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents grpFilter As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents btnFilterBuilder As Janus.Windows.EditControls.UIButton
    Friend WithEvents grpScreenContext As BrivaBex.FENSALIXGroupBox
    Friend WithEvents grpDataContext As BrivaBex.FENSALIXGroupBox
    Friend WithEvents chkAppliestoModifiedData As BrivaBex.FENSALIXCheckBox
    Friend WithEvents chkAppliestoNewData As BrivaBex.FENSALIXCheckBox
    Friend WithEvents FensalixContextStringPicker1 As BrivaBex.FENSALIXContextStringPicker
    Friend WithEvents lblDataSource As System.Windows.Forms.Label
    Friend WithEvents chkIsFixed As BrivaBex.FENSALIXCheckBox
    Friend WithEvents cboDataSourceID As BrivaBex.FENSALIXMultiColumnComboSearchable
    Friend WithEvents grpFilterOptions As BrivaBex.FENSALIXGroupBox
    Friend WithEvents optFilterSQLServer As BrivaBex.FENSALIXRadioButton
    Friend WithEvents optFilterADONET As BrivaBex.FENSALIXRadioButton
    Friend WithEvents FensalixTooltip1 As BrivaBex.FENSALIXTooltip
End Class
