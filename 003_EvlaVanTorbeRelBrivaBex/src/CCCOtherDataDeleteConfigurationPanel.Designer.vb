<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCOtherDataDeleteConfigurationPanel
    Inherits CCCbaseActionConfigurationPanel(Of EvlaVan.TorbeRel.VallaDor.FENSALIXOtherDataDeleteActionData)

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(disposing As Boolean)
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
        Me.chkImport = New CCCCheckBox()
        Me.chkTaskHistory = New CCCCheckBox()
        Me.chkScript = New CCCCheckBox()
        Me.grpDeleteOptions = New CCCGroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtLength = New CCCIntegerUpDown()
        Me.grpLengthOfTime = New CCCGroupBox()
        CType(Me.grpDeleteOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDeleteOptions.SuspendLayout()
        CType(Me.grpLengthOfTime, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLengthOfTime.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkImport
        '
        Me.chkImport.Location = New System.Drawing.Point(9, 41)
        Me.chkImport.Name = "chkImport"
        Me.chkImport.Size = New System.Drawing.Size(130, 23)
        Me.chkImport.TabIndex = 2
        Me.chkImport.Text = "Import Log History"
        '
        'chkTaskHistory
        '
        Me.chkTaskHistory.Location = New System.Drawing.Point(9, 63)
        Me.chkTaskHistory.Name = "chkTaskHistory"
        Me.chkTaskHistory.Size = New System.Drawing.Size(130, 23)
        Me.chkTaskHistory.TabIndex = 1
        Me.chkTaskHistory.Text = "Task History"
        '
        'chkScript
        '
        Me.chkScript.Location = New System.Drawing.Point(9, 19)
        Me.chkScript.Name = "chkScript"
        Me.chkScript.Size = New System.Drawing.Size(101, 23)
        Me.chkScript.TabIndex = 0
        Me.chkScript.Text = "Script History"
        '
        'grpDeleteOptions
        '
        Me.grpDeleteOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpDeleteOptions.BindableValue = Nothing
        Me.grpDeleteOptions.Controls.Add(Me.chkImport)
        Me.grpDeleteOptions.Controls.Add(Me.chkTaskHistory)
        Me.grpDeleteOptions.Controls.Add(Me.chkScript)
        Me.grpDeleteOptions.Location = New System.Drawing.Point(3, 3)
        Me.grpDeleteOptions.Name = "grpDeleteOptions"
        Me.grpDeleteOptions.Size = New System.Drawing.Size(468, 111)
        Me.grpDeleteOptions.TabIndex = 1
        Me.grpDeleteOptions.Text = "Delete ..."
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.Label3.Location = New System.Drawing.Point(246, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(216, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "NOTE:  Set value to be 0 will delete all data."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(128, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "month(s)"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "older than:"
        '
        'txtLength
        '
        Me.txtLength.Location = New System.Drawing.Point(69, 19)
        Me.txtLength.Maximum = Integer.MaxValue
        Me.txtLength.Minimum = Integer.MinValue
        Me.txtLength.Name = "txtLength"
        Me.txtLength.Size = New System.Drawing.Size(53, 20)
        Me.txtLength.TabIndex = 5
        Me.txtLength.Value = 1
        '
        'grpLengthOfTime
        '
        Me.grpLengthOfTime.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpLengthOfTime.BindableValue = Nothing
        Me.grpLengthOfTime.Controls.Add(Me.Label3)
        Me.grpLengthOfTime.Controls.Add(Me.Label2)
        Me.grpLengthOfTime.Controls.Add(Me.Label1)
        Me.grpLengthOfTime.Controls.Add(Me.txtLength)
        Me.grpLengthOfTime.Location = New System.Drawing.Point(3, 120)
        Me.grpLengthOfTime.Name = "grpLengthOfTime"
        Me.grpLengthOfTime.Size = New System.Drawing.Size(468, 54)
        Me.grpLengthOfTime.TabIndex = 2
        Me.grpLengthOfTime.Text = "Length of Time"
        '
        'CCCOtherDataDeleteConfigurationPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpLengthOfTime)
        Me.Controls.Add(Me.grpDeleteOptions)
        Me.Name = "CCCOtherDataDeleteConfigurationPanel"
        Me.Size = New System.Drawing.Size(474, 226)
        CType(Me.grpDeleteOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDeleteOptions.ResumeLayout(False)
        CType(Me.grpLengthOfTime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLengthOfTime.ResumeLayout(False)
        Me.grpLengthOfTime.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkImport As CCCCheckBox
    Friend WithEvents chkTaskHistory As CCCCheckBox
    Friend WithEvents chkScript As CCCCheckBox
    Friend WithEvents grpDeleteOptions As CCCGroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtLength As CCCIntegerUpDown
    Friend WithEvents grpLengthOfTime As CCCGroupBox
End Class
