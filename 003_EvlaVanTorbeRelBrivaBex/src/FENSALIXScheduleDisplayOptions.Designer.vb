<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXScheduleDisplayOptions
    Inherits CCCbaseForm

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
        Me.btnClose = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.pagGeneral = New Janus.Windows.UI.Tab.UITabPage()
        Me.chkStartDate = New Janus.Windows.EditControls.UICheckBox()
        Me.chkEndDate = New Janus.Windows.EditControls.UICheckBox()
        Me.chkOccurs = New Janus.Windows.EditControls.UICheckBox()
        Me.chkWeekends = New Janus.Windows.EditControls.UICheckBox()
        Me.chkSubOfferings = New Janus.Windows.EditControls.UICheckBox()
        Me.chkWeekPattern = New Janus.Windows.EditControls.UICheckBox()
        Me.cboSummaryStart = New Janus.Windows.CalendarCombo.CalendarCombo()
        Me.cboSummaryEnd = New Janus.Windows.CalendarCombo.CalendarCombo()
        Me.lblSummaryStart = New System.Windows.Forms.Label()
        Me.lblSummaryEnd = New System.Windows.Forms.Label()
        Me.cboZoom = New Janus.Windows.EditControls.UIComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboFirstTime = New Janus.Windows.CalendarCombo.CalendarCombo()
        Me.ctlFontSize = New Janus.Windows.GridEX.EditControls.IntegerUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboPrintFrom = New Janus.Windows.CalendarCombo.CalendarCombo()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboPrintTo = New Janus.Windows.CalendarCombo.CalendarCombo()
        Me.chkShowSubGroups = New Janus.Windows.EditControls.UICheckBox()
        Me.chkCollegeLevel = New Janus.Windows.EditControls.UICheckBox()
        Me.chkTotalHours = New Janus.Windows.EditControls.UICheckBox()
        Me.chkNoOfPeople = New Janus.Windows.EditControls.UICheckBox()
        Me.chkOptional = New Janus.Windows.EditControls.UICheckBox()
        Me.chkActivityType = New Janus.Windows.EditControls.UICheckBox()
        Me.tabMain = New Janus.Windows.UI.Tab.UITab()
        Me.pagGeneral.SuspendLayout()
        CType(Me.tabMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(378, 493)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(96, 32)
        Me.btnClose.TabIndex = 19
        Me.btnClose.Text = "Close"
        '
        'pagGeneral
        '
        Me.pagGeneral.Controls.Add(Me.chkActivityType)
        Me.pagGeneral.Controls.Add(Me.chkOptional)
        Me.pagGeneral.Controls.Add(Me.chkNoOfPeople)
        Me.pagGeneral.Controls.Add(Me.chkTotalHours)
        Me.pagGeneral.Controls.Add(Me.chkCollegeLevel)
        Me.pagGeneral.Controls.Add(Me.chkShowSubGroups)
        Me.pagGeneral.Controls.Add(Me.cboPrintTo)
        Me.pagGeneral.Controls.Add(Me.Label6)
        Me.pagGeneral.Controls.Add(Me.cboPrintFrom)
        Me.pagGeneral.Controls.Add(Me.Label2)
        Me.pagGeneral.Controls.Add(Me.Label5)
        Me.pagGeneral.Controls.Add(Me.ctlFontSize)
        Me.pagGeneral.Controls.Add(Me.cboFirstTime)
        Me.pagGeneral.Controls.Add(Me.Label4)
        Me.pagGeneral.Controls.Add(Me.Label3)
        Me.pagGeneral.Controls.Add(Me.cboZoom)
        Me.pagGeneral.Controls.Add(Me.lblSummaryEnd)
        Me.pagGeneral.Controls.Add(Me.lblSummaryStart)
        Me.pagGeneral.Controls.Add(Me.cboSummaryEnd)
        Me.pagGeneral.Controls.Add(Me.cboSummaryStart)
        Me.pagGeneral.Controls.Add(Me.chkWeekPattern)
        Me.pagGeneral.Controls.Add(Me.chkSubOfferings)
        Me.pagGeneral.Controls.Add(Me.chkWeekends)
        Me.pagGeneral.Controls.Add(Me.chkOccurs)
        Me.pagGeneral.Controls.Add(Me.chkEndDate)
        Me.pagGeneral.Controls.Add(Me.chkStartDate)
        Me.pagGeneral.Location = New System.Drawing.Point(2, 22)
        Me.pagGeneral.Name = "pagGeneral"
        Me.pagGeneral.Size = New System.Drawing.Size(453, 453)
        Me.pagGeneral.TabStop = True
        Me.pagGeneral.Text = "General"
        '
        'chkStartDate
        '
        Me.chkStartDate.BackColor = System.Drawing.Color.Transparent
        Me.chkStartDate.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkStartDate.Location = New System.Drawing.Point(29, 25)
        Me.chkStartDate.Name = "chkStartDate"
        Me.chkStartDate.Size = New System.Drawing.Size(124, 26)
        Me.chkStartDate.TabIndex = 1
        Me.chkStartDate.Text = "Show Start Date"
        '
        'chkEndDate
        '
        Me.chkEndDate.BackColor = System.Drawing.Color.Transparent
        Me.chkEndDate.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkEndDate.Location = New System.Drawing.Point(29, 57)
        Me.chkEndDate.Name = "chkEndDate"
        Me.chkEndDate.Size = New System.Drawing.Size(124, 26)
        Me.chkEndDate.TabIndex = 2
        Me.chkEndDate.Text = "Show End Date"
        '
        'chkOccurs
        '
        Me.chkOccurs.BackColor = System.Drawing.Color.Transparent
        Me.chkOccurs.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkOccurs.Location = New System.Drawing.Point(29, 89)
        Me.chkOccurs.Name = "chkOccurs"
        Me.chkOccurs.Size = New System.Drawing.Size(124, 26)
        Me.chkOccurs.TabIndex = 3
        Me.chkOccurs.Text = "Show Occurs"
        '
        'chkWeekends
        '
        Me.chkWeekends.BackColor = System.Drawing.Color.Transparent
        Me.chkWeekends.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkWeekends.Location = New System.Drawing.Point(229, 57)
        Me.chkWeekends.Name = "chkWeekends"
        Me.chkWeekends.Size = New System.Drawing.Size(124, 26)
        Me.chkWeekends.TabIndex = 4
        Me.chkWeekends.Text = "Show Weekends"
        '
        'chkSubOfferings
        '
        Me.chkSubOfferings.BackColor = System.Drawing.Color.Transparent
        Me.chkSubOfferings.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSubOfferings.Location = New System.Drawing.Point(229, 89)
        Me.chkSubOfferings.Name = "chkSubOfferings"
        Me.chkSubOfferings.Size = New System.Drawing.Size(124, 26)
        Me.chkSubOfferings.TabIndex = 5
        Me.chkSubOfferings.Text = "Show Sub Offerings"
        '
        'chkWeekPattern
        '
        Me.chkWeekPattern.BackColor = System.Drawing.Color.Transparent
        Me.chkWeekPattern.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkWeekPattern.Location = New System.Drawing.Point(229, 25)
        Me.chkWeekPattern.Name = "chkWeekPattern"
        Me.chkWeekPattern.Size = New System.Drawing.Size(124, 26)
        Me.chkWeekPattern.TabIndex = 6
        Me.chkWeekPattern.Text = "Show Week Pattern"
        '
        'cboSummaryStart
        '
        '
        '
        '
        Me.cboSummaryStart.DropDownCalendar.FirstMonth = New Date(2007, 6, 1, 0, 0, 0, 0)
        Me.cboSummaryStart.DropDownCalendar.Visible = False
        Me.cboSummaryStart.Location = New System.Drawing.Point(138, 373)
        Me.cboSummaryStart.Name = "cboSummaryStart"
        Me.cboSummaryStart.Size = New System.Drawing.Size(100, 21)
        Me.cboSummaryStart.TabIndex = 8
        Me.cboSummaryStart.Visible = False
        '
        'cboSummaryEnd
        '
        '
        '
        '
        Me.cboSummaryEnd.DropDownCalendar.FirstMonth = New Date(2007, 6, 1, 0, 0, 0, 0)
        Me.cboSummaryEnd.DropDownCalendar.Visible = False
        Me.cboSummaryEnd.Location = New System.Drawing.Point(138, 410)
        Me.cboSummaryEnd.Name = "cboSummaryEnd"
        Me.cboSummaryEnd.Size = New System.Drawing.Size(100, 21)
        Me.cboSummaryEnd.TabIndex = 10
        Me.cboSummaryEnd.Visible = False
        '
        'lblSummaryStart
        '
        Me.lblSummaryStart.AutoSize = True
        Me.lblSummaryStart.BackColor = System.Drawing.Color.Transparent
        Me.lblSummaryStart.Location = New System.Drawing.Point(26, 378)
        Me.lblSummaryStart.Name = "lblSummaryStart"
        Me.lblSummaryStart.Size = New System.Drawing.Size(104, 13)
        Me.lblSummaryStart.TabIndex = 11
        Me.lblSummaryStart.Text = "Summary Start Date"
        Me.lblSummaryStart.Visible = False
        '
        'lblSummaryEnd
        '
        Me.lblSummaryEnd.AutoSize = True
        Me.lblSummaryEnd.BackColor = System.Drawing.Color.Transparent
        Me.lblSummaryEnd.Location = New System.Drawing.Point(26, 415)
        Me.lblSummaryEnd.Name = "lblSummaryEnd"
        Me.lblSummaryEnd.Size = New System.Drawing.Size(98, 13)
        Me.lblSummaryEnd.TabIndex = 12
        Me.lblSummaryEnd.Text = "Summary End Date"
        Me.lblSummaryEnd.Visible = False
        '
        'cboZoom
        '
        Me.cboZoom.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboZoom.Location = New System.Drawing.Point(138, 217)
        Me.cboZoom.Name = "cboZoom"
        Me.cboZoom.Size = New System.Drawing.Size(231, 21)
        Me.cboZoom.TabIndex = 13
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(26, 222)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(71, 13)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Default Zoom"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(26, 253)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(102, 13)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "First Time Displayed"
        '
        'cboFirstTime
        '
        Me.cboFirstTime.CustomFormat = "HH:mm"
        Me.cboFirstTime.DateFormat = Janus.Windows.CalendarCombo.DateFormat.Custom
        '
        '
        '
        Me.cboFirstTime.DropDownCalendar.FirstMonth = New Date(1900, 1, 1, 23, 59, 0, 0)
        Me.cboFirstTime.DropDownCalendar.Visible = False
        Me.cboFirstTime.Location = New System.Drawing.Point(138, 248)
        Me.cboFirstTime.MaxDate = New Date(1900, 1, 1, 23, 59, 0, 0)
        Me.cboFirstTime.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.cboFirstTime.Name = "cboFirstTime"
        Me.cboFirstTime.ShowDropDown = False
        Me.cboFirstTime.ShowTodayButton = False
        Me.cboFirstTime.ShowUpDown = True
        Me.cboFirstTime.Size = New System.Drawing.Size(72, 21)
        Me.cboFirstTime.TabIndex = 16
        Me.cboFirstTime.Value = New Date(1900, 1, 1, 9, 0, 0, 0)
        '
        'ctlFontSize
        '
        Me.ctlFontSize.Location = New System.Drawing.Point(138, 340)
        Me.ctlFontSize.Name = "ctlFontSize"
        Me.ctlFontSize.Size = New System.Drawing.Size(41, 21)
        Me.ctlFontSize.TabIndex = 17
        Me.ctlFontSize.Value = 8
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(26, 344)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(51, 13)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "Font Size"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(26, 283)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 13)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "Print From"
        '
        'cboPrintFrom
        '
        Me.cboPrintFrom.CustomFormat = "HH:mm"
        Me.cboPrintFrom.DateFormat = Janus.Windows.CalendarCombo.DateFormat.Custom
        '
        '
        '
        Me.cboPrintFrom.DropDownCalendar.FirstMonth = New Date(1900, 1, 1, 23, 59, 0, 0)
        Me.cboPrintFrom.DropDownCalendar.Visible = False
        Me.cboPrintFrom.Location = New System.Drawing.Point(138, 278)
        Me.cboPrintFrom.MaxDate = New Date(1900, 1, 1, 23, 59, 0, 0)
        Me.cboPrintFrom.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.cboPrintFrom.Name = "cboPrintFrom"
        Me.cboPrintFrom.ShowDropDown = False
        Me.cboPrintFrom.ShowTodayButton = False
        Me.cboPrintFrom.ShowUpDown = True
        Me.cboPrintFrom.Size = New System.Drawing.Size(72, 21)
        Me.cboPrintFrom.TabIndex = 20
        Me.cboPrintFrom.Value = New Date(1900, 1, 1, 9, 0, 0, 0)
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(26, 309)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(44, 13)
        Me.Label6.TabIndex = 21
        Me.Label6.Text = "Print To"
        '
        'cboPrintTo
        '
        Me.cboPrintTo.CustomFormat = "HH:mm"
        Me.cboPrintTo.DateFormat = Janus.Windows.CalendarCombo.DateFormat.Custom
        '
        '
        '
        Me.cboPrintTo.DropDownCalendar.FirstMonth = New Date(1900, 1, 1, 23, 59, 0, 0)
        Me.cboPrintTo.DropDownCalendar.Visible = False
        Me.cboPrintTo.Location = New System.Drawing.Point(138, 308)
        Me.cboPrintTo.MaxDate = New Date(1900, 1, 1, 23, 59, 0, 0)
        Me.cboPrintTo.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.cboPrintTo.Name = "cboPrintTo"
        Me.cboPrintTo.ShowDropDown = False
        Me.cboPrintTo.ShowTodayButton = False
        Me.cboPrintTo.ShowUpDown = True
        Me.cboPrintTo.Size = New System.Drawing.Size(72, 21)
        Me.cboPrintTo.TabIndex = 22
        Me.cboPrintTo.Value = New Date(1900, 1, 1, 17, 0, 0, 0)
        '
        'chkShowSubGroups
        '
        Me.chkShowSubGroups.BackColor = System.Drawing.Color.Transparent
        Me.chkShowSubGroups.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkShowSubGroups.Location = New System.Drawing.Point(29, 117)
        Me.chkShowSubGroups.Name = "chkShowSubGroups"
        Me.chkShowSubGroups.Size = New System.Drawing.Size(124, 26)
        Me.chkShowSubGroups.TabIndex = 23
        Me.chkShowSubGroups.Text = "Show Sub Groups"
        '
        'chkCollegeLevel
        '
        Me.chkCollegeLevel.BackColor = System.Drawing.Color.Transparent
        Me.chkCollegeLevel.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCollegeLevel.Location = New System.Drawing.Point(229, 149)
        Me.chkCollegeLevel.Name = "chkCollegeLevel"
        Me.chkCollegeLevel.Size = New System.Drawing.Size(124, 26)
        Me.chkCollegeLevel.TabIndex = 24
        Me.chkCollegeLevel.Text = "Show College Level"
        '
        'chkTotalHours
        '
        Me.chkTotalHours.BackColor = System.Drawing.Color.Transparent
        Me.chkTotalHours.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTotalHours.Location = New System.Drawing.Point(29, 149)
        Me.chkTotalHours.Name = "chkTotalHours"
        Me.chkTotalHours.Size = New System.Drawing.Size(124, 26)
        Me.chkTotalHours.TabIndex = 25
        Me.chkTotalHours.Text = "Show Total Hours"
        '
        'chkNoOfPeople
        '
        Me.chkNoOfPeople.BackColor = System.Drawing.Color.Transparent
        Me.chkNoOfPeople.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkNoOfPeople.Location = New System.Drawing.Point(29, 181)
        Me.chkNoOfPeople.Name = "chkNoOfPeople"
        Me.chkNoOfPeople.Size = New System.Drawing.Size(124, 26)
        Me.chkNoOfPeople.TabIndex = 26
        Me.chkNoOfPeople.Text = "Show No of People"
        '
        'chkOptional
        '
        Me.chkOptional.BackColor = System.Drawing.Color.Transparent
        Me.chkOptional.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkOptional.Location = New System.Drawing.Point(229, 117)
        Me.chkOptional.Name = "chkOptional"
        Me.chkOptional.Size = New System.Drawing.Size(124, 26)
        Me.chkOptional.TabIndex = 27
        Me.chkOptional.Text = "Show Optional"
        '
        'chkActivityType
        '
        Me.chkActivityType.BackColor = System.Drawing.Color.Transparent
        Me.chkActivityType.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkActivityType.Location = New System.Drawing.Point(229, 181)
        Me.chkActivityType.Name = "chkActivityType"
        Me.chkActivityType.Size = New System.Drawing.Size(124, 26)
        Me.chkActivityType.TabIndex = 28
        Me.chkActivityType.Text = "Show Activity Type"
        '
        'tabMain
        '
        Me.tabMain.FirstTabOffset = 3
        Me.tabMain.Location = New System.Drawing.Point(12, 12)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.Size = New System.Drawing.Size(457, 477)
        Me.tabMain.TabIndex = 6
        Me.tabMain.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pagGeneral})
        Me.tabMain.UseThemes = False
        Me.tabMain.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'FENSALIXScheduleDisplayOptions
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(477, 528)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.tabMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "FENSALIXScheduleDisplayOptions"
        Me.Text = "Schedule Display Options"
        Me.pagGeneral.ResumeLayout(False)
        Me.pagGeneral.PerformLayout()
        CType(Me.tabMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnClose As FENSALIXButton
    Friend WithEvents pagGeneral As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents chkActivityType As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents chkOptional As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents chkNoOfPeople As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents chkTotalHours As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents chkCollegeLevel As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents chkShowSubGroups As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents cboPrintTo As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cboPrintFrom As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ctlFontSize As Janus.Windows.GridEX.EditControls.IntegerUpDown
    Friend WithEvents cboFirstTime As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboZoom As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents lblSummaryEnd As System.Windows.Forms.Label
    Friend WithEvents lblSummaryStart As System.Windows.Forms.Label
    Friend WithEvents cboSummaryEnd As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents cboSummaryStart As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents chkWeekPattern As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents chkSubOfferings As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents chkWeekends As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents chkOccurs As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents chkEndDate As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents chkStartDate As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents tabMain As Janus.Windows.UI.Tab.UITab
End Class
