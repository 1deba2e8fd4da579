<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXReportBuilder_DocumentAddRepeatSection
    Inherits FENSALIXBaseDialogForm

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
        Dim grdReportColumns_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXReportBuilder_DocumentAddRepeatSection))
        Me.btnCancel = New Janus.Windows.EditControls.UIButton()
        Me.btnOK = New Janus.Windows.EditControls.UIButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.UiGroupBox1 = New Janus.Windows.EditControls.UIGroupBox()
        Me.grdReportColumns = New Janus.Windows.GridEX.GridEX()
        Me.FENSALIX_Report_ColumnBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.optRepeatOnTheseFields = New Janus.Windows.EditControls.UIRadioButton()
        Me.optRepeatOnEveryRecord = New Janus.Windows.EditControls.UIRadioButton()
        Me.chkPageBreak = New Janus.Windows.EditControls.UICheckBox()
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox1.SuspendLayout()
        CType(Me.grdReportColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FENSALIX_Report_ColumnBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(344, 414)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 32)
        Me.btnCancel.TabIndex = 13
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.ToolTipText = "Discard any changes made to the record and close the form."
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(240, 414)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 32)
        Me.btnOK.TabIndex = 12
        Me.btnOK.Text = "&OK"
        Me.btnOK.ToolTipText = "Save current record and close the form."
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(397, 13)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Click OK to modify the text that was in the document into a section that repeats." &
    " "
        '
        'UiGroupBox1
        '
        Me.UiGroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiGroupBox1.Controls.Add(Me.grdReportColumns)
        Me.UiGroupBox1.Controls.Add(Me.optRepeatOnTheseFields)
        Me.UiGroupBox1.Controls.Add(Me.optRepeatOnEveryRecord)
        Me.UiGroupBox1.Location = New System.Drawing.Point(6, 31)
        Me.UiGroupBox1.Name = "UiGroupBox1"
        Me.UiGroupBox1.Padding = New System.Windows.Forms.Padding(3)
        Me.UiGroupBox1.Size = New System.Drawing.Size(434, 377)
        Me.UiGroupBox1.TabIndex = 15
        Me.UiGroupBox1.Text = "Repeat the section for..."
        '
        'grdReportColumns
        '
        Me.grdReportColumns.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdReportColumns.ColumnAutoResize = True
        Me.grdReportColumns.DataSource = Me.FENSALIX_Report_ColumnBindingSource
        grdReportColumns_DesignTimeLayout.LayoutString = resources.GetString("grdReportColumns_DesignTimeLayout.LayoutString")
        Me.grdReportColumns.DesignTimeLayout = grdReportColumns_DesignTimeLayout
        Me.grdReportColumns.GroupByBoxVisible = False
        Me.grdReportColumns.Location = New System.Drawing.Point(10, 82)
        Me.grdReportColumns.Name = "grdReportColumns"
        Me.grdReportColumns.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection
        Me.grdReportColumns.Size = New System.Drawing.Size(415, 286)
        Me.grdReportColumns.TabIndex = 2
        '
        'FENSALIX_Report_ColumnBindingSource
        '
        Me.FENSALIX_Report_ColumnBindingSource.DataSource = GetType(Global.EvlaVan.TorbeRel.VallaDor.CCC_Report_ColumnDataTable)
        '
        'optRepeatOnTheseFields
        '
        Me.optRepeatOnTheseFields.Location = New System.Drawing.Point(9, 52)
        Me.optRepeatOnTheseFields.Name = "optRepeatOnTheseFields"
        Me.optRepeatOnTheseFields.Size = New System.Drawing.Size(281, 23)
        Me.optRepeatOnTheseFields.TabIndex = 1
        Me.optRepeatOnTheseFields.Text = "Records where the following data fields match:"
        '
        'optRepeatOnEveryRecord
        '
        Me.optRepeatOnEveryRecord.Checked = True
        Me.optRepeatOnEveryRecord.Location = New System.Drawing.Point(9, 23)
        Me.optRepeatOnEveryRecord.Name = "optRepeatOnEveryRecord"
        Me.optRepeatOnEveryRecord.Size = New System.Drawing.Size(140, 23)
        Me.optRepeatOnEveryRecord.TabIndex = 0
        Me.optRepeatOnEveryRecord.TabStop = True
        Me.optRepeatOnEveryRecord.Text = "Every data record"
        '
        'chkPageBreak
        '
        Me.chkPageBreak.Location = New System.Drawing.Point(15, 415)
        Me.chkPageBreak.Name = "chkPageBreak"
        Me.chkPageBreak.Size = New System.Drawing.Size(173, 23)
        Me.chkPageBreak.TabIndex = 16
        Me.chkPageBreak.Text = "Page Break after Section"
        '
        'FENSALIXReportBuilder_DocumentAddRepeatSection
        '
        Me.AcceptButton = Me.btnOK
        Me.AllowFeatureUsageLogging = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(446, 452)
        Me.ContextType = Global.EvlaVan.TorbeRel.BrivaBex.ContextType.IgnoreMeImNotHere
        Me.Controls.Add(Me.chkPageBreak)
        Me.Controls.Add(Me.UiGroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Name = "FENSALIXReportBuilder_DocumentAddRepeatSection"
        Me.Text = "Add Document Repeat Section"
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox1.ResumeLayout(False)
        CType(Me.grdReportColumns, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FENSALIX_Report_ColumnBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnCancel As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnOK As Janus.Windows.EditControls.UIButton
    Friend WithEvents Label1 As Label
    Friend WithEvents UiGroupBox1 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents optRepeatOnTheseFields As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optRepeatOnEveryRecord As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents grdReportColumns As Janus.Windows.GridEX.GridEX
    Friend WithEvents FENSALIX_Report_ColumnBindingSource As BindingSource
    Friend WithEvents chkPageBreak As Janus.Windows.EditControls.UICheckBox
End Class
