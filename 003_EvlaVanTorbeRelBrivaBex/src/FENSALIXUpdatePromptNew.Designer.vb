<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXUpdatePromptNew
    Inherits CCCbaseDialogFormWithButtons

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
        Me.UpdateDataType = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.UpdateDataTimeOptions = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.UpdateIsPK = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.UpdateIsDbRequired = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.UpdateShouldTruncate = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.UpdateCaption = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.UpdateAddLinks = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.UpdateMaxTextLength = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.btnTickAll = New Janus.Windows.EditControls.UIButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.UpdateIsAutonumber = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.UpdateLookups = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.UpdateIsDescriptionColumn = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.btnTickNone = New Janus.Windows.EditControls.UIButton()
        Me.FensalixTooltip1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip()
        Me.txtColumnUpdates = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.AddNewColumns = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'UpdateDataType
        '
        Me.UpdateDataType.AutoSize = True
        Me.UpdateDataType.Checked = True
        Me.UpdateDataType.CheckState = System.Windows.Forms.CheckState.Checked
        Me.UpdateDataType.Location = New System.Drawing.Point(22, 66)
        Me.UpdateDataType.Name = "UpdateDataType"
        Me.UpdateDataType.Size = New System.Drawing.Size(111, 18)
        Me.UpdateDataType.TabIndex = 2
        Me.UpdateDataType.Text = "Column data types"
        '
        'UpdateDataTimeOptions
        '
        Me.UpdateDataTimeOptions.AutoSize = True
        Me.UpdateDataTimeOptions.Location = New System.Drawing.Point(23, 300)
        Me.UpdateDataTimeOptions.Name = "UpdateDataTimeOptions"
        Me.UpdateDataTimeOptions.Size = New System.Drawing.Size(109, 18)
        Me.UpdateDataTimeOptions.TabIndex = 9
        Me.UpdateDataTimeOptions.Text = "Date Time Options"
        '
        'UpdateIsPK
        '
        Me.UpdateIsPK.AutoSize = True
        Me.UpdateIsPK.Checked = True
        Me.UpdateIsPK.CheckState = System.Windows.Forms.CheckState.Checked
        Me.UpdateIsPK.Location = New System.Drawing.Point(22, 114)
        Me.UpdateIsPK.Name = "UpdateIsPK"
        Me.UpdateIsPK.Size = New System.Drawing.Size(90, 18)
        Me.UpdateIsPK.TabIndex = 4
        Me.UpdateIsPK.Text = "Is Primary Key"
        '
        'UpdateIsDbRequired
        '
        Me.UpdateIsDbRequired.AutoSize = True
        Me.UpdateIsDbRequired.Checked = True
        Me.UpdateIsDbRequired.CheckState = System.Windows.Forms.CheckState.Checked
        Me.UpdateIsDbRequired.Location = New System.Drawing.Point(22, 162)
        Me.UpdateIsDbRequired.Name = "UpdateIsDbRequired"
        Me.UpdateIsDbRequired.Size = New System.Drawing.Size(115, 18)
        Me.UpdateIsDbRequired.TabIndex = 6
        Me.UpdateIsDbRequired.Text = "Is DB Required field"
        '
        'UpdateShouldTruncate
        '
        Me.UpdateShouldTruncate.AutoSize = True
        Me.UpdateShouldTruncate.Checked = True
        Me.UpdateShouldTruncate.CheckState = System.Windows.Forms.CheckState.Checked
        Me.UpdateShouldTruncate.Location = New System.Drawing.Point(22, 186)
        Me.UpdateShouldTruncate.Name = "UpdateShouldTruncate"
        Me.UpdateShouldTruncate.Size = New System.Drawing.Size(120, 18)
        Me.UpdateShouldTruncate.TabIndex = 7
        Me.UpdateShouldTruncate.Text = "Should truncate text"
        '
        'UpdateCaption
        '
        Me.UpdateCaption.AutoSize = True
        Me.UpdateCaption.Location = New System.Drawing.Point(23, 324)
        Me.UpdateCaption.Name = "UpdateCaption"
        Me.UpdateCaption.Size = New System.Drawing.Size(58, 18)
        Me.UpdateCaption.TabIndex = 10
        Me.UpdateCaption.Text = "Caption"
        '
        'UpdateAddLinks
        '
        Me.UpdateAddLinks.AutoSize = True
        Me.UpdateAddLinks.Checked = True
        Me.UpdateAddLinks.CheckState = System.Windows.Forms.CheckState.Checked
        Me.UpdateAddLinks.Location = New System.Drawing.Point(23, 231)
        Me.UpdateAddLinks.Name = "UpdateAddLinks"
        Me.UpdateAddLinks.Size = New System.Drawing.Size(89, 18)
        Me.UpdateAddLinks.TabIndex = 13
        Me.UpdateAddLinks.Text = "Add new Links"
        '
        'UpdateMaxTextLength
        '
        Me.UpdateMaxTextLength.AutoSize = True
        Me.UpdateMaxTextLength.Checked = True
        Me.UpdateMaxTextLength.CheckState = System.Windows.Forms.CheckState.Checked
        Me.UpdateMaxTextLength.Location = New System.Drawing.Point(22, 90)
        Me.UpdateMaxTextLength.Name = "UpdateMaxTextLength"
        Me.UpdateMaxTextLength.Size = New System.Drawing.Size(135, 18)
        Me.UpdateMaxTextLength.TabIndex = 3
        Me.UpdateMaxTextLength.Text = "Column max text length"
        '
        'btnTickAll
        '
        Me.btnTickAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnTickAll.Location = New System.Drawing.Point(5, 374)
        Me.btnTickAll.Name = "btnTickAll"
        Me.btnTickAll.Size = New System.Drawing.Size(42, 32)
        Me.btnTickAll.TabIndex = 15
        Me.btnTickAll.Text = "All"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(121, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Direct from DB columns:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 284)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(142, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Guessed from column name:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 215)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(142, 13)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Direct from DB foreign keys:"
        '
        'UpdateIsAutonumber
        '
        Me.UpdateIsAutonumber.AutoSize = True
        Me.UpdateIsAutonumber.Checked = True
        Me.UpdateIsAutonumber.CheckState = System.Windows.Forms.CheckState.Checked
        Me.UpdateIsAutonumber.Location = New System.Drawing.Point(22, 138)
        Me.UpdateIsAutonumber.Name = "UpdateIsAutonumber"
        Me.UpdateIsAutonumber.Size = New System.Drawing.Size(141, 18)
        Me.UpdateIsAutonumber.TabIndex = 5
        Me.UpdateIsAutonumber.Text = "Is Autonumber (Identity)"
        '
        'UpdateLookups
        '
        Me.UpdateLookups.AutoSize = True
        Me.UpdateLookups.Checked = True
        Me.UpdateLookups.CheckState = System.Windows.Forms.CheckState.Checked
        Me.UpdateLookups.Location = New System.Drawing.Point(23, 255)
        Me.UpdateLookups.Name = "UpdateLookups"
        Me.UpdateLookups.Size = New System.Drawing.Size(112, 18)
        Me.UpdateLookups.TabIndex = 14
        Me.UpdateLookups.Text = "Set column lookups"
        '
        'UpdateIsDescriptionColumn
        '
        Me.UpdateIsDescriptionColumn.AutoSize = True
        Me.UpdateIsDescriptionColumn.Location = New System.Drawing.Point(23, 348)
        Me.UpdateIsDescriptionColumn.Name = "UpdateIsDescriptionColumn"
        Me.UpdateIsDescriptionColumn.Size = New System.Drawing.Size(86, 18)
        Me.UpdateIsDescriptionColumn.TabIndex = 11
        Me.UpdateIsDescriptionColumn.Text = "Is Description"
        '
        'btnTickNone
        '
        Me.btnTickNone.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnTickNone.Location = New System.Drawing.Point(53, 374)
        Me.btnTickNone.Name = "btnTickNone"
        Me.btnTickNone.Size = New System.Drawing.Size(42, 32)
        Me.btnTickNone.TabIndex = 18
        Me.btnTickNone.Text = "None"
        '
        'FensalixTooltip1
        '
        Me.FensalixTooltip1.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTooltip1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FensalixTooltip1.Location = New System.Drawing.Point(145, 186)
        Me.FensalixTooltip1.MaximumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.MinimumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.Name = "FensalixTooltip1"
        Me.FensalixTooltip1.Size = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.TabIndex = 20
        Me.FensalixTooltip1.Tooltip = "Set to True for 'char' as opposed to 'varchar' fields"
        '
        'txtColumnUpdates
        '
        Me.txtColumnUpdates.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtColumnUpdates.Location = New System.Drawing.Point(169, 26)
        Me.txtColumnUpdates.Multiline = True
        Me.txtColumnUpdates.Name = "txtColumnUpdates"
        Me.txtColumnUpdates.ReadOnly = True
        Me.txtColumnUpdates.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtColumnUpdates.Size = New System.Drawing.Size(524, 341)
        Me.txtColumnUpdates.TabIndex = 30
        '
        'AddNewColumns
        '
        Me.AddNewColumns.AutoSize = True
        Me.AddNewColumns.Checked = True
        Me.AddNewColumns.CheckState = System.Windows.Forms.CheckState.Checked
        Me.AddNewColumns.Location = New System.Drawing.Point(22, 42)
        Me.AddNewColumns.Name = "AddNewColumns"
        Me.AddNewColumns.Size = New System.Drawing.Size(107, 18)
        Me.AddNewColumns.TabIndex = 29
        Me.AddNewColumns.Text = "Add New Columns"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(98, 13)
        Me.Label1.TabIndex = 1001
        Me.Label1.Text = "Options for sync..."
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(167, 3)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(170, 13)
        Me.Label5.TabIndex = 1002
        Me.Label5.Text = "Changes found by sync options..."
        '
        'FENSALIXUpdatePromptNew
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(696, 411)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnTickNone)
        Me.Controls.Add(Me.btnTickAll)
        Me.Controls.Add(Me.txtColumnUpdates)
        Me.Controls.Add(Me.AddNewColumns)
        Me.Controls.Add(Me.FensalixTooltip1)
        Me.Controls.Add(Me.UpdateIsDescriptionColumn)
        Me.Controls.Add(Me.UpdateLookups)
        Me.Controls.Add(Me.UpdateIsAutonumber)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.UpdateMaxTextLength)
        Me.Controls.Add(Me.UpdateAddLinks)
        Me.Controls.Add(Me.UpdateCaption)
        Me.Controls.Add(Me.UpdateShouldTruncate)
        Me.Controls.Add(Me.UpdateIsDbRequired)
        Me.Controls.Add(Me.UpdateIsPK)
        Me.Controls.Add(Me.UpdateDataTimeOptions)
        Me.Controls.Add(Me.UpdateDataType)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.MaximiseWhenOpening = False
        Me.MinimumSize = New System.Drawing.Size(489, 450)
        Me.Name = "FENSALIXUpdatePromptNew"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Sync meta data with database"
        Me.Controls.SetChildIndex(Me.UpdateDataType, 0)
        Me.Controls.SetChildIndex(Me.UpdateDataTimeOptions, 0)
        Me.Controls.SetChildIndex(Me.UpdateIsPK, 0)
        Me.Controls.SetChildIndex(Me.UpdateIsDbRequired, 0)
        Me.Controls.SetChildIndex(Me.UpdateShouldTruncate, 0)
        Me.Controls.SetChildIndex(Me.UpdateCaption, 0)
        Me.Controls.SetChildIndex(Me.UpdateAddLinks, 0)
        Me.Controls.SetChildIndex(Me.UpdateMaxTextLength, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.UpdateIsAutonumber, 0)
        Me.Controls.SetChildIndex(Me.UpdateLookups, 0)
        Me.Controls.SetChildIndex(Me.UpdateIsDescriptionColumn, 0)
        Me.Controls.SetChildIndex(Me.FensalixTooltip1, 0)
        Me.Controls.SetChildIndex(Me.AddNewColumns, 0)
        Me.Controls.SetChildIndex(Me.txtColumnUpdates, 0)
        Me.Controls.SetChildIndex(Me.btnTickAll, 0)
        Me.Controls.SetChildIndex(Me.btnTickNone, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents UpdateDataType As FENSALIXCheckBox
    Friend WithEvents UpdateDataTimeOptions As FENSALIXCheckBox
    Friend WithEvents UpdateIsPK As FENSALIXCheckBox
    Friend WithEvents UpdateIsDbRequired As FENSALIXCheckBox
    Friend WithEvents UpdateShouldTruncate As FENSALIXCheckBox
    Friend WithEvents UpdateCaption As FENSALIXCheckBox
    Friend WithEvents UpdateAddLinks As FENSALIXCheckBox
    Friend WithEvents UpdateMaxTextLength As FENSALIXCheckBox
    Friend WithEvents btnTickAll As Janus.Windows.EditControls.UIButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents UpdateIsAutonumber As FENSALIXCheckBox
    Friend WithEvents UpdateLookups As FENSALIXCheckBox
    Friend WithEvents UpdateIsDescriptionColumn As FENSALIXCheckBox
    Friend WithEvents btnTickNone As Janus.Windows.EditControls.UIButton
    Friend WithEvents FensalixTooltip1 As FENSALIXTooltip
    Friend WithEvents txtColumnUpdates As FENSALIXEditBox
    Friend WithEvents AddNewColumns As FENSALIXCheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
