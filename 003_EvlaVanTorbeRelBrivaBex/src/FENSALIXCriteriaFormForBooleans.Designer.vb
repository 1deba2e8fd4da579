<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXCriteriaFormForBooleans
    Inherits EvlaVan.TorbeRel.BrivaBex.CCCbaseCriteriaForm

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
        Me.FensalixGroupBox1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.optBlank = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optFalse = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optTrue = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        CType(Me.FensalixGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FensalixGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(5, 424)
        '
        'FensalixGroupBox1
        '
        Me.FensalixGroupBox1.BindableValue = Nothing
        Me.FensalixGroupBox1.Controls.Add(Me.optBlank)
        Me.FensalixGroupBox1.Controls.Add(Me.optFalse)
        Me.FensalixGroupBox1.Controls.Add(Me.optTrue)
        Me.FensalixGroupBox1.Location = New System.Drawing.Point(6, 6)
        Me.FensalixGroupBox1.Name = "FensalixGroupBox1"
        Me.FensalixGroupBox1.Size = New System.Drawing.Size(225, 117)
        Me.FensalixGroupBox1.TabIndex = 1001
        Me.FensalixGroupBox1.Text = "Show Data"
        '
        'optBlank
        '
        Me.optBlank.Location = New System.Drawing.Point(14, 82)
        Me.optBlank.Name = "optBlank"
        Me.optBlank.Size = New System.Drawing.Size(139, 23)
        Me.optBlank.TabIndex = 2
        Me.optBlank.Text = "Blank / Not Specified"
        '
        'optFalse
        '
        Me.optFalse.Location = New System.Drawing.Point(14, 53)
        Me.optFalse.Name = "optFalse"
        Me.optFalse.Size = New System.Drawing.Size(104, 23)
        Me.optFalse.TabIndex = 1
        Me.optFalse.Text = "False / No"
        '
        'optTrue
        '
        Me.optTrue.Checked = True
        Me.optTrue.Location = New System.Drawing.Point(14, 24)
        Me.optTrue.Name = "optTrue"
        Me.optTrue.Size = New System.Drawing.Size(104, 23)
        Me.optTrue.TabIndex = 0
        Me.optTrue.TabStop = True
        Me.optTrue.Text = "True / Yes"
        '
        'FENSALIXCriteriaFormForBooleans
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(484, 210)
        Me.Controls.Add(Me.FensalixGroupBox1)
        Me.Name = "FENSALIXCriteriaFormForBooleans"
        Me.Controls.SetChildIndex(Me.btnClear, 0)
        Me.Controls.SetChildIndex(Me.FensalixGroupBox1, 0)
        CType(Me.FensalixGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FensalixGroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents FensalixGroupBox1 As FENSALIXGroupBox
    Public WithEvents optBlank As FENSALIXRadioButton
    Public WithEvents optFalse As FENSALIXRadioButton
    Public WithEvents optTrue As FENSALIXRadioButton
End Class
