''' <summary>
''' The example's own steps: each holds iw* controls, which show the install's variables, refuse what they must and
''' write the variables back when the step is left forward.
''' </summary>
Public Class stepOptions
    Inherits exampleStep

    Public WithEvents txtInstallPath As New iwTextBox With {.InstallVar = "$InstallPath", .FriendlyName = "Install folder", .IsRequired = True}
    Public WithEvents txtCustomer As New iwTextBox With {.InstallVar = "$CustomerName", .FriendlyName = "Customer name", .IsRequired = True}
    Public WithEvents cboEdition As New iwComboBox With {.InstallVar = "$Edition", .FriendlyName = "Edition", .IsRequired = True}
    Public WithEvents chkKeepOldFiles As New iwCheckBox With {.InstallVar = "$KeepOldFiles", .FriendlyName = "Keep old files", .Text = "Keep the files $ProductName no longer uses"}
    Public WithEvents optShrink As New iwRadioButton With {.InstallVar = "$ShrinkDatabase", .Text = "Shrink the database after the install", .Checked = True}
    Public WithEvents optKeepSize As New iwRadioButton With {.InstallVar = "$KeepDatabaseSize", .Text = "Keep the database's size"}

    Public Sub New()
        StepName = "Options"
        StepDescription = "Who the install is for, and what it keeps."
        cboEdition.Items.Add(New Janus.Windows.EditControls.UIComboBoxItem("Standard", "Standard"))
        cboEdition.Items.Add(New Janus.Windows.EditControls.UIComboBoxItem("Enterprise", "Enterprise"))
        AddRow("Install folder:", txtInstallPath, 40)
        AddRow("Customer name:", txtCustomer, 70)
        AddRow("Edition:", cboEdition, 100)
        AddRow("", chkKeepOldFiles, 130)
        AddRow("", optShrink, 160)
        AddRow("", optKeepSize, 185)
    End Sub

End Class

Public Class stepWeb
    Inherits exampleStep

    Public WithEvents ctlWebsite As New iwWebsiteDetails With {.WebAppName = "$ProductName", .DefaultWebPath = "/tmp/torreno-example/Web", .HasWebService = False, .Size = New Size(600, 140)}

    Public Sub New()
        StepName = "Web site"
        StepDescription = "The IIS web site and the folder of the web application."
        AddRow("", ctlWebsite, 40)
    End Sub

End Class

''' <summary>
''' The report server's connection, then the SQL Server the install works on (the last to write the install's server,
''' which the DB component's tasks use). Leaving the step checks the DB component's requirements (CheckRequirements)
''' against that server.
''' </summary>
Public Class stepDatabase
    Inherits exampleStep

    Public WithEvents txtDatabase As New iwTextBox With {.InstallVar = "$DatabaseName", .FriendlyName = "Database name", .IsRequired = True}
    Public WithEvents txtDataPath As New iwTextBox With {.InstallVar = "$DBDataPath", .FriendlyName = "Data folder", .IsRequired = True}
    Public WithEvents txtBackupPath As New iwTextBox With {.InstallVar = "$BackupPath", .FriendlyName = "Backup folder", .IsRequired = True}
    Public WithEvents ctlReportServer As New iwServerConnectionDetails With {.InstallVarServerName = "$ReportHost", .InstallVarLoginName = "$ReportLogin", .InstallVarPassword = "$ReportPassword", .InstallVarUseWindowsAuthentication = "$ReportUseWinAuth", .AllowUseCompassDefaultLogin = False, .DatabaseName = "ReportServer", .FriendlyName = "Report server"}
    Public WithEvents ctlServer As New iwServerDetails With {.InstallVarServerName = "$SQLServer", .InstallVarUsername = "$SQLAdminLogin", .InstallVarUseWindowsAuthentication = "$SQLAdminUseWinAuth", .FriendlyName = "SQL Server"}

    Public Sub New()
        StepName = "Database"
        StepDescription = "The database, its server, and the report server."
        DeploymentComponent = "DB"
        CheckRequirements = True
        AddRow("Database name:", txtDatabase, 40)
        AddRow("Data folder:", txtDataPath, 65)
        AddRow("Backup folder:", txtBackupPath, 90)
        AddRow("Report server:", ctlReportServer, 120)
        AddRow("SQL Server:", ctlServer, 255)
    End Sub

End Class

''' <summary>
''' The Service component: unticked, its tasks are left out and the account details are neither checked nor written.
''' </summary>
Public Class stepService
    Inherits exampleStep

    Public WithEvents chkService As New iwComponentCheckbox With {.Component = "Service", .ComponentFriendlyName = "the worker service and launcher", .Size = New Size(620, 190)}
    Public WithEvents ctlAccount As New iwWorkerServiceAccountDetails With {.Location = New Point(10, 30)}

    Public Sub New()
        StepName = "Worker service"
        StepDescription = "The account the worker service runs as."
        chkService.Controls.Add(ctlAccount)
        AddRow("", chkService, 40)
    End Sub

End Class

''' <summary>
''' Lays a step out as rows: a caption on the left, the control beside it.
''' </summary>
Public Class exampleStep
    Inherits baseSetupWizardStep

    Protected Sub AddRow(ByVal Caption As String, ByVal Control As Control, ByVal Top As Integer)
        If Caption <> "" Then Controls.Add(New Label With {.Text = Caption, .Location = New Point(30, Top + 3), .AutoSize = True})
        ' Captionless panels of the library's own bring their labels with them.
        Control.Location = New Point(If(Caption = "" AndAlso Not TypeOf Control Is CheckBox, 30, 150), Top)
        If TypeOf Control Is iwTextBox OrElse TypeOf Control Is iwComboBox Then Control.Width = 300
        If TypeOf Control Is CheckBox Then Control.Width = 400
        Controls.Add(Control)
    End Sub

End Class
