<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCbaseDialogFormWithButtons
    Inherits FENSALIXBaseDialogForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Overloads Sub Dispose(ByVal disposing As Boolean)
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
        btnCancel = new FENSALIXButton()
        Panel1 = new System.Windows.Forms.Panel()
        btnOK = new FENSALIXButton()
        Panel1.SuspendLayout()
        SuspendLayout()
        ' 
        ' btnCancel
        ' 
        btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        btnCancel.Location = New System.Drawing.Point(255, 3)
        btnCancel.Name = "btnCancel"
        btnCancel.Size = New System.Drawing.Size(96, 32)
        btnCancel.TabIndex = 2
        btnCancel.Text = "&Cancel"
        ' 
        ' Panel1
        ' 
        Panel1.BackColor = System.Drawing.Color.Transparent
        Panel1.Controls.Add(btnOK)
        Panel1.Controls.Add(btnCancel)
        Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Panel1.Location = New System.Drawing.Point(3, 197)
        Panel1.Margin = New System.Windows.Forms.Padding(0)
        Panel1.Name = "Panel1"
        Panel1.Size = New System.Drawing.Size(354, 38)
        Panel1.TabIndex = 1000
        ' 
        ' btnOK
        ' 
        btnOK.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        btnOK.Location = New System.Drawing.Point(153, 3)
        btnOK.Name = "btnOK"
        btnOK.Size = New System.Drawing.Size(96, 32)
        btnOK.TabIndex = 1
        btnOK.Text = "&OK"
        ' 
        ' CCCbaseDialogFormWithButtons
        ' 
        AcceptButton = btnOK
        AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        CancelButton = btnCancel
        ClientSize = New System.Drawing.Size(360, 238)
        Controls.Add(Panel1)
        Name = "CCCbaseDialogFormWithButtons"
        Text = "CCCbaseDialogFormWithButtons"
        Panel1.ResumeLayout(False)
        ResumeLayout(False)
    End Sub

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Private WithEvents btnCancel As FENSALIXButton
    Private WithEvents btnOK As FENSALIXButton
End Class
