<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXColumnFormatControls
    Inherits CCCbaseDetailsFormUserControl(Of VallaDor.CCC_DataSource_ColumnRow, VallaDor.FENSALIXDataSourceDataSetEditable)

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
        Dim ControlExtensionProperites1 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXColumnFormatControls))
        Dim cboTextStandardFormats_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.FENSALIX_DataSource_ColumnDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.UiGroupBox2 = New Janus.Windows.EditControls.UIGroupBox()
        Me.grpOrientation = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.optOrientationRight = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optOrientationLeft = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optOrientationNormal = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.clrLabelBackColour = New EvlaVan.TorbeRel.BrivaBex.CCCColourPicker()
        Me.clrLabelFontColour = New EvlaVan.TorbeRel.BrivaBex.CCCColourPicker()
        Me.grpLabelAlign = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.optLabelAlignRight = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.optLabelAlignCentre = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optLabelAlignLeft = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.lblLabelFontStyle = New System.Windows.Forms.Label()
        Me.lblLabelFontSize = New System.Windows.Forms.Label()
        Me.lblLabelFontColour = New System.Windows.Forms.Label()
        Me.lblLabelBackColour = New System.Windows.Forms.Label()
        Me.lblLabelFontName = New System.Windows.Forms.Label()
        Me.fpLabelFont = New EvlaVan.TorbeRel.BrivaBex.FENSALIXFontPicker()
        Me.txtLabelFontSize = New Janus.Windows.GridEX.EditControls.IntegerUpDown()
        Me.chkLabelFontBold = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.chkLabelFontUnderline = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.chkLabelFontItalic = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.UiGroupBox1 = New Janus.Windows.EditControls.UIGroupBox()
        Me.clrTextBackColour = New EvlaVan.TorbeRel.BrivaBex.CCCColourPicker()
        Me.clrTextFontColour = New EvlaVan.TorbeRel.BrivaBex.CCCColourPicker()
        Me.grpTextAlign = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.optTextAlignRight = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optTextAlignCentre = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optTextAlignLeft = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.grpCaseToEnforce = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.optTextColumnCaseGlobal = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optTextColumnCaseMixed = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optTextColumnCaseUPPER = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optTextColumnCaseNone = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optTextColumnCaselower = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.lblFontStyle = New System.Windows.Forms.Label()
        Me.lblFontSize = New System.Windows.Forms.Label()
        Me.lblFontColour = New System.Windows.Forms.Label()
        Me.lblBackColour = New System.Windows.Forms.Label()
        Me.lblFontName = New System.Windows.Forms.Label()
        Me.fpTextFont = New EvlaVan.TorbeRel.BrivaBex.FENSALIXFontPicker()
        Me.txtTextFontSize = New Janus.Windows.GridEX.EditControls.IntegerUpDown()
        Me.chkTextFontBold = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.chkTextFontUnderline = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.grpFormat = New Janus.Windows.EditControls.UIGroupBox()
        Me.optNoFormat = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.txtTextCustomFormat = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.cboTextStandardFormats = New Janus.Windows.GridEX.EditControls.MultiColumnCombo()
        Me.optTextColumnFormatCustom = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optTextColumnFormatStandard = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.chkTextFontItalic = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        CType(Me.FENSALIX_DataSource_ColumnDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox2.SuspendLayout()
        CType(Me.grpOrientation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOrientation.SuspendLayout()
        CType(Me.grpLabelAlign, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLabelAlign.SuspendLayout()
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox1.SuspendLayout()
        CType(Me.grpTextAlign, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpTextAlign.SuspendLayout()
        CType(Me.grpCaseToEnforce, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCaseToEnforce.SuspendLayout()
        CType(Me.grpFormat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFormat.SuspendLayout()
        CType(Me.cboTextStandardFormats, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FENSALIX_DataSource_ColumnDataTableBindingSource
        '
        Me.FENSALIX_DataSource_ColumnDataTableBindingSource.DataSource = GetType(EvlaVan.TorbeRel.VallaDor.CCC_DataSource_ColumnDataTable)
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(12, 396)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(466, 32)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "NOTE: Any formatting attributes specified here will be used as default values whe" & _
    "n the column is used in a report." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'UiGroupBox2
        '
        Me.UiGroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiGroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.UiGroupBox2.Controls.Add(Me.grpOrientation)
        Me.UiGroupBox2.Controls.Add(Me.clrLabelBackColour)
        Me.UiGroupBox2.Controls.Add(Me.clrLabelFontColour)
        Me.UiGroupBox2.Controls.Add(Me.grpLabelAlign)
        Me.UiGroupBox2.Controls.Add(Me.lblLabelFontStyle)
        Me.UiGroupBox2.Controls.Add(Me.lblLabelFontSize)
        Me.UiGroupBox2.Controls.Add(Me.lblLabelFontColour)
        Me.UiGroupBox2.Controls.Add(Me.lblLabelBackColour)
        Me.UiGroupBox2.Controls.Add(Me.lblLabelFontName)
        Me.UiGroupBox2.Controls.Add(Me.fpLabelFont)
        Me.UiGroupBox2.Controls.Add(Me.txtLabelFontSize)
        Me.UiGroupBox2.Controls.Add(Me.chkLabelFontBold)
        Me.UiGroupBox2.Controls.Add(Me.chkLabelFontUnderline)
        Me.UiGroupBox2.Controls.Add(Me.chkLabelFontItalic)
        Me.UiGroupBox2.Location = New System.Drawing.Point(0, 243)
        Me.UiGroupBox2.Name = "UiGroupBox2"
        Me.UiGroupBox2.Size = New System.Drawing.Size(480, 148)
        Me.UiGroupBox2.TabIndex = 0
        Me.UiGroupBox2.Text = "Label Attributes"
        '
        'grpOrientation
        '
        Me.grpOrientation.BackColor = System.Drawing.Color.Transparent
        Me.grpOrientation.BindableValue = New Integer?(0)
        Me.grpOrientation.Controls.Add(Me.optOrientationRight)
        Me.grpOrientation.Controls.Add(Me.optOrientationLeft)
        Me.grpOrientation.Controls.Add(Me.optOrientationNormal)
        Me.grpOrientation.DataBindings.Add(New System.Windows.Forms.Binding("BindableValue", Me.FENSALIX_DataSource_ColumnDataTableBindingSource, "LabelOrientationID", True))
        Me.grpOrientation.Location = New System.Drawing.Point(12, 95)
        Me.grpOrientation.Name = "grpOrientation"
        Me.grpOrientation.Size = New System.Drawing.Size(127, 44)
        Me.grpOrientation.TabIndex = 14
        Me.grpOrientation.Tag = ControlExtensionProperites1
        Me.grpOrientation.Text = "Orientation"
        '
        'optOrientationRight
        '
        Me.optOrientationRight.BackColor = System.Drawing.Color.Yellow
        Me.optOrientationRight.Image = CType(resources.GetObject("optOrientationRight.Image"), System.Drawing.Image)
        Me.optOrientationRight.ImageSize = New System.Drawing.Size(29, 22)
        Me.optOrientationRight.Location = New System.Drawing.Point(119, 12)
        Me.optOrientationRight.Name = "optOrientationRight"
        Me.optOrientationRight.OptionValue = New Integer?(2)
        Me.optOrientationRight.Size = New System.Drawing.Size(45, 28)
        Me.optOrientationRight.TabIndex = 2
        Me.optOrientationRight.Text = "Right side"
        Me.optOrientationRight.Visible = False
        '
        'optOrientationLeft
        '
        Me.optOrientationLeft.Image = CType(resources.GetObject("optOrientationLeft.Image"), System.Drawing.Image)
        Me.optOrientationLeft.ImageSize = New System.Drawing.Size(29, 22)
        Me.optOrientationLeft.Location = New System.Drawing.Point(68, 13)
        Me.optOrientationLeft.Name = "optOrientationLeft"
        Me.optOrientationLeft.OptionValue = New Integer?(1)
        Me.optOrientationLeft.Size = New System.Drawing.Size(45, 28)
        Me.optOrientationLeft.TabIndex = 1
        Me.optOrientationLeft.Text = "Left Side"
        '
        'optOrientationNormal
        '
        Me.optOrientationNormal.Checked = True
        Me.optOrientationNormal.Image = CType(resources.GetObject("optOrientationNormal.Image"), System.Drawing.Image)
        Me.optOrientationNormal.ImageSize = New System.Drawing.Size(29, 22)
        Me.optOrientationNormal.Location = New System.Drawing.Point(14, 12)
        Me.optOrientationNormal.Name = "optOrientationNormal"
        Me.optOrientationNormal.OptionValue = New Integer?(0)
        Me.optOrientationNormal.Size = New System.Drawing.Size(46, 28)
        Me.optOrientationNormal.TabIndex = 0
        Me.optOrientationNormal.TabStop = True
        Me.optOrientationNormal.Text = "Normal"
        '
        'clrLabelBackColour
        '
        Me.clrLabelBackColour.BackColor = System.Drawing.Color.Transparent
        Me.clrLabelBackColour.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_DataSource_ColumnDataTableBindingSource, "LabelBackColour", True))
        Me.clrLabelBackColour.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clrLabelBackColour.Location = New System.Drawing.Point(338, 62)
        Me.clrLabelBackColour.Name = "clrLabelBackColour"
        Me.clrLabelBackColour.Size = New System.Drawing.Size(126, 30)
        Me.clrLabelBackColour.TabIndex = 13
        Me.clrLabelBackColour.Value = New Integer?(0)
        '
        'clrLabelFontColour
        '
        Me.clrLabelFontColour.BackColor = System.Drawing.Color.Transparent
        Me.clrLabelFontColour.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_DataSource_ColumnDataTableBindingSource, "LabelFontColour", True))
        Me.clrLabelFontColour.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clrLabelFontColour.Location = New System.Drawing.Point(80, 62)
        Me.clrLabelFontColour.Name = "clrLabelFontColour"
        Me.clrLabelFontColour.Size = New System.Drawing.Size(126, 30)
        Me.clrLabelFontColour.TabIndex = 11
        Me.clrLabelFontColour.Value = New Integer?(0)
        '
        'grpLabelAlign
        '
        Me.grpLabelAlign.BackColor = System.Drawing.Color.Transparent
        Me.grpLabelAlign.BindableValue = New Integer?(0)
        Me.grpLabelAlign.Controls.Add(Me.optLabelAlignRight)
        Me.grpLabelAlign.Controls.Add(Me.optLabelAlignCentre)
        Me.grpLabelAlign.Controls.Add(Me.optLabelAlignLeft)
        Me.grpLabelAlign.DataBindings.Add(New System.Windows.Forms.Binding("BindableValue", Me.FENSALIX_DataSource_ColumnDataTableBindingSource, "LabelAlignID", True))
        Me.grpLabelAlign.Location = New System.Drawing.Point(329, 96)
        Me.grpLabelAlign.Name = "grpLabelAlign"
        Me.grpLabelAlign.Size = New System.Drawing.Size(135, 43)
        Me.grpLabelAlign.TabIndex = 15
        Me.grpLabelAlign.Text = "Label Alignment"
        '
        'optLabelAlignRight
        '
        Me.optLabelAlignRight.BackColor = System.Drawing.Color.Transparent
        Me.optLabelAlignRight.ImageIndex = 2
        Me.optLabelAlignRight.ImageList = Me.ImageList1
        Me.optLabelAlignRight.ImageSize = New System.Drawing.Size(14, 11)
        Me.optLabelAlignRight.Location = New System.Drawing.Point(93, 17)
        Me.optLabelAlignRight.Name = "optLabelAlignRight"
        Me.optLabelAlignRight.OptionValue = New Integer?(2)
        Me.optLabelAlignRight.Size = New System.Drawing.Size(30, 21)
        Me.optLabelAlignRight.TabIndex = 2
        Me.optLabelAlignRight.Text = "Right"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Silver
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        '
        'optLabelAlignCentre
        '
        Me.optLabelAlignCentre.ImageIndex = 1
        Me.optLabelAlignCentre.ImageList = Me.ImageList1
        Me.optLabelAlignCentre.ImageSize = New System.Drawing.Size(14, 11)
        Me.optLabelAlignCentre.Location = New System.Drawing.Point(55, 17)
        Me.optLabelAlignCentre.Name = "optLabelAlignCentre"
        Me.optLabelAlignCentre.OptionValue = New Integer?(1)
        Me.optLabelAlignCentre.Size = New System.Drawing.Size(31, 21)
        Me.optLabelAlignCentre.TabIndex = 1
        Me.optLabelAlignCentre.Text = "Centre"
        '
        'optLabelAlignLeft
        '
        Me.optLabelAlignLeft.ImageIndex = 0
        Me.optLabelAlignLeft.ImageList = Me.ImageList1
        Me.optLabelAlignLeft.ImageSize = New System.Drawing.Size(14, 11)
        Me.optLabelAlignLeft.Location = New System.Drawing.Point(17, 17)
        Me.optLabelAlignLeft.Name = "optLabelAlignLeft"
        Me.optLabelAlignLeft.OptionValue = New Integer?(0)
        Me.optLabelAlignLeft.Size = New System.Drawing.Size(31, 21)
        Me.optLabelAlignLeft.TabIndex = 0
        Me.optLabelAlignLeft.Text = "Left"
        '
        'lblLabelFontStyle
        '
        Me.lblLabelFontStyle.BackColor = System.Drawing.Color.Transparent
        Me.lblLabelFontStyle.Location = New System.Drawing.Point(9, 42)
        Me.lblLabelFontStyle.Name = "lblLabelFontStyle"
        Me.lblLabelFontStyle.Size = New System.Drawing.Size(61, 21)
        Me.lblLabelFontStyle.TabIndex = 5
        Me.lblLabelFontStyle.Text = "Font Style:"
        Me.lblLabelFontStyle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLabelFontSize
        '
        Me.lblLabelFontSize.BackColor = System.Drawing.Color.Transparent
        Me.lblLabelFontSize.Location = New System.Drawing.Point(353, 16)
        Me.lblLabelFontSize.Name = "lblLabelFontSize"
        Me.lblLabelFontSize.Size = New System.Drawing.Size(57, 22)
        Me.lblLabelFontSize.TabIndex = 3
        Me.lblLabelFontSize.Text = "Font Size:"
        Me.lblLabelFontSize.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLabelFontColour
        '
        Me.lblLabelFontColour.BackColor = System.Drawing.Color.Transparent
        Me.lblLabelFontColour.Location = New System.Drawing.Point(9, 67)
        Me.lblLabelFontColour.Name = "lblLabelFontColour"
        Me.lblLabelFontColour.Size = New System.Drawing.Size(67, 21)
        Me.lblLabelFontColour.TabIndex = 10
        Me.lblLabelFontColour.Text = "Font Colour:"
        Me.lblLabelFontColour.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLabelBackColour
        '
        Me.lblLabelBackColour.BackColor = System.Drawing.Color.Transparent
        Me.lblLabelBackColour.Location = New System.Drawing.Point(264, 67)
        Me.lblLabelBackColour.Name = "lblLabelBackColour"
        Me.lblLabelBackColour.Size = New System.Drawing.Size(67, 21)
        Me.lblLabelBackColour.TabIndex = 12
        Me.lblLabelBackColour.Text = "Back Colour:"
        Me.lblLabelBackColour.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLabelFontName
        '
        Me.lblLabelFontName.BackColor = System.Drawing.Color.Transparent
        Me.lblLabelFontName.Location = New System.Drawing.Point(9, 16)
        Me.lblLabelFontName.Name = "lblLabelFontName"
        Me.lblLabelFontName.Size = New System.Drawing.Size(66, 22)
        Me.lblLabelFontName.TabIndex = 1
        Me.lblLabelFontName.Text = "Font Name:"
        Me.lblLabelFontName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'fpLabelFont
        '
        Me.fpLabelFont.AllowChangeFontSize = False
        Me.fpLabelFont.BindableValue = Nothing
        Me.fpLabelFont.DataBindings.Add(New System.Windows.Forms.Binding("BindableValue", Me.FENSALIX_DataSource_ColumnDataTableBindingSource, "LabelFontName", True))
        Me.fpLabelFont.DropListFont = New System.Drawing.Font("Tahoma", 10.0!)
        Me.fpLabelFont.FontDialogSelectedFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fpLabelFont.HasText = False
        Me.fpLabelFont.Location = New System.Drawing.Point(80, 16)
        Me.fpLabelFont.Name = "fpLabelFont"
        Me.fpLabelFont.Size = New System.Drawing.Size(202, 20)
        Me.fpLabelFont.TabIndex = 2
        '
        'txtLabelFontSize
        '
        Me.txtLabelFontSize.DataBindings.Add(New System.Windows.Forms.Binding("BindableValue", Me.FENSALIX_DataSource_ColumnDataTableBindingSource, "LabelFontSize", True))
        Me.txtLabelFontSize.Location = New System.Drawing.Point(416, 17)
        Me.txtLabelFontSize.Maximum = 32
        Me.txtLabelFontSize.Minimum = 6
        Me.txtLabelFontSize.Name = "txtLabelFontSize"
        Me.txtLabelFontSize.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.SetToMinimumValue
        Me.txtLabelFontSize.Size = New System.Drawing.Size(48, 20)
        Me.txtLabelFontSize.TabIndex = 4
        Me.txtLabelFontSize.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtLabelFontSize.Value = 8
        '
        'chkLabelFontBold
        '
        Me.chkLabelFontBold.BackColor = System.Drawing.Color.Transparent
        Me.chkLabelFontBold.DataBindings.Add(New System.Windows.Forms.Binding("BindableValue", Me.FENSALIX_DataSource_ColumnDataTableBindingSource, "LabelIsBold", True))
        Me.chkLabelFontBold.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLabelFontBold.Location = New System.Drawing.Point(80, 42)
        Me.chkLabelFontBold.Name = "chkLabelFontBold"
        Me.chkLabelFontBold.Size = New System.Drawing.Size(56, 21)
        Me.chkLabelFontBold.TabIndex = 6
        Me.chkLabelFontBold.Text = "Bold"
        '
        'chkLabelFontUnderline
        '
        Me.chkLabelFontUnderline.BackColor = System.Drawing.Color.Transparent
        Me.chkLabelFontUnderline.DataBindings.Add(New System.Windows.Forms.Binding("BindableValue", Me.FENSALIX_DataSource_ColumnDataTableBindingSource, "LabelIsUnderline", True))
        Me.chkLabelFontUnderline.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLabelFontUnderline.Location = New System.Drawing.Point(210, 42)
        Me.chkLabelFontUnderline.Name = "chkLabelFontUnderline"
        Me.chkLabelFontUnderline.Size = New System.Drawing.Size(72, 21)
        Me.chkLabelFontUnderline.TabIndex = 8
        Me.chkLabelFontUnderline.Text = "Underline"
        '
        'chkLabelFontItalic
        '
        Me.chkLabelFontItalic.BackColor = System.Drawing.Color.Transparent
        Me.chkLabelFontItalic.DataBindings.Add(New System.Windows.Forms.Binding("BindableValue", Me.FENSALIX_DataSource_ColumnDataTableBindingSource, "LabelIsItalic", True))
        Me.chkLabelFontItalic.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLabelFontItalic.Location = New System.Drawing.Point(149, 42)
        Me.chkLabelFontItalic.Name = "chkLabelFontItalic"
        Me.chkLabelFontItalic.Size = New System.Drawing.Size(48, 21)
        Me.chkLabelFontItalic.TabIndex = 7
        Me.chkLabelFontItalic.Text = "Italic"
        '
        'UiGroupBox1
        '
        Me.UiGroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiGroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.UiGroupBox1.Controls.Add(Me.clrTextBackColour)
        Me.UiGroupBox1.Controls.Add(Me.clrTextFontColour)
        Me.UiGroupBox1.Controls.Add(Me.grpTextAlign)
        Me.UiGroupBox1.Controls.Add(Me.grpCaseToEnforce)
        Me.UiGroupBox1.Controls.Add(Me.lblFontStyle)
        Me.UiGroupBox1.Controls.Add(Me.lblFontSize)
        Me.UiGroupBox1.Controls.Add(Me.lblFontColour)
        Me.UiGroupBox1.Controls.Add(Me.lblBackColour)
        Me.UiGroupBox1.Controls.Add(Me.lblFontName)
        Me.UiGroupBox1.Controls.Add(Me.fpTextFont)
        Me.UiGroupBox1.Controls.Add(Me.txtTextFontSize)
        Me.UiGroupBox1.Controls.Add(Me.chkTextFontBold)
        Me.UiGroupBox1.Controls.Add(Me.chkTextFontUnderline)
        Me.UiGroupBox1.Controls.Add(Me.grpFormat)
        Me.UiGroupBox1.Controls.Add(Me.chkTextFontItalic)
        Me.UiGroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.UiGroupBox1.Name = "UiGroupBox1"
        Me.UiGroupBox1.Size = New System.Drawing.Size(480, 237)
        Me.UiGroupBox1.TabIndex = 0
        Me.UiGroupBox1.Text = "Text Attributes"
        '
        'clrTextBackColour
        '
        Me.clrTextBackColour.BackColor = System.Drawing.Color.Transparent
        Me.clrTextBackColour.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_DataSource_ColumnDataTableBindingSource, "TextBackColour", True))
        Me.clrTextBackColour.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clrTextBackColour.Location = New System.Drawing.Point(338, 61)
        Me.clrTextBackColour.Name = "clrTextBackColour"
        Me.clrTextBackColour.Size = New System.Drawing.Size(126, 30)
        Me.clrTextBackColour.TabIndex = 11
        Me.clrTextBackColour.Value = New Integer?(0)
        '
        'clrTextFontColour
        '
        Me.clrTextFontColour.BackColor = System.Drawing.Color.Transparent
        Me.clrTextFontColour.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_DataSource_ColumnDataTableBindingSource, "TextFontColour", True))
        Me.clrTextFontColour.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clrTextFontColour.Location = New System.Drawing.Point(80, 61)
        Me.clrTextFontColour.Name = "clrTextFontColour"
        Me.clrTextFontColour.Size = New System.Drawing.Size(126, 30)
        Me.clrTextFontColour.TabIndex = 9
        Me.clrTextFontColour.Value = New Integer?(0)
        '
        'grpTextAlign
        '
        Me.grpTextAlign.BackColor = System.Drawing.Color.Transparent
        Me.grpTextAlign.BindableValue = New Integer?(0)
        Me.grpTextAlign.Controls.Add(Me.optTextAlignRight)
        Me.grpTextAlign.Controls.Add(Me.optTextAlignCentre)
        Me.grpTextAlign.Controls.Add(Me.optTextAlignLeft)
        Me.grpTextAlign.DataBindings.Add(New System.Windows.Forms.Binding("BindableValue", Me.FENSALIX_DataSource_ColumnDataTableBindingSource, "TextAlignID", True))
        Me.grpTextAlign.Location = New System.Drawing.Point(338, 93)
        Me.grpTextAlign.Name = "grpTextAlign"
        Me.grpTextAlign.Size = New System.Drawing.Size(126, 41)
        Me.grpTextAlign.TabIndex = 13
        Me.grpTextAlign.Text = "Text Alignment"
        '
        'optTextAlignRight
        '
        Me.optTextAlignRight.BackColor = System.Drawing.Color.Transparent
        Me.optTextAlignRight.ImageIndex = 2
        Me.optTextAlignRight.ImageList = Me.ImageList1
        Me.optTextAlignRight.ImageSize = New System.Drawing.Size(14, 11)
        Me.optTextAlignRight.Location = New System.Drawing.Point(88, 14)
        Me.optTextAlignRight.Name = "optTextAlignRight"
        Me.optTextAlignRight.OptionValue = New Integer?(2)
        Me.optTextAlignRight.Size = New System.Drawing.Size(30, 21)
        Me.optTextAlignRight.TabIndex = 2
        Me.optTextAlignRight.Tag = ""
        Me.optTextAlignRight.Text = "Right"
        '
        'optTextAlignCentre
        '
        Me.optTextAlignCentre.ImageIndex = 1
        Me.optTextAlignCentre.ImageList = Me.ImageList1
        Me.optTextAlignCentre.ImageSize = New System.Drawing.Size(14, 11)
        Me.optTextAlignCentre.Location = New System.Drawing.Point(50, 14)
        Me.optTextAlignCentre.Name = "optTextAlignCentre"
        Me.optTextAlignCentre.OptionValue = New Integer?(1)
        Me.optTextAlignCentre.Size = New System.Drawing.Size(30, 21)
        Me.optTextAlignCentre.TabIndex = 1
        Me.optTextAlignCentre.Tag = ""
        Me.optTextAlignCentre.Text = "Centre"
        '
        'optTextAlignLeft
        '
        Me.optTextAlignLeft.ImageIndex = 0
        Me.optTextAlignLeft.ImageList = Me.ImageList1
        Me.optTextAlignLeft.ImageSize = New System.Drawing.Size(14, 11)
        Me.optTextAlignLeft.Location = New System.Drawing.Point(12, 14)
        Me.optTextAlignLeft.Name = "optTextAlignLeft"
        Me.optTextAlignLeft.OptionValue = New Integer?(0)
        Me.optTextAlignLeft.Size = New System.Drawing.Size(30, 21)
        Me.optTextAlignLeft.TabIndex = 0
        Me.optTextAlignLeft.Tag = ""
        Me.optTextAlignLeft.Text = "Left"
        '
        'grpCaseToEnforce
        '
        Me.grpCaseToEnforce.BackColor = System.Drawing.Color.Transparent
        Me.grpCaseToEnforce.BindableValue = New Integer?(0)
        Me.grpCaseToEnforce.Controls.Add(Me.optTextColumnCaseGlobal)
        Me.grpCaseToEnforce.Controls.Add(Me.optTextColumnCaseMixed)
        Me.grpCaseToEnforce.Controls.Add(Me.optTextColumnCaseUPPER)
        Me.grpCaseToEnforce.Controls.Add(Me.optTextColumnCaseNone)
        Me.grpCaseToEnforce.Controls.Add(Me.optTextColumnCaselower)
        Me.grpCaseToEnforce.DataBindings.Add(New System.Windows.Forms.Binding("BindableValue", Me.FENSALIX_DataSource_ColumnDataTableBindingSource, "TextCaseID", True))
        Me.grpCaseToEnforce.Location = New System.Drawing.Point(12, 93)
        Me.grpCaseToEnforce.Name = "grpCaseToEnforce"
        Me.grpCaseToEnforce.Size = New System.Drawing.Size(320, 41)
        Me.grpCaseToEnforce.TabIndex = 12
        Me.grpCaseToEnforce.Text = "Case to Enforce"
        '
        'optTextColumnCaseGlobal
        '
        Me.optTextColumnCaseGlobal.Location = New System.Drawing.Point(264, 14)
        Me.optTextColumnCaseGlobal.Name = "optTextColumnCaseGlobal"
        Me.optTextColumnCaseGlobal.Size = New System.Drawing.Size(50, 21)
        Me.optTextColumnCaseGlobal.TabIndex = 4
        Me.optTextColumnCaseGlobal.Tag = "5"
        Me.optTextColumnCaseGlobal.Text = "Global"
        '
        'optTextColumnCaseMixed
        '
        Me.optTextColumnCaseMixed.Location = New System.Drawing.Point(182, 14)
        Me.optTextColumnCaseMixed.Name = "optTextColumnCaseMixed"
        Me.optTextColumnCaseMixed.Size = New System.Drawing.Size(75, 21)
        Me.optTextColumnCaseMixed.TabIndex = 3
        Me.optTextColumnCaseMixed.Tag = "4"
        Me.optTextColumnCaseMixed.Text = "Mixed Case"
        '
        'optTextColumnCaseUPPER
        '
        Me.optTextColumnCaseUPPER.Location = New System.Drawing.Point(70, 14)
        Me.optTextColumnCaseUPPER.Name = "optTextColumnCaseUPPER"
        Me.optTextColumnCaseUPPER.Size = New System.Drawing.Size(53, 21)
        Me.optTextColumnCaseUPPER.TabIndex = 1
        Me.optTextColumnCaseUPPER.Tag = "2"
        Me.optTextColumnCaseUPPER.Text = "UPPER"
        '
        'optTextColumnCaseNone
        '
        Me.optTextColumnCaseNone.Location = New System.Drawing.Point(16, 14)
        Me.optTextColumnCaseNone.Name = "optTextColumnCaseNone"
        Me.optTextColumnCaseNone.Size = New System.Drawing.Size(47, 21)
        Me.optTextColumnCaseNone.TabIndex = 0
        Me.optTextColumnCaseNone.Tag = "1"
        Me.optTextColumnCaseNone.Text = "NoNe"
        '
        'optTextColumnCaselower
        '
        Me.optTextColumnCaselower.Location = New System.Drawing.Point(131, 14)
        Me.optTextColumnCaselower.Name = "optTextColumnCaselower"
        Me.optTextColumnCaselower.Size = New System.Drawing.Size(44, 21)
        Me.optTextColumnCaselower.TabIndex = 2
        Me.optTextColumnCaselower.Tag = "3"
        Me.optTextColumnCaselower.Text = "lower"
        '
        'lblFontStyle
        '
        Me.lblFontStyle.BackColor = System.Drawing.Color.Transparent
        Me.lblFontStyle.Location = New System.Drawing.Point(9, 41)
        Me.lblFontStyle.Name = "lblFontStyle"
        Me.lblFontStyle.Size = New System.Drawing.Size(61, 21)
        Me.lblFontStyle.TabIndex = 4
        Me.lblFontStyle.Text = "Font Style:"
        Me.lblFontStyle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFontSize
        '
        Me.lblFontSize.BackColor = System.Drawing.Color.Transparent
        Me.lblFontSize.Location = New System.Drawing.Point(353, 15)
        Me.lblFontSize.Name = "lblFontSize"
        Me.lblFontSize.Size = New System.Drawing.Size(57, 22)
        Me.lblFontSize.TabIndex = 2
        Me.lblFontSize.Text = "Font Size:"
        Me.lblFontSize.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFontColour
        '
        Me.lblFontColour.BackColor = System.Drawing.Color.Transparent
        Me.lblFontColour.Location = New System.Drawing.Point(9, 66)
        Me.lblFontColour.Name = "lblFontColour"
        Me.lblFontColour.Size = New System.Drawing.Size(67, 21)
        Me.lblFontColour.TabIndex = 8
        Me.lblFontColour.Text = "Font Colour:"
        Me.lblFontColour.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBackColour
        '
        Me.lblBackColour.BackColor = System.Drawing.Color.Transparent
        Me.lblBackColour.Location = New System.Drawing.Point(265, 66)
        Me.lblBackColour.Name = "lblBackColour"
        Me.lblBackColour.Size = New System.Drawing.Size(67, 21)
        Me.lblBackColour.TabIndex = 10
        Me.lblBackColour.Text = "Back Colour:"
        Me.lblBackColour.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFontName
        '
        Me.lblFontName.BackColor = System.Drawing.Color.Transparent
        Me.lblFontName.Location = New System.Drawing.Point(9, 15)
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
        Me.fpTextFont.DataBindings.Add(New System.Windows.Forms.Binding("BindableValue", Me.FENSALIX_DataSource_ColumnDataTableBindingSource, "TextFontName", True))
        Me.fpTextFont.DropListFont = New System.Drawing.Font("Tahoma", 10.0!)
        Me.fpTextFont.FontDialogSelectedFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fpTextFont.HasText = False
        Me.fpTextFont.Location = New System.Drawing.Point(80, 15)
        Me.fpTextFont.Name = "fpTextFont"
        Me.fpTextFont.Size = New System.Drawing.Size(202, 20)
        Me.fpTextFont.TabIndex = 1
        '
        'txtTextFontSize
        '
        Me.txtTextFontSize.DataBindings.Add(New System.Windows.Forms.Binding("BindableValue", Me.FENSALIX_DataSource_ColumnDataTableBindingSource, "TextFontSize", True))
        Me.txtTextFontSize.Location = New System.Drawing.Point(416, 16)
        Me.txtTextFontSize.Maximum = 32
        Me.txtTextFontSize.Minimum = 6
        Me.txtTextFontSize.Name = "txtTextFontSize"
        Me.txtTextFontSize.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.SetToMinimumValue
        Me.txtTextFontSize.Size = New System.Drawing.Size(48, 20)
        Me.txtTextFontSize.TabIndex = 3
        Me.txtTextFontSize.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtTextFontSize.Value = 8
        '
        'chkTextFontBold
        '
        Me.chkTextFontBold.BackColor = System.Drawing.Color.Transparent
        Me.chkTextFontBold.DataBindings.Add(New System.Windows.Forms.Binding("BindableValue", Me.FENSALIX_DataSource_ColumnDataTableBindingSource, "TextIsBold", True))
        Me.chkTextFontBold.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTextFontBold.Location = New System.Drawing.Point(80, 41)
        Me.chkTextFontBold.Name = "chkTextFontBold"
        Me.chkTextFontBold.Size = New System.Drawing.Size(56, 21)
        Me.chkTextFontBold.TabIndex = 5
        Me.chkTextFontBold.Text = "Bold"
        '
        'chkTextFontUnderline
        '
        Me.chkTextFontUnderline.BackColor = System.Drawing.Color.Transparent
        Me.chkTextFontUnderline.DataBindings.Add(New System.Windows.Forms.Binding("BindableValue", Me.FENSALIX_DataSource_ColumnDataTableBindingSource, "TextIsUnderline", True))
        Me.chkTextFontUnderline.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTextFontUnderline.Location = New System.Drawing.Point(210, 41)
        Me.chkTextFontUnderline.Name = "chkTextFontUnderline"
        Me.chkTextFontUnderline.Size = New System.Drawing.Size(72, 21)
        Me.chkTextFontUnderline.TabIndex = 7
        Me.chkTextFontUnderline.Text = "Underline"
        '
        'grpFormat
        '
        Me.grpFormat.BackColor = System.Drawing.Color.Transparent
        Me.grpFormat.Controls.Add(Me.optNoFormat)
        Me.grpFormat.Controls.Add(Me.txtTextCustomFormat)
        Me.grpFormat.Controls.Add(Me.cboTextStandardFormats)
        Me.grpFormat.Controls.Add(Me.optTextColumnFormatCustom)
        Me.grpFormat.Controls.Add(Me.optTextColumnFormatStandard)
        Me.grpFormat.Location = New System.Drawing.Point(12, 138)
        Me.grpFormat.Name = "grpFormat"
        Me.grpFormat.Size = New System.Drawing.Size(452, 93)
        Me.grpFormat.TabIndex = 14
        Me.grpFormat.Text = " Format"
        '
        'optNoFormat
        '
        Me.optNoFormat.Location = New System.Drawing.Point(16, 17)
        Me.optNoFormat.Name = "optNoFormat"
        Me.optNoFormat.Size = New System.Drawing.Size(48, 21)
        Me.optNoFormat.TabIndex = 0
        Me.optNoFormat.Text = "None"
        '
        'txtTextCustomFormat
        '
        Me.txtTextCustomFormat.Enabled = False
        Me.txtTextCustomFormat.Location = New System.Drawing.Point(144, 64)
        Me.txtTextCustomFormat.Name = "txtTextCustomFormat"
        Me.txtTextCustomFormat.Size = New System.Drawing.Size(300, 20)
        Me.txtTextCustomFormat.TabIndex = 4
        Me.txtTextCustomFormat.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'cboTextStandardFormats
        '
        Me.cboTextStandardFormats.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboTextStandardFormats.ComboStyle = Janus.Windows.GridEX.ComboStyle.DropDownList
        cboTextStandardFormats_DesignTimeLayout.LayoutString = resources.GetString("cboTextStandardFormats_DesignTimeLayout.LayoutString")
        Me.cboTextStandardFormats.DesignTimeLayout = cboTextStandardFormats_DesignTimeLayout
        Me.cboTextStandardFormats.DisplayMember = "Description"
        Me.cboTextStandardFormats.Enabled = False
        Me.cboTextStandardFormats.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTextStandardFormats.Location = New System.Drawing.Point(144, 39)
        Me.cboTextStandardFormats.Name = "cboTextStandardFormats"
        Me.cboTextStandardFormats.SelectedIndex = -1
        Me.cboTextStandardFormats.SelectedItem = Nothing
        Me.cboTextStandardFormats.Size = New System.Drawing.Size(300, 21)
        Me.cboTextStandardFormats.TabIndex = 2
        Me.cboTextStandardFormats.ValueMember = "ColumnFormatExpression"
        '
        'optTextColumnFormatCustom
        '
        Me.optTextColumnFormatCustom.Location = New System.Drawing.Point(16, 64)
        Me.optTextColumnFormatCustom.Name = "optTextColumnFormatCustom"
        Me.optTextColumnFormatCustom.Size = New System.Drawing.Size(104, 21)
        Me.optTextColumnFormatCustom.TabIndex = 3
        Me.optTextColumnFormatCustom.Text = "Custom Format:"
        '
        'optTextColumnFormatStandard
        '
        Me.optTextColumnFormatStandard.Location = New System.Drawing.Point(16, 41)
        Me.optTextColumnFormatStandard.Name = "optTextColumnFormatStandard"
        Me.optTextColumnFormatStandard.Size = New System.Drawing.Size(120, 21)
        Me.optTextColumnFormatStandard.TabIndex = 1
        Me.optTextColumnFormatStandard.Text = "Standard Format:"
        '
        'chkTextFontItalic
        '
        Me.chkTextFontItalic.BackColor = System.Drawing.Color.Transparent
        Me.chkTextFontItalic.DataBindings.Add(New System.Windows.Forms.Binding("BindableValue", Me.FENSALIX_DataSource_ColumnDataTableBindingSource, "TextIsItalic", True))
        Me.chkTextFontItalic.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTextFontItalic.Location = New System.Drawing.Point(149, 41)
        Me.chkTextFontItalic.Name = "chkTextFontItalic"
        Me.chkTextFontItalic.Size = New System.Drawing.Size(48, 21)
        Me.chkTextFontItalic.TabIndex = 6
        Me.chkTextFontItalic.Text = "Italic"
        '
        'FENSALIXColumnFormatControls
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.UiGroupBox2)
        Me.Controls.Add(Me.UiGroupBox1)
        Me.Name = "FENSALIXColumnFormatControls"
        Me.Size = New System.Drawing.Size(481, 445)
        CType(Me.FENSALIX_DataSource_ColumnDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox2.ResumeLayout(False)
        Me.UiGroupBox2.PerformLayout()
        CType(Me.grpOrientation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOrientation.ResumeLayout(False)
        CType(Me.grpLabelAlign, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLabelAlign.ResumeLayout(False)
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox1.ResumeLayout(False)
        Me.UiGroupBox1.PerformLayout()
        CType(Me.grpTextAlign, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpTextAlign.ResumeLayout(False)
        CType(Me.grpCaseToEnforce, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCaseToEnforce.ResumeLayout(False)
        CType(Me.grpFormat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFormat.ResumeLayout(False)
        Me.grpFormat.PerformLayout()
        CType(Me.cboTextStandardFormats, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FENSALIX_DataSource_ColumnDataTableBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents UiGroupBox2 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents grpOrientation As EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox
    Friend WithEvents optOrientationRight As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Friend WithEvents optOrientationLeft As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Friend WithEvents optOrientationNormal As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Friend WithEvents clrLabelBackColour As EvlaVan.TorbeRel.BrivaBex.CCCColourPicker
    Friend WithEvents clrLabelFontColour As EvlaVan.TorbeRel.BrivaBex.CCCColourPicker
    Friend WithEvents grpLabelAlign As EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox
    Friend WithEvents optLabelAlignRight As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Friend WithEvents optLabelAlignCentre As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Friend WithEvents optLabelAlignLeft As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Friend WithEvents lblLabelFontStyle As System.Windows.Forms.Label
    Friend WithEvents lblLabelFontSize As System.Windows.Forms.Label
    Friend WithEvents lblLabelFontColour As System.Windows.Forms.Label
    Friend WithEvents lblLabelBackColour As System.Windows.Forms.Label
    Friend WithEvents lblLabelFontName As System.Windows.Forms.Label
    Friend WithEvents fpLabelFont As EvlaVan.TorbeRel.BrivaBex.FENSALIXFontPicker
    Friend WithEvents txtLabelFontSize As Janus.Windows.GridEX.EditControls.IntegerUpDown
    Friend WithEvents chkLabelFontBold As EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox
    Friend WithEvents chkLabelFontUnderline As EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox
    Friend WithEvents chkLabelFontItalic As EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox
    Friend WithEvents UiGroupBox1 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents clrTextBackColour As EvlaVan.TorbeRel.BrivaBex.CCCColourPicker
    Friend WithEvents clrTextFontColour As EvlaVan.TorbeRel.BrivaBex.CCCColourPicker
    Friend WithEvents grpTextAlign As EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox
    Friend WithEvents optTextAlignRight As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Friend WithEvents optTextAlignCentre As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Friend WithEvents optTextAlignLeft As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Friend WithEvents grpCaseToEnforce As EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox
    Friend WithEvents optTextColumnCaseGlobal As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Friend WithEvents optTextColumnCaseMixed As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Friend WithEvents optTextColumnCaseUPPER As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Friend WithEvents optTextColumnCaseNone As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Friend WithEvents optTextColumnCaselower As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Friend WithEvents lblFontStyle As System.Windows.Forms.Label
    Friend WithEvents lblFontSize As System.Windows.Forms.Label
    Friend WithEvents lblFontColour As System.Windows.Forms.Label
    Friend WithEvents lblBackColour As System.Windows.Forms.Label
    Friend WithEvents lblFontName As System.Windows.Forms.Label
    Friend WithEvents fpTextFont As EvlaVan.TorbeRel.BrivaBex.FENSALIXFontPicker
    Friend WithEvents txtTextFontSize As Janus.Windows.GridEX.EditControls.IntegerUpDown
    Friend WithEvents chkTextFontBold As EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox
    Friend WithEvents chkTextFontUnderline As EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox
    Friend WithEvents grpFormat As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents optNoFormat As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Friend WithEvents txtTextCustomFormat As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents cboTextStandardFormats As Janus.Windows.GridEX.EditControls.MultiColumnCombo
    Friend WithEvents optTextColumnFormatCustom As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Friend WithEvents optTextColumnFormatStandard As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Friend WithEvents chkTextFontItalic As EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList

End Class
