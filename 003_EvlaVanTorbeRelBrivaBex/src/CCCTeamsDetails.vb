' Shows the details of one Teams row and fills two grids, channels and owners, from the same
' team-object table. Initialising the form for a row sets the title and then loads both grids.
' Each load first wires a resend command to its button and grid. It then picks its table by
' whether the dataset's TeamsObject already holds data: if so, it binds that shared table, shows
' processing status and hides view settings; if not, it asks the grid for its own table. Rows are
' filtered to the current team and to one object type, then sorted by name.
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCTeamsDetails
    Inherits CCCbaseDetailsForm(Of VallaDor.FENSALIX_AzureADTeamsRow,
                                    VallaDor.FENSALIXAzureADTeamsDataSet)

    Overrides Sub InitialiseFormForDataRow(ByVal Row As VallaDor.FENSALIX_AzureADTeamsRow, MakeFieldsReadOnly As Boolean)
        ' The base call runs before the title and grid loads, which read Row, Me.DataRow and
        ' Me.DataSet.
        MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)

        Me.Text = "Team Details (" & Row.TeamName & ")"
        LoadChannels()
        LoadOwners()
    End Sub

    Protected Overridable Sub LoadChannels()
        SetupChannelGridCommands()

        Dim DataTable As CCC_AzureADTeams_ObjectDataTable

        ' With no data loaded in the dataset's TeamsObject, the grid supplies its own table.
        ' Otherwise the loaded shared table is bound, so both grids read the same rows, told apart
        ' only by the object-type filter below.
        If Not Me.DataSet.TeamsObject.HasLoadedData Then
            DataTable = Me.grdChannels.GetTable(Of CCC_AzureADTeams_ObjectDataTable)()
        Else
            DataTable = Me.DataSet.TeamsObject
        End If

        Dim View As CCCDataViewDataSet = Me.grdChannels. _
            GetView(DataTable)
        ' The two filters together keep only rows of this team that are channels; LoadOwners uses
        ' the same pair with the Owner type.
        View.Filters.SetColumnFilter(DataTable.AzureADTeamsIDColumn,
                                     Me.DataRow.AzureADTeamsID.Value)

        View.Filters.SetColumnFilter(DataTable.AzureADObjectTypeIDColumn, AzureADObjectType.Channel)

        View.Columns.EnsureColumnIsSelected(True, False, DataTable.TeamsObjectNameColumn).Caption = "Channel Name"

        ' Besides the name, each channel row shows its counts of owners and members.
        View.Columns.EnsureColumnsAreSelected(True, False, DataTable.TeamsObjectNameColumn, DataTable.CountOfOwnerColumn, DataTable.CountOfMemberColumn)

        If Not Me.DataSet.TeamsObject.HasLoadedData Then
            ' The web link column is added only when the grid's own table is used.
            View.Columns.EnsureColumnsAreSelected(True, False, DataTable.AzureADTeamsObjectWebLinkColumn)
        End If

        View.Columns.EnsureColumnIsSelected(True, False, DataTable.AzureADSendingStatusColumn)

        If Me.DataSet.TeamsObject.HasLoadedData Then
            View.Columns.EnsureColumnIsSelected(True, False, DataTable.AzureADProcessingStatusColumn)
            Me.grdChannels.ViewSettingsCommand.IsVisible = False
        End If

        ' The error message column is shown as a 30-wide indicator icon captioned Info rather than
        ' as text.
        Dim InfoColumn As CCC_DataView_ColumnRow = View.Columns.EnsureColumnIsSelected(True, False, DataTable.ErrorMessageColumn)
        InfoColumn.Caption = "Info"
        InfoColumn.UseIndicatorIcon = True
        InfoColumn.ColumnWidth = 30

        View.SortOrders.SetColumnsSortOrder(SortDirection.Ascending, DataTable.TeamsObjectNameColumn)
        Me.grdChannels.SetDataSource(DataTable, View)
    End Sub

    Protected Overridable Sub SetupChannelGridCommands()
        Dim ResendChannelCommand As CCCResendTeamsObjectCommand = CCCObjectFactory.CreateObject(Of CCCResendTeamsObjectCommand)(Me)

        Me.btnResendChannelCmd.Command = ResendChannelCommand
        ' The command is registered with the grid's command set, and its button joins the grid's
        ' custom buttons, so both trigger the same command object.
        Me.grdChannels.GetCommands(False).EnsureCommandIsAdded(ResendChannelCommand)
        Me.grdChannels.AddCustomButtons({Me.btnResendChannelCmd})
    End Sub

    Private Sub grdChannels_CreateDetailsForm(sender As Object, e As BrivaBexDetailsFormEventArgs) Handles grdChannels.CreateDetailsForm
        ' Opening a channel row creates a channel details form through the factory, passing this
        ' form.
        e.DetailsForm = CCCObjectFactory.CreateObject(Of CCCChannelDetails)(Me)
    End Sub

    Protected Overridable Sub LoadOwners()
        SetupOwnerGridCommands()

        Dim DataTable As CCC_AzureADTeams_ObjectDataTable

        If Not Me.DataSet.TeamsObject.HasLoadedData Then
            DataTable = Me.grdOwners.GetTable(Of CCC_AzureADTeams_ObjectDataTable)()
        Else
            DataTable = Me.DataSet.TeamsObject
        End If

        Dim View As CCCDataViewDataSet = Me.grdOwners. _
            GetView(DataTable)
        View.Filters.SetColumnFilter(DataTable.AzureADTeamsIDColumn,
                                     Me.DataRow.AzureADTeamsID.Value)

        View.Filters.SetColumnFilter(DataTable.AzureADObjectTypeIDColumn, AzureADObjectType.Owner)

        View.Columns.EnsureColumnIsSelected(True, False, DataTable.TeamsObjectNameColumn).Caption = "Owner Name"

        View.Columns.EnsureColumnIsSelected(True, False, DataTable.AzureADSendingStatusColumn)

        If Me.DataSet.TeamsObject.HasLoadedData Then
            View.Columns.EnsureColumnIsSelected(True, False, DataTable.AzureADProcessingStatusColumn)
            Me.grdOwners.ViewSettingsCommand.IsVisible = False
        End If

        Dim InfoColumn As CCC_DataView_ColumnRow = View.Columns.EnsureColumnIsSelected(True, False, DataTable.ErrorMessageColumn)
        InfoColumn.Caption = "Info"
        InfoColumn.UseIndicatorIcon = True
        InfoColumn.ColumnWidth = 30

        View.SortOrders.SetColumnsSortOrder(SortDirection.Ascending, DataTable.TeamsObjectNameColumn)
        Me.grdOwners.SetDataSource(DataTable, View)
    End Sub

    Protected Overridable Sub SetupOwnerGridCommands()
        Dim ResendOwnerCommand As CCCResendTeamsObjectCommand = CCCObjectFactory.CreateObject(Of CCCResendTeamsObjectCommand)(Me)
        ' Unlike the channel command, the owner command is initialised with True before it is
        ' bound to its button and grid.
        ResendOwnerCommand.InitialiseCommand(True)

        Me.btnResendOwnerCmd.Command = ResendOwnerCommand
        Me.grdOwners.GetCommands(False).EnsureCommandIsAdded(ResendOwnerCommand)
        Me.grdOwners.AddCustomButtons({Me.btnResendOwnerCmd})
    End Sub
End Class
