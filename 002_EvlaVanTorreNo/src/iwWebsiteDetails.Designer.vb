<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class iwWebsiteDetails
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
        Me.lblEnableSSL = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkEnableSSL = New EvlaVan.TorreNo.iwCheckBox
        Me.cboWebSite = New EvlaVan.TorreNo.iwWebsiteCombo
        Me.txtWebPath = New EvlaVan.TorreNo.iwWebFolderPath
        Me.chkIISUseWinAuth = New EvlaVan.TorreNo.iwCheckBox
        Me.SuspendLayout()
        '
        'lblEnableSSL
        '
        Me.lblEnableSSL.AutoSize = True
        Me.lblEnableSSL.Location = New System.Drawing.Point(435, 59)
        Me.lblEnableSSL.Name = "lblEnableSSL"
        Me.lblEnableSSL.Size = New System.Drawing.Size(190, 13)
        Me.lblEnableSSL.TabIndex = 6
        Me.lblEnableSSL.Text = "Enable SSL in IIS for the Web Service:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(116, 59)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(273, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Use Windows Authentication in IIS for Web Application:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(3, 34)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Location of Files:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Web Site:"
        '
        'chkEnableSSL
        '
        Me.chkEnableSSL.AutoSize = True
        Me.chkEnableSSL.FriendlyName = "Enable SSL in IIS"
        Me.chkEnableSSL.InstallVar = "$WebServiceEnableSSL"
        Me.chkEnableSSL.Location = New System.Drawing.Point(631, 56)
        Me.chkEnableSSL.Name = "chkEnableSSL"
        Me.chkEnableSSL.Size = New System.Drawing.Size(21, 18)
        Me.chkEnableSSL.TabIndex = 7
        '
        'cboWebSite
        '
        Me.cboWebSite.FriendlyName = "Web Site"
        Me.cboWebSite.InstallVar = "$WebSiteID"
        Me.cboWebSite.IsRequired = True
        Me.cboWebSite.Location = New System.Drawing.Point(119, 3)
        Me.cboWebSite.Name = "cboWebSite"
        Me.cboWebSite.Size = New System.Drawing.Size(167, 21)
        Me.cboWebSite.TabIndex = 1
        Me.cboWebSite.ValidateIIS6MetabaseInstalled = True
        Me.cboWebSite.ValidateWebServiceHTTPActivationInstalled = False
        '
        'txtWebPath
        '
        Me.txtWebPath.BackColor = System.Drawing.Color.Transparent
        Me.txtWebPath.CheckPathExists = True
        Me.txtWebPath.ConvertPathForX86 = False
        Me.txtWebPath.CreatePathIfNotExists = True
        Me.txtWebPath.DefaultWebPath = "$ProgramFilesx86Path\EvlaVan\$ProductName\Web Application"
        Me.txtWebPath.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWebPath.FriendlyName = "Location of Web Application Files"
        Me.txtWebPath.IsRequired = True
        Me.txtWebPath.Location = New System.Drawing.Point(119, 29)
        Me.txtWebPath.Name = "txtWebPath"
        Me.txtWebPath.ResolveProgramFilesPath = False
        Me.txtWebPath.Size = New System.Drawing.Size(539, 23)
        Me.txtWebPath.TabIndex = 3
        Me.txtWebPath.WebPathInstallVar = "$WebPath"
        Me.txtWebPath.WebServicePathInstallVar = "$WebServicePath"
        Me.txtWebPath.WebServicePathSubDirectoryName = "$ProductNameWebService"
        Me.txtWebPath.WebSSRSPathInstallVar = "$WebSSRSPath"
        Me.txtWebPath.WebSSRSPathSubDirectoryName = "$ProductNameSSRS"
        '
        'chkIISUseWinAuth
        '
        Me.chkIISUseWinAuth.AutoSize = True
        Me.chkIISUseWinAuth.FriendlyName = "Use Windows Authentication in IIS for Web Application"
        Me.chkIISUseWinAuth.InstallVar = "$WebUseWinAuth"
        Me.chkIISUseWinAuth.Location = New System.Drawing.Point(395, 56)
        Me.chkIISUseWinAuth.Name = "chkIISUseWinAuth"
        Me.chkIISUseWinAuth.Size = New System.Drawing.Size(21, 18)
        Me.chkIISUseWinAuth.TabIndex = 5
        '
        'iwWebsiteDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.chkEnableSSL)
        Me.Controls.Add(Me.lblEnableSSL)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboWebSite)
        Me.Controls.Add(Me.txtWebPath)
        Me.Controls.Add(Me.chkIISUseWinAuth)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "iwWebsiteDetails"
        Me.Size = New System.Drawing.Size(663, 79)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Protected WithEvents lblEnableSSL As System.Windows.Forms.Label
    Protected WithEvents Label3 As System.Windows.Forms.Label
    Protected WithEvents Label2 As System.Windows.Forms.Label
    Protected WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents chkEnableSSL As EvlaVan.TorreNo.iwCheckBox
    Public WithEvents cboWebSite As EvlaVan.TorreNo.iwWebsiteCombo
    Public WithEvents txtWebPath As EvlaVan.TorreNo.iwWebFolderPath
    Public WithEvents chkIISUseWinAuth As EvlaVan.TorreNo.iwCheckBox

End Class
