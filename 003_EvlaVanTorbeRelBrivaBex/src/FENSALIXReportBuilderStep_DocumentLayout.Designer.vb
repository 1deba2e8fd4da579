<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FENSALIXReportBuilderStep_DocumentLayout
    Inherits FENSALIXBaseWizardStep

    Private Sub InitializeComponent()
        Me.lblDocumentType = New System.Windows.Forms.Label()
        Me.cboDocumentType = New System.Windows.Forms.ComboBox()
        Me.chkEditExternally = New System.Windows.Forms.CheckBox()
        Me.lblDataField = New System.Windows.Forms.Label()
        Me.cboDataField = New System.Windows.Forms.ComboBox()
        Me.btnAddDataField = New System.Windows.Forms.Button()
        Me.lblCommand = New System.Windows.Forms.Label()
        Me.cboCommand = New System.Windows.Forms.ComboBox()
        Me.btnAddCommand = New System.Windows.Forms.Button()
        Me.btnAddSection = New System.Windows.Forms.Button()
        Me.txtDocument = New System.Windows.Forms.RichTextBox()
        Me.SuspendLayout()
        '
        Me.lblDocumentType.Location = New System.Drawing.Point(8, 11)
        Me.lblDocumentType.Size = New System.Drawing.Size(100, 18)
        Me.lblDocumentType.Text = "Document type:"
        Me.cboDocumentType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDocumentType.Location = New System.Drawing.Point(110, 8)
        Me.cboDocumentType.Name = "cboDocumentType"
        Me.cboDocumentType.Size = New System.Drawing.Size(160, 21)
        Me.cboDocumentType.TabIndex = 0
        Me.chkEditExternally.Location = New System.Drawing.Point(290, 8)
        Me.chkEditExternally.Name = "chkEditExternally"
        Me.chkEditExternally.Size = New System.Drawing.Size(300, 21)
        Me.chkEditExternally.TabIndex = 1
        Me.chkEditExternally.Text = "Edit the document outside this wizard"
        '
        Me.lblDataField.Location = New System.Drawing.Point(8, 41)
        Me.lblDataField.Size = New System.Drawing.Size(100, 18)
        Me.lblDataField.Text = "Data field:"
        Me.cboDataField.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDataField.Location = New System.Drawing.Point(110, 38)
        Me.cboDataField.Name = "cboDataField"
        Me.cboDataField.Size = New System.Drawing.Size(220, 21)
        Me.cboDataField.TabIndex = 2
        Me.btnAddDataField.Location = New System.Drawing.Point(336, 37)
        Me.btnAddDataField.Name = "btnAddDataField"
        Me.btnAddDataField.Size = New System.Drawing.Size(90, 23)
        Me.btnAddDataField.TabIndex = 3
        Me.btnAddDataField.Text = "Add Field"
        Me.lblCommand.Location = New System.Drawing.Point(8, 71)
        Me.lblCommand.Size = New System.Drawing.Size(100, 18)
        Me.lblCommand.Text = "Command:"
        Me.cboCommand.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCommand.Location = New System.Drawing.Point(110, 68)
        Me.cboCommand.Name = "cboCommand"
        Me.cboCommand.Size = New System.Drawing.Size(220, 21)
        Me.cboCommand.TabIndex = 4
        Me.btnAddCommand.Location = New System.Drawing.Point(336, 67)
        Me.btnAddCommand.Name = "btnAddCommand"
        Me.btnAddCommand.Size = New System.Drawing.Size(90, 23)
        Me.btnAddCommand.TabIndex = 5
        Me.btnAddCommand.Text = "Add Command"
        Me.btnAddSection.Location = New System.Drawing.Point(436, 67)
        Me.btnAddSection.Name = "btnAddSection"
        Me.btnAddSection.Size = New System.Drawing.Size(150, 23)
        Me.btnAddSection.TabIndex = 6
        Me.btnAddSection.Text = "Add Repeat Section..."
        '
        Me.txtDocument.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDocument.Location = New System.Drawing.Point(8, 98)
        Me.txtDocument.Name = "txtDocument"
        Me.txtDocument.Size = New System.Drawing.Size(736, 330)
        Me.txtDocument.TabIndex = 7
        '
        Me.Controls.Add(Me.lblDocumentType)
        Me.Controls.Add(Me.cboDocumentType)
        Me.Controls.Add(Me.chkEditExternally)
        Me.Controls.Add(Me.lblDataField)
        Me.Controls.Add(Me.cboDataField)
        Me.Controls.Add(Me.btnAddDataField)
        Me.Controls.Add(Me.lblCommand)
        Me.Controls.Add(Me.cboCommand)
        Me.Controls.Add(Me.btnAddCommand)
        Me.Controls.Add(Me.btnAddSection)
        Me.Controls.Add(Me.txtDocument)
        Me.Name = "FENSALIXReportBuilderStep_DocumentLayout"
        Me.Size = New System.Drawing.Size(752, 435)
        Me.StepDescription = "Specify the template and data fields for the document that will be produced"
        Me.StepName = "Document Layout"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents lblDocumentType As System.Windows.Forms.Label
    Friend WithEvents cboDocumentType As System.Windows.Forms.ComboBox
    Friend WithEvents chkEditExternally As System.Windows.Forms.CheckBox
    Friend WithEvents lblDataField As System.Windows.Forms.Label
    Friend WithEvents cboDataField As System.Windows.Forms.ComboBox
    Friend WithEvents btnAddDataField As System.Windows.Forms.Button
    Friend WithEvents lblCommand As System.Windows.Forms.Label
    Friend WithEvents cboCommand As System.Windows.Forms.ComboBox
    Friend WithEvents btnAddCommand As System.Windows.Forms.Button
    Friend WithEvents btnAddSection As System.Windows.Forms.Button
    Friend WithEvents txtDocument As System.Windows.Forms.RichTextBox
End Class
