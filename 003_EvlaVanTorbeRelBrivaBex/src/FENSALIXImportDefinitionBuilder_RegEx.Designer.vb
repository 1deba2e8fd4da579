<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXImportDefinitionBuilder_RegEx
    Inherits CCCbaseForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtRegEx = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.txtMatch = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.lblRegEx = New System.Windows.Forms.Label()
        Me.lblMatch = New System.Windows.Forms.Label()
        Me.btnCancel = New Janus.Windows.EditControls.UIButton()
        Me.btnOK = New Janus.Windows.EditControls.UIButton()
        Me.lblResult = New System.Windows.Forms.Label()
        Me.txtResults = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.btnMatch = New Janus.Windows.EditControls.UIButton()
        Me.SuspendLayout()
        '
        'txtRegEx
        '
        Me.txtRegEx.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRegEx.Location = New System.Drawing.Point(6, 27)
        Me.txtRegEx.Name = "txtRegEx"
        Me.txtRegEx.Size = New System.Drawing.Size(477, 21)
        Me.txtRegEx.TabIndex = 1
        Me.txtRegEx.WordWrap = False
        '
        'txtMatch
        '
        Me.txtMatch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMatch.Location = New System.Drawing.Point(6, 72)
        Me.txtMatch.Name = "txtMatch"
        Me.txtMatch.Size = New System.Drawing.Size(477, 21)
        Me.txtMatch.TabIndex = 3
        '
        'lblRegEx
        '
        Me.lblRegEx.AutoSize = True
        Me.lblRegEx.Location = New System.Drawing.Point(6, 11)
        Me.lblRegEx.Name = "lblRegEx"
        Me.lblRegEx.Size = New System.Drawing.Size(88, 13)
        Me.lblRegEx.TabIndex = 1
        Me.lblRegEx.Text = "Expression Text:"
        '
        'lblMatch
        '
        Me.lblMatch.AutoSize = True
        Me.lblMatch.Location = New System.Drawing.Point(6, 56)
        Me.lblMatch.Name = "lblMatch"
        Me.lblMatch.Size = New System.Drawing.Size(121, 13)
        Me.lblMatch.TabIndex = 2
        Me.lblMatch.Text = "Example Text to Match:"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(387, 104)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 32)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.ToolTipText = "Discard any changes made to the Regular Expression and close the form."
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(285, 104)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 32)
        Me.btnOK.TabIndex = 7
        Me.btnOK.Text = "&OK"
        Me.btnOK.ToolTipText = "Save the Regular Expression and close the form."
        '
        'lblResult
        '
        Me.lblResult.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblResult.AutoSize = True
        Me.lblResult.Location = New System.Drawing.Point(117, 114)
        Me.lblResult.Name = "lblResult"
        Me.lblResult.Size = New System.Drawing.Size(73, 13)
        Me.lblResult.TabIndex = 5
        Me.lblResult.Text = "Match Result:"
        '
        'txtResults
        '
        Me.txtResults.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtResults.Location = New System.Drawing.Point(196, 110)
        Me.txtResults.Name = "txtResults"
        Me.txtResults.ReadOnly = True
        Me.txtResults.Size = New System.Drawing.Size(49, 21)
        Me.txtResults.TabIndex = 6
        '
        'btnMatch
        '
        Me.btnMatch.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnMatch.Location = New System.Drawing.Point(6, 104)
        Me.btnMatch.Name = "btnMatch"
        Me.btnMatch.Size = New System.Drawing.Size(96, 32)
        Me.btnMatch.TabIndex = 4
        Me.btnMatch.Text = "&Match Text"
        Me.btnMatch.ToolTipText = "Match the Example Text to the Regular Expression"
        '
        'FENSALIXImportDefinitionBuilder_RegEx
        '
        Me.AllowFeatureUsageLogging = False
        Me.ClientSize = New System.Drawing.Size(489, 142)
        Me.ContextType = EvlaVan.TorbeRel.BrivaBex.ContextType.NoContext
        Me.Controls.Add(Me.btnMatch)
        Me.Controls.Add(Me.lblResult)
        Me.Controls.Add(Me.txtResults)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblMatch)
        Me.Controls.Add(Me.lblRegEx)
        Me.Controls.Add(Me.txtMatch)
        Me.Controls.Add(Me.txtRegEx)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FENSALIXImportDefinitionBuilder_RegEx"
        Me.ShowIcon = False
        Me.Text = "Expression Text Checker"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtRegEx As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents txtMatch As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents lblRegEx As System.Windows.Forms.Label
    Friend WithEvents lblMatch As System.Windows.Forms.Label
    Friend WithEvents btnCancel As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnOK As Janus.Windows.EditControls.UIButton
    Friend WithEvents lblResult As System.Windows.Forms.Label
    Friend WithEvents txtResults As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents btnMatch As Janus.Windows.EditControls.UIButton

End Class
