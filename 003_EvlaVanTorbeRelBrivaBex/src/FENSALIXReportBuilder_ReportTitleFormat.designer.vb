Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.EditControls
Imports EvlaVan.TorbeRel.VallaDor

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FENSALIXReportBuilder_ReportTitleFormat
    Inherits CCCbaseDetailsForm(Of FENSALIX_ReportRow, FENSALIXReportDataSet)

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

    'Required by the Windows Form Designer
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXReportBuilder_ReportTitleFormat))
        Me.grpTextAttributes = New Janus.Windows.EditControls.UIGroupBox()
        Me.grpCaseToEnforce = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.optTextColumnCaseGlobal = New Janus.Windows.EditControls.UIRadioButton()
        Me.optTextColumnCaseMixed = New Janus.Windows.EditControls.UIRadioButton()
        Me.optTextColumnCaseUPPER = New Janus.Windows.EditControls.UIRadioButton()
        Me.optTextColumnCaseNone = New Janus.Windows.EditControls.UIRadioButton()
        Me.optTextColumnCaselower = New Janus.Windows.EditControls.UIRadioButton()
        Me.FENSALIX_ReportBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.grpTextAlign = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.optTextAlignRight = New Janus.Windows.EditControls.UIRadioButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.optTextAlignCentre = New Janus.Windows.EditControls.UIRadioButton()
        Me.optTextAlignLeft = New Janus.Windows.EditControls.UIRadioButton()
        Me.clrTextBackColour = New EvlaVan.TorbeRel.BrivaBex.CCCColourPicker()
        Me.clrTextFontColour = New EvlaVan.TorbeRel.BrivaBex.CCCColourPicker()
        Me.lblFontColour = New System.Windows.Forms.Label()
        Me.lblBackColour = New System.Windows.Forms.Label()
        Me.lblFontStyle = New System.Windows.Forms.Label()
        Me.chkTextFontBold = New Janus.Windows.EditControls.UICheckBox()
        Me.chkTextFontUnderline = New Janus.Windows.EditControls.UICheckBox()
        Me.chkTextFontItalic = New Janus.Windows.EditControls.UICheckBox()
        Me.lblFontSize = New System.Windows.Forms.Label()
        Me.txtTextFontSize = New Janus.Windows.GridEX.EditControls.IntegerUpDown()
        Me.lblFontName = New System.Windows.Forms.Label()
        Me.fpTextFont = New EvlaVan.TorbeRel.BrivaBex.FENSALIXFontPicker()
        Me.fldReportTitleOverride = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        CType(Me.grpTextAttributes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpTextAttributes.SuspendLayout()
        CType(Me.grpCaseToEnforce, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCaseToEnforce.SuspendLayout()
        CType(Me.FENSALIX_ReportBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpTextAlign, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpTextAlign.SuspendLayout()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 183)
        Me.DetailsToolbar.Size = New System.Drawing.Size(455, 38)
        '
        'grpTextAttributes
        '
        Me.grpTextAttributes.BackColor = System.Drawing.Color.Transparent
        Me.grpTextAttributes.Controls.Add(Me.grpCaseToEnforce)
        Me.grpTextAttributes.Controls.Add(Me.grpTextAlign)
        Me.grpTextAttributes.Controls.Add(Me.clrTextBackColour)
        Me.grpTextAttributes.Controls.Add(Me.clrTextFontColour)
        Me.grpTextAttributes.Controls.Add(Me.lblFontColour)
        Me.grpTextAttributes.Controls.Add(Me.lblBackColour)
        Me.grpTextAttributes.Controls.Add(Me.lblFontStyle)
        Me.grpTextAttributes.Controls.Add(Me.chkTextFontBold)
        Me.grpTextAttributes.Controls.Add(Me.chkTextFontUnderline)
        Me.grpTextAttributes.Controls.Add(Me.chkTextFontItalic)
        Me.grpTextAttributes.Controls.Add(Me.lblFontSize)
        Me.grpTextAttributes.Controls.Add(Me.txtTextFontSize)
        Me.grpTextAttributes.Controls.Add(Me.lblFontName)
        Me.grpTextAttributes.Controls.Add(Me.fpTextFont)
        Me.grpTextAttributes.Location = New System.Drawing.Point(10, 30)
        Me.grpTextAttributes.Margin = New System.Windows.Forms.Padding(5)
        Me.grpTextAttributes.Name = "grpTextAttributes"
        Me.grpTextAttributes.Size = New System.Drawing.Size(443, 145)
        Me.grpTextAttributes.TabIndex = 1001
        Me.grpTextAttributes.Text = "Text Attributes"
        '
        'grpCaseToEnforce
        '
        Me.grpCaseToEnforce.BackColor = System.Drawing.Color.Transparent
        Me.grpCaseToEnforce.BindableValue = New System.Nullable(Of Integer)(0)
        Me.grpCaseToEnforce.Controls.Add(Me.optTextColumnCaseGlobal)
        Me.grpCaseToEnforce.Controls.Add(Me.optTextColumnCaseMixed)
        Me.grpCaseToEnforce.Controls.Add(Me.optTextColumnCaseUPPER)
        Me.grpCaseToEnforce.Controls.Add(Me.optTextColumnCaseNone)
        Me.grpCaseToEnforce.Controls.Add(Me.optTextColumnCaselower)
        Me.grpCaseToEnforce.DataBindings.Add(New System.Windows.Forms.Binding("BindableValue", Me.FENSALIX_ReportBindingSource, "TitleCaseID", True))
        Me.grpCaseToEnforce.Location = New System.Drawing.Point(8, 94)
        Me.grpCaseToEnforce.Margin = New System.Windows.Forms.Padding(5)
        Me.grpCaseToEnforce.Name = "grpCaseToEnforce"
        Me.grpCaseToEnforce.Size = New System.Drawing.Size(285, 41)
        Me.grpCaseToEnforce.TabIndex = 12
        Me.grpCaseToEnforce.Text = "Case to Enforce"
        '
        'optTextColumnCaseGlobal
        '
        Me.optTextColumnCaseGlobal.Location = New System.Drawing.Point(229, 14)
        Me.optTextColumnCaseGlobal.Name = "optTextColumnCaseGlobal"
        Me.optTextColumnCaseGlobal.Size = New System.Drawing.Size(45, 21)
        Me.optTextColumnCaseGlobal.TabIndex = 4
        Me.optTextColumnCaseGlobal.Tag = "5"
        Me.optTextColumnCaseGlobal.Text = "Global"
        '
        'optTextColumnCaseMixed
        '
        Me.optTextColumnCaseMixed.Location = New System.Drawing.Point(168, 14)
        Me.optTextColumnCaseMixed.Name = "optTextColumnCaseMixed"
        Me.optTextColumnCaseMixed.Size = New System.Drawing.Size(52, 21)
        Me.optTextColumnCaseMixed.TabIndex = 3
        Me.optTextColumnCaseMixed.Tag = "4"
        Me.optTextColumnCaseMixed.Text = "Mixed"
        '
        'optTextColumnCaseUPPER
        '
        Me.optTextColumnCaseUPPER.Location = New System.Drawing.Point(57, 14)
        Me.optTextColumnCaseUPPER.Name = "optTextColumnCaseUPPER"
        Me.optTextColumnCaseUPPER.Size = New System.Drawing.Size(50, 21)
        Me.optTextColumnCaseUPPER.TabIndex = 1
        Me.optTextColumnCaseUPPER.Tag = "2"
        Me.optTextColumnCaseUPPER.Text = "UPPER"
        '
        'optTextColumnCaseNone
        '
        Me.optTextColumnCaseNone.Checked = True
        Me.optTextColumnCaseNone.Location = New System.Drawing.Point(8, 14)
        Me.optTextColumnCaseNone.Name = "optTextColumnCaseNone"
        Me.optTextColumnCaseNone.Size = New System.Drawing.Size(45, 21)
        Me.optTextColumnCaseNone.TabIndex = 0
        Me.optTextColumnCaseNone.TabStop = True
        Me.optTextColumnCaseNone.Tag = "1"
        Me.optTextColumnCaseNone.Text = "NoNe"
        '
        'optTextColumnCaselower
        '
        Me.optTextColumnCaselower.Location = New System.Drawing.Point(112, 14)
        Me.optTextColumnCaselower.Name = "optTextColumnCaselower"
        Me.optTextColumnCaselower.Size = New System.Drawing.Size(44, 21)
        Me.optTextColumnCaselower.TabIndex = 2
        Me.optTextColumnCaselower.Tag = "3"
        Me.optTextColumnCaselower.Text = "lower"
        '
        'FENSALIX_ReportBindingSource
        '
        Me.FENSALIX_ReportBindingSource.DataSource = GetType(FENSALIX_ReportDataTable)
        '
        'grpTextAlign
        '
        Me.grpTextAlign.BackColor = System.Drawing.Color.Transparent
        Me.grpTextAlign.BindableValue = New System.Nullable(Of Integer)(0)
        Me.grpTextAlign.Controls.Add(Me.optTextAlignRight)
        Me.grpTextAlign.Controls.Add(Me.optTextAlignCentre)
        Me.grpTextAlign.Controls.Add(Me.optTextAlignLeft)
        Me.grpTextAlign.DataBindings.Add(New System.Windows.Forms.Binding("BindableValue", Me.FENSALIX_ReportBindingSource, "TitleAlignID", True))
        Me.grpTextAlign.Location = New System.Drawing.Point(299, 94)
        Me.grpTextAlign.Name = "grpTextAlign"
        Me.grpTextAlign.Size = New System.Drawing.Size(136, 41)
        Me.grpTextAlign.TabIndex = 13
        Me.grpTextAlign.Text = "Text Align"
        '
        'optTextAlignRight
        '
        Me.optTextAlignRight.BackColor = System.Drawing.Color.Transparent
        Me.optTextAlignRight.ImageIndex = 2
        Me.optTextAlignRight.ImageList = Me.ImageList1
        Me.optTextAlignRight.ImageSize = New System.Drawing.Size(14, 11)
        Me.optTextAlignRight.Location = New System.Drawing.Point(100, 14)
        Me.optTextAlignRight.Name = "optTextAlignRight"
        Me.optTextAlignRight.Size = New System.Drawing.Size(30, 21)
        Me.optTextAlignRight.TabIndex = 2
        Me.optTextAlignRight.Tag = "2"
        Me.optTextAlignRight.Text = "Right"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Silver
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        '
        'optTextAlignCentre
        '
        Me.optTextAlignCentre.ImageIndex = 1
        Me.optTextAlignCentre.ImageList = Me.ImageList1
        Me.optTextAlignCentre.ImageSize = New System.Drawing.Size(14, 11)
        Me.optTextAlignCentre.Location = New System.Drawing.Point(56, 14)
        Me.optTextAlignCentre.Name = "optTextAlignCentre"
        Me.optTextAlignCentre.Size = New System.Drawing.Size(30, 21)
        Me.optTextAlignCentre.TabIndex = 1
        Me.optTextAlignCentre.Tag = "1"
        Me.optTextAlignCentre.Text = "Centre"
        '
        'optTextAlignLeft
        '
        Me.optTextAlignLeft.Checked = True
        Me.optTextAlignLeft.ImageIndex = 0
        Me.optTextAlignLeft.ImageList = Me.ImageList1
        Me.optTextAlignLeft.ImageSize = New System.Drawing.Size(14, 11)
        Me.optTextAlignLeft.Location = New System.Drawing.Point(13, 14)
        Me.optTextAlignLeft.Name = "optTextAlignLeft"
        Me.optTextAlignLeft.Size = New System.Drawing.Size(30, 21)
        Me.optTextAlignLeft.TabIndex = 0
        Me.optTextAlignLeft.TabStop = True
        Me.optTextAlignLeft.Tag = "0"
        Me.optTextAlignLeft.Text = "Left"
        '
        'clrTextBackColour
        '
        Me.clrTextBackColour.BackColor = System.Drawing.Color.Transparent
        Me.clrTextBackColour.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_ReportBindingSource, "TitleBackColour", True))
        Me.clrTextBackColour.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clrTextBackColour.Location = New System.Drawing.Point(298, 64)
        Me.clrTextBackColour.Name = "clrTextBackColour"
        Me.clrTextBackColour.Size = New System.Drawing.Size(137, 30)
        Me.clrTextBackColour.TabIndex = 11
        Me.clrTextBackColour.Value = New System.Nullable(Of Integer)(0)
        '
        'clrTextFontColour
        '
        Me.clrTextFontColour.BackColor = System.Drawing.Color.Transparent
        Me.clrTextFontColour.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_ReportBindingSource, "TitleFontColour", True))
        Me.clrTextFontColour.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clrTextFontColour.Location = New System.Drawing.Point(79, 64)
        Me.clrTextFontColour.Name = "clrTextFontColour"
        Me.clrTextFontColour.Size = New System.Drawing.Size(137, 30)
        Me.clrTextFontColour.TabIndex = 9
        Me.clrTextFontColour.Value = New System.Nullable(Of Integer)(0)
        '
        'lblFontColour
        '
        Me.lblFontColour.BackColor = System.Drawing.Color.Transparent
        Me.lblFontColour.Location = New System.Drawing.Point(6, 66)
        Me.lblFontColour.Name = "lblFontColour"
        Me.lblFontColour.Size = New System.Drawing.Size(67, 21)
        Me.lblFontColour.TabIndex = 8
        Me.lblFontColour.Text = "Font Colour:"
        Me.lblFontColour.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBackColour
        '
        Me.lblBackColour.BackColor = System.Drawing.Color.Transparent
        Me.lblBackColour.Location = New System.Drawing.Point(228, 66)
        Me.lblBackColour.Name = "lblBackColour"
        Me.lblBackColour.Size = New System.Drawing.Size(67, 21)
        Me.lblBackColour.TabIndex = 10
        Me.lblBackColour.Text = "Back Colour:"
        Me.lblBackColour.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFontStyle
        '
        Me.lblFontStyle.BackColor = System.Drawing.Color.Transparent
        Me.lblFontStyle.Location = New System.Drawing.Point(6, 42)
        Me.lblFontStyle.Name = "lblFontStyle"
        Me.lblFontStyle.Size = New System.Drawing.Size(61, 21)
        Me.lblFontStyle.TabIndex = 4
        Me.lblFontStyle.Text = "Font Style:"
        Me.lblFontStyle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkTextFontBold
        '
        Me.chkTextFontBold.BackColor = System.Drawing.Color.Transparent
        Me.chkTextFontBold.DataBindings.Add(New System.Windows.Forms.Binding("BindableValue", Me.FENSALIX_ReportBindingSource, "TitleIsBold", True))
        Me.chkTextFontBold.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTextFontBold.Location = New System.Drawing.Point(80, 42)
        Me.chkTextFontBold.Name = "chkTextFontBold"
        Me.chkTextFontBold.Size = New System.Drawing.Size(56, 21)
        Me.chkTextFontBold.TabIndex = 5
        Me.chkTextFontBold.Text = "Bold"
        '
        'chkTextFontUnderline
        '
        Me.chkTextFontUnderline.BackColor = System.Drawing.Color.Transparent
        Me.chkTextFontUnderline.DataBindings.Add(New System.Windows.Forms.Binding("BindableValue", Me.FENSALIX_ReportBindingSource, "TitleIsUnderline", True))
        Me.chkTextFontUnderline.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTextFontUnderline.Location = New System.Drawing.Point(206, 42)
        Me.chkTextFontUnderline.Name = "chkTextFontUnderline"
        Me.chkTextFontUnderline.Size = New System.Drawing.Size(72, 21)
        Me.chkTextFontUnderline.TabIndex = 7
        Me.chkTextFontUnderline.Text = "Underline"
        '
        'chkTextFontItalic
        '
        Me.chkTextFontItalic.BackColor = System.Drawing.Color.Transparent
        Me.chkTextFontItalic.DataBindings.Add(New System.Windows.Forms.Binding("BindableValue", Me.FENSALIX_ReportBindingSource, "TitleIsItalic", True))
        Me.chkTextFontItalic.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTextFontItalic.Location = New System.Drawing.Point(142, 42)
        Me.chkTextFontItalic.Name = "chkTextFontItalic"
        Me.chkTextFontItalic.Size = New System.Drawing.Size(48, 21)
        Me.chkTextFontItalic.TabIndex = 6
        Me.chkTextFontItalic.Text = "Italic"
        '
        'lblFontSize
        '
        Me.lblFontSize.BackColor = System.Drawing.Color.Transparent
        Me.lblFontSize.Location = New System.Drawing.Point(318, 15)
        Me.lblFontSize.Name = "lblFontSize"
        Me.lblFontSize.Size = New System.Drawing.Size(57, 22)
        Me.lblFontSize.TabIndex = 2
        Me.lblFontSize.Text = "Font Size:"
        Me.lblFontSize.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTextFontSize
        '
        Me.txtTextFontSize.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_ReportBindingSource, "TitleFontSize", True))
        Me.txtTextFontSize.Location = New System.Drawing.Point(381, 16)
        Me.txtTextFontSize.Maximum = 32
        Me.txtTextFontSize.Minimum = 6
        Me.txtTextFontSize.Name = "txtTextFontSize"
        Me.txtTextFontSize.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.AllowDBNull
        Me.txtTextFontSize.Size = New System.Drawing.Size(54, 21)
        Me.txtTextFontSize.TabIndex = 3
        Me.txtTextFontSize.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtTextFontSize.Value = 8
        '
        'lblFontName
        '
        Me.lblFontName.BackColor = System.Drawing.Color.Transparent
        Me.lblFontName.Location = New System.Drawing.Point(6, 14)
        Me.lblFontName.Name = "lblFontName"
        Me.lblFontName.Size = New System.Drawing.Size(66, 22)
        Me.lblFontName.TabIndex = 0
        Me.lblFontName.Text = "Font Name:"
        Me.lblFontName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'fpTextFont
        '
        Me.fpTextFont.AllowChangeFontSize = False
        Me.fpTextFont.BindableValue = Nothing
        Me.fpTextFont.DataBindings.Add(New System.Windows.Forms.Binding("BindableValue", Me.FENSALIX_ReportBindingSource, "TitleFontName", True))
        Me.fpTextFont.DropListFont = New System.Drawing.Font("Tahoma", 10.0!)
        Me.fpTextFont.FontDialogSelectedFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fpTextFont.HasText = False
        Me.fpTextFont.Location = New System.Drawing.Point(80, 15)
        Me.fpTextFont.Name = "fpTextFont"
        Me.fpTextFont.Size = New System.Drawing.Size(213, 21)
        Me.fpTextFont.TabIndex = 1
        '
        'fldReportTitleOverride
        '
        Me.fldReportTitleOverride.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_ReportBindingSource, "ReportTitleOverride", True))
        Me.fldReportTitleOverride.Location = New System.Drawing.Point(10, 6)
        Me.fldReportTitleOverride.Name = "fldReportTitleOverride"
        Me.fldReportTitleOverride.Size = New System.Drawing.Size(443, 21)
        Me.fldReportTitleOverride.TabIndex = 1002
        '
        'FENSALIXReportBuilder_ReportTitleFormat
        '
        Me.AddAnotherCommand.IsEnabled = False
        Me.AddAnotherCommand.IsVisible = False
        Me.AllowFeatureUsageLogging = False
        Me.AuditDetailsCommand.IsEnabled = False
        Me.AuditDetailsCommand.IsVisible = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(461, 224)
        Me.ContextType = EvlaVan.TorbeRel.BrivaBex.ContextType.IgnoreMeImNotHere
        Me.Controls.Add(Me.fldReportTitleOverride)
        Me.Controls.Add(Me.grpTextAttributes)
        Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.No
        Me.Name = "FENSALIXReportBuilder_ReportTitleFormat"
        Me.NextRecordCommand.IsEnabled = False
        Me.NextRecordCommand.IsVisible = False
        Me.PreviousRecordCommand.IsEnabled = False
        Me.PreviousRecordCommand.IsVisible = False
        Me.ShowDataSourceOptionsCommand.IsEnabled = False
        Me.ShowDataSourceOptionsCommand.IsVisible = False
        Me.ShowDetailsToolbar = True
        Me.SupportsNavigation = False
        Me.Text = "Report Title Format"
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.grpTextAttributes, 0)
        Me.Controls.SetChildIndex(Me.fldReportTitleOverride, 0)
        CType(Me.grpTextAttributes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpTextAttributes.ResumeLayout(False)
        Me.grpTextAttributes.PerformLayout()
        CType(Me.grpCaseToEnforce, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCaseToEnforce.ResumeLayout(False)
        CType(Me.FENSALIX_ReportBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpTextAlign, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpTextAlign.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpTextAttributes As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents grpCaseToEnforce As FENSALIXGroupBox
    Friend WithEvents optTextColumnCaseGlobal As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optTextColumnCaseMixed As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optTextColumnCaseUPPER As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optTextColumnCaseNone As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optTextColumnCaselower As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents grpTextAlign As FENSALIXGroupBox
    Friend WithEvents optTextAlignRight As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optTextAlignCentre As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optTextAlignLeft As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents clrTextBackColour As FENSALIXColourPicker
    Friend WithEvents clrTextFontColour As FENSALIXColourPicker
    Friend WithEvents lblFontColour As System.Windows.Forms.Label
    Friend WithEvents lblBackColour As System.Windows.Forms.Label
    Friend WithEvents lblFontStyle As System.Windows.Forms.Label
    Friend WithEvents chkTextFontBold As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents chkTextFontUnderline As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents chkTextFontItalic As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents lblFontSize As System.Windows.Forms.Label
    Friend WithEvents txtTextFontSize As Janus.Windows.GridEX.EditControls.IntegerUpDown
    Friend WithEvents lblFontName As System.Windows.Forms.Label
    Friend WithEvents fpTextFont As FENSALIXFontPicker
    Friend WithEvents FENSALIX_ReportBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents fldReportTitleOverride As FENSALIXField
End Class
