<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXCriteriaFormForNumbers
    Inherits CCCbaseCriteriaForm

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
        Dim ControlExtensionProperites1 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites
        Dim ControlExtensionProperites2 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites
        Dim ControlExtensionProperites3 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites
        Dim ControlExtensionProperites4 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites
        Dim ControlExtensionProperites5 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites
        Dim ControlExtensionProperites6 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites
        Me.FensalixGroupBox1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.optBlank = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.txtEquals = New EvlaVan.TorbeRel.BrivaBex.FENSALIXNumericEditBox()
        Me.txtAfter = New EvlaVan.TorbeRel.BrivaBex.FENSALIXNumericEditBox()
        Me.txtBefore = New EvlaVan.TorbeRel.BrivaBex.FENSALIXNumericEditBox()
        Me.txtBetweenEnd = New EvlaVan.TorbeRel.BrivaBex.FENSALIXNumericEditBox()
        Me.txtBetweenStart = New EvlaVan.TorbeRel.BrivaBex.FENSALIXNumericEditBox()
        Me.optEquals = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optAfter = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optBefore = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.optBetween = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        CType(Me.FensalixGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FensalixGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(5, 409)
        '
        'FensalixGroupBox1
        '
        Me.FensalixGroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FensalixGroupBox1.BindableValue = Nothing
        Me.FensalixGroupBox1.Controls.Add(Me.optBlank)
        Me.FensalixGroupBox1.Controls.Add(Me.txtEquals)
        Me.FensalixGroupBox1.Controls.Add(Me.txtAfter)
        Me.FensalixGroupBox1.Controls.Add(Me.txtBefore)
        Me.FensalixGroupBox1.Controls.Add(Me.txtBetweenEnd)
        Me.FensalixGroupBox1.Controls.Add(Me.txtBetweenStart)
        Me.FensalixGroupBox1.Controls.Add(Me.optEquals)
        Me.FensalixGroupBox1.Controls.Add(Me.optAfter)
        Me.FensalixGroupBox1.Controls.Add(Me.optBefore)
        Me.FensalixGroupBox1.Controls.Add(Me.Label1)
        Me.FensalixGroupBox1.Controls.Add(Me.optBetween)
        Me.FensalixGroupBox1.Location = New System.Drawing.Point(6, 6)
        Me.FensalixGroupBox1.Name = "FensalixGroupBox1"
        Me.FensalixGroupBox1.Size = New System.Drawing.Size(472, 228)
        Me.FensalixGroupBox1.TabIndex = 1002
        Me.FensalixGroupBox1.Tag = ControlExtensionProperites1
        Me.FensalixGroupBox1.Text = "Show Data"
        '
        'optBlank
        '
        Me.optBlank.Location = New System.Drawing.Point(17, 63)
        Me.optBlank.Name = "optBlank"
        Me.optBlank.Size = New System.Drawing.Size(107, 23)
        Me.optBlank.TabIndex = 14
        Me.optBlank.Tag = ControlExtensionProperites2
        Me.optBlank.Text = "Blank"
        '
        'txtEquals
        '
        Me.txtEquals.Location = New System.Drawing.Point(130, 21)
        Me.txtEquals.MaxValue = Nothing
        Me.txtEquals.MinValue = Nothing
        Me.txtEquals.Name = "txtEquals"
        Me.txtEquals.Size = New System.Drawing.Size(75, 21)
        Me.txtEquals.TabIndex = 13
        Me.txtEquals.Text = "0.00"
        Me.txtEquals.Value = New Decimal(0)
        '
        'txtAfter
        '
        Me.txtAfter.Location = New System.Drawing.Point(130, 187)
        Me.txtAfter.MaxValue = Nothing
        Me.txtAfter.MinValue = Nothing
        Me.txtAfter.Name = "txtAfter"
        Me.txtAfter.Size = New System.Drawing.Size(75, 21)
        Me.txtAfter.TabIndex = 12
        Me.txtAfter.Text = "0.00"
        Me.txtAfter.Value = New Decimal(0)
        '
        'txtBefore
        '
        Me.txtBefore.Location = New System.Drawing.Point(130, 143)
        Me.txtBefore.MaxValue = Nothing
        Me.txtBefore.MinValue = Nothing
        Me.txtBefore.Name = "txtBefore"
        Me.txtBefore.Size = New System.Drawing.Size(75, 21)
        Me.txtBefore.TabIndex = 11
        Me.txtBefore.Text = "0.00"
        Me.txtBefore.Value = New Decimal(0)
        '
        'txtBetweenEnd
        '
        Me.txtBetweenEnd.Location = New System.Drawing.Point(242, 106)
        Me.txtBetweenEnd.MaxValue = Nothing
        Me.txtBetweenEnd.MinValue = Nothing
        Me.txtBetweenEnd.Name = "txtBetweenEnd"
        Me.txtBetweenEnd.Size = New System.Drawing.Size(75, 21)
        Me.txtBetweenEnd.TabIndex = 10
        Me.txtBetweenEnd.Text = "0.00"
        Me.txtBetweenEnd.Value = New Decimal(0)
        '
        'txtBetweenStart
        '
        Me.txtBetweenStart.Location = New System.Drawing.Point(130, 106)
        Me.txtBetweenStart.MaxValue = Nothing
        Me.txtBetweenStart.MinValue = Nothing
        Me.txtBetweenStart.Name = "txtBetweenStart"
        Me.txtBetweenStart.Size = New System.Drawing.Size(75, 21)
        Me.txtBetweenStart.TabIndex = 9
        Me.txtBetweenStart.Text = "0.00"
        Me.txtBetweenStart.Value = New Decimal(0)
        '
        'optEquals
        '
        Me.optEquals.Checked = True
        Me.optEquals.Location = New System.Drawing.Point(17, 20)
        Me.optEquals.Name = "optEquals"
        Me.optEquals.Size = New System.Drawing.Size(107, 23)
        Me.optEquals.TabIndex = 8
        Me.optEquals.TabStop = True
        Me.optEquals.Tag = ControlExtensionProperites3
        Me.optEquals.Text = "Equals"
        '
        'optAfter
        '
        Me.optAfter.Location = New System.Drawing.Point(17, 186)
        Me.optAfter.Name = "optAfter"
        Me.optAfter.Size = New System.Drawing.Size(107, 23)
        Me.optAfter.TabIndex = 6
        Me.optAfter.Tag = ControlExtensionProperites4
        Me.optAfter.Text = "Greater than"
        '
        'optBefore
        '
        Me.optBefore.Location = New System.Drawing.Point(17, 143)
        Me.optBefore.Name = "optBefore"
        Me.optBefore.Size = New System.Drawing.Size(107, 23)
        Me.optBefore.TabIndex = 4
        Me.optBefore.Tag = ControlExtensionProperites5
        Me.optBefore.Text = "Less than"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(211, 110)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(25, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "and"
        '
        'optBetween
        '
        Me.optBetween.Location = New System.Drawing.Point(17, 104)
        Me.optBetween.Name = "optBetween"
        Me.optBetween.Size = New System.Drawing.Size(107, 23)
        Me.optBetween.TabIndex = 0
        Me.optBetween.Tag = ControlExtensionProperites6
        Me.optBetween.Text = "Between"
        '
        'FENSALIXCriteriaFormForNumbers
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(484, 323)
        Me.Controls.Add(Me.FensalixGroupBox1)
        Me.Name = "FENSALIXCriteriaFormForNumbers"
        Me.Controls.SetChildIndex(Me.btnClear, 0)
        Me.Controls.SetChildIndex(Me.FensalixGroupBox1, 0)
        CType(Me.FensalixGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FensalixGroupBox1.ResumeLayout(False)
        Me.FensalixGroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents FensalixGroupBox1 As EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox
    Public WithEvents optEquals As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Public WithEvents optAfter As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Public WithEvents optBefore As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents optBetween As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Friend WithEvents txtEquals As EvlaVan.TorbeRel.BrivaBex.FENSALIXNumericEditBox
    Friend WithEvents txtAfter As EvlaVan.TorbeRel.BrivaBex.FENSALIXNumericEditBox
    Friend WithEvents txtBefore As EvlaVan.TorbeRel.BrivaBex.FENSALIXNumericEditBox
    Friend WithEvents txtBetweenEnd As EvlaVan.TorbeRel.BrivaBex.FENSALIXNumericEditBox
    Friend WithEvents txtBetweenStart As EvlaVan.TorbeRel.BrivaBex.FENSALIXNumericEditBox
    Public WithEvents optBlank As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
End Class
