<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXUserSignatureForm
    Inherits CCCbaseDetailsForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXUserSignatureForm))
        Me.UiTab1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab()
        Me.pagPlainTextSignature = New Janus.Windows.UI.Tab.UITabPage()
        Me.EditBox1 = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.pagRTFSignature = New Janus.Windows.UI.Tab.UITabPage()
        Me.FensalixRichTextEditorControl1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRichTextEditorControl()
        Me.pagHTMLSignature = New Janus.Windows.UI.Tab.UITabPage()
        Me.HtmlTextBox1 = New EvlaVan.TorbeRel.BrivaBex.HTMLEditBox()
        CType(Me.UiTab1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTab1.SuspendLayout()
        Me.pagPlainTextSignature.SuspendLayout()
        Me.pagRTFSignature.SuspendLayout()
        Me.pagHTMLSignature.SuspendLayout()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 378)
        Me.DetailsToolbar.Size = New System.Drawing.Size(592, 38)
        '
        'UiTab1
        '
        Me.UiTab1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiTab1.BackColor = System.Drawing.Color.Transparent
        Me.UiTab1.FirstTabOffset = 3
        Me.UiTab1.Location = New System.Drawing.Point(6, 6)
        Me.UiTab1.Name = "UiTab1"
        Me.UiTab1.Size = New System.Drawing.Size(586, 366)
        Me.UiTab1.TabIndex = 0
        Me.UiTab1.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pagPlainTextSignature, Me.pagRTFSignature, Me.pagHTMLSignature})
        Me.UiTab1.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.VS2005
        '
        'pagPlainTextSignature
        '
        Me.pagPlainTextSignature.Controls.Add(Me.EditBox1)
        Me.pagPlainTextSignature.Location = New System.Drawing.Point(1, 21)
        Me.pagPlainTextSignature.Name = "pagPlainTextSignature"
        Me.pagPlainTextSignature.Padding = New System.Windows.Forms.Padding(3)
        Me.pagPlainTextSignature.Size = New System.Drawing.Size(584, 344)
        Me.pagPlainTextSignature.TabStop = True
        Me.pagPlainTextSignature.Text = "Plain Text"
        '
        'EditBox1
        '
        Me.EditBox1.AcceptsReturn = True
        Me.EditBox1.AcceptsTab = True
        Me.EditBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EditBox1.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.EditBox1.Location = New System.Drawing.Point(6, 6)
        Me.EditBox1.Multiline = True
        Me.EditBox1.Name = "EditBox1"
        Me.EditBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.EditBox1.Size = New System.Drawing.Size(572, 332)
        Me.EditBox1.TabIndex = 21
        '
        'pagRTFSignature
        '
        Me.pagRTFSignature.Controls.Add(Me.FensalixRichTextEditorControl1)
        Me.pagRTFSignature.Location = New System.Drawing.Point(1, 21)
        Me.pagRTFSignature.Name = "pagRTFSignature"
        Me.pagRTFSignature.Padding = New System.Windows.Forms.Padding(3)
        Me.pagRTFSignature.Size = New System.Drawing.Size(584, 344)
        Me.pagRTFSignature.TabStop = True
        Me.pagRTFSignature.Text = "RTF"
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
        Me.FensalixRichTextEditorControl1.Location = New System.Drawing.Point(6, 6)
        Me.FensalixRichTextEditorControl1.Name = "FensalixRichTextEditorControl1"
        Me.FensalixRichTextEditorControl1.Rtf = "{\rtf1\ansi\ansicpg1252\deff0\deflang1033{\fonttbl{\f0\fnil\fcharset0 Tahoma;}}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "\viewkind4\uc1\pard\f0\fs17\par" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.FensalixRichTextEditorControl1.SelectedText = ""
        Me.FensalixRichTextEditorControl1.Size = New System.Drawing.Size(572, 332)
        Me.FensalixRichTextEditorControl1.TabIndex = 1
        '
        'pagHTMLSignature
        '
        Me.pagHTMLSignature.Controls.Add(Me.HtmlTextBox1)
        Me.pagHTMLSignature.Location = New System.Drawing.Point(1, 21)
        Me.pagHTMLSignature.Name = "pagHTMLSignature"
        Me.pagHTMLSignature.Padding = New System.Windows.Forms.Padding(3)
        Me.pagHTMLSignature.Size = New System.Drawing.Size(582, 342)
        Me.pagHTMLSignature.TabStop = True
        Me.pagHTMLSignature.Text = "HTML"
        '
        'HtmlTextBox1
        '
        Me.HtmlTextBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HtmlTextBox1.BackColor = System.Drawing.Color.Transparent
        Me.HtmlTextBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HtmlTextBox1.HtmlText = resources.GetString("HtmlTextBox1.HtmlText")
        Me.HtmlTextBox1.Location = New System.Drawing.Point(6, 6)
        Me.HtmlTextBox1.Name = "HtmlTextBox1"
        Me.HtmlTextBox1.Size = New System.Drawing.Size(570, 330)
        Me.HtmlTextBox1.TabIndex = 22
        '
        'FENSALIXUserSignatureForm
        '
        Me.AddAnotherCommand.IsEnabled = False
        Me.AddAnotherCommand.IsVisible = False
        Me.ApplyCommand.IsEnabled = False
        Me.ApplyCommand.IsVisible = False
        Me.AuditDetailsCommand.IsEnabled = False
        Me.AuditDetailsCommand.IsVisible = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(598, 419)
        Me.Controls.Add(Me.UiTab1)
        Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.Yes
        Me.MaximiseWhenOpening = False
        Me.MinimumSize = New System.Drawing.Size(565, 344)
        Me.Name = "FENSALIXUserSignatureForm"
        Me.NextRecordCommand.IsEnabled = False
        Me.NextRecordCommand.IsVisible = False
        Me.PreviousRecordCommand.IsEnabled = False
        Me.PreviousRecordCommand.IsVisible = False
        Me.ShowDetailsToolbar = True
        Me.Text = "User Signatures"
        Me.Controls.SetChildIndex(Me.UiTab1, 0)
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        CType(Me.UiTab1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTab1.ResumeLayout(False)
        Me.pagPlainTextSignature.ResumeLayout(False)
        Me.pagPlainTextSignature.PerformLayout()
        Me.pagRTFSignature.ResumeLayout(False)
        Me.pagHTMLSignature.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UiTab1 As EvlaVan.TorbeRel.BrivaBex.FENSALIXTab
    Friend WithEvents pagPlainTextSignature As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents pagRTFSignature As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents pagHTMLSignature As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents HtmlTextBox1 As HTMLEditBox
    Friend WithEvents EditBox1 As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents FensalixRichTextEditorControl1 As FENSALIXRichTextEditorControl

End Class
