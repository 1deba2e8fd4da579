<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FENSALIXBaseSearchForm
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
        pnlBottom = New System.Windows.Forms.Panel()
        btnCancel = New FENSALIXButton()
        btnOK = New FENSALIXButton()
        pnlBottom.SuspendLayout()
        SuspendLayout()
        ' 
        ' pnlBottom
        ' 
        pnlBottom.Controls.Add(btnCancel)
        pnlBottom.Controls.Add(btnOK)
        pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        pnlBottom.Location = New System.Drawing.Point(3, 359)
        pnlBottom.Name = "pnlBottom"
        pnlBottom.Size = New System.Drawing.Size(444, 39)
        pnlBottom.TabIndex = 1
        ' 
        ' btnCancel
        ' 
        btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        btnCancel.Location = New System.Drawing.Point(345, 4)
        btnCancel.Name = "btnCancel"
        btnCancel.Size = New System.Drawing.Size(96, 32)
        btnCancel.TabIndex = 1
        btnCancel.Text = "&Cancel"
        btnCancel.ToolTipText = "Discard the selection and close the form."
        ' 
        ' btnOK
        ' 
        btnOK.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        btnOK.Location = New System.Drawing.Point(243, 4)
        btnOK.Name = "btnOK"
        btnOK.Size = New System.Drawing.Size(96, 32)
        btnOK.TabIndex = 0
        btnOK.Text = "&OK"
        btnOK.ToolTipText = "Select current record and close the form."
        ' 
        ' FENSALIXBaseSearchForm
        ' 
        AutoScaleDimensions = New System.Drawing.SizeF(6F, 13F)
        AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        ClientSize = New System.Drawing.Size(450, 401)
        Controls.Add(pnlBottom)
        Name = "FENSALIXBaseSearchForm"
        Text = "FENSALIXBaseSerachForm"
        pnlBottom.ResumeLayout(False)
        ResumeLayout(False)

    End Sub

    Public WithEvents pnlBottom As System.Windows.Forms.Panel
    Public WithEvents btnOK As FENSALIXButton
    Public WithEvents btnCancel As FENSALIXButton
End Class
