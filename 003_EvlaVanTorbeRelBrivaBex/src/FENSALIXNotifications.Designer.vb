<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXNotifications
    Inherits EvlaVan.TorbeRel.BrivaBex.CCCbaseForm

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
        Me.grd = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.rdoAll = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.rdoUnread = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.FensalixGroupBox1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.btnMarkAsRead = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.btnMarkAllAsRead = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        CType(Me.FensalixGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FensalixGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'grd
        '
        Me.grd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.grd.BackColor = System.Drawing.Color.Transparent
        Me.grd.BulkUpdatesCommand.IsEnabled = False
        Me.grd.BulkUpdatesCommand.IsVisible = False
        Me.grd.DeleteCommand.IsEnabled = False
        Me.grd.DeleteCommand.IsVisible = False
        Me.grd.Location = New System.Drawing.Point(6, 48)
        Me.grd.Name = "grd"
        Me.grd.Size = New System.Drawing.Size(788, 396)
        Me.grd.SizeColumnstoFitGrid = True
        Me.grd.TabIndex = 0
        '
        'rdoAll
        '
        Me.rdoAll.Location = New System.Drawing.Point(88, 14)
        Me.rdoAll.Name = "rdoAll"
        Me.rdoAll.Size = New System.Drawing.Size(48, 23)
        Me.rdoAll.TabIndex = 6
        Me.rdoAll.Text = "All"
        '
        'rdoUnread
        '
        Me.rdoUnread.Checked = True
        Me.rdoUnread.Location = New System.Drawing.Point(17, 14)
        Me.rdoUnread.Name = "rdoUnread"
        Me.rdoUnread.Size = New System.Drawing.Size(65, 23)
        Me.rdoUnread.TabIndex = 7
        Me.rdoUnread.TabStop = True
        Me.rdoUnread.Text = "Unread"
        '
        'FensalixGroupBox1
        '
        Me.FensalixGroupBox1.BindableValue = Nothing
        Me.FensalixGroupBox1.Controls.Add(Me.rdoUnread)
        Me.FensalixGroupBox1.Controls.Add(Me.rdoAll)
        Me.FensalixGroupBox1.Location = New System.Drawing.Point(6, 1)
        Me.FensalixGroupBox1.Name = "FensalixGroupBox1"
        Me.FensalixGroupBox1.Size = New System.Drawing.Size(142, 43)
        Me.FensalixGroupBox1.TabIndex = 8
        Me.FensalixGroupBox1.Text = "Show"
        '
        'btnMarkAsRead
        '
        Me.btnMarkAsRead.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMarkAsRead.Location = New System.Drawing.Point(532, 7)
        Me.btnMarkAsRead.MaximumSize = New System.Drawing.Size(9999, 32)
        Me.btnMarkAsRead.MinimumSize = New System.Drawing.Size(0, 32)
        Me.btnMarkAsRead.Name = "btnMarkAsRead"
        Me.btnMarkAsRead.Size = New System.Drawing.Size(128, 32)
        Me.btnMarkAsRead.StandardButtonSize = Global.EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.RegularCustomWidth
        Me.btnMarkAsRead.TabIndex = 9
        Me.btnMarkAsRead.Text = "Mark Selected As Read"
        Me.btnMarkAsRead.ToolTipText = "Mark all selected Notifications as Having been Read by me"
        '
        'btnMarkAllAsRead
        '
        Me.btnMarkAllAsRead.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMarkAllAsRead.Location = New System.Drawing.Point(666, 7)
        Me.btnMarkAllAsRead.MaximumSize = New System.Drawing.Size(9999, 32)
        Me.btnMarkAllAsRead.MinimumSize = New System.Drawing.Size(0, 32)
        Me.btnMarkAllAsRead.Name = "btnMarkAllAsRead"
        Me.btnMarkAllAsRead.Size = New System.Drawing.Size(128, 32)
        Me.btnMarkAllAsRead.StandardButtonSize = Global.EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.RegularCustomWidth
        Me.btnMarkAllAsRead.TabIndex = 10
        Me.btnMarkAllAsRead.Text = "Mark All As Read"
        Me.btnMarkAllAsRead.ToolTipText = "Mark all of the Notifications for me to read as Having been Read by me"
        '
        'FENSALIXNotifications
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.btnMarkAllAsRead)
        Me.Controls.Add(Me.btnMarkAsRead)
        Me.Controls.Add(Me.FensalixGroupBox1)
        Me.Controls.Add(Me.grd)
        Me.Name = "FENSALIXNotifications"
        Me.Text = "Notifications"
        CType(Me.FensalixGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FensalixGroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grd As FENSALIXWinDataGrid
    Friend WithEvents rdoAll As FENSALIXRadioButton
    Friend WithEvents rdoUnread As FENSALIXRadioButton
    Friend WithEvents FensalixGroupBox1 As FENSALIXGroupBox
    Friend WithEvents btnMarkAsRead As FENSALIXButton
    Friend WithEvents btnMarkAllAsRead As FENSALIXButton
End Class
