<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<System.ComponentModel.ToolboxItem(True)> _
<System.ComponentModel.DesignTimeVisible(True)> _
Partial Class FENSALIXPercentWizardReportAvailableColumns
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
        Me.grpPick = New Janus.Windows.EditControls.UIGroupBox()
        Me.optPickExpression = New Janus.Windows.EditControls.UIRadioButton()
        Me.optPickColumn = New Janus.Windows.EditControls.UIRadioButton()
        Me.grpCount = New Janus.Windows.EditControls.UIGroupBox()
        Me.optCountNonNull = New Janus.Windows.EditControls.UIRadioButton()
        Me.optCountAllRows = New Janus.Windows.EditControls.UIRadioButton()
        Me.txtExpression = New EvlaVan.TorbeRel.BrivaBex.FENSALIXExpressionField()
        Me.cboAvailableColumns = New EvlaVan.TorbeRel.BrivaBex.FENSALIXAvailableColumnComboNew()
        CType(Me.grpPick, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPick.SuspendLayout()
        CType(Me.grpCount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCount.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpPick
        '
        Me.grpPick.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpPick.Controls.Add(Me.optPickExpression)
        Me.grpPick.Controls.Add(Me.optPickColumn)
        Me.grpPick.Location = New System.Drawing.Point(0, 0)
        Me.grpPick.Name = "grpPick"
        Me.grpPick.Size = New System.Drawing.Size(271, 45)
        Me.grpPick.TabIndex = 3
        Me.grpPick.Text = "Pick..."
        '
        'optPickExpression
        '
        Me.optPickExpression.BackColor = System.Drawing.Color.Transparent
        Me.optPickExpression.Location = New System.Drawing.Point(83, 16)
        Me.optPickExpression.Name = "optPickExpression"
        Me.optPickExpression.Size = New System.Drawing.Size(84, 23)
        Me.optPickExpression.TabIndex = 1
        Me.optPickExpression.Text = "Expression"
        Me.optPickExpression.ToolTipText = "Enter an expression over which to calculate the aggregate"
        '
        'optPickColumn
        '
        Me.optPickColumn.BackColor = System.Drawing.Color.Transparent
        Me.optPickColumn.Checked = True
        Me.optPickColumn.Location = New System.Drawing.Point(11, 16)
        Me.optPickColumn.Name = "optPickColumn"
        Me.optPickColumn.Size = New System.Drawing.Size(66, 23)
        Me.optPickColumn.TabIndex = 0
        Me.optPickColumn.TabStop = True
        Me.optPickColumn.Text = "Column"
        Me.optPickColumn.ToolTipText = "Pick a column from the data source"
        '
        'grpCount
        '
        Me.grpCount.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpCount.Controls.Add(Me.optCountNonNull)
        Me.grpCount.Controls.Add(Me.optCountAllRows)
        Me.grpCount.Location = New System.Drawing.Point(0, 0)
        Me.grpCount.Name = "grpCount"
        Me.grpCount.Size = New System.Drawing.Size(271, 45)
        Me.grpCount.TabIndex = 4
        Me.grpCount.Text = "Count..."
        '
        'optCountNonNull
        '
        Me.optCountNonNull.BackColor = System.Drawing.Color.Transparent
        Me.optCountNonNull.Location = New System.Drawing.Point(83, 16)
        Me.optCountNonNull.Name = "optCountNonNull"
        Me.optCountNonNull.Size = New System.Drawing.Size(182, 23)
        Me.optCountNonNull.TabIndex = 1
        Me.optCountNonNull.Text = "Where the column is not null"
        Me.optCountNonNull.ToolTipText = "Counts all rows where the specified column is not null"
        '
        'optCountAllRows
        '
        Me.optCountAllRows.BackColor = System.Drawing.Color.Transparent
        Me.optCountAllRows.Checked = True
        Me.optCountAllRows.Location = New System.Drawing.Point(11, 16)
        Me.optCountAllRows.Name = "optCountAllRows"
        Me.optCountAllRows.Size = New System.Drawing.Size(66, 23)
        Me.optCountAllRows.TabIndex = 0
        Me.optCountAllRows.TabStop = True
        Me.optCountAllRows.Text = "All Rows"
        Me.optCountAllRows.ToolTipText = "Counts all rows from the data source"
        '
        'txtExpression
        '
        Me.txtExpression.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtExpression.ExpressionDataType = Nothing
        Me.txtExpression.ExpressionType = EvlaVan.TorbeRel.VallaDor.ColumnType.Unspecified
        Me.txtExpression.Location = New System.Drawing.Point(0, 51)
        Me.txtExpression.Name = "txtExpression"
        Me.txtExpression.Size = New System.Drawing.Size(272, 20)
        Me.txtExpression.TabIndex = 14
        Me.txtExpression.Visible = False
        '
        'cboAvailableColumns
        '
        Me.cboAvailableColumns.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboAvailableColumns.Location = New System.Drawing.Point(0, 51)
        Me.cboAvailableColumns.Name = "cboAvailableColumns"
        Me.cboAvailableColumns.Size = New System.Drawing.Size(272, 20)
        Me.cboAvailableColumns.TabIndex = 13
        '
        'FENSALIXPercentWizardReportAvailableColumns
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpCount)
        Me.Controls.Add(Me.txtExpression)
        Me.Controls.Add(Me.cboAvailableColumns)
        Me.Controls.Add(Me.grpPick)
        Me.Name = "FENSALIXPercentWizardReportAvailableColumns"
        Me.Size = New System.Drawing.Size(272, 73)
        CType(Me.grpPick, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPick.ResumeLayout(False)
        CType(Me.grpCount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCount.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpPick As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents optPickExpression As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optPickColumn As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents cboAvailableColumns As FENSALIXAvailableColumnComboNew
    Friend WithEvents txtExpression As FENSALIXExpressionField
    Friend WithEvents grpCount As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents optCountNonNull As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optCountAllRows As Janus.Windows.EditControls.UIRadioButton

End Class
