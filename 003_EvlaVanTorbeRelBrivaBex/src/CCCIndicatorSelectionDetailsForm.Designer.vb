<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCIndicatorSelectionDetailsForm
    Inherits CCCbaseDetailsForm(Of EvlaVan.TorbeRel.VallaDor.FENSALIX_Report_Column_IndicatorIconRow, EvlaVan.TorbeRel.VallaDor.CCCReportDataSet)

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
        Me.CCC_Report_Column_IndicatorIconDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.fldMinValue = New CCCField()
        Me.fldMaxValue = New CCCField()
        Me.fldReportIndicatorID = New CCCField()
        Me.fldColour = New CCCField()
        Me.CccIndicatorIconPreview1 = New CCCIndicatorIconPreview()
        CType(Me.CCC_Report_Column_IndicatorIconDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 121)
        Me.DetailsToolbar.Size = New System.Drawing.Size(597, 38)
        Me.DetailsToolbar.TabIndex = 5
        '
        'CCC_Report_Column_IndicatorIconDataTableBindingSource
        '
        Me.CCC_Report_Column_IndicatorIconDataTableBindingSource.DataSource = GetType(EvlaVan.TorbeRel.VallaDor.CCC_Report_Column_IndicatorIconDataTable)
        '
        'fldMinValue
        '
        Me.fldMinValue.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldMinValue.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_Report_Column_IndicatorIconDataTableBindingSource, "MinValue", True))
        Me.fldMinValue.Location = New System.Drawing.Point(6, 65)
        Me.fldMinValue.Name = "fldMinValue"
        Me.fldMinValue.Size = New System.Drawing.Size(361, 23)
        Me.fldMinValue.TabIndex = 2
        '
        'fldMaxValue
        '
        Me.fldMaxValue.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldMaxValue.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_Report_Column_IndicatorIconDataTableBindingSource, "MaxValue", True))
        Me.fldMaxValue.Location = New System.Drawing.Point(6, 94)
        Me.fldMaxValue.Name = "fldMaxValue"
        Me.fldMaxValue.Size = New System.Drawing.Size(361, 23)
        Me.fldMaxValue.TabIndex = 3
        '
        'fldReportIndicatorID
        '
        Me.fldReportIndicatorID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldReportIndicatorID.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_Report_Column_IndicatorIconDataTableBindingSource, "ReportIndicatorIconID", True))
        Me.fldReportIndicatorID.Location = New System.Drawing.Point(6, 7)
        Me.fldReportIndicatorID.Name = "fldReportIndicatorID"
        Me.fldReportIndicatorID.Size = New System.Drawing.Size(361, 23)
        Me.fldReportIndicatorID.TabIndex = 0
        '
        'fldColour
        '
        Me.fldColour.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldColour.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_Report_Column_IndicatorIconDataTableBindingSource, "Colour", True))
        Me.fldColour.Location = New System.Drawing.Point(6, 36)
        Me.fldColour.Name = "fldColour"
        Me.fldColour.Size = New System.Drawing.Size(361, 23)
        Me.fldColour.TabIndex = 1
        '
        'CccIndicatorIconPreview1
        '
        Me.CccIndicatorIconPreview1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CccIndicatorIconPreview1.CaptionWhenNoIndicatorIconsToPreview = "Please check that you have selected an indicator icon and colour"
        Me.CccIndicatorIconPreview1.Location = New System.Drawing.Point(372, 6)
        Me.CccIndicatorIconPreview1.Name = "CccIndicatorIconPreview1"
        Me.CccIndicatorIconPreview1.Size = New System.Drawing.Size(225, 111)
        Me.CccIndicatorIconPreview1.TabIndex = 6
        '
        'CCCIndicatorSelectionDetailsForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(603, 162)
        Me.Controls.Add(Me.CccIndicatorIconPreview1)
        Me.Controls.Add(Me.fldColour)
        Me.Controls.Add(Me.fldReportIndicatorID)
        Me.Controls.Add(Me.fldMaxValue)
        Me.Controls.Add(Me.fldMinValue)
        Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.Yes
        Me.Name = "CCCIndicatorSelectionDetailsForm"
        Me.ShowDetailsToolbar = True
        Me.Text = "CCCIndicatorSelectionDetailsForm"
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.fldMinValue, 0)
        Me.Controls.SetChildIndex(Me.fldMaxValue, 0)
        Me.Controls.SetChildIndex(Me.fldReportIndicatorID, 0)
        Me.Controls.SetChildIndex(Me.fldColour, 0)
        Me.Controls.SetChildIndex(Me.CccIndicatorIconPreview1, 0)
        CType(Me.CCC_Report_Column_IndicatorIconDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CCC_Report_Column_IndicatorIconDataTableBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents fldMinValue As CCCField
    Friend WithEvents fldMaxValue As CCCField
    Friend WithEvents fldReportIndicatorID As CCCField
    Friend WithEvents fldColour As CCCField
    Friend WithEvents CccIndicatorIconPreview1 As CCCIndicatorIconPreview
End Class
