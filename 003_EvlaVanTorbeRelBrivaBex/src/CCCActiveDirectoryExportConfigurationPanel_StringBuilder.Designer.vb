<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class CCCActiveDirectoryExportConfigurationPanel_StringBuilder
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
        Dim UIComboBoxItem1 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem2 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem3 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem4 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem5 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Me.btnCancel = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.btnOK = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.tabDetails = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab()
        Me.pgPath = New Janus.Windows.UI.Tab.UITabPage()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtLDAP_DC2 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.txtLDAP_DC1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtLDAP_OU = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.grpOU = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.lblOU = New System.Windows.Forms.Label()
        Me.txtOU = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.cboDataField = New EvlaVan.TorbeRel.BrivaBex.FENSALIXComboBox()
        Me.btnAddDataField = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.lblField = New System.Windows.Forms.Label()
        Me.chkUseOU = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.pgUsername = New Janus.Windows.UI.Tab.UITabPage()
        Me.cboFunctions = New EvlaVan.TorbeRel.BrivaBex.FENSALIXComboBox()
        Me.btnFunctionsAdd = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cboUsername_DataField = New EvlaVan.TorbeRel.BrivaBex.FENSALIXComboBox()
        Me.btnUsername_DataFiledAdd = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblStringToBuilder = New System.Windows.Forms.Label()
        Me.txtStringToBuild = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        CType(Me.tabDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabDetails.SuspendLayout()
        Me.pgPath.SuspendLayout()
        CType(Me.grpOU, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOU.SuspendLayout()
        Me.pgUsername.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(367, 222)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 32)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "&Cancel"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(265, 222)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 32)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "&OK"
        '
        'tabDetails
        '
        Me.tabDetails.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabDetails.BackColor = System.Drawing.Color.Transparent
        Me.tabDetails.Location = New System.Drawing.Point(6, 6)
        Me.tabDetails.Name = "tabDetails"
        Me.tabDetails.Size = New System.Drawing.Size(457, 210)
        Me.tabDetails.TabIndex = 0
        Me.tabDetails.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pgPath, Me.pgUsername})
        Me.tabDetails.TabStripAlignment = Janus.Windows.UI.Tab.TabStripAlignment.Bottom
        Me.tabDetails.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'pgPath
        '
        Me.pgPath.Controls.Add(Me.Label4)
        Me.pgPath.Controls.Add(Me.Label5)
        Me.pgPath.Controls.Add(Me.Label7)
        Me.pgPath.Controls.Add(Me.Label6)
        Me.pgPath.Controls.Add(Me.txtLDAP_DC2)
        Me.pgPath.Controls.Add(Me.txtLDAP_DC1)
        Me.pgPath.Controls.Add(Me.Label3)
        Me.pgPath.Controls.Add(Me.Label2)
        Me.pgPath.Controls.Add(Me.txtLDAP_OU)
        Me.pgPath.Controls.Add(Me.grpOU)
        Me.pgPath.Location = New System.Drawing.Point(1, 1)
        Me.pgPath.Name = "pgPath"
        Me.pgPath.Padding = New System.Windows.Forms.Padding(3)
        Me.pgPath.Size = New System.Drawing.Size(455, 188)
        Me.pgPath.TabStop = True
        Me.pgPath.Text = "Path"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(207, 126)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(31, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "DC="
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(346, 126)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(31, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "DC="
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(341, 126)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(11, 13)
        Me.Label7.TabIndex = 25
        Me.Label7.Text = ","
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(201, 126)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(11, 13)
        Me.Label6.TabIndex = 24
        Me.Label6.Text = ","
        '
        'txtLDAP_DC2
        '
        Me.txtLDAP_DC2.Location = New System.Drawing.Point(380, 122)
        Me.txtLDAP_DC2.Name = "txtLDAP_DC2"
        Me.txtLDAP_DC2.Size = New System.Drawing.Size(63, 21)
        Me.txtLDAP_DC2.TabIndex = 7
        Me.txtLDAP_DC2.Text = "com"
        '
        'txtLDAP_DC1
        '
        Me.txtLDAP_DC1.Location = New System.Drawing.Point(241, 122)
        Me.txtLDAP_DC1.Name = "txtLDAP_DC1"
        Me.txtLDAP_DC1.Size = New System.Drawing.Size(97, 21)
        Me.txtLDAP_DC1.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(9, 155)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(225, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "e.g. LDAP://OU=AOU,DC=ACollege,DC=com"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 126)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "LDAP Path:"
        '
        'txtLDAP_OU
        '
        Me.txtLDAP_OU.Location = New System.Drawing.Point(80, 122)
        Me.txtLDAP_OU.Name = "txtLDAP_OU"
        Me.txtLDAP_OU.Size = New System.Drawing.Size(120, 21)
        Me.txtLDAP_OU.TabIndex = 3
        Me.txtLDAP_OU.Text = "LDAP://CN=Users"
        '
        'grpOU
        '
        Me.grpOU.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpOU.BackColor = System.Drawing.Color.Transparent
        Me.grpOU.BindableValue = Nothing
        Me.grpOU.Controls.Add(Me.lblOU)
        Me.grpOU.Controls.Add(Me.txtOU)
        Me.grpOU.Controls.Add(Me.cboDataField)
        Me.grpOU.Controls.Add(Me.btnAddDataField)
        Me.grpOU.Controls.Add(Me.lblField)
        Me.grpOU.Controls.Add(Me.chkUseOU)
        Me.grpOU.Location = New System.Drawing.Point(6, 6)
        Me.grpOU.Name = "grpOU"
        Me.grpOU.Size = New System.Drawing.Size(443, 106)
        Me.grpOU.TabIndex = 1
        Me.grpOU.Text = "Organisation Unit"
        '
        'lblOU
        '
        Me.lblOU.AutoSize = True
        Me.lblOU.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOU.Location = New System.Drawing.Point(14, 78)
        Me.lblOU.Name = "lblOU"
        Me.lblOU.Size = New System.Drawing.Size(94, 13)
        Me.lblOU.TabIndex = 4
        Me.lblOU.Text = "Organisation Unit:"
        '
        'txtOU
        '
        Me.txtOU.Enabled = False
        Me.txtOU.Location = New System.Drawing.Point(126, 74)
        Me.txtOU.Name = "txtOU"
        Me.txtOU.Size = New System.Drawing.Size(311, 21)
        Me.txtOU.TabIndex = 5
        '
        'cboDataField
        '
        Me.cboDataField.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDataField.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboDataField.Enabled = False
        Me.cboDataField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDataField.Location = New System.Drawing.Point(126, 45)
        Me.cboDataField.Name = "cboDataField"
        Me.cboDataField.Size = New System.Drawing.Size(209, 21)
        Me.cboDataField.TabIndex = 2
        '
        'btnAddDataField
        '
        Me.btnAddDataField.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddDataField.Enabled = False
        Me.btnAddDataField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddDataField.Location = New System.Drawing.Point(341, 37)
        Me.btnAddDataField.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.btnAddDataField.Name = "btnAddDataField"
        Me.btnAddDataField.Size = New System.Drawing.Size(96, 32)
        Me.btnAddDataField.TabIndex = 3
        Me.btnAddDataField.Text = "Add"
        Me.btnAddDataField.ToolTipText = "Add selected data field to script text"
        '
        'lblField
        '
        Me.lblField.AutoSize = True
        Me.lblField.Location = New System.Drawing.Point(14, 50)
        Me.lblField.Name = "lblField"
        Me.lblField.Size = New System.Drawing.Size(59, 13)
        Me.lblField.TabIndex = 1
        Me.lblField.Text = "Data Field:"
        '
        'chkUseOU
        '
        Me.chkUseOU.Location = New System.Drawing.Point(11, 16)
        Me.chkUseOU.Name = "chkUseOU"
        Me.chkUseOU.Size = New System.Drawing.Size(146, 23)
        Me.chkUseOU.TabIndex = 0
        Me.chkUseOU.Text = "Use Organisational Unit"
        '
        'pgUsername
        '
        Me.pgUsername.Controls.Add(Me.cboFunctions)
        Me.pgUsername.Controls.Add(Me.btnFunctionsAdd)
        Me.pgUsername.Controls.Add(Me.Label10)
        Me.pgUsername.Controls.Add(Me.cboUsername_DataField)
        Me.pgUsername.Controls.Add(Me.btnUsername_DataFiledAdd)
        Me.pgUsername.Controls.Add(Me.Label9)
        Me.pgUsername.Controls.Add(Me.lblStringToBuilder)
        Me.pgUsername.Controls.Add(Me.txtStringToBuild)
        Me.pgUsername.Location = New System.Drawing.Point(1, 1)
        Me.pgUsername.Name = "pgUsername"
        Me.pgUsername.Padding = New System.Windows.Forms.Padding(3)
        Me.pgUsername.Size = New System.Drawing.Size(455, 188)
        Me.pgUsername.TabStop = True
        Me.pgUsername.Text = "Username"
        '
        'cboFunctions
        '
        UIComboBoxItem1.FormatStyle.Alpha = 0
        UIComboBoxItem1.IsSeparator = False
        UIComboBoxItem1.Text = "IndexOf"
        UIComboBoxItem1.Value = "IndexOf()"
        UIComboBoxItem2.FormatStyle.Alpha = 0
        UIComboBoxItem2.IsSeparator = False
        UIComboBoxItem2.Text = "Replace"
        UIComboBoxItem2.Value = "Replace(,)"
        UIComboBoxItem3.FormatStyle.Alpha = 0
        UIComboBoxItem3.IsSeparator = False
        UIComboBoxItem3.Text = "Substring"
        UIComboBoxItem3.Value = "Substring(,)"
        UIComboBoxItem4.FormatStyle.Alpha = 0
        UIComboBoxItem4.IsSeparator = False
        UIComboBoxItem4.Text = "ToLower"
        UIComboBoxItem4.Value = "ToLower()"
        UIComboBoxItem5.FormatStyle.Alpha = 0
        UIComboBoxItem5.IsSeparator = False
        UIComboBoxItem5.Text = "ToUpper"
        UIComboBoxItem5.Value = "ToUpper()"
        Me.cboFunctions.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UIComboBoxItem1, UIComboBoxItem2, UIComboBoxItem3, UIComboBoxItem4, UIComboBoxItem5})
        Me.cboFunctions.Location = New System.Drawing.Point(69, 43)
        Me.cboFunctions.Name = "cboFunctions"
        Me.cboFunctions.Size = New System.Drawing.Size(278, 21)
        Me.cboFunctions.TabIndex = 5
        '
        'btnFunctionsAdd
        '
        Me.btnFunctionsAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFunctionsAdd.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFunctionsAdd.Location = New System.Drawing.Point(353, 38)
        Me.btnFunctionsAdd.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.btnFunctionsAdd.Name = "btnFunctionsAdd"
        Me.btnFunctionsAdd.Size = New System.Drawing.Size(96, 32)
        Me.btnFunctionsAdd.TabIndex = 6
        Me.btnFunctionsAdd.Text = "Add"
        Me.btnFunctionsAdd.ToolTipText = "Add selected data field to script text"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(6, 48)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(57, 13)
        Me.Label10.TabIndex = 4
        Me.Label10.Text = "Functions:"
        '
        'cboUsername_DataField
        '
        Me.cboUsername_DataField.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboUsername_DataField.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboUsername_DataField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboUsername_DataField.Location = New System.Drawing.Point(69, 9)
        Me.cboUsername_DataField.Name = "cboUsername_DataField"
        Me.cboUsername_DataField.Size = New System.Drawing.Size(278, 21)
        Me.cboUsername_DataField.TabIndex = 2
        '
        'btnUsername_DataFiledAdd
        '
        Me.btnUsername_DataFiledAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUsername_DataFiledAdd.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUsername_DataFiledAdd.Location = New System.Drawing.Point(353, 3)
        Me.btnUsername_DataFiledAdd.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.btnUsername_DataFiledAdd.Name = "btnUsername_DataFiledAdd"
        Me.btnUsername_DataFiledAdd.Size = New System.Drawing.Size(96, 32)
        Me.btnUsername_DataFiledAdd.TabIndex = 3
        Me.btnUsername_DataFiledAdd.Text = "Add"
        Me.btnUsername_DataFiledAdd.ToolTipText = "Add selected data field to script text"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(6, 14)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(59, 13)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Data Field:"
        '
        'lblStringToBuilder
        '
        Me.lblStringToBuilder.AutoSize = True
        Me.lblStringToBuilder.BackColor = System.Drawing.Color.Transparent
        Me.lblStringToBuilder.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStringToBuilder.Location = New System.Drawing.Point(3, 78)
        Me.lblStringToBuilder.Name = "lblStringToBuilder"
        Me.lblStringToBuilder.Size = New System.Drawing.Size(68, 13)
        Me.lblStringToBuilder.TabIndex = 7
        Me.lblStringToBuilder.Text = "Username:"
        '
        'txtStringToBuild
        '
        Me.txtStringToBuild.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtStringToBuild.Location = New System.Drawing.Point(6, 94)
        Me.txtStringToBuild.Multiline = True
        Me.txtStringToBuild.Name = "txtStringToBuild"
        Me.txtStringToBuild.Size = New System.Drawing.Size(443, 88)
        Me.txtStringToBuild.TabIndex = 0
        '
        'CCCActiveDirectoryExportConfigurationPanel_StringBuilder
        '
        Me.AllowFeatureUsageLogging = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(469, 260)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.tabDetails)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CCCActiveDirectoryExportConfigurationPanel_StringBuilder"
        Me.ShowIcon = False
        Me.Text = ""
        CType(Me.tabDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabDetails.ResumeLayout(False)
        Me.pgPath.ResumeLayout(False)
        Me.pgPath.PerformLayout()
        CType(Me.grpOU, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOU.ResumeLayout(False)
        Me.grpOU.PerformLayout()
        Me.pgUsername.ResumeLayout(False)
        Me.pgUsername.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCancel As CCCButton
    Friend WithEvents btnOK As CCCButton
    Friend WithEvents tabDetails As CCCTab
    Friend WithEvents pgPath As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents pgUsername As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents txtOU As CCCEditBox
    Friend WithEvents chkUseOU As CCCCheckBox
    Friend WithEvents btnAddDataField As CCCButton
    Friend WithEvents cboDataField As CCCComboBox
    Friend WithEvents lblField As System.Windows.Forms.Label
    Friend WithEvents grpOU As CCCGroupBox
    Friend WithEvents lblOU As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtLDAP_OU As CCCEditBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtLDAP_DC2 As CCCEditBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtLDAP_DC1 As CCCEditBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblStringToBuilder As System.Windows.Forms.Label
    Friend WithEvents txtStringToBuild As CCCEditBox
    Friend WithEvents cboUsername_DataField As CCCComboBox
    Friend WithEvents btnUsername_DataFiledAdd As CCCButton
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnFunctionsAdd As CCCButton
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cboFunctions As CCCComboBox
End Class
