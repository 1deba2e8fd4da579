<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXReportColumnExpressionText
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
        Me.btnUseDefaultReportColumnExpressionText = New System.Windows.Forms.Button()
        Me.txtReportColumnExpressionText = New FENSALIXExpressionField()
        Me.SuspendLayout()
        '
        'btnUseDefaultReportColumnExpressionText
        '
        Me.btnUseDefaultReportColumnExpressionText.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUseDefaultReportColumnExpressionText.Location = New System.Drawing.Point(306, 0)
        Me.btnUseDefaultReportColumnExpressionText.Name = "btnUseDefaultReportColumnExpressionText"
        Me.btnUseDefaultReportColumnExpressionText.Size = New System.Drawing.Size(75, 23)
        Me.btnUseDefaultReportColumnExpressionText.TabIndex = 5
        Me.btnUseDefaultReportColumnExpressionText.Text = "Use Default"
        Me.btnUseDefaultReportColumnExpressionText.UseVisualStyleBackColor = True
        '
        'txtReportColumnExpressionText
        '
        Me.txtReportColumnExpressionText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtReportColumnExpressionText.ExpressionDataType = Nothing
        Me.txtReportColumnExpressionText.ExpressionType = EvlaVan.TorbeRel.VallaDor.ColumnType.Unspecified
        Me.txtReportColumnExpressionText.Location = New System.Drawing.Point(0, 1)
        Me.txtReportColumnExpressionText.Name = "txtReportColumnExpressionText"
        Me.txtReportColumnExpressionText.Size = New System.Drawing.Size(300, 20)
        Me.txtReportColumnExpressionText.TabIndex = 4
        '
        'FENSALIXReportColumnExpressionText
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnUseDefaultReportColumnExpressionText)
        Me.Controls.Add(Me.txtReportColumnExpressionText)
        Me.Name = "FENSALIXReportColumnExpressionText"
        Me.Size = New System.Drawing.Size(384, 23)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnUseDefaultReportColumnExpressionText As System.Windows.Forms.Button
    Friend WithEvents txtReportColumnExpressionText As FENSALIXExpressionField

End Class
