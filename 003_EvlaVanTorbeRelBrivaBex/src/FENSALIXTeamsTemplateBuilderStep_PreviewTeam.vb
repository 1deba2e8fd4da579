' Builds a preview of the Teams that the current definition would generate and shows them in a
' grid as a wizard step. Only on arriving by forward navigation does a writer object load the
' data, reporting progress to a loading panel. Above the writer's warning threshold the user must
' confirm first. The shared dsTeams field holds the last accepted result, and LoadTeams binds it
' on every arrival. So going back, or declining the prompt, redisplays the previous rows
' unchanged.
Imports EvlaVan.TorbeRel.VallaDor


Public Class FENSALIXTeamsTemplateBuilderStep_PreviewTeam
    Inherits FENSALIXBaseTeamsTemplateBuilderWizardStep

    Dim dsTeams As FENSALIXAzureADTeamsDataSet = FENSALIXObjectFactory.CreateObject(Of FENSALIXAzureADTeamsDataSet)(Me)

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub


    Protected Overrides Sub OnWizardArriveAtStep(sender As Object, e As WizardArgs)

        If e.Direction = NavigationDirection.Forward Then
            Try
                Me.Cursor = Cursors.WaitCursor
                lblLoadingDataHeading.BackColor = BrivaBexStandardAppearanceLibrary.ControlBackgroundLightColour
                lblLoadingDataHeading.ForeColor = BrivaBexStandardAppearanceLibrary.ControlTextColour
                pnlLoadingData.Visible = True


                With New FENSALIXAzureADWriter
                    RemoveHandler .ProgressChanged, AddressOf ProgressChanged
                    AddHandler .ProgressChanged, AddressOf ProgressChanged
                    .InitialiseForProcessing(MyAzureADTeamsDefinition)
                    .PreviewTeamDataForProcessing()

                    ' Groups Team-type objects by primary key so the count is of distinct teams,
                    ' not rows; a null type ID becomes 0 through GetValueOrDefault.
                    Dim GroupedRecord = .AzureADTeams.AzureADObjects.Where(Function(d) d.AzureADObjectTypeID.GetValueOrDefault() = AzureADObjectType.Team).GroupBy(Function(g) g.ObjectRowPrimaryKeyValue)

                    ' With a threshold of 50, 51 distinct teams trigger the confirmation, while
                    ' exactly 50 loads straight away.
                    If GroupedRecord.Count > .ObjectCountGenerateWarningThreshold Then
                        If FENSALIXMessagePresentation.ShowAskQuestion("You are about to generate " & GroupedRecord.Count & " Teams, this may take some time." & vbNewLine & "Are you sure you want to continue?", "Confirm generate Teams", Nothing, Me) Then
                            .LoadDataForProcessing()
                            .LoadExpressionColumnsDataForProcessing()
                            dsTeams = .AzureADTeams
                        End If
                    Else
                        .LoadDataForProcessing()
                        .LoadExpressionColumnsDataForProcessing()
                        dsTeams = .AzureADTeams
                    End If
                End With
            Catch ex As Exception
                Throw ex
            Finally
                Me.Cursor = Cursors.Default
                pnlLoadingData.Visible = False
            End Try
        End If

        LoadTeams()
    End Sub

    Private LastRepaintedProgress As Integer

    Private Sub ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs)

        ' Throttles repainting: with the last repaint at 10, a report of 16 gives a delta of 6 and
        ' repaints, while 15 gives 5 and only sets the bar value.
        Dim DeltaPercentageProcessed As Integer = Math.Abs(LastRepaintedProgress - e.ProgressPercentage)
        ProgressBarLoadingData.Value = e.ProgressPercentage
        If DeltaPercentageProcessed > 5 Then
            LastRepaintedProgress = e.ProgressPercentage
            ProgressBarLoadingData.Update()
            ' Pumps pending window messages so the form can repaint while loading runs
            ' synchronously on the UI thread.
            Application.DoEvents()
        End If

    End Sub

    Protected Overridable Sub LoadTeams()


        ' Uses whatever dsTeams holds at this point, including a previous or empty result.
        lblTotalteams.Text = "Total " & dsTeams.Teams.Count.ToString & " teams generated."


        Dim dsView = grdTeams.GetView(dsTeams.Teams)
        ' Column choice, the Info indicator column and the name sort are applied only on the
        ' grid's first initialisation, so later visits keep the view's current settings.
        If grdTeams.GetHasBeenInitialised = False Then
            dsView.Columns.EnsureColumnIsSelected(True, False, dsTeams.Teams.TeamNameColumn)
            dsView.Columns.EnsureColumnIsSelected(True, False, dsTeams.Teams.CountOfChannelColumn)
            dsView.Columns.EnsureColumnIsSelected(True, False, dsTeams.Teams.CountOfOwnerColumn)
            dsView.Columns.EnsureColumnIsSelected(True, False, dsTeams.Teams.CountOfMemberColumn)
            dsView.Columns.EnsureColumnIsSelected(True, False, dsTeams.Teams.AzureADProcessingStatusColumn)
            With dsView.Columns.EnsureColumnIsSelected(True, False, dsTeams.Teams.ErrorMessageColumn)
                .Caption = "Info"
                .UseIndicatorIcon = True
                .ColumnWidth = 30
            End With
            dsView.SortOrders.SetColumnsSortOrder(SortDirection.Ascending, dsTeams.Teams.TeamNameColumn)
        End If


        ' These flags are set before SetDataSource, so the grid is handed a dataset already marked
        ' as loaded with reloading turned off.
        dsTeams.AllowReloadData = False
        dsTeams.Teams.HasLoadedData = True
        dsTeams.TeamsObject.HasLoadedData = True
        dsTeams.ChannelObject.HasLoadedData = True
        grdTeams.ViewSettingsCommand.IsVisible = False
        grdTeams.SetDataSource(dsTeams.Teams, dsView)


    End Sub


    Private Sub grdTeams_CreateDetailsForm(sender As Object, e As BrivaBexDetailsFormEventArgs) Handles grdTeams.CreateDetailsForm
        ' Each row's details form is created through the object factory with this step passed in.
        e.DetailsForm = FENSALIXObjectFactory.CreateObject(Of FENSALIXTeamsDetails)(Me)
    End Sub

End Class
