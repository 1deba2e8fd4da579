<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXExpressionFieldEdit
    Inherits FENSALIXBaseDialogForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnCancel As BrivaBex.FENSALIXButton
    Friend WithEvents btnOK As BrivaBex.FENSALIXButton
    Friend WithEvents txtExpression As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents lblOperators As Label
    Friend WithEvents lblColumns As Label
    Friend WithEvents btnAddColumn As BrivaBex.FENSALIXButton
    Friend WithEvents btnAddFunction As BrivaBex.FENSALIXButton
    Friend WithEvents lblFunctions As Label
    Friend WithEvents cboFunctions As Janus.Windows.GridEX.EditControls.MultiColumnCombo
    Friend WithEvents btnAddOperator As BrivaBex.FENSALIXButton
    Friend WithEvents cboOperators As Janus.Windows.GridEX.EditControls.MultiColumnCombo
    Friend WithEvents FensalixAvailableColumnCombo1 As FENSALIXAvailableColumnComboNew
    Friend WithEvents btnExecute As BrivaBex.FENSALIXButton
    Friend WithEvents btnParse As BrivaBex.FENSALIXButton
    Friend WithEvents lblExpression As Label
    Friend WithEvents cboAggFunctions As Janus.Windows.GridEX.EditControls.MultiColumnCombo
    Friend WithEvents btnAddAggFunction As BrivaBex.FENSALIXButton
    Friend WithEvents lblAggFunction As Label
    Friend WithEvents lblDataSource As Label
    Friend WithEvents txtDataSource As BrivaBex.FENSALIXEditBox
    Friend WithEvents btnCopy As BrivaBex.FENSALIXButton
    Friend WithEvents txtFunctionDesc As Janus.Windows.GridEX.EditControls.EditBox
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim cboFunctions_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXExpressionFieldEdit))
        Dim cboOperators_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim cboAggFunctions_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.btnCancel = New BrivaBex.FENSALIXButton()
        Me.btnOK = New BrivaBex.FENSALIXButton()
        Me.txtExpression = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.lblOperators = New System.Windows.Forms.Label()
        Me.lblColumns = New System.Windows.Forms.Label()
        Me.btnAddColumn = New BrivaBex.FENSALIXButton()
        Me.btnAddOperator = New BrivaBex.FENSALIXButton()
        Me.btnAddFunction = New BrivaBex.FENSALIXButton()
        Me.lblFunctions = New System.Windows.Forms.Label()
        Me.cboFunctions = New Janus.Windows.GridEX.EditControls.MultiColumnCombo()
        Me.txtFunctionDesc = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.cboOperators = New Janus.Windows.GridEX.EditControls.MultiColumnCombo()
        Me.AddSystemValueContextMenu = New Janus.Windows.UI.CommandBars.UIContextMenu()
        Me.UiCommandManager1 = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.cmdAddWithQuotes = New Janus.Windows.UI.CommandBars.UICommand("AddWithQuotes")
        Me.cmdAddWithNoQuotes = New Janus.Windows.UI.CommandBars.UICommand("AddWithNoQuotes")
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.AddWithQuotes1 = New Janus.Windows.UI.CommandBars.UICommand("AddWithQuotes")
        Me.AddWithNoQuotes1 = New Janus.Windows.UI.CommandBars.UICommand("AddWithNoQuotes")
        Me.FensalixAvailableColumnCombo1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXAvailableColumnComboNew()
        Me.btnExecute = New BrivaBex.FENSALIXButton()
        Me.btnParse = New BrivaBex.FENSALIXButton()
        Me.lblExpression = New System.Windows.Forms.Label()
        Me.cboAggFunctions = New Janus.Windows.GridEX.EditControls.MultiColumnCombo()
        Me.btnAddAggFunction = New BrivaBex.FENSALIXButton()
        Me.lblAggFunction = New System.Windows.Forms.Label()
        Me.lblDataSource = New System.Windows.Forms.Label()
        Me.txtDataSource = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.btnCopy = New BrivaBex.FENSALIXButton()
        Me.pnlDataSource = New BrivaBex.FENSALIXPanel(Me.components)
        Me.pnlCore = New BrivaBex.FENSALIXPanel(Me.components)
        Me.FensalixExpressionFieldEdit_SystemValues1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXExpressionFieldEdit_SystemValues()
        Me.pnlAggFunctions = New BrivaBex.FENSALIXPanel(Me.components)
        CType(Me.cboFunctions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboOperators, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AddSystemValueContextMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAggFunctions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDataSource.SuspendLayout()
        Me.pnlCore.SuspendLayout()
        Me.pnlAggFunctions.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(439, 409)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 32)
        Me.btnCancel.TabIndex = 21
        Me.btnCancel.Text = "&Cancel"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(337, 409)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 32)
        Me.btnOK.TabIndex = 20
        Me.btnOK.Text = "&OK"
        '
        'txtExpression
        '
        Me.txtExpression.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtExpression.HideSelection = False
        Me.txtExpression.Location = New System.Drawing.Point(8, 288)
        Me.txtExpression.Multiline = True
        Me.txtExpression.Name = "txtExpression"
        Me.txtExpression.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtExpression.Size = New System.Drawing.Size(527, 115)
        Me.txtExpression.TabIndex = 17
        Me.txtExpression.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'lblOperators
        '
        Me.lblOperators.Location = New System.Drawing.Point(9, 34)
        Me.lblOperators.Name = "lblOperators"
        Me.lblOperators.Size = New System.Drawing.Size(72, 16)
        Me.lblOperators.TabIndex = 6
        Me.lblOperators.Text = "Operators:"
        '
        'lblColumns
        '
        Me.lblColumns.Location = New System.Drawing.Point(9, 37)
        Me.lblColumns.Name = "lblColumns"
        Me.lblColumns.Size = New System.Drawing.Size(56, 18)
        Me.lblColumns.TabIndex = 0
        Me.lblColumns.Text = "Columns:"
        '
        'btnAddColumn
        '
        Me.btnAddColumn.Location = New System.Drawing.Point(485, 30)
        Me.btnAddColumn.MaximumSize = New System.Drawing.Size(9999, 26)
        Me.btnAddColumn.MinimumSize = New System.Drawing.Size(0, 26)
        Me.btnAddColumn.Name = "btnAddColumn"
        Me.btnAddColumn.Size = New System.Drawing.Size(49, 26)
        Me.btnAddColumn.StandardButtonSize = BrivaBex.StandardButtonSize.SmallCustomWidth
        Me.btnAddColumn.TabIndex = 2
        Me.btnAddColumn.Text = "Add"
        '
        'btnAddOperator
        '
        Me.btnAddOperator.Location = New System.Drawing.Point(485, 27)
        Me.btnAddOperator.MaximumSize = New System.Drawing.Size(9999, 26)
        Me.btnAddOperator.MinimumSize = New System.Drawing.Size(0, 26)
        Me.btnAddOperator.Name = "btnAddOperator"
        Me.btnAddOperator.Size = New System.Drawing.Size(49, 26)
        Me.btnAddOperator.StandardButtonSize = BrivaBex.StandardButtonSize.SmallCustomWidth
        Me.btnAddOperator.TabIndex = 8
        Me.btnAddOperator.Text = "Add"
        '
        'btnAddFunction
        '
        Me.btnAddFunction.Location = New System.Drawing.Point(485, 54)
        Me.btnAddFunction.MaximumSize = New System.Drawing.Size(9999, 26)
        Me.btnAddFunction.MinimumSize = New System.Drawing.Size(0, 26)
        Me.btnAddFunction.Name = "btnAddFunction"
        Me.btnAddFunction.Size = New System.Drawing.Size(49, 26)
        Me.btnAddFunction.StandardButtonSize = BrivaBex.StandardButtonSize.SmallCustomWidth
        Me.btnAddFunction.TabIndex = 11
        Me.btnAddFunction.Text = "Add"
        '
        'lblFunctions
        '
        Me.lblFunctions.Location = New System.Drawing.Point(9, 61)
        Me.lblFunctions.Name = "lblFunctions"
        Me.lblFunctions.Size = New System.Drawing.Size(72, 14)
        Me.lblFunctions.TabIndex = 9
        Me.lblFunctions.Text = "Functions:"
        '
        'cboFunctions
        '
        cboFunctions_DesignTimeLayout.LayoutString = resources.GetString("cboFunctions_DesignTimeLayout.LayoutString")
        Me.cboFunctions.DesignTimeLayout = cboFunctions_DesignTimeLayout
        Me.cboFunctions.Location = New System.Drawing.Point(128, 57)
        Me.cboFunctions.Name = "cboFunctions"
        Me.cboFunctions.SelectedIndex = -1
        Me.cboFunctions.SelectedItem = Nothing
        Me.cboFunctions.Size = New System.Drawing.Size(351, 21)
        Me.cboFunctions.TabIndex = 10
        Me.cboFunctions.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.cboFunctions.ValueMember = "Expression"
        '
        'txtFunctionDesc
        '
        Me.txtFunctionDesc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFunctionDesc.BackColor = System.Drawing.SystemColors.Control
        Me.txtFunctionDesc.Location = New System.Drawing.Point(8, 169)
        Me.txtFunctionDesc.Multiline = True
        Me.txtFunctionDesc.Name = "txtFunctionDesc"
        Me.txtFunctionDesc.ReadOnly = True
        Me.txtFunctionDesc.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtFunctionDesc.Size = New System.Drawing.Size(527, 97)
        Me.txtFunctionDesc.TabIndex = 15
        Me.txtFunctionDesc.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'cboOperators
        '
        cboOperators_DesignTimeLayout.LayoutString = resources.GetString("cboOperators_DesignTimeLayout.LayoutString")
        Me.cboOperators.DesignTimeLayout = cboOperators_DesignTimeLayout
        Me.cboOperators.Location = New System.Drawing.Point(128, 30)
        Me.cboOperators.Name = "cboOperators"
        Me.cboOperators.SelectedIndex = -1
        Me.cboOperators.SelectedItem = Nothing
        Me.cboOperators.Size = New System.Drawing.Size(351, 21)
        Me.cboOperators.TabIndex = 7
        Me.cboOperators.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.cboOperators.ValueMember = "Expression"
        '
        'AddSystemValueContextMenu
        '
        Me.AddSystemValueContextMenu.CommandManager = Me.UiCommandManager1
        Me.AddSystemValueContextMenu.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.AddWithQuotes1, Me.AddWithNoQuotes1})
        Me.AddSystemValueContextMenu.Key = "AddSystemValueContextMenu"
        Me.AddSystemValueContextMenu.UseThemes = Janus.Windows.UI.InheritableBoolean.[True]
        Me.AddSystemValueContextMenu.VisualStyle = Janus.Windows.UI.VisualStyle.VS2005
        '
        'UiCommandManager1
        '
        Me.UiCommandManager1.BottomRebar = Me.BottomRebar1
        Me.UiCommandManager1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdAddWithQuotes, Me.cmdAddWithNoQuotes})
        Me.UiCommandManager1.ContainerControl = Me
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
        Me.BottomRebar1.Location = New System.Drawing.Point(0, 0)
        Me.BottomRebar1.Name = "BottomRebar1"
        Me.BottomRebar1.Size = New System.Drawing.Size(0, 0)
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
        'LeftRebar1
        '
        Me.LeftRebar1.CommandManager = Me.UiCommandManager1
        Me.LeftRebar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftRebar1.Location = New System.Drawing.Point(0, 0)
        Me.LeftRebar1.Name = "LeftRebar1"
        Me.LeftRebar1.Size = New System.Drawing.Size(0, 0)
        '
        'RightRebar1
        '
        Me.RightRebar1.CommandManager = Me.UiCommandManager1
        Me.RightRebar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightRebar1.Location = New System.Drawing.Point(0, 0)
        Me.RightRebar1.Name = "RightRebar1"
        Me.RightRebar1.Size = New System.Drawing.Size(0, 0)
        '
        'TopRebar1
        '
        Me.TopRebar1.CommandManager = Me.UiCommandManager1
        Me.TopRebar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopRebar1.Location = New System.Drawing.Point(3, 3)
        Me.TopRebar1.Name = "TopRebar1"
        Me.TopRebar1.Size = New System.Drawing.Size(535, 0)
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
        'FensalixAvailableColumnCombo1
        '
        Me.FensalixAvailableColumnCombo1.Location = New System.Drawing.Point(128, 33)
        Me.FensalixAvailableColumnCombo1.Name = "FensalixAvailableColumnCombo1"
        Me.FensalixAvailableColumnCombo1.Size = New System.Drawing.Size(351, 21)
        Me.FensalixAvailableColumnCombo1.TabIndex = 1
        '
        'btnExecute
        '
        Me.btnExecute.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnExecute.Location = New System.Drawing.Point(110, 409)
        Me.btnExecute.Name = "btnExecute"
        Me.btnExecute.Size = New System.Drawing.Size(96, 32)
        Me.btnExecute.TabIndex = 19
        Me.btnExecute.Text = "Run"
        Me.btnExecute.ToolTipText = "Run the Expression Text against the data source"
        '
        'btnParse
        '
        Me.btnParse.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnParse.Location = New System.Drawing.Point(8, 409)
        Me.btnParse.Name = "btnParse"
        Me.btnParse.Size = New System.Drawing.Size(96, 32)
        Me.btnParse.TabIndex = 18
        Me.btnParse.Text = "Validate"
        Me.btnParse.ToolTipText = "Validate the syntax of the Expression Text"
        '
        'lblExpression
        '
        Me.lblExpression.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExpression.Location = New System.Drawing.Point(9, 271)
        Me.lblExpression.Name = "lblExpression"
        Me.lblExpression.Size = New System.Drawing.Size(175, 16)
        Me.lblExpression.TabIndex = 16
        Me.lblExpression.Text = "Expression Text:"
        '
        'cboAggFunctions
        '
        cboAggFunctions_DesignTimeLayout.LayoutString = resources.GetString("cboAggFunctions_DesignTimeLayout.LayoutString")
        Me.cboAggFunctions.DesignTimeLayout = cboAggFunctions_DesignTimeLayout
        Me.cboAggFunctions.Location = New System.Drawing.Point(128, 3)
        Me.cboAggFunctions.Name = "cboAggFunctions"
        Me.cboAggFunctions.SelectedIndex = -1
        Me.cboAggFunctions.SelectedItem = Nothing
        Me.cboAggFunctions.Size = New System.Drawing.Size(351, 21)
        Me.cboAggFunctions.TabIndex = 13
        Me.cboAggFunctions.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.cboAggFunctions.ValueMember = "Expression"
        '
        'btnAddAggFunction
        '
        Me.btnAddAggFunction.Location = New System.Drawing.Point(485, 0)
        Me.btnAddAggFunction.MaximumSize = New System.Drawing.Size(9999, 26)
        Me.btnAddAggFunction.MinimumSize = New System.Drawing.Size(0, 26)
        Me.btnAddAggFunction.Name = "btnAddAggFunction"
        Me.btnAddAggFunction.Size = New System.Drawing.Size(49, 26)
        Me.btnAddAggFunction.StandardButtonSize = BrivaBex.StandardButtonSize.SmallCustomWidth
        Me.btnAddAggFunction.TabIndex = 14
        Me.btnAddAggFunction.Text = "Add"
        '
        'lblAggFunction
        '
        Me.lblAggFunction.Location = New System.Drawing.Point(9, 5)
        Me.lblAggFunction.Name = "lblAggFunction"
        Me.lblAggFunction.Size = New System.Drawing.Size(113, 21)
        Me.lblAggFunction.TabIndex = 12
        Me.lblAggFunction.Text = "Aggregate Functions:"
        '
        'lblDataSource
        '
        Me.lblDataSource.Location = New System.Drawing.Point(9, 10)
        Me.lblDataSource.Name = "lblDataSource"
        Me.lblDataSource.Size = New System.Drawing.Size(72, 21)
        Me.lblDataSource.TabIndex = 22
        Me.lblDataSource.Text = "Data Source:"
        '
        'txtDataSource
        '
        Me.txtDataSource.Location = New System.Drawing.Point(128, 6)
        Me.txtDataSource.Name = "txtDataSource"
        Me.txtDataSource.ReadOnly = True
        Me.txtDataSource.Size = New System.Drawing.Size(351, 21)
        Me.txtDataSource.TabIndex = 23
        '
        'btnCopy
        '
        Me.btnCopy.Location = New System.Drawing.Point(485, 3)
        Me.btnCopy.MaximumSize = New System.Drawing.Size(9999, 26)
        Me.btnCopy.MinimumSize = New System.Drawing.Size(0, 26)
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(49, 26)
        Me.btnCopy.StandardButtonSize = BrivaBex.StandardButtonSize.SmallCustomWidth
        Me.btnCopy.TabIndex = 24
        Me.btnCopy.Text = "Copy"
        '
        'pnlDataSource
        '
        Me.pnlDataSource.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlDataSource.Controls.Add(Me.btnCopy)
        Me.pnlDataSource.Controls.Add(Me.txtDataSource)
        Me.pnlDataSource.Controls.Add(Me.lblDataSource)
        Me.pnlDataSource.Controls.Add(Me.lblColumns)
        Me.pnlDataSource.Controls.Add(Me.FensalixAvailableColumnCombo1)
        Me.pnlDataSource.Controls.Add(Me.btnAddColumn)
        Me.pnlDataSource.Location = New System.Drawing.Point(0, 0)
        Me.pnlDataSource.Name = "pnlDataSource"
        Me.pnlDataSource.Size = New System.Drawing.Size(535, 56)
        Me.pnlDataSource.TabIndex = 25
        '
        'pnlCore
        '
        Me.pnlCore.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlCore.Controls.Add(Me.FensalixExpressionFieldEdit_SystemValues1)
        Me.pnlCore.Controls.Add(Me.lblOperators)
        Me.pnlCore.Controls.Add(Me.btnAddOperator)
        Me.pnlCore.Controls.Add(Me.cboOperators)
        Me.pnlCore.Controls.Add(Me.lblFunctions)
        Me.pnlCore.Controls.Add(Me.btnAddFunction)
        Me.pnlCore.Controls.Add(Me.cboFunctions)
        Me.pnlCore.Location = New System.Drawing.Point(0, 57)
        Me.pnlCore.Name = "pnlCore"
        Me.pnlCore.Size = New System.Drawing.Size(535, 80)
        Me.pnlCore.TabIndex = 26
        '
        'FensalixExpressionFieldEdit_SystemValues1
        '
        Me.FensalixExpressionFieldEdit_SystemValues1.Location = New System.Drawing.Point(3, 0)
        Me.FensalixExpressionFieldEdit_SystemValues1.Name = "FensalixExpressionFieldEdit_SystemValues1"
        Me.FensalixExpressionFieldEdit_SystemValues1.Size = New System.Drawing.Size(531, 26)
        Me.FensalixExpressionFieldEdit_SystemValues1.TabIndex = 12
        '
        'pnlAggFunctions
        '
        Me.pnlAggFunctions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlAggFunctions.Controls.Add(Me.lblAggFunction)
        Me.pnlAggFunctions.Controls.Add(Me.btnAddAggFunction)
        Me.pnlAggFunctions.Controls.Add(Me.cboAggFunctions)
        Me.pnlAggFunctions.Location = New System.Drawing.Point(0, 138)
        Me.pnlAggFunctions.Name = "pnlAggFunctions"
        Me.pnlAggFunctions.Size = New System.Drawing.Size(535, 27)
        Me.pnlAggFunctions.TabIndex = 27
        '
        'FENSALIXExpressionFieldEdit
        '
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(541, 447)
        Me.ContextType = EvlaVan.TorbeRel.BrivaBex.ContextType.IgnoreMeImNotHere
        Me.Controls.Add(Me.pnlAggFunctions)
        Me.Controls.Add(Me.pnlCore)
        Me.Controls.Add(Me.pnlDataSource)
        Me.Controls.Add(Me.lblExpression)
        Me.Controls.Add(Me.btnParse)
        Me.Controls.Add(Me.btnExecute)
        Me.Controls.Add(Me.txtFunctionDesc)
        Me.Controls.Add(Me.txtExpression)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.TopRebar1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.MaximumSize = New System.Drawing.Size(795, 609)
        Me.MinimumSize = New System.Drawing.Size(557, 446)
        Me.Name = "FENSALIXExpressionFieldEdit"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.[Show]
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Expression Editor"
        CType(Me.cboFunctions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboOperators, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AddSystemValueContextMenu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAggFunctions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDataSource.ResumeLayout(False)
        Me.pnlDataSource.PerformLayout()
        Me.pnlCore.ResumeLayout(False)
        Me.pnlCore.PerformLayout()
        Me.pnlAggFunctions.ResumeLayout(False)
        Me.pnlAggFunctions.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlDataSource As BrivaBex.FENSALIXPanel
    Friend WithEvents pnlCore As BrivaBex.FENSALIXPanel
    Friend WithEvents pnlAggFunctions As BrivaBex.FENSALIXPanel
    Friend WithEvents UiCommandManager1 As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents AddSystemValueContextMenu As Janus.Windows.UI.CommandBars.UIContextMenu
    Friend WithEvents cmdAddWithQuotes As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdAddWithNoQuotes As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents AddWithQuotes1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents AddWithNoQuotes1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents FensalixExpressionFieldEdit_SystemValues1 As FENSALIXExpressionFieldEdit_SystemValues
End Class
