Imports Janus.Windows.EditControls

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCMessageSenderStep_PreviewData
    Inherits EvlaVan.TorbeRel.BrivaBex.FENSALIXBaseWizardStep

    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grdData = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.btnExcludeSentData = New Janus.Windows.EditControls.UIButton()
        Me.lblOnlineOfflineInfo = New System.Windows.Forms.Label()
        Me.btnExcludeSentPeople = New Janus.Windows.EditControls.UIButton()
        Me.SuspendLayout()
        '
        'grdData
        '
        Me.grdData.AllowDefaultViews = EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions.True
        Me.grdData.AllowEdit = False
        Me.grdData.AllowMultiSelect = False
        Me.grdData.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdData.BackColor = System.Drawing.Color.Transparent
        Me.grdData.BulkUpdatesCommand.IsVisible = False
        Me.grdData.DeleteCommand.IsVisible = False
        Me.grdData.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdData.Location = New System.Drawing.Point(10, 10)
        Me.grdData.Margin = New System.Windows.Forms.Padding(10)
        Me.grdData.Name = "grdData"
        Me.grdData.NewRecordCommand.IsVisible = False
        Me.grdData.Size = New System.Drawing.Size(676, 400)
        Me.grdData.TabIndex = 0
        Me.grdData.UseRecentItems = False
        Me.grdData.ViewDetailsCommand.IsVisible = False
        '
        'btnExcludeSentData
        '
        Me.btnExcludeSentData.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnExcludeSentData.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExcludeSentData.Location = New System.Drawing.Point(211, 375)
        Me.btnExcludeSentData.Name = "btnExcludeSentData"
        Me.btnExcludeSentData.Size = New System.Drawing.Size(124, 32)
        Me.btnExcludeSentData.TabIndex = 2
        Me.btnExcludeSentData.Text = "Exclude Sent Data"
        Me.btnExcludeSentData.ToolTipText = "Exclude individual rows of data that have already been used to generate this mess" &
    "age"
        '
        'lblOnlineOfflineInfo
        '
        Me.lblOnlineOfflineInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblOnlineOfflineInfo.AutoSize = True
        Me.lblOnlineOfflineInfo.Location = New System.Drawing.Point(481, 389)
        Me.lblOnlineOfflineInfo.Name = "lblOnlineOfflineInfo"
        Me.lblOnlineOfflineInfo.Size = New System.Drawing.Size(157, 13)
        Me.lblOnlineOfflineInfo.TabIndex = 3
        Me.lblOnlineOfflineInfo.Text = "This Message is using Live Data"
        '
        'btnExcludeSentPeople
        '
        Me.btnExcludeSentPeople.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnExcludeSentPeople.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExcludeSentPeople.Location = New System.Drawing.Point(341, 375)
        Me.btnExcludeSentPeople.Name = "btnExcludeSentPeople"
        Me.btnExcludeSentPeople.Size = New System.Drawing.Size(124, 32)
        Me.btnExcludeSentPeople.TabIndex = 4
        Me.btnExcludeSentPeople.Text = "Exclude Sent People"
        Me.btnExcludeSentPeople.ToolTipText = "Exclude all rows of data for each person who has already been sent this message"
        '
        'CCCMessageSenderStep_PreviewData
        '
        Me.Controls.Add(Me.btnExcludeSentPeople)
        Me.Controls.Add(Me.lblOnlineOfflineInfo)
        Me.Controls.Add(Me.btnExcludeSentData)
        Me.Controls.Add(Me.grdData)
        Me.Name = "CCCMessageSenderStep_PreviewData"
        Me.Size = New System.Drawing.Size(696, 420)
        Me.StepDescription = "Preview data before sending message. Optionally apply filter to restrict the data"
        Me.StepName = "Preview Data"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents grdData As CCCWinDataGrid
    Friend WithEvents btnExcludeSentData As UIButton
    Friend WithEvents lblOnlineOfflineInfo As Label
    Friend WithEvents btnExcludeSentPeople As UIButton
End Class
