Imports EvlaVan.TorbeRel.BrivaBex
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>The message sender, started on an e-mail message built on the example's data source.</summary>
<Collection("Screens")>
Public Class MessageSenderTests

    Public Sub New(Host As ScreenTests.ScreensHost)
    End Sub

    ''' <summary>
    ''' An e-mail message built on Contacts (one per contact, To a fixed address, plain text) and started from the message
    ''' selection's Send Email goes through the sender's e-mail preview (one e-mail per contact) and sending step to its final step, with no error shown,
    ''' and leaves one queued e-mail per contact in the message store.
    ''' </summary>
    <Fact>
    Public Sub EmailMessage_SenderPreviewsAnEmailForEachContact()
        Const MessageName As String = "Contacts e-mail"
        Const QueuedSQL As String = " FROM _CCC_Email WHERE Subject = 'Club news' AND RecipientAddress = 'club@example.com'"
        Dim Selection = ScreenTests.OpenScreen(Of CCCReportBuilderSelectionForm)("Report Builder")
        Dim Tabs = DirectCast(ExampleHostTests.Named(Selection, "tabReportType"), Janus.Windows.UI.Tab.UITab)
        Tabs.SelectedTab = Tabs.TabPages("pgMessage")
        ScreenTests.Pump()
        Dim Messages = ScreenTests.Grid(Selection, "grdMessages")
        Messages.NewRecordCommand.Execute(Messages)
        ScreenTests.Pump()
        Dim Builder = Application.OpenForms.OfType(Of FENSALIXMessageBuilder).Last()
        Builder.NextStep()
        ScreenTests.Pump()
        CObj(ExampleHostTests.Named(Builder.CurrentStep, "cboDataSourceID")).SetSelectedValue(CCCMetaData.FindDataSource(BrivaBexExample.MainForm.ExampleDataSourceName).DataSourceRow.DataSourceID)
        Builder.NextStep()
        ScreenTests.Pump()
        Dim Columns = DirectCast(Builder.CurrentStep, FENSALIXReportBuilderStep_PickColumns)
        Dim Available = Columns.grdDataSourceColumns.grdSearch
        Available.WaitForDataToLoad()
        Available.DataGrid.SelectedItems.Add(Enumerable.Range(0, Available.DataGrid.RowCount).First(Function(p) CStr(CType(Available.DataGrid.GetRow(p).DataRow, DataRowView)("DataSourceColumnName")) = "FirstName"))
        Columns.ColumnAllocateUnallocate_AllocateUnallocate(Nothing, New FENSALIXAllocateUnallocate.FENSALIXAllocateUnallocateEventArgs(CCCDataSetLibrary.CCCMoveAllocatedRows.AllocateSelectedRow))
        ' Criteria, filter and sort as they come; the e-mail step is reached with no error, and its layout taken in plain
        ' text with the step's own radio button (the HTML editor needs a web browser).
        Dim StepsUntil = Date.Now.AddSeconds(60)
        While Not TypeOf Builder.CurrentStep Is CCCMessageBuilderStep_EmailLayout AndAlso Date.Now < StepsUntil
            Builder.NextStep()
            ScreenTests.Pump()
        End While
        Assert.Empty(Application.OpenForms.OfType(Of FENSALIXExceptionMessage))
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ExampleHostTests.Named(Builder.CurrentStep, "UiRadioButton3"), {EventArgs.Empty})
        ExampleHostTests.Named(Builder.CurrentStep, "txtToAddress").Text = "club@example.com"
        ExampleHostTests.Named(Builder.CurrentStep, "txtEmailSubject").Text = "Club news"
        ExampleHostTests.Named(Builder.CurrentStep, "txtPlainText").Text = "See the calendar."
        Builder.NextStep()
        ScreenTests.Pump()
        CObj(ExampleHostTests.Named(Builder.CurrentStep, "fldReportName")).Value = MessageName
        ExampleHostTests.WithAnswers(Sub() Builder.NextStep(),
                                     New ExampleHostTests.Answer(GetType(FENSALIXCustomDialogMessage), Sub(f) DirectCast(ExampleHostTests.Named(f, "btn2"), Janus.Windows.EditControls.UIButton).PerformClick()))
        ScreenTests.Pump()
        Builder.NextStep()
        ScreenTests.Pump()
        Dim Saved As CCCReportDataSet = CCCMetaData.FindReport(MessageName)
        Assert.NotNull(Saved)
        Try
            Messages.ReloadListToShowChangedData()
            Messages.WaitForDataToLoad()
            Messages.FindRow(Messages.DataTable.Rows.Cast(Of DataRow).First(Function(r) Convert.ToString(r("ReportName")) = MessageName), True)
            ScreenTests.Pump()
            Dim Shown As String = Nothing, Ended As String = Nothing, Errors As String = Nothing, MessageCount As Integer = -1
            ScreenTests.Answer(Sub() Selection.MessageToolbar.SendEmailCommand.Execute(Selection.MessageToolbar), GetType(FENSALIXMessageSender),
                Sub(f)
                    Dim Sender = DirectCast(f, FENSALIXMessageSender)
                    Dim Previews = ScreenTests.Grid(Sender.CurrentStep, "grdEmails")
                    ' The step generates the e-mails as it is reached (pumping messages meanwhile); its grid then lists them.
                    Dim Until = Date.Now.AddSeconds(30)
                    Dim Ready As New Timer With {.Interval = 200}
                    AddHandler Ready.Tick, Sub()
                                               If Previews.DataTable Is Nothing AndAlso Date.Now < Until Then Return
                                               Ready.Dispose()
                                               Try
                                                   Shown = Sender.CurrentStep.GetType().Name
                                                   Errors = String.Join(vbLf, Application.OpenForms.OfType(Of FENSALIXExceptionMessage).Select(Function(x) String.Join(" | ", FENSALIXFormLibrary.GetAllChildControls(Of Control)(x, True).Select(Function(c) c.Text))))
                                                   MessageCount = ScreenTests.GridValues(Previews, "RecipientAddress").Count
                                                   ' Next saves the previewed e-mails; the sending step runs and hands on to the final step.
                                                   Sender.NextStep()
                                                   ScreenTests.Pump()
                                                   Ended = Sender.CurrentStep.GetType().Name
                                                   Errors &= String.Join(vbLf, Application.OpenForms.OfType(Of FENSALIXExceptionMessage).Select(Function(x) String.Join(" | ", FENSALIXFormLibrary.GetAllChildControls(Of Control)(x, True).Select(Function(c) c.Text)))) & Sender.SendingRules.GetBrokenRulesText()
                                               Catch ex As Exception
                                                   Errors &= ex.Message
                                               Finally
                                                   Sender.Close()
                                               End Try
                                           End Sub
                    Ready.Start()
                End Sub)
            ' Bounded past the host's watch on a window no test answered (two minutes).
            Dim SenderUntil = Date.Now.AddMinutes(3)
            While Application.OpenForms.OfType(Of FENSALIXMessageSender).Any() AndAlso Date.Now < SenderUntil
                ScreenTests.Pump(100)
            End While
            Dim Contacts = FENSALIXDataTableFactory.CreateDataTable(CCCMetaData.FindDataSource(BrivaBexExample.MainForm.ExampleDataSourceName))
            Contacts.TableAdapter.Load(Contacts, FENSALIXDataViewDataSet.CreateDataViewDefault(Contacts))
            Assert.NotEmpty(Contacts.Rows)
            Assert.Equal("", Errors)
            Assert.Equal("CCCMessageSenderStep_PreviewEmails", Shown)
            Assert.Equal(Contacts.Rows.Count, MessageCount)
            Assert.Equal("FENSALIXMessageSenderStep_FinalStep", Ended)
            Dim Queued = CCCSQLUpgradeLibrary.ExecSQLDataTableCore("SELECT EmailMessageStatusID, PendingID" & QueuedSQL, FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo, "", Nothing)
            Assert.Equal(Contacts.Rows.Count, Queued.Rows.Count)
            Assert.All(Queued.Rows.Cast(Of DataRow), Sub(r) Assert.True(Convert.ToInt32(r("EmailMessageStatusID")) = 0 AndAlso IsDBNull(r("PendingID"))))
        Finally
            ' Closed whether or not the test passed, so the next test can open the Report Builder.
            Selection.Close()
            CCCSQLUpgradeLibrary.ExecSQLCore("DELETE FROM _CCC_MessageData WHERE MessageID IN (SELECT EmailID" & QueuedSQL & ")", FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo, "", New FENSALIXBrokenRulesList, False)
            CCCSQLUpgradeLibrary.ExecSQLCore("DELETE" & QueuedSQL, FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo, "", New FENSALIXBrokenRulesList, False)
            CType(FENSALIXObjectFactory.CreateObject(Of FENSALIX_ReportDataTable)().TableAdapter, FENSALIX_ReportDataTableAdapter).DeleteReportData(Saved.ReportRow.ReportID.Value, True, Nothing)
        End Try
    End Sub

End Class
