<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXHelpTopicFileListForm
    Inherits CCCbaseDialogFormWithButtons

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
        Me.grdHelpTopicFile = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.grpImageFilter = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.optImagesTopic = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optImagesAll = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.grpImageFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpImageFilter.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grdHelpTopicFile
        '
        Me.grdHelpTopicFile.AllowSearchPanel = True
        Me.grdHelpTopicFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdHelpTopicFile.BackColor = System.Drawing.Color.Transparent
        Me.grdHelpTopicFile.BulkUpdatesCommand.IsEnabled = False
        Me.grdHelpTopicFile.BulkUpdatesCommand.IsVisible = False
        Me.grdHelpTopicFile.DataViewPickerWidth = 90
        Me.grdHelpTopicFile.Location = New System.Drawing.Point(0, 42)
        Me.grdHelpTopicFile.Name = "grdHelpTopicFile"
        Me.grdHelpTopicFile.Size = New System.Drawing.Size(349, 487)
        Me.grdHelpTopicFile.TabIndex = 0
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.Location = New System.Drawing.Point(6, 6)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.grpImageFilter)
        Me.SplitContainer1.Panel1.Controls.Add(Me.grdHelpTopicFile)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SplitContainer1.Panel2.Controls.Add(Me.PictureBox1)
        Me.SplitContainer1.Size = New System.Drawing.Size(872, 529)
        Me.SplitContainer1.SplitterDistance = 349
        Me.SplitContainer1.TabIndex = 2
        '
        'grpImageFilter
        '
        Me.grpImageFilter.BindableValue = Nothing
        Me.grpImageFilter.Controls.Add(Me.optImagesTopic)
        Me.grpImageFilter.Controls.Add(Me.optImagesAll)
        Me.grpImageFilter.Location = New System.Drawing.Point(2, 2)
        Me.grpImageFilter.Name = "grpImageFilter"
        Me.grpImageFilter.Size = New System.Drawing.Size(209, 36)
        Me.grpImageFilter.TabIndex = 1
        Me.grpImageFilter.Text = "Images..."
        '
        'optImagesTopic
        '
        Me.optImagesTopic.AutoSize = True
        Me.optImagesTopic.Location = New System.Drawing.Point(56, 14)
        Me.optImagesTopic.Name = "optImagesTopic"
        Me.optImagesTopic.Size = New System.Drawing.Size(141, 18)
        Me.optImagesTopic.TabIndex = 1
        Me.optImagesTopic.Text = "From Selected Help Topic"
        Me.optImagesTopic.ToolTipText = "NOTE: Also Includes newly added images"
        '
        'optImagesAll
        '
        Me.optImagesAll.AutoSize = True
        Me.optImagesAll.Checked = True
        Me.optImagesAll.Location = New System.Drawing.Point(8, 14)
        Me.optImagesAll.Name = "optImagesAll"
        Me.optImagesAll.Size = New System.Drawing.Size(32, 18)
        Me.optImagesAll.TabIndex = 0
        Me.optImagesAll.TabStop = True
        Me.optImagesAll.Text = "All"
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.Location = New System.Drawing.Point(3, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(513, 523)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'FENSALIXHelpTopicFileListForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(884, 583)
        Me.ContextType = ContextType.IgnoreMeImNotHereEvenForHelp
        Me.Controls.Add(Me.SplitContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.MaximiseWhenOpening = False
        Me.Name = "FENSALIXHelpTopicFileListForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Help Images"
        Me.Controls.SetChildIndex(Me.SplitContainer1, 0)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.grpImageFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpImageFilter.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grdHelpTopicFile As FENSALIXWinDataGrid
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents grpImageFilter As FENSALIXGroupBox
    Friend WithEvents optImagesTopic As FENSALIXRadioButton
    Friend WithEvents optImagesAll As FENSALIXRadioButton
End Class
