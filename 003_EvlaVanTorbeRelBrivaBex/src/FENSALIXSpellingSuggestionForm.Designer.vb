<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FENSALIXSpellingSuggestionForm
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
        Me.components = New System.ComponentModel.Container()
        Me.lblTextBeingChecked = New System.Windows.Forms.Label()
        Me.rtfTextBeingChecked = New System.Windows.Forms.RichTextBox()
        Me.lblReplaceWith = New System.Windows.Forms.Label()
        Me.txtReplaceWith = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.lblSuggestions = New System.Windows.Forms.Label()
        Me.lstSuggestions = New System.Windows.Forms.ListBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.stsWord = New System.Windows.Forms.ToolStripStatusLabel()
        Me.stsWordNumber = New System.Windows.Forms.ToolStripStatusLabel()
        Me.btnIgnore = New Janus.Windows.EditControls.UIButton()
        Me.btnIgnoreAll = New Janus.Windows.EditControls.UIButton()
        Me.btnAdd = New Janus.Windows.EditControls.UIButton()
        Me.UiContextMenu1 = New Janus.Windows.UI.CommandBars.UIContextMenu()
        Me.UiCommandManager1 = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.AddToDictionary = New Janus.Windows.UI.CommandBars.UICommand("AddToDictionary")
        Me.List = New Janus.Windows.UI.CommandBars.UICommand("List")
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.AddToDictionary1 = New Janus.Windows.UI.CommandBars.UICommand("AddToDictionary")
        Me.List1 = New Janus.Windows.UI.CommandBars.UICommand("List")
        Me.btnReplaceAll = New Janus.Windows.EditControls.UIButton()
        Me.btnReplace = New Janus.Windows.EditControls.UIButton()
        Me.btnClose = New Janus.Windows.EditControls.UIButton()
        Me.btnDeleteWord = New Janus.Windows.EditControls.UIButton()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.pnlLoadingSuggestions = New System.Windows.Forms.Panel()
        Me.lblLoadingSuggestions = New System.Windows.Forms.Label()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.UiContextMenu1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlLoadingSuggestions.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTextBeingChecked
        '
        Me.lblTextBeingChecked.AutoSize = True
        Me.lblTextBeingChecked.Location = New System.Drawing.Point(6, 3)
        Me.lblTextBeingChecked.Name = "lblTextBeingChecked"
        Me.lblTextBeingChecked.Size = New System.Drawing.Size(106, 13)
        Me.lblTextBeingChecked.TabIndex = 0
        Me.lblTextBeingChecked.Text = "Text Being Checked:"
        '
        'rtfTextBeingChecked
        '
        Me.rtfTextBeingChecked.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtfTextBeingChecked.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rtfTextBeingChecked.DetectUrls = False
        Me.rtfTextBeingChecked.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rtfTextBeingChecked.Location = New System.Drawing.Point(6, 20)
        Me.rtfTextBeingChecked.Name = "rtfTextBeingChecked"
        Me.rtfTextBeingChecked.ReadOnly = True
        Me.rtfTextBeingChecked.Size = New System.Drawing.Size(340, 108)
        Me.rtfTextBeingChecked.TabIndex = 1
        Me.rtfTextBeingChecked.Text = ""
        '
        'lblReplaceWith
        '
        Me.lblReplaceWith.AutoSize = True
        Me.lblReplaceWith.Location = New System.Drawing.Point(6, 135)
        Me.lblReplaceWith.Name = "lblReplaceWith"
        Me.lblReplaceWith.Size = New System.Drawing.Size(72, 13)
        Me.lblReplaceWith.TabIndex = 2
        Me.lblReplaceWith.Text = "Replace with:"
        '
        'txtReplaceWith
        '
        Me.txtReplaceWith.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtReplaceWith.Location = New System.Drawing.Point(6, 152)
        Me.txtReplaceWith.Name = "txtReplaceWith"
        Me.txtReplaceWith.Size = New System.Drawing.Size(340, 21)
        Me.txtReplaceWith.TabIndex = 3
        '
        'lblSuggestions
        '
        Me.lblSuggestions.AutoSize = True
        Me.lblSuggestions.Location = New System.Drawing.Point(3, 182)
        Me.lblSuggestions.Name = "lblSuggestions"
        Me.lblSuggestions.Size = New System.Drawing.Size(69, 13)
        Me.lblSuggestions.TabIndex = 4
        Me.lblSuggestions.Text = "Suggestions:"
        Me.lblSuggestions.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lstSuggestions
        '
        Me.lstSuggestions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstSuggestions.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstSuggestions.FormattingEnabled = True
        Me.lstSuggestions.Location = New System.Drawing.Point(6, 199)
        Me.lstSuggestions.Name = "lstSuggestions"
        Me.lstSuggestions.Size = New System.Drawing.Size(340, 158)
        Me.lstSuggestions.TabIndex = 5
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.stsWord, Me.stsWordNumber})
        Me.StatusStrip1.Location = New System.Drawing.Point(3, 361)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(448, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 13
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'stsWord
        '
        Me.stsWord.AutoSize = False
        Me.stsWord.AutoToolTip = True
        Me.stsWord.Name = "stsWord"
        Me.stsWord.Size = New System.Drawing.Size(230, 17)
        Me.stsWord.Text = "<Word>"
        Me.stsWord.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'stsWordNumber
        '
        Me.stsWordNumber.AutoSize = False
        Me.stsWordNumber.AutoToolTip = True
        Me.stsWordNumber.Name = "stsWordNumber"
        Me.stsWordNumber.Size = New System.Drawing.Size(118, 17)
        Me.stsWordNumber.Text = "Word: 0 of 0"
        Me.stsWordNumber.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnIgnore
        '
        Me.btnIgnore.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnIgnore.Location = New System.Drawing.Point(352, 20)
        Me.btnIgnore.Name = "btnIgnore"
        Me.btnIgnore.Size = New System.Drawing.Size(96, 32)
        Me.btnIgnore.TabIndex = 6
        Me.btnIgnore.Text = "&Ignore"
        '
        'btnIgnoreAll
        '
        Me.btnIgnoreAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnIgnoreAll.Location = New System.Drawing.Point(352, 58)
        Me.btnIgnoreAll.Name = "btnIgnoreAll"
        Me.btnIgnoreAll.Size = New System.Drawing.Size(96, 32)
        Me.btnIgnoreAll.TabIndex = 7
        Me.btnIgnoreAll.Text = "I&gnore All"
        '
        'btnAdd
        '
        Me.btnAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAdd.ButtonStyle = Janus.Windows.EditControls.ButtonStyle.SplitDropDownButton
        Me.btnAdd.DropDownContextMenu = Me.UiContextMenu1
        Me.btnAdd.Location = New System.Drawing.Point(352, 96)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(96, 32)
        Me.btnAdd.TabIndex = 8
        Me.btnAdd.Text = "&Add to Dictionary"
        Me.btnAdd.ToolTipText = "Add the unknown word to the Dictionary"
        '
        'UiContextMenu1
        '
        Me.UiContextMenu1.CommandManager = Me.UiCommandManager1
        Me.UiContextMenu1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.AddToDictionary1, Me.List1})
        Me.UiContextMenu1.Key = "ContextMenu1"
        Me.UiContextMenu1.UseThemes = Janus.Windows.UI.InheritableBoolean.True
        Me.UiContextMenu1.VisualStyle = Janus.Windows.UI.VisualStyle.VS2005
        '
        'UiCommandManager1
        '
        Me.UiCommandManager1.BottomRebar = Me.BottomRebar1
        Me.UiCommandManager1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.AddToDictionary, Me.List})
        Me.UiCommandManager1.ContainerControl = Me
        Me.UiCommandManager1.ContextMenus.AddRange(New Janus.Windows.UI.CommandBars.UIContextMenu() {Me.UiContextMenu1})
        Me.UiCommandManager1.EditContextMenu.Key = ""
        Me.UiCommandManager1.Id = New System.Guid("5e845aa3-025a-4a98-80ac-c6c511d8028f")
        Me.UiCommandManager1.LeftRebar = Me.LeftRebar1
        Me.UiCommandManager1.RightRebar = Me.RightRebar1
        Me.UiCommandManager1.TopRebar = Me.TopRebar1
        '
        'BottomRebar1
        '
        Me.BottomRebar1.CommandManager = Me.UiCommandManager1
        Me.BottomRebar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomRebar1.Location = New System.Drawing.Point(3, 383)
        Me.BottomRebar1.Name = "BottomRebar1"
        Me.BottomRebar1.Size = New System.Drawing.Size(448, 0)
        '
        'AddToDictionary
        '
        Me.AddToDictionary.Key = "AddToDictionary"
        Me.AddToDictionary.Name = "AddToDictionary"
        Me.AddToDictionary.Text = "Add 'Replace with:' text to Dictionary"
        Me.AddToDictionary.ToolTipText = "Add the edited text from the 'Replace With' text box to the Dictionary."
        '
        'List
        '
        Me.List.Key = "List"
        Me.List.Name = "List"
        Me.List.Text = "Open Dictionary..."
        Me.List.ToolTipText = "Open list screen that will allow you to add to and edit the list of custom words" & _
            " in the Dictionary."
        '
        'LeftRebar1
        '
        Me.LeftRebar1.CommandManager = Me.UiCommandManager1
        Me.LeftRebar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftRebar1.Location = New System.Drawing.Point(3, 3)
        Me.LeftRebar1.Name = "LeftRebar1"
        Me.LeftRebar1.Size = New System.Drawing.Size(0, 380)
        '
        'RightRebar1
        '
        Me.RightRebar1.CommandManager = Me.UiCommandManager1
        Me.RightRebar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightRebar1.Location = New System.Drawing.Point(451, 3)
        Me.RightRebar1.Name = "RightRebar1"
        Me.RightRebar1.Size = New System.Drawing.Size(0, 380)
        '
        'TopRebar1
        '
        Me.TopRebar1.CommandManager = Me.UiCommandManager1
        Me.TopRebar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopRebar1.Location = New System.Drawing.Point(3, 3)
        Me.TopRebar1.Name = "TopRebar1"
        Me.TopRebar1.Size = New System.Drawing.Size(448, 0)
        '
        'AddToDictionary1
        '
        Me.AddToDictionary1.Key = "AddToDictionary"
        Me.AddToDictionary1.Name = "AddToDictionary1"
        '
        'List1
        '
        Me.List1.Key = "List"
        Me.List1.Name = "List1"
        '
        'btnReplaceAll
        '
        Me.btnReplaceAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnReplaceAll.Location = New System.Drawing.Point(352, 190)
        Me.btnReplaceAll.Name = "btnReplaceAll"
        Me.btnReplaceAll.Size = New System.Drawing.Size(96, 32)
        Me.btnReplaceAll.TabIndex = 10
        Me.btnReplaceAll.Text = "Replace A&ll"
        '
        'btnReplace
        '
        Me.btnReplace.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnReplace.Location = New System.Drawing.Point(352, 152)
        Me.btnReplace.Name = "btnReplace"
        Me.btnReplace.Size = New System.Drawing.Size(96, 32)
        Me.btnReplace.TabIndex = 9
        Me.btnReplace.Text = "&Replace"
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(352, 325)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(96, 32)
        Me.btnClose.TabIndex = 12
        Me.btnClose.Text = "&Close"
        '
        'btnDeleteWord
        '
        Me.btnDeleteWord.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDeleteWord.Location = New System.Drawing.Point(352, 228)
        Me.btnDeleteWord.Name = "btnDeleteWord"
        Me.btnDeleteWord.Size = New System.Drawing.Size(96, 32)
        Me.btnDeleteWord.TabIndex = 11
        Me.btnDeleteWord.Text = "&Delete Word"
        '
        'pnlLoadingSuggestions
        '
        Me.pnlLoadingSuggestions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlLoadingSuggestions.Controls.Add(Me.lblLoadingSuggestions)
        Me.pnlLoadingSuggestions.Location = New System.Drawing.Point(68, 213)
        Me.pnlLoadingSuggestions.Name = "pnlLoadingSuggestions"
        Me.pnlLoadingSuggestions.Size = New System.Drawing.Size(198, 31)
        Me.pnlLoadingSuggestions.TabIndex = 14
        '
        'lblLoadingSuggestions
        '
        Me.lblLoadingSuggestions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblLoadingSuggestions.Location = New System.Drawing.Point(0, 0)
        Me.lblLoadingSuggestions.Name = "lblLoadingSuggestions"
        Me.lblLoadingSuggestions.Size = New System.Drawing.Size(198, 31)
        Me.lblLoadingSuggestions.TabIndex = 0
        Me.lblLoadingSuggestions.Text = "Loading suggestions, please wait..."
        Me.lblLoadingSuggestions.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FENSALIXSpellingSuggestionForm
        '
        Me.AllowFeatureUsageLogging = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(454, 386)
        Me.ContextType = Global.EvlaVan.TorbeRel.BrivaBex.ContextType.IgnoreMeImNotHere
        Me.Controls.Add(Me.TopRebar1)
        Me.Controls.Add(Me.pnlLoadingSuggestions)
        Me.Controls.Add(Me.btnDeleteWord)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnReplaceAll)
        Me.Controls.Add(Me.btnReplace)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.btnIgnoreAll)
        Me.Controls.Add(Me.btnIgnore)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.lstSuggestions)
        Me.Controls.Add(Me.lblSuggestions)
        Me.Controls.Add(Me.txtReplaceWith)
        Me.Controls.Add(Me.lblReplaceWith)
        Me.Controls.Add(Me.rtfTextBeingChecked)
        Me.Controls.Add(Me.lblTextBeingChecked)
        Me.Controls.Add(Me.LeftRebar1)
        Me.Controls.Add(Me.RightRebar1)
        Me.Controls.Add(Me.BottomRebar1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FENSALIXSpellingSuggestionForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Spell Check"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.UiContextMenu1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlLoadingSuggestions.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTextBeingChecked As System.Windows.Forms.Label
    Friend WithEvents rtfTextBeingChecked As System.Windows.Forms.RichTextBox
    Friend WithEvents lblReplaceWith As System.Windows.Forms.Label
    Friend WithEvents txtReplaceWith As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents lblSuggestions As System.Windows.Forms.Label
    Friend WithEvents lstSuggestions As System.Windows.Forms.ListBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents btnIgnore As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnIgnoreAll As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnAdd As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnReplaceAll As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnReplace As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnClose As Janus.Windows.EditControls.UIButton
    Friend WithEvents stsWord As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents stsWordNumber As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnDeleteWord As Janus.Windows.EditControls.UIButton
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents pnlLoadingSuggestions As System.Windows.Forms.Panel
    Friend WithEvents lblLoadingSuggestions As System.Windows.Forms.Label
    Friend WithEvents UiCommandManager1 As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents AddToDictionary As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents UiContextMenu1 As Janus.Windows.UI.CommandBars.UIContextMenu
    Friend WithEvents AddToDictionary1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents List As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents List1 As Janus.Windows.UI.CommandBars.UICommand
End Class
