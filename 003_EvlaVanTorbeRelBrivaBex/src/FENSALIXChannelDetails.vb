' Shows a channel's members and owners in two grids, each a filtered view of channel-object rows
' for the current Teams object. Initialising from a row sets the window caption, then loads
' members and then owners. Each loader first wires a resend command into its grid, then picks a
' table, builds a filtered and sorted view, and binds it. When the dataset's channel table already
' holds data, both grids bind to that one shared table, show a processing-status column and hide
' view settings; otherwise each grid gets its own table.
Imports Janus.Windows.GridEX
Imports EvlaVan.TorbeRel.VallaDor
Public Class FENSALIXChannelDetails

    Public Overrides Sub InitialiseFormForDataRow(Row As FENSALIX_AzureADTeams_ObjectRow, MakeFieldsReadOnly As Boolean)
        MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)

        Text = "Channel Details (" & Row.TeamsObjectName & ")"

        LoadMembers()
        LoadOwners()
    End Sub

    Protected Overridable Sub LoadMembers()

        SetupMemberGridCommands()

        Dim Table As FENSALIX_AzureADChannel_ObjectDataTable
        ' With loaded data both grids share the dataset's ChannelObject table and differ only by
        ' their view filters; otherwise this grid supplies a table of its own.
        If Not DataSet.ChannelObject.HasLoadedData Then
            Table = grdMembers.GetTable(Of FENSALIX_AzureADChannel_ObjectDataTable)()
        Else
            Table = DataSet.ChannelObject
        End If

        Dim View = grdMembers.GetView(Table)

        ' Calling .Value on a nullable with no value throws, so the row must carry a Teams object
        ' ID before the grids load.
        View.Filters.SetColumnFilter(Table.AzureADTeamsObjectIDColumn, DataRow.AzureADTeamsObjectID.Value)
        ' Only User-type rows pass, so owner rows for the same team appear only in the owner grid.
        View.Filters.SetColumnFilter(Table.AzureADObjectTypeIDColumn, AzureADObjectType.User)
        View.Columns.EnsureColumnIsSelected(True, False, Table.ChannelObjectNameColumn).Caption = "Member Name"

        View.Columns.EnsureColumnIsSelected(True, False, Table.AzureADSendingStatusColumn)
        ' Processing status is shown only when data was loaded into the dataset, and the view
        ' settings command is hidden then.
        If DataSet.ChannelObject.HasLoadedData Then
            View.Columns.EnsureColumnIsSelected(True, False, Table.AzureADProcessingStatusColumn)
            grdMembers.ViewSettingsCommand.IsVisible = False
        End If

        ' The error-message column is repurposed as a narrow 30-wide icon column captioned Info.
        With View.Columns.EnsureColumnIsSelected(True, False, Table.ErrorMessageColumn)
            .Caption = "Info"
            .UseIndicatorIcon = True
            .ColumnWidth = 30
        End With

        View.SortOrders.SetColumnsSortOrder(SortDirection.Ascending, Table.ChannelObjectNameColumn)

        ' Binding comes last so the filters, columns and sort order are already on the view.
        grdMembers.SetDataSource(Table, View)
    End Sub
    Protected Overridable Sub SetupMemberGridCommands()
        ' Each grid builds its own resend command and gives the same instance to the button and to
        ' the grid's command list.
        Dim ResendObjectCmd = FENSALIXObjectFactory.CreateObject(Of FENSALIXResendChannelObjectCommand)(Me)
        btnResendMemberCmd.Command = ResendObjectCmd
        grdMembers.GetCommands(False).EnsureCommandIsAdded(ResendObjectCmd)
        grdMembers.AddCustomButtons(btnResendMemberCmd)
    End Sub

    Protected Overridable Sub LoadOwners()

        SetupOwnerGridCommands()

        Dim Table As FENSALIX_AzureADChannel_ObjectDataTable
        If Not DataSet.ChannelObject.HasLoadedData Then
            Table = grdOwners.GetTable(Of FENSALIX_AzureADChannel_ObjectDataTable)()
        Else
            Table = DataSet.ChannelObject
        End If
        Dim View = grdOwners.GetView(Table)

        View.Filters.SetColumnFilter(Table.AzureADTeamsObjectIDColumn, DataRow.AzureADTeamsObjectID.Value)
        ' Same view setup as the member grid, but filtered to Owner-type rows.
        View.Filters.SetColumnFilter(Table.AzureADObjectTypeIDColumn, AzureADObjectType.Owner)
        View.Columns.EnsureColumnIsSelected(True, False, Table.ChannelObjectNameColumn).Caption = "Owner Name"
        View.Columns.EnsureColumnIsSelected(True, False, Table.AzureADSendingStatusColumn)

        If DataSet.ChannelObject.HasLoadedData Then
            View.Columns.EnsureColumnIsSelected(True, False, Table.AzureADProcessingStatusColumn)
            grdOwners.ViewSettingsCommand.IsVisible = False
        End If

        With View.Columns.EnsureColumnIsSelected(True, False, Table.ErrorMessageColumn)
            .Caption = "Info"
            .UseIndicatorIcon = True
            .ColumnWidth = 30
        End With
        View.SortOrders.SetColumnsSortOrder(SortDirection.Ascending, Table.ChannelObjectNameColumn)

        grdOwners.SetDataSource(Table, View)
    End Sub
    Protected Overridable Sub SetupOwnerGridCommands()
        Dim ResendObjectCmd = FENSALIXObjectFactory.CreateObject(Of FENSALIXResendChannelObjectCommand)(Me)
        ' Unlike the member command, this one is initialised with True before it is bound.
        ResendObjectCmd.InitialiseCommand(True)
        btnResendOwnerCmd.Command = ResendObjectCmd
        grdOwners.GetCommands(False).EnsureCommandIsAdded(ResendObjectCmd)
        grdOwners.AddCustomButtons(btnResendOwnerCmd)
    End Sub
End Class
