<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXRichTextEditorControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXRichTextEditorControl))
        Dim UICommandCategory1 As Janus.Windows.UI.CommandBars.UICommandCategory = New Janus.Windows.UI.CommandBars.UICommandCategory()
        Dim UICommandCategory2 As Janus.Windows.UI.CommandBars.UICommandCategory = New Janus.Windows.UI.CommandBars.UICommandCategory()
        Me.cmdUndo1 = New Janus.Windows.UI.CommandBars.UICommand("Undo")
        Me.cmdRedo1 = New Janus.Windows.UI.CommandBars.UICommand("Redo")
        Me.cmdSeparator1 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdCut1 = New Janus.Windows.UI.CommandBars.UICommand("Cut")
        Me.cmdCopy1 = New Janus.Windows.UI.CommandBars.UICommand("Copy")
        Me.cmdPaste1 = New Janus.Windows.UI.CommandBars.UICommand("Paste")
        Me.cmdSeparator2 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdClear1 = New Janus.Windows.UI.CommandBars.UICommand("Clear")
        Me.cmdSelectAll1 = New Janus.Windows.UI.CommandBars.UICommand("SelectAll")
        Me.cmdSeparator3 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdFind1 = New Janus.Windows.UI.CommandBars.UICommand("Find")
        Me.cmdEdit = New Janus.Windows.UI.CommandBars.UICommand("Edit")
        Me.cmdFormattingBar1 = New Janus.Windows.UI.CommandBars.UICommand("FormattingBar")
        Me.cmdView = New Janus.Windows.UI.CommandBars.UICommand("View")
        Me.cmdUndo = New Janus.Windows.UI.CommandBars.UICommand("Undo")
        Me.cmdCopy = New Janus.Windows.UI.CommandBars.UICommand("Copy")
        Me.cmdCut = New Janus.Windows.UI.CommandBars.UICommand("Cut")
        Me.cmdPaste = New Janus.Windows.UI.CommandBars.UICommand("Paste")
        Me.cmdSelectAll = New Janus.Windows.UI.CommandBars.UICommand("SelectAll")
        Me.cmdClear = New Janus.Windows.UI.CommandBars.UICommand("Clear")
        Me.cmdFind = New Janus.Windows.UI.CommandBars.UICommand("Find")
        Me.cmdFont1 = New Janus.Windows.UI.CommandBars.UICommand("Font")
        Me.cmdSeparator4 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdAlignLeft1 = New Janus.Windows.UI.CommandBars.UICommand("AlignLeft")
        Me.cmdAlignCenter1 = New Janus.Windows.UI.CommandBars.UICommand("AlignCenter")
        Me.cmdAlignRight1 = New Janus.Windows.UI.CommandBars.UICommand("AlignRight")
        Me.cmdSeparator5 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdFontColor1 = New Janus.Windows.UI.CommandBars.UICommand("FontColor")
        Me.cmdFormat = New Janus.Windows.UI.CommandBars.UICommand("Format")
        Me.cmdFontName = New Janus.Windows.UI.CommandBars.UICommand("FontName")
        Me.cmdFontSize = New Janus.Windows.UI.CommandBars.UICommand("FontSize")
        Me.cmdFontBold = New Janus.Windows.UI.CommandBars.UICommand("FontBold")
        Me.cmdFontItalic = New Janus.Windows.UI.CommandBars.UICommand("FontItalic")
        Me.cmdFontUnderline = New Janus.Windows.UI.CommandBars.UICommand("FontUnderline")
        Me.cmdAlignLeft = New Janus.Windows.UI.CommandBars.UICommand("AlignLeft")
        Me.cmdAlignCenter = New Janus.Windows.UI.CommandBars.UICommand("AlignCenter")
        Me.cmdAlignRight = New Janus.Windows.UI.CommandBars.UICommand("AlignRight")
        Me.cmdFont = New Janus.Windows.UI.CommandBars.UICommand("Font")
        Me.cmdFontColour = New Janus.Windows.UI.CommandBars.UICommand("FontColor")
        Me.cmdBullets = New Janus.Windows.UI.CommandBars.UICommand("Bullets")
        Me.cmdRedo = New Janus.Windows.UI.CommandBars.UICommand("Redo")
        Me.cmdFormattingBar = New Janus.Windows.UI.CommandBars.UICommand("FormattingBar")
        Me.cmdFontSize1 = New Janus.Windows.UI.CommandBars.UICommand("FontSize")
        Me.cmdSeparator8 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdFontBold1 = New Janus.Windows.UI.CommandBars.UICommand("FontBold")
        Me.cmdFontItalic1 = New Janus.Windows.UI.CommandBars.UICommand("FontItalic")
        Me.cmdFontUnderline1 = New Janus.Windows.UI.CommandBars.UICommand("FontUnderline")
        Me.cmdSeparator9 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdAlignLeft2 = New Janus.Windows.UI.CommandBars.UICommand("AlignLeft")
        Me.cmdAlignCenter2 = New Janus.Windows.UI.CommandBars.UICommand("AlignCenter")
        Me.cmdAlignRight2 = New Janus.Windows.UI.CommandBars.UICommand("AlignRight")
        Me.cmdSeparator10 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdBullets1 = New Janus.Windows.UI.CommandBars.UICommand("Bullets")
        Me.cmdSeparator11 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdFontColor2 = New Janus.Windows.UI.CommandBars.UICommand("FontColor")
        Me.cmdCut3 = New Janus.Windows.UI.CommandBars.UICommand("Cut")
        Me.cmdCopy3 = New Janus.Windows.UI.CommandBars.UICommand("Copy")
        Me.cmdPaste3 = New Janus.Windows.UI.CommandBars.UICommand("Paste")
        Me.smallImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.saveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.uiCommandManager1 = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.jcbFormatting = New Janus.Windows.UI.CommandBars.UICommandBar()
        Me.FontPicker1 = New Janus.Windows.UI.CommandBars.UICommand("FontPicker")
        Me.SpellCheck = New Janus.Windows.UI.CommandBars.UICommand("cmdSpellCheck")
        Me.cmdSpellCheck = New Janus.Windows.UI.CommandBars.UICommand("cmdSpellCheck")
        Me.FontPicker = New Janus.Windows.UI.CommandBars.UICommand("FontPicker")
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        CType(Me.uiCommandManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.jcbFormatting, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TopRebar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdUndo1
        '
        Me.cmdUndo1.CategoryName = "Edit"
        Me.cmdUndo1.Key = "Undo"
        Me.cmdUndo1.Name = "cmdUndo1"
        '
        'cmdRedo1
        '
        Me.cmdRedo1.FrequencyMode = Janus.Windows.UI.CommandBars.FrequencyMode.Infrequent
        Me.cmdRedo1.Key = "Redo"
        Me.cmdRedo1.Name = "cmdRedo1"
        '
        'cmdSeparator1
        '
        Me.cmdSeparator1.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.cmdSeparator1.Key = "Separator"
        Me.cmdSeparator1.Name = "cmdSeparator1"
        '
        'cmdCut1
        '
        Me.cmdCut1.CategoryName = "Edit"
        Me.cmdCut1.Key = "Cut"
        Me.cmdCut1.Name = "cmdCut1"
        '
        'cmdCopy1
        '
        Me.cmdCopy1.CategoryName = "Edit"
        Me.cmdCopy1.Key = "Copy"
        Me.cmdCopy1.Name = "cmdCopy1"
        '
        'cmdPaste1
        '
        Me.cmdPaste1.CategoryName = "Edit"
        Me.cmdPaste1.Key = "Paste"
        Me.cmdPaste1.Name = "cmdPaste1"
        '
        'cmdSeparator2
        '
        Me.cmdSeparator2.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.cmdSeparator2.Key = "Separator"
        Me.cmdSeparator2.Name = "cmdSeparator2"
        '
        'cmdClear1
        '
        Me.cmdClear1.FrequencyMode = Janus.Windows.UI.CommandBars.FrequencyMode.Infrequent
        Me.cmdClear1.Key = "Clear"
        Me.cmdClear1.Name = "cmdClear1"
        '
        'cmdSelectAll1
        '
        Me.cmdSelectAll1.Key = "SelectAll"
        Me.cmdSelectAll1.Name = "cmdSelectAll1"
        '
        'cmdSeparator3
        '
        Me.cmdSeparator3.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.cmdSeparator3.Key = "Separator"
        Me.cmdSeparator3.Name = "cmdSeparator3"
        '
        'cmdFind1
        '
        Me.cmdFind1.Key = "Find"
        Me.cmdFind1.Name = "cmdFind1"
        '
        'cmdEdit
        '
        Me.cmdEdit.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdUndo1, Me.cmdRedo1, Me.cmdSeparator1, Me.cmdCut1, Me.cmdCopy1, Me.cmdPaste1, Me.cmdSeparator2, Me.cmdClear1, Me.cmdSelectAll1, Me.cmdSeparator3, Me.cmdFind1})
        Me.cmdEdit.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.cmdEdit.Key = "Edit"
        Me.cmdEdit.Name = "cmdEdit"
        Me.cmdEdit.Text = "&Edit"
        '
        'cmdFormattingBar1
        '
        Me.cmdFormattingBar1.Key = "FormattingBar"
        Me.cmdFormattingBar1.Name = "cmdFormattingBar1"
        '
        'cmdView
        '
        Me.cmdView.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdFormattingBar1})
        Me.cmdView.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.cmdView.Key = "View"
        Me.cmdView.MergeType = Janus.Windows.UI.CommandBars.CommandMergeType.MergeItems
        Me.cmdView.Name = "cmdView"
        Me.cmdView.Text = "&View"
        '
        'cmdUndo
        '
        Me.cmdUndo.CategoryName = "Edit"
        Me.cmdUndo.Image = CType(resources.GetObject("cmdUndo.Image"), System.Drawing.Image)
        Me.cmdUndo.ImageIndex = 10
        Me.cmdUndo.Key = "Undo"
        Me.cmdUndo.Name = "cmdUndo"
        Me.cmdUndo.Shortcut = System.Windows.Forms.Shortcut.CtrlZ
        Me.cmdUndo.Text = "&Undo"
        '
        'cmdCopy
        '
        Me.cmdCopy.CategoryName = "Edit"
        Me.cmdCopy.ImageIndex = 1
        Me.cmdCopy.Key = "Copy"
        Me.cmdCopy.Name = "cmdCopy"
        Me.cmdCopy.Shortcut = System.Windows.Forms.Shortcut.CtrlC
        Me.cmdCopy.Text = "&Copy"
        Me.cmdCopy.ToolTipText = "Copy"
        '
        'cmdCut
        '
        Me.cmdCut.CategoryName = "Edit"
        Me.cmdCut.Image = CType(resources.GetObject("cmdCut.Image"), System.Drawing.Image)
        Me.cmdCut.ImageIndex = 0
        Me.cmdCut.Key = "Cut"
        Me.cmdCut.Name = "cmdCut"
        Me.cmdCut.Shortcut = System.Windows.Forms.Shortcut.CtrlX
        Me.cmdCut.Text = "Cu&t"
        Me.cmdCut.ToolTipText = "Cut"
        '
        'cmdPaste
        '
        Me.cmdPaste.CategoryName = "Edit"
        Me.cmdPaste.Image = CType(resources.GetObject("cmdPaste.Image"), System.Drawing.Image)
        Me.cmdPaste.ImageIndex = 2
        Me.cmdPaste.Key = "Paste"
        Me.cmdPaste.Name = "cmdPaste"
        Me.cmdPaste.Shortcut = System.Windows.Forms.Shortcut.CtrlV
        Me.cmdPaste.Text = "&Paste"
        Me.cmdPaste.ToolTipText = "Paste"
        '
        'cmdSelectAll
        '
        Me.cmdSelectAll.CategoryName = "Edit"
        Me.cmdSelectAll.Key = "SelectAll"
        Me.cmdSelectAll.Name = "cmdSelectAll"
        Me.cmdSelectAll.Shortcut = System.Windows.Forms.Shortcut.CtrlA
        Me.cmdSelectAll.Text = "Select A&ll"
        '
        'cmdClear
        '
        Me.cmdClear.CategoryName = "Edit"
        Me.cmdClear.FrequencyMode = Janus.Windows.UI.CommandBars.FrequencyMode.Infrequent
        Me.cmdClear.Key = "Clear"
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.Text = "Cle&ar"
        '
        'cmdFind
        '
        Me.cmdFind.CategoryName = "Edit"
        Me.cmdFind.Image = CType(resources.GetObject("cmdFind.Image"), System.Drawing.Image)
        Me.cmdFind.ImageIndex = 11
        Me.cmdFind.Key = "Find"
        Me.cmdFind.Name = "cmdFind"
        Me.cmdFind.Shortcut = System.Windows.Forms.Shortcut.CtrlF
        Me.cmdFind.Text = "&Find..."
        Me.cmdFind.ToolTipText = "Find"
        '
        'cmdFont1
        '
        Me.cmdFont1.Key = "Font"
        Me.cmdFont1.Name = "cmdFont1"
        '
        'cmdSeparator4
        '
        Me.cmdSeparator4.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.cmdSeparator4.Key = "Separator"
        Me.cmdSeparator4.Name = "cmdSeparator4"
        '
        'cmdAlignLeft1
        '
        Me.cmdAlignLeft1.Key = "AlignLeft"
        Me.cmdAlignLeft1.Name = "cmdAlignLeft1"
        '
        'cmdAlignCenter1
        '
        Me.cmdAlignCenter1.Key = "AlignCenter"
        Me.cmdAlignCenter1.Name = "cmdAlignCenter1"
        '
        'cmdAlignRight1
        '
        Me.cmdAlignRight1.Key = "AlignRight"
        Me.cmdAlignRight1.Name = "cmdAlignRight1"
        '
        'cmdSeparator5
        '
        Me.cmdSeparator5.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.cmdSeparator5.Key = "Separator"
        Me.cmdSeparator5.Name = "cmdSeparator5"
        '
        'cmdFontColor1
        '
        Me.cmdFontColor1.ControlValue = System.Drawing.Color.Black
        Me.cmdFontColor1.Key = "FontColor"
        Me.cmdFontColor1.Name = "cmdFontColor1"
        '
        'cmdFormat
        '
        Me.cmdFormat.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdFont1, Me.cmdSeparator4, Me.cmdAlignLeft1, Me.cmdAlignCenter1, Me.cmdAlignRight1, Me.cmdSeparator5, Me.cmdFontColor1})
        Me.cmdFormat.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.cmdFormat.Key = "Format"
        Me.cmdFormat.Name = "cmdFormat"
        Me.cmdFormat.Text = "F&ormat"
        '
        'cmdFontName
        '
        Me.cmdFontName.CategoryName = "Format"
        Me.cmdFontName.CommandType = Janus.Windows.UI.CommandBars.CommandType.FontPickerCommand
        Me.cmdFontName.Image = CType(resources.GetObject("cmdFontName.Image"), System.Drawing.Image)
        Me.cmdFontName.ImageIndex = 12
        Me.cmdFontName.IsEditableControl = Janus.Windows.UI.InheritableBoolean.[True]
        Me.cmdFontName.Key = "FontName"
        Me.cmdFontName.Name = "cmdFontName"
        Me.cmdFontName.Text = "Font:"
        Me.cmdFontName.ToolTipText = "Font"
        '
        'cmdFontSize
        '
        Me.cmdFontSize.CategoryName = "Format"
        Me.cmdFontSize.CommandType = Janus.Windows.UI.CommandBars.CommandType.ComboBoxCommand
        Me.cmdFontSize.Image = CType(resources.GetObject("cmdFontSize.Image"), System.Drawing.Image)
        Me.cmdFontSize.ImageIndex = 13
        Me.cmdFontSize.IsEditableControl = Janus.Windows.UI.InheritableBoolean.[True]
        Me.cmdFontSize.Key = "FontSize"
        Me.cmdFontSize.Name = "cmdFontSize"
        Me.cmdFontSize.Text = "Font Size"
        Me.cmdFontSize.ToolTipText = "Font Size"
        '
        'cmdFontBold
        '
        Me.cmdFontBold.CategoryName = "Format"
        Me.cmdFontBold.Checked = Janus.Windows.UI.InheritableBoolean.[False]
        Me.cmdFontBold.CommandType = Janus.Windows.UI.CommandBars.CommandType.ToggleButton
        Me.cmdFontBold.Image = CType(resources.GetObject("cmdFontBold.Image"), System.Drawing.Image)
        Me.cmdFontBold.ImageIndex = 3
        Me.cmdFontBold.Key = "FontBold"
        Me.cmdFontBold.Name = "cmdFontBold"
        Me.cmdFontBold.Shortcut = System.Windows.Forms.Shortcut.CtrlB
        Me.cmdFontBold.Text = "&Bold"
        Me.cmdFontBold.ToolTipText = "Bold"
        '
        'cmdFontItalic
        '
        Me.cmdFontItalic.CategoryName = "Format"
        Me.cmdFontItalic.Checked = Janus.Windows.UI.InheritableBoolean.[False]
        Me.cmdFontItalic.CommandType = Janus.Windows.UI.CommandBars.CommandType.ToggleButton
        Me.cmdFontItalic.Image = CType(resources.GetObject("cmdFontItalic.Image"), System.Drawing.Image)
        Me.cmdFontItalic.ImageIndex = 4
        Me.cmdFontItalic.Key = "FontItalic"
        Me.cmdFontItalic.Name = "cmdFontItalic"
        Me.cmdFontItalic.Shortcut = System.Windows.Forms.Shortcut.CtrlI
        Me.cmdFontItalic.Text = "&Italic"
        Me.cmdFontItalic.ToolTipText = "Italic"
        '
        'cmdFontUnderline
        '
        Me.cmdFontUnderline.CategoryName = "Format"
        Me.cmdFontUnderline.Checked = Janus.Windows.UI.InheritableBoolean.[False]
        Me.cmdFontUnderline.CommandType = Janus.Windows.UI.CommandBars.CommandType.ToggleButton
        Me.cmdFontUnderline.Image = CType(resources.GetObject("cmdFontUnderline.Image"), System.Drawing.Image)
        Me.cmdFontUnderline.ImageIndex = 5
        Me.cmdFontUnderline.Key = "FontUnderline"
        Me.cmdFontUnderline.Name = "cmdFontUnderline"
        Me.cmdFontUnderline.Shortcut = System.Windows.Forms.Shortcut.CtrlU
        Me.cmdFontUnderline.Text = "&Underline"
        Me.cmdFontUnderline.ToolTipText = "Underline"
        '
        'cmdAlignLeft
        '
        Me.cmdAlignLeft.CategoryName = "Format"
        Me.cmdAlignLeft.Checked = Janus.Windows.UI.InheritableBoolean.[True]
        Me.cmdAlignLeft.CommandType = Janus.Windows.UI.CommandBars.CommandType.ToggleButton
        Me.cmdAlignLeft.Image = CType(resources.GetObject("cmdAlignLeft.Image"), System.Drawing.Image)
        Me.cmdAlignLeft.ImageIndex = 6
        Me.cmdAlignLeft.Key = "AlignLeft"
        Me.cmdAlignLeft.Name = "cmdAlignLeft"
        Me.cmdAlignLeft.Text = "Align &Left"
        Me.cmdAlignLeft.ToolTipText = "Align Left"
        '
        'cmdAlignCenter
        '
        Me.cmdAlignCenter.CategoryName = "Format"
        Me.cmdAlignCenter.Checked = Janus.Windows.UI.InheritableBoolean.[False]
        Me.cmdAlignCenter.CommandType = Janus.Windows.UI.CommandBars.CommandType.ToggleButton
        Me.cmdAlignCenter.Image = CType(resources.GetObject("cmdAlignCenter.Image"), System.Drawing.Image)
        Me.cmdAlignCenter.ImageIndex = 7
        Me.cmdAlignCenter.IsEditableControl = Janus.Windows.UI.InheritableBoolean.[False]
        Me.cmdAlignCenter.Key = "AlignCenter"
        Me.cmdAlignCenter.Name = "cmdAlignCenter"
        Me.cmdAlignCenter.Text = "Align &Center"
        Me.cmdAlignCenter.ToolTipText = "Align Center"
        '
        'cmdAlignRight
        '
        Me.cmdAlignRight.CategoryName = "Format"
        Me.cmdAlignRight.CommandType = Janus.Windows.UI.CommandBars.CommandType.ToggleButton
        Me.cmdAlignRight.Image = CType(resources.GetObject("cmdAlignRight.Image"), System.Drawing.Image)
        Me.cmdAlignRight.ImageIndex = 8
        Me.cmdAlignRight.Key = "AlignRight"
        Me.cmdAlignRight.Name = "cmdAlignRight"
        Me.cmdAlignRight.Text = "Align &Right"
        Me.cmdAlignRight.ToolTipText = "Align Right"
        '
        'cmdFont
        '
        Me.cmdFont.CategoryName = "Format"
        Me.cmdFont.Image = CType(resources.GetObject("cmdFont.Image"), System.Drawing.Image)
        Me.cmdFont.ImageIndex = 12
        Me.cmdFont.Key = "Font"
        Me.cmdFont.Name = "cmdFont"
        Me.cmdFont.Text = "&Font..."
        '
        'cmdFontColour
        '
        Me.cmdFontColour.CategoryName = "Format"
        Me.cmdFontColour.CommandType = Janus.Windows.UI.CommandBars.CommandType.ColorPickerCommand
        Me.cmdFontColour.ControlValue = System.Drawing.Color.Black
        Me.cmdFontColour.ImageIndex = 16
        Me.cmdFontColour.ImageReplaceableColor = System.Drawing.Color.Purple
        Me.cmdFontColour.IsEditableControl = Janus.Windows.UI.InheritableBoolean.[False]
        Me.cmdFontColour.Key = "FontColor"
        Me.cmdFontColour.Name = "cmdFontColour"
        Me.cmdFontColour.Text = "Font Colour:"
        Me.cmdFontColour.ToolTipText = "Font Colour"
        '
        'cmdBullets
        '
        Me.cmdBullets.CategoryName = "Format"
        Me.cmdBullets.Checked = Janus.Windows.UI.InheritableBoolean.[True]
        Me.cmdBullets.CommandType = Janus.Windows.UI.CommandBars.CommandType.ToggleButton
        Me.cmdBullets.Image = CType(resources.GetObject("cmdBullets.Image"), System.Drawing.Image)
        Me.cmdBullets.ImageIndex = 14
        Me.cmdBullets.Key = "Bullets"
        Me.cmdBullets.Name = "cmdBullets"
        Me.cmdBullets.Text = "Bullets"
        Me.cmdBullets.ToolTipText = "Bullets"
        '
        'cmdRedo
        '
        Me.cmdRedo.CategoryName = "Edit"
        Me.cmdRedo.FrequencyMode = Janus.Windows.UI.CommandBars.FrequencyMode.Infrequent
        Me.cmdRedo.Image = CType(resources.GetObject("cmdRedo.Image"), System.Drawing.Image)
        Me.cmdRedo.ImageIndex = 15
        Me.cmdRedo.Key = "Redo"
        Me.cmdRedo.Name = "cmdRedo"
        Me.cmdRedo.Shortcut = System.Windows.Forms.Shortcut.CtrlY
        Me.cmdRedo.Text = "Redo"
        '
        'cmdFormattingBar
        '
        Me.cmdFormattingBar.Checked = Janus.Windows.UI.InheritableBoolean.[True]
        Me.cmdFormattingBar.CommandType = Janus.Windows.UI.CommandBars.CommandType.ToggleButton
        Me.cmdFormattingBar.Key = "FormattingBar"
        Me.cmdFormattingBar.Name = "cmdFormattingBar"
        Me.cmdFormattingBar.Text = "Format Bar"
        '
        'cmdFontSize1
        '
        Me.cmdFontSize1.ControlWidth = 60
        Me.cmdFontSize1.Key = "FontSize"
        Me.cmdFontSize1.Name = "cmdFontSize1"
        '
        'cmdSeparator8
        '
        Me.cmdSeparator8.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.cmdSeparator8.Key = "Separator"
        Me.cmdSeparator8.Name = "cmdSeparator8"
        '
        'cmdFontBold1
        '
        Me.cmdFontBold1.Key = "FontBold"
        Me.cmdFontBold1.Name = "cmdFontBold1"
        '
        'cmdFontItalic1
        '
        Me.cmdFontItalic1.Key = "FontItalic"
        Me.cmdFontItalic1.Name = "cmdFontItalic1"
        '
        'cmdFontUnderline1
        '
        Me.cmdFontUnderline1.Key = "FontUnderline"
        Me.cmdFontUnderline1.Name = "cmdFontUnderline1"
        '
        'cmdSeparator9
        '
        Me.cmdSeparator9.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.cmdSeparator9.Key = "Separator"
        Me.cmdSeparator9.Name = "cmdSeparator9"
        '
        'cmdAlignLeft2
        '
        Me.cmdAlignLeft2.Key = "AlignLeft"
        Me.cmdAlignLeft2.Name = "cmdAlignLeft2"
        '
        'cmdAlignCenter2
        '
        Me.cmdAlignCenter2.Key = "AlignCenter"
        Me.cmdAlignCenter2.Name = "cmdAlignCenter2"
        '
        'cmdAlignRight2
        '
        Me.cmdAlignRight2.Key = "AlignRight"
        Me.cmdAlignRight2.Name = "cmdAlignRight2"
        '
        'cmdSeparator10
        '
        Me.cmdSeparator10.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.cmdSeparator10.Key = "Separator"
        Me.cmdSeparator10.Name = "cmdSeparator10"
        '
        'cmdBullets1
        '
        Me.cmdBullets1.Key = "Bullets"
        Me.cmdBullets1.Name = "cmdBullets1"
        '
        'cmdSeparator11
        '
        Me.cmdSeparator11.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.cmdSeparator11.Key = "Separator"
        Me.cmdSeparator11.Name = "cmdSeparator11"
        '
        'cmdFontColor2
        '
        Me.cmdFontColor2.ControlValue = System.Drawing.Color.Black
        Me.cmdFontColor2.Key = "FontColor"
        Me.cmdFontColor2.Name = "cmdFontColor2"
        '
        'cmdCut3
        '
        Me.cmdCut3.Key = "Cut"
        Me.cmdCut3.Name = "cmdCut3"
        '
        'cmdCopy3
        '
        Me.cmdCopy3.Key = "Copy"
        Me.cmdCopy3.Name = "cmdCopy3"
        '
        'cmdPaste3
        '
        Me.cmdPaste3.Key = "Paste"
        Me.cmdPaste3.Name = "cmdPaste3"
        '
        'smallImageList
        '
        Me.smallImageList.ImageStream = CType(resources.GetObject("smallImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.smallImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.smallImageList.Images.SetKeyName(0, "")
        Me.smallImageList.Images.SetKeyName(1, "")
        Me.smallImageList.Images.SetKeyName(2, "")
        Me.smallImageList.Images.SetKeyName(3, "")
        Me.smallImageList.Images.SetKeyName(4, "")
        Me.smallImageList.Images.SetKeyName(5, "")
        Me.smallImageList.Images.SetKeyName(6, "")
        Me.smallImageList.Images.SetKeyName(7, "")
        Me.smallImageList.Images.SetKeyName(8, "")
        Me.smallImageList.Images.SetKeyName(9, "")
        Me.smallImageList.Images.SetKeyName(10, "")
        Me.smallImageList.Images.SetKeyName(11, "")
        Me.smallImageList.Images.SetKeyName(12, "")
        Me.smallImageList.Images.SetKeyName(13, "")
        Me.smallImageList.Images.SetKeyName(14, "")
        Me.smallImageList.Images.SetKeyName(15, "")
        Me.smallImageList.Images.SetKeyName(16, "cmdFontColor.Image.png")
        Me.smallImageList.Images.SetKeyName(17, "MailServiceIcon.ico")
        Me.smallImageList.Images.SetKeyName(18, "CheckSpellingSmall.png")
        '
        'saveFileDialog1
        '
        Me.saveFileDialog1.FileName = "doc1"
        Me.saveFileDialog1.Filter = "Text Files (*.rtf)|*.rtf;"
        '
        'uiCommandManager1
        '
        Me.uiCommandManager1.AllowClose = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiCommandManager1.AllowCustomize = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiCommandManager1.AllowMerge = False
        Me.uiCommandManager1.AlwaysShowFullMenus = True
        Me.uiCommandManager1.BottomRebar = Me.BottomRebar1
        UICommandCategory1.CategoryName = "Edit"
        UICommandCategory2.CategoryName = "Format"
        Me.uiCommandManager1.Categories.AddRange(New Janus.Windows.UI.CommandBars.UICommandCategory() {UICommandCategory1, UICommandCategory2})
        Me.uiCommandManager1.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.jcbFormatting})
        Me.uiCommandManager1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdEdit, Me.cmdView, Me.cmdUndo, Me.cmdCopy, Me.cmdCut, Me.cmdPaste, Me.cmdSelectAll, Me.cmdClear, Me.cmdFind, Me.cmdFormat, Me.cmdFontName, Me.cmdFontSize, Me.cmdFontBold, Me.cmdFontItalic, Me.cmdFontUnderline, Me.cmdAlignLeft, Me.cmdAlignCenter, Me.cmdAlignRight, Me.cmdFont, Me.cmdFontColour, Me.cmdBullets, Me.cmdRedo, Me.cmdFormattingBar, Me.cmdSpellCheck, Me.FontPicker})
        Me.uiCommandManager1.ContainerControl = Me
        Me.uiCommandManager1.DaysForInfrequency = 5
        Me.uiCommandManager1.EditContextMenu.Key = ""
        Me.uiCommandManager1.EditContextMenu.SetUseJanusEditMenu(Me.RichTextBox1, True)
        Me.uiCommandManager1.Id = New System.Guid("a0d1c56d-7ede-49e6-876e-5cfbadb0f1bc")
        Me.uiCommandManager1.ImageList = Me.smallImageList
        Me.uiCommandManager1.LeftRebar = Me.LeftRebar1
        Me.uiCommandManager1.RightRebar = Me.RightRebar1
        Me.uiCommandManager1.ShowAddRemoveButton = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiCommandManager1.ShowCustomizeButton = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiCommandManager1.TopRebar = Me.TopRebar1
        '
        'BottomRebar1
        '
        Me.BottomRebar1.CommandManager = Me.uiCommandManager1
        Me.BottomRebar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomRebar1.Location = New System.Drawing.Point(0, 0)
        Me.BottomRebar1.Name = "BottomRebar1"
        Me.BottomRebar1.Size = New System.Drawing.Size(0, 0)
        '
        'jcbFormatting
        '
        Me.jcbFormatting.AllowClose = Janus.Windows.UI.InheritableBoolean.[False]
        Me.jcbFormatting.AllowCustomize = Janus.Windows.UI.InheritableBoolean.[False]
        Me.jcbFormatting.AllowMerge = Janus.Windows.UI.InheritableBoolean.[False]
        Me.jcbFormatting.CommandManager = Me.uiCommandManager1
        Me.jcbFormatting.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.FontPicker1, Me.cmdFontSize1, Me.cmdSeparator8, Me.cmdFontBold1, Me.cmdFontItalic1, Me.cmdFontUnderline1, Me.cmdSeparator9, Me.cmdAlignLeft2, Me.cmdAlignCenter2, Me.cmdAlignRight2, Me.cmdSeparator10, Me.cmdBullets1, Me.cmdSeparator11, Me.cmdFontColor2, Me.SpellCheck})
        Me.jcbFormatting.CommandsStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
        Me.jcbFormatting.FloatingLocation = New System.Drawing.Point(317, 121)
        Me.jcbFormatting.FloatingSize = New System.Drawing.Size(177, 68)
        Me.jcbFormatting.FormatStyle.BackColor = System.Drawing.Color.Transparent
        Me.jcbFormatting.Key = "Formatting"
        Me.jcbFormatting.Location = New System.Drawing.Point(0, 0)
        Me.jcbFormatting.LockCommandBar = Janus.Windows.UI.InheritableBoolean.[True]
        Me.jcbFormatting.MergeRowOrder = 2
        Me.jcbFormatting.Name = "jcbFormatting"
        Me.jcbFormatting.RowIndex = 0
        Me.jcbFormatting.Size = New System.Drawing.Size(455, 28)
        Me.jcbFormatting.Text = "Formatting"
        '
        'FontPicker1
        '
        Me.FontPicker1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Text
        Me.FontPicker1.Key = "FontPicker"
        Me.FontPicker1.Name = "FontPicker1"
        Me.FontPicker1.Size = New System.Drawing.Size(160, 22)
        '
        'SpellCheck
        '
        Me.SpellCheck.ImageIndex = 18
        Me.SpellCheck.Key = "cmdSpellCheck"
        Me.SpellCheck.Name = "SpellCheck"
        '
        'cmdSpellCheck
        '
        Me.cmdSpellCheck.Key = "cmdSpellCheck"
        Me.cmdSpellCheck.Name = "cmdSpellCheck"
        Me.cmdSpellCheck.Text = "Spell Check"
        '
        'FontPicker
        '
        Me.FontPicker.CategoryName = "Format"
        Me.FontPicker.ImageIndex = 12
        Me.FontPicker.Key = "FontPicker"
        Me.FontPicker.Name = "FontPicker"
        Me.FontPicker.Text = "Font..."
        '
        'RichTextBox1
        '
        Me.RichTextBox1.AcceptsTab = True
        Me.RichTextBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.RichTextBox1.BackColor = System.Drawing.Color.White
        Me.RichTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBox1.EnableAutoDragDrop = True
        Me.RichTextBox1.ForeColor = System.Drawing.Color.Black
        Me.RichTextBox1.HideSelection = False
        Me.RichTextBox1.Location = New System.Drawing.Point(0, 28)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.ForcedVertical
        Me.RichTextBox1.Size = New System.Drawing.Size(686, 238)
        Me.RichTextBox1.TabIndex = 1
        Me.RichTextBox1.Text = ""
        '
        'LeftRebar1
        '
        Me.LeftRebar1.CommandManager = Me.uiCommandManager1
        Me.LeftRebar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftRebar1.Location = New System.Drawing.Point(0, 0)
        Me.LeftRebar1.Name = "LeftRebar1"
        Me.LeftRebar1.Size = New System.Drawing.Size(0, 0)
        '
        'RightRebar1
        '
        Me.RightRebar1.CommandManager = Me.uiCommandManager1
        Me.RightRebar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightRebar1.Location = New System.Drawing.Point(0, 0)
        Me.RightRebar1.Name = "RightRebar1"
        Me.RightRebar1.Size = New System.Drawing.Size(0, 0)
        '
        'TopRebar1
        '
        Me.TopRebar1.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.jcbFormatting})
        Me.TopRebar1.CommandManager = Me.uiCommandManager1
        Me.TopRebar1.Controls.Add(Me.jcbFormatting)
        Me.TopRebar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopRebar1.Location = New System.Drawing.Point(0, 0)
        Me.TopRebar1.Name = "TopRebar1"
        Me.TopRebar1.Size = New System.Drawing.Size(686, 28)
        Me.TopRebar1.UseThemes = Janus.Windows.UI.InheritableBoolean.[False]
        Me.TopRebar1.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'FENSALIXRichTextEditorControl
        '
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.RichTextBox1)
        Me.Controls.Add(Me.TopRebar1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "FENSALIXRichTextEditorControl"
        Me.Size = New System.Drawing.Size(686, 266)
        CType(Me.uiCommandManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.jcbFormatting, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TopRebar1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents smallImageList As System.Windows.Forms.ImageList
    Friend WithEvents saveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents uiCommandManager1 As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents jcbFormatting As Janus.Windows.UI.CommandBars.UICommandBar
    Friend WithEvents cmdEdit As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdView As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdUndo As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdCopy As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdCut As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdPaste As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdSelectAll As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdClear As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdFind As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdFormat As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdFontName As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdFontSize As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdFontBold As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdFontItalic As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdFontUnderline As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdAlignLeft As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdAlignCenter As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdAlignRight As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdFont As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdFontColour As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdBullets As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdRedo As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdFormattingBar As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdUndo1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdRedo1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdSeparator1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdCut1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdCopy1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdPaste1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdSeparator2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdClear1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdSelectAll1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdSeparator3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdFind1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdFormattingBar1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdFont1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdSeparator4 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdAlignLeft1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdAlignCenter1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdAlignRight1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdSeparator5 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdFontColor1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdFontSize1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdSeparator8 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdFontBold1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdFontItalic1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdFontUnderline1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdSeparator9 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdAlignLeft2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdAlignCenter2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdAlignRight2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdSeparator10 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdBullets1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdSeparator11 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdFontColor2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdCut3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdCopy3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdPaste3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents SpellCheck As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdSpellCheck As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents FontPicker1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents FontPicker As Janus.Windows.UI.CommandBars.UICommand
End Class
