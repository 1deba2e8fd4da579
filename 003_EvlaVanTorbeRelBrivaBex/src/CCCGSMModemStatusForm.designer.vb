<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCGSMModemStatusForm
    Inherits EvlaVan.TorbeRel.BrivaBex.CCCbaseForm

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
        Me.btnOK = New Janus.Windows.EditControls.UIButton()
        Me.btnRefresh = New Janus.Windows.EditControls.UIButton()
        Me.UiGroupBoxStatus = New Janus.Windows.EditControls.UIGroupBox()
        Me.txtServiceMessage = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.txtServiceErrorStatus = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.txtServiceStatus = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblServiceStatus = New System.Windows.Forms.Label()
        Me.grpSMSProviderStatus = New Janus.Windows.EditControls.UIGroupBox()
        Me.txtAvailableCredits = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.lblAvailableCredits = New System.Windows.Forms.Label()
        Me.txtWebNetworkStatus = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.lblWebNetworkStatus = New System.Windows.Forms.Label()
        Me.txtLastUpdated = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.lblLastUpdated = New System.Windows.Forms.Label()
        Me.lblStatusType = New System.Windows.Forms.Label()
        Me.prgSignal = New Janus.Windows.EditControls.UIProgressBar()
        Me.lblSignalStrength = New System.Windows.Forms.Label()
        Me.txtOwnNumber = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.lblOwnNumber = New System.Windows.Forms.Label()
        Me.txtNetwork = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.lblNetwork = New System.Windows.Forms.Label()
        Me.txtIMSI = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.lblIMSI = New System.Windows.Forms.Label()
        Me.txtIMEI = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.lblIMEI = New System.Windows.Forms.Label()
        Me.txtFirmware = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.lblFirmware = New System.Windows.Forms.Label()
        Me.txtModel = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.lblModel = New System.Windows.Forms.Label()
        Me.txtManufacturer = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.lblManufacturer = New System.Windows.Forms.Label()
        CType(Me.UiGroupBoxStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBoxStatus.SuspendLayout()
        CType(Me.grpSMSProviderStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSMSProviderStatus.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(235, 426)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 32)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        Me.btnOK.ToolTipText = "Close this form"
        '
        'btnRefresh
        '
        Me.btnRefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRefresh.Location = New System.Drawing.Point(133, 426)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(96, 32)
        Me.btnRefresh.TabIndex = 3
        Me.btnRefresh.Text = "Refresh"
        Me.btnRefresh.ToolTipText = "Refresh the SMS Provider Status"
        '
        'UiGroupBoxStatus
        '
        Me.UiGroupBoxStatus.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiGroupBoxStatus.Controls.Add(Me.txtServiceMessage)
        Me.UiGroupBoxStatus.Controls.Add(Me.txtServiceErrorStatus)
        Me.UiGroupBoxStatus.Controls.Add(Me.txtServiceStatus)
        Me.UiGroupBoxStatus.Controls.Add(Me.Label2)
        Me.UiGroupBoxStatus.Controls.Add(Me.Label1)
        Me.UiGroupBoxStatus.Controls.Add(Me.lblServiceStatus)
        Me.UiGroupBoxStatus.Location = New System.Drawing.Point(9, 323)
        Me.UiGroupBoxStatus.Name = "UiGroupBoxStatus"
        Me.UiGroupBoxStatus.Size = New System.Drawing.Size(322, 97)
        Me.UiGroupBoxStatus.TabIndex = 1
        Me.UiGroupBoxStatus.Text = "Worker Service Status"
        '
        'txtServiceMessage
        '
        Me.txtServiceMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtServiceMessage.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtServiceMessage.Location = New System.Drawing.Point(103, 63)
        Me.txtServiceMessage.Name = "txtServiceMessage"
        Me.txtServiceMessage.ReadOnly = True
        Me.txtServiceMessage.Size = New System.Drawing.Size(213, 21)
        Me.txtServiceMessage.TabIndex = 5
        Me.txtServiceMessage.Text = "Unknown / None"
        '
        'txtServiceErrorStatus
        '
        Me.txtServiceErrorStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtServiceErrorStatus.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtServiceErrorStatus.Location = New System.Drawing.Point(103, 39)
        Me.txtServiceErrorStatus.Name = "txtServiceErrorStatus"
        Me.txtServiceErrorStatus.ReadOnly = True
        Me.txtServiceErrorStatus.Size = New System.Drawing.Size(213, 21)
        Me.txtServiceErrorStatus.TabIndex = 3
        Me.txtServiceErrorStatus.Text = "Unknown / None"
        '
        'txtServiceStatus
        '
        Me.txtServiceStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtServiceStatus.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtServiceStatus.Location = New System.Drawing.Point(103, 15)
        Me.txtServiceStatus.Name = "txtServiceStatus"
        Me.txtServiceStatus.ReadOnly = True
        Me.txtServiceStatus.Size = New System.Drawing.Size(213, 21)
        Me.txtServiceStatus.TabIndex = 1
        Me.txtServiceStatus.Text = "Unknown / None"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 67)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Message:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 43)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(69, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Error Status:"
        '
        'lblServiceStatus
        '
        Me.lblServiceStatus.AutoSize = True
        Me.lblServiceStatus.Location = New System.Drawing.Point(7, 19)
        Me.lblServiceStatus.Name = "lblServiceStatus"
        Me.lblServiceStatus.Size = New System.Drawing.Size(42, 13)
        Me.lblServiceStatus.TabIndex = 0
        Me.lblServiceStatus.Text = "Status:"
        '
        'grpSMSProviderStatus
        '
        Me.grpSMSProviderStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpSMSProviderStatus.Controls.Add(Me.txtAvailableCredits)
        Me.grpSMSProviderStatus.Controls.Add(Me.lblAvailableCredits)
        Me.grpSMSProviderStatus.Controls.Add(Me.txtWebNetworkStatus)
        Me.grpSMSProviderStatus.Controls.Add(Me.lblWebNetworkStatus)
        Me.grpSMSProviderStatus.Controls.Add(Me.txtLastUpdated)
        Me.grpSMSProviderStatus.Controls.Add(Me.lblLastUpdated)
        Me.grpSMSProviderStatus.Controls.Add(Me.lblStatusType)
        Me.grpSMSProviderStatus.Controls.Add(Me.prgSignal)
        Me.grpSMSProviderStatus.Controls.Add(Me.lblSignalStrength)
        Me.grpSMSProviderStatus.Controls.Add(Me.txtOwnNumber)
        Me.grpSMSProviderStatus.Controls.Add(Me.lblOwnNumber)
        Me.grpSMSProviderStatus.Controls.Add(Me.txtNetwork)
        Me.grpSMSProviderStatus.Controls.Add(Me.lblNetwork)
        Me.grpSMSProviderStatus.Controls.Add(Me.txtIMSI)
        Me.grpSMSProviderStatus.Controls.Add(Me.lblIMSI)
        Me.grpSMSProviderStatus.Controls.Add(Me.txtIMEI)
        Me.grpSMSProviderStatus.Controls.Add(Me.lblIMEI)
        Me.grpSMSProviderStatus.Controls.Add(Me.txtFirmware)
        Me.grpSMSProviderStatus.Controls.Add(Me.lblFirmware)
        Me.grpSMSProviderStatus.Controls.Add(Me.txtModel)
        Me.grpSMSProviderStatus.Controls.Add(Me.lblModel)
        Me.grpSMSProviderStatus.Controls.Add(Me.txtManufacturer)
        Me.grpSMSProviderStatus.Controls.Add(Me.lblManufacturer)
        Me.grpSMSProviderStatus.Location = New System.Drawing.Point(9, 6)
        Me.grpSMSProviderStatus.Name = "grpSMSProviderStatus"
        Me.grpSMSProviderStatus.Size = New System.Drawing.Size(322, 311)
        Me.grpSMSProviderStatus.TabIndex = 0
        Me.grpSMSProviderStatus.Text = "Last Known SMS Provider Status"
        '
        'txtAvailableCredits
        '
        Me.txtAvailableCredits.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAvailableCredits.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtAvailableCredits.Location = New System.Drawing.Point(103, 282)
        Me.txtAvailableCredits.Name = "txtAvailableCredits"
        Me.txtAvailableCredits.ReadOnly = True
        Me.txtAvailableCredits.Size = New System.Drawing.Size(213, 21)
        Me.txtAvailableCredits.TabIndex = 20
        Me.txtAvailableCredits.Text = "Unknown / None"
        '
        'lblAvailableCredits
        '
        Me.lblAvailableCredits.AutoSize = True
        Me.lblAvailableCredits.Location = New System.Drawing.Point(6, 285)
        Me.lblAvailableCredits.Name = "lblAvailableCredits"
        Me.lblAvailableCredits.Size = New System.Drawing.Size(91, 13)
        Me.lblAvailableCredits.TabIndex = 19
        Me.lblAvailableCredits.Text = "Available Credits:"
        '
        'txtWebNetworkStatus
        '
        Me.txtWebNetworkStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtWebNetworkStatus.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtWebNetworkStatus.Location = New System.Drawing.Point(103, 66)
        Me.txtWebNetworkStatus.Name = "txtWebNetworkStatus"
        Me.txtWebNetworkStatus.ReadOnly = True
        Me.txtWebNetworkStatus.Size = New System.Drawing.Size(213, 21)
        Me.txtWebNetworkStatus.TabIndex = 4
        Me.txtWebNetworkStatus.Text = "Unknown / None"
        '
        'lblWebNetworkStatus
        '
        Me.lblWebNetworkStatus.AutoSize = True
        Me.lblWebNetworkStatus.Location = New System.Drawing.Point(6, 70)
        Me.lblWebNetworkStatus.Name = "lblWebNetworkStatus"
        Me.lblWebNetworkStatus.Size = New System.Drawing.Size(85, 13)
        Me.lblWebNetworkStatus.TabIndex = 3
        Me.lblWebNetworkStatus.Text = "Network Status:"
        '
        'txtLastUpdated
        '
        Me.txtLastUpdated.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLastUpdated.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtLastUpdated.Location = New System.Drawing.Point(103, 39)
        Me.txtLastUpdated.Name = "txtLastUpdated"
        Me.txtLastUpdated.ReadOnly = True
        Me.txtLastUpdated.Size = New System.Drawing.Size(213, 21)
        Me.txtLastUpdated.TabIndex = 2
        Me.txtLastUpdated.Text = "Unknown / None"
        '
        'lblLastUpdated
        '
        Me.lblLastUpdated.AutoSize = True
        Me.lblLastUpdated.Location = New System.Drawing.Point(7, 43)
        Me.lblLastUpdated.Name = "lblLastUpdated"
        Me.lblLastUpdated.Size = New System.Drawing.Size(75, 13)
        Me.lblLastUpdated.TabIndex = 1
        Me.lblLastUpdated.Text = "Last Updated:"
        '
        'lblStatusType
        '
        Me.lblStatusType.AutoSize = True
        Me.lblStatusType.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatusType.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblStatusType.Location = New System.Drawing.Point(6, 20)
        Me.lblStatusType.Name = "lblStatusType"
        Me.lblStatusType.Size = New System.Drawing.Size(204, 13)
        Me.lblStatusType.TabIndex = 0
        Me.lblStatusType.Text = "SMS Provider: <SMS Sender Type>"
        '
        'prgSignal
        '
        Me.prgSignal.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.prgSignal.Location = New System.Drawing.Point(103, 256)
        Me.prgSignal.Name = "prgSignal"
        Me.prgSignal.ProgressFormatStyle.BackColor = System.Drawing.Color.Orange
        Me.prgSignal.Size = New System.Drawing.Size(213, 20)
        Me.prgSignal.TabIndex = 18
        Me.prgSignal.Value = 50
        '
        'lblSignalStrength
        '
        Me.lblSignalStrength.AutoSize = True
        Me.lblSignalStrength.Location = New System.Drawing.Point(6, 259)
        Me.lblSignalStrength.Name = "lblSignalStrength"
        Me.lblSignalStrength.Size = New System.Drawing.Size(39, 13)
        Me.lblSignalStrength.TabIndex = 17
        Me.lblSignalStrength.Text = "Signal:"
        '
        'txtOwnNumber
        '
        Me.txtOwnNumber.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOwnNumber.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtOwnNumber.Location = New System.Drawing.Point(103, 228)
        Me.txtOwnNumber.Name = "txtOwnNumber"
        Me.txtOwnNumber.ReadOnly = True
        Me.txtOwnNumber.Size = New System.Drawing.Size(213, 21)
        Me.txtOwnNumber.TabIndex = 16
        Me.txtOwnNumber.Text = "Unknown / None"
        '
        'lblOwnNumber
        '
        Me.lblOwnNumber.AutoSize = True
        Me.lblOwnNumber.Location = New System.Drawing.Point(6, 232)
        Me.lblOwnNumber.Name = "lblOwnNumber"
        Me.lblOwnNumber.Size = New System.Drawing.Size(73, 13)
        Me.lblOwnNumber.TabIndex = 15
        Me.lblOwnNumber.Text = "Own Number:"
        '
        'txtNetwork
        '
        Me.txtNetwork.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNetwork.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtNetwork.Location = New System.Drawing.Point(103, 201)
        Me.txtNetwork.Name = "txtNetwork"
        Me.txtNetwork.ReadOnly = True
        Me.txtNetwork.Size = New System.Drawing.Size(213, 21)
        Me.txtNetwork.TabIndex = 14
        Me.txtNetwork.Text = "Unknown / None"
        '
        'lblNetwork
        '
        Me.lblNetwork.AutoSize = True
        Me.lblNetwork.Location = New System.Drawing.Point(6, 205)
        Me.lblNetwork.Name = "lblNetwork"
        Me.lblNetwork.Size = New System.Drawing.Size(51, 13)
        Me.lblNetwork.TabIndex = 13
        Me.lblNetwork.Text = "Network:"
        '
        'txtIMSI
        '
        Me.txtIMSI.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtIMSI.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtIMSI.Location = New System.Drawing.Point(103, 174)
        Me.txtIMSI.Name = "txtIMSI"
        Me.txtIMSI.ReadOnly = True
        Me.txtIMSI.Size = New System.Drawing.Size(213, 21)
        Me.txtIMSI.TabIndex = 12
        Me.txtIMSI.Text = "Unknown / None"
        '
        'lblIMSI
        '
        Me.lblIMSI.AutoSize = True
        Me.lblIMSI.Location = New System.Drawing.Point(6, 178)
        Me.lblIMSI.Name = "lblIMSI"
        Me.lblIMSI.Size = New System.Drawing.Size(33, 13)
        Me.lblIMSI.TabIndex = 11
        Me.lblIMSI.Text = "IMSI:"
        '
        'txtIMEI
        '
        Me.txtIMEI.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtIMEI.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtIMEI.Location = New System.Drawing.Point(103, 147)
        Me.txtIMEI.Name = "txtIMEI"
        Me.txtIMEI.ReadOnly = True
        Me.txtIMEI.Size = New System.Drawing.Size(213, 21)
        Me.txtIMEI.TabIndex = 10
        Me.txtIMEI.Text = "Unknown / None"
        '
        'lblIMEI
        '
        Me.lblIMEI.AutoSize = True
        Me.lblIMEI.Location = New System.Drawing.Point(6, 151)
        Me.lblIMEI.Name = "lblIMEI"
        Me.lblIMEI.Size = New System.Drawing.Size(33, 13)
        Me.lblIMEI.TabIndex = 9
        Me.lblIMEI.Text = "IMEI:"
        '
        'txtFirmware
        '
        Me.txtFirmware.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFirmware.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtFirmware.Location = New System.Drawing.Point(103, 120)
        Me.txtFirmware.Name = "txtFirmware"
        Me.txtFirmware.ReadOnly = True
        Me.txtFirmware.Size = New System.Drawing.Size(213, 21)
        Me.txtFirmware.TabIndex = 8
        Me.txtFirmware.Text = "Unknown / None"
        '
        'lblFirmware
        '
        Me.lblFirmware.AutoSize = True
        Me.lblFirmware.Location = New System.Drawing.Point(6, 124)
        Me.lblFirmware.Name = "lblFirmware"
        Me.lblFirmware.Size = New System.Drawing.Size(55, 13)
        Me.lblFirmware.TabIndex = 7
        Me.lblFirmware.Text = "Firmware:"
        '
        'txtModel
        '
        Me.txtModel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtModel.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtModel.Location = New System.Drawing.Point(103, 93)
        Me.txtModel.Name = "txtModel"
        Me.txtModel.ReadOnly = True
        Me.txtModel.Size = New System.Drawing.Size(213, 21)
        Me.txtModel.TabIndex = 6
        Me.txtModel.Text = "Unknown / None"
        '
        'lblModel
        '
        Me.lblModel.AutoSize = True
        Me.lblModel.Location = New System.Drawing.Point(6, 97)
        Me.lblModel.Name = "lblModel"
        Me.lblModel.Size = New System.Drawing.Size(39, 13)
        Me.lblModel.TabIndex = 5
        Me.lblModel.Text = "Model:"
        '
        'txtManufacturer
        '
        Me.txtManufacturer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtManufacturer.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtManufacturer.Location = New System.Drawing.Point(103, 66)
        Me.txtManufacturer.Name = "txtManufacturer"
        Me.txtManufacturer.ReadOnly = True
        Me.txtManufacturer.Size = New System.Drawing.Size(213, 21)
        Me.txtManufacturer.TabIndex = 4
        Me.txtManufacturer.Text = "Unknown / None"
        '
        'lblManufacturer
        '
        Me.lblManufacturer.AutoSize = True
        Me.lblManufacturer.Location = New System.Drawing.Point(6, 70)
        Me.lblManufacturer.Name = "lblManufacturer"
        Me.lblManufacturer.Size = New System.Drawing.Size(76, 13)
        Me.lblManufacturer.TabIndex = 3
        Me.lblManufacturer.Text = "Manufacturer:"
        '
        'CCCGSMModemStatusForm
        '
        Me.AcceptButton = Me.btnOK
        Me.AllowFeatureUsageLogging = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(337, 463)
        Me.Controls.Add(Me.grpSMSProviderStatus)
        Me.Controls.Add(Me.UiGroupBoxStatus)
        Me.Controls.Add(Me.btnRefresh)
        Me.Controls.Add(Me.btnOK)
        Me.MaximiseWhenOpening = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(345, 467)
        Me.Name = "CCCGSMModemStatusForm"
        Me.Text = "SMS Status"
        CType(Me.UiGroupBoxStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBoxStatus.ResumeLayout(False)
        Me.UiGroupBoxStatus.PerformLayout()
        CType(Me.grpSMSProviderStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSMSProviderStatus.ResumeLayout(False)
        Me.grpSMSProviderStatus.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnOK As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnRefresh As Janus.Windows.EditControls.UIButton
    Friend WithEvents UiGroupBoxStatus As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents grpSMSProviderStatus As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents prgSignal As Janus.Windows.EditControls.UIProgressBar
    Friend WithEvents lblSignalStrength As System.Windows.Forms.Label
    Friend WithEvents txtOwnNumber As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents lblOwnNumber As System.Windows.Forms.Label
    Friend WithEvents txtNetwork As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents lblNetwork As System.Windows.Forms.Label
    Friend WithEvents txtIMSI As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents lblIMSI As System.Windows.Forms.Label
    Friend WithEvents txtIMEI As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents lblIMEI As System.Windows.Forms.Label
    Friend WithEvents txtFirmware As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents lblFirmware As System.Windows.Forms.Label
    Friend WithEvents txtModel As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents lblModel As System.Windows.Forms.Label
    Friend WithEvents txtManufacturer As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents lblManufacturer As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblServiceStatus As System.Windows.Forms.Label
    Friend WithEvents txtServiceMessage As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents txtServiceErrorStatus As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents txtServiceStatus As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents txtLastUpdated As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents lblLastUpdated As System.Windows.Forms.Label
    Friend WithEvents lblStatusType As System.Windows.Forms.Label
    Friend WithEvents txtWebNetworkStatus As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents lblWebNetworkStatus As System.Windows.Forms.Label
    Friend WithEvents txtAvailableCredits As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents lblAvailableCredits As System.Windows.Forms.Label
End Class
