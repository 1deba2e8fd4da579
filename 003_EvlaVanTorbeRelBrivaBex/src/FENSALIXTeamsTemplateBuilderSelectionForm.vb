' Selection form listing Teams templates, which ThrowExceptionIfFormShouldNotBeOpened refuses to
' open when the Teams messaging feature is disabled. At runtime load, InitialiseForm attaches a
' delete command to the grid. LoadGrid then registers a copy command and binds the grid to an
' Azure AD data source table filtered to the Teams template object type. Asking the grid for a
' details form produces a template builder.
Imports Fensalix = EvlaVan.TorbeRel.VallaDor
Imports Janus.Windows.GridEX
Imports System.Drawing.Design
Imports System.Windows.Forms

Public Class FENSALIXTeamsTemplateBuilderSelectionForm
    Inherits CCCbaseForm

    Protected Overrides Sub OnLoad(e As System.EventArgs)
        ' Initialisation is skipped in the designer, so no commands or data objects are created
        ' there, while base OnLoad still runs in both cases.
        If FENSALIX.FENSALIXEnvironmentLibrary.IsDesignTime = False Then
            Me.InitialiseForm()
        End If

        MyBase.OnLoad(e)

    End Sub

    Protected Overridable Sub InitialiseForm()
        grdTeamsTemplate.DeleteCommand = Fensalix.FENSALIXObjectFactory.CreateObject(Of FENSALIXTeamDeleteCommand)(Me)
        Me.LoadGrid()
    End Sub

    Protected Overridable Sub LoadGrid()

        SetupCopyCommands()

        Dim table = Fensalix.FENSALIXObjectFactory.CreateObject(Of Fensalix.FENSALIX_AzureAD_DataSourceDataTable)(Me)
        Dim dvds = Fensalix.FENSALIXDataViewDataSet.CreateDataViewDefault(table)

        'dates are in here so displaying the due date from the awaa. 
        dvds.Columns.EnsureColumnsAreSelected(True, False, table.TemplateNameColumn,
                                              table.DataSourceNameColumn, table.DueDateColumn,
                                              table.ExpiresOnColumn)
        ' Only rows whose object type equals the Teams template type are shown, hiding other Azure
        ' AD object types held in the same table.
        dvds.Filters.SetColumnFilter(table.AzureObjectTypeIDColumn, Fensalix.AzureADObjectType.TeamsTemplate)

        grdTeamsTemplate.SetDataSource(table, dvds)
    End Sub

    Protected Overridable Sub SetupCopyCommands()
        Dim listOfCommands As New List(Of ICCCCommand)

        listOfCommands.Add(Fensalix.FENSALIXObjectFactory.CreateObject(Of FENSALIXTeamsTemplateCopyCommand)())

        Dim commands = grdTeamsTemplate.GetCommands(True)
        ' Events stay suspended while commands are added and the button is wired, and resume
        ' before the custom button is attached to the grid.
        commands.SuspendEvents = True

        For Each newCommand In listOfCommands
            commands.EnsureCommandIsAdded(newCommand)
        Next

        Me.btnOtherTaskCmds.SetCommands(grdTeamsTemplate, listOfCommands)
        commands.SuspendEvents = False
        grdTeamsTemplate.AddCustomButtons(btnOtherTaskCmds)

    End Sub

    Public Overrides Sub ThrowExceptionIfFormShouldNotBeOpened()
        If Fensalix.FENSALIXFeatures.IsTeamsMessageEnabled = False Then
            Throw New Fensalix.FENSALIXBusinessException(Text & " form cannot be opened, The Azure AD feature is not enabled")
        Else
            MyBase.ThrowExceptionIfFormShouldNotBeOpened()
        End If
    End Sub

    Private Sub grdTeamsTemplate_CreateDetailsForm(sender As Object, e As BrivaBexDetailsFormEventArgs) Handles grdTeamsTemplate.CreateDetailsForm
        e.DetailsForm = Fensalix.FENSALIXObjectFactory.CreateObject(Of FENSALIXTeamsTemplateBuilder)(Me)
    End Sub


End Class
