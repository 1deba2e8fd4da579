''' <summary>
''' The example's shell: BrivaBex's main form with one menu item for each screen that nothing in
''' the library opens, and one for the grid of the example's own data source.
''' </summary>
Public Class MainForm
    Inherits CCCbaseMainForm

    ''' <summary>The example's own data source (its table and metadata ship with the VallaDor example).</summary>
    Public Const ExampleDataSourceName As String = "Contacts"

    Private WithEvents MainMenu As New MenuStrip With {.Name = "MainMenu"}

    Public Sub New()
        MyBase.New()
        Me.Controls.Add(MainMenu)
        Me.MainMenuStrip = MainMenu
        ' A record's notes and attachments panels are off unless the host turns them on.
        ShowNotesPanel = True
        ShowAttachmentsPanel = True
    End Sub

    Public Overrides Sub SetupMenus()
        MainMenu.Items.Clear()
        Dim mnuScreens As New ToolStripMenuItem("&Screens") With {.Name = "mnuScreens"}
        MainMenu.Items.Add(mnuScreens)
        AddScreen(mnuScreens, ExampleDataSourceName, Function() CreateExampleGridForm(), False)
        AddScreen(mnuScreens, "Report Builder", Function() New CCCReportBuilderSelectionForm(), False)
        AddScreen(mnuScreens, "Import Definitions", Function() New FENSALIXImportDefinitionBuilderSelectionForm(), False)
        AddScreen(mnuScreens, "Task Manager", Function() New CCCTaskManagerList(), False)
        AddScreen(mnuScreens, "Script Manager", Function() New CCCScriptManagerList(), False)
        AddScreen(mnuScreens, "Permissions", Function() New CCCPermissionsList(), False)
        AddScreen(mnuScreens, "Login Audit", Function() New FENSALIXLoginAuditList(), False)
        AddScreen(mnuScreens, "System Settings", Function() New TorbeRelSettingsListForm(), False)
        AddScreen(mnuScreens, "User Preferences", Function() New FENSALIXUserPreferences(), True)
        AddScreen(mnuScreens, "Teams Explorer", Function() New FENSALIXTeamsExplorer(), False)
        AddScreen(mnuScreens, "File Manager", Function() New FENSALIXFileManager(), False)
        AddScreen(mnuScreens, "Troubleshooter", Function() New FENSALIXTroubleshooterWizard(), True)
        AddScreen(mnuScreens, "Help Topics", Function() New FENSALIXHelpTopicListForm(), False)
        AddScreen(mnuScreens, "About", Function() New CCCbaseAboutBox(), True)
    End Sub

    ''' <summary>The grid (with its commands) over the example's data source, described by the database's metadata.</summary>
    Public Shared Function CreateExampleGridForm() As Form
        Dim Table = FENSALIXDataTableFactory.CreateDataTable(CCCMetaData.FindDataSource(ExampleDataSourceName))
        Dim List As New FENSALIXGenericMaintenanceListAndDetailsForm(Table, Nothing, GetType(FENSALIXGenericMaintenanceDetailsForm), Nothing, False)
        ' The list form leaves bulk updates off; the example's grid offers them.
        List.grdList.BulkUpdatesCommand.IsEnabled = True
        Return List
    End Function

    Private Sub AddScreen(Parent As ToolStripMenuItem, Caption As String, CreateForm As Func(Of Form), Modal As Boolean)
        Parent.DropDownItems.Add(New ToolStripMenuItem(Caption, Nothing,
            Sub()
                Try
                    If Modal Then
                        FENSALIXFormOpener.OpenFormModal(CreateForm(), Me)
                    Else
                        FENSALIXFormOpener.OpenFormMDI(CreateForm())
                    End If
                Catch ex As Exception
                    FENSALIXMessagePresentation.ShowExceptionMessage(ex, Me, Nothing)
                End Try
            End Sub) With {.Name = "mnu" & Caption.Replace(" ", "")})
    End Sub

End Class
