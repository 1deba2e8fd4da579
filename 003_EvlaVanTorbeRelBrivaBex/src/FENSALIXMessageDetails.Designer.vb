<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FENSALIXMessageDetails
    Inherits EvlaVan.TorbeRel.BrivaBex.CCCbaseDetailsForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXMessageDetails))
        Me.fldTo = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.EmailDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.cfcSubject = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.FensalixField3 = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.FensalixField6 = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.lblBody = New System.Windows.Forms.Label()
        Me.EditBox1 = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.FensalixField7 = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.tblPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.FensalixFileAttachmentPicker1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXFileAttachmentPicker()
        Me.pnlBody = New System.Windows.Forms.Panel()
        Me.FensalixRichTextEditorControl1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRichTextEditorControl()
        Me.HtmlEditBox1 = New EvlaVan.TorbeRel.BrivaBex.HTMLEditBox()
        Me.FensalixField4 = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.imgError = New System.Windows.Forms.PictureBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.fldCc = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.fldBcc = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.FensalixField1 = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        CType(Me.EmailDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tblPanel.SuspendLayout()
        Me.pnlBody.SuspendLayout()
        CType(Me.imgError, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 542)
        Me.DetailsToolbar.Size = New System.Drawing.Size(773, 38)
        Me.DetailsToolbar.TabIndex = 10
        '
        'fldTo
        '
        Me.fldTo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldTo.AutoWidth = False
        Me.fldTo.CaptionOverride = "To"
        Me.fldTo.ControlTypeOverride = EvlaVan.TorbeRel.VallaDor.FENSALIXFieldType.ValidatedTextBox
        Me.fldTo.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.EmailDataTableBindingSource, "RecipientAddress", True))
        Me.fldTo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldTo.LabelWidth = 82
        Me.fldTo.Location = New System.Drawing.Point(4, 37)
        Me.fldTo.Name = "fldTo"
        Me.fldTo.Size = New System.Drawing.Size(527, 21)
        Me.fldTo.TabIndex = 1
        '
        'EmailDataTableBindingSource
        '
        Me.EmailDataTableBindingSource.DataSource = GetType(Global.EvlaVan.TorbeRel.VallaDor.CCC_EmailDataTable)
        '
        'cfcSubject
        '
        Me.cfcSubject.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cfcSubject.AutoWidth = False
        Me.cfcSubject.CaptionOverride = Nothing
        Me.cfcSubject.ControlTypeOverride = EvlaVan.TorbeRel.VallaDor.FENSALIXFieldType.ValidatedTextBox
        Me.cfcSubject.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.EmailDataTableBindingSource, "Subject", True))
        Me.cfcSubject.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cfcSubject.LabelWidth = 82
        Me.cfcSubject.Location = New System.Drawing.Point(4, 93)
        Me.cfcSubject.Name = "cfcSubject"
        Me.cfcSubject.Size = New System.Drawing.Size(762, 21)
        Me.cfcSubject.TabIndex = 5
        '
        'FensalixField3
        '
        Me.FensalixField3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FensalixField3.AutoWidth = False
        Me.FensalixField3.ControlTypeOverride = EvlaVan.TorbeRel.VallaDor.FENSALIXFieldType.DateAndTime
        Me.FensalixField3.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.EmailDataTableBindingSource, "SentDate", True))
        Me.FensalixField3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FensalixField3.LabelWidth = 70
        Me.FensalixField3.Location = New System.Drawing.Point(549, 37)
        Me.FensalixField3.Name = "FensalixField3"
        Me.FensalixField3.Size = New System.Drawing.Size(217, 21)
        Me.FensalixField3.TabIndex = 2
        '
        'FensalixField6
        '
        Me.FensalixField6.AutoWidth = False
        Me.FensalixField6.CaptionOverride = Nothing
        Me.FensalixField6.ControlTypeOverride = EvlaVan.TorbeRel.VallaDor.FENSALIXFieldType.ValidatedTextBox
        Me.FensalixField6.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.EmailDataTableBindingSource, "EmailStatus", True))
        Me.FensalixField6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FensalixField6.LabelWidth = 82
        Me.FensalixField6.Location = New System.Drawing.Point(4, 120)
        Me.FensalixField6.Name = "FensalixField6"
        Me.FensalixField6.Size = New System.Drawing.Size(220, 21)
        Me.FensalixField6.TabIndex = 6
        '
        'lblBody
        '
        Me.lblBody.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblBody.AutoSize = True
        Me.lblBody.Location = New System.Drawing.Point(3, 35)
        Me.lblBody.Margin = New System.Windows.Forms.Padding(3)
        Me.lblBody.Name = "lblBody"
        Me.lblBody.Size = New System.Drawing.Size(35, 13)
        Me.lblBody.TabIndex = 1
        Me.lblBody.Text = "Body:"
        '
        'EditBox1
        '
        Me.EditBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EditBox1.Location = New System.Drawing.Point(3, 3)
        Me.EditBox1.Multiline = True
        Me.EditBox1.Name = "EditBox1"
        Me.EditBox1.Size = New System.Drawing.Size(757, 332)
        Me.EditBox1.TabIndex = 7
        '
        'FensalixField7
        '
        Me.FensalixField7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FensalixField7.AutoWidth = False
        Me.FensalixField7.CaptionOverride = Nothing
        Me.FensalixField7.ControlTypeOverride = EvlaVan.TorbeRel.VallaDor.FENSALIXFieldType.ValidatedTextBox
        Me.FensalixField7.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.EmailDataTableBindingSource, "DueDate", True))
        Me.FensalixField7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FensalixField7.LabelWidth = 70
        Me.FensalixField7.Location = New System.Drawing.Point(549, 10)
        Me.FensalixField7.Name = "FensalixField7"
        Me.FensalixField7.Size = New System.Drawing.Size(217, 21)
        Me.FensalixField7.TabIndex = 8
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebBrowser1.Location = New System.Drawing.Point(3, 3)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(757, 332)
        Me.WebBrowser1.TabIndex = 0
        '
        'tblPanel
        '
        Me.tblPanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tblPanel.ColumnCount = 1
        Me.tblPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblPanel.Controls.Add(Me.lblBody, 0, 1)
        Me.tblPanel.Controls.Add(Me.FensalixFileAttachmentPicker1, 0, 0)
        Me.tblPanel.Controls.Add(Me.pnlBody, 0, 2)
        Me.tblPanel.Location = New System.Drawing.Point(6, 147)
        Me.tblPanel.Name = "tblPanel"
        Me.tblPanel.RowCount = 3
        Me.tblPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblPanel.Size = New System.Drawing.Size(763, 389)
        Me.tblPanel.TabIndex = 9
        '
        'FensalixFileAttachmentPicker1
        '
        Me.FensalixFileAttachmentPicker1.AllowEditAttachments = True
        Me.FensalixFileAttachmentPicker1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FensalixFileAttachmentPicker1.AutoSize = True
        Me.FensalixFileAttachmentPicker1.BackColor = System.Drawing.Color.Transparent
        Me.FensalixFileAttachmentPicker1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FensalixFileAttachmentPicker1.Location = New System.Drawing.Point(0, 0)
        Me.FensalixFileAttachmentPicker1.Margin = New System.Windows.Forms.Padding(0)
        Me.FensalixFileAttachmentPicker1.Name = "FensalixFileAttachmentPicker1"
        Me.FensalixFileAttachmentPicker1.Size = New System.Drawing.Size(763, 31)
        Me.FensalixFileAttachmentPicker1.TabIndex = 0
        '
        'pnlBody
        '
        Me.pnlBody.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlBody.Controls.Add(Me.FensalixRichTextEditorControl1)
        Me.pnlBody.Controls.Add(Me.HtmlEditBox1)
        Me.pnlBody.Controls.Add(Me.WebBrowser1)
        Me.pnlBody.Controls.Add(Me.EditBox1)
        Me.pnlBody.Location = New System.Drawing.Point(0, 51)
        Me.pnlBody.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlBody.Name = "pnlBody"
        Me.pnlBody.Size = New System.Drawing.Size(763, 338)
        Me.pnlBody.TabIndex = 2
        '
        'FensalixRichTextEditorControl1
        '
        Me.FensalixRichTextEditorControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FensalixRichTextEditorControl1.BackColor = System.Drawing.Color.Transparent
        Me.FensalixRichTextEditorControl1.FilePath = Nothing
        Me.FensalixRichTextEditorControl1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FensalixRichTextEditorControl1.IsReadOnly = False
        Me.FensalixRichTextEditorControl1.Location = New System.Drawing.Point(3, 3)
        Me.FensalixRichTextEditorControl1.Name = "FensalixRichTextEditorControl1"
        Me.FensalixRichTextEditorControl1.Rtf = "{\rtf1\ansi\ansicpg1252\deff0\deflang2057{\fonttbl{\f0\fnil\fcharset0 Tahoma;}}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "\viewkind4\uc1\pard\f0\fs17\par" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.FensalixRichTextEditorControl1.SelectedText = ""
        Me.FensalixRichTextEditorControl1.Size = New System.Drawing.Size(757, 332)
        Me.FensalixRichTextEditorControl1.TabIndex = 1
        '
        'HtmlEditBox1
        '
        Me.HtmlEditBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HtmlEditBox1.BackColor = System.Drawing.Color.Transparent
        Me.HtmlEditBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HtmlEditBox1.HtmlText = resources.GetString("HtmlEditBox1.HtmlText")
        Me.HtmlEditBox1.Location = New System.Drawing.Point(3, 3)
        Me.HtmlEditBox1.Name = "HtmlEditBox1"
        Me.HtmlEditBox1.Size = New System.Drawing.Size(757, 332)
        Me.HtmlEditBox1.TabIndex = 8
        '
        'FensalixField4
        '
        Me.FensalixField4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FensalixField4.AutoWidth = False
        Me.FensalixField4.ControlTypeOverride = EvlaVan.TorbeRel.VallaDor.FENSALIXFieldType.ValidatedTextBox
        Me.FensalixField4.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.EmailDataTableBindingSource, "FromAddress", True))
        Me.FensalixField4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FensalixField4.LabelWidth = 82
        Me.FensalixField4.Location = New System.Drawing.Point(4, 10)
        Me.FensalixField4.Name = "FensalixField4"
        Me.FensalixField4.Size = New System.Drawing.Size(527, 21)
        Me.FensalixField4.TabIndex = 0
        '
        'imgError
        '
        Me.imgError.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgError.Location = New System.Drawing.Point(230, 122)
        Me.imgError.Name = "imgError"
        Me.imgError.Size = New System.Drawing.Size(18, 17)
        Me.imgError.TabIndex = 8
        Me.imgError.TabStop = False
        Me.ToolTip1.SetToolTip(Me.imgError, "Click to display error message")
        Me.imgError.Visible = False
        '
        'fldCc
        '
        Me.fldCc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldCc.AutoWidth = False
        Me.fldCc.CaptionOverride = "Cc"
        Me.fldCc.ControlTypeOverride = EvlaVan.TorbeRel.VallaDor.FENSALIXFieldType.ValidatedTextBox
        Me.fldCc.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.EmailDataTableBindingSource, "CCRecipientAddress", True))
        Me.fldCc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldCc.LabelWidth = 82
        Me.fldCc.Location = New System.Drawing.Point(4, 64)
        Me.fldCc.Name = "fldCc"
        Me.fldCc.Size = New System.Drawing.Size(527, 21)
        Me.fldCc.TabIndex = 3
        '
        'fldBcc
        '
        Me.fldBcc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldBcc.AutoWidth = False
        Me.fldBcc.CaptionOverride = "Bcc"
        Me.fldBcc.ControlTypeOverride = EvlaVan.TorbeRel.VallaDor.FENSALIXFieldType.ValidatedTextBox
        Me.fldBcc.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.EmailDataTableBindingSource, "BCCRecipientAddress", True))
        Me.fldBcc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldBcc.LabelWidth = 70
        Me.fldBcc.Location = New System.Drawing.Point(549, 64)
        Me.fldBcc.Name = "fldBcc"
        Me.fldBcc.Size = New System.Drawing.Size(217, 21)
        Me.fldBcc.TabIndex = 4
        '
        'FensalixField1
        '
        Me.FensalixField1.AutoWidth = False
        Me.FensalixField1.CaptionOverride = Nothing
        Me.FensalixField1.ControlTypeOverride = EvlaVan.TorbeRel.VallaDor.FENSALIXFieldType.ValidatedTextBox
        Me.FensalixField1.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.EmailDataTableBindingSource, "SendErrorToEmailOnError", True))
        Me.FensalixField1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FensalixField1.LabelWidth = 82
        Me.FensalixField1.Location = New System.Drawing.Point(270, 120)
        Me.FensalixField1.Name = "FensalixField1"
        Me.FensalixField1.Size = New System.Drawing.Size(261, 21)
        Me.FensalixField1.TabIndex = 7
        '
        'FENSALIXMessageDetails
        '
        Me.AddAnotherCommand.IsVisible = False
        Me.ClientSize = New System.Drawing.Size(779, 583)
        Me.ContextType = EvlaVan.TorbeRel.BrivaBex.ContextType.NoContext
        Me.Controls.Add(Me.FensalixField1)
        Me.Controls.Add(Me.fldBcc)
        Me.Controls.Add(Me.fldCc)
        Me.Controls.Add(Me.imgError)
        Me.Controls.Add(Me.FensalixField4)
        Me.Controls.Add(Me.tblPanel)
        Me.Controls.Add(Me.fldTo)
        Me.Controls.Add(Me.cfcSubject)
        Me.Controls.Add(Me.FensalixField7)
        Me.Controls.Add(Me.FensalixField3)
        Me.Controls.Add(Me.FensalixField6)
        Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.Yes
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.MaximiseWhenOpening = False
        Me.MinimumSize = New System.Drawing.Size(625, 480)
        Me.Name = "FENSALIXMessageDetails"
        Me.ShowDetailsToolbar = True
        Me.Text = "Email Details Form"
        Me.Controls.SetChildIndex(Me.FensalixField6, 0)
        Me.Controls.SetChildIndex(Me.FensalixField3, 0)
        Me.Controls.SetChildIndex(Me.FensalixField7, 0)
        Me.Controls.SetChildIndex(Me.cfcSubject, 0)
        Me.Controls.SetChildIndex(Me.fldTo, 0)
        Me.Controls.SetChildIndex(Me.tblPanel, 0)
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.FensalixField4, 0)
        Me.Controls.SetChildIndex(Me.imgError, 0)
        Me.Controls.SetChildIndex(Me.fldCc, 0)
        Me.Controls.SetChildIndex(Me.fldBcc, 0)
        Me.Controls.SetChildIndex(Me.FensalixField1, 0)
        CType(Me.EmailDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tblPanel.ResumeLayout(False)
        Me.tblPanel.PerformLayout()
        Me.pnlBody.ResumeLayout(False)
        Me.pnlBody.PerformLayout()
        CType(Me.imgError, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents tblPanel As System.Windows.Forms.TableLayoutPanel
    Public WithEvents FensalixField4 As FENSALIXField
    Public WithEvents imgError As System.Windows.Forms.PictureBox
    Public WithEvents fldTo As FENSALIXField
    Public WithEvents cfcSubject As FENSALIXField
    Public WithEvents FensalixField3 As FENSALIXField
    Public WithEvents FensalixField6 As FENSALIXField
    Public WithEvents lblBody As Label
    Public WithEvents EditBox1 As Janus.Windows.GridEX.EditControls.EditBox
    Public WithEvents FensalixField7 As FENSALIXField
    Public WithEvents WebBrowser1 As WebBrowser
    Public WithEvents pnlBody As Panel
    Public WithEvents EmailDataTableBindingSource As BindingSource
    Public WithEvents HtmlEditBox1 As EvlaVan.TorbeRel.BrivaBex.HTMLEditBox
    Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents FensalixRichTextEditorControl1 As FENSALIXRichTextEditorControl
    Public WithEvents FensalixFileAttachmentPicker1 As FENSALIXFileAttachmentPicker
    Public WithEvents fldCc As FENSALIXField
    Public WithEvents fldBcc As FENSALIXField
    Public WithEvents FensalixField1 As FENSALIXField
End Class
