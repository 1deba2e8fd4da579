<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXExpressionFieldEdit_SystemValues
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
        Me.components = New System.ComponentModel.Container()
        Dim ControlExtensionProperites1 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites2 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites3 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Me.lblSystemValues = New System.Windows.Forms.Label()
        Me.btnAddSystemValue = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.btnAddSystemValueOptions = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.UiCommandManager1 = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.cmdAddWithQuotes = New Janus.Windows.UI.CommandBars.UICommand("AddWithQuotes")
        Me.cmdAddWithNoQuotes = New Janus.Windows.UI.CommandBars.UICommand("AddWithNoQuotes")
        Me.AddSystemValueContextMenu = New Janus.Windows.UI.CommandBars.UIContextMenu()
        Me.AddWithQuotes1 = New Janus.Windows.UI.CommandBars.UICommand("AddWithQuotes")
        Me.AddWithNoQuotes1 = New Janus.Windows.UI.CommandBars.UICommand("AddWithNoQuotes")
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.cboDataField = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnComboSearchable()
        Me.btnAddSystemValueOptions.SuspendLayout()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AddSystemValueContextMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblSystemValues
        '
        Me.lblSystemValues.Location = New System.Drawing.Point(6, 7)
        Me.lblSystemValues.Name = "lblSystemValues"
        Me.lblSystemValues.Size = New System.Drawing.Size(85, 15)
        Me.lblSystemValues.TabIndex = 13
        Me.lblSystemValues.Text = "System Values:"
        '
        'btnAddSystemValue
        '
        Me.btnAddSystemValue.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddSystemValue.Location = New System.Drawing.Point(482, 0)
        Me.btnAddSystemValue.MaximumSize = New System.Drawing.Size(9999, 26)
        Me.btnAddSystemValue.MinimumSize = New System.Drawing.Size(0, 26)
        Me.btnAddSystemValue.Name = "btnAddSystemValue"
        Me.btnAddSystemValue.Size = New System.Drawing.Size(49, 26)
        Me.btnAddSystemValue.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.SmallCustomWidth
        Me.btnAddSystemValue.TabIndex = 16
        Me.btnAddSystemValue.Tag = ControlExtensionProperites1
        Me.btnAddSystemValue.Text = "Add"
        '
        'btnAddSystemValueOptions
        '
        Me.btnAddSystemValueOptions.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddSystemValueOptions.ButtonStyle = Janus.Windows.EditControls.ButtonStyle.DropDown
        Me.btnAddSystemValueOptions.Controls.Add(Me.LeftRebar1)
        Me.btnAddSystemValueOptions.Controls.Add(Me.RightRebar1)
        Me.btnAddSystemValueOptions.Controls.Add(Me.TopRebar1)
        Me.btnAddSystemValueOptions.Controls.Add(Me.BottomRebar1)
        Me.btnAddSystemValueOptions.Location = New System.Drawing.Point(482, 0)
        Me.btnAddSystemValueOptions.MaximumSize = New System.Drawing.Size(9999, 26)
        Me.btnAddSystemValueOptions.MinimumSize = New System.Drawing.Size(0, 26)
        Me.btnAddSystemValueOptions.Name = "btnAddSystemValueOptions"
        Me.btnAddSystemValueOptions.Size = New System.Drawing.Size(49, 26)
        Me.btnAddSystemValueOptions.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.SmallCustomWidth
        Me.btnAddSystemValueOptions.TabIndex = 15
        Me.btnAddSystemValueOptions.Tag = ControlExtensionProperites2
        Me.btnAddSystemValueOptions.Text = "Add"
        Me.btnAddSystemValueOptions.Visible = False
        '
        'LeftRebar1
        '
        Me.LeftRebar1.CommandManager = Me.UiCommandManager1
        Me.LeftRebar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftRebar1.Location = New System.Drawing.Point(0, 0)
        Me.LeftRebar1.Name = "LeftRebar1"
        Me.LeftRebar1.Size = New System.Drawing.Size(0, 26)
        '
        'UiCommandManager1
        '
        Me.UiCommandManager1.BottomRebar = Me.BottomRebar1
        Me.UiCommandManager1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdAddWithQuotes, Me.cmdAddWithNoQuotes})
        Me.UiCommandManager1.ContainerControl = Me.btnAddSystemValueOptions
        Me.UiCommandManager1.ContextMenus.AddRange(New Janus.Windows.UI.CommandBars.UIContextMenu() {Me.AddSystemValueContextMenu})
        Me.UiCommandManager1.EditContextMenu.Key = ""
        Me.UiCommandManager1.Id = New System.Guid("ac06fea0-60d2-4a5b-9545-eea7612659bf")
        Me.UiCommandManager1.LeftRebar = Me.LeftRebar1
        Me.UiCommandManager1.RightRebar = Me.RightRebar1
        Me.UiCommandManager1.TopRebar = Me.TopRebar1
        '
        'BottomRebar1
        '
        Me.BottomRebar1.CommandManager = Me.UiCommandManager1
        Me.BottomRebar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomRebar1.Location = New System.Drawing.Point(0, 26)
        Me.BottomRebar1.Name = "BottomRebar1"
        Me.BottomRebar1.Size = New System.Drawing.Size(49, 0)
        '
        'cmdAddWithQuotes
        '
        Me.cmdAddWithQuotes.Key = "AddWithQuotes"
        Me.cmdAddWithQuotes.Name = "cmdAddWithQuotes"
        Me.cmdAddWithQuotes.Text = "Add With Quotes"
        '
        'cmdAddWithNoQuotes
        '
        Me.cmdAddWithNoQuotes.Key = "AddWithNoQuotes"
        Me.cmdAddWithNoQuotes.Name = "cmdAddWithNoQuotes"
        Me.cmdAddWithNoQuotes.Text = "Add Without Quotes"
        '
        'AddSystemValueContextMenu
        '
        Me.AddSystemValueContextMenu.CommandManager = Me.UiCommandManager1
        Me.AddSystemValueContextMenu.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.AddWithQuotes1, Me.AddWithNoQuotes1})
        Me.AddSystemValueContextMenu.Key = "AddSystemValueContextMenu"
        Me.AddSystemValueContextMenu.UseThemes = Janus.Windows.UI.InheritableBoolean.[True]
        Me.AddSystemValueContextMenu.VisualStyle = Janus.Windows.UI.VisualStyle.VS2005
        '
        'AddWithQuotes1
        '
        Me.AddWithQuotes1.Key = "AddWithQuotes"
        Me.AddWithQuotes1.Name = "AddWithQuotes1"
        '
        'AddWithNoQuotes1
        '
        Me.AddWithNoQuotes1.Key = "AddWithNoQuotes"
        Me.AddWithNoQuotes1.Name = "AddWithNoQuotes1"
        '
        'RightRebar1
        '
        Me.RightRebar1.CommandManager = Me.UiCommandManager1
        Me.RightRebar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightRebar1.Location = New System.Drawing.Point(49, 0)
        Me.RightRebar1.Name = "RightRebar1"
        Me.RightRebar1.Size = New System.Drawing.Size(0, 26)
        '
        'TopRebar1
        '
        Me.TopRebar1.CommandManager = Me.UiCommandManager1
        Me.TopRebar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopRebar1.Location = New System.Drawing.Point(0, 0)
        Me.TopRebar1.Name = "TopRebar1"
        Me.TopRebar1.Size = New System.Drawing.Size(49, 0)
        '
        'cboDataField
        '
        Me.cboDataField.AcceptsReturn = True
        Me.cboDataField.AcceptsTab = True
        Me.cboDataField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDataField.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.DropDown
        Me.cboDataField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDataField.Location = New System.Drawing.Point(125, 3)
        Me.cboDataField.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.cboDataField.Name = "cboDataField"
        Me.cboDataField.Size = New System.Drawing.Size(351, 21)
        Me.cboDataField.TabIndex = 14
        Me.cboDataField.Tag = ControlExtensionProperites3
        '
        'FENSALIXExpressionFieldEdit_SystemValues
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnAddSystemValue)
        Me.Controls.Add(Me.lblSystemValues)
        Me.Controls.Add(Me.btnAddSystemValueOptions)
        Me.Controls.Add(Me.cboDataField)
        Me.Name = "FENSALIXExpressionFieldEdit_SystemValues"
        Me.Size = New System.Drawing.Size(531, 26)
        Me.btnAddSystemValueOptions.ResumeLayout(False)
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AddSystemValueContextMenu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnAddSystemValue As FENSALIXButton
    Friend WithEvents lblSystemValues As System.Windows.Forms.Label
    Friend WithEvents btnAddSystemValueOptions As FENSALIXButton
    Friend WithEvents cboDataField As FENSALIXMultiColumnComboSearchable
    Friend WithEvents AddSystemValueContextMenu As Janus.Windows.UI.CommandBars.UIContextMenu
    Friend WithEvents UiCommandManager1 As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents cmdAddWithQuotes As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdAddWithNoQuotes As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents AddWithQuotes1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents AddWithNoQuotes1 As Janus.Windows.UI.CommandBars.UICommand
End Class
