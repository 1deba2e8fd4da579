<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXDataSourceManagerSQLEditor
    Inherits FENSALIXBaseDialogForm

#Region "Windows Form Designer generated code "
    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXDataSourceManagerSQLEditor))
        Dim GridEXLayout2 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEXLayout3 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.btnCancel = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.btnOK = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.txtSQLText = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnAddOperator = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.btnAddFunction = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboFunctions = New Janus.Windows.GridEX.EditControls.MultiColumnCombo()
        Me.txtFunctionDesc = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.cboOperators = New Janus.Windows.GridEX.EditControls.MultiColumnCombo()
        Me.btnExecute = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboAggFunctions = New Janus.Windows.GridEX.EditControls.MultiColumnCombo()
        Me.btnAddAggFunction = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.lblAggFunction = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtDatabase = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.btnCopy = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.btnBrowse = New Janus.Windows.EditControls.UIButton()
        Me.FensalixExpressionFieldEdit_SystemValues1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXExpressionFieldEdit_SystemValues()
        CType(Me.cboFunctions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboOperators, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAggFunctions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(442, 404)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 32)
        Me.btnCancel.TabIndex = 21
        Me.btnCancel.Text = "&Cancel"
        '
        'btnOK
        '
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        Me.btnOK.Location = New System.Drawing.Point(340, 404)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 32)
        Me.btnOK.TabIndex = 20
        Me.btnOK.Text = "&OK"
        '
        'txtSQLText
        '
        Me.txtSQLText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtSQLText.HideSelection = False
        Me.txtSQLText.Location = New System.Drawing.Point(8, 259)
        Me.txtSQLText.Multiline = True
        Me.txtSQLText.Name = "txtSQLText"
        Me.txtSQLText.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSQLText.Size = New System.Drawing.Size(530, 139)
        Me.txtSQLText.TabIndex = 17
        Me.txtSQLText.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(9, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 21)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Operators:"
        '
        'btnAddOperator
        '
        Me.btnAddOperator.Location = New System.Drawing.Point(490, 57)
        Me.btnAddOperator.MaximumSize = New System.Drawing.Size(9999, 26)
        Me.btnAddOperator.MinimumSize = New System.Drawing.Size(0, 26)
        Me.btnAddOperator.Name = "btnAddOperator"
        Me.btnAddOperator.Size = New System.Drawing.Size(49, 26)
        Me.btnAddOperator.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.SmallCustomWidth
        Me.btnAddOperator.TabIndex = 8
        Me.btnAddOperator.Text = "Add"
        '
        'btnAddFunction
        '
        Me.btnAddFunction.Location = New System.Drawing.Point(490, 84)
        Me.btnAddFunction.MaximumSize = New System.Drawing.Size(9999, 26)
        Me.btnAddFunction.MinimumSize = New System.Drawing.Size(0, 26)
        Me.btnAddFunction.Name = "btnAddFunction"
        Me.btnAddFunction.Size = New System.Drawing.Size(49, 26)
        Me.btnAddFunction.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.SmallCustomWidth
        Me.btnAddFunction.TabIndex = 11
        Me.btnAddFunction.Text = "Add"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(9, 91)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 21)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Functions:"
        '
        'cboFunctions
        '
        GridEXLayout1.LayoutString = resources.GetString("cboFunctions_DesignTimeLayout.LayoutString")
        Me.cboFunctions.DesignTimeLayout = GridEXLayout1
        Me.cboFunctions.Location = New System.Drawing.Point(128, 87)
        Me.cboFunctions.Name = "cboFunctions"
        Me.cboFunctions.SelectedIndex = -1
        Me.cboFunctions.SelectedItem = Nothing
        Me.cboFunctions.Size = New System.Drawing.Size(356, 21)
        Me.cboFunctions.TabIndex = 10
        Me.cboFunctions.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.cboFunctions.ValueMember = "Expression"
        '
        'txtFunctionDesc
        '
        Me.txtFunctionDesc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFunctionDesc.BackColor = System.Drawing.SystemColors.Control
        Me.txtFunctionDesc.Location = New System.Drawing.Point(8, 145)
        Me.txtFunctionDesc.Multiline = True
        Me.txtFunctionDesc.Name = "txtFunctionDesc"
        Me.txtFunctionDesc.ReadOnly = True
        Me.txtFunctionDesc.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtFunctionDesc.Size = New System.Drawing.Size(530, 92)
        Me.txtFunctionDesc.TabIndex = 15
        Me.txtFunctionDesc.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'cboOperators
        '
        GridEXLayout2.LayoutString = resources.GetString("cboOperators_DesignTimeLayout.LayoutString")
        Me.cboOperators.DesignTimeLayout = GridEXLayout2
        Me.cboOperators.Location = New System.Drawing.Point(128, 60)
        Me.cboOperators.Name = "cboOperators"
        Me.cboOperators.SelectedIndex = -1
        Me.cboOperators.SelectedItem = Nothing
        Me.cboOperators.Size = New System.Drawing.Size(356, 21)
        Me.cboOperators.TabIndex = 7
        Me.cboOperators.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.cboOperators.ValueMember = "Expression"
        '
        'btnExecute
        '
        Me.btnExecute.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnExecute.Location = New System.Drawing.Point(8, 404)
        Me.btnExecute.Name = "btnExecute"
        Me.btnExecute.Size = New System.Drawing.Size(96, 32)
        Me.btnExecute.TabIndex = 18
        Me.btnExecute.Text = "Validate"
        Me.btnExecute.ToolTipText = "Validate the SQL Text by running against the database"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(9, 242)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(175, 16)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "SQL Text:"
        '
        'cboAggFunctions
        '
        GridEXLayout3.LayoutString = resources.GetString("cboAggFunctions_DesignTimeLayout.LayoutString")
        Me.cboAggFunctions.DesignTimeLayout = GridEXLayout3
        Me.cboAggFunctions.Location = New System.Drawing.Point(128, 114)
        Me.cboAggFunctions.Name = "cboAggFunctions"
        Me.cboAggFunctions.SelectedIndex = -1
        Me.cboAggFunctions.SelectedItem = Nothing
        Me.cboAggFunctions.Size = New System.Drawing.Size(356, 21)
        Me.cboAggFunctions.TabIndex = 13
        Me.cboAggFunctions.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.cboAggFunctions.ValueMember = "Expression"
        '
        'btnAddAggFunction
        '
        Me.btnAddAggFunction.Location = New System.Drawing.Point(490, 111)
        Me.btnAddAggFunction.MaximumSize = New System.Drawing.Size(9999, 26)
        Me.btnAddAggFunction.MinimumSize = New System.Drawing.Size(0, 26)
        Me.btnAddAggFunction.Name = "btnAddAggFunction"
        Me.btnAddAggFunction.Size = New System.Drawing.Size(49, 26)
        Me.btnAddAggFunction.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.SmallCustomWidth
        Me.btnAddAggFunction.TabIndex = 14
        Me.btnAddAggFunction.Text = "Add"
        '
        'lblAggFunction
        '
        Me.lblAggFunction.Location = New System.Drawing.Point(9, 118)
        Me.lblAggFunction.Name = "lblAggFunction"
        Me.lblAggFunction.Size = New System.Drawing.Size(113, 21)
        Me.lblAggFunction.TabIndex = 12
        Me.lblAggFunction.Text = "Aggregate Functions:"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(9, 10)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(113, 21)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Database Name:"
        '
        'txtDatabase
        '
        Me.txtDatabase.Location = New System.Drawing.Point(128, 6)
        Me.txtDatabase.Name = "txtDatabase"
        Me.txtDatabase.ReadOnly = True
        Me.txtDatabase.Size = New System.Drawing.Size(356, 21)
        Me.txtDatabase.TabIndex = 1
        '
        'btnCopy
        '
        Me.btnCopy.Location = New System.Drawing.Point(490, 3)
        Me.btnCopy.MaximumSize = New System.Drawing.Size(9999, 26)
        Me.btnCopy.MinimumSize = New System.Drawing.Size(0, 26)
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(49, 26)
        Me.btnCopy.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.SmallCustomWidth
        Me.btnCopy.TabIndex = 2
        Me.btnCopy.Text = "Copy"
        '
        'btnBrowse
        '
        Me.btnBrowse.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnBrowse.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowse.Location = New System.Drawing.Point(110, 404)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(92, 32)
        Me.btnBrowse.TabIndex = 19
        Me.btnBrowse.Text = "B&rowse Data..."
        Me.btnBrowse.ToolTipText = "Browse the data returned by executing the SQL Text"
        '
        'FensalixExpressionFieldEdit_SystemValues1
        '
        Me.FensalixExpressionFieldEdit_SystemValues1.Location = New System.Drawing.Point(3, 30)
        Me.FensalixExpressionFieldEdit_SystemValues1.Name = "FensalixExpressionFieldEdit_SystemValues1"
        Me.FensalixExpressionFieldEdit_SystemValues1.Size = New System.Drawing.Size(536, 26)
        Me.FensalixExpressionFieldEdit_SystemValues1.TabIndex = 23
        '
        'FENSALIXDataSourceManagerSQLEditor
        '
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(544, 442)
        Me.ContextType = EvlaVan.TorbeRel.BrivaBex.ContextType.IgnoreMeImNotHere
        Me.ControlBox = False
        Me.Controls.Add(Me.FensalixExpressionFieldEdit_SystemValues1)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.btnCopy)
        Me.Controls.Add(Me.txtDatabase)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cboAggFunctions)
        Me.Controls.Add(Me.btnAddAggFunction)
        Me.Controls.Add(Me.lblAggFunction)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnExecute)
        Me.Controls.Add(Me.cboOperators)
        Me.Controls.Add(Me.txtFunctionDesc)
        Me.Controls.Add(Me.cboFunctions)
        Me.Controls.Add(Me.btnAddFunction)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnAddOperator)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtSQLText)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.MinimumSize = New System.Drawing.Size(560, 480)
        Me.Name = "FENSALIXDataSourceManagerSQLEditor"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SQL Editor"
        CType(Me.cboFunctions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboOperators, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAggFunctions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

	'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnCancel As FENSALIXButton
    Friend WithEvents btnOK As FENSALIXButton
    Friend WithEvents txtSQLText As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnAddFunction As FENSALIXButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboFunctions As Janus.Windows.GridEX.EditControls.MultiColumnCombo
    Friend WithEvents btnAddOperator As FENSALIXButton
    Friend WithEvents cboOperators As Janus.Windows.GridEX.EditControls.MultiColumnCombo
    Friend WithEvents btnExecute As FENSALIXButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboAggFunctions As Janus.Windows.GridEX.EditControls.MultiColumnCombo
    Friend WithEvents btnAddAggFunction As FENSALIXButton
    Friend WithEvents lblAggFunction As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtDatabase As FENSALIXEditBox
    Friend WithEvents btnCopy As FENSALIXButton
    Friend WithEvents txtFunctionDesc As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents btnBrowse As Janus.Windows.EditControls.UIButton
    Friend WithEvents FensalixExpressionFieldEdit_SystemValues1 As FENSALIXExpressionFieldEdit_SystemValues
#End Region
End Class
