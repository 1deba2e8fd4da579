' This is the final step of a report-builder wizard. On arrival it makes sure the report's
' document text is loaded, hides the message-history panel, fills a usage grid filtered to the
' current report, and adapts its labels to the wizard type. StoreChanges saves the report
' definition and its permissions inside one transaction. If an existing message report gained a
' person data source, it then migrates message and person data while showing a progress bar. When
' fixed reports may be embedded in JSON and this report is fixed, conflicts are ignored on save
' and the definition is written to a JSON file.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXReportBuilderStep_FinalWizardStep

#Region "Overriden Methods"
    Protected Overrides Sub OnWizardStepInitialised(sender As Object, e As EventArgs)

        ' The step name and description go through the wizard's text adaptation, so the wording
        ' matches the wizard type.
        StepName = MyWizard.SetTextBasedOnWizardTypeFromText(StepName)
        StepDescription = MyWizard.SetTextBasedOnWizardTypeFromText(StepDescription)

    End Sub
#End Region

#Region "Properties"
    ''' <summary>
    ''' The typed cast hides the base property; DirectCast throws an InvalidCastException if the
    ''' hosting wizard is not a FENSALIXReportBuilder.
    ''' </summary>
    Public Shadows ReadOnly Property MyWizard As FENSALIXReportBuilder
        Get
            Return DirectCast(MyBase.MyWizard, FENSALIXReportBuilder)
        End Get
    End Property
    Public ReadOnly Property MyReportDefinition As FENSALIXReportDataSet
        Get
            Return MyWizard.ReportDefinition
        End Get
    End Property

    ''' <summary>
    ''' The base summary is adapted the same way as the step name, so all user-facing text follows
    ''' the wizard type.
    ''' </summary>
    Public Overrides ReadOnly Property SummaryText As String
        Get
            Dim RetVal = MyBase.SummaryText
            Return MyWizard.SetTextBasedOnWizardTypeFromText(RetVal)
        End Get
    End Property

#End Region

#Region "Public Functions"
    Protected Overrides Sub OnWizardArriveAtStep(sender As Object, e As WizardArgs)


        ' The base arrival handling runs before this step loads its own data.
        MyBase.OnWizardArriveAtStep(sender, e)

        'make sure document is loaded (could be embedded report from JSON which might not include embedded docuement 
        MyReportDefinition.Report.EnsureDocumentTextIsLoaded(MyReportDefinition.Report(0))
        ' This panel is shown only while StoreChanges migrates message history.
        MsgHistoryUpdatePanel.Visible = False
        LoadReportUsageInfo()
        ' Implement text for Messages and Reports
        lblReportMessageUsage.Text = MyWizard.SetTextBasedOnWizardTypeFromText(lblReportMessageUsage.Text)
        lblReportMessageUsageFensalixTooltip.Tooltip = MyWizard.SetTextBasedOnWizardTypeFromText(lblReportMessageUsageFensalixTooltip.Tooltip)

    End Sub


    ''' <summary>
    ''' The column selection and ascending sort on UsageDescription are applied only on the grid's
    ''' first initialisation, so later arrivals keep the grid's existing layout. The ReportID filter
    ''' is set again on every call.
    ''' </summary>
    Private Sub LoadReportUsageInfo()
        With grdViewUsage
            Dim ReportUsage As FENSALIX_Report_UsageDataTable = .GetTable(Of FENSALIX_Report_UsageDataTable)()
            Dim ReportUsageView As FENSALIXDataViewDataSet = .GetView(ReportUsage)

            If Not .GetHasBeenInitialised Then
                ReportUsageView.Columns.EnsureColumnsAreSelected(True, False,
                                                                New DataColumn() {ReportUsage.UsageDescriptionColumn})
                ReportUsageView.SortOrders.SetColumnsSortOrder(SortDirection.Ascending,
                                                                New DataColumn() {ReportUsage.UsageDescriptionColumn})
            End If

            ReportUsageView.Filters.SetColumnFilter(ReportUsage.ReportIDColumn, MyWizard.ReportDefinition.ReportRow.ReportID)

            .SetDataSource(ReportUsage, ReportUsageView)
        End With

    End Sub

    ''' <summary>
    ''' The permission clean-up, report save and permission save share one transaction scope.
    ''' Message migration runs only after the scope ends, and the JSON export runs last.
    ''' </summary>
    Protected Overrides Sub StoreChanges(ByVal IgnoreDataConflicts As Boolean)
        Dim UpdateMsgHistory As Boolean = False

        Using DBTrans As New FENSALIXTransactionScope
            ' first lets clean up the access levels
            ' need to ensure that the report allocated to with the permission is correctly set as it may be a new report
            FENSALIXCheck.CheckNotNothing(MyWizard.FinalReportPermissionsToSave, "FinalReportPermissionsToSave")
            ' The permissions set must not be Nothing, because its table adapter removes old
            ' report actions before anything is saved.
            MyWizard.FinalReportPermissionsToSave.ObjectAction.TableAdapter.DeleteOldReportActions()

            ' now save the report
            If MyWizard.IsNew Then
                ' For a new report the rows are marked as added before the save.
                FENSALIXDataSetLibrary.MarkRowsAsAdded(MyReportDefinition.Report.Select)
            Else
                With MyReportDefinition.Report

                    ' check if we have changed a message to a report and if we have moved from a notFixed to a Fixed Report.
                    ' if we have move form notFixed -> FIXED -> do everything that was in the commbox migration (create message first, then person (as created by rules))
                    If .Item(0).IsMessage Then

                        ' This flag is True only when neither IsMessage nor DataSourceID differs
                        ' from its original value.
                        Dim IsMsgChanged As Boolean = Not FENSALIXDataSetLibrary.HasColumnValueChanged(.Item(0), .IsMessageColumn) AndAlso Not FENSALIXDataSetLibrary.HasColumnValueChanged(.Item(0), .DataSourceIDColumn)

                        ' The original and current versions of PersonDataSourceID are compared.
                        ' Going from no value to a non-empty Guid sets UpdateMsgHistory, while
                        ' going from one Guid to another does not.
                        Dim OldCommDataSource As Guid? = FENSALIXDataTypeConverter.Convert(Of Guid?)(.Item(0)(.PersonDataSourceIDColumn, DataRowVersion.Original))
                        Dim NewCommDataSource As Guid? = FENSALIXDataTypeConverter.Convert(Of Guid?)(.Item(0)(.PersonDataSourceIDColumn, DataRowVersion.Current))


                        ' if we have changed from not-fixed -> fixed -> so create Message and Person
                        If IsMsgChanged AndAlso Not OldCommDataSource.HasValue AndAlso NewCommDataSource.HasValue AndAlso NewCommDataSource.Value <> Guid.Empty Then
                            ' The migration is only flagged here; it runs after the transaction
                            ' completes.
                            UpdateMsgHistory = True
                        End If
                    End If
                End With
            End If

            ' A custom paper layout is cleared unless IsPaper is True, and a Nothing IsPaper
            ' counts as False. An empty or Nothing layout has Len 0, so it is left alone.
            If Not MyReportDefinition.Report(0).IsPaper.GetValueOrDefault AndAlso Len(MyReportDefinition.Report(0).PaperLayoutCustom) <> 0 Then
                MyReportDefinition.Report(0).PaperLayoutCustom = Nothing
            End If

            DataAccess.FENSALIXOfflineDataLibrary.EnsureSnapshotIDColumnRemoved(MyReportDefinition)

            ' The forced True also applies to the permissions save further down.
            If FENSALIXFeatures.CanEmbedFixedReportsInJSON AndAlso MyReportDefinition.ReportRow.IsFixed Then
                ' overwrite report on save for fixed reports
                IgnoreDataConflicts = True
            End If
            MyReportDefinition.SetIgnoreDataConflicts(IgnoreDataConflicts)

            ' save the report
            MyReportDefinition.Save()

            ' set object actions
            For Each ObjectAction In MyWizard.FinalReportPermissionsToSave.ObjectAction
                ' The current report name is copied onto each permission object action before the
                ' permissions are saved.
                ObjectAction.ObjectName = MyReportDefinition.Report(0).ReportName
            Next

            MyWizard.FinalReportPermissionsToSave.SetIgnoreDataConflicts(IgnoreDataConflicts)
            MyWizard.FinalReportPermissionsToSave.Save()

            ' Without Complete, the scope ends uncommitted when the Using block exits.
            DBTrans.Complete()
        End Using

        'Migrate message commbox
        If UpdateMsgHistory Then
            Try
                ' The progress moves 0, 30, 100, with a Refresh after each value so the panel
                ' repaints between the two long migration calls.
                MsgHistoryUpdateProgressBar.Value = 0
                MsgHistoryUpdatePanel.Visible = True
                Refresh()
                FENSALIXMessageLibrary.MigrateMessageData(MyReportDefinition)
                MsgHistoryUpdateProgressBar.Value = 30
                Refresh()
                FENSALIXMessageLibrary.MigrateMessagePersonData(MyReportDefinition)
                MsgHistoryUpdateProgressBar.Value = 100
                Refresh()
            Catch ex As Exception
                ' A migration failure is logged and shown as a warning dialog rather than
                ' rethrown; the report and permissions stay saved because the transaction has
                ' already completed.
                FENSALIXApplicationLoggingLibrary.WriteException(ex, "Errors updating message history for person", Nothing)
                FENSALIXMessagePresentation.ShowMessage("Errors updating message history for person:" + ex.Message, "Errors updating message history", FindForm, Nothing, MessageIconType.WarningMessage, MessageType.DialogMessage)
            End Try
        End If
        ' ReportRow? yields Nothing when there is no row, and If treats a Nothing Boolean? as
        ' False.
        If FENSALIXFeatures.CanEmbedFixedReportsInJSON AndAlso MyReportDefinition.ReportRow?.IsFixed Then
            ' Any broken rule returned by SaveToFile is passed to the validity check along with
            ' this message.
            FENSALIXCheck.CheckIsValid(SaveToFile, "Issues Embeding Fixed Reports in JSON")
        End If
    End Sub
    ''' <summary>
    ''' The whole dataset is serialised to JSON and written to the embedded-report folder as
    ''' ReportName.ReportID.cccrpt.json, for example "Sales.42.cccrpt.json". Any exception becomes a
    ''' single strict broken rule instead of propagating, and the rule's message uses "(unknown)"
    ''' when the name is blank.
    ''' </summary>
    Protected Friend Overridable Function SaveToFile() As FENSALIXBrokenRulesList
        Dim ErrMsg As New FENSALIXBrokenRulesList
        Dim ds = MyReportDefinition
        Dim row = MyReportDefinition.ReportRow
        Try
            Dim json = FENSALIXDataSerializationLibraryJSON.GetStringFromValue(ds, True)
            System.IO.File.WriteAllText(System.IO.Path.Combine(FENSALIXFeatures.GetEmbeddedReportFolder, row.ReportName + "." + row.ReportID.ToString() + ".cccrpt.json"), json)
        Catch ex As Exception
            ErrMsg.Add(New FENSALIXBrokenRule("Error Saving to " + FENSALIXBlankLibrary.NoBlank(row.ReportName, "(unknown)") + ".cccrpt.json", EnforcementLevel.StrictEnforcement))
        End Try
        Return ErrMsg
    End Function
#End Region

End Class
