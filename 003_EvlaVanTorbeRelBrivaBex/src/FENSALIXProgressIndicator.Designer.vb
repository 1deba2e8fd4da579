<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXProgressIndicator
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Me.ProgressBarLoadingData = New System.Windows.Forms.ProgressBar()
        Me.lblElapsedTime = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblLoadingDataHeading = New System.Windows.Forms.Label()
        Me.lblLoadingData = New System.Windows.Forms.Label()
        Me.ProgressBarTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'ProgressBarLoadingData
        '
        Me.ProgressBarLoadingData.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBarLoadingData.Enabled = False
        Me.ProgressBarLoadingData.Location = New System.Drawing.Point(21, 122)
        Me.ProgressBarLoadingData.Name = "ProgressBarLoadingData"
        Me.ProgressBarLoadingData.Size = New System.Drawing.Size(279, 19)
        Me.ProgressBarLoadingData.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBarLoadingData.TabIndex = 14
        '
        'lblElapsedTime
        '
        Me.lblElapsedTime.BackColor = System.Drawing.Color.Transparent
        Me.lblElapsedTime.ForeColor = System.Drawing.Color.DimGray
        Me.lblElapsedTime.Location = New System.Drawing.Point(135, 103)
        Me.lblElapsedTime.Name = "lblElapsedTime"
        Me.lblElapsedTime.Size = New System.Drawing.Size(137, 13)
        Me.lblElapsedTime.TabIndex = 13
        Me.lblElapsedTime.Text = "0 minutes(s) 0 second(s)"
        Me.lblElapsedTime.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.DimGray
        Me.Label2.Location = New System.Drawing.Point(56, 103)
        Me.Label2.Margin = New System.Windows.Forms.Padding(3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(73, 13)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Elapsed Time:"
        '
        'lblLoadingDataHeading
        '
        Me.lblLoadingDataHeading.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLoadingDataHeading.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.lblLoadingDataHeading.Enabled = False
        Me.lblLoadingDataHeading.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoadingDataHeading.ForeColor = System.Drawing.Color.DimGray
        Me.lblLoadingDataHeading.Location = New System.Drawing.Point(22, 18)
        Me.lblLoadingDataHeading.Name = "lblLoadingDataHeading"
        Me.lblLoadingDataHeading.Size = New System.Drawing.Size(278, 28)
        Me.lblLoadingDataHeading.TabIndex = 10
        Me.lblLoadingDataHeading.Text = "Processing  Data  . . ."
        Me.lblLoadingDataHeading.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLoadingData
        '
        Me.lblLoadingData.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLoadingData.Enabled = False
        Me.lblLoadingData.ForeColor = System.Drawing.Color.Silver
        Me.lblLoadingData.Location = New System.Drawing.Point(23, 50)
        Me.lblLoadingData.Name = "lblLoadingData"
        Me.lblLoadingData.Size = New System.Drawing.Size(277, 46)
        Me.lblLoadingData.TabIndex = 11
        Me.lblLoadingData.Text = "Data is now being processed"
        Me.lblLoadingData.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ProgressBarTimer
        '
        '
        'ProgressIndicator
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ProgressBarLoadingData)
        Me.Controls.Add(Me.lblElapsedTime)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblLoadingDataHeading)
        Me.Controls.Add(Me.lblLoadingData)
        Me.Name = "ProgressIndicator"
        Me.Size = New System.Drawing.Size(320, 158)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ProgressBarLoadingData As ProgressBar
    Friend WithEvents lblElapsedTime As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents lblLoadingDataHeading As Label
    Friend WithEvents lblLoadingData As Label
    Friend WithEvents ProgressBarTimer As Timer
End Class
