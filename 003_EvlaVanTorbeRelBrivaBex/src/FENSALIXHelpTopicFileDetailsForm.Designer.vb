<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXHelpTopicFileDetailsForm
  Inherits CCCbaseDetailsForm(Of EvlaVan.TorbeRel.VallaDor.FENSALIX_HelpTopicFileRow, EvlaVan.TorbeRel.VallaDor.FENSALIXDataSet)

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
    Dim FensalixImageField1_ControlExtensionProperites As ControlExtensionProperites = New ControlExtensionProperites()
    Dim FileCaptionFensalixField_ControlExtensionProperites As ControlExtensionProperites = New ControlExtensionProperites()
    Dim OriginalFileNameFensalixField_ControlExtensionProperites As ControlExtensionProperites = New ControlExtensionProperites()
    Dim IsFixedFensalixField_ControlExtensionProperites As ControlExtensionProperites = New ControlExtensionProperites()
    Dim IsCAFFensalixField_ControlExtensionProperites As ControlExtensionProperites = New ControlExtensionProperites()
    Me.FileFensalixImageField = New EvlaVan.TorbeRel.BrivaBex.FENSALIXImageField()
    Me.FileCaptionFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
    Me.OriginalFileNameFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
    Me.IsFixedFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
    Me.IsCAFFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
    Me.btnPaste = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
    Me.btnEdit = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
    Me.btnOpen = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
    Me.FensalixTab1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab()
    Me.tabDetails = New Janus.Windows.UI.Tab.UITabPage()
    Me.pagLinks = New Janus.Windows.UI.Tab.UITabPage()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.grdLinks = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
    CType(Me.FensalixTab1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.FensalixTab1.SuspendLayout()
    Me.tabDetails.SuspendLayout()
    Me.pagLinks.SuspendLayout()
    Me.SuspendLayout()
    '
    'DetailsToolbar
    '
    Me.DetailsToolbar.Location = New System.Drawing.Point(3, 422)
    Me.DetailsToolbar.Size = New System.Drawing.Size(696, 38)
    '
    'FileFensalixImageField
    '
    Me.FileFensalixImageField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
    Me.FileFensalixImageField.AutoHeight = False
    Me.FileFensalixImageField.AutoWidth = False
    Me.FileFensalixImageField.ColumnNameForBinding = "File"
    Me.FileFensalixImageField.CustomFindButtonToolTipText = "Click to browse for image"
    Me.FileFensalixImageField.ImageSizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
    Me.FileFensalixImageField.LabelWidth = 100
    Me.FileFensalixImageField.Location = New System.Drawing.Point(6, 33)
    Me.FileFensalixImageField.Name = "FileFensalixImageField"
    Me.FileFensalixImageField.ShowFindButtonOverride = True
    Me.FileFensalixImageField.Size = New System.Drawing.Size(604, 293)
    Me.FileFensalixImageField.TabIndex = 1001
    Me.FileFensalixImageField.Tag = FensalixImageField1_ControlExtensionProperites
    '
    'FileCaptionFensalixField
    '
    Me.FileCaptionFensalixField.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
    Me.FileCaptionFensalixField.AutoWidth = False
    Me.FileCaptionFensalixField.ColumnNameForBinding = "FileCaption"
    Me.FileCaptionFensalixField.IsRequiredFieldOverride = True
    Me.FileCaptionFensalixField.LabelWidth = 100
    Me.FileCaptionFensalixField.Location = New System.Drawing.Point(6, 6)
    Me.FileCaptionFensalixField.Name = "FileCaptionFensalixField"
    Me.FileCaptionFensalixField.Size = New System.Drawing.Size(604, 21)
    Me.FileCaptionFensalixField.SpellCheckingOverride = True
    Me.FileCaptionFensalixField.TabIndex = 1002
    Me.FileCaptionFensalixField.Tag = FileCaptionFensalixField_ControlExtensionProperites
    '
    'OriginalFileNameFensalixField
    '
    Me.OriginalFileNameFensalixField.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
    Me.OriginalFileNameFensalixField.AutoWidth = False
    Me.OriginalFileNameFensalixField.ColumnNameForBinding = "OriginalFileName"
    Me.OriginalFileNameFensalixField.LabelWidth = 100
    Me.OriginalFileNameFensalixField.Location = New System.Drawing.Point(6, 332)
    Me.OriginalFileNameFensalixField.Name = "OriginalFileNameFensalixField"
    Me.OriginalFileNameFensalixField.Size = New System.Drawing.Size(580, 21)
    Me.OriginalFileNameFensalixField.TabIndex = 1003
    Me.OriginalFileNameFensalixField.Tag = OriginalFileNameFensalixField_ControlExtensionProperites
    '
    'IsFixedFensalixField
    '
    Me.IsFixedFensalixField.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
    Me.IsFixedFensalixField.ColumnNameForBinding = "IsFixed"
    Me.IsFixedFensalixField.LabelWidth = 100
    Me.IsFixedFensalixField.Location = New System.Drawing.Point(6, 359)
    Me.IsFixedFensalixField.Name = "IsFixedFensalixField"
    Me.IsFixedFensalixField.Size = New System.Drawing.Size(126, 21)
    Me.IsFixedFensalixField.TabIndex = 1004
    Me.IsFixedFensalixField.Tag = IsFixedFensalixField_ControlExtensionProperites
    '
    'IsCAFFensalixField
    '
    Me.IsCAFFensalixField.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
    Me.IsCAFFensalixField.ColumnNameForBinding = "IsCAF"
    Me.IsCAFFensalixField.LabelWidth = 100
    Me.IsCAFFensalixField.Location = New System.Drawing.Point(138, 359)
    Me.IsCAFFensalixField.Name = "IsCAFFensalixField"
    Me.IsCAFFensalixField.Size = New System.Drawing.Size(126, 21)
    Me.IsCAFFensalixField.TabIndex = 1005
    Me.IsCAFFensalixField.Tag = IsCAFFensalixField_ControlExtensionProperites
    '
    'btnPaste
    '
    Me.btnPaste.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnPaste.Location = New System.Drawing.Point(611, 65)
    Me.btnPaste.MaximumSize = New System.Drawing.Size(9999, 26)
    Me.btnPaste.MinimumSize = New System.Drawing.Size(0, 26)
    Me.btnPaste.Name = "btnPaste"
    Me.btnPaste.Size = New System.Drawing.Size(71, 26)
    Me.btnPaste.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.SmallCustomWidth
    Me.btnPaste.TabIndex = 1006
    Me.btnPaste.Text = "Paste"
    Me.btnPaste.ToolTipText = "Paste image from clipboard"
    '
    'btnEdit
    '
    Me.btnEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnEdit.Location = New System.Drawing.Point(611, 97)
    Me.btnEdit.MaximumSize = New System.Drawing.Size(9999, 26)
    Me.btnEdit.MinimumSize = New System.Drawing.Size(0, 26)
    Me.btnEdit.Name = "btnEdit"
    Me.btnEdit.Size = New System.Drawing.Size(71, 26)
    Me.btnEdit.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.SmallCustomWidth
    Me.btnEdit.TabIndex = 1007
    Me.btnEdit.Text = "Edit..."
    Me.btnEdit.ToolTipText = "Open image in external application to edit the file"
    '
    'btnOpen
    '
    Me.btnOpen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnOpen.Location = New System.Drawing.Point(611, 33)
    Me.btnOpen.MaximumSize = New System.Drawing.Size(9999, 26)
    Me.btnOpen.MinimumSize = New System.Drawing.Size(0, 26)
    Me.btnOpen.Name = "btnOpen"
    Me.btnOpen.Size = New System.Drawing.Size(71, 26)
    Me.btnOpen.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.SmallCustomWidth
    Me.btnOpen.TabIndex = 1008
    Me.btnOpen.Text = "Open..."
    Me.btnOpen.ToolTipText = "Click to browse for image"
    '
    'FensalixTab1
    '
    Me.FensalixTab1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.FensalixTab1.BackColor = System.Drawing.Color.Transparent
    Me.FensalixTab1.FirstTabOffset = 3
    Me.FensalixTab1.Location = New System.Drawing.Point(6, 6)
    Me.FensalixTab1.Name = "FensalixTab1"
    Me.FensalixTab1.Size = New System.Drawing.Size(690, 410)
    Me.FensalixTab1.TabIndex = 1009
    Me.FensalixTab1.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.tabDetails, Me.pagLinks})
    Me.FensalixTab1.VisualStyle = CType(2, Janus.Windows.UI.Tab.TabVisualStyle)
    '
    'tabDetails
    '
    Me.tabDetails.Controls.Add(Me.FileCaptionFensalixField)
    Me.tabDetails.Controls.Add(Me.btnOpen)
    Me.tabDetails.Controls.Add(Me.btnEdit)
    Me.tabDetails.Controls.Add(Me.FileFensalixImageField)
    Me.tabDetails.Controls.Add(Me.btnPaste)
    Me.tabDetails.Controls.Add(Me.OriginalFileNameFensalixField)
    Me.tabDetails.Controls.Add(Me.IsFixedFensalixField)
    Me.tabDetails.Controls.Add(Me.IsCAFFensalixField)
    Me.tabDetails.Location = New System.Drawing.Point(1, 21)
    Me.tabDetails.Name = "tabDetails"
    Me.tabDetails.Padding = New System.Windows.Forms.Padding(3)
    Me.tabDetails.Size = New System.Drawing.Size(688, 388)
    Me.tabDetails.TabStop = True
    Me.tabDetails.Text = "Image Details"
    '
    'pagLinks
    '
    Me.pagLinks.Controls.Add(Me.Label1)
    Me.pagLinks.Controls.Add(Me.grdLinks)
    Me.pagLinks.Location = New System.Drawing.Point(1, 21)
    Me.pagLinks.Name = "pagLinks"
    Me.pagLinks.Padding = New System.Windows.Forms.Padding(3)
    Me.pagLinks.Size = New System.Drawing.Size(688, 388)
    Me.pagLinks.TabStop = True
    Me.pagLinks.Text = "Usage"
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(6, 3)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(221, 13)
    Me.Label1.TabIndex = 3
    Me.Label1.Text = "Help Topics that use this Help Topic Image..."
    '
    'grdLinks
    '
    Me.grdLinks.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.grdLinks.BackColor = System.Drawing.Color.Transparent
    Me.grdLinks.BulkUpdatesCommand.IsEnabled = False
    Me.grdLinks.BulkUpdatesCommand.IsVisible = False
    Me.grdLinks.DeleteCommand.IsEnabled = False
    Me.grdLinks.DeleteCommand.IsVisible = False
    Me.grdLinks.Location = New System.Drawing.Point(6, 19)
    Me.grdLinks.Name = "grdLinks"
    Me.grdLinks.NewRecordCommand.IsEnabled = False
    Me.grdLinks.NewRecordCommand.IsVisible = False
    Me.grdLinks.Size = New System.Drawing.Size(676, 363)
    Me.grdLinks.SizeColumnstoFitGrid = True
    Me.grdLinks.TabIndex = 2
    '
    'FENSALIXHelpTopicFileDetailsForm
    '
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
    Me.ClientSize = New System.Drawing.Size(702, 463)
    Me.ContextType = EvlaVan.TorbeRel.BrivaBex.ContextType.IgnoreMeImNotHereEvenForHelp
    Me.Controls.Add(Me.FensalixTab1)
    Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.No
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
    Me.Name = "FENSALIXHelpTopicFileDetailsForm"
    Me.ShowDetailsToolbar = True
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "FENSALIXHelpTopicFileDetailsForm"
    Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
    Me.Controls.SetChildIndex(Me.FensalixTab1, 0)
    CType(Me.FensalixTab1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.FensalixTab1.ResumeLayout(False)
    Me.tabDetails.ResumeLayout(False)
    Me.pagLinks.ResumeLayout(False)
    Me.pagLinks.PerformLayout()
    Me.ResumeLayout(False)

  End Sub

  Friend WithEvents FileFensalixImageField As FENSALIXImageField
  Friend WithEvents FileCaptionFensalixField As FENSALIXField
  Friend WithEvents OriginalFileNameFensalixField As FENSALIXField
  Friend WithEvents IsFixedFensalixField As FENSALIXField
  Friend WithEvents IsCAFFensalixField As FENSALIXField
  Friend WithEvents btnPaste As FENSALIXButton
  Friend WithEvents btnEdit As FENSALIXButton
  Friend WithEvents btnOpen As FENSALIXButton
  Friend WithEvents FensalixTab1 As FENSALIXTab
  Friend WithEvents tabDetails As Janus.Windows.UI.Tab.UITabPage
  Friend WithEvents pagLinks As Janus.Windows.UI.Tab.UITabPage
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents grdLinks As FENSALIXWinDataGrid
End Class
