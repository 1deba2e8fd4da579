<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class stepWelcome
    Inherits EvlaVan.TorreNo.baseSetupWizardStep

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
        Me.lblWelcome1 = New EvlaVan.TorreNo.iwLabel()
        Me.lblWelcome2 = New EvlaVan.TorreNo.iwLabel()
        Me.Label3 = New EvlaVan.TorreNo.iwLabel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New EvlaVan.TorreNo.iwChooseInstallOrUpgrade()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblWelcome1
        '
        Me.lblWelcome1.AutoSize = True
        Me.lblWelcome1.Location = New System.Drawing.Point(39, 151)
        Me.lblWelcome1.Name = "lblWelcome1"
        Me.lblWelcome1.Size = New System.Drawing.Size(286, 13)
        Me.lblWelcome1.TabIndex = 0
        Me.lblWelcome1.Text = "Welcome to the new $ProductName $ActiveInstall Wizard."
        '
        'lblWelcome2
        '
        Me.lblWelcome2.AutoSize = True
        Me.lblWelcome2.Location = New System.Drawing.Point(39, 184)
        Me.lblWelcome2.Name = "lblWelcome2"
        Me.lblWelcome2.Size = New System.Drawing.Size(499, 13)
        Me.lblWelcome2.TabIndex = 1
        Me.lblWelcome2.Text = "This wizard will step you through the process of installing/upgrading $ProductNam" & _
            "e to version $Version"
        Me.lblWelcome2.UseMnemonic = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(39, 216)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(287, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Please read any release notes carefully before continuing."
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = Global.ProAPIInstaller.My.Resources.Resources.ProAPI_logo
        Me.PictureBox1.Location = New System.Drawing.Point(42, 35)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(282, 84)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 3
        Me.PictureBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(42, 254)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(517, 112)
        Me.Label1.TabIndex = 4
        '
        'stepWelcome
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblWelcome2)
        Me.Controls.Add(Me.lblWelcome1)
        Me.Name = "stepWelcome"
        Me.StepDescription = ""
        Me.StepName = "Welcome"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblWelcome1 As EvlaVan.TorreNo.iwLabel
    Friend WithEvents lblWelcome2 As EvlaVan.TorreNo.iwLabel
    Friend WithEvents Label3 As EvlaVan.TorreNo.iwLabel
    Protected Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As EvlaVan.TorreNo.iwChooseInstallOrUpgrade

End Class
