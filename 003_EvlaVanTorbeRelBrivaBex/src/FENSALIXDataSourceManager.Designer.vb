<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FENSALIXDataSourceManager
    Inherits CCCbaseForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXDataSourceManager))
        Me.tabMain = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab()
        Me.pagDataSources = New Janus.Windows.UI.Tab.UITabPage()
        Me.btnDesignTime = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.grpShowDataSources = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.optShowNonFixedDataSources = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optShowFixedDataSources = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optShowAllDataSources = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.btnOtherCmds = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiCommandButton()
        Me.grdDataSources = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.pagDatabases = New Janus.Windows.UI.Tab.UITabPage()
        Me.grpShowDatabases = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.optShowNonFixedDatabases = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optShowFixedDatabases = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optShowAllDatabases = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grdDatabase = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.pagValidationRules = New Janus.Windows.UI.Tab.UITabPage()
        Me.btnOtherValidationRulesCmds = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiCommandButton()
        Me.grdValidationRules = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.btnCancel = New Janus.Windows.EditControls.UIButton()
        Me.btnOK = New Janus.Windows.EditControls.UIButton()
        Me.tabValidation = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab()
        Me.pagMainValidation = New Janus.Windows.UI.Tab.UITabPage()
        Me.pagRegExValidation = New Janus.Windows.UI.Tab.UITabPage()
        Me.FensalixRegExValidationList1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRegExValidationList()
        CType(Me.tabMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabMain.SuspendLayout()
        Me.pagDataSources.SuspendLayout()
        CType(Me.grpShowDataSources, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpShowDataSources.SuspendLayout()
        Me.pagDatabases.SuspendLayout()
        CType(Me.grpShowDatabases, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpShowDatabases.SuspendLayout()
        Me.pagValidationRules.SuspendLayout()
        CType(Me.tabValidation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabValidation.SuspendLayout()
        Me.pagMainValidation.SuspendLayout()
        Me.pagRegExValidation.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabMain
        '
        Me.tabMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabMain.BackColor = System.Drawing.Color.Transparent
        Me.tabMain.FirstTabOffset = 3
        Me.tabMain.Location = New System.Drawing.Point(6, 6)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.Size = New System.Drawing.Size(679, 405)
        Me.tabMain.TabIndex = 1
        Me.tabMain.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pagDataSources, Me.pagDatabases, Me.pagValidationRules})
        Me.tabMain.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'pagDataSources
        '
        Me.pagDataSources.Controls.Add(Me.btnDesignTime)
        Me.pagDataSources.Controls.Add(Me.grpShowDataSources)
        Me.pagDataSources.Controls.Add(Me.btnOtherCmds)
        Me.pagDataSources.Controls.Add(Me.grdDataSources)
        Me.pagDataSources.Location = New System.Drawing.Point(1, 21)
        Me.pagDataSources.Name = "pagDataSources"
        Me.pagDataSources.Padding = New System.Windows.Forms.Padding(3)
        Me.pagDataSources.Size = New System.Drawing.Size(677, 383)
        Me.pagDataSources.TabStop = True
        Me.pagDataSources.Text = "Data Sources"
        '
        'btnDesignTime
        '
        Me.btnDesignTime.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDesignTime.Location = New System.Drawing.Point(576, 10)
        Me.btnDesignTime.Name = "btnDesignTime"
        Me.btnDesignTime.Size = New System.Drawing.Size(96, 32)
        Me.btnDesignTime.TabIndex = 10
        Me.btnDesignTime.Text = "Edit (Devel)"
        Me.btnDesignTime.ToolTipText = "Open Design Time Tool for Editing the Fixed System part of Data Sources. NOTE: O" &
    "nly visible when run in VS."
        '
        'grpShowDataSources
        '
        Me.grpShowDataSources.BackColor = System.Drawing.Color.Transparent
        Me.grpShowDataSources.BindableValue = Nothing
        Me.grpShowDataSources.Controls.Add(Me.optShowNonFixedDataSources)
        Me.grpShowDataSources.Controls.Add(Me.optShowFixedDataSources)
        Me.grpShowDataSources.Controls.Add(Me.optShowAllDataSources)
        Me.grpShowDataSources.Location = New System.Drawing.Point(6, 6)
        Me.grpShowDataSources.Name = "grpShowDataSources"
        Me.grpShowDataSources.Size = New System.Drawing.Size(188, 38)
        Me.grpShowDataSources.TabIndex = 9
        Me.grpShowDataSources.Text = "Show"
        '
        'optShowNonFixedDataSources
        '
        Me.optShowNonFixedDataSources.Location = New System.Drawing.Point(113, 14)
        Me.optShowNonFixedDataSources.Name = "optShowNonFixedDataSources"
        Me.optShowNonFixedDataSources.Size = New System.Drawing.Size(70, 20)
        Me.optShowNonFixedDataSources.TabIndex = 2
        Me.optShowNonFixedDataSources.Text = "Non Fixed"
        '
        'optShowFixedDataSources
        '
        Me.optShowFixedDataSources.Location = New System.Drawing.Point(54, 14)
        Me.optShowFixedDataSources.Name = "optShowFixedDataSources"
        Me.optShowFixedDataSources.Size = New System.Drawing.Size(53, 20)
        Me.optShowFixedDataSources.TabIndex = 1
        Me.optShowFixedDataSources.Text = "Fixed"
        '
        'optShowAllDataSources
        '
        Me.optShowAllDataSources.Checked = True
        Me.optShowAllDataSources.Location = New System.Drawing.Point(6, 12)
        Me.optShowAllDataSources.Name = "optShowAllDataSources"
        Me.optShowAllDataSources.Size = New System.Drawing.Size(42, 23)
        Me.optShowAllDataSources.TabIndex = 0
        Me.optShowAllDataSources.TabStop = True
        Me.optShowAllDataSources.Text = "All"
        '
        'btnOtherCmds
        '
        Me.btnOtherCmds.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOtherCmds.ButtonStyle = Janus.Windows.EditControls.ButtonStyle.ToolBarButton
        Me.btnOtherCmds.Image = CType(resources.GetObject("btnOtherCmds.Image"), System.Drawing.Image)
        Me.btnOtherCmds.Location = New System.Drawing.Point(409, 342)
        Me.btnOtherCmds.MaximumSize = New System.Drawing.Size(40, 32)
        Me.btnOtherCmds.MinimumSize = New System.Drawing.Size(40, 32)
        Me.btnOtherCmds.Name = "btnOtherCmds"
        Me.btnOtherCmds.Size = New System.Drawing.Size(40, 32)
        Me.btnOtherCmds.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.RegularNarrow
        Me.btnOtherCmds.TabIndex = 5
        Me.btnOtherCmds.ToolTipText = "Use Drop down command list to execute commands"
        '
        'grdDataSources
        '
        Me.grdDataSources.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdDataSources.BackColor = System.Drawing.Color.Transparent
        Me.grdDataSources.BulkUpdatesCommand.IsEnabled = False
        Me.grdDataSources.BulkUpdatesCommand.IsVisible = False
        Me.grdDataSources.DeleteCommand.AutoDeleteChildData = True
        Me.grdDataSources.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdDataSources.Location = New System.Drawing.Point(6, 50)
        Me.grdDataSources.Name = "grdDataSources"
        Me.grdDataSources.NewRecordCommand.DataEntryFormName = "FENSALIXDataSourceManagerWizard"
        Me.grdDataSources.Size = New System.Drawing.Size(665, 327)
        Me.grdDataSources.SizeColumnstoFitGrid = True
        Me.grdDataSources.TabIndex = 1
        Me.grdDataSources.ViewDetailsCommand.DataEntryFormName = "FENSALIXDataSourceManagerDetails"
        '
        'pagDatabases
        '
        Me.pagDatabases.Controls.Add(Me.grpShowDatabases)
        Me.pagDatabases.Controls.Add(Me.Label1)
        Me.pagDatabases.Controls.Add(Me.grdDatabase)
        Me.pagDatabases.Location = New System.Drawing.Point(1, 21)
        Me.pagDatabases.Name = "pagDatabases"
        Me.pagDatabases.Padding = New System.Windows.Forms.Padding(3)
        Me.pagDatabases.Size = New System.Drawing.Size(677, 421)
        Me.pagDatabases.TabStop = True
        Me.pagDatabases.Text = "Databases"
        '
        'grpShowDatabases
        '
        Me.grpShowDatabases.BackColor = System.Drawing.Color.Transparent
        Me.grpShowDatabases.BindableValue = Nothing
        Me.grpShowDatabases.Controls.Add(Me.optShowNonFixedDatabases)
        Me.grpShowDatabases.Controls.Add(Me.optShowFixedDatabases)
        Me.grpShowDatabases.Controls.Add(Me.optShowAllDatabases)
        Me.grpShowDatabases.Location = New System.Drawing.Point(6, 6)
        Me.grpShowDatabases.Name = "grpShowDatabases"
        Me.grpShowDatabases.Size = New System.Drawing.Size(188, 38)
        Me.grpShowDatabases.TabIndex = 10
        Me.grpShowDatabases.Text = "Show"
        '
        'optShowNonFixedDatabases
        '
        Me.optShowNonFixedDatabases.Location = New System.Drawing.Point(113, 14)
        Me.optShowNonFixedDatabases.Name = "optShowNonFixedDatabases"
        Me.optShowNonFixedDatabases.Size = New System.Drawing.Size(70, 20)
        Me.optShowNonFixedDatabases.TabIndex = 2
        Me.optShowNonFixedDatabases.Text = "Non Fixed"
        '
        'optShowFixedDatabases
        '
        Me.optShowFixedDatabases.Location = New System.Drawing.Point(54, 14)
        Me.optShowFixedDatabases.Name = "optShowFixedDatabases"
        Me.optShowFixedDatabases.Size = New System.Drawing.Size(53, 20)
        Me.optShowFixedDatabases.TabIndex = 1
        Me.optShowFixedDatabases.Text = "Fixed"
        '
        'optShowAllDatabases
        '
        Me.optShowAllDatabases.Checked = True
        Me.optShowAllDatabases.Location = New System.Drawing.Point(6, 12)
        Me.optShowAllDatabases.Name = "optShowAllDatabases"
        Me.optShowAllDatabases.Size = New System.Drawing.Size(42, 23)
        Me.optShowAllDatabases.TabIndex = 0
        Me.optShowAllDatabases.TabStop = True
        Me.optShowAllDatabases.Text = "All"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(3, 47)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(488, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "In order to add data sources, you must first specify the database that those data" &
    " sources belong to"
        '
        'grdDatabase
        '
        Me.grdDatabase.AllowDefaultViews = EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions.True
        Me.grdDatabase.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdDatabase.BackColor = System.Drawing.Color.Transparent
        Me.grdDatabase.BulkUpdatesCommand.IsEnabled = False
        Me.grdDatabase.BulkUpdatesCommand.IsVisible = False
        Me.grdDatabase.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdDatabase.Location = New System.Drawing.Point(6, 66)
        Me.grdDatabase.Name = "grdDatabase"
        Me.grdDatabase.NewRecordCommand.DataEntryFormName = "FENSALIXDatabaseDetailsForm"
        Me.grdDatabase.Size = New System.Drawing.Size(665, 349)
        Me.grdDatabase.SizeColumnstoFitGrid = True
        Me.grdDatabase.TabIndex = 2
        Me.grdDatabase.ViewDetailsCommand.DataEntryFormName = "FENSALIXDatabaseDetailsForm"
        '
        'pagValidationRules
        '
        Me.pagValidationRules.Controls.Add(Me.btnOtherValidationRulesCmds)
        Me.pagValidationRules.Controls.Add(Me.tabValidation)
        Me.pagValidationRules.Location = New System.Drawing.Point(1, 21)
        Me.pagValidationRules.Name = "pagValidationRules"
        Me.pagValidationRules.Padding = New System.Windows.Forms.Padding(3)
        Me.pagValidationRules.Size = New System.Drawing.Size(677, 383)
        Me.pagValidationRules.TabStop = True
        Me.pagValidationRules.Text = "Validation Rules"
        '
        'btnOtherValidationRulesCmds
        '
        Me.btnOtherValidationRulesCmds.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOtherValidationRulesCmds.ButtonStyle = Janus.Windows.EditControls.ButtonStyle.ToolBarButton
        Me.btnOtherValidationRulesCmds.Image = CType(resources.GetObject("btnOtherValidationRulesCmds.Image"), System.Drawing.Image)
        Me.btnOtherValidationRulesCmds.Location = New System.Drawing.Point(216, 335)
        Me.btnOtherValidationRulesCmds.MaximumSize = New System.Drawing.Size(40, 32)
        Me.btnOtherValidationRulesCmds.MinimumSize = New System.Drawing.Size(40, 32)
        Me.btnOtherValidationRulesCmds.Name = "btnOtherValidationRulesCmds"
        Me.btnOtherValidationRulesCmds.Size = New System.Drawing.Size(40, 32)
        Me.btnOtherValidationRulesCmds.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.RegularNarrow
        Me.btnOtherValidationRulesCmds.TabIndex = 6
        Me.btnOtherValidationRulesCmds.ToolTipText = "Use Drop down command list to execute commands"
        '
        'grdValidationRules
        '
        Me.grdValidationRules.AllowEdit = False
        Me.grdValidationRules.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdValidationRules.BackColor = System.Drawing.Color.Transparent
        Me.grdValidationRules.BulkUpdatesCommand.IsEnabled = False
        Me.grdValidationRules.BulkUpdatesCommand.IsVisible = False
        Me.grdValidationRules.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdValidationRules.ForceSaveDirectlyToDatabase = True
        Me.grdValidationRules.Location = New System.Drawing.Point(6, 6)
        Me.grdValidationRules.Name = "grdValidationRules"
        Me.grdValidationRules.NewRecordCommand.DataEntryFormName = "FENSALIXValidationRuleBuilder"
        Me.grdValidationRules.Size = New System.Drawing.Size(651, 337)
        Me.grdValidationRules.SizeColumnstoFitGrid = True
        Me.grdValidationRules.TabIndex = 3
        Me.grdValidationRules.ViewDetailsCommand.DataEntryFormName = "FENSALIXValidationRuleBuilder"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(588, 417)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 32)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.ToolTipText = "Discard any selection made and close the form."
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(486, 417)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 32)
        Me.btnOK.TabIndex = 8
        Me.btnOK.Text = "&OK"
        Me.btnOK.ToolTipText = "Attach current selection to message and close the form."
        '
        'tabValidation
        '
        Me.tabValidation.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabValidation.BackColor = System.Drawing.Color.Transparent
        Me.tabValidation.FirstTabOffset = 3
        Me.tabValidation.Location = New System.Drawing.Point(6, 6)
        Me.tabValidation.Name = "tabValidation"
        Me.tabValidation.Size = New System.Drawing.Size(665, 371)
        Me.tabValidation.TabIndex = 7
        Me.tabValidation.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pagMainValidation, Me.pagRegExValidation})
        Me.tabValidation.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'pagMainValidation
        '
        Me.pagMainValidation.Controls.Add(Me.grdValidationRules)
        Me.pagMainValidation.Location = New System.Drawing.Point(1, 21)
        Me.pagMainValidation.Name = "pagMainValidation"
        Me.pagMainValidation.Padding = New System.Windows.Forms.Padding(3)
        Me.pagMainValidation.Size = New System.Drawing.Size(663, 349)
        Me.pagMainValidation.TabStop = True
        Me.pagMainValidation.Text = "Main"
        '
        'pagRegExValidation
        '
        Me.pagRegExValidation.Controls.Add(Me.FensalixRegExValidationList1)
        Me.pagRegExValidation.Location = New System.Drawing.Point(1, 21)
        Me.pagRegExValidation.Name = "pagRegExValidation"
        Me.pagRegExValidation.Padding = New System.Windows.Forms.Padding(3)
        Me.pagRegExValidation.Size = New System.Drawing.Size(663, 349)
        Me.pagRegExValidation.TabStop = True
        Me.pagRegExValidation.Text = "Regular Expressions"
        '
        'FensalixRegExValidationList1
        '
        Me.FensalixRegExValidationList1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FensalixRegExValidationList1.BackColor = System.Drawing.Color.Transparent
        Me.FensalixRegExValidationList1.Location = New System.Drawing.Point(6, 6)
        Me.FensalixRegExValidationList1.Name = "FensalixRegExValidationList1"
        Me.FensalixRegExValidationList1.Size = New System.Drawing.Size(651, 337)
        Me.FensalixRegExValidationList1.TabIndex = 0
        '
        'FENSALIXDataSourceManager
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(691, 455)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.tabMain)
        Me.Name = "FENSALIXDataSourceManager"
        Me.Text = "Data Source Manager"
        CType(Me.tabMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabMain.ResumeLayout(False)
        Me.pagDataSources.ResumeLayout(False)
        CType(Me.grpShowDataSources, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpShowDataSources.ResumeLayout(False)
        Me.pagDatabases.ResumeLayout(False)
        Me.pagDatabases.PerformLayout()
        CType(Me.grpShowDatabases, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpShowDatabases.ResumeLayout(False)
        Me.pagValidationRules.ResumeLayout(False)
        CType(Me.tabValidation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabValidation.ResumeLayout(False)
        Me.pagMainValidation.ResumeLayout(False)
        Me.pagRegExValidation.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tabMain As FENSALIXTab
    Friend WithEvents pagDatabases As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents pagDataSources As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents Label1 As Label
    Public WithEvents grdDatabase As FENSALIXWinDataGrid
    Public WithEvents grdDataSources As FENSALIXWinDataGrid
    Friend WithEvents btnOtherCmds As FENSALIXMultiCommandButton
    Public WithEvents btnCancel As Janus.Windows.EditControls.UIButton
    Public WithEvents btnOK As Janus.Windows.EditControls.UIButton
    Friend WithEvents grpShowDataSources As FENSALIXGroupBox
    Friend WithEvents optShowNonFixedDataSources As FENSALIXRadioButton
    Friend WithEvents optShowFixedDataSources As FENSALIXRadioButton
    Friend WithEvents optShowAllDataSources As FENSALIXRadioButton
    Friend WithEvents grpShowDatabases As FENSALIXGroupBox
    Friend WithEvents optShowNonFixedDatabases As FENSALIXRadioButton
    Friend WithEvents optShowFixedDatabases As FENSALIXRadioButton
    Friend WithEvents optShowAllDatabases As FENSALIXRadioButton
    Friend WithEvents pagValidationRules As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents grdValidationRules As FENSALIXWinDataGrid
    Friend WithEvents btnOtherValidationRulesCmds As FENSALIXMultiCommandButton
    Friend WithEvents btnDesignTime As FENSALIXButton
    Friend WithEvents tabValidation As FENSALIXTab
    Friend WithEvents pagMainValidation As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents pagRegExValidation As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents FensalixRegExValidationList1 As FENSALIXRegExValidationList
End Class
