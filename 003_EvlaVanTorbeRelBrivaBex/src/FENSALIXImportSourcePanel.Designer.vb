<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXImportSourcePanel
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
        Me.grpSource = New Janus.Windows.EditControls.UIGroupBox()
        Me.lblImportSourcePanel = New System.Windows.Forms.Label()
        Me.grpOLEDBSource = New Janus.Windows.EditControls.UIGroupBox()
        Me.OLEDBTableSource1 = New EvlaVan.TorbeRel.BrivaBex.CCCOLEDBTableSource()
        Me.btnEditQuery = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.btnBrowseOLEDBData = New Janus.Windows.EditControls.UIButton()
        Me.txtOLEDBSourceQuery = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.optQuery = New Janus.Windows.EditControls.UIRadioButton()
        Me.optTable = New Janus.Windows.EditControls.UIRadioButton()
        Me.btnBrowse = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.txtFileName = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.lblSourceEditMode = New System.Windows.Forms.Label()
        Me.CCCOLEDBConnectionStringEditor1 = New EvlaVan.TorbeRel.BrivaBex.CCCOLEDBConnectionStringEditor()
        CType(Me.grpSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSource.SuspendLayout()
        CType(Me.grpOLEDBSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOLEDBSource.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpSource
        '
        Me.grpSource.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpSource.Controls.Add(Me.lblImportSourcePanel)
        Me.grpSource.Controls.Add(Me.grpOLEDBSource)
        Me.grpSource.Controls.Add(Me.btnBrowse)
        Me.grpSource.Controls.Add(Me.txtFileName)
        Me.grpSource.Controls.Add(Me.lblSourceEditMode)
        Me.grpSource.Controls.Add(Me.CCCOLEDBConnectionStringEditor1)
        Me.grpSource.Location = New System.Drawing.Point(0, 0)
        Me.grpSource.Name = "grpSource"
        Me.grpSource.Size = New System.Drawing.Size(630, 312)
        Me.grpSource.TabIndex = 2
        Me.grpSource.Text = "Source"
        '
        'lblImportSourcePanel
        '
        Me.lblImportSourcePanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblImportSourcePanel.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImportSourcePanel.Location = New System.Drawing.Point(6, 91)
        Me.lblImportSourcePanel.Name = "lblImportSourcePanel"
        Me.lblImportSourcePanel.Size = New System.Drawing.Size(618, 110)
        Me.lblImportSourcePanel.TabIndex = 5
        Me.lblImportSourcePanel.Text = "Import Source Panel"
        Me.lblImportSourcePanel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblImportSourcePanel.Visible = False
        '
        'grpOLEDBSource
        '
        Me.grpOLEDBSource.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpOLEDBSource.Controls.Add(Me.OLEDBTableSource1)
        Me.grpOLEDBSource.Controls.Add(Me.btnEditQuery)
        Me.grpOLEDBSource.Controls.Add(Me.btnBrowseOLEDBData)
        Me.grpOLEDBSource.Controls.Add(Me.txtOLEDBSourceQuery)
        Me.grpOLEDBSource.Controls.Add(Me.optQuery)
        Me.grpOLEDBSource.Controls.Add(Me.optTable)
        Me.grpOLEDBSource.Location = New System.Drawing.Point(10, 235)
        Me.grpOLEDBSource.Name = "grpOLEDBSource"
        Me.grpOLEDBSource.Size = New System.Drawing.Size(613, 51)
        Me.grpOLEDBSource.TabIndex = 4
        '
        'OLEDBTableSource1
        '
        Me.OLEDBTableSource1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OLEDBTableSource1.IsReadOnly = False
        Me.OLEDBTableSource1.Location = New System.Drawing.Point(143, 19)
        Me.OLEDBTableSource1.Name = "OLEDBTableSource1"
        Me.OLEDBTableSource1.Size = New System.Drawing.Size(336, 21)
        Me.OLEDBTableSource1.TabIndex = 5
        Me.OLEDBTableSource1.TableName = ""
        '
        'btnEditQuery
        '
        Me.btnEditQuery.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEditQuery.Location = New System.Drawing.Point(487, 16)
        Me.btnEditQuery.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnEditQuery.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnEditQuery.Name = "btnEditQuery"
        Me.btnEditQuery.Size = New System.Drawing.Size(26, 26)
        Me.btnEditQuery.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.SmallSquare
        Me.btnEditQuery.TabIndex = 3
        Me.btnEditQuery.Text = "..."
        Me.btnEditQuery.ToolTipText = "Edit/View Query"
        '
        'btnBrowseOLEDBData
        '
        Me.btnBrowseOLEDBData.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowseOLEDBData.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowseOLEDBData.Location = New System.Drawing.Point(519, 13)
        Me.btnBrowseOLEDBData.Name = "btnBrowseOLEDBData"
        Me.btnBrowseOLEDBData.Size = New System.Drawing.Size(88, 32)
        Me.btnBrowseOLEDBData.TabIndex = 4
        Me.btnBrowseOLEDBData.Text = "B&rowse Data..."
        Me.btnBrowseOLEDBData.ToolTipText = "Browse Selected Data Source"
        '
        'txtOLEDBSourceQuery
        '
        Me.txtOLEDBSourceQuery.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOLEDBSourceQuery.Location = New System.Drawing.Point(143, 19)
        Me.txtOLEDBSourceQuery.Name = "txtOLEDBSourceQuery"
        Me.txtOLEDBSourceQuery.Size = New System.Drawing.Size(336, 20)
        Me.txtOLEDBSourceQuery.TabIndex = 2
        '
        'optQuery
        '
        Me.optQuery.Location = New System.Drawing.Point(86, 16)
        Me.optQuery.Name = "optQuery"
        Me.optQuery.Size = New System.Drawing.Size(55, 23)
        Me.optQuery.TabIndex = 1
        Me.optQuery.Text = "Query"
        '
        'optTable
        '
        Me.optTable.Location = New System.Drawing.Point(6, 16)
        Me.optTable.Name = "optTable"
        Me.optTable.Size = New System.Drawing.Size(73, 23)
        Me.optTable.TabIndex = 0
        Me.optTable.Text = "Table"
        '
        'btnBrowse
        '
        Me.btnBrowse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowse.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnBrowse.Location = New System.Drawing.Point(597, 16)
        Me.btnBrowse.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnBrowse.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(26, 26)
        Me.btnBrowse.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.DetailsButon
        Me.btnBrowse.TabIndex = 3
        Me.btnBrowse.Text = "..."
        '
        'txtFileName
        '
        Me.txtFileName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFileName.Location = New System.Drawing.Point(10, 20)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.Size = New System.Drawing.Size(583, 20)
        Me.txtFileName.TabIndex = 2
        '
        'lblSourceEditMode
        '
        Me.lblSourceEditMode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSourceEditMode.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSourceEditMode.ForeColor = System.Drawing.Color.Red
        Me.lblSourceEditMode.Location = New System.Drawing.Point(6, 291)
        Me.lblSourceEditMode.Name = "lblSourceEditMode"
        Me.lblSourceEditMode.Size = New System.Drawing.Size(617, 18)
        Me.lblSourceEditMode.TabIndex = 1
        Me.lblSourceEditMode.Text = "You must enter the connection details, above, before you may proceed"
        Me.lblSourceEditMode.Visible = False
        '
        'CCCOLEDBConnectionStringEditor1
        '
        Me.CCCOLEDBConnectionStringEditor1.AllowEditFileNameFormat = False
        Me.CCCOLEDBConnectionStringEditor1.AllowFileIncludesRowHeaderOption = False
        Me.CCCOLEDBConnectionStringEditor1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CCCOLEDBConnectionStringEditor1.ConnectionTypeReadonlyOverride = False
        Me.CCCOLEDBConnectionStringEditor1.IsReadOnly = False
        Me.CCCOLEDBConnectionStringEditor1.Location = New System.Drawing.Point(6, 20)
        Me.CCCOLEDBConnectionStringEditor1.Name = "CCCOLEDBConnectionStringEditor1"
        Me.CCCOLEDBConnectionStringEditor1.ShowRequiredFieldsAsOptional = False
        Me.CCCOLEDBConnectionStringEditor1.Size = New System.Drawing.Size(618, 213)
        Me.CCCOLEDBConnectionStringEditor1.TabIndex = 2
        '
        'FENSALIXImportSourcePanel
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.grpSource)
        Me.Name = "FENSALIXImportSourcePanel"
        Me.Size = New System.Drawing.Size(630, 312)
        CType(Me.grpSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSource.ResumeLayout(False)
        Me.grpSource.PerformLayout()
        CType(Me.grpOLEDBSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOLEDBSource.ResumeLayout(False)
        Me.grpOLEDBSource.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grpSource As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents grpOLEDBSource As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents btnEditQuery As FENSALIXButton
    Friend WithEvents btnBrowseOLEDBData As Janus.Windows.EditControls.UIButton
    Friend WithEvents txtOLEDBSourceQuery As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents optQuery As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optTable As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents btnBrowse As FENSALIXButton
    Friend WithEvents txtFileName As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents lblSourceEditMode As System.Windows.Forms.Label
    Friend WithEvents CCCOLEDBConnectionStringEditor1 As CCCOLEDBConnectionStringEditor
    Friend WithEvents lblImportSourcePanel As System.Windows.Forms.Label
    Friend WithEvents OLEDBTableSource1 As CCCOLEDBTableSource
End Class
