<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXPercentExpressionWizard_PickColumnsStep
    Inherits EvlaVan.TorbeRel.BrivaBex.FENSALIXBaseWizardStep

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
        Dim cboColumnAggregationTypeNumerator_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXPercentExpressionWizard_PickColumnsStep))
        Dim ControlExtensionProperites1 As ControlExtensionProperites = New ControlExtensionProperites()
        Dim cboColumnAggregationTypeDenominator_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim ControlExtensionProperites2 As ControlExtensionProperites = New ControlExtensionProperites()
        Me.lblNumeratorAggregateFunction = New System.Windows.Forms.Label()
        Me.cboColumnAggregationTypeNumerator = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnCombo()
        Me.grpNumerator = New System.Windows.Forms.GroupBox()
        Me.lblNumeratorCaption_X = New System.Windows.Forms.Label()
        Me.lblNumeratorCaption_Main = New System.Windows.Forms.Label()
        Me.FensalixTooltipNumerator = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip()
        Me.FensalixPercentWizardReportAvailableColumnsNumerator = New EvlaVan.TorbeRel.BrivaBex.FENSALIXPercentWizardReportAvailableColumns()
        Me.grpDenominator = New System.Windows.Forms.GroupBox()
        Me.lblDenominatorCaption_Y = New System.Windows.Forms.Label()
        Me.lblDenominatorCaption_Main = New System.Windows.Forms.Label()
        Me.FensalixTooltipDenominator = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip()
        Me.FensalixPercentWizardReportAvailableColumnsDenominator = New EvlaVan.TorbeRel.BrivaBex.FENSALIXPercentWizardReportAvailableColumns()
        Me.lblDenominatorAggregateFunction = New System.Windows.Forms.Label()
        Me.cboColumnAggregationTypeDenominator = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnCombo()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        CType(Me.cboColumnAggregationTypeNumerator, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpNumerator.SuspendLayout()
        Me.grpDenominator.SuspendLayout()
        CType(Me.cboColumnAggregationTypeDenominator, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblNumeratorAggregateFunction
        '
        Me.lblNumeratorAggregateFunction.BackColor = System.Drawing.Color.Transparent
        Me.lblNumeratorAggregateFunction.Location = New System.Drawing.Point(6, 52)
        Me.lblNumeratorAggregateFunction.Name = "lblNumeratorAggregateFunction"
        Me.lblNumeratorAggregateFunction.Size = New System.Drawing.Size(107, 21)
        Me.lblNumeratorAggregateFunction.TabIndex = 10
        Me.lblNumeratorAggregateFunction.Text = "Aggregate Function:"
        Me.lblNumeratorAggregateFunction.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboColumnAggregationTypeNumerator
        '
        Me.cboColumnAggregationTypeNumerator.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboColumnAggregationTypeNumerator.ComboStyle = Janus.Windows.GridEX.ComboStyle.DropDownList
        cboColumnAggregationTypeNumerator_DesignTimeLayout.LayoutString = resources.GetString("cboColumnAggregationTypeNumerator_DesignTimeLayout.LayoutString")
        Me.cboColumnAggregationTypeNumerator.DesignTimeLayout = cboColumnAggregationTypeNumerator_DesignTimeLayout
        Me.cboColumnAggregationTypeNumerator.DisplayMember = "Description"
        Me.cboColumnAggregationTypeNumerator.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboColumnAggregationTypeNumerator.Location = New System.Drawing.Point(10, 74)
        Me.cboColumnAggregationTypeNumerator.Name = "cboColumnAggregationTypeNumerator"
        Me.cboColumnAggregationTypeNumerator.SelectedIndex = -1
        Me.cboColumnAggregationTypeNumerator.SelectedItem = Nothing
        Me.cboColumnAggregationTypeNumerator.Size = New System.Drawing.Size(479, 21)
        Me.cboColumnAggregationTypeNumerator.TabIndex = 11
        Me.cboColumnAggregationTypeNumerator.Tag = ControlExtensionProperites1
        Me.cboColumnAggregationTypeNumerator.ValueMember = "ColumnAggregationTypeID"
        '
        'grpNumerator
        '
        Me.grpNumerator.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpNumerator.Controls.Add(Me.lblNumeratorCaption_X)
        Me.grpNumerator.Controls.Add(Me.lblNumeratorCaption_Main)
        Me.grpNumerator.Controls.Add(Me.FensalixTooltipNumerator)
        Me.grpNumerator.Controls.Add(Me.FensalixPercentWizardReportAvailableColumnsNumerator)
        Me.grpNumerator.Controls.Add(Me.lblNumeratorAggregateFunction)
        Me.grpNumerator.Controls.Add(Me.cboColumnAggregationTypeNumerator)
        Me.grpNumerator.Location = New System.Drawing.Point(8, 4)
        Me.grpNumerator.Name = "grpNumerator"
        Me.grpNumerator.Size = New System.Drawing.Size(495, 186)
        Me.grpNumerator.TabIndex = 13
        Me.grpNumerator.TabStop = False
        Me.grpNumerator.Text = "Numerator"
        '
        'lblNumeratorCaption_X
        '
        Me.lblNumeratorCaption_X.AutoSize = True
        Me.lblNumeratorCaption_X.Font = New System.Drawing.Font("Tahoma", 16.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeratorCaption_X.ForeColor = System.Drawing.Color.Red
        Me.lblNumeratorCaption_X.Location = New System.Drawing.Point(20, 18)
        Me.lblNumeratorCaption_X.Name = "lblNumeratorCaption_X"
        Me.lblNumeratorCaption_X.Size = New System.Drawing.Size(27, 27)
        Me.lblNumeratorCaption_X.TabIndex = 19
        Me.lblNumeratorCaption_X.Text = "X"
        '
        'lblNumeratorCaption_Main
        '
        Me.lblNumeratorCaption_Main.AutoSize = True
        Me.lblNumeratorCaption_Main.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeratorCaption_Main.Location = New System.Drawing.Point(6, 22)
        Me.lblNumeratorCaption_Main.Name = "lblNumeratorCaption_Main"
        Me.lblNumeratorCaption_Main.Size = New System.Drawing.Size(133, 19)
        Me.lblNumeratorCaption_Main.TabIndex = 18
        Me.lblNumeratorCaption_Main.Text = "(      / Y ) * 100"
        '
        'FensalixTooltipNumerator
        '
        Me.FensalixTooltipNumerator.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTooltipNumerator.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FensalixTooltipNumerator.HelpTopicURL = "cdf29850-f90f-4e31-96be-7fb44bcada29.htm"
        Me.FensalixTooltipNumerator.Location = New System.Drawing.Point(62, 0)
        Me.FensalixTooltipNumerator.MaximumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipNumerator.MinimumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipNumerator.Name = "FensalixTooltipNumerator"
        Me.FensalixTooltipNumerator.Size = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipNumerator.TabIndex = 17
        Me.FensalixTooltipNumerator.Tooltip = "Pick the value that is effectively the total you want to calculate the percentag" & _
    "e on. E.g. if you are calculating (X / Y) * 100, this should be set to the value" & _
    " for X"
        '
        'FensalixPercentWizardReportAvailableColumnsNumerator
        '
        Me.FensalixPercentWizardReportAvailableColumnsNumerator.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FensalixPercentWizardReportAvailableColumnsNumerator.IsCount = False
        Me.FensalixPercentWizardReportAvailableColumnsNumerator.Location = New System.Drawing.Point(10, 101)
        Me.FensalixPercentWizardReportAvailableColumnsNumerator.Name = "FensalixPercentWizardReportAvailableColumnsNumerator"
        Me.FensalixPercentWizardReportAvailableColumnsNumerator.Size = New System.Drawing.Size(479, 73)
        Me.FensalixPercentWizardReportAvailableColumnsNumerator.TabIndex = 16
        '
        'grpDenominator
        '
        Me.grpDenominator.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpDenominator.Controls.Add(Me.lblDenominatorCaption_Y)
        Me.grpDenominator.Controls.Add(Me.lblDenominatorCaption_Main)
        Me.grpDenominator.Controls.Add(Me.FensalixTooltipDenominator)
        Me.grpDenominator.Controls.Add(Me.FensalixPercentWizardReportAvailableColumnsDenominator)
        Me.grpDenominator.Controls.Add(Me.lblDenominatorAggregateFunction)
        Me.grpDenominator.Controls.Add(Me.cboColumnAggregationTypeDenominator)
        Me.grpDenominator.Location = New System.Drawing.Point(8, 196)
        Me.grpDenominator.Name = "grpDenominator"
        Me.grpDenominator.Size = New System.Drawing.Size(495, 186)
        Me.grpDenominator.TabIndex = 14
        Me.grpDenominator.TabStop = False
        Me.grpDenominator.Text = "Denominator"
        '
        'lblDenominatorCaption_Y
        '
        Me.lblDenominatorCaption_Y.AutoSize = True
        Me.lblDenominatorCaption_Y.Font = New System.Drawing.Font("Tahoma", 16.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDenominatorCaption_Y.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblDenominatorCaption_Y.Location = New System.Drawing.Point(48, 17)
        Me.lblDenominatorCaption_Y.Name = "lblDenominatorCaption_Y"
        Me.lblDenominatorCaption_Y.Size = New System.Drawing.Size(27, 27)
        Me.lblDenominatorCaption_Y.TabIndex = 21
        Me.lblDenominatorCaption_Y.Text = "Y"
        '
        'lblDenominatorCaption_Main
        '
        Me.lblDenominatorCaption_Main.AutoSize = True
        Me.lblDenominatorCaption_Main.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDenominatorCaption_Main.Location = New System.Drawing.Point(6, 21)
        Me.lblDenominatorCaption_Main.Name = "lblDenominatorCaption_Main"
        Me.lblDenominatorCaption_Main.Size = New System.Drawing.Size(133, 19)
        Me.lblDenominatorCaption_Main.TabIndex = 20
        Me.lblDenominatorCaption_Main.Text = "( X /      ) * 100"
        '
        'FensalixTooltipDenominator
        '
        Me.FensalixTooltipDenominator.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTooltipDenominator.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FensalixTooltipDenominator.HelpTopicURL = "cdf29850-f90f-4e31-96be-7fb44bcada29.htm"
        Me.FensalixTooltipDenominator.Location = New System.Drawing.Point(72, 0)
        Me.FensalixTooltipDenominator.MaximumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipDenominator.MinimumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipDenominator.Name = "FensalixTooltipDenominator"
        Me.FensalixTooltipDenominator.Size = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipDenominator.TabIndex = 18
        Me.FensalixTooltipDenominator.Tooltip = "Pick the value that is effectively the max total you want to calculate the perce" & _
    "ntage on. E.g. if you are calculating (X / Y) * 100, this should be set to the v" & _
    "alue for Y"
        '
        'FensalixPercentWizardReportAvailableColumnsDenominator
        '
        Me.FensalixPercentWizardReportAvailableColumnsDenominator.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FensalixPercentWizardReportAvailableColumnsDenominator.IsCount = False
        Me.FensalixPercentWizardReportAvailableColumnsDenominator.Location = New System.Drawing.Point(10, 101)
        Me.FensalixPercentWizardReportAvailableColumnsDenominator.Name = "FensalixPercentWizardReportAvailableColumnsDenominator"
        Me.FensalixPercentWizardReportAvailableColumnsDenominator.Size = New System.Drawing.Size(479, 73)
        Me.FensalixPercentWizardReportAvailableColumnsDenominator.TabIndex = 17
        '
        'lblDenominatorAggregateFunction
        '
        Me.lblDenominatorAggregateFunction.BackColor = System.Drawing.Color.Transparent
        Me.lblDenominatorAggregateFunction.Location = New System.Drawing.Point(6, 52)
        Me.lblDenominatorAggregateFunction.Name = "lblDenominatorAggregateFunction"
        Me.lblDenominatorAggregateFunction.Size = New System.Drawing.Size(107, 21)
        Me.lblDenominatorAggregateFunction.TabIndex = 10
        Me.lblDenominatorAggregateFunction.Text = "Aggregate Function:"
        Me.lblDenominatorAggregateFunction.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboColumnAggregationTypeDenominator
        '
        Me.cboColumnAggregationTypeDenominator.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboColumnAggregationTypeDenominator.ComboStyle = Janus.Windows.GridEX.ComboStyle.DropDownList
        cboColumnAggregationTypeDenominator_DesignTimeLayout.LayoutString = resources.GetString("cboColumnAggregationTypeDenominator_DesignTimeLayout.LayoutString")
        Me.cboColumnAggregationTypeDenominator.DesignTimeLayout = cboColumnAggregationTypeDenominator_DesignTimeLayout
        Me.cboColumnAggregationTypeDenominator.DisplayMember = "Description"
        Me.cboColumnAggregationTypeDenominator.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboColumnAggregationTypeDenominator.Location = New System.Drawing.Point(10, 74)
        Me.cboColumnAggregationTypeDenominator.Name = "cboColumnAggregationTypeDenominator"
        Me.cboColumnAggregationTypeDenominator.SelectedIndex = -1
        Me.cboColumnAggregationTypeDenominator.SelectedItem = Nothing
        Me.cboColumnAggregationTypeDenominator.Size = New System.Drawing.Size(479, 21)
        Me.cboColumnAggregationTypeDenominator.TabIndex = 11
        Me.cboColumnAggregationTypeDenominator.Tag = ControlExtensionProperites2
        Me.cboColumnAggregationTypeDenominator.ValueMember = "ColumnAggregationTypeID"
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(509, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(192, 82)
        Me.PictureBox1.TabIndex = 15
        Me.PictureBox1.TabStop = False
        '
        'FENSALIXPercentExpressionWizard_PickColumnsStep
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.grpDenominator)
        Me.Controls.Add(Me.grpNumerator)
        Me.Name = "FENSALIXPercentExpressionWizard_PickColumnsStep"
        Me.StepDescription = "Please select the columns to use to calculate the percentage"
        Me.StepName = "Pick Columns"
        CType(Me.cboColumnAggregationTypeNumerator, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpNumerator.ResumeLayout(False)
        Me.grpNumerator.PerformLayout()
        Me.grpDenominator.ResumeLayout(False)
        Me.grpDenominator.PerformLayout()
        CType(Me.cboColumnAggregationTypeDenominator, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblNumeratorAggregateFunction As System.Windows.Forms.Label
    Friend WithEvents cboColumnAggregationTypeNumerator As EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnCombo
    Friend WithEvents grpNumerator As System.Windows.Forms.GroupBox
    Friend WithEvents grpDenominator As System.Windows.Forms.GroupBox
    Friend WithEvents lblDenominatorAggregateFunction As System.Windows.Forms.Label
    Friend WithEvents cboColumnAggregationTypeDenominator As EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnCombo
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents FensalixPercentWizardReportAvailableColumnsNumerator As EvlaVan.TorbeRel.BrivaBex.FENSALIXPercentWizardReportAvailableColumns
    Friend WithEvents FensalixPercentWizardReportAvailableColumnsDenominator As EvlaVan.TorbeRel.BrivaBex.FENSALIXPercentWizardReportAvailableColumns
    Friend WithEvents FensalixTooltipNumerator As EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip
    Friend WithEvents FensalixTooltipDenominator As EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip
    Friend WithEvents lblNumeratorCaption_X As System.Windows.Forms.Label
    Friend WithEvents lblNumeratorCaption_Main As System.Windows.Forms.Label
    Friend WithEvents lblDenominatorCaption_Y As System.Windows.Forms.Label
    Friend WithEvents lblDenominatorCaption_Main As System.Windows.Forms.Label
End Class
