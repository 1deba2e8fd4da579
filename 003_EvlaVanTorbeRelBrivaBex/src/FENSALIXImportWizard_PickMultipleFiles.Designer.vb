<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXImportWizard_PickMultipleFiles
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
        Me.components = New System.ComponentModel.Container
        Dim GridImportFileList_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXImportWizard_PickMultipleFiles))
        Me.BrowseFiles = New System.Windows.Forms.OpenFileDialog
        Me.UiCommandManager1 = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.FensalixGroupBox1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox
        Me.btnOpenExample = New Janus.Windows.EditControls.UIButton
        Me.GridImportFileList = New Janus.Windows.GridEX.GridEX
        Me.btnSelectFiles = New Janus.Windows.EditControls.UIButton
        Me.btnRemove = New Janus.Windows.EditControls.UIButton
        Me.cmdAddItem = New Janus.Windows.UI.CommandBars.UICommand("cmdAddItem")
        Me.cmdSelectFiles = New Janus.Windows.UI.CommandBars.UICommand("cmdSelectFiles")
        Me.SelectFilesContextMenu = New Janus.Windows.UI.CommandBars.UIContextMenu
        Me.cmdAddItem1 = New Janus.Windows.UI.CommandBars.UICommand("cmdAddItem")
        Me.cmdSelectFiles1 = New Janus.Windows.UI.CommandBars.UICommand("cmdSelectFiles")
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FensalixGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FensalixGroupBox1.SuspendLayout()
        CType(Me.GridImportFileList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SelectFilesContextMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BrowseFiles
        '
        Me.BrowseFiles.Multiselect = True
        '
        'UiCommandManager1
        '
        Me.UiCommandManager1.BottomRebar = Me.BottomRebar1
        Me.UiCommandManager1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdAddItem, Me.cmdSelectFiles})
        Me.UiCommandManager1.ContainerControl = Me
        Me.UiCommandManager1.ContextMenus.AddRange(New Janus.Windows.UI.CommandBars.UIContextMenu() {Me.SelectFilesContextMenu})
        '
        'UiCommandManager1.EditContextMenu
        '
        Me.UiCommandManager1.EditContextMenu.Key = ""
        Me.UiCommandManager1.Id = New System.Guid("d5d8afbf-c753-48a2-9f52-453495540821")
        Me.UiCommandManager1.LeftRebar = Me.LeftRebar1
        Me.UiCommandManager1.RightRebar = Me.RightRebar1
        Me.UiCommandManager1.ShowShortcutInToolTips = True
        Me.UiCommandManager1.ShowToolTipOnMenus = True
        Me.UiCommandManager1.TopRebar = Me.TopRebar1
        '
        'BottomRebar1
        '
        Me.BottomRebar1.CommandManager = Me.UiCommandManager1
        Me.BottomRebar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomRebar1.Location = New System.Drawing.Point(0, 443)
        Me.BottomRebar1.Name = "BottomRebar1"
        Me.BottomRebar1.Size = New System.Drawing.Size(620, 0)
        '
        'LeftRebar1
        '
        Me.LeftRebar1.CommandManager = Me.UiCommandManager1
        Me.LeftRebar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftRebar1.Location = New System.Drawing.Point(0, 0)
        Me.LeftRebar1.Name = "LeftRebar1"
        Me.LeftRebar1.Size = New System.Drawing.Size(0, 443)
        '
        'RightRebar1
        '
        Me.RightRebar1.CommandManager = Me.UiCommandManager1
        Me.RightRebar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightRebar1.Location = New System.Drawing.Point(620, 0)
        Me.RightRebar1.Name = "RightRebar1"
        Me.RightRebar1.Size = New System.Drawing.Size(0, 443)
        '
        'TopRebar1
        '
        Me.TopRebar1.CommandManager = Me.UiCommandManager1
        Me.TopRebar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopRebar1.Location = New System.Drawing.Point(0, 0)
        Me.TopRebar1.Name = "TopRebar1"
        Me.TopRebar1.Size = New System.Drawing.Size(620, 0)
        '
        'FensalixGroupBox1
        '
        Me.FensalixGroupBox1.BindableValue = Nothing
        Me.FensalixGroupBox1.Controls.Add(Me.btnOpenExample)
        Me.FensalixGroupBox1.Controls.Add(Me.GridImportFileList)
        Me.FensalixGroupBox1.Controls.Add(Me.btnSelectFiles)
        Me.FensalixGroupBox1.Controls.Add(Me.btnRemove)
        Me.FensalixGroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FensalixGroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.FensalixGroupBox1.Name = "FensalixGroupBox1"
        Me.FensalixGroupBox1.Size = New System.Drawing.Size(620, 443)
        Me.FensalixGroupBox1.TabIndex = 5
        Me.FensalixGroupBox1.Text = "Items to import"
        '
        'btnOpenExample
        '
        Me.btnOpenExample.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOpenExample.Location = New System.Drawing.Point(210, 405)
        Me.btnOpenExample.Name = "btnOpenExample"
        Me.btnOpenExample.Size = New System.Drawing.Size(96, 32)
        Me.btnOpenExample.TabIndex = 5
        Me.btnOpenExample.Text = "&Open Example..."
        Me.btnOpenExample.ToolTipText = "Open example import file(s) for the selected import definition"
        '
        'GridImportFileList
        '
        Me.GridImportFileList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridImportFileList.ColumnAutoResize = True
        GridImportFileList_DesignTimeLayout.LayoutString = resources.GetString("GridImportFileList_DesignTimeLayout.LayoutString")
        Me.GridImportFileList.DesignTimeLayout = GridImportFileList_DesignTimeLayout
        Me.GridImportFileList.GroupByBoxVisible = False
        Me.GridImportFileList.Location = New System.Drawing.Point(3, 19)
        Me.GridImportFileList.Name = "GridImportFileList"
        Me.GridImportFileList.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridImportFileList.Size = New System.Drawing.Size(614, 380)
        Me.GridImportFileList.TabIndex = 1
        '
        'btnSelectFiles
        '
        Me.btnSelectFiles.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSelectFiles.Location = New System.Drawing.Point(6, 405)
        Me.btnSelectFiles.Name = "btnSelectFiles"
        Me.btnSelectFiles.Size = New System.Drawing.Size(96, 32)
        Me.btnSelectFiles.TabIndex = 2
        Me.btnSelectFiles.Text = "Select &Files..."
        Me.btnSelectFiles.ToolTipText = "Pick a new file to be imported"
        '
        'btnRemove
        '
        Me.btnRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRemove.Location = New System.Drawing.Point(108, 405)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(96, 32)
        Me.btnRemove.TabIndex = 4
        Me.btnRemove.Text = "&Remove..."
        Me.btnRemove.ToolTipText = "Remove the selected file/database from the list of items to be imported"
        '
        'cmdAddItem
        '
        Me.cmdAddItem.Key = "cmdAddItem"
        Me.cmdAddItem.Name = "cmdAddItem"
        Me.cmdAddItem.Text = "Add Item..."
        Me.cmdAddItem.ToolTipText = "Add an Import to the selected import type"
        '
        'cmdSelectFiles
        '
        Me.cmdSelectFiles.Key = "cmdSelectFiles"
        Me.cmdSelectFiles.Name = "cmdSelectFiles"
        Me.cmdSelectFiles.Text = "Select Files..."
        Me.cmdSelectFiles.ToolTipText = "Pick a new file to be imported"
        '
        'SelectFilesContextMenu
        '
        Me.SelectFilesContextMenu.CommandManager = Me.UiCommandManager1
        Me.SelectFilesContextMenu.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdAddItem1, Me.cmdSelectFiles1})
        Me.SelectFilesContextMenu.Key = "SelectFilesContextMenu"
        '
        'cmdAddItem1
        '
        Me.cmdAddItem1.Key = "cmdAddItem"
        Me.cmdAddItem1.Name = "cmdAddItem1"
        '
        'cmdSelectFiles1
        '
        Me.cmdSelectFiles1.DefaultItem = Janus.Windows.UI.InheritableBoolean.[True]
        Me.cmdSelectFiles1.Key = "cmdSelectFiles"
        Me.cmdSelectFiles1.Name = "cmdSelectFiles1"
        '
        'FENSALIXImportWizard_PickMultipleFiles
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.FensalixGroupBox1)
        Me.Controls.Add(Me.TopRebar1)
        Me.Name = "FENSALIXImportWizard_PickMultipleFiles"
        Me.Size = New System.Drawing.Size(620, 443)
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FensalixGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FensalixGroupBox1.ResumeLayout(False)
        CType(Me.GridImportFileList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SelectFilesContextMenu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Protected Friend WithEvents btnRemove As Janus.Windows.EditControls.UIButton
    Protected Friend WithEvents btnSelectFiles As Janus.Windows.EditControls.UIButton
    Protected Friend WithEvents GridImportFileList As Janus.Windows.GridEX.GridEX
    Protected Friend WithEvents FensalixGroupBox1 As FENSALIXGroupBox
    Protected Friend WithEvents BrowseFiles As System.Windows.Forms.OpenFileDialog
    Protected Friend WithEvents UiCommandManager1 As Janus.Windows.UI.CommandBars.UICommandManager
    Protected Friend WithEvents SelectFilesContextMenu As Janus.Windows.UI.CommandBars.UIContextMenu
    Protected Friend WithEvents cmdAddItem As Janus.Windows.UI.CommandBars.UICommand
    Protected Friend WithEvents cmdAddItem1 As Janus.Windows.UI.CommandBars.UICommand
    Protected Friend WithEvents cmdSelectFiles As Janus.Windows.UI.CommandBars.UICommand
    Protected Friend WithEvents cmdSelectFiles1 As Janus.Windows.UI.CommandBars.UICommand
    Protected Friend WithEvents btnOpenExample As Janus.Windows.EditControls.UIButton

End Class
