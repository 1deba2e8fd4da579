<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCCriteriaFormForDates
    Inherits CCCbaseCriteriaForm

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
        Dim ControlExtensionProperites1 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites
        Dim ControlExtensionProperites2 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites
        Dim ControlExtensionProperites3 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites
        Me.CccGroupBox1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox
        Me.pnlEquals = New System.Windows.Forms.Panel
        Me.calenderDuringDateTime = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCalendarCombo
        Me.optBlank = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
        Me.txtEqualsPeriodNumber = New EvlaVan.TorbeRel.BrivaBex.FENSALIXIntegerUpDown
        Me.cmbEqualsAgoAhead = New System.Windows.Forms.ComboBox
        Me.optEqualsDuring = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
        Me.cmbEqualsPeriods = New System.Windows.Forms.ComboBox
        Me.optEqualsPeriods = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
        Me.CalendeEqualsDate = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCalendarCombo
        Me.optEqualsDate = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
        Me.pnlFrom = New System.Windows.Forms.Panel
        Me.txtFromPeriodNumber = New EvlaVan.TorbeRel.BrivaBex.FENSALIXIntegerUpDown
        Me.cmbFromAgoAhead = New System.Windows.Forms.ComboBox
        Me.optFromDate = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
        Me.optFromPeriod = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
        Me.cmbFromPeriod = New System.Windows.Forms.ComboBox
        Me.CalenderFromDate = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCalendarCombo
        Me.pnlTo = New System.Windows.Forms.Panel
        Me.txtToPeriodNumber = New EvlaVan.TorbeRel.BrivaBex.FENSALIXIntegerUpDown
        Me.optToDate = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
        Me.cmbToAgoAhead = New System.Windows.Forms.ComboBox
        Me.optToPeriod = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
        Me.cmbToPeriod = New System.Windows.Forms.ComboBox
        Me.CalenderToDate = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCalendarCombo
        Me.pnlBetween = New System.Windows.Forms.Panel
        Me.txtBetweenPeriodTo = New EvlaVan.TorbeRel.BrivaBex.FENSALIXIntegerUpDown
        Me.txtBetweenPeriodFrom = New EvlaVan.TorbeRel.BrivaBex.FENSALIXIntegerUpDown
        Me.cmbBetweenAgoAheadTo = New System.Windows.Forms.ComboBox
        Me.cmbBetweenAgoAheadFrom = New System.Windows.Forms.ComboBox
        Me.CalendarBetweenInDay = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCalendarCombo
        Me.optBetweenInDay = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.cmbBetweenPeriodTo = New System.Windows.Forms.ComboBox
        Me.cmbBetweenPeriodFrom = New System.Windows.Forms.ComboBox
        Me.optBetweenPeriods = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
        Me.CalenderBetweenTimeFrom = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCalendarCombo
        Me.optBetweenDates = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
        Me.CalenderBetweenTimeTo = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCalendarCombo
        Me.optBetweenTop = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
        Me.optToTop = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
        Me.optFromTop = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
        Me.CccGroupBox3 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox
        Me.pnlAdditionalPeriods = New System.Windows.Forms.Panel
        Me.cmbAdditional = New System.Windows.Forms.ComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.chkAdditionalPeriods = New System.Windows.Forms.CheckBox
        Me.chkBoxAdditionalValues = New System.Windows.Forms.CheckedListBox
        Me.pnlAdditionalTime = New System.Windows.Forms.Panel
        Me.Label8 = New System.Windows.Forms.Label
        Me.CalenderAdditionTimeTo = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCalendarCombo
        Me.CalenderAdditionTimeFrom = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCalendarCombo
        Me.chkAdditionalTime = New System.Windows.Forms.CheckBox
        Me.CccGroupBox2 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox
        Me.optEqualsTop = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
        CType(Me.CccGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CccGroupBox1.SuspendLayout()
        Me.pnlEquals.SuspendLayout()
        Me.pnlFrom.SuspendLayout()
        Me.pnlTo.SuspendLayout()
        Me.pnlBetween.SuspendLayout()
        CType(Me.CccGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CccGroupBox3.SuspendLayout()
        Me.pnlAdditionalPeriods.SuspendLayout()
        Me.pnlAdditionalTime.SuspendLayout()
        CType(Me.CccGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CccGroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(5, 485)
        '
        'CccGroupBox1
        '
        Me.CccGroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CccGroupBox1.BindableValue = Nothing
        Me.CccGroupBox1.Controls.Add(Me.pnlEquals)
        Me.CccGroupBox1.Controls.Add(Me.pnlFrom)
        Me.CccGroupBox1.Controls.Add(Me.pnlTo)
        Me.CccGroupBox1.Controls.Add(Me.pnlBetween)
        Me.CccGroupBox1.Location = New System.Drawing.Point(6, 25)
        Me.CccGroupBox1.Name = "CccGroupBox1"
        Me.CccGroupBox1.Size = New System.Drawing.Size(502, 156)
        Me.CccGroupBox1.TabIndex = 1001
        Me.CccGroupBox1.Tag = ControlExtensionProperites1
        '
        'pnlEquals
        '
        Me.pnlEquals.Controls.Add(Me.calenderDuringDateTime)
        Me.pnlEquals.Controls.Add(Me.optBlank)
        Me.pnlEquals.Controls.Add(Me.txtEqualsPeriodNumber)
        Me.pnlEquals.Controls.Add(Me.cmbEqualsAgoAhead)
        Me.pnlEquals.Controls.Add(Me.optEqualsDuring)
        Me.pnlEquals.Controls.Add(Me.cmbEqualsPeriods)
        Me.pnlEquals.Controls.Add(Me.optEqualsPeriods)
        Me.pnlEquals.Controls.Add(Me.CalendeEqualsDate)
        Me.pnlEquals.Controls.Add(Me.optEqualsDate)
        Me.pnlEquals.Location = New System.Drawing.Point(8, 33)
        Me.pnlEquals.Name = "pnlEquals"
        Me.pnlEquals.Size = New System.Drawing.Size(314, 119)
        Me.pnlEquals.TabIndex = 1008
        '
        'calenderDuringDateTime
        '
        Me.calenderDuringDateTime.CustomFormat = "dd-MM-yyyy"
        Me.calenderDuringDateTime.IsNullDate = True
        Me.calenderDuringDateTime.Location = New System.Drawing.Point(107, 90)
        Me.calenderDuringDateTime.Name = "calenderDuringDateTime"
        Me.calenderDuringDateTime.Size = New System.Drawing.Size(89, 21)
        Me.calenderDuringDateTime.TabIndex = 31
        Me.calenderDuringDateTime.Tag = "10c"
        '
        'optBlank
        '
        Me.optBlank.Location = New System.Drawing.Point(7, 7)
        Me.optBlank.Name = "optBlank"
        Me.optBlank.Size = New System.Drawing.Size(62, 22)
        Me.optBlank.TabIndex = 42
        Me.optBlank.Tag = "11"
        Me.optBlank.Text = "Is Blank"
        '
        'txtEqualsPeriodNumber
        '
        Me.txtEqualsPeriodNumber.Location = New System.Drawing.Point(107, 61)
        Me.txtEqualsPeriodNumber.Maximum = 2147483647
        Me.txtEqualsPeriodNumber.Minimum = -2147483648
        Me.txtEqualsPeriodNumber.Name = "txtEqualsPeriodNumber"
        Me.txtEqualsPeriodNumber.Size = New System.Drawing.Size(44, 21)
        Me.txtEqualsPeriodNumber.TabIndex = 41
        Me.txtEqualsPeriodNumber.Tag = "9c"
        '
        'cmbEqualsAgoAhead
        '
        Me.cmbEqualsAgoAhead.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEqualsAgoAhead.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbEqualsAgoAhead.FormattingEnabled = True
        Me.cmbEqualsAgoAhead.Items.AddRange(New Object() {"Ago", "Ahead"})
        Me.cmbEqualsAgoAhead.Location = New System.Drawing.Point(232, 61)
        Me.cmbEqualsAgoAhead.Name = "cmbEqualsAgoAhead"
        Me.cmbEqualsAgoAhead.Size = New System.Drawing.Size(58, 21)
        Me.cmbEqualsAgoAhead.TabIndex = 32
        Me.cmbEqualsAgoAhead.Tag = "9c"
        '
        'optEqualsDuring
        '
        Me.optEqualsDuring.Location = New System.Drawing.Point(7, 90)
        Me.optEqualsDuring.Name = "optEqualsDuring"
        Me.optEqualsDuring.Size = New System.Drawing.Size(95, 21)
        Me.optEqualsDuring.TabIndex = 30
        Me.optEqualsDuring.Tag = "10"
        Me.optEqualsDuring.Text = "During the day"
        '
        'cmbEqualsPeriods
        '
        Me.cmbEqualsPeriods.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEqualsPeriods.FormattingEnabled = True
        Me.cmbEqualsPeriods.Items.AddRange(New Object() {"Days", "Weeks", "Months"})
        Me.cmbEqualsPeriods.Location = New System.Drawing.Point(157, 61)
        Me.cmbEqualsPeriods.Name = "cmbEqualsPeriods"
        Me.cmbEqualsPeriods.Size = New System.Drawing.Size(67, 21)
        Me.cmbEqualsPeriods.TabIndex = 23
        Me.cmbEqualsPeriods.Tag = "9c"
        '
        'optEqualsPeriods
        '
        Me.optEqualsPeriods.Location = New System.Drawing.Point(7, 60)
        Me.optEqualsPeriods.Name = "optEqualsPeriods"
        Me.optEqualsPeriods.Size = New System.Drawing.Size(62, 23)
        Me.optEqualsPeriods.TabIndex = 7
        Me.optEqualsPeriods.Tag = "9"
        Me.optEqualsPeriods.Text = "Equals"
        '
        'CalendeEqualsDate
        '
        Me.CalendeEqualsDate.IsNullDate = True
        Me.CalendeEqualsDate.Location = New System.Drawing.Point(107, 33)
        Me.CalendeEqualsDate.Name = "CalendeEqualsDate"
        Me.CalendeEqualsDate.Size = New System.Drawing.Size(135, 21)
        Me.CalendeEqualsDate.TabIndex = 1
        Me.CalendeEqualsDate.Tag = "8c"
        '
        'optEqualsDate
        '
        Me.optEqualsDate.Location = New System.Drawing.Point(7, 32)
        Me.optEqualsDate.Name = "optEqualsDate"
        Me.optEqualsDate.Size = New System.Drawing.Size(62, 23)
        Me.optEqualsDate.TabIndex = 0
        Me.optEqualsDate.Tag = "8"
        Me.optEqualsDate.Text = "Equals"
        '
        'pnlFrom
        '
        Me.pnlFrom.Controls.Add(Me.txtFromPeriodNumber)
        Me.pnlFrom.Controls.Add(Me.cmbFromAgoAhead)
        Me.pnlFrom.Controls.Add(Me.optFromDate)
        Me.pnlFrom.Controls.Add(Me.optFromPeriod)
        Me.pnlFrom.Controls.Add(Me.cmbFromPeriod)
        Me.pnlFrom.Controls.Add(Me.CalenderFromDate)
        Me.pnlFrom.Location = New System.Drawing.Point(8, 34)
        Me.pnlFrom.Name = "pnlFrom"
        Me.pnlFrom.Size = New System.Drawing.Size(257, 69)
        Me.pnlFrom.TabIndex = 1006
        '
        'txtFromPeriodNumber
        '
        Me.txtFromPeriodNumber.Location = New System.Drawing.Point(59, 37)
        Me.txtFromPeriodNumber.Maximum = 2147483647
        Me.txtFromPeriodNumber.Minimum = -2147483648
        Me.txtFromPeriodNumber.Name = "txtFromPeriodNumber"
        Me.txtFromPeriodNumber.Size = New System.Drawing.Size(44, 21)
        Me.txtFromPeriodNumber.TabIndex = 45
        Me.txtFromPeriodNumber.Tag = "5c"
        '
        'cmbFromAgoAhead
        '
        Me.cmbFromAgoAhead.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFromAgoAhead.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbFromAgoAhead.FormattingEnabled = True
        Me.cmbFromAgoAhead.Items.AddRange(New Object() {"Ago", "Ahead"})
        Me.cmbFromAgoAhead.Location = New System.Drawing.Point(185, 37)
        Me.cmbFromAgoAhead.Name = "cmbFromAgoAhead"
        Me.cmbFromAgoAhead.Size = New System.Drawing.Size(58, 21)
        Me.cmbFromAgoAhead.TabIndex = 33
        Me.cmbFromAgoAhead.Tag = "5c"
        '
        'optFromDate
        '
        Me.optFromDate.Location = New System.Drawing.Point(7, 4)
        Me.optFromDate.Name = "optFromDate"
        Me.optFromDate.Size = New System.Drawing.Size(47, 23)
        Me.optFromDate.TabIndex = 17
        Me.optFromDate.Tag = "4"
        Me.optFromDate.Text = "From"
        '
        'optFromPeriod
        '
        Me.optFromPeriod.Location = New System.Drawing.Point(7, 36)
        Me.optFromPeriod.Name = "optFromPeriod"
        Me.optFromPeriod.Size = New System.Drawing.Size(47, 23)
        Me.optFromPeriod.TabIndex = 15
        Me.optFromPeriod.Tag = "5"
        Me.optFromPeriod.Text = "From"
        '
        'cmbFromPeriod
        '
        Me.cmbFromPeriod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFromPeriod.FormattingEnabled = True
        Me.cmbFromPeriod.Items.AddRange(New Object() {"Days", "Weeks", "Months"})
        Me.cmbFromPeriod.Location = New System.Drawing.Point(109, 37)
        Me.cmbFromPeriod.Name = "cmbFromPeriod"
        Me.cmbFromPeriod.Size = New System.Drawing.Size(67, 21)
        Me.cmbFromPeriod.TabIndex = 20
        Me.cmbFromPeriod.Tag = "5c"
        '
        'CalenderFromDate
        '
        Me.CalenderFromDate.IsNullDate = True
        Me.CalenderFromDate.Location = New System.Drawing.Point(59, 5)
        Me.CalenderFromDate.Name = "CalenderFromDate"
        Me.CalenderFromDate.Size = New System.Drawing.Size(135, 21)
        Me.CalenderFromDate.TabIndex = 18
        Me.CalenderFromDate.Tag = "4c"
        '
        'pnlTo
        '
        Me.pnlTo.Controls.Add(Me.txtToPeriodNumber)
        Me.pnlTo.Controls.Add(Me.optToDate)
        Me.pnlTo.Controls.Add(Me.cmbToAgoAhead)
        Me.pnlTo.Controls.Add(Me.optToPeriod)
        Me.pnlTo.Controls.Add(Me.cmbToPeriod)
        Me.pnlTo.Controls.Add(Me.CalenderToDate)
        Me.pnlTo.Location = New System.Drawing.Point(8, 34)
        Me.pnlTo.Name = "pnlTo"
        Me.pnlTo.Size = New System.Drawing.Size(238, 69)
        Me.pnlTo.TabIndex = 22
        '
        'txtToPeriodNumber
        '
        Me.txtToPeriodNumber.Location = New System.Drawing.Point(45, 37)
        Me.txtToPeriodNumber.Maximum = 2147483647
        Me.txtToPeriodNumber.Minimum = -2147483648
        Me.txtToPeriodNumber.Name = "txtToPeriodNumber"
        Me.txtToPeriodNumber.Size = New System.Drawing.Size(44, 21)
        Me.txtToPeriodNumber.TabIndex = 42
        Me.txtToPeriodNumber.Tag = "7c"
        '
        'optToDate
        '
        Me.optToDate.Location = New System.Drawing.Point(7, 4)
        Me.optToDate.Name = "optToDate"
        Me.optToDate.Size = New System.Drawing.Size(34, 23)
        Me.optToDate.TabIndex = 23
        Me.optToDate.Tag = "6"
        Me.optToDate.Text = "To"
        '
        'cmbToAgoAhead
        '
        Me.cmbToAgoAhead.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbToAgoAhead.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbToAgoAhead.FormattingEnabled = True
        Me.cmbToAgoAhead.Items.AddRange(New Object() {"Ago", "Ahead"})
        Me.cmbToAgoAhead.Location = New System.Drawing.Point(171, 37)
        Me.cmbToAgoAhead.Name = "cmbToAgoAhead"
        Me.cmbToAgoAhead.Size = New System.Drawing.Size(58, 21)
        Me.cmbToAgoAhead.TabIndex = 33
        Me.cmbToAgoAhead.Tag = "7c"
        '
        'optToPeriod
        '
        Me.optToPeriod.Location = New System.Drawing.Point(7, 36)
        Me.optToPeriod.Name = "optToPeriod"
        Me.optToPeriod.Size = New System.Drawing.Size(34, 23)
        Me.optToPeriod.TabIndex = 22
        Me.optToPeriod.Tag = "7"
        Me.optToPeriod.Text = "To"
        '
        'cmbToPeriod
        '
        Me.cmbToPeriod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbToPeriod.FormattingEnabled = True
        Me.cmbToPeriod.Items.AddRange(New Object() {"Days", "Weeks", "Months"})
        Me.cmbToPeriod.Location = New System.Drawing.Point(95, 37)
        Me.cmbToPeriod.Name = "cmbToPeriod"
        Me.cmbToPeriod.Size = New System.Drawing.Size(67, 21)
        Me.cmbToPeriod.TabIndex = 26
        Me.cmbToPeriod.Tag = "7c"
        '
        'CalenderToDate
        '
        Me.CalenderToDate.IsNullDate = True
        Me.CalenderToDate.Location = New System.Drawing.Point(45, 5)
        Me.CalenderToDate.Name = "CalenderToDate"
        Me.CalenderToDate.Size = New System.Drawing.Size(135, 21)
        Me.CalenderToDate.TabIndex = 24
        Me.CalenderToDate.Tag = "6c"
        '
        'pnlBetween
        '
        Me.pnlBetween.Controls.Add(Me.txtBetweenPeriodTo)
        Me.pnlBetween.Controls.Add(Me.txtBetweenPeriodFrom)
        Me.pnlBetween.Controls.Add(Me.cmbBetweenAgoAheadTo)
        Me.pnlBetween.Controls.Add(Me.cmbBetweenAgoAheadFrom)
        Me.pnlBetween.Controls.Add(Me.CalendarBetweenInDay)
        Me.pnlBetween.Controls.Add(Me.optBetweenInDay)
        Me.pnlBetween.Controls.Add(Me.Label7)
        Me.pnlBetween.Controls.Add(Me.Label6)
        Me.pnlBetween.Controls.Add(Me.cmbBetweenPeriodTo)
        Me.pnlBetween.Controls.Add(Me.cmbBetweenPeriodFrom)
        Me.pnlBetween.Controls.Add(Me.optBetweenPeriods)
        Me.pnlBetween.Controls.Add(Me.CalenderBetweenTimeFrom)
        Me.pnlBetween.Controls.Add(Me.optBetweenDates)
        Me.pnlBetween.Controls.Add(Me.CalenderBetweenTimeTo)
        Me.pnlBetween.Location = New System.Drawing.Point(8, 34)
        Me.pnlBetween.Name = "pnlBetween"
        Me.pnlBetween.Size = New System.Drawing.Size(484, 92)
        Me.pnlBetween.TabIndex = 1007
        '
        'txtBetweenPeriodTo
        '
        Me.txtBetweenPeriodTo.Location = New System.Drawing.Point(291, 37)
        Me.txtBetweenPeriodTo.Maximum = 2147483647
        Me.txtBetweenPeriodTo.Minimum = -2147483648
        Me.txtBetweenPeriodTo.Name = "txtBetweenPeriodTo"
        Me.txtBetweenPeriodTo.Size = New System.Drawing.Size(44, 21)
        Me.txtBetweenPeriodTo.TabIndex = 44
        Me.txtBetweenPeriodTo.Tag = "2c"
        '
        'txtBetweenPeriodFrom
        '
        Me.txtBetweenPeriodFrom.Location = New System.Drawing.Point(75, 37)
        Me.txtBetweenPeriodFrom.Maximum = 2147483647
        Me.txtBetweenPeriodFrom.Minimum = -2147483648
        Me.txtBetweenPeriodFrom.Name = "txtBetweenPeriodFrom"
        Me.txtBetweenPeriodFrom.Size = New System.Drawing.Size(44, 21)
        Me.txtBetweenPeriodFrom.TabIndex = 43
        Me.txtBetweenPeriodFrom.Tag = "2c"
        '
        'cmbBetweenAgoAheadTo
        '
        Me.cmbBetweenAgoAheadTo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBetweenAgoAheadTo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbBetweenAgoAheadTo.FormattingEnabled = True
        Me.cmbBetweenAgoAheadTo.Items.AddRange(New Object() {"Ago", "Ahead"})
        Me.cmbBetweenAgoAheadTo.Location = New System.Drawing.Point(416, 37)
        Me.cmbBetweenAgoAheadTo.Name = "cmbBetweenAgoAheadTo"
        Me.cmbBetweenAgoAheadTo.Size = New System.Drawing.Size(58, 21)
        Me.cmbBetweenAgoAheadTo.TabIndex = 33
        Me.cmbBetweenAgoAheadTo.Tag = "2c"
        '
        'cmbBetweenAgoAheadFrom
        '
        Me.cmbBetweenAgoAheadFrom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBetweenAgoAheadFrom.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbBetweenAgoAheadFrom.FormattingEnabled = True
        Me.cmbBetweenAgoAheadFrom.Items.AddRange(New Object() {"Ago", "Ahead"})
        Me.cmbBetweenAgoAheadFrom.Location = New System.Drawing.Point(197, 37)
        Me.cmbBetweenAgoAheadFrom.Name = "cmbBetweenAgoAheadFrom"
        Me.cmbBetweenAgoAheadFrom.Size = New System.Drawing.Size(58, 21)
        Me.cmbBetweenAgoAheadFrom.TabIndex = 32
        Me.cmbBetweenAgoAheadFrom.Tag = "2c"
        '
        'CalendarBetweenInDay
        '
        Me.CalendarBetweenInDay.CustomFormat = "dd-MM-yyyy"
        Me.CalendarBetweenInDay.IsNullDate = True
        Me.CalendarBetweenInDay.Location = New System.Drawing.Point(75, 67)
        Me.CalendarBetweenInDay.Name = "CalendarBetweenInDay"
        Me.CalendarBetweenInDay.Size = New System.Drawing.Size(110, 21)
        Me.CalendarBetweenInDay.TabIndex = 31
        Me.CalendarBetweenInDay.Tag = "3c"
        Me.CalendarBetweenInDay.Visible = False
        '
        'optBetweenInDay
        '
        Me.optBetweenInDay.Location = New System.Drawing.Point(7, 67)
        Me.optBetweenInDay.Name = "optBetweenInDay"
        Me.optBetweenInDay.Size = New System.Drawing.Size(62, 21)
        Me.optBetweenInDay.TabIndex = 30
        Me.optBetweenInDay.Tag = "3"
        Me.optBetweenInDay.Text = "In Day"
        Me.optBetweenInDay.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(258, 9)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(26, 13)
        Me.Label7.TabIndex = 29
        Me.Label7.Text = "And"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(258, 41)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(26, 13)
        Me.Label6.TabIndex = 28
        Me.Label6.Text = "And"
        '
        'cmbBetweenPeriodTo
        '
        Me.cmbBetweenPeriodTo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBetweenPeriodTo.FormattingEnabled = True
        Me.cmbBetweenPeriodTo.Items.AddRange(New Object() {"Days", "Weeks", "Months"})
        Me.cmbBetweenPeriodTo.Location = New System.Drawing.Point(341, 37)
        Me.cmbBetweenPeriodTo.Name = "cmbBetweenPeriodTo"
        Me.cmbBetweenPeriodTo.Size = New System.Drawing.Size(67, 21)
        Me.cmbBetweenPeriodTo.TabIndex = 26
        Me.cmbBetweenPeriodTo.Tag = "2c"
        '
        'cmbBetweenPeriodFrom
        '
        Me.cmbBetweenPeriodFrom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBetweenPeriodFrom.FormattingEnabled = True
        Me.cmbBetweenPeriodFrom.Items.AddRange(New Object() {"Days", "Weeks", "Months"})
        Me.cmbBetweenPeriodFrom.Location = New System.Drawing.Point(124, 37)
        Me.cmbBetweenPeriodFrom.Name = "cmbBetweenPeriodFrom"
        Me.cmbBetweenPeriodFrom.Size = New System.Drawing.Size(67, 21)
        Me.cmbBetweenPeriodFrom.TabIndex = 23
        Me.cmbBetweenPeriodFrom.Tag = "2c"
        '
        'optBetweenPeriods
        '
        Me.optBetweenPeriods.Location = New System.Drawing.Point(7, 36)
        Me.optBetweenPeriods.Name = "optBetweenPeriods"
        Me.optBetweenPeriods.Size = New System.Drawing.Size(62, 23)
        Me.optBetweenPeriods.TabIndex = 7
        Me.optBetweenPeriods.Tag = "2"
        Me.optBetweenPeriods.Text = "Between"
        '
        'CalenderBetweenTimeFrom
        '
        Me.CalenderBetweenTimeFrom.IsNullDate = True
        Me.CalenderBetweenTimeFrom.Location = New System.Drawing.Point(75, 5)
        Me.CalenderBetweenTimeFrom.Name = "CalenderBetweenTimeFrom"
        Me.CalenderBetweenTimeFrom.Size = New System.Drawing.Size(135, 21)
        Me.CalenderBetweenTimeFrom.TabIndex = 1
        Me.CalenderBetweenTimeFrom.Tag = "1c"
        '
        'optBetweenDates
        '
        Me.optBetweenDates.Location = New System.Drawing.Point(7, 4)
        Me.optBetweenDates.Name = "optBetweenDates"
        Me.optBetweenDates.Size = New System.Drawing.Size(62, 23)
        Me.optBetweenDates.TabIndex = 0
        Me.optBetweenDates.Tag = "1"
        Me.optBetweenDates.Text = "Between"
        '
        'CalenderBetweenTimeTo
        '
        Me.CalenderBetweenTimeTo.IsNullDate = True
        Me.CalenderBetweenTimeTo.Location = New System.Drawing.Point(291, 5)
        Me.CalenderBetweenTimeTo.Name = "CalenderBetweenTimeTo"
        Me.CalenderBetweenTimeTo.Size = New System.Drawing.Size(135, 21)
        Me.CalenderBetweenTimeTo.TabIndex = 2
        Me.CalenderBetweenTimeTo.Tag = "1c"
        '
        'optBetweenTop
        '
        Me.optBetweenTop.Location = New System.Drawing.Point(186, 13)
        Me.optBetweenTop.Name = "optBetweenTop"
        Me.optBetweenTop.Size = New System.Drawing.Size(68, 23)
        Me.optBetweenTop.TabIndex = 19
        Me.optBetweenTop.Text = "Between"
        '
        'optToTop
        '
        Me.optToTop.Location = New System.Drawing.Point(136, 13)
        Me.optToTop.Name = "optToTop"
        Me.optToTop.Size = New System.Drawing.Size(44, 23)
        Me.optToTop.TabIndex = 18
        Me.optToTop.Text = "To"
        '
        'optFromTop
        '
        Me.optFromTop.Location = New System.Drawing.Point(76, 13)
        Me.optFromTop.Name = "optFromTop"
        Me.optFromTop.Size = New System.Drawing.Size(46, 23)
        Me.optFromTop.TabIndex = 17
        Me.optFromTop.Text = "From"
        '
        'CccGroupBox3
        '
        Me.CccGroupBox3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CccGroupBox3.BindableValue = Nothing
        Me.CccGroupBox3.Controls.Add(Me.pnlAdditionalPeriods)
        Me.CccGroupBox3.Controls.Add(Me.pnlAdditionalTime)
        Me.CccGroupBox3.Location = New System.Drawing.Point(7, 186)
        Me.CccGroupBox3.Name = "CccGroupBox3"
        Me.CccGroupBox3.Size = New System.Drawing.Size(502, 121)
        Me.CccGroupBox3.TabIndex = 1005
        Me.CccGroupBox3.Text = "Additional Filters"
        '
        'pnlAdditionalPeriods
        '
        Me.pnlAdditionalPeriods.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlAdditionalPeriods.Controls.Add(Me.cmbAdditional)
        Me.pnlAdditionalPeriods.Controls.Add(Me.Label9)
        Me.pnlAdditionalPeriods.Controls.Add(Me.chkAdditionalPeriods)
        Me.pnlAdditionalPeriods.Controls.Add(Me.chkBoxAdditionalValues)
        Me.pnlAdditionalPeriods.Location = New System.Drawing.Point(9, 40)
        Me.pnlAdditionalPeriods.Name = "pnlAdditionalPeriods"
        Me.pnlAdditionalPeriods.Size = New System.Drawing.Size(386, 75)
        Me.pnlAdditionalPeriods.TabIndex = 1012
        '
        'cmbAdditional
        '
        Me.cmbAdditional.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAdditional.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAdditional.FormattingEnabled = True
        Me.cmbAdditional.Items.AddRange(New Object() {"Days", "Month"})
        Me.cmbAdditional.Location = New System.Drawing.Point(134, 6)
        Me.cmbAdditional.Name = "cmbAdditional"
        Me.cmbAdditional.Size = New System.Drawing.Size(72, 21)
        Me.cmbAdditional.TabIndex = 1005
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(212, 10)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(17, 13)
        Me.Label9.TabIndex = 1006
        Me.Label9.Text = "In"
        '
        'chkAdditionalPeriods
        '
        Me.chkAdditionalPeriods.AutoSize = True
        Me.chkAdditionalPeriods.Location = New System.Drawing.Point(5, 8)
        Me.chkAdditionalPeriods.Name = "chkAdditionalPeriods"
        Me.chkAdditionalPeriods.Size = New System.Drawing.Size(77, 17)
        Me.chkAdditionalPeriods.TabIndex = 1009
        Me.chkAdditionalPeriods.Text = "Only Show"
        Me.chkAdditionalPeriods.UseVisualStyleBackColor = True
        '
        'chkBoxAdditionalValues
        '
        Me.chkBoxAdditionalValues.CheckOnClick = True
        Me.chkBoxAdditionalValues.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBoxAdditionalValues.FormattingEnabled = True
        Me.chkBoxAdditionalValues.Location = New System.Drawing.Point(235, 6)
        Me.chkBoxAdditionalValues.Name = "chkBoxAdditionalValues"
        Me.chkBoxAdditionalValues.Size = New System.Drawing.Size(146, 64)
        Me.chkBoxAdditionalValues.TabIndex = 1010
        '
        'pnlAdditionalTime
        '
        Me.pnlAdditionalTime.Controls.Add(Me.Label8)
        Me.pnlAdditionalTime.Controls.Add(Me.CalenderAdditionTimeTo)
        Me.pnlAdditionalTime.Controls.Add(Me.CalenderAdditionTimeFrom)
        Me.pnlAdditionalTime.Controls.Add(Me.chkAdditionalTime)
        Me.pnlAdditionalTime.Location = New System.Drawing.Point(9, 11)
        Me.pnlAdditionalTime.Name = "pnlAdditionalTime"
        Me.pnlAdditionalTime.Size = New System.Drawing.Size(314, 31)
        Me.pnlAdditionalTime.TabIndex = 1011
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(207, 9)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(26, 13)
        Me.Label8.TabIndex = 32
        Me.Label8.Text = "And"
        '
        'CalenderAdditionTimeTo
        '
        Me.CalenderAdditionTimeTo.DateFormat = Janus.Windows.CalendarCombo.DateFormat.Time
        Me.CalenderAdditionTimeTo.Location = New System.Drawing.Point(235, 5)
        Me.CalenderAdditionTimeTo.Name = "CalenderAdditionTimeTo"
        Me.CalenderAdditionTimeTo.ShowDropDown = False
        Me.CalenderAdditionTimeTo.ShowUpDown = True
        Me.CalenderAdditionTimeTo.Size = New System.Drawing.Size(72, 21)
        Me.CalenderAdditionTimeTo.TabIndex = 31
        Me.CalenderAdditionTimeTo.Tag = ControlExtensionProperites2
        '
        'CalenderAdditionTimeFrom
        '
        Me.CalenderAdditionTimeFrom.DateFormat = Janus.Windows.CalendarCombo.DateFormat.Time
        Me.CalenderAdditionTimeFrom.Location = New System.Drawing.Point(134, 5)
        Me.CalenderAdditionTimeFrom.Name = "CalenderAdditionTimeFrom"
        Me.CalenderAdditionTimeFrom.ShowDropDown = False
        Me.CalenderAdditionTimeFrom.ShowUpDown = True
        Me.CalenderAdditionTimeFrom.Size = New System.Drawing.Size(72, 21)
        Me.CalenderAdditionTimeFrom.TabIndex = 30
        Me.CalenderAdditionTimeFrom.Tag = ControlExtensionProperites3
        '
        'chkAdditionalTime
        '
        Me.chkAdditionalTime.AutoSize = True
        Me.chkAdditionalTime.Location = New System.Drawing.Point(4, 7)
        Me.chkAdditionalTime.Name = "chkAdditionalTime"
        Me.chkAdditionalTime.Size = New System.Drawing.Size(130, 17)
        Me.chkAdditionalTime.TabIndex = 1008
        Me.chkAdditionalTime.Text = "Time Of Day Between"
        Me.chkAdditionalTime.UseVisualStyleBackColor = True
        '
        'CccGroupBox2
        '
        Me.CccGroupBox2.BindableValue = Nothing
        Me.CccGroupBox2.Controls.Add(Me.optEqualsTop)
        Me.CccGroupBox2.Controls.Add(Me.optFromTop)
        Me.CccGroupBox2.Controls.Add(Me.optToTop)
        Me.CccGroupBox2.Controls.Add(Me.optBetweenTop)
        Me.CccGroupBox2.Location = New System.Drawing.Point(6, 9)
        Me.CccGroupBox2.Name = "CccGroupBox2"
        Me.CccGroupBox2.Size = New System.Drawing.Size(267, 41)
        Me.CccGroupBox2.TabIndex = 1008
        Me.CccGroupBox2.Text = "Show Data"
        '
        'optEqualsTop
        '
        Me.optEqualsTop.Checked = True
        Me.optEqualsTop.Location = New System.Drawing.Point(15, 13)
        Me.optEqualsTop.Name = "optEqualsTop"
        Me.optEqualsTop.Size = New System.Drawing.Size(55, 23)
        Me.optEqualsTop.TabIndex = 20
        Me.optEqualsTop.TabStop = True
        Me.optEqualsTop.Text = "Equals"
        '
        'CCCCriteriaFormForDates
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(514, 397)
        Me.Controls.Add(Me.CccGroupBox2)
        Me.Controls.Add(Me.CccGroupBox3)
        Me.Controls.Add(Me.CccGroupBox1)
        Me.Name = "CCCCriteriaFormForDates"
        Me.Controls.SetChildIndex(Me.btnClear, 0)
        Me.Controls.SetChildIndex(Me.CccGroupBox1, 0)
        Me.Controls.SetChildIndex(Me.CccGroupBox3, 0)
        Me.Controls.SetChildIndex(Me.CccGroupBox2, 0)
        CType(Me.CccGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CccGroupBox1.ResumeLayout(False)
        Me.pnlEquals.ResumeLayout(False)
        Me.pnlEquals.PerformLayout()
        Me.pnlFrom.ResumeLayout(False)
        Me.pnlFrom.PerformLayout()
        Me.pnlTo.ResumeLayout(False)
        Me.pnlTo.PerformLayout()
        Me.pnlBetween.ResumeLayout(False)
        Me.pnlBetween.PerformLayout()
        CType(Me.CccGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CccGroupBox3.ResumeLayout(False)
        Me.pnlAdditionalPeriods.ResumeLayout(False)
        Me.pnlAdditionalPeriods.PerformLayout()
        Me.pnlAdditionalTime.ResumeLayout(False)
        Me.pnlAdditionalTime.PerformLayout()
        CType(Me.CccGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CccGroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents CccGroupBox1 As EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox
    Public WithEvents CalenderBetweenTimeFrom As EvlaVan.TorbeRel.BrivaBex.FENSALIXCalendarCombo
    Public WithEvents optBetweenDates As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Public WithEvents CalenderBetweenTimeTo As EvlaVan.TorbeRel.BrivaBex.FENSALIXCalendarCombo
    Public WithEvents optFromPeriod As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton

    Friend WithEvents optBetweenTop As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton

    Friend WithEvents optToTop As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton

    Friend WithEvents optFromTop As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Friend WithEvents CccGroupBox3 As EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox

    Public WithEvents CalenderFromDate As EvlaVan.TorbeRel.BrivaBex.FENSALIXCalendarCombo
    Public WithEvents optFromDate As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Friend WithEvents cmbFromPeriod As System.Windows.Forms.ComboBox
    Friend WithEvents pnlTo As System.Windows.Forms.Panel

    Public WithEvents optToDate As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Public WithEvents optToPeriod As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Friend WithEvents cmbToPeriod As System.Windows.Forms.ComboBox
    Public WithEvents CalenderToDate As EvlaVan.TorbeRel.BrivaBex.FENSALIXCalendarCombo
    Friend WithEvents pnlFrom As System.Windows.Forms.Panel

    Friend WithEvents pnlBetween As System.Windows.Forms.Panel
    Public WithEvents optBetweenInDay As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label

    Friend WithEvents cmbBetweenPeriodTo As System.Windows.Forms.ComboBox
    Friend WithEvents cmbBetweenPeriodFrom As System.Windows.Forms.ComboBox
    Public WithEvents optBetweenPeriods As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents CalenderAdditionTimeFrom As EvlaVan.TorbeRel.BrivaBex.FENSALIXCalendarCombo
    Public WithEvents CalenderAdditionTimeTo As EvlaVan.TorbeRel.BrivaBex.FENSALIXCalendarCombo
    Friend WithEvents cmbAdditional As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents CalendarBetweenInDay As EvlaVan.TorbeRel.BrivaBex.FENSALIXCalendarCombo
    Friend WithEvents cmbBetweenAgoAheadTo As System.Windows.Forms.ComboBox
    Friend WithEvents cmbBetweenAgoAheadFrom As System.Windows.Forms.ComboBox
    Friend WithEvents cmbToAgoAhead As System.Windows.Forms.ComboBox
    Friend WithEvents cmbFromAgoAhead As System.Windows.Forms.ComboBox
    Friend WithEvents chkAdditionalPeriods As System.Windows.Forms.CheckBox
    Friend WithEvents chkAdditionalTime As System.Windows.Forms.CheckBox
    Friend WithEvents chkBoxAdditionalValues As System.Windows.Forms.CheckedListBox
    Friend WithEvents CccGroupBox2 As EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox
    Friend WithEvents optEqualsTop As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Friend WithEvents pnlEquals As System.Windows.Forms.Panel
    Friend WithEvents cmbEqualsAgoAhead As System.Windows.Forms.ComboBox
    Public WithEvents calenderDuringDateTime As EvlaVan.TorbeRel.BrivaBex.FENSALIXCalendarCombo
    Public WithEvents optEqualsDuring As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Friend WithEvents cmbEqualsPeriods As System.Windows.Forms.ComboBox
    Public WithEvents optEqualsPeriods As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Public WithEvents CalendeEqualsDate As EvlaVan.TorbeRel.BrivaBex.FENSALIXCalendarCombo
    Public WithEvents optEqualsDate As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Friend WithEvents pnlAdditionalPeriods As System.Windows.Forms.Panel
    Friend WithEvents pnlAdditionalTime As System.Windows.Forms.Panel
    Friend WithEvents txtEqualsPeriodNumber As EvlaVan.TorbeRel.BrivaBex.FENSALIXIntegerUpDown
    Friend WithEvents txtToPeriodNumber As EvlaVan.TorbeRel.BrivaBex.FENSALIXIntegerUpDown
    Friend WithEvents txtBetweenPeriodTo As EvlaVan.TorbeRel.BrivaBex.FENSALIXIntegerUpDown
    Friend WithEvents txtBetweenPeriodFrom As EvlaVan.TorbeRel.BrivaBex.FENSALIXIntegerUpDown
    Friend WithEvents txtFromPeriodNumber As EvlaVan.TorbeRel.BrivaBex.FENSALIXIntegerUpDown
    Public WithEvents optBlank As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
End Class
