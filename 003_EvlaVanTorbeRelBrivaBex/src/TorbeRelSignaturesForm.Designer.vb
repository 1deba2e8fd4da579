Imports Janus.Windows.CalendarCombo
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.Tab
Imports Janus.Windows.EditControls
Imports System
Imports EvlaVan.TorbeRel.VallaDor

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TorbeRelSignaturesForm
    Inherits EvlaVan.TorbeRel.BrivaBex.CCCbaseDetailsForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TorbeRelSignaturesForm))
        Me.UiTab1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab()
        Me.pagDefaultPlainTextSignature = New Janus.Windows.UI.Tab.UITabPage()
        Me.txtDefaultPlainText = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.pagDefaultRTFSignature = New Janus.Windows.UI.Tab.UITabPage()
        Me.rtfDefaultRTF = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRichTextEditorControl()
        Me.pagDefaultHTMLSignature = New Janus.Windows.UI.Tab.UITabPage()
        Me.htmDefaultHTML = New EvlaVan.TorbeRel.BrivaBex.HTMLEditBox()
        Me.UiGroupBox1 = New Janus.Windows.EditControls.UIGroupBox()
        Me.optCopyToAllUsers = New Janus.Windows.EditControls.UIRadioButton()
        Me.optCopyToUsersWithNoSignature = New Janus.Windows.EditControls.UIRadioButton()
        Me.optNoCopy = New Janus.Windows.EditControls.UIRadioButton()
        Me.UiTab2 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab()
        Me.UiTabPage1 = New Janus.Windows.UI.Tab.UITabPage()
        Me.UiTabPage2 = New Janus.Windows.UI.Tab.UITabPage()
        Me.UiTab3 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab()
        Me.UiTabPage6 = New Janus.Windows.UI.Tab.UITabPage()
        Me.txtGlobalPlainText = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.UiTabPage7 = New Janus.Windows.UI.Tab.UITabPage()
        Me.rtfGlobalRTF = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRichTextEditorControl()
        Me.UiTabPage8 = New Janus.Windows.UI.Tab.UITabPage()
        Me.htmGlobalHTML = New EvlaVan.TorbeRel.BrivaBex.HTMLEditBox()
        CType(Me.UiTab1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTab1.SuspendLayout()
        Me.pagDefaultPlainTextSignature.SuspendLayout()
        Me.pagDefaultRTFSignature.SuspendLayout()
        Me.pagDefaultHTMLSignature.SuspendLayout()
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox1.SuspendLayout()
        CType(Me.UiTab2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTab2.SuspendLayout()
        Me.UiTabPage1.SuspendLayout()
        Me.UiTabPage2.SuspendLayout()
        CType(Me.UiTab3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTab3.SuspendLayout()
        Me.UiTabPage6.SuspendLayout()
        Me.UiTabPage7.SuspendLayout()
        Me.UiTabPage8.SuspendLayout()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 517)
        Me.DetailsToolbar.Size = New System.Drawing.Size(738, 38)
        '
        'UiTab1
        '
        Me.UiTab1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.UiTab1.BackColor = System.Drawing.Color.Transparent
        Me.UiTab1.Location = New System.Drawing.Point(7, 6)
        Me.UiTab1.Name = "UiTab1"
        Me.UiTab1.Size = New System.Drawing.Size(714, 364)
        Me.UiTab1.TabIndex = 4
        Me.UiTab1.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pagDefaultPlainTextSignature, Me.pagDefaultRTFSignature, Me.pagDefaultHTMLSignature})
        Me.UiTab1.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'pagDefaultPlainTextSignature
        '
        Me.pagDefaultPlainTextSignature.Controls.Add(Me.txtDefaultPlainText)
        Me.pagDefaultPlainTextSignature.Location = New System.Drawing.Point(1, 21)
        Me.pagDefaultPlainTextSignature.Name = "pagDefaultPlainTextSignature"
        Me.pagDefaultPlainTextSignature.Padding = New System.Windows.Forms.Padding(3)
        Me.pagDefaultPlainTextSignature.Size = New System.Drawing.Size(712, 342)
        Me.pagDefaultPlainTextSignature.TabStop = True
        Me.pagDefaultPlainTextSignature.Text = "Plain Text"
        '
        'txtDefaultPlainText
        '
        Me.txtDefaultPlainText.AcceptsReturn = True
        Me.txtDefaultPlainText.AcceptsTab = True
        Me.txtDefaultPlainText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtDefaultPlainText.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.txtDefaultPlainText.Location = New System.Drawing.Point(6, 6)
        Me.txtDefaultPlainText.Multiline = True
        Me.txtDefaultPlainText.Name = "txtDefaultPlainText"
        Me.txtDefaultPlainText.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDefaultPlainText.Size = New System.Drawing.Size(700, 330)
        Me.txtDefaultPlainText.TabIndex = 0
        '
        'pagDefaultRTFSignature
        '
        Me.pagDefaultRTFSignature.Controls.Add(Me.rtfDefaultRTF)
        Me.pagDefaultRTFSignature.Location = New System.Drawing.Point(1, 21)
        Me.pagDefaultRTFSignature.Name = "pagDefaultRTFSignature"
        Me.pagDefaultRTFSignature.Padding = New System.Windows.Forms.Padding(3)
        Me.pagDefaultRTFSignature.Size = New System.Drawing.Size(712, 342)
        Me.pagDefaultRTFSignature.TabStop = True
        Me.pagDefaultRTFSignature.Text = "RTF"
        '
        'rtfDefaultRTF
        '
        Me.rtfDefaultRTF.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.rtfDefaultRTF.BackColor = System.Drawing.Color.Transparent
        Me.rtfDefaultRTF.FilePath = Nothing
        Me.rtfDefaultRTF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtfDefaultRTF.IsReadOnly = False
        Me.rtfDefaultRTF.Location = New System.Drawing.Point(6, 6)
        Me.rtfDefaultRTF.Name = "rtfDefaultRTF"
        Me.rtfDefaultRTF.Rtf = "{\rtf1\ansi\ansicpg1252\deff0\deflang1033{\fonttbl{\f0\fnil\fcharset0 Tahoma;}}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "\viewkind4\uc1\pard\f0\fs17\par" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.rtfDefaultRTF.SelectedText = ""
        Me.rtfDefaultRTF.Size = New System.Drawing.Size(700, 330)
        Me.rtfDefaultRTF.TabIndex = 4
        '
        'pagDefaultHTMLSignature
        '
        Me.pagDefaultHTMLSignature.Controls.Add(Me.htmDefaultHTML)
        Me.pagDefaultHTMLSignature.Location = New System.Drawing.Point(1, 21)
        Me.pagDefaultHTMLSignature.Name = "pagDefaultHTMLSignature"
        Me.pagDefaultHTMLSignature.Padding = New System.Windows.Forms.Padding(3)
        Me.pagDefaultHTMLSignature.Size = New System.Drawing.Size(712, 342)
        Me.pagDefaultHTMLSignature.TabStop = True
        Me.pagDefaultHTMLSignature.Text = "HTML"
        '
        'htmDefaultHTML
        '
        Me.htmDefaultHTML.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.htmDefaultHTML.BackColor = System.Drawing.Color.Transparent
        Me.htmDefaultHTML.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.htmDefaultHTML.HtmlText = resources.GetString("htmDefaultHTML.HtmlText")
        Me.htmDefaultHTML.Location = New System.Drawing.Point(6, 6)
        Me.htmDefaultHTML.Name = "htmDefaultHTML"
        Me.htmDefaultHTML.Size = New System.Drawing.Size(700, 330)
        Me.htmDefaultHTML.TabIndex = 25
        '
        'UiGroupBox1
        '
        Me.UiGroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiGroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.UiGroupBox1.Controls.Add(Me.optCopyToAllUsers)
        Me.UiGroupBox1.Controls.Add(Me.optCopyToUsersWithNoSignature)
        Me.UiGroupBox1.Controls.Add(Me.optNoCopy)
        Me.UiGroupBox1.Location = New System.Drawing.Point(8, 373)
        Me.UiGroupBox1.Name = "UiGroupBox1"
        Me.UiGroupBox1.Size = New System.Drawing.Size(711, 102)
        Me.UiGroupBox1.TabIndex = 0
        Me.UiGroupBox1.Text = "Copy default signatures to all existing users"
        '
        'optCopyToAllUsers
        '
        Me.optCopyToAllUsers.Location = New System.Drawing.Point(11, 71)
        Me.optCopyToAllUsers.Name = "optCopyToAllUsers"
        Me.optCopyToAllUsers.Size = New System.Drawing.Size(357, 23)
        Me.optCopyToAllUsers.TabIndex = 2
        Me.optCopyToAllUsers.Text = "To All Users (Overwrite any signatures each user has already defined)"
        '
        'optCopyToUsersWithNoSignature
        '
        Me.optCopyToUsersWithNoSignature.Location = New System.Drawing.Point(11, 43)
        Me.optCopyToUsersWithNoSignature.Name = "optCopyToUsersWithNoSignature"
        Me.optCopyToUsersWithNoSignature.Size = New System.Drawing.Size(357, 23)
        Me.optCopyToUsersWithNoSignature.TabIndex = 1
        Me.optCopyToUsersWithNoSignature.Text = "Only if they don't have a signature of the same type already defined"
        '
        'optNoCopy
        '
        Me.optNoCopy.Location = New System.Drawing.Point(11, 16)
        Me.optNoCopy.Name = "optNoCopy"
        Me.optNoCopy.Size = New System.Drawing.Size(38, 23)
        Me.optNoCopy.TabIndex = 0
        Me.optNoCopy.Text = "No"
        '
        'UiTab2
        '
        Me.UiTab2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.UiTab2.BackColor = System.Drawing.Color.Transparent
        Me.UiTab2.Location = New System.Drawing.Point(7, 7)
        Me.UiTab2.Name = "UiTab2"
        Me.UiTab2.Size = New System.Drawing.Size(729, 505)
        Me.UiTab2.TabIndex = 5
        Me.UiTab2.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.UiTabPage1, Me.UiTabPage2})
        Me.UiTab2.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'UiTabPage1
        '
        Me.UiTabPage1.Controls.Add(Me.UiTab1)
        Me.UiTabPage1.Controls.Add(Me.UiGroupBox1)
        Me.UiTabPage1.Location = New System.Drawing.Point(1, 21)
        Me.UiTabPage1.Name = "UiTabPage1"
        Me.UiTabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.UiTabPage1.Size = New System.Drawing.Size(727, 483)
        Me.UiTabPage1.TabStop = True
        Me.UiTabPage1.Text = "Default Signatures"
        '
        'UiTabPage2
        '
        Me.UiTabPage2.Controls.Add(Me.UiTab3)
        Me.UiTabPage2.Location = New System.Drawing.Point(1, 21)
        Me.UiTabPage2.Name = "UiTabPage2"
        Me.UiTabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.UiTabPage2.Size = New System.Drawing.Size(727, 483)
        Me.UiTabPage2.TabStop = True
        Me.UiTabPage2.Text = "Global Signatures"
        '
        'UiTab3
        '
        Me.UiTab3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.UiTab3.BackColor = System.Drawing.Color.Transparent
        Me.UiTab3.Location = New System.Drawing.Point(7, 6)
        Me.UiTab3.Name = "UiTab3"
        Me.UiTab3.Size = New System.Drawing.Size(714, 471)
        Me.UiTab3.TabIndex = 5
        Me.UiTab3.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.UiTabPage6, Me.UiTabPage7, Me.UiTabPage8})
        Me.UiTab3.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'UiTabPage6
        '
        Me.UiTabPage6.Controls.Add(Me.txtGlobalPlainText)
        Me.UiTabPage6.Location = New System.Drawing.Point(1, 21)
        Me.UiTabPage6.Name = "UiTabPage6"
        Me.UiTabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.UiTabPage6.Size = New System.Drawing.Size(712, 449)
        Me.UiTabPage6.TabStop = True
        Me.UiTabPage6.Text = "Plain Text"
        '
        'txtGlobalPlainText
        '
        Me.txtGlobalPlainText.AcceptsReturn = True
        Me.txtGlobalPlainText.AcceptsTab = True
        Me.txtGlobalPlainText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtGlobalPlainText.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.txtGlobalPlainText.Location = New System.Drawing.Point(6, 6)
        Me.txtGlobalPlainText.Multiline = True
        Me.txtGlobalPlainText.Name = "txtGlobalPlainText"
        Me.txtGlobalPlainText.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtGlobalPlainText.Size = New System.Drawing.Size(700, 437)
        Me.txtGlobalPlainText.TabIndex = 23
        '
        'UiTabPage7
        '
        Me.UiTabPage7.Controls.Add(Me.rtfGlobalRTF)
        Me.UiTabPage7.Location = New System.Drawing.Point(1, 21)
        Me.UiTabPage7.Name = "UiTabPage7"
        Me.UiTabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.UiTabPage7.Size = New System.Drawing.Size(718, 455)
        Me.UiTabPage7.TabStop = True
        Me.UiTabPage7.Text = "RTF"
        '
        'rtfGlobalRTF
        '
        Me.rtfGlobalRTF.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.rtfGlobalRTF.BackColor = System.Drawing.Color.Transparent
        Me.rtfGlobalRTF.FilePath = Nothing
        Me.rtfGlobalRTF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtfGlobalRTF.IsReadOnly = False
        Me.rtfGlobalRTF.Location = New System.Drawing.Point(6, 6)
        Me.rtfGlobalRTF.Name = "rtfGlobalRTF"
        Me.rtfGlobalRTF.Rtf = "{\rtf1\ansi\ansicpg1252\deff0\deflang1033{\fonttbl{\f0\fnil\fcharset0 Tahoma;}}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "\viewkind4\uc1\pard\f0\fs17\par" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.rtfGlobalRTF.SelectedText = ""
        Me.rtfGlobalRTF.Size = New System.Drawing.Size(706, 443)
        Me.rtfGlobalRTF.TabIndex = 3
        '
        'UiTabPage8
        '
        Me.UiTabPage8.Controls.Add(Me.htmGlobalHTML)
        Me.UiTabPage8.Location = New System.Drawing.Point(1, 21)
        Me.UiTabPage8.Name = "UiTabPage8"
        Me.UiTabPage8.Padding = New System.Windows.Forms.Padding(3)
        Me.UiTabPage8.Size = New System.Drawing.Size(718, 455)
        Me.UiTabPage8.TabStop = True
        Me.UiTabPage8.Text = "HTML"
        '
        'htmGlobalHTML
        '
        Me.htmGlobalHTML.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.htmGlobalHTML.BackColor = System.Drawing.Color.Transparent
        Me.htmGlobalHTML.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.htmGlobalHTML.HtmlText = resources.GetString("htmGlobalHTML.HtmlText")
        Me.htmGlobalHTML.Location = New System.Drawing.Point(6, 6)
        Me.htmGlobalHTML.Name = "htmGlobalHTML"
        Me.htmGlobalHTML.Size = New System.Drawing.Size(706, 443)
        Me.htmGlobalHTML.TabIndex = 24
        '
        'TorbeRelSignaturesForm
        '
        Me.AddAnotherCommand.IsEnabled = False
        Me.AddAnotherCommand.IsVisible = False
        Me.ApplyCommand.IsEnabled = False
        Me.ApplyCommand.IsVisible = False
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(744, 558)
        Me.ContextType = EvlaVan.TorbeRel.BrivaBex.ContextType.NoContext
        Me.Controls.Add(Me.UiTab2)
        Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.No
        Me.MaximiseWhenOpening = False
        Me.MinimumSize = New System.Drawing.Size(750, 583)
        Me.Name = "TorbeRelSignaturesForm"
        Me.NextRecordCommand.IsEnabled = False
        Me.NextRecordCommand.IsVisible = False
        Me.PreviousRecordCommand.IsEnabled = False
        Me.PreviousRecordCommand.IsVisible = False
        Me.ShowDetailsToolbar = True
        Me.Text = "Default & Global Signatures"
        Me.Controls.SetChildIndex(Me.UiTab2, 0)
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        CType(Me.UiTab1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTab1.ResumeLayout(False)
        Me.pagDefaultPlainTextSignature.ResumeLayout(False)
        Me.pagDefaultPlainTextSignature.PerformLayout()
        Me.pagDefaultRTFSignature.ResumeLayout(False)
        Me.pagDefaultHTMLSignature.ResumeLayout(False)
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox1.ResumeLayout(False)
        CType(Me.UiTab2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTab2.ResumeLayout(False)
        Me.UiTabPage1.ResumeLayout(False)
        Me.UiTabPage2.ResumeLayout(False)
        CType(Me.UiTab3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTab3.ResumeLayout(False)
        Me.UiTabPage6.ResumeLayout(False)
        Me.UiTabPage6.PerformLayout()
        Me.UiTabPage7.ResumeLayout(False)
        Me.UiTabPage8.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents UiTab1 As EvlaVan.TorbeRel.BrivaBex.FENSALIXTab
    Public WithEvents pagDefaultPlainTextSignature As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents txtDefaultPlainText As Janus.Windows.GridEX.EditControls.EditBox
    Public WithEvents pagDefaultRTFSignature As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents pagDefaultHTMLSignature As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents UiGroupBox1 As Janus.Windows.EditControls.UIGroupBox
    Public WithEvents optCopyToAllUsers As Janus.Windows.EditControls.UIRadioButton
    Public WithEvents optCopyToUsersWithNoSignature As Janus.Windows.EditControls.UIRadioButton
    Public WithEvents optNoCopy As Janus.Windows.EditControls.UIRadioButton
    Public WithEvents UiTab2 As EvlaVan.TorbeRel.BrivaBex.FENSALIXTab
    Public WithEvents UiTabPage1 As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents UiTabPage2 As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents UiTab3 As EvlaVan.TorbeRel.BrivaBex.FENSALIXTab
    Public WithEvents UiTabPage6 As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents txtGlobalPlainText As Janus.Windows.GridEX.EditControls.EditBox
    Public WithEvents UiTabPage7 As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents rtfGlobalRTF As EvlaVan.TorbeRel.BrivaBex.FENSALIXRichTextEditorControl
    Public WithEvents UiTabPage8 As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents htmGlobalHTML As EvlaVan.TorbeRel.BrivaBex.HTMLEditBox
    Public WithEvents rtfDefaultRTF As EvlaVan.TorbeRel.BrivaBex.FENSALIXRichTextEditorControl
    Public WithEvents htmDefaultHTML As EvlaVan.TorbeRel.BrivaBex.HTMLEditBox
End Class
