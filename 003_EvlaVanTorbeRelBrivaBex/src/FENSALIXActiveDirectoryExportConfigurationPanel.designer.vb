Imports EvlaVan.TorbeRel.VallaDor

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXActiveDirectoryExportConfigurationPanel
    Inherits CCCbaseActionConfigurationPanel(Of FENSALIXActiveDirectoryExportActionData)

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
        Dim cboDataSource_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXActiveDirectoryExportConfigurationPanel))
        Me.tabPowershellScript = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab()
        Me.pgDetails = New Janus.Windows.UI.Tab.UITabPage()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.lblSurname = New System.Windows.Forms.Label()
        Me.txtSurname = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtUsername = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.lblUsername = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.txtFirstnames = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.lblFirstnames = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.txtPassword = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtToAddress = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.lblToAddress = New System.Windows.Forms.Label()
        Me.txtOU = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.lblLPDALPath = New System.Windows.Forms.Label()
        Me.pgScriptTemplate = New Janus.Windows.UI.Tab.UITabPage()
        Me.txtScript = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.pnlDataSourceFilter = New EvlaVan.TorbeRel.BrivaBex.FENSALIXDataSourceFilter()
        Me.lblDataSource = New System.Windows.Forms.Label()
        Me.cboDataSource = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnCombo()
        CType(Me.tabPowershellScript, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPowershellScript.SuspendLayout()
        Me.pgDetails.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pgScriptTemplate.SuspendLayout()
        CType(Me.cboDataSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabPowershellScript
        '
        Me.tabPowershellScript.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabPowershellScript.BackColor = System.Drawing.Color.Transparent
        Me.tabPowershellScript.Location = New System.Drawing.Point(7, 169)
        Me.tabPowershellScript.Name = "tabPowershellScript"
        Me.tabPowershellScript.Size = New System.Drawing.Size(487, 158)
        Me.tabPowershellScript.TabIndex = 3
        Me.tabPowershellScript.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pgDetails, Me.pgScriptTemplate})
        Me.tabPowershellScript.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.VS2005
        '
        'pgDetails
        '
        Me.pgDetails.Controls.Add(Me.TableLayoutPanel1)
        Me.pgDetails.Controls.Add(Me.Label7)
        Me.pgDetails.Controls.Add(Me.txtToAddress)
        Me.pgDetails.Controls.Add(Me.lblToAddress)
        Me.pgDetails.Controls.Add(Me.txtOU)
        Me.pgDetails.Controls.Add(Me.lblLPDALPath)
        Me.pgDetails.Location = New System.Drawing.Point(1, 21)
        Me.pgDetails.Name = "pgDetails"
        Me.pgDetails.Padding = New System.Windows.Forms.Padding(3)
        Me.pgDetails.Size = New System.Drawing.Size(485, 136)
        Me.pgDetails.TabStop = True
        Me.pgDetails.Text = "Powershell Script Details"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel4, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel3, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 29)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(484, 62)
        Me.TableLayoutPanel1.TabIndex = 31
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel4.Controls.Add(Me.lblSurname)
        Me.Panel4.Controls.Add(Me.txtSurname)
        Me.Panel4.Location = New System.Drawing.Point(245, 34)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(236, 25)
        Me.Panel4.TabIndex = 7
        '
        'lblSurname
        '
        Me.lblSurname.AutoSize = True
        Me.lblSurname.BackColor = System.Drawing.Color.Transparent
        Me.lblSurname.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSurname.Location = New System.Drawing.Point(3, 6)
        Me.lblSurname.Name = "lblSurname"
        Me.lblSurname.Size = New System.Drawing.Size(61, 13)
        Me.lblSurname.TabIndex = 0
        Me.lblSurname.Text = "Surname:"
        Me.lblSurname.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSurname
        '
        Me.txtSurname.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSurname.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.Ellipsis
        Me.txtSurname.ButtonText = "Change"
        Me.txtSurname.Location = New System.Drawing.Point(70, 3)
        Me.txtSurname.Name = "txtSurname"
        Me.txtSurname.Size = New System.Drawing.Size(162, 21)
        Me.txtSurname.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.txtUsername)
        Me.Panel1.Controls.Add(Me.lblUsername)
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(236, 25)
        Me.Panel1.TabIndex = 0
        '
        'txtUsername
        '
        Me.txtUsername.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUsername.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.Ellipsis
        Me.txtUsername.ButtonText = "Change"
        Me.txtUsername.Location = New System.Drawing.Point(82, 3)
        Me.txtUsername.Name = "txtUsername"
        Me.txtUsername.Size = New System.Drawing.Size(150, 21)
        Me.txtUsername.TabIndex = 1
        '
        'lblUsername
        '
        Me.lblUsername.AutoSize = True
        Me.lblUsername.BackColor = System.Drawing.Color.Transparent
        Me.lblUsername.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUsername.Location = New System.Drawing.Point(3, 6)
        Me.lblUsername.Name = "lblUsername"
        Me.lblUsername.Size = New System.Drawing.Size(68, 13)
        Me.lblUsername.TabIndex = 0
        Me.lblUsername.Text = "Username:"
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.Controls.Add(Me.txtFirstnames)
        Me.Panel3.Controls.Add(Me.lblFirstnames)
        Me.Panel3.Location = New System.Drawing.Point(3, 34)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(236, 25)
        Me.Panel3.TabIndex = 6
        '
        'txtFirstnames
        '
        Me.txtFirstnames.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFirstnames.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.Ellipsis
        Me.txtFirstnames.ButtonText = "Change"
        Me.txtFirstnames.Location = New System.Drawing.Point(82, 3)
        Me.txtFirstnames.Name = "txtFirstnames"
        Me.txtFirstnames.Size = New System.Drawing.Size(150, 21)
        Me.txtFirstnames.TabIndex = 1
        '
        'lblFirstnames
        '
        Me.lblFirstnames.AutoSize = True
        Me.lblFirstnames.BackColor = System.Drawing.Color.Transparent
        Me.lblFirstnames.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFirstnames.Location = New System.Drawing.Point(2, 6)
        Me.lblFirstnames.Name = "lblFirstnames"
        Me.lblFirstnames.Size = New System.Drawing.Size(73, 13)
        Me.lblFirstnames.TabIndex = 0
        Me.lblFirstnames.Text = "Firstnames:"
        Me.lblFirstnames.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.lblPassword)
        Me.Panel2.Controls.Add(Me.txtPassword)
        Me.Panel2.Location = New System.Drawing.Point(245, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(236, 25)
        Me.Panel2.TabIndex = 5
        '
        'lblPassword
        '
        Me.lblPassword.AutoSize = True
        Me.lblPassword.BackColor = System.Drawing.Color.Transparent
        Me.lblPassword.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPassword.Location = New System.Drawing.Point(3, 6)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(64, 13)
        Me.lblPassword.TabIndex = 0
        Me.lblPassword.Text = "Password:"
        '
        'txtPassword
        '
        Me.txtPassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPassword.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.Ellipsis
        Me.txtPassword.ButtonText = "Change"
        Me.txtPassword.Location = New System.Drawing.Point(70, 3)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Size = New System.Drawing.Size(163, 21)
        Me.txtPassword.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(4, 93)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(468, 13)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "An email will be sent to the following address(s) if the user account already ex" &
    "ists in the system."
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtToAddress
        '
        Me.txtToAddress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtToAddress.Location = New System.Drawing.Point(85, 109)
        Me.txtToAddress.Name = "txtToAddress"
        Me.txtToAddress.Size = New System.Drawing.Size(392, 21)
        Me.txtToAddress.TabIndex = 4
        Me.txtToAddress.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'lblToAddress
        '
        Me.lblToAddress.AutoSize = True
        Me.lblToAddress.BackColor = System.Drawing.Color.Transparent
        Me.lblToAddress.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblToAddress.Location = New System.Drawing.Point(4, 113)
        Me.lblToAddress.Name = "lblToAddress"
        Me.lblToAddress.Size = New System.Drawing.Size(65, 13)
        Me.lblToAddress.TabIndex = 3
        Me.lblToAddress.Text = "To Address:"
        Me.lblToAddress.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtOU
        '
        Me.txtOU.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOU.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.Ellipsis
        Me.txtOU.ButtonText = "Change"
        Me.txtOU.Location = New System.Drawing.Point(85, 6)
        Me.txtOU.Name = "txtOU"
        Me.txtOU.Size = New System.Drawing.Size(392, 21)
        Me.txtOU.TabIndex = 1
        '
        'lblLPDALPath
        '
        Me.lblLPDALPath.AutoSize = True
        Me.lblLPDALPath.BackColor = System.Drawing.Color.Transparent
        Me.lblLPDALPath.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLPDALPath.Location = New System.Drawing.Point(6, 9)
        Me.lblLPDALPath.Name = "lblLPDALPath"
        Me.lblLPDALPath.Size = New System.Drawing.Size(68, 13)
        Me.lblLPDALPath.TabIndex = 0
        Me.lblLPDALPath.Text = "LDAP Path:"
        '
        'pgScriptTemplate
        '
        Me.pgScriptTemplate.Controls.Add(Me.txtScript)
        Me.pgScriptTemplate.Location = New System.Drawing.Point(1, 21)
        Me.pgScriptTemplate.Name = "pgScriptTemplate"
        Me.pgScriptTemplate.Padding = New System.Windows.Forms.Padding(3)
        Me.pgScriptTemplate.Size = New System.Drawing.Size(485, 136)
        Me.pgScriptTemplate.TabStop = True
        Me.pgScriptTemplate.Text = "Powershell Script Template"
        '
        'txtScript
        '
        Me.txtScript.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtScript.Location = New System.Drawing.Point(3, 3)
        Me.txtScript.Multiline = True
        Me.txtScript.Name = "txtScript"
        Me.txtScript.ReadOnly = True
        Me.txtScript.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtScript.Size = New System.Drawing.Size(479, 130)
        Me.txtScript.TabIndex = 11
        '
        'pnlDataSourceFilter
        '
        Me.pnlDataSourceFilter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlDataSourceFilter.BackColor = System.Drawing.Color.Transparent
        Me.pnlDataSourceFilter.CaptionOverride = Nothing
        Me.pnlDataSourceFilter.Location = New System.Drawing.Point(6, 32)
        Me.pnlDataSourceFilter.Name = "pnlDataSourceFilter"
        Me.pnlDataSourceFilter.Size = New System.Drawing.Size(487, 131)
        Me.pnlDataSourceFilter.TabIndex = 2
        '
        'lblDataSource
        '
        Me.lblDataSource.AutoSize = True
        Me.lblDataSource.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataSource.Location = New System.Drawing.Point(6, 9)
        Me.lblDataSource.Name = "lblDataSource"
        Me.lblDataSource.Size = New System.Drawing.Size(79, 13)
        Me.lblDataSource.TabIndex = 0
        Me.lblDataSource.Text = "Data Source:"
        '
        'cboDataSource
        '
        Me.cboDataSource.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        cboDataSource_DesignTimeLayout.LayoutString = resources.GetString("cboDataSource_DesignTimeLayout.LayoutString")
        Me.cboDataSource.DesignTimeLayout = cboDataSource_DesignTimeLayout
        Me.cboDataSource.Location = New System.Drawing.Point(93, 6)
        Me.cboDataSource.Name = "cboDataSource"
        Me.cboDataSource.SelectedIndex = -1
        Me.cboDataSource.SelectedItem = Nothing
        Me.cboDataSource.Size = New System.Drawing.Size(392, 21)
        Me.cboDataSource.TabIndex = 1
        '
        'FENSALIXActiveDirectoryExportConfigurationPanel
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.pnlDataSourceFilter)
        Me.Controls.Add(Me.lblDataSource)
        Me.Controls.Add(Me.cboDataSource)
        Me.Controls.Add(Me.tabPowershellScript)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "FENSALIXActiveDirectoryExportConfigurationPanel"
        Me.Size = New System.Drawing.Size(500, 333)
        CType(Me.tabPowershellScript, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPowershellScript.ResumeLayout(False)
        Me.pgDetails.ResumeLayout(False)
        Me.pgDetails.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.pgScriptTemplate.ResumeLayout(False)
        Me.pgScriptTemplate.PerformLayout()
        CType(Me.cboDataSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tabPowershellScript As FENSALIXTab
    Friend WithEvents pgDetails As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents Label7 As Label
    Friend WithEvents txtToAddress As FENSALIXEditBox
    Friend WithEvents lblToAddress As Label
    Friend WithEvents txtOU As FENSALIXEditBox
    Friend WithEvents lblLPDALPath As Label
    Friend WithEvents lblUsername As Label
    Friend WithEvents txtUsername As FENSALIXEditBox
    Friend WithEvents pgScriptTemplate As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents txtScript As FENSALIXEditBox
    Friend WithEvents pnlDataSourceFilter As FENSALIXDataSourceFilter
    Friend WithEvents lblDataSource As Label
    Friend WithEvents cboDataSource As FENSALIXMultiColumnCombo
    Friend WithEvents lblPassword As Label
    Friend WithEvents txtFirstnames As FENSALIXEditBox
    Friend WithEvents lblFirstnames As Label
    Friend WithEvents txtPassword As FENSALIXEditBox
    Friend WithEvents txtSurname As FENSALIXEditBox
    Friend WithEvents lblSurname As Label
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Panel4 As Panel
    Friend WithEvents Panel3 As Panel
End Class
