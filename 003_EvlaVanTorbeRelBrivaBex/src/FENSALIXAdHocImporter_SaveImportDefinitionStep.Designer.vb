<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXAdHocImporter_SaveImportDefinitionStep
    Inherits FENSALIXBaseWizardStep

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
        Dim cboImportType_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXAdHocImporter_SaveImportDefinitionStep))
        Me.chkSaveImportDefinition = New FENSALIXCheckBox()
        Me.lblImportDefinitionName = New System.Windows.Forms.Label()
        Me.txtImportDefinitionName = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.btnImportTypeFind = New FENSALIXButton()
        Me.cboImportType = New FENSALIXMultiColumnCombo()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.cboImportType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkSaveImportDefinition
        '
        Me.chkSaveImportDefinition.Location = New System.Drawing.Point(4, 4)
        Me.chkSaveImportDefinition.Name = "chkSaveImportDefinition"
        Me.chkSaveImportDefinition.Size = New System.Drawing.Size(251, 23)
        Me.chkSaveImportDefinition.TabIndex = 0
        Me.chkSaveImportDefinition.Text = "Save Import for future use"
        '
        'lblImportDefinitionName
        '
        Me.lblImportDefinitionName.AutoSize = True
        Me.lblImportDefinitionName.Location = New System.Drawing.Point(62, 44)
        Me.lblImportDefinitionName.Name = "lblImportDefinitionName"
        Me.lblImportDefinitionName.Size = New System.Drawing.Size(73, 13)
        Me.lblImportDefinitionName.TabIndex = 1
        Me.lblImportDefinitionName.Text = "Import Name:"
        '
        'txtImportDefinitionName
        '
        Me.txtImportDefinitionName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtImportDefinitionName.Location = New System.Drawing.Point(187, 40)
        Me.txtImportDefinitionName.Name = "txtImportDefinitionName"
        Me.txtImportDefinitionName.Size = New System.Drawing.Size(514, 21)
        Me.txtImportDefinitionName.TabIndex = 2
        '
        'btnImportTypeFind
        '
        Me.btnImportTypeFind.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnImportTypeFind.Location = New System.Drawing.Point(433, 64)
        Me.btnImportTypeFind.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnImportTypeFind.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnImportTypeFind.Name = "btnImportTypeFind"
        Me.btnImportTypeFind.Size = New System.Drawing.Size(26, 26)
        Me.btnImportTypeFind.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.DetailsButon
        Me.btnImportTypeFind.TabIndex = 5
        Me.btnImportTypeFind.Text = "..."
        Me.btnImportTypeFind.ToolTipText = "Maintain Lookup Data"
        '
        'cboImportType
        '
        cboImportType_DesignTimeLayout.LayoutString = resources.GetString("cboImportType_DesignTimeLayout.LayoutString")
        Me.cboImportType.DesignTimeLayout = cboImportType_DesignTimeLayout
        Me.cboImportType.Location = New System.Drawing.Point(187, 67)
        Me.cboImportType.Name = "cboImportType"
        Me.cboImportType.SelectedIndex = -1
        Me.cboImportType.SelectedItem = Nothing
        Me.cboImportType.Size = New System.Drawing.Size(240, 21)
        Me.cboImportType.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(62, 71)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Import Type:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FENSALIXAdHocImporter_SaveImportDefinitionStep
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.btnImportTypeFind)
        Me.Controls.Add(Me.cboImportType)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtImportDefinitionName)
        Me.Controls.Add(Me.lblImportDefinitionName)
        Me.Controls.Add(Me.chkSaveImportDefinition)
        Me.Name = "FENSALIXAdHocImporter_SaveImportDefinitionStep"
        Me.StepDescription = "On this step you may save the import defintiion for future use"
        Me.StepName = "Save Import Definition"
        CType(Me.cboImportType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkSaveImportDefinition As FENSALIXCheckBox
    Friend WithEvents lblImportDefinitionName As Label
    Friend WithEvents txtImportDefinitionName As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents btnImportTypeFind As FENSALIXButton
    Friend WithEvents cboImportType As FENSALIXMultiColumnCombo
    Friend WithEvents Label1 As Label
End Class
