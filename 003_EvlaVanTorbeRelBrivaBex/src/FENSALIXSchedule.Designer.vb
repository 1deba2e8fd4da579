<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXSchedule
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
        Me.components = New System.ComponentModel.Container()
        Dim ScheduleLayout1 As Janus.Windows.Schedule.ScheduleLayout = New Janus.Windows.Schedule.ScheduleLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXSchedule))
        Me.m_Schedule = New Janus.Windows.Schedule.Schedule()
        Me.MenuManager = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.CommandBar = New Janus.Windows.UI.CommandBars.UICommandBar()
        Me.Day1 = New Janus.Windows.UI.CommandBars.UICommand("DayView")
        Me.WorkWeek1 = New Janus.Windows.UI.CommandBars.UICommand("WorkWeek")
        Me.Week1 = New Janus.Windows.UI.CommandBars.UICommand("WeekView")
        Me.Month1 = New Janus.Windows.UI.CommandBars.UICommand("MonthView")
        Me.Separator1 = New Janus.Windows.UI.CommandBars.UICommand("Separator1")
        Me.Today1 = New Janus.Windows.UI.CommandBars.UICommand("Today")
        Me.Separator2 = New Janus.Windows.UI.CommandBars.UICommand("Separator2")
        Me.ZoomIn1 = New Janus.Windows.UI.CommandBars.UICommand("ZoomIn")
        Me.ZoomOut1 = New Janus.Windows.UI.CommandBars.UICommand("ZoomOut")
        Me.imgMain = New System.Windows.Forms.ImageList(Me.components)
        Me.WeekView = New Janus.Windows.UI.CommandBars.UICommand("WeekView")
        Me.MonthView = New Janus.Windows.UI.CommandBars.UICommand("MonthView")
        Me.DayView = New Janus.Windows.UI.CommandBars.UICommand("DayView")
        Me.ViewOptions = New Janus.Windows.UI.CommandBars.UICommand("ViewOptions")
        Me.WorkWeek = New Janus.Windows.UI.CommandBars.UICommand("WorkWeek")
        Me.Today = New Janus.Windows.UI.CommandBars.UICommand("Today")
        Me.ZoomIn = New Janus.Windows.UI.CommandBars.UICommand("ZoomIn")
        Me.ZoomOut = New Janus.Windows.UI.CommandBars.UICommand("ZoomOut")
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.DataLoadTimer = New System.Windows.Forms.Timer(Me.components)
        Me.pnlWarning = New System.Windows.Forms.Panel()
        Me.lblWarning = New System.Windows.Forms.Label()
        CType(Me.m_Schedule, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MenuManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CommandBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TopRebar1.SuspendLayout()
        Me.pnlWarning.SuspendLayout()
        Me.SuspendLayout()
        '
        'm_Schedule
        '
        Me.m_Schedule.AddNewMode = Janus.Windows.Schedule.AddNewMode.None
        Me.m_Schedule.AllowDelete = False
        Me.m_Schedule.AllowEdit = False
        Me.m_Schedule.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.m_Schedule.CompressWeekEnds = True
        Me.m_Schedule.CustomDateFormat = "ddd dd/MM/yy"
        Me.m_Schedule.Date = New Date(1, 2, 5, 0, 0, 0, 0)
        Me.m_Schedule.DayColumns = 7
        Me.m_Schedule.DayFont = New System.Drawing.Font("Tahoma", 8.0!)
        Me.m_Schedule.DayNavigationButtons = True
        Me.m_Schedule.FirstDayOfWeek = Janus.Windows.Schedule.ScheduleDayOfWeek.Monday
        Me.m_Schedule.FirstVisibleTime = System.TimeSpan.Parse("09:00:00")
        Me.m_Schedule.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.m_Schedule.HighlightCurrentTime = Janus.Windows.Schedule.TriState.[True]
        Me.m_Schedule.Interval = Janus.Windows.Schedule.Interval.Every4Minutes
        ScheduleLayout1.Description = "WeekView"
        ScheduleLayout1.IsCurrentLayout = True
        ScheduleLayout1.Key = "WeekView"
        ScheduleLayout1.LayoutString = resources.GetString("m_Schedule_Layout_0.LayoutString")
        Me.m_Schedule.Layouts.AddRange(New Janus.Windows.Schedule.ScheduleLayout() {ScheduleLayout1})
        Me.m_Schedule.Location = New System.Drawing.Point(0, 51)
        Me.m_Schedule.MaxAllDayRows = 10
        Me.m_Schedule.MultiSelect = False
        Me.m_Schedule.Name = "m_Schedule"
        Me.m_Schedule.ShowAllDayAreaScrollBar = Janus.Windows.Schedule.TriState.[True]
        Me.m_Schedule.ShowOwnerList = False
        Me.m_Schedule.ShowOwnersHeader = False
        Me.m_Schedule.ShowTimeAsClocks = False
        Me.m_Schedule.Size = New System.Drawing.Size(710, 474)
        Me.m_Schedule.TabIndex = 2
        Me.m_Schedule.TimeFormat = Janus.Windows.Schedule.TimeFormat.Hour24
        Me.m_Schedule.VerticalScrollPosition = 36
        Me.m_Schedule.View = Janus.Windows.Schedule.ScheduleView.MonthView
        Me.m_Schedule.WorkEndTime = System.TimeSpan.Parse("23:59:59")
        Me.m_Schedule.WorkingHourBackgroundStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.m_Schedule.WorkStartTime = System.TimeSpan.Parse("00:00:00")
        Me.m_Schedule.WorkWeek = Janus.Windows.Schedule.ScheduleDayOfWeek.Sunday Or Janus.Windows.Schedule.ScheduleDayOfWeek.Monday Or Janus.Windows.Schedule.ScheduleDayOfWeek.Tuesday Or Janus.Windows.Schedule.ScheduleDayOfWeek.Wednesday Or Janus.Windows.Schedule.ScheduleDayOfWeek.Thursday Or Janus.Windows.Schedule.ScheduleDayOfWeek.Friday Or Janus.Windows.Schedule.ScheduleDayOfWeek.Saturday
        '
        'MenuManager
        '
        Me.MenuManager.AllowClose = Janus.Windows.UI.InheritableBoolean.[False]
        Me.MenuManager.AllowCustomize = Janus.Windows.UI.InheritableBoolean.[False]
        Me.MenuManager.AllowMerge = False
        Me.MenuManager.AlwaysShowFullMenus = True
        Me.MenuManager.BottomRebar = Me.BottomRebar1
        Me.MenuManager.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.CommandBar})
        Me.MenuManager.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.WeekView, Me.MonthView, Me.DayView, Me.ViewOptions, Me.WorkWeek, Me.Today, Me.ZoomIn, Me.ZoomOut})
        Me.MenuManager.ContainerControl = Me
        Me.MenuManager.EditContextMenu.Key = ""
        Me.MenuManager.Id = New System.Guid("374c096b-9f95-4ac1-9ea2-2dd85339c20e")
        Me.MenuManager.LeftRebar = Me.LeftRebar1
        Me.MenuManager.LockCommandBars = True
        Me.MenuManager.RightRebar = Me.RightRebar1
        Me.MenuManager.ShowAddRemoveButton = Janus.Windows.UI.InheritableBoolean.[False]
        Me.MenuManager.ShowCustomizeButton = Janus.Windows.UI.InheritableBoolean.[False]
        Me.MenuManager.ShowQuickCustomizeMenu = False
        Me.MenuManager.TopRebar = Me.TopRebar1
        Me.MenuManager.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'BottomRebar1
        '
        Me.BottomRebar1.CommandManager = Me.MenuManager
        Me.BottomRebar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomRebar1.Location = New System.Drawing.Point(0, 0)
        Me.BottomRebar1.Name = "BottomRebar1"
        Me.BottomRebar1.Size = New System.Drawing.Size(0, 0)
        '
        'CommandBar
        '
        Me.CommandBar.AllowClose = Janus.Windows.UI.InheritableBoolean.[False]
        Me.CommandBar.AllowCustomize = Janus.Windows.UI.InheritableBoolean.[False]
        Me.CommandBar.AllowMerge = Janus.Windows.UI.InheritableBoolean.[False]
        Me.CommandBar.CommandManager = Me.MenuManager
        Me.CommandBar.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.Day1, Me.WorkWeek1, Me.Week1, Me.Month1, Me.Separator1, Me.Today1, Me.Separator2, Me.ZoomIn1, Me.ZoomOut1})
        Me.CommandBar.FullRow = True
        Me.CommandBar.ImageList = Me.imgMain
        Me.CommandBar.Key = "CommandBar1"
        Me.CommandBar.Location = New System.Drawing.Point(0, 0)
        Me.CommandBar.Name = "CommandBar"
        Me.CommandBar.RowIndex = 0
        Me.CommandBar.ShowAddRemoveButton = Janus.Windows.UI.InheritableBoolean.[False]
        Me.CommandBar.ShowCustomizeButton = Janus.Windows.UI.InheritableBoolean.[False]
        Me.CommandBar.Size = New System.Drawing.Size(710, 26)
        Me.CommandBar.Text = "CommandBar1"
        Me.CommandBar.UseThemes = Janus.Windows.UI.InheritableBoolean.[False]
        Me.CommandBar.Wrappable = Janus.Windows.UI.InheritableBoolean.[True]
        '
        'Day1
        '
        Me.Day1.ImageIndex = 0
        Me.Day1.Key = "DayView"
        Me.Day1.Name = "Day1"
        Me.Day1.Text = "&Day"
        '
        'WorkWeek1
        '
        Me.WorkWeek1.ImageIndex = 1
        Me.WorkWeek1.Key = "WorkWeek"
        Me.WorkWeek1.Name = "WorkWeek1"
        '
        'Week1
        '
        Me.Week1.ImageIndex = 2
        Me.Week1.Key = "WeekView"
        Me.Week1.Name = "Week1"
        '
        'Month1
        '
        Me.Month1.ImageIndex = 3
        Me.Month1.Key = "MonthView"
        Me.Month1.Name = "Month1"
        '
        'Separator1
        '
        Me.Separator1.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator1.Key = "Separator1"
        Me.Separator1.Name = "Separator1"
        '
        'Today1
        '
        Me.Today1.ImageIndex = 11
        Me.Today1.Key = "Today"
        Me.Today1.Name = "Today1"
        '
        'Separator2
        '
        Me.Separator2.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator2.Key = "Separator2"
        Me.Separator2.Name = "Separator2"
        '
        'ZoomIn1
        '
        Me.ZoomIn1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.ImageOnly
        Me.ZoomIn1.ImageIndex = 4
        Me.ZoomIn1.Key = "ZoomIn"
        Me.ZoomIn1.Name = "ZoomIn1"
        '
        'ZoomOut1
        '
        Me.ZoomOut1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.ImageOnly
        Me.ZoomOut1.ImageIndex = 5
        Me.ZoomOut1.Key = "ZoomOut"
        Me.ZoomOut1.Name = "ZoomOut1"
        '
        'imgMain
        '
        Me.imgMain.ImageStream = CType(resources.GetObject("imgMain.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgMain.TransparentColor = System.Drawing.Color.Transparent
        Me.imgMain.Images.SetKeyName(0, "")
        Me.imgMain.Images.SetKeyName(1, "")
        Me.imgMain.Images.SetKeyName(2, "")
        Me.imgMain.Images.SetKeyName(3, "")
        Me.imgMain.Images.SetKeyName(4, "")
        Me.imgMain.Images.SetKeyName(5, "")
        Me.imgMain.Images.SetKeyName(6, "")
        Me.imgMain.Images.SetKeyName(7, "")
        Me.imgMain.Images.SetKeyName(8, "")
        Me.imgMain.Images.SetKeyName(9, "")
        Me.imgMain.Images.SetKeyName(10, "")
        Me.imgMain.Images.SetKeyName(11, "Start of Academic Year Wizard.png")
        '
        'WeekView
        '
        Me.WeekView.Checked = Janus.Windows.UI.InheritableBoolean.[True]
        Me.WeekView.CommandType = Janus.Windows.UI.CommandBars.CommandType.RadioCommand
        Me.WeekView.ControlWidth = 100
        Me.WeekView.Key = "WeekView"
        Me.WeekView.Name = "WeekView"
        Me.WeekView.Text = "Week"
        '
        'MonthView
        '
        Me.MonthView.Checked = Janus.Windows.UI.InheritableBoolean.[False]
        Me.MonthView.CommandType = Janus.Windows.UI.CommandBars.CommandType.RadioCommand
        Me.MonthView.Key = "MonthView"
        Me.MonthView.Name = "MonthView"
        Me.MonthView.Text = "Month"
        '
        'DayView
        '
        Me.DayView.CommandType = Janus.Windows.UI.CommandBars.CommandType.RadioCommand
        Me.DayView.Key = "DayView"
        Me.DayView.Name = "DayView"
        Me.DayView.Text = "Day"
        '
        'ViewOptions
        '
        Me.ViewOptions.Key = "ViewOptions"
        Me.ViewOptions.Name = "ViewOptions"
        Me.ViewOptions.Text = "View Options"
        '
        'WorkWeek
        '
        Me.WorkWeek.CommandType = Janus.Windows.UI.CommandBars.CommandType.RadioCommand
        Me.WorkWeek.Key = "WorkWeek"
        Me.WorkWeek.Name = "WorkWeek"
        Me.WorkWeek.Text = "Work Week"
        '
        'Today
        '
        Me.Today.Key = "Today"
        Me.Today.Name = "Today"
        Me.Today.Text = "Today"
        Me.Today.ToolTipText = "Move to today"
        '
        'ZoomIn
        '
        Me.ZoomIn.Key = "ZoomIn"
        Me.ZoomIn.Name = "ZoomIn"
        Me.ZoomIn.Text = "Zoom In"
        '
        'ZoomOut
        '
        Me.ZoomOut.Key = "ZoomOut"
        Me.ZoomOut.Name = "ZoomOut"
        Me.ZoomOut.Text = "Zoom Out"
        '
        'LeftRebar1
        '
        Me.LeftRebar1.CommandManager = Me.MenuManager
        Me.LeftRebar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftRebar1.Location = New System.Drawing.Point(0, 0)
        Me.LeftRebar1.Name = "LeftRebar1"
        Me.LeftRebar1.Size = New System.Drawing.Size(0, 0)
        '
        'RightRebar1
        '
        Me.RightRebar1.CommandManager = Me.MenuManager
        Me.RightRebar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightRebar1.Location = New System.Drawing.Point(0, 0)
        Me.RightRebar1.Name = "RightRebar1"
        Me.RightRebar1.Size = New System.Drawing.Size(0, 0)
        '
        'TopRebar1
        '
        Me.TopRebar1.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.CommandBar})
        Me.TopRebar1.CommandManager = Me.MenuManager
        Me.TopRebar1.Controls.Add(Me.CommandBar)
        Me.TopRebar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopRebar1.Location = New System.Drawing.Point(0, 0)
        Me.TopRebar1.Name = "TopRebar1"
        Me.TopRebar1.Size = New System.Drawing.Size(710, 26)
        Me.TopRebar1.UseThemes = Janus.Windows.UI.InheritableBoolean.[False]
        '
        'DataLoadTimer
        '
        '
        'pnlWarning
        '
        Me.pnlWarning.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlWarning.Controls.Add(Me.lblWarning)
        Me.pnlWarning.Location = New System.Drawing.Point(0, 25)
        Me.pnlWarning.Name = "pnlWarning"
        Me.pnlWarning.Size = New System.Drawing.Size(710, 26)
        Me.pnlWarning.TabIndex = 3
        '
        'lblWarning
        '
        Me.lblWarning.AutoSize = True
        Me.lblWarning.Location = New System.Drawing.Point(3, 6)
        Me.lblWarning.Name = "lblWarning"
        Me.lblWarning.Size = New System.Drawing.Size(63, 13)
        Me.lblWarning.TabIndex = 3
        Me.lblWarning.Text = "WARNING:"
        '
        'FENSALIXSchedule
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.m_Schedule)
        Me.Controls.Add(Me.pnlWarning)
        Me.Controls.Add(Me.TopRebar1)
        Me.Name = "FENSALIXSchedule"
        Me.Size = New System.Drawing.Size(710, 525)
        CType(Me.m_Schedule, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MenuManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CommandBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TopRebar1.ResumeLayout(False)
        Me.pnlWarning.ResumeLayout(False)
        Me.pnlWarning.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents m_Schedule As Janus.Windows.Schedule.Schedule
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents imgMain As System.Windows.Forms.ImageList
    Friend WithEvents WeekView As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents MonthView As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents DayView As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ViewOptions As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Day1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Week1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Month1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents WorkWeek As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents WorkWeek1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents DataLoadTimer As System.Windows.Forms.Timer
    Friend WithEvents Today1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Today As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ZoomIn1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ZoomOut1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ZoomIn As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ZoomOut As Janus.Windows.UI.CommandBars.UICommand
    Public WithEvents MenuManager As Janus.Windows.UI.CommandBars.UICommandManager
    Public WithEvents CommandBar As Janus.Windows.UI.CommandBars.UICommandBar
    Friend WithEvents pnlWarning As Panel
    Friend WithEvents lblWarning As Label
End Class
