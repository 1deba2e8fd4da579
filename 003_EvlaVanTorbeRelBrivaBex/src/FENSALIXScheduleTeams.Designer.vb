<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXScheduleTeams
    Inherits BrivaBex.CCCbaseForm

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
        Dim ControlExtensionProperites1 As ControlExtensionProperites = New ControlExtensionProperites
        Dim ControlExtensionProperites2 As ControlExtensionProperites = New ControlExtensionProperites
        Me.btnClose = New FENSALIXButton
        Me.btnOK = New FENSALIXButton
        Me.cboDueDate = New Janus.Windows.CalendarCombo.CalendarCombo
        Me.optSetUpTeamLater = New BrivaBex.FENSALIXRadioButton
        Me.optSetUpTeamNow = New BrivaBex.FENSALIXRadioButton
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(130, 64)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(96, 32)
        Me.btnClose.TabIndex = 20
        Me.btnClose.Text = "Close"
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(28, 64)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 32)
        Me.btnOK.TabIndex = 21
        Me.btnOK.Text = "Ok"
        '
        'cboDueDate
        '
        Me.cboDueDate.DropDownCalendar.FirstMonth = New Date(2007, 6, 1, 0, 0, 0, 0)
        Me.cboDueDate.DropDownCalendar.Visible = False
        Me.cboDueDate.Location = New System.Drawing.Point(126, 20)
        Me.cboDueDate.Name = "cboDueDate"
        Me.cboDueDate.Size = New System.Drawing.Size(100, 21)
        Me.cboDueDate.TabIndex = 24
        Me.cboDueDate.Value = New Date(2021, 5, 10, 12, 34, 1, 0)
        '
        'optSetUpTeamLater
        '
        Me.optSetUpTeamLater.Location = New System.Drawing.Point(70, 20)
        Me.optSetUpTeamLater.Name = "optSetUpTeamLater"
        Me.optSetUpTeamLater.Size = New System.Drawing.Size(50, 21)
        Me.optSetUpTeamLater.TabIndex = 23
        Me.optSetUpTeamLater.Tag = ControlExtensionProperites1
        Me.optSetUpTeamLater.Text = "Later"
        '
        'optSetUpTeamNow
        '
        Me.optSetUpTeamNow.Location = New System.Drawing.Point(14, 20)
        Me.optSetUpTeamNow.Name = "optSetUpTeamNow"
        Me.optSetUpTeamNow.Size = New System.Drawing.Size(50, 21)
        Me.optSetUpTeamNow.TabIndex = 22
        Me.optSetUpTeamNow.Tag = ControlExtensionProperites2
        Me.optSetUpTeamNow.Text = "Now"
        '
        'FENSALIXScheduleTeams
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(235, 105)
        Me.Controls.Add(Me.cboDueDate)
        Me.Controls.Add(Me.optSetUpTeamLater)
        Me.Controls.Add(Me.optSetUpTeamNow)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(251, 144)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(251, 144)
        Me.Name = "FENSALIXScheduleTeams"
        Me.Text = "Schedule Due Date"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnClose As BrivaBex.FENSALIXButton
    Friend WithEvents btnOK As BrivaBex.FENSALIXButton
    Friend WithEvents cboDueDate As Janus.Windows.CalendarCombo.CalendarCombo
    Protected WithEvents optSetUpTeamLater As BrivaBex.FENSALIXRadioButton
    Protected WithEvents optSetUpTeamNow As BrivaBex.FENSALIXRadioButton
End Class
