<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXReportDataToUse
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
        Me.grpOnlineOffline = New Janus.Windows.EditControls.UIGroupBox()
        Me.optBoth = New Janus.Windows.EditControls.UIRadioButton()
        Me.optOffline = New Janus.Windows.EditControls.UIRadioButton()
        Me.optOnline = New Janus.Windows.EditControls.UIRadioButton()
        CType(Me.grpOnlineOffline, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOnlineOffline.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpOnlineOffline
        '
        Me.grpOnlineOffline.Controls.Add(Me.optBoth)
        Me.grpOnlineOffline.Controls.Add(Me.optOffline)
        Me.grpOnlineOffline.Controls.Add(Me.optOnline)
        Me.grpOnlineOffline.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpOnlineOffline.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpOnlineOffline.Location = New System.Drawing.Point(0, 0)
        Me.grpOnlineOffline.Name = "grpOnlineOffline"
        Me.grpOnlineOffline.Size = New System.Drawing.Size(297, 100)
        Me.grpOnlineOffline.TabIndex = 7
        Me.grpOnlineOffline.Text = "Use Live / Snapshotted data"
        '
        'optBoth
        '
        Me.optBoth.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optBoth.Location = New System.Drawing.Point(14, 65)
        Me.optBoth.Name = "optBoth"
        Me.optBoth.Size = New System.Drawing.Size(237, 23)
        Me.optBoth.TabIndex = 2
        Me.optBoth.Text = "Use Live and Snapshotted data"
        '
        'optOffline
        '
        Me.optOffline.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optOffline.Location = New System.Drawing.Point(14, 39)
        Me.optOffline.Name = "optOffline"
        Me.optOffline.Size = New System.Drawing.Size(237, 23)
        Me.optOffline.TabIndex = 1
        Me.optOffline.Text = "Use Snapshotted data"
        '
        'optOnline
        '
        Me.optOnline.Checked = True
        Me.optOnline.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optOnline.Location = New System.Drawing.Point(14, 14)
        Me.optOnline.Name = "optOnline"
        Me.optOnline.Size = New System.Drawing.Size(230, 23)
        Me.optOnline.TabIndex = 0
        Me.optOnline.TabStop = True
        Me.optOnline.Text = "Use Live data"
        '
        'FENSALIXReportDataToUse
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpOnlineOffline)
        Me.Name = "FENSALIXReportDataToUse"
        Me.Size = New System.Drawing.Size(297, 100)
        CType(Me.grpOnlineOffline, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOnlineOffline.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grpOnlineOffline As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents optOffline As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optOnline As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optBoth As Janus.Windows.EditControls.UIRadioButton

End Class
