Imports System.ComponentModel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CCCUpdateHelpFiles
    Inherits CCCbaseForm

    'Form overrides dispose to clean up the component list.
    <DebuggerNonUserCode()> _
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
    Private components As IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ControlExtensionProperites1 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites2 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CCCUpdateHelpFiles))
        Dim ControlExtensionProperites6 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites4 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites3 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites5 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites7 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Me.txtFilePath = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.btnGo = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.htmlEditBox = New EvlaVan.TorbeRel.BrivaBex.HTMLEditBox()
        Me.btnSearch = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.btnGenerateDataSourceHelp = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.chkAdd = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.chkUpdate = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.chkUpdateStructure = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.CccGroupBox1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.optDataSourceSelectedTopics = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optDataSourceUpdatedDate = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optDataSourceAll = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.btnGenerateCCCDLLHelp = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.btnGenerateSystemSettingsHelp = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        CType(Me.CccGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CccGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtFilePath
        '
        Me.txtFilePath.Enabled = False
        Me.txtFilePath.Location = New System.Drawing.Point(6, 34)
        Me.txtFilePath.Name = "txtFilePath"
        Me.txtFilePath.Size = New System.Drawing.Size(613, 21)
        Me.txtFilePath.TabIndex = 0
        Me.txtFilePath.Tag = ControlExtensionProperites1
        '
        'btnGo
        '
        Me.btnGo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGo.Enabled = False
        Me.btnGo.Location = New System.Drawing.Point(550, 63)
        Me.btnGo.Name = "btnGo"
        Me.btnGo.Size = New System.Drawing.Size(96, 32)
        Me.btnGo.TabIndex = 1
        Me.btnGo.Tag = ControlExtensionProperites2
        Me.btnGo.Text = "Import Help"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Enabled = False
        Me.Label1.ForeColor = System.Drawing.Color.Gray
        Me.Label1.Location = New System.Drawing.Point(6, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(411, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Enter RoboHelp .xpj File, Individual Folder or individual .htm file: (No longer n" & _
    "eeded)"
        '
        'htmlEditBox
        '
        Me.htmlEditBox.BackColor = System.Drawing.Color.Transparent
        Me.htmlEditBox.Enabled = False
        Me.htmlEditBox.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.htmlEditBox.HtmlText = resources.GetString("htmlEditBox.HtmlText")
        Me.htmlEditBox.Location = New System.Drawing.Point(467, 63)
        Me.htmlEditBox.Name = "htmlEditBox"
        Me.htmlEditBox.Size = New System.Drawing.Size(47, 67)
        Me.htmlEditBox.TabIndex = 4
        Me.htmlEditBox.Tag = ControlExtensionProperites6
        Me.htmlEditBox.Visible = False
        '
        'btnSearch
        '
        Me.btnSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearch.Enabled = False
        Me.btnSearch.Location = New System.Drawing.Point(620, 31)
        Me.btnSearch.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnSearch.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(26, 26)
        Me.btnSearch.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.SmallSquare
        Me.btnSearch.TabIndex = 5
        Me.btnSearch.Tag = ControlExtensionProperites4
        Me.btnSearch.Text = "..."
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Title = "Open .xpj help project file"
        '
        'btnGenerateDataSourceHelp
        '
        Me.btnGenerateDataSourceHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGenerateDataSourceHelp.Location = New System.Drawing.Point(550, 152)
        Me.btnGenerateDataSourceHelp.Name = "btnGenerateDataSourceHelp"
        Me.btnGenerateDataSourceHelp.Size = New System.Drawing.Size(96, 32)
        Me.btnGenerateDataSourceHelp.TabIndex = 6
        Me.btnGenerateDataSourceHelp.Tag = ControlExtensionProperites3
        Me.btnGenerateDataSourceHelp.Text = "Generate Data Source Help"
        '
        'chkAdd
        '
        Me.chkAdd.Checked = True
        Me.chkAdd.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAdd.Enabled = False
        Me.chkAdd.Location = New System.Drawing.Point(6, 72)
        Me.chkAdd.Name = "chkAdd"
        Me.chkAdd.Size = New System.Drawing.Size(91, 23)
        Me.chkAdd.TabIndex = 7
        Me.chkAdd.Text = "Add Files"
        '
        'chkUpdate
        '
        Me.chkUpdate.Checked = True
        Me.chkUpdate.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUpdate.Enabled = False
        Me.chkUpdate.Location = New System.Drawing.Point(103, 72)
        Me.chkUpdate.Name = "chkUpdate"
        Me.chkUpdate.Size = New System.Drawing.Size(104, 23)
        Me.chkUpdate.TabIndex = 8
        Me.chkUpdate.Text = "Update Files"
        '
        'chkUpdateStructure
        '
        Me.chkUpdateStructure.Checked = True
        Me.chkUpdateStructure.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUpdateStructure.Enabled = False
        Me.chkUpdateStructure.Location = New System.Drawing.Point(213, 72)
        Me.chkUpdateStructure.Name = "chkUpdateStructure"
        Me.chkUpdateStructure.Size = New System.Drawing.Size(104, 23)
        Me.chkUpdateStructure.TabIndex = 9
        Me.chkUpdateStructure.Text = "Update Structure"
        '
        'CccGroupBox1
        '
        Me.CccGroupBox1.BindableValue = Nothing
        Me.CccGroupBox1.Controls.Add(Me.optDataSourceSelectedTopics)
        Me.CccGroupBox1.Controls.Add(Me.optDataSourceUpdatedDate)
        Me.CccGroupBox1.Controls.Add(Me.optDataSourceAll)
        Me.CccGroupBox1.Location = New System.Drawing.Point(9, 143)
        Me.CccGroupBox1.Name = "CccGroupBox1"
        Me.CccGroupBox1.Size = New System.Drawing.Size(412, 45)
        Me.CccGroupBox1.TabIndex = 10
        Me.CccGroupBox1.Text = "Data Source Updates"
        '
        'optDataSourceSelectedTopics
        '
        Me.optDataSourceSelectedTopics.Location = New System.Drawing.Point(204, 16)
        Me.optDataSourceSelectedTopics.Name = "optDataSourceSelectedTopics"
        Me.optDataSourceSelectedTopics.Size = New System.Drawing.Size(141, 23)
        Me.optDataSourceSelectedTopics.TabIndex = 2
        Me.optDataSourceSelectedTopics.Text = "Selected DS Help Topics"
        '
        'optDataSourceUpdatedDate
        '
        Me.optDataSourceUpdatedDate.Checked = True
        Me.optDataSourceUpdatedDate.Location = New System.Drawing.Point(6, 16)
        Me.optDataSourceUpdatedDate.Name = "optDataSourceUpdatedDate"
        Me.optDataSourceUpdatedDate.Size = New System.Drawing.Size(206, 23)
        Me.optDataSourceUpdatedDate.TabIndex = 1
        Me.optDataSourceUpdatedDate.TabStop = True
        Me.optDataSourceUpdatedDate.Text = "Use Data Source Last Updated Date"
        '
        'optDataSourceAll
        '
        Me.optDataSourceAll.Location = New System.Drawing.Point(351, 16)
        Me.optDataSourceAll.Name = "optDataSourceAll"
        Me.optDataSourceAll.Size = New System.Drawing.Size(37, 23)
        Me.optDataSourceAll.TabIndex = 0
        Me.optDataSourceAll.Text = "All"
        '
        'btnGenerateCCCDLLHelp
        '
        Me.btnGenerateCCCDLLHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGenerateCCCDLLHelp.Location = New System.Drawing.Point(550, 213)
        Me.btnGenerateCCCDLLHelp.Name = "btnGenerateCCCDLLHelp"
        Me.btnGenerateCCCDLLHelp.Size = New System.Drawing.Size(96, 32)
        Me.btnGenerateCCCDLLHelp.TabIndex = 11
        Me.btnGenerateCCCDLLHelp.Tag = ControlExtensionProperites5
        Me.btnGenerateCCCDLLHelp.Text = "Generate CCC DLL Help"
        '
        'btnGenerateSystemSettingsHelp
        '
        Me.btnGenerateSystemSettingsHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGenerateSystemSettingsHelp.Location = New System.Drawing.Point(550, 268)
        Me.btnGenerateSystemSettingsHelp.Name = "btnGenerateSystemSettingsHelp"
        Me.btnGenerateSystemSettingsHelp.Size = New System.Drawing.Size(96, 32)
        Me.btnGenerateSystemSettingsHelp.TabIndex = 12
        Me.btnGenerateSystemSettingsHelp.Tag = ControlExtensionProperites7
        Me.btnGenerateSystemSettingsHelp.Text = "Generate System Settings Help"
        '
        'CCCUpdateHelpFiles
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(650, 319)
        Me.ContextType = EvlaVan.TorbeRel.BrivaBex.ContextType.IgnoreMeImNotHere
        Me.Controls.Add(Me.btnGenerateSystemSettingsHelp)
        Me.Controls.Add(Me.btnGenerateCCCDLLHelp)
        Me.Controls.Add(Me.CccGroupBox1)
        Me.Controls.Add(Me.chkUpdateStructure)
        Me.Controls.Add(Me.chkUpdate)
        Me.Controls.Add(Me.chkAdd)
        Me.Controls.Add(Me.btnGenerateDataSourceHelp)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.htmlEditBox)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnGo)
        Me.Controls.Add(Me.txtFilePath)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "CCCUpdateHelpFiles"
        Me.Text = "Auto Generate Help Files... (Devel only)"
        CType(Me.CccGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CccGroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtFilePath As CCCEditBox
    Friend WithEvents btnGo As CCCButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents htmlEditBox As HTMLEditBox
    Friend WithEvents btnSearch As CCCButton
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnGenerateDataSourceHelp As CCCButton
    Friend WithEvents chkAdd As CCCCheckBox
    Friend WithEvents chkUpdate As CCCCheckBox
    Friend WithEvents chkUpdateStructure As CCCCheckBox
    Friend WithEvents CccGroupBox1 As CCCGroupBox
    Friend WithEvents optDataSourceUpdatedDate As CCCRadioButton
    Friend WithEvents optDataSourceAll As CCCRadioButton
    Friend WithEvents btnGenerateCCCDLLHelp As CCCButton
    Friend WithEvents optDataSourceSelectedTopics As CCCRadioButton
    Friend WithEvents btnGenerateSystemSettingsHelp As CCCButton
End Class
