<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXImportDefinitionBuilderStep_FinalStep
    Inherits EvlaVan.TorbeRel.BrivaBex.FENSALIXBaseWizardStep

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim cboImportType_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXImportDefinitionBuilderStep_FinalStep))
        Me.lblImportTooltip = New System.Windows.Forms.Label()
        Me.txtImportTooltip = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.lblImportName = New System.Windows.Forms.Label()
        Me.txtImportName = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.btnTaskInfo = New Janus.Windows.EditControls.UIButton()
        Me.btnImportTypeFind = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.cboImportType = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnCombo()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.optNoImportType = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optSpecifiedImportType = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.FensalixRequiredFieldIcon1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRequiredFieldIcon()
        CType(Me.cboImportType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblImportTooltip
        '
        Me.lblImportTooltip.AutoSize = True
        Me.lblImportTooltip.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImportTooltip.Location = New System.Drawing.Point(12, 44)
        Me.lblImportTooltip.Name = "lblImportTooltip"
        Me.lblImportTooltip.Size = New System.Drawing.Size(78, 13)
        Me.lblImportTooltip.TabIndex = 3
        Me.lblImportTooltip.Text = "Import Tooltip:"
        '
        'txtImportTooltip
        '
        Me.txtImportTooltip.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtImportTooltip.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtImportTooltip.Location = New System.Drawing.Point(160, 44)
        Me.txtImportTooltip.Multiline = True
        Me.txtImportTooltip.Name = "txtImportTooltip"
        Me.txtImportTooltip.Size = New System.Drawing.Size(516, 36)
        Me.txtImportTooltip.TabIndex = 4
        '
        'lblImportName
        '
        Me.lblImportName.AutoSize = True
        Me.lblImportName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImportName.Location = New System.Drawing.Point(11, 21)
        Me.lblImportName.Name = "lblImportName"
        Me.lblImportName.Size = New System.Drawing.Size(85, 13)
        Me.lblImportName.TabIndex = 0
        Me.lblImportName.Text = "Import Name:"
        '
        'txtImportName
        '
        Me.txtImportName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtImportName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtImportName.Location = New System.Drawing.Point(160, 17)
        Me.txtImportName.Name = "txtImportName"
        Me.txtImportName.Size = New System.Drawing.Size(487, 21)
        Me.txtImportName.TabIndex = 1
        '
        'btnTaskInfo
        '
        Me.btnTaskInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTaskInfo.Location = New System.Drawing.Point(653, 16)
        Me.btnTaskInfo.Name = "btnTaskInfo"
        Me.btnTaskInfo.Size = New System.Drawing.Size(23, 23)
        Me.btnTaskInfo.TabIndex = 2
        Me.btnTaskInfo.ToolTipText = "Show the scheduling ot triggering information of the import definition"
        '
        'btnImportTypeFind
        '
        Me.btnImportTypeFind.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnImportTypeFind.Location = New System.Drawing.Point(650, 84)
        Me.btnImportTypeFind.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnImportTypeFind.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnImportTypeFind.Name = "btnImportTypeFind"
        Me.btnImportTypeFind.Size = New System.Drawing.Size(26, 26)
        Me.btnImportTypeFind.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.DetailsButon
        Me.btnImportTypeFind.TabIndex = 7
        Me.btnImportTypeFind.Text = "..."
        Me.btnImportTypeFind.ToolTipText = "Maintain Lookup Data"
        '
        'cboImportType
        '
        cboImportType_DesignTimeLayout.LayoutString = resources.GetString("cboImportType_DesignTimeLayout.LayoutString")
        Me.cboImportType.DesignTimeLayout = cboImportType_DesignTimeLayout
        Me.cboImportType.Location = New System.Drawing.Point(314, 88)
        Me.cboImportType.Name = "cboImportType"
        Me.cboImportType.SelectedIndex = -1
        Me.cboImportType.SelectedItem = Nothing
        Me.cboImportType.Size = New System.Drawing.Size(330, 21)
        Me.cboImportType.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 90)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Import Type:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'optNoImportType
        '
        Me.optNoImportType.Location = New System.Drawing.Point(160, 86)
        Me.optNoImportType.Name = "optNoImportType"
        Me.optNoImportType.Size = New System.Drawing.Size(57, 23)
        Me.optNoImportType.TabIndex = 8
        Me.optNoImportType.Text = "None"
        '
        'optSpecifiedImportType
        '
        Me.optSpecifiedImportType.Location = New System.Drawing.Point(223, 86)
        Me.optSpecifiedImportType.Name = "optSpecifiedImportType"
        Me.optSpecifiedImportType.Size = New System.Drawing.Size(85, 23)
        Me.optSpecifiedImportType.TabIndex = 9
        Me.optSpecifiedImportType.Text = "As specified"
        '
        'FensalixRequiredFieldIcon1
        '
        Me.FensalixRequiredFieldIcon1.Location = New System.Drawing.Point(147, 23)
        Me.FensalixRequiredFieldIcon1.MaximumSize = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon1.MinimumSize = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon1.Name = "FensalixRequiredFieldIcon1"
        Me.FensalixRequiredFieldIcon1.Size = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon1.TabIndex = 17
        '
        'FENSALIXImportDefinitionBuilderStep_FinalStep
        '
        Me.Controls.Add(Me.FensalixRequiredFieldIcon1)
        Me.Controls.Add(Me.optSpecifiedImportType)
        Me.Controls.Add(Me.optNoImportType)
        Me.Controls.Add(Me.btnImportTypeFind)
        Me.Controls.Add(Me.cboImportType)
        Me.Controls.Add(Me.btnTaskInfo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblImportTooltip)
        Me.Controls.Add(Me.txtImportTooltip)
        Me.Controls.Add(Me.lblImportName)
        Me.Controls.Add(Me.txtImportName)
        Me.Name = "FENSALIXImportDefinitionBuilderStep_FinalStep"
        Me.StepDescription = "Click Finish to save the Import Definition"
        Me.StepName = "Final Step"
        CType(Me.cboImportType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblImportTooltip As System.Windows.Forms.Label
    Friend WithEvents txtImportTooltip As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents lblImportName As System.Windows.Forms.Label
    Friend WithEvents txtImportName As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents btnTaskInfo As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnImportTypeFind As FENSALIXButton
    Friend WithEvents cboImportType As FENSALIXMultiColumnCombo
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents optNoImportType As FENSALIXRadioButton
    Friend WithEvents optSpecifiedImportType As FENSALIXRadioButton
    Friend WithEvents FensalixRequiredFieldIcon1 As FENSALIXRequiredFieldIcon

End Class
