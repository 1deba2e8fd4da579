<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TorbeRelValuesList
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
        Me.UiTab1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab()
        Me.pagFixed = New Janus.Windows.UI.Tab.UITabPage()
        Me.grdSystemValues = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.pagUser = New Janus.Windows.UI.Tab.UITabPage()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grdUserValues = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.Label2 = New System.Windows.Forms.Label()
        CType(Me.UiTab1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTab1.SuspendLayout()
        Me.pagFixed.SuspendLayout()
        Me.pagUser.SuspendLayout()
        Me.SuspendLayout()
        '
        'UiTab1
        '
        Me.UiTab1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.UiTab1.BackColor = System.Drawing.Color.Transparent
        Me.UiTab1.Location = New System.Drawing.Point(6, 23)
        Me.UiTab1.Name = "UiTab1"
        Me.UiTab1.Size = New System.Drawing.Size(727, 333)
        Me.UiTab1.TabIndex = 0
        Me.UiTab1.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pagFixed, Me.pagUser})
        Me.UiTab1.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'pagFixed
        '
        Me.pagFixed.Controls.Add(Me.grdSystemValues)
        Me.pagFixed.Location = New System.Drawing.Point(1, 21)
        Me.pagFixed.Name = "pagFixed"
        Me.pagFixed.Padding = New System.Windows.Forms.Padding(3)
        Me.pagFixed.Size = New System.Drawing.Size(725, 311)
        Me.pagFixed.TabStop = True
        Me.pagFixed.Text = "Fixed System Values"
        '
        'grdSystemValues
        '
        Me.grdSystemValues.AllowEdit = False
        Me.grdSystemValues.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdSystemValues.BackColor = System.Drawing.Color.Transparent
        Me.grdSystemValues.BulkUpdatesCommand.IsVisible = False
        Me.grdSystemValues.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdSystemValues.Location = New System.Drawing.Point(6, 6)
        Me.grdSystemValues.Name = "grdSystemValues"
        Me.grdSystemValues.NewRecordCommand.DataEntryFormName = "TorbeRelValuesDetails"
        Me.grdSystemValues.Size = New System.Drawing.Size(713, 299)
        Me.grdSystemValues.TabIndex = 0
        Me.grdSystemValues.ViewDetailsCommand.DataEntryFormName = "TorbeRelValuesDetails"
        Me.grdSystemValues.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdSystemValues.ViewSettingsCommand.AllowFiltering = False
        Me.grdSystemValues.ViewSettingsCommand.AllowSavingLoadingViews = False
        '
        'pagUser
        '
        Me.pagUser.Controls.Add(Me.Label1)
        Me.pagUser.Controls.Add(Me.grdUserValues)
        Me.pagUser.Location = New System.Drawing.Point(1, 21)
        Me.pagUser.Name = "pagUser"
        Me.pagUser.Padding = New System.Windows.Forms.Padding(3)
        Me.pagUser.Size = New System.Drawing.Size(725, 311)
        Me.pagUser.TabStop = True
        Me.pagUser.Text = "User System Values"
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(7, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(712, 15)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Enter values here that are User Defined system wide values. "
        '
        'grdUserValues
        '
        Me.grdUserValues.AllowDefaultViews = EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions.True
        Me.grdUserValues.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdUserValues.BackColor = System.Drawing.Color.Transparent
        Me.grdUserValues.BulkUpdatesCommand.IsVisible = False
        Me.grdUserValues.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdUserValues.Location = New System.Drawing.Point(6, 24)
        Me.grdUserValues.Name = "grdUserValues"
        Me.grdUserValues.NewRecordCommand.DataEntryFormName = "TorbeRelValuesDetails"
        Me.grdUserValues.Size = New System.Drawing.Size(713, 281)
        Me.grdUserValues.TabIndex = 1
        Me.grdUserValues.ViewDetailsCommand.DataEntryFormName = "TorbeRelValuesDetails"
        Me.grdUserValues.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdUserValues.ViewSettingsCommand.AllowFiltering = False
        Me.grdUserValues.ViewSettingsCommand.AllowSavingLoadingViews = False
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(6, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(718, 17)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "System Values can be displayed on reports and used as expressions in filters etc." & _
    ""
        '
        'TorbeRelValuesList
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(739, 362)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.UiTab1)
        Me.Name = "TorbeRelValuesList"
        Me.Text = "System Values"
        CType(Me.UiTab1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTab1.ResumeLayout(False)
        Me.pagFixed.ResumeLayout(False)
        Me.pagUser.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents UiTab1 As EvlaVan.TorbeRel.BrivaBex.FENSALIXTab
    Friend WithEvents pagFixed As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents pagUser As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents grdSystemValues As FENSALIXWinDataGrid
    Friend WithEvents grdUserValues As FENSALIXWinDataGrid
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label

End Class
