<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FENSALIXDefaultIndicatorIconsFromSetForm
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
        Me.components = New System.ComponentModel.Container()
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXDefaultIndicatorIconsFromSetForm))
        Dim ControlExtensionProperites1 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Me.cboIndicatorSet = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnCombo()
        Me.lblIndicatorSet = New System.Windows.Forms.Label()
        Me.btnOK = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.btnCancel = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grpDefaultValueRange = New System.Windows.Forms.GroupBox()
        Me.lblRangeTo = New System.Windows.Forms.Label()
        Me.intRangeEnd = New EvlaVan.TorbeRel.BrivaBex.FENSALIXNumericEditBox()
        Me.intRangeStart = New EvlaVan.TorbeRel.BrivaBex.FENSALIXNumericEditBox()
        Me.FensalixIndicatorIconPreview1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXIndicatorIconPreview()
        CType(Me.cboIndicatorSet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDefaultValueRange.SuspendLayout()
        Me.SuspendLayout()
        '
        'cboIndicatorSet
        '
        Me.cboIndicatorSet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        GridEXLayout1.LayoutString = resources.GetString("cboIndicatorSet_DesignTimeLayout.LayoutString")
        Me.cboIndicatorSet.DesignTimeLayout = GridEXLayout1
        Me.cboIndicatorSet.Location = New System.Drawing.Point(93, 6)
        Me.cboIndicatorSet.Name = "cboIndicatorSet"
        Me.cboIndicatorSet.SelectedIndex = -1
        Me.cboIndicatorSet.SelectedItem = Nothing
        Me.cboIndicatorSet.Size = New System.Drawing.Size(334, 21)
        Me.cboIndicatorSet.TabIndex = 1
        Me.cboIndicatorSet.Tag = ControlExtensionProperites1
        '
        'lblIndicatorSet
        '
        Me.lblIndicatorSet.AutoSize = True
        Me.lblIndicatorSet.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIndicatorSet.Location = New System.Drawing.Point(3, 9)
        Me.lblIndicatorSet.Name = "lblIndicatorSet"
        Me.lblIndicatorSet.Size = New System.Drawing.Size(84, 13)
        Me.lblIndicatorSet.TabIndex = 0
        Me.lblIndicatorSet.Text = "Indicator Set:"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(229, 261)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 32)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(331, 261)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 32)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label1.Location = New System.Drawing.Point(93, 90)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(334, 168)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "        Clicking OK will cause any existing icons to be removed and" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        replaced with the default" &
    "s for the selected indicator set"
        '
        'grpDefaultValueRange
        '
        Me.grpDefaultValueRange.Controls.Add(Me.lblRangeTo)
        Me.grpDefaultValueRange.Controls.Add(Me.intRangeEnd)
        Me.grpDefaultValueRange.Controls.Add(Me.intRangeStart)
        Me.grpDefaultValueRange.Location = New System.Drawing.Point(93, 33)
        Me.grpDefaultValueRange.Name = "grpDefaultValueRange"
        Me.grpDefaultValueRange.Size = New System.Drawing.Size(332, 54)
        Me.grpDefaultValueRange.TabIndex = 5
        Me.grpDefaultValueRange.TabStop = False
        Me.grpDefaultValueRange.Text = "Default Value Range"
        '
        'lblRangeTo
        '
        Me.lblRangeTo.AutoSize = True
        Me.lblRangeTo.Location = New System.Drawing.Point(157, 26)
        Me.lblRangeTo.Name = "lblRangeTo"
        Me.lblRangeTo.Size = New System.Drawing.Size(19, 13)
        Me.lblRangeTo.TabIndex = 2
        Me.lblRangeTo.Text = "To"
        '
        'intRangeEnd
        '
        Me.intRangeEnd.Location = New System.Drawing.Point(188, 23)
        Me.intRangeEnd.MaxValue = Nothing
        Me.intRangeEnd.MinValue = Nothing
        Me.intRangeEnd.Name = "intRangeEnd"
        Me.intRangeEnd.Size = New System.Drawing.Size(139, 21)
        Me.intRangeEnd.TabIndex = 1
        Me.intRangeEnd.Text = "100"
        Me.intRangeEnd.Value = 100
        Me.intRangeEnd.ValueType = Janus.Windows.GridEX.NumericEditValueType.Int32
        '
        'intRangeStart
        '
        Me.intRangeStart.Location = New System.Drawing.Point(7, 23)
        Me.intRangeStart.MaxValue = Nothing
        Me.intRangeStart.MinValue = Nothing
        Me.intRangeStart.Name = "intRangeStart"
        Me.intRangeStart.Size = New System.Drawing.Size(139, 21)
        Me.intRangeStart.TabIndex = 0
        Me.intRangeStart.Text = "0"
        Me.intRangeStart.Value = 0
        Me.intRangeStart.ValueType = Janus.Windows.GridEX.NumericEditValueType.Int32
        '
        'FensalixIndicatorIconPreview1
        '
        Me.FensalixIndicatorIconPreview1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FensalixIndicatorIconPreview1.CaptionWhenNoIndicatorIconsToPreview = "Please check that you have selected a default icon set"
        Me.FensalixIndicatorIconPreview1.Location = New System.Drawing.Point(6, 124)
        Me.FensalixIndicatorIconPreview1.Name = "FensalixIndicatorIconPreview1"
        Me.FensalixIndicatorIconPreview1.Size = New System.Drawing.Size(421, 131)
        Me.FensalixIndicatorIconPreview1.TabIndex = 6
        '
        'FENSALIXDefaultIndicatorIconsFromSetForm
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(433, 299)
        Me.Controls.Add(Me.FensalixIndicatorIconPreview1)
        Me.Controls.Add(Me.grpDefaultValueRange)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.cboIndicatorSet)
        Me.Controls.Add(Me.lblIndicatorSet)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "FENSALIXDefaultIndicatorIconsFromSetForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Default Icons"
        CType(Me.cboIndicatorSet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDefaultValueRange.ResumeLayout(False)
        Me.grpDefaultValueRange.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboIndicatorSet As EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnCombo
    Friend WithEvents lblIndicatorSet As System.Windows.Forms.Label
    Friend WithEvents btnOK As EvlaVan.TorbeRel.BrivaBex.FENSALIXButton
    Friend WithEvents btnCancel As EvlaVan.TorbeRel.BrivaBex.FENSALIXButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents grpDefaultValueRange As System.Windows.Forms.GroupBox
    Friend WithEvents lblRangeTo As System.Windows.Forms.Label
    Friend WithEvents intRangeEnd As EvlaVan.TorbeRel.BrivaBex.FENSALIXNumericEditBox
    Friend WithEvents intRangeStart As EvlaVan.TorbeRel.BrivaBex.FENSALIXNumericEditBox
    Friend WithEvents FensalixIndicatorIconPreview1 As EvlaVan.TorbeRel.BrivaBex.FENSALIXIndicatorIconPreview
End Class
