<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXReportGaugeShapesDetails
    Inherits TorbeRel.BrivaBex.CCCbaseDetailsForm(Of TorbeRel.VallaDor.FENSALIX_Report_GaugeShapeRow, TorbeRel.VallaDor.FENSALIXDataSet)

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
    Dim NameFensalixField_ExtensionProperties As TorbeRel.BrivaBex.ControlExtensionProperites = New TorbeRel.BrivaBex.ControlExtensionProperites()
    Dim CustomImageFensalixImageField_ExtensionProperties As TorbeRel.BrivaBex.ControlExtensionProperites = New TorbeRel.BrivaBex.ControlExtensionProperites()
    Dim IsFixedFensalixField_ExtensionProperties As TorbeRel.BrivaBex.ControlExtensionProperites = New TorbeRel.BrivaBex.ControlExtensionProperites()
    Dim GaugeOffsetFensalixField_ExtensionProperties As TorbeRel.BrivaBex.ControlExtensionProperites = New TorbeRel.BrivaBex.ControlExtensionProperites()
    Dim GaugeMarginFensalixField_ExtensionProperties As TorbeRel.BrivaBex.ControlExtensionProperites = New TorbeRel.BrivaBex.ControlExtensionProperites()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXReportGaugeShapesDetails))
    Me.NameFensalixField = New TorbeRel.BrivaBex.CCCField()
    Me.FENSALIX_Report_GaugeShapeDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
    Me.CustomImageFensalixImageField = New TorbeRel.BrivaBex.FENSALIXImageField()
    Me.IsFixedFensalixField = New TorbeRel.BrivaBex.CCCField()
    Me.GaugeOffsetFensalixField = New TorbeRel.BrivaBex.CCCField()
    Me.grpLinearGaugeShape = New TorbeRel.BrivaBex.FENSALIXGroupBox()
    Me.GaugeMarginFensalixField = New TorbeRel.BrivaBex.CCCField()
    Me.optLinearCustom = New TorbeRel.BrivaBex.FENSALIXRadioButton()
    Me.optLinearVertical = New TorbeRel.BrivaBex.FENSALIXRadioButton()
    Me.optLinearHorizontal = New TorbeRel.BrivaBex.FENSALIXRadioButton()
    Me.GaugeAspectRatioFensalixField = New TorbeRel.BrivaBex.CCCField()
    Me.grpRadialGaugeShape = New TorbeRel.BrivaBex.FENSALIXGroupBox()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.optCustom = New TorbeRel.BrivaBex.FENSALIXRadioButton()
    Me.opt90NE = New TorbeRel.BrivaBex.FENSALIXRadioButton()
    Me.opt90NW = New TorbeRel.BrivaBex.FENSALIXRadioButton()
    Me.opt180 = New TorbeRel.BrivaBex.FENSALIXRadioButton()
    Me.opt360 = New TorbeRel.BrivaBex.FENSALIXRadioButton()
    Me.GaugeRadialStartAngleFensalixField = New TorbeRel.BrivaBex.CCCField()
    Me.GaugeRadialSweepAngleFensalixField = New TorbeRel.BrivaBex.CCCField()
    Me.GaugeRadiusFensalixField = New TorbeRel.BrivaBex.CCCField()
    CType(Me.FENSALIX_Report_GaugeShapeDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grpLinearGaugeShape, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.grpLinearGaugeShape.SuspendLayout()
    CType(Me.grpRadialGaugeShape, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.grpRadialGaugeShape.SuspendLayout()
    Me.SuspendLayout()
    '
    'DetailsToolbar
    '
    Me.DetailsToolbar.Location = New System.Drawing.Point(3, 535)
    Me.DetailsToolbar.Size = New System.Drawing.Size(563, 38)
    '
    'NameFensalixField
    '
    Me.NameFensalixField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.NameFensalixField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Report_GaugeShapeDataTableBindingSource, "Name", True))
    Me.NameFensalixField.LabelWidth = 130
    Me.NameFensalixField.Location = New System.Drawing.Point(6, 6)
    Me.NameFensalixField.Name = "NameFensalixField"
    Me.NameFensalixField.Size = New System.Drawing.Size(534, 21)
    Me.NameFensalixField.TabIndex = 0
    Me.NameFensalixField.Tag = NameFensalixField_ExtensionProperties
    '
    'FENSALIX_Report_GaugeShapeDataTableBindingSource
    '
    Me.FENSALIX_Report_GaugeShapeDataTableBindingSource.DataSource = GetType(TorbeRel.VallaDor.FENSALIX_Report_GaugeShapeDataTable)
    '
    'CustomImageFensalixImageField
    '
    Me.CustomImageFensalixImageField.AllowMultiLine = True
    Me.CustomImageFensalixImageField.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.CustomImageFensalixImageField.AutoHeight = False
    Me.CustomImageFensalixImageField.AutoWidth = False
    Me.CustomImageFensalixImageField.CustomFindButtonToolTipText = "Click to browse for image"
    Me.CustomImageFensalixImageField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Report_GaugeShapeDataTableBindingSource, "CustomImage", True))
    Me.CustomImageFensalixImageField.LabelWidth = 130
    Me.CustomImageFensalixImageField.Location = New System.Drawing.Point(6, 60)
    Me.CustomImageFensalixImageField.Name = "CustomImageFensalixImageField"
    Me.CustomImageFensalixImageField.ShowFindButtonOverride = True
    Me.CustomImageFensalixImageField.Size = New System.Drawing.Size(558, 234)
    Me.CustomImageFensalixImageField.TabIndex = 2
    Me.CustomImageFensalixImageField.Tag = CustomImageFensalixImageField_ExtensionProperties
    '
    'IsFixedFensalixField
    '
    Me.IsFixedFensalixField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.IsFixedFensalixField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Report_GaugeShapeDataTableBindingSource, "IsFixed", True))
    Me.IsFixedFensalixField.LabelWidth = 130
    Me.IsFixedFensalixField.Location = New System.Drawing.Point(6, 33)
    Me.IsFixedFensalixField.Name = "IsFixedFensalixField"
    Me.IsFixedFensalixField.Size = New System.Drawing.Size(534, 21)
    Me.IsFixedFensalixField.TabIndex = 1
    Me.IsFixedFensalixField.Tag = IsFixedFensalixField_ExtensionProperties
    '
    'GaugeOffsetFensalixField
    '
    Me.GaugeOffsetFensalixField.CaptionOverride = "Offset"
    Me.GaugeOffsetFensalixField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Report_GaugeShapeDataTableBindingSource, "GaugeOffsetY", True))
    Me.GaugeOffsetFensalixField.LabelWidth = 80
    Me.GaugeOffsetFensalixField.Location = New System.Drawing.Point(6, 199)
    Me.GaugeOffsetFensalixField.Name = "GaugeOffsetFensalixField"
    Me.GaugeOffsetFensalixField.Size = New System.Drawing.Size(129, 21)
    Me.GaugeOffsetFensalixField.TabIndex = 9
    Me.GaugeOffsetFensalixField.Tag = GaugeOffsetFensalixField_ExtensionProperties
    '
    'grpLinearGaugeShape
    '
    Me.grpLinearGaugeShape.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.grpLinearGaugeShape.BindableValue = Nothing
    Me.grpLinearGaugeShape.Controls.Add(Me.GaugeMarginFensalixField)
    Me.grpLinearGaugeShape.Controls.Add(Me.optLinearCustom)
    Me.grpLinearGaugeShape.Controls.Add(Me.optLinearVertical)
    Me.grpLinearGaugeShape.Controls.Add(Me.optLinearHorizontal)
    Me.grpLinearGaugeShape.Controls.Add(Me.GaugeAspectRatioFensalixField)
    Me.grpLinearGaugeShape.Location = New System.Drawing.Point(276, 300)
    Me.grpLinearGaugeShape.Name = "grpLinearGaugeShape"
    Me.grpLinearGaugeShape.Size = New System.Drawing.Size(264, 141)
    Me.grpLinearGaugeShape.TabIndex = 5
    Me.grpLinearGaugeShape.Text = "Linear Gauge Scale Options"
    '
    'GaugeMarginFensalixField
    '
    Me.GaugeMarginFensalixField.CaptionOverride = "Margin"
    Me.GaugeMarginFensalixField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Report_GaugeShapeDataTableBindingSource, "GaugeMargin", True))
    Me.GaugeMarginFensalixField.LabelWidth = 80
    Me.GaugeMarginFensalixField.Location = New System.Drawing.Point(9, 110)
    Me.GaugeMarginFensalixField.Name = "GaugeMarginFensalixField"
    Me.GaugeMarginFensalixField.Size = New System.Drawing.Size(129, 21)
    Me.GaugeMarginFensalixField.TabIndex = 6
    Me.GaugeMarginFensalixField.Tag = GaugeMarginFensalixField_ExtensionProperties
    '
    'optLinearCustom
    '
    Me.optLinearCustom.Location = New System.Drawing.Point(129, 26)
    Me.optLinearCustom.Name = "optLinearCustom"
    Me.optLinearCustom.Size = New System.Drawing.Size(69, 23)
    Me.optLinearCustom.TabIndex = 4
    Me.optLinearCustom.Text = "Custom"
    '
    'optLinearVertical
    '
    Me.optLinearVertical.BackColor = System.Drawing.Color.Transparent
    Me.optLinearVertical.Image = CType(resources.GetObject("optLinearVertical.Image"), System.Drawing.Image)
    Me.optLinearVertical.ImageSize = New System.Drawing.Size(35, 35)
    Me.optLinearVertical.Location = New System.Drawing.Point(9, 56)
    Me.optLinearVertical.Name = "optLinearVertical"
    Me.optLinearVertical.Size = New System.Drawing.Size(111, 35)
    Me.optLinearVertical.TabIndex = 1
    Me.optLinearVertical.Text = "Vertical"
    '
    'optLinearHorizontal
    '
    Me.optLinearHorizontal.BackColor = System.Drawing.Color.Transparent
    Me.optLinearHorizontal.Image = CType(resources.GetObject("optLinearHorizontal.Image"), System.Drawing.Image)
    Me.optLinearHorizontal.ImageSize = New System.Drawing.Size(35, 35)
    Me.optLinearHorizontal.Location = New System.Drawing.Point(9, 20)
    Me.optLinearHorizontal.Name = "optLinearHorizontal"
    Me.optLinearHorizontal.Size = New System.Drawing.Size(111, 35)
    Me.optLinearHorizontal.TabIndex = 0
    Me.optLinearHorizontal.Text = "Horizontal"
    '
    'GaugeAspectRatioFensalixField
    '
    Me.GaugeAspectRatioFensalixField.CaptionOverride = "Aspect Ratio"
    Me.GaugeAspectRatioFensalixField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Report_GaugeShapeDataTableBindingSource, "GaugeAspectRatio", True))
    Me.GaugeAspectRatioFensalixField.LabelWidth = 80
    Me.GaugeAspectRatioFensalixField.Location = New System.Drawing.Point(126, 49)
    Me.GaugeAspectRatioFensalixField.Name = "GaugeAspectRatioFensalixField"
    Me.GaugeAspectRatioFensalixField.RangeMaxValueOverride = "360"
    Me.GaugeAspectRatioFensalixField.RangeMinValueOverride = "0"
    Me.GaugeAspectRatioFensalixField.Size = New System.Drawing.Size(125, 21)
    Me.GaugeAspectRatioFensalixField.TabIndex = 5
    '
    'grpRadialGaugeShape
    '
    Me.grpRadialGaugeShape.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.grpRadialGaugeShape.BindableValue = Nothing
    Me.grpRadialGaugeShape.Controls.Add(Me.GaugeOffsetFensalixField)
    Me.grpRadialGaugeShape.Controls.Add(Me.Label3)
    Me.grpRadialGaugeShape.Controls.Add(Me.optCustom)
    Me.grpRadialGaugeShape.Controls.Add(Me.opt90NE)
    Me.grpRadialGaugeShape.Controls.Add(Me.opt90NW)
    Me.grpRadialGaugeShape.Controls.Add(Me.opt180)
    Me.grpRadialGaugeShape.Controls.Add(Me.opt360)
    Me.grpRadialGaugeShape.Controls.Add(Me.GaugeRadialStartAngleFensalixField)
    Me.grpRadialGaugeShape.Controls.Add(Me.GaugeRadialSweepAngleFensalixField)
    Me.grpRadialGaugeShape.Controls.Add(Me.GaugeRadiusFensalixField)
    Me.grpRadialGaugeShape.Location = New System.Drawing.Point(6, 300)
    Me.grpRadialGaugeShape.Name = "grpRadialGaugeShape"
    Me.grpRadialGaugeShape.Size = New System.Drawing.Size(264, 229)
    Me.grpRadialGaugeShape.TabIndex = 4
    Me.grpRadialGaugeShape.Text = "Radial Gauge Scale Options"
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.ForeColor = System.Drawing.SystemColors.GrayText
    Me.Label3.Location = New System.Drawing.Point(141, 176)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(69, 13)
    Me.Label3.TabIndex = 8
    Me.Label3.Text = "(Default: 36)"
    '
    'optCustom
    '
    Me.optCustom.Location = New System.Drawing.Point(129, 26)
    Me.optCustom.Name = "optCustom"
    Me.optCustom.Size = New System.Drawing.Size(69, 23)
    Me.optCustom.TabIndex = 4
    Me.optCustom.Text = "Custom"
    '
    'opt90NE
    '
    Me.opt90NE.BackColor = System.Drawing.Color.Transparent
    Me.opt90NE.Image = CType(resources.GetObject("opt90NE.Image"), System.Drawing.Image)
    Me.opt90NE.ImageSize = New System.Drawing.Size(35, 35)
    Me.opt90NE.Location = New System.Drawing.Point(9, 92)
    Me.opt90NE.Name = "opt90NE"
    Me.opt90NE.Size = New System.Drawing.Size(98, 35)
    Me.opt90NE.TabIndex = 2
    Me.opt90NE.Text = "90 dial NE "
    '
    'opt90NW
    '
    Me.opt90NW.BackColor = System.Drawing.Color.Transparent
    Me.opt90NW.Image = CType(resources.GetObject("opt90NW.Image"), System.Drawing.Image)
    Me.opt90NW.ImageSize = New System.Drawing.Size(35, 35)
    Me.opt90NW.Location = New System.Drawing.Point(9, 129)
    Me.opt90NW.Name = "opt90NW"
    Me.opt90NW.Size = New System.Drawing.Size(98, 35)
    Me.opt90NW.TabIndex = 3
    Me.opt90NW.Text = "90 dial NW "
    '
    'opt180
    '
    Me.opt180.BackColor = System.Drawing.Color.Transparent
    Me.opt180.Image = CType(resources.GetObject("opt180.Image"), System.Drawing.Image)
    Me.opt180.ImageSize = New System.Drawing.Size(35, 35)
    Me.opt180.Location = New System.Drawing.Point(9, 56)
    Me.opt180.Name = "opt180"
    Me.opt180.Size = New System.Drawing.Size(98, 35)
    Me.opt180.TabIndex = 1
    Me.opt180.Text = "180 dial"
    '
    'opt360
    '
    Me.opt360.BackColor = System.Drawing.Color.Transparent
    Me.opt360.Image = CType(resources.GetObject("opt360.Image"), System.Drawing.Image)
    Me.opt360.ImageSize = New System.Drawing.Size(35, 35)
    Me.opt360.Location = New System.Drawing.Point(9, 20)
    Me.opt360.Name = "opt360"
    Me.opt360.Size = New System.Drawing.Size(98, 35)
    Me.opt360.TabIndex = 0
    Me.opt360.Text = "360 dial"
    '
    'GaugeRadialStartAngleFensalixField
    '
    Me.GaugeRadialStartAngleFensalixField.CaptionOverride = "Start Angle"
    Me.GaugeRadialStartAngleFensalixField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Report_GaugeShapeDataTableBindingSource, "GaugeStartAngle", True))
    Me.GaugeRadialStartAngleFensalixField.LabelWidth = 80
    Me.GaugeRadialStartAngleFensalixField.Location = New System.Drawing.Point(126, 49)
    Me.GaugeRadialStartAngleFensalixField.Name = "GaugeRadialStartAngleFensalixField"
    Me.GaugeRadialStartAngleFensalixField.RangeMaxValueOverride = "360"
    Me.GaugeRadialStartAngleFensalixField.RangeMinValueOverride = "0"
    Me.GaugeRadialStartAngleFensalixField.Size = New System.Drawing.Size(125, 21)
    Me.GaugeRadialStartAngleFensalixField.TabIndex = 5
    '
    'GaugeRadialSweepAngleFensalixField
    '
    Me.GaugeRadialSweepAngleFensalixField.CaptionOverride = "Sweep Angle"
    Me.GaugeRadialSweepAngleFensalixField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Report_GaugeShapeDataTableBindingSource, "GaugeSweepAngle", True))
    Me.GaugeRadialSweepAngleFensalixField.LabelWidth = 80
    Me.GaugeRadialSweepAngleFensalixField.Location = New System.Drawing.Point(126, 76)
    Me.GaugeRadialSweepAngleFensalixField.Name = "GaugeRadialSweepAngleFensalixField"
    Me.GaugeRadialSweepAngleFensalixField.RangeMaxValueOverride = "360"
    Me.GaugeRadialSweepAngleFensalixField.RangeMinValueOverride = "0"
    Me.GaugeRadialSweepAngleFensalixField.Size = New System.Drawing.Size(125, 21)
    Me.GaugeRadialSweepAngleFensalixField.TabIndex = 6
    '
    'GaugeRadiusFensalixField
    '
    Me.GaugeRadiusFensalixField.CaptionOverride = "Radius (%)"
    Me.GaugeRadiusFensalixField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Report_GaugeShapeDataTableBindingSource, "GaugeRadius", True))
    Me.GaugeRadiusFensalixField.LabelWidth = 80
    Me.GaugeRadiusFensalixField.Location = New System.Drawing.Point(6, 172)
    Me.GaugeRadiusFensalixField.Name = "GaugeRadiusFensalixField"
    Me.GaugeRadiusFensalixField.RangeMaxValueOverride = "100"
    Me.GaugeRadiusFensalixField.RangeMinValueOverride = "0"
    Me.GaugeRadiusFensalixField.Size = New System.Drawing.Size(129, 21)
    Me.GaugeRadiusFensalixField.TabIndex = 7
    '
    'FENSALIXReportGaugeShapesDetails
    '
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
    Me.ClientSize = New System.Drawing.Size(569, 576)
    Me.Controls.Add(Me.grpLinearGaugeShape)
    Me.Controls.Add(Me.grpRadialGaugeShape)
    Me.Controls.Add(Me.IsFixedFensalixField)
    Me.Controls.Add(Me.NameFensalixField)
    Me.Controls.Add(Me.CustomImageFensalixImageField)
    Me.DisplayFullAuditDetails = TorbeRel.VallaDor.FullAuditDetails.Auto
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
    Me.MaximiseWhenOpening = False
    Me.MinimumSize = New System.Drawing.Size(564, 462)
    Me.Name = "FENSALIXReportGaugeShapesDetails"
    Me.ShowDetailsToolbar = True
    Me.Text = "FENSALIXReportGaugeShapesDetails"
    Me.Controls.SetChildIndex(Me.CustomImageFensalixImageField, 0)
    Me.Controls.SetChildIndex(Me.NameFensalixField, 0)
    Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
    Me.Controls.SetChildIndex(Me.IsFixedFensalixField, 0)
    Me.Controls.SetChildIndex(Me.grpRadialGaugeShape, 0)
    Me.Controls.SetChildIndex(Me.grpLinearGaugeShape, 0)
    CType(Me.FENSALIX_Report_GaugeShapeDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.grpLinearGaugeShape, System.ComponentModel.ISupportInitialize).EndInit()
    Me.grpLinearGaugeShape.ResumeLayout(False)
    CType(Me.grpRadialGaugeShape, System.ComponentModel.ISupportInitialize).EndInit()
    Me.grpRadialGaugeShape.ResumeLayout(False)
    Me.grpRadialGaugeShape.PerformLayout()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents NameFensalixField As TorbeRel.BrivaBex.CCCField
  Friend WithEvents CustomImageFensalixImageField As TorbeRel.BrivaBex.FENSALIXImageField
  Friend WithEvents FENSALIX_Report_GaugeShapeDataTableBindingSource As System.Windows.Forms.BindingSource
  Friend WithEvents IsFixedFensalixField As TorbeRel.BrivaBex.CCCField
  Friend WithEvents GaugeOffsetFensalixField As TorbeRel.BrivaBex.CCCField
  Friend WithEvents grpLinearGaugeShape As TorbeRel.BrivaBex.FENSALIXGroupBox
  Friend WithEvents optLinearCustom As TorbeRel.BrivaBex.FENSALIXRadioButton
  Friend WithEvents optLinearVertical As TorbeRel.BrivaBex.FENSALIXRadioButton
  Friend WithEvents optLinearHorizontal As TorbeRel.BrivaBex.FENSALIXRadioButton
  Friend WithEvents GaugeAspectRatioFensalixField As TorbeRel.BrivaBex.CCCField
  Friend WithEvents grpRadialGaugeShape As TorbeRel.BrivaBex.FENSALIXGroupBox
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents optCustom As TorbeRel.BrivaBex.FENSALIXRadioButton
  Friend WithEvents opt90NE As TorbeRel.BrivaBex.FENSALIXRadioButton
  Friend WithEvents opt90NW As TorbeRel.BrivaBex.FENSALIXRadioButton
  Friend WithEvents opt180 As TorbeRel.BrivaBex.FENSALIXRadioButton
  Friend WithEvents opt360 As TorbeRel.BrivaBex.FENSALIXRadioButton
  Friend WithEvents GaugeRadialStartAngleFensalixField As TorbeRel.BrivaBex.CCCField
  Friend WithEvents GaugeRadialSweepAngleFensalixField As TorbeRel.BrivaBex.CCCField
  Friend WithEvents GaugeMarginFensalixField As TorbeRel.BrivaBex.CCCField
  Friend WithEvents GaugeRadiusFensalixField As TorbeRel.BrivaBex.CCCField
End Class
