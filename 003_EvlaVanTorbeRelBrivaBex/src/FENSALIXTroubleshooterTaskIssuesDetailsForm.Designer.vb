<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXTroubleshooterTaskIssuesDetailsForm
    Inherits CCCbaseForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblTaskName = New System.Windows.Forms.Label()
        Me.txtTaskName = New FENSALIXEditBox()
        Me.lblSeverity = New System.Windows.Forms.Label()
        Me.txtSeverity = New FENSALIXEditBox()
        Me.lblAdviceToFix = New System.Windows.Forms.Label()
        Me.txtAdviceToFix = New FENSALIXEditBox()
        Me.grpIssues = New FENSALIXGroupBox()
        Me.lblDoubleClickFofInfo = New System.Windows.Forms.Label()
        Me.grdIssues = New FENSALIXWinDataGrid()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnOK = New FENSALIXButton()
        Me.FensalixTooltip1 = New FENSALIXTooltip()
        Me.lblHelpAdvice = New System.Windows.Forms.Label()
        CType(Me.grpIssues, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpIssues.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTaskName
        '
        Me.lblTaskName.AutoSize = True
        Me.lblTaskName.Location = New System.Drawing.Point(6, 10)
        Me.lblTaskName.Name = "lblTaskName"
        Me.lblTaskName.Size = New System.Drawing.Size(63, 13)
        Me.lblTaskName.TabIndex = 0
        Me.lblTaskName.Text = "Task Name:"
        '
        'txtTaskName
        '
        Me.txtTaskName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTaskName.Location = New System.Drawing.Point(85, 6)
        Me.txtTaskName.Name = "txtTaskName"
        Me.txtTaskName.ReadOnly = True
        Me.txtTaskName.Size = New System.Drawing.Size(743, 21)
        Me.txtTaskName.TabIndex = 1
        '
        'lblSeverity
        '
        Me.lblSeverity.AutoSize = True
        Me.lblSeverity.Location = New System.Drawing.Point(6, 37)
        Me.lblSeverity.Name = "lblSeverity"
        Me.lblSeverity.Size = New System.Drawing.Size(51, 13)
        Me.lblSeverity.TabIndex = 2
        Me.lblSeverity.Text = "Severity:"
        '
        'txtSeverity
        '
        Me.txtSeverity.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSeverity.Location = New System.Drawing.Point(85, 33)
        Me.txtSeverity.Name = "txtSeverity"
        Me.txtSeverity.ReadOnly = True
        Me.txtSeverity.Size = New System.Drawing.Size(743, 21)
        Me.txtSeverity.TabIndex = 3
        '
        'lblAdviceToFix
        '
        Me.lblAdviceToFix.AutoSize = True
        Me.lblAdviceToFix.Location = New System.Drawing.Point(6, 350)
        Me.lblAdviceToFix.Name = "lblAdviceToFix"
        Me.lblAdviceToFix.Size = New System.Drawing.Size(73, 13)
        Me.lblAdviceToFix.TabIndex = 5
        Me.lblAdviceToFix.Text = "Advice to Fix:"
        '
        'txtAdviceToFix
        '
        Me.txtAdviceToFix.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAdviceToFix.Location = New System.Drawing.Point(85, 346)
        Me.txtAdviceToFix.Multiline = True
        Me.txtAdviceToFix.Name = "txtAdviceToFix"
        Me.txtAdviceToFix.ReadOnly = True
        Me.txtAdviceToFix.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtAdviceToFix.Size = New System.Drawing.Size(743, 153)
        Me.txtAdviceToFix.TabIndex = 6
        '
        'grpIssues
        '
        Me.grpIssues.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpIssues.BindableValue = Nothing
        Me.grpIssues.Controls.Add(Me.lblDoubleClickFofInfo)
        Me.grpIssues.Controls.Add(Me.grdIssues)
        Me.grpIssues.Location = New System.Drawing.Point(85, 60)
        Me.grpIssues.Name = "grpIssues"
        Me.grpIssues.Size = New System.Drawing.Size(743, 280)
        Me.grpIssues.TabIndex = 4
        Me.grpIssues.Text = "Issues"
        '
        'lblDoubleClickFofInfo
        '
        Me.lblDoubleClickFofInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblDoubleClickFofInfo.AutoSize = True
        Me.lblDoubleClickFofInfo.Location = New System.Drawing.Point(6, 263)
        Me.lblDoubleClickFofInfo.Name = "lblDoubleClickFofInfo"
        Me.lblDoubleClickFofInfo.Size = New System.Drawing.Size(191, 13)
        Me.lblDoubleClickFofInfo.TabIndex = 1
        Me.lblDoubleClickFofInfo.Text = "Double click entry to view full message"
        '
        'grdIssues
        '
        Me.grdIssues.AllowEdit = False
        Me.grdIssues.AllowFindPanel = False
        Me.grdIssues.AllowListDragDrop = False
        Me.grdIssues.AllowMultiSelect = False
        Me.grdIssues.AllowSearchPanel = False
        Me.grdIssues.AllowSelectAll = False
        Me.grdIssues.AllowUserToShowOrHideFindPanel = False
        Me.grdIssues.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdIssues.BackColor = System.Drawing.Color.Transparent
        Me.grdIssues.BulkUpdatesCommand.IsEnabled = False
        Me.grdIssues.BulkUpdatesCommand.IsVisible = False
        Me.grdIssues.DeleteCommand.IsEnabled = False
        Me.grdIssues.DeleteCommand.IsVisible = False
        Me.grdIssues.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdIssues.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdIssues.ExportToExcelCommand.IsEnabled = False
        Me.grdIssues.ExportToExcelCommand.IsVisible = False
        Me.grdIssues.InitialRowLoadLimit = 0
        Me.grdIssues.Location = New System.Drawing.Point(6, 20)
        Me.grdIssues.Name = "grdIssues"
        Me.grdIssues.NewRecordCommand.IsEnabled = False
        Me.grdIssues.NewRecordCommand.IsVisible = False
        Me.grdIssues.ShowButtonsPanel = False
        Me.grdIssues.ShowRightClickMenu = False
        Me.grdIssues.Size = New System.Drawing.Size(731, 239)
        Me.grdIssues.SizeColumnstoFitGrid = True
        Me.grdIssues.TabIndex = 0
        Me.grdIssues.ViewDetailsCommand.IsEnabled = False
        Me.grdIssues.ViewDetailsCommand.IsVisible = False
        Me.grdIssues.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdIssues.ViewSettingsCommand.AllowConditionalFormatting = False
        Me.grdIssues.ViewSettingsCommand.AllowFiltering = False
        Me.grdIssues.ViewSettingsCommand.AllowLinkedDataSourceColumns = False
        Me.grdIssues.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdIssues.ViewSettingsCommand.AllowSettingsRestoreDefault = False
        Me.grdIssues.ViewSettingsCommand.AllowSorting = False
        Me.grdIssues.ViewSettingsCommand.IsEnabled = False
        Me.grdIssues.ViewSettingsCommand.IsVisible = False
        Me.grdIssues.ViewSettingsCommand.SelectingViewsIsEnabled = False
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(88, 506)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(424, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "There may be additional advice on the Troubleshooting Wizard (close this form to v" & _
    "iew)"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOK.Location = New System.Drawing.Point(732, 529)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 32)
        Me.btnOK.TabIndex = 10
        Me.btnOK.Text = "OK"
        '
        'FensalixTooltip1
        '
        Me.FensalixTooltip1.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTooltip1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FensalixTooltip1.Location = New System.Drawing.Point(91, 529)
        Me.FensalixTooltip1.MaximumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.MinimumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.Name = "FensalixTooltip1"
        Me.FensalixTooltip1.Size = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.TabIndex = 8
        Me.FensalixTooltip1.Tooltip = Nothing
        '
        'lblHelpAdvice
        '
        Me.lblHelpAdvice.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblHelpAdvice.AutoSize = True
        Me.lblHelpAdvice.Location = New System.Drawing.Point(115, 530)
        Me.lblHelpAdvice.Name = "lblHelpAdvice"
        Me.lblHelpAdvice.Size = New System.Drawing.Size(277, 13)
        Me.lblHelpAdvice.TabIndex = 9
        Me.lblHelpAdvice.Text = "Click the icon to the left to open help with further advice"
        '
        'FENSALIXTroubleshooterTaskIssuesDetailsForm
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.btnOK
        Me.ClientSize = New System.Drawing.Size(834, 567)
        Me.Controls.Add(Me.lblHelpAdvice)
        Me.Controls.Add(Me.FensalixTooltip1)
        Me.Controls.Add(Me.txtAdviceToFix)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.grpIssues)
        Me.Controls.Add(Me.lblAdviceToFix)
        Me.Controls.Add(Me.txtSeverity)
        Me.Controls.Add(Me.lblSeverity)
        Me.Controls.Add(Me.txtTaskName)
        Me.Controls.Add(Me.lblTaskName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FENSALIXTroubleshooterTaskIssuesDetailsForm"
        Me.Text = "Task Issues"
        CType(Me.grpIssues, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpIssues.ResumeLayout(False)
        Me.grpIssues.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTaskName As System.Windows.Forms.Label
    Friend WithEvents txtTaskName As FENSALIXEditBox
    Friend WithEvents lblSeverity As System.Windows.Forms.Label
    Friend WithEvents txtSeverity As FENSALIXEditBox
    Friend WithEvents lblAdviceToFix As System.Windows.Forms.Label
    Friend WithEvents txtAdviceToFix As FENSALIXEditBox
    Friend WithEvents grpIssues As FENSALIXGroupBox
    Friend WithEvents grdIssues As FENSALIXWinDataGrid
    Friend WithEvents lblDoubleClickFofInfo As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnOK As FENSALIXButton
    Friend WithEvents FensalixTooltip1 As FENSALIXTooltip
    Friend WithEvents lblHelpAdvice As System.Windows.Forms.Label
End Class
