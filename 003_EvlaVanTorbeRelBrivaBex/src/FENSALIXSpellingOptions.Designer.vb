<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXSpellingOptions
    Inherits CCCbaseForm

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
        Me.btnCancel = New Janus.Windows.EditControls.UIButton
        Me.btnOK = New Janus.Windows.EditControls.UIButton
        Me.chkIgnoreWordsWithDigits = New Janus.Windows.EditControls.UICheckBox
        Me.chkIgnoreWordsInAllUpperCase = New Janus.Windows.EditControls.UICheckBox
        Me.intMaxSuggestionCount = New Janus.Windows.GridEX.EditControls.IntegerUpDown
        Me.lblMaxSuggestionCount = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(219, 120)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 32)
        Me.btnCancel.TabIndex = 0
        Me.btnCancel.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOK.Location = New System.Drawing.Point(117, 120)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 32)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        '
        'chkIgnoreWordsWithDigits
        '
        Me.chkIgnoreWordsWithDigits.Location = New System.Drawing.Point(7, 7)
        Me.chkIgnoreWordsWithDigits.Name = "chkIgnoreWordsWithDigits"
        Me.chkIgnoreWordsWithDigits.Size = New System.Drawing.Size(165, 23)
        Me.chkIgnoreWordsWithDigits.TabIndex = 2
        Me.chkIgnoreWordsWithDigits.Text = "Ignore Words with Digits"
        '
        'chkIgnoreWordsInAllUpperCase
        '
        Me.chkIgnoreWordsInAllUpperCase.Location = New System.Drawing.Point(7, 36)
        Me.chkIgnoreWordsInAllUpperCase.Name = "chkIgnoreWordsInAllUpperCase"
        Me.chkIgnoreWordsInAllUpperCase.Size = New System.Drawing.Size(186, 23)
        Me.chkIgnoreWordsInAllUpperCase.TabIndex = 3
        Me.chkIgnoreWordsInAllUpperCase.Text = "Ignore Words in all Upper Case"
        '
        'intMaxSuggestionCount
        '
        Me.intMaxSuggestionCount.Location = New System.Drawing.Point(6, 81)
        Me.intMaxSuggestionCount.Name = "intMaxSuggestionCount"
        Me.intMaxSuggestionCount.Size = New System.Drawing.Size(54, 21)
        Me.intMaxSuggestionCount.TabIndex = 5
        '
        'lblMaxSuggestionCount
        '
        Me.lblMaxSuggestionCount.AutoSize = True
        Me.lblMaxSuggestionCount.Location = New System.Drawing.Point(66, 85)
        Me.lblMaxSuggestionCount.Name = "lblMaxSuggestionCount"
        Me.lblMaxSuggestionCount.Size = New System.Drawing.Size(139, 13)
        Me.lblMaxSuggestionCount.TabIndex = 6
        Me.lblMaxSuggestionCount.Text = "Maximum Suggestion Count"
        '
        'FENSALIXSpellingOptions
        '
        Me.AcceptButton = Me.btnOK
        Me.AllowFeatureUsageLogging = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(327, 164)
        Me.Controls.Add(Me.lblMaxSuggestionCount)
        Me.Controls.Add(Me.intMaxSuggestionCount)
        Me.Controls.Add(Me.chkIgnoreWordsInAllUpperCase)
        Me.Controls.Add(Me.chkIgnoreWordsWithDigits)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FENSALIXSpellingOptions"
        Me.Text = "Spell Checker Options"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCancel As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnOK As Janus.Windows.EditControls.UIButton
    Friend WithEvents chkIgnoreWordsWithDigits As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents chkIgnoreWordsInAllUpperCase As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents intMaxSuggestionCount As Janus.Windows.GridEX.EditControls.IntegerUpDown
    Friend WithEvents lblMaxSuggestionCount As System.Windows.Forms.Label

End Class
