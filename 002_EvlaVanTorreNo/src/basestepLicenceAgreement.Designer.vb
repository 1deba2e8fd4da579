<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class basestepLicenceAgreement
    Inherits baseSetupWizardStep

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
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.chkAgree = New Janus.Windows.EditControls.UICheckBox()
        Me.lblReadStatement = New EvlaVan.TorreNo.iwLabel()
        Me.lblLicenceAgreementLink = New System.Windows.Forms.LinkLabel()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.Image = My.Resources.Resources.advanced_about
        Me.PictureBox1.Location = New System.Drawing.Point(3, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(698, 88)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 3
        Me.PictureBox1.TabStop = False
        '
        'chkAgree
        '
        Me.chkAgree.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAgree.Location = New System.Drawing.Point(17, 150)
        Me.chkAgree.Name = "chkAgree"
        Me.chkAgree.ShowFocusRectangle = False
        Me.chkAgree.Size = New System.Drawing.Size(490, 27)
        Me.chkAgree.TabIndex = 1
        Me.chkAgree.Text = "By selecting this box, I agree to the 'Licence Agreement' set forth by Fabrikam f" &
    "or this product."
        '
        'lblReadStatement
        '
        Me.lblReadStatement.AutoSize = True
        Me.lblReadStatement.Location = New System.Drawing.Point(14, 116)
        Me.lblReadStatement.Name = "lblReadStatement"
        Me.lblReadStatement.Size = New System.Drawing.Size(444, 13)
        Me.lblReadStatement.TabIndex = 0
        Me.lblReadStatement.Text = "This product requires agreement to the Fabrikam terms and conditions prior to ins" &
    "tallation."
        '
        'lblLicenceAgreementLink
        '
        Me.lblLicenceAgreementLink.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLicenceAgreementLink.Location = New System.Drawing.Point(208, 151)
        Me.lblLicenceAgreementLink.Name = "lblLicenceAgreementLink"
        Me.lblLicenceAgreementLink.Size = New System.Drawing.Size(98, 27)
        Me.lblLicenceAgreementLink.TabIndex = 2
        Me.lblLicenceAgreementLink.TabStop = True
        Me.lblLicenceAgreementLink.Text = "Licence Agreement"
        Me.lblLicenceAgreementLink.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'basestepLicenceAgreement
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.lblLicenceAgreementLink)
        Me.Controls.Add(Me.lblReadStatement)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.chkAgree)
        Me.DeploymentComponent = ""
        Me.Name = "basestepLicenceAgreement"
        Me.StepDescription = "Read and accept the terms of the Software Licence Agreement to continue"
        Me.StepName = "Licence Agreement"
        Me.Controls.SetChildIndex(Me.chkAgree, 0)
        Me.Controls.SetChildIndex(Me.PictureBox1, 0)
        Me.Controls.SetChildIndex(Me.lblLinkInstallInstructions, 0)
        Me.Controls.SetChildIndex(Me.lblReadStatement, 0)
        Me.Controls.SetChildIndex(Me.lblLicenceAgreementLink, 0)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Protected Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents chkAgree As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents lblReadStatement As iwLabel
    Friend WithEvents lblLicenceAgreementLink As System.Windows.Forms.LinkLabel
End Class
