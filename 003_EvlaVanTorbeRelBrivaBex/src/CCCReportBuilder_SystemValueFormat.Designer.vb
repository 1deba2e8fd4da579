<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class CCCReportBuilder_SystemValueFormat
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
        Dim cboTextStandardFormats_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CCCReportBuilder_SystemValueFormat))
        Me.grpFormat = New Janus.Windows.EditControls.UIGroupBox()
        Me.optNoFormat = New Janus.Windows.EditControls.UIRadioButton()
        Me.txtTextCustomFormat = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.cboTextStandardFormats = New Janus.Windows.GridEX.EditControls.MultiColumnCombo()
        Me.optTextColumnFormatCustom = New Janus.Windows.EditControls.UIRadioButton()
        Me.optTextColumnFormatStandard = New Janus.Windows.EditControls.UIRadioButton()
        Me.txtText = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.grpText = New Janus.Windows.EditControls.UIGroupBox()
        Me.grpPreview = New Janus.Windows.EditControls.UIGroupBox()
        Me.btnPreview = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.txtPreview = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.btnOK = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.btnCancel = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        CType(Me.grpFormat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFormat.SuspendLayout()
        CType(Me.cboTextStandardFormats, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpText, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpText.SuspendLayout()
        CType(Me.grpPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPreview.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpFormat
        '
        Me.grpFormat.BackColor = System.Drawing.Color.Transparent
        Me.grpFormat.Controls.Add(Me.optNoFormat)
        Me.grpFormat.Controls.Add(Me.txtTextCustomFormat)
        Me.grpFormat.Controls.Add(Me.cboTextStandardFormats)
        Me.grpFormat.Controls.Add(Me.optTextColumnFormatCustom)
        Me.grpFormat.Controls.Add(Me.optTextColumnFormatStandard)
        Me.grpFormat.Location = New System.Drawing.Point(6, 64)
        Me.grpFormat.Name = "grpFormat"
        Me.grpFormat.Size = New System.Drawing.Size(438, 93)
        Me.grpFormat.TabIndex = 1
        Me.grpFormat.Text = " Format"
        '
        'optNoFormat
        '
        Me.optNoFormat.Checked = True
        Me.optNoFormat.Location = New System.Drawing.Point(16, 17)
        Me.optNoFormat.Name = "optNoFormat"
        Me.optNoFormat.Size = New System.Drawing.Size(48, 21)
        Me.optNoFormat.TabIndex = 0
        Me.optNoFormat.TabStop = True
        Me.optNoFormat.Text = "None"
        '
        'txtTextCustomFormat
        '
        Me.txtTextCustomFormat.Enabled = False
        Me.txtTextCustomFormat.Location = New System.Drawing.Point(144, 64)
        Me.txtTextCustomFormat.Name = "txtTextCustomFormat"
        Me.txtTextCustomFormat.Size = New System.Drawing.Size(286, 21)
        Me.txtTextCustomFormat.TabIndex = 4
        Me.txtTextCustomFormat.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'cboTextStandardFormats
        '
        Me.cboTextStandardFormats.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboTextStandardFormats.ComboStyle = Janus.Windows.GridEX.ComboStyle.DropDownList
        cboTextStandardFormats_DesignTimeLayout.LayoutString = resources.GetString("cboTextStandardFormats_DesignTimeLayout.LayoutString")
        Me.cboTextStandardFormats.DesignTimeLayout = cboTextStandardFormats_DesignTimeLayout
        Me.cboTextStandardFormats.DisplayMember = "Description"
        Me.cboTextStandardFormats.Enabled = False
        Me.cboTextStandardFormats.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTextStandardFormats.Location = New System.Drawing.Point(144, 39)
        Me.cboTextStandardFormats.Name = "cboTextStandardFormats"
        Me.cboTextStandardFormats.SelectedIndex = -1
        Me.cboTextStandardFormats.SelectedItem = Nothing
        Me.cboTextStandardFormats.Size = New System.Drawing.Size(286, 21)
        Me.cboTextStandardFormats.TabIndex = 2
        Me.cboTextStandardFormats.ValueMember = "ColumnFormatExpression"
        '
        'optTextColumnFormatCustom
        '
        Me.optTextColumnFormatCustom.Location = New System.Drawing.Point(16, 64)
        Me.optTextColumnFormatCustom.Name = "optTextColumnFormatCustom"
        Me.optTextColumnFormatCustom.Size = New System.Drawing.Size(104, 21)
        Me.optTextColumnFormatCustom.TabIndex = 3
        Me.optTextColumnFormatCustom.Text = "Custom Format:"
        '
        'optTextColumnFormatStandard
        '
        Me.optTextColumnFormatStandard.Location = New System.Drawing.Point(16, 41)
        Me.optTextColumnFormatStandard.Name = "optTextColumnFormatStandard"
        Me.optTextColumnFormatStandard.Size = New System.Drawing.Size(120, 21)
        Me.optTextColumnFormatStandard.TabIndex = 1
        Me.optTextColumnFormatStandard.Text = "Standard Format:"
        '
        'txtText
        '
        Me.txtText.Location = New System.Drawing.Point(16, 20)
        Me.txtText.Name = "txtText"
        Me.txtText.ReadOnly = True
        Me.txtText.Size = New System.Drawing.Size(416, 21)
        Me.txtText.TabIndex = 0
        '
        'grpText
        '
        Me.grpText.Controls.Add(Me.txtText)
        Me.grpText.Location = New System.Drawing.Point(6, 6)
        Me.grpText.Name = "grpText"
        Me.grpText.Size = New System.Drawing.Size(438, 52)
        Me.grpText.TabIndex = 0
        Me.grpText.Text = "Text"
        '
        'grpPreview
        '
        Me.grpPreview.Controls.Add(Me.btnPreview)
        Me.grpPreview.Controls.Add(Me.txtPreview)
        Me.grpPreview.Location = New System.Drawing.Point(6, 163)
        Me.grpPreview.Name = "grpPreview"
        Me.grpPreview.Size = New System.Drawing.Size(438, 56)
        Me.grpPreview.TabIndex = 2
        Me.grpPreview.Text = "Preview"
        '
        'btnPreview
        '
        Me.btnPreview.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPreview.Location = New System.Drawing.Point(378, 18)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(54, 26)
        Me.btnPreview.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.SmallCustomWidth
        Me.btnPreview.TabIndex = 1
        Me.btnPreview.Text = "&Preview"
        '
        'txtPreview
        '
        Me.txtPreview.Location = New System.Drawing.Point(16, 20)
        Me.txtPreview.Name = "txtPreview"
        Me.txtPreview.ReadOnly = True
        Me.txtPreview.Size = New System.Drawing.Size(356, 21)
        Me.txtPreview.TabIndex = 0
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(246, 260)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 32)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "&OK"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(348, 260)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 32)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "&Cancel"
        '
        'CCCReportBuilder_SystemValueFormat
        '
        Me.AllowFeatureUsageLogging = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(450, 298)
        Me.ContextType = EvlaVan.TorbeRel.BrivaBex.ContextType.IgnoreMeImNotHere
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.grpPreview)
        Me.Controls.Add(Me.grpText)
        Me.Controls.Add(Me.grpFormat)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CCCReportBuilder_SystemValueFormat"
        Me.Text = "System Value Format"
        CType(Me.grpFormat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFormat.ResumeLayout(False)
        Me.grpFormat.PerformLayout()
        CType(Me.cboTextStandardFormats, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpText, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpText.ResumeLayout(False)
        Me.grpText.PerformLayout()
        CType(Me.grpPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPreview.ResumeLayout(False)
        Me.grpPreview.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpFormat As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents optNoFormat As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents txtTextCustomFormat As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents cboTextStandardFormats As Janus.Windows.GridEX.EditControls.MultiColumnCombo
    Friend WithEvents optTextColumnFormatCustom As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optTextColumnFormatStandard As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents txtText As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents grpText As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents grpPreview As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents btnOK As EvlaVan.TorbeRel.BrivaBex.FENSALIXButton
    Friend WithEvents btnCancel As EvlaVan.TorbeRel.BrivaBex.FENSALIXButton
    Friend WithEvents txtPreview As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents btnPreview As EvlaVan.TorbeRel.BrivaBex.FENSALIXButton
End Class
