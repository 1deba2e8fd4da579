<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class stepWebDetails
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboWebSite = New EvlaVan.TorreNo.iwWebsiteCombo
        Me.Label2 = New System.Windows.Forms.Label
        Me.chkWinAuth = New EvlaVan.TorreNo.iwCheckBox
        Me.lblWeb = New System.Windows.Forms.Label
        Me.txtWebPath = New EvlaVan.TorreNo.iwFolderPath
        Me.Label4 = New EvlaVan.TorreNo.iwLabel
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(50, 69)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 13)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Web API:"
        '
        'cboWebSite
        '
        Me.cboWebSite.FriendlyName = "Web site"
        Me.cboWebSite.InstallVar = "$WebSiteID"
        Me.cboWebSite.IsRequired = True
        Me.cboWebSite.Location = New System.Drawing.Point(195, 64)
        Me.cboWebSite.Name = "cboWebSite"
        Me.cboWebSite.Size = New System.Drawing.Size(154, 21)
        Me.cboWebSite.TabIndex = 15
        Me.cboWebSite.ValidateIIS6MetabaseInstalled = True
        Me.cboWebSite.ValidateWebServiceHTTPActivationInstalled = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(50, 126)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(148, 13)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Use Windows Authentication:"
        Me.Label2.Visible = False
        '
        'chkWinAuth
        '
        Me.chkWinAuth.FriendlyName = "Use Windows Authentication"
        Me.chkWinAuth.InstallVar = "$WebUseWinAuth"
        Me.chkWinAuth.Location = New System.Drawing.Point(204, 121)
        Me.chkWinAuth.Name = "chkWinAuth"
        Me.chkWinAuth.Size = New System.Drawing.Size(15, 23)
        Me.chkWinAuth.TabIndex = 13
        Me.chkWinAuth.Visible = False
        '
        'lblWeb
        '
        Me.lblWeb.AutoSize = True
        Me.lblWeb.Location = New System.Drawing.Point(50, 97)
        Me.lblWeb.Name = "lblWeb"
        Me.lblWeb.Size = New System.Drawing.Size(92, 13)
        Me.lblWeb.TabIndex = 8
        Me.lblWeb.Text = "API Files location:"
        '
        'txtWebPath
        '
        Me.txtWebPath.BackColor = System.Drawing.Color.Transparent
        Me.txtWebPath.CheckPathExists = True
        Me.txtWebPath.ConvertPathForX86 = False
        Me.txtWebPath.CreatePathIfNotExists = False
        Me.txtWebPath.DefaultPath = "C:\inetpub\wwwroot\ProAPI"
        Me.txtWebPath.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWebPath.FriendlyName = "Web Files"
        Me.txtWebPath.InstallVar = "$WebPath"
        Me.txtWebPath.IsRequired = True
        Me.txtWebPath.Location = New System.Drawing.Point(195, 93)
        Me.txtWebPath.Name = "txtWebPath"
        Me.txtWebPath.ResolveProgramFilesPath = False
        Me.txtWebPath.Size = New System.Drawing.Size(486, 24)
        Me.txtWebPath.TabIndex = 9
        '
        'Label4
        '
        Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(25, 29)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(348, 13)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = "Enter the details for the location of the $ProductName web application."
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'stepWebDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CheckRequirements = True
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboWebSite)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtWebPath)
        Me.Controls.Add(Me.chkWinAuth)
        Me.Controls.Add(Me.lblWeb)
        Me.DeploymentComponent = ""
        Me.Name = "stepWebDetails"
        Me.StepDescription = ""
        Me.StepName = "Web API Details"
        Me.Controls.SetChildIndex(Me.lblWeb, 0)
        Me.Controls.SetChildIndex(Me.chkWinAuth, 0)
        Me.Controls.SetChildIndex(Me.txtWebPath, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.cboWebSite, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.lblLinkInstallInstructions, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Protected WithEvents lblWeb As System.Windows.Forms.Label
    Protected WithEvents txtWebPath As EvlaVan.TorreNo.iwFolderPath
    Protected WithEvents Label2 As System.Windows.Forms.Label
    Protected WithEvents chkWinAuth As EvlaVan.TorreNo.iwCheckBox
    Protected WithEvents Label1 As System.Windows.Forms.Label
    Protected WithEvents cboWebSite As EvlaVan.TorreNo.iwWebsiteCombo
    Protected WithEvents Label4 As EvlaVan.TorreNo.iwLabel

End Class
