' Shows a preview grid of the records a message will be sent to, as one step of the
' message-sending wizard. On arrival the step finds a link ID in the data source filters, checks
' that at least one key column exists, builds a report data table and binds it to the grid with
' the wizard's user view. Two buttons narrow the data by adding a NotExists filter to the wizard's
' shared user view data source and then refreshing the grid. Moving forward is refused while the
' grid holds no records.
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class CCCMessageSenderStep_PreviewData
    Inherits CCCBaseWizardStep

    Private m_DataSourceLinkID As Guid?

    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()
    End Sub

    Public ReadOnly Property MyWizard As CCCMessageSender
        Get
            ' CType throws if the hosting wizard is not a CCCMessageSender, so this step only
            ' works inside that wizard.
            Return CType(MyBase.MyWizard, CCCMessageSender)
        End Get
    End Property
    Public ReadOnly Property MyReportDefinition As CCCReportDataSet
        Get
            Return MyWizard.ReportDefinition
        End Get
    End Property

    Protected Overrides Sub OnWizardArriveAtStep(sender As Object, e As WizardArgs)
        ' Get current report being used 
        Dim CurrentReport As CCC_ReportRow = MyReportDefinition.Report(0)

        m_DataSourceLinkID = GetDataSourceLinkID()

        ' cant send messages with no key columns (crashes & would send lots of duplicates)
        Dim KeyColumns = MyReportDefinition.AddExtraColumnsToMessage((MyReportDefinition), MyWizard.UserViewDataSource, MyWizard.UserViewReport, Guid.Empty)

        ' This check needs at least one key column from the call above, which is passed Guid.Empty
        ' rather than m_DataSourceLinkID.
        CCCCheck.CheckCondition((KeyColumns.Count >= 1), "Unable to send messages, no key columns and/or data source Links are defined for this Message Definition and data source")

        ' get data to show in preview
        Dim MessageData As CCCReportDataTable = CCCDataTableFactory.CreateDataTable(MyReportDefinition, False, False)
        MessageData.UseOfflineData = CCCOfflineDataLibrary.ShouldUseOfflineData(MyReportDefinition)
        MessageData.UserViewForReportDataSource = MyWizard.UserViewDataSource
        MessageData.AllowReloadData = True

        ' CanChangeColumns is nullable and is read with .Value, so the report row must have it set
        ' before this step is reached.
        grdData.ViewSettingsCommand.AllowChangeColumns = CurrentReport.CanChangeColumns.Value

        Dim KeyColName As String
        ' setup the DataView definition for showing data in the grid part of the Message step (defined above)

        grdData.SetDataSourceForReport(MessageData, MyWizard.UserViewDataSource, MyWizard.UserViewReport)
        If CCCFeatures.IsOfflineDataEnabled Then
            lblOnlineOfflineInfo.Visible = True
            lblOnlineOfflineInfo.Text = String.Format("This Message is using {0} Data", IIf(MessageData.UseOfflineData, "Snapshotted", "Live"))

        Else
            lblOnlineOfflineInfo.Visible = False
        End If
        KeyColName = MyReportDefinition.DataSourceDefinition.Columns.FindSinglePrimaryKeyColumnName()
        ' Len returns 0 for Nothing as well as for an empty string, so the button is enabled only
        ' when a single primary key column name is found.
        btnExcludeSentData.Enabled = (Len(KeyColName) > 0)
    End Sub

    ''' <summary>
    ''' Returns the first filter, in ordered sequence, that compares against a linked column. It
    ''' uses the filter's LinkID when set, otherwise Expression2 converted to a Guid. When no such
    ''' filter exists the result is Guid.Empty, not Nothing.
    ''' </summary>
    Protected Overridable Function GetDataSourceLinkID() As Guid?
        ' when running message get the Link to each extra column in message def.
        ' have to check these Links later to get the data needed

        For Each filterExpression In MyWizard.UserViewDataSource.Filters.SelectOrdered(MyWizard.UserViewDataSource.GetMainDataViewRow())
            If filterExpression.Expression2Type = ColumnType.LinkedColumn Then
                If filterExpression.LinkID.HasValue Then
                    Return filterExpression.LinkID ' always use Link ID if it exists
                Else
                    Return CCCDataTypeConverter.Convert(Of Guid)(filterExpression.Expression2)
                End If
            End If
        Next

        'If we didnt find a datasource then return a blank (EMPTYGUID is blank)
        Return Guid.Empty

    End Function

    Private Sub btnExcludeExisting_Click(sender As Object, e As EventArgs) Handles btnExcludeSentData.Click
        ExcludeMessageData(ColumnType.DataUsedInMessage)
    End Sub
    Private Sub btnExcludeSentPeople_Click(sender As Object, e As EventArgs) Handles btnExcludeSentPeople.Click
        ExcludeMessageData(ColumnType.PersonSentMessage)
    End Sub

    Private Sub ExcludeMessageData(ExcludeExpressionType As ColumnType)
        ' Excludes any Data which has already been sent this msg
        Dim ReportID As Guid = MyReportDefinition.Report(0).ReportID.GetValueOrDefault()
        Dim ReportName = MyReportDefinition.Report(0).ReportName
        ' A report without an ID reads as Guid.Empty here, so no filter is added and no message is
        ' shown.
        If ReportID <> Guid.Empty Then
            ' The filter is added to the wizard's shared user view data source, so it applies
            ' wherever that data source is used. DataViewHasChanged below then makes the grid
            ' reflect it.
            Dim NewFilter = MyWizard.UserViewDataSource.Filters.AddRow(ReportID, FilterOperator.OperatorNotExists, ExcludeExpressionType)
            NewFilter.IsUserEditable = True
            grdData.DataViewHasChanged()
            Dim Message As String
            If ExcludeExpressionType = ColumnType.PersonSentMessage Then
                Message = "Any records for people that have already been sent a {0} Message have been excluded"
            Else
                Message = "Any individual records that have already been used to send a {0} Message have been excluded"
            End If
            CCCMessagePresentation.ShowMessage(String.Format(Message, ReportName), "Sent Messages Excluded",
                                               Me.FindForm, grdData, MessageIconType.InfoMessage)
        End If
    End Sub

    Protected Overrides Sub OnWizardValidateStep(sender As Object, e As WizardArgs)
        If e.Direction = NavigationDirection.Forward Then
            ' Only forward moves are checked, so going back from an empty preview is still
            ' allowed.
            If grdData.RecordCount = 0 Then
                Dim BrokenRules As New CCCBrokenRulesList
                BrokenRules.Add("At least one record should be present in the data used to generate the messages.", EnforcementLevel.StrictEnforcement)
                e.BrokenRules.AppendRules(BrokenRules)
            End If
        End If
    End Sub
End Class
