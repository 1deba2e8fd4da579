Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text.RegularExpressions

''' <summary>
''' The VallaDor example's email, sms, tasks and troubleshoot commands on their own database
''' (vallador_test_messages_ and the process id, dropped at the end), made fresh by the framework's upgrade scripts and the example's; the e-mail goes to
''' an SMTP server of this class's own (Debian's python3-aiosmtpd) that keeps what it receives in a maildir.
''' </summary>
Public Class MessageTaskTests
    Implements IClassFixture(Of MessageTaskTests.FreshDatabase)

    Private Shared ReadOnly Database As String = "vallador_test_messages_" & Process.GetCurrentProcess().Id

    ''' <summary>The database and the SMTP server, made once for the class.</summary>
    Public Class FreshDatabase
        Implements IDisposable

        Public ReadOnly MailFolder As String = Path.Combine(Path.GetTempPath(), "vallador_test_mail_" & Guid.NewGuid().ToString("N"))
        Public ReadOnly SmtpPort As Integer = FreePort()
        Private ReadOnly SmtpServer As Process

        Public Sub New()
            UseDatabase(SmtpPort)
            Dim issues As New FENSALIXBrokenRulesList
            DatabaseTests.MakeExampleDatabase(ExampleHost.DBInfo, issues)
            Assert.True(issues.IsAllValid, issues.GetBrokenRulesText())
            SmtpServer = Process.Start(New ProcessStartInfo("/usr/bin/python3", String.Format("-m aiosmtpd -n -l localhost:{0} -c aiosmtpd.handlers.Mailbox {1}", SmtpPort, MailFolder)) With {.UseShellExecute = False})
            For i As Integer = 1 To 50
                Try
                    Using Client As New TcpClient("localhost", SmtpPort)
                        Exit For
                    End Using
                Catch ex As SocketException
                    Threading.Thread.Sleep(100)
                End Try
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            SmtpServer.Kill()
            SmtpServer.WaitForExit()
            If Directory.Exists(MailFolder) Then Directory.Delete(MailFolder, True)
            CCCSQLUpgradeLibrary.DropDatabaseIfExists(DatabaseTests.Connect(Database), Nothing, New FENSALIXBrokenRulesList)
            FENSALIXDatabaseConnectInfoList.Clear()
        End Sub
    End Class

    Private ReadOnly Db As FreshDatabase

    Public Sub New(Db As FreshDatabase)
        Me.Db = Db
        UseDatabase(Db.SmtpPort)
    End Sub

    ''' <summary>The example's settings, pointed at this class's database and SMTP server.</summary>
    Private Shared Sub UseDatabase(SmtpPort As Integer)
        FENSALIXConfigLibrary.ReadConfigFromMyAppConfigFile()
        Dim Password As String = FENSALIXLoginEncryptionLibrary.PerformEncrypt("vallador")
        For Each Setting As String() In {({"Connection.DefaultLogicalDatabase", "VallaDor"}),
                                          ({"Connection.VallaDor.Server", "localhost"}), ({"Connection.VallaDor.Database", Database}),
                                          ({"Connection.VallaDor.login", "vallador"}), ({"Connection.VallaDor.password", Password}),
                                          ({"Connection.VallaDor.ProviderName", "MySql.Data.MySqlClient"}),
                                          ({"Connection.CCCMessageStore.Server", "localhost"}), ({"Connection.CCCMessageStore.Database", Database}),
                                          ({"Connection.CCCMessageStore.login", "vallador"}), ({"Connection.CCCMessageStore.password", Password}),
                                          ({"Connection.CCCMessageStore.ProviderName", "MySql.Data.MySqlClient"}),
                                          ({"SMTPServer", "localhost"}), ({"SMTPServerPort", SmtpPort.ToString()}), ({"UseSSLForSMTP", "False"}),
                                          ({"SMTPServerUsername", "vallador"}), ({"SMTPServerPassword", "vallador"}), ({"EmailSenderAddress", "vallador@localhost"})}
            FENSALIXConfigLibrary.SetValue(Setting(0), Setting(1))
        Next
        FENSALIXDatabaseConnectInfoList.Clear()
        FENSALIXDatabaseConnectInfoList.LoadDatabaseInfoFromConfig()
        FENSALIXObjectFactory.InitialiseForAssembly(GetType(CCCDataTable).Assembly, AssemblyType.Common)
    End Sub

    Private Shared Function FreePort() As Integer
        Dim Listener As New TcpListener(IPAddress.Loopback, 0)
        Listener.Start()
        FreePort = CType(Listener.LocalEndpoint, IPEndPoint).Port
        Listener.Stop()
    End Function

    ''' <summary>The rows a query on this class's database returns.</summary>
    Private Shared Function Query(SQL As String) As DataTable
        Return CCCSQLUpgradeLibrary.ExecSQLDataTableCore(SQL, ExampleHost.DBInfo, "", Nothing)
    End Function

    ''' <summary>The messages the SMTP server received: their headers and their parts' decoded text.</summary>
    Private Function ReceivedMail() As String()
        Dim Folder As String = Path.Combine(Db.MailFolder, "new")
        If Not Directory.Exists(Folder) Then Return New String() {}
        Return Directory.GetFiles(Folder).Select(
            Function(f)
                Dim Text As String = File.ReadAllText(f)
                Dim Parts = Regex.Matches(Text, "base64\r?\n(?:[^\r\n]*\r?\n)*?\r?\n([A-Za-z0-9+/=\r\n]+)")
                Return Text & String.Concat(Parts.Cast(Of Match)().Select(Function(m) System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(m.Groups(1).Value.Trim()))))
            End Function).ToArray()
    End Function

    ''' <summary>
    ''' email: the message is queued in the message store, the framework's SMTP sender sends it to the server with
    ''' its subject, body and attachment (named as the file attached), and marks it sent.
    ''' </summary>
    <Fact>
    Public Sub Email_IsQueued_SentWithItsAttachment_AndMarkedSent()
        Dim Attachment As String = Path.Combine(Db.MailFolder & "_attachment.txt")
        File.WriteAllText(Attachment, "the attached text")
        Try
            Assert.Equal(0, MessageCommands.Email("someone@example.org", "A subject", "The body", Attachment))
        Finally
            File.Delete(Attachment)
        End Try

        Dim Mail As String = ReceivedMail().Single(Function(m) m.Contains("Subject: A subject"))
        Assert.Contains("To: someone@example.org", Mail)
        Assert.Contains("The body", Mail)
        Assert.Contains("the attached text", Mail)
        Assert.Contains("content-disposition: attachment; filename=" & Path.GetFileName(Attachment), Mail)
        Dim Row As DataRow = Query("SELECT EmailMessageStatusID, SentDate FROM _CCC_Email WHERE Subject = 'A subject'").Rows.Cast(Of DataRow).Single()
        Assert.Equal(CInt(EmailMessageStatus.SentSuccessfully), CInt(Row("EmailMessageStatusID")))
        Assert.False(IsDBNull(Row("SentDate")))
    End Sub

    ''' <summary>The Microsoft Graph sender's attachments carry the stored file's name and its bytes.</summary>
    <Fact>
    Public Sub Email_GraphAttachment_CarriesTheFile()
        Dim Attachment As String = Db.MailFolder & "_graph.txt"
        File.WriteAllText(Attachment, "the graph text")
        Try
            Assert.Equal(0, MessageCommands.Email("someone@example.org", "Through Graph", "The body", Attachment))
        Finally
            File.Delete(Attachment)
        End Try

        Dim EmailID As New Guid(Query("SELECT EmailID FROM _CCC_Email WHERE Subject = 'Through Graph'").Rows(0)(0).ToString())
        Dim Sent = Newtonsoft.Json.Linq.JObject.Parse("{" & FENSALIXGraphServiceLibrary.GetFileAttachment(EmailID).Substring(1) & "}")("attachments").Single()
        Assert.Equal(Path.GetFileName(Attachment), CStr(Sent("name")))
        Assert.Equal("the graph text", System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(CStr(Sent("contentBytes")))))
    End Sub

    ''' <summary>The expiry view holds the team whose expiry has passed, not the one still to expire.</summary>
    <Fact>
    Public Sub Teams_ExpiryView_HoldsTheExpiredTeam()
        Query("INSERT INTO _CCC_AzureADTeams (AzureADTeamsID, TeamName, AzureADSendingStatusID, ExpiresOn) VALUES " &
              "(UUID(), 'Expired team', 1, NOW() - INTERVAL 1 DAY), (UUID(), 'Later team', 1, NOW() + INTERVAL 1 DAY)")
        Dim Teams As FENSALIX_AzureADTeamsDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_AzureADTeamsDataTable)()
        Teams.TableAdapter.Load(Teams, Teams.GetExpiresOnTeamsDataView())
        Assert.Equal({"Expired team"}, Teams.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("TeamName"))).ToArray())
    End Sub

    ''' <summary>sms: the message is queued in the message store, pending and due.</summary>
    <Fact>
    Public Sub Sms_IsQueuedPending()
        Assert.Equal(0, MessageCommands.Sms("07700900123", "A text message"))

        Dim Row As DataRow = Query("SELECT SMSStatusID, DueDate FROM _CCC_SMS WHERE MobileNo = '07700900123' AND Message = 'A text message'").Rows.Cast(Of DataRow).Single()
        Assert.Equal(CInt(SMSMessageStatus.Pending), CInt(Row("SMSStatusID")))
        Assert.False(IsDBNull(Row("DueDate")))
    End Sub

    ''' <summary>
    ''' tasks: saving a new contact queues the task configured on Contacts; it is taken from the queue, its script
    ''' step queues the script for the new row, and the script, taken from its queue, runs: the new contact's surname
    ''' is in capitals, and both queues are empty.
    ''' </summary>
    <Fact>
    Public Sub Tasks_SaveQueuesTheTask_WhoseScriptRunsForTheNewRow()
        Dim Before As Integer = CInt(Query("SELECT MAX(ContactID) FROM Contacts").Rows(0)(0))

        Assert.Equal(0, TaskCommands.Tasks("Contacts"))

        Dim Added As DataRow = Query("SELECT LastName FROM Contacts WHERE ContactID > " & Before).Rows.Cast(Of DataRow).Single()
        Dim Copied As String = CStr(Query("SELECT LastName FROM Contacts ORDER BY ContactID LIMIT 1").Rows(0)(0))
        Assert.Equal(Copied.ToUpperInvariant(), CStr(Added("LastName")))
        Assert.Equal(0, Query("SELECT * FROM _CCC_Task_QueuedTask").Rows.Count)
        Assert.Equal(0, Query("SELECT * FROM _CCC_Task_QueuedScript").Rows.Count)
    End Sub

    ''' <summary>
    ''' troubleshoot: every job the factory finds runs against the database; with no worker service, each service job
    ''' says so. The factory looks through every type of the library, and under Mono a type it cannot load (the Teams
    ''' code's Microsoft.Graph.Core 2 types; the registry serves Core 3) spoils the library's later type lookups in
    ''' that domain: the jobs run in a domain of their own, as they do in the example's own process.
    ''' </summary>
    <Fact>
    Public Sub Troubleshooter_JobsRun_AndFindTheMissingWorkerService()
        Dim Domain As AppDomain = AppDomain.CreateDomain("troubleshooter", Nothing, AppDomain.CurrentDomain.SetupInformation)
        Dim Findings As String()
        Try
            Dim Runner = CType(Domain.CreateInstanceAndUnwrap(GetType(TroubleshooterRunner).Assembly.FullName, GetType(TroubleshooterRunner).FullName), TroubleshooterRunner)
            Findings = Runner.Run(Db.SmtpPort)
        Finally
            AppDomain.Unload(Domain)
        End Try

        Assert.Equal(5, Findings.Length)
        For Each Job As String In Findings
            Assert.DoesNotContain("Unexpected error", Job)
            If Job.Split(ControlChars.Lf)(0).EndsWith("Execution") Then Assert.Contains("Could not get operational statistics", Job)
        Next
    End Sub

    ''' <summary>
    ''' A server that cannot be reached: the command says sending failed, and the e-mail is marked failed with the
    ''' sender's suggestions; an e-mail past its expiry is marked expired and not sent, while the others are.
    ''' </summary>
    <Fact>
    Public Sub Email_UnreachableServer_MarksItFailed_AndAnExpiredOneIsNotSent()
        FENSALIXConfigLibrary.SetValue("SMTPServerPort", FreePort().ToString())
        Assert.Equal(1, MessageCommands.Email("someone@example.org", "Nowhere to go", "The body", Nothing))
        Dim Failed As DataRow = Query("SELECT EmailMessageStatusID, ErrorMessage FROM _CCC_Email WHERE Subject = 'Nowhere to go'").Rows(0)
        Assert.Equal(CInt(EmailMessageStatus.Failed), CInt(Failed("EmailMessageStatusID")))
        Assert.Contains("Suggestions", CStr(Failed("ErrorMessage")))

        FENSALIXConfigLibrary.SetValue("SMTPServerPort", Db.SmtpPort.ToString())
        FENSALIXBaseEmailClass.SendAdHocMail("someone@example.org", Nothing, Nothing, Nothing, "Too late", "The body", Nothing, TextFormat.PlainTextFile)
        Query("UPDATE _CCC_Email SET Expires = '2000-01-01' WHERE Subject = 'Too late'")
        Assert.Equal(0, MessageCommands.Email("someone@example.org", "In time", "The body", Nothing))

        Assert.Equal(CInt(EmailMessageStatus.Expired), CInt(Query("SELECT EmailMessageStatusID FROM _CCC_Email WHERE Subject = 'Too late'").Rows(0)(0)))
        Assert.Contains(ReceivedMail(), Function(m) m.Contains("Subject: In time"))
        Assert.DoesNotContain(ReceivedMail(), Function(m) m.Contains("Subject: Too late"))
    End Sub

    ''' <summary>An envelope made for a message's report row holds the body, format and preview it is given.</summary>
    <Fact>
    Public Sub Envelope_NewRow_HoldsItsBody()
        Dim Report As New CCCReportDataSet(CCCMetaData.FindDataSource("Contacts"))
        Report.ReportRow.ReportSourceID = ReportSource.Standard
        Dim Envelope As FENSALIX_EnvelopeRow = FENSALIXObjectFactory.CreateObject(Of CCC_EnvelopeDataTable)().NewRow(Report, "<p>Sign here</p>", TextFormat.HTML, "Sign here", Guid.NewGuid(), "1", "Ada Lovelace", Nothing)

        Assert.Equal({"<p>Sign here</p>", "4", "Sign here"}, {Envelope.Body, CStr(Envelope.BodyFormatID), Envelope.BodyPlainTextPreview})
    End Sub

    ''' <summary>The framework's validation refuses a number that is no phone number: nothing is queued.</summary>
    <Fact>
    Public Sub Sms_NotAPhoneNumber_IsRefused()
        Assert.Equal(1, MessageCommands.Sms("call me", "A text message"))
        Assert.Equal(0, Query("SELECT * FROM _CCC_SMS WHERE MobileNo = 'call me'").Rows.Count)
    End Sub

    ''' <summary>The task is configured for new contacts only: an edit to a contact queues nothing.</summary>
    <Fact>
    Public Sub Tasks_AnEdit_QueuesNoTaskConfiguredForNewRows()
        FENSALIXTaskLibrary.GetInstance()
        Dim Contacts As CCCDataTable = FENSALIXDataTableFactory.CreateDataTable(CCCMetaData.FindDataSource("Contacts"))
        Dim View As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(Contacts)
        View.Columns.AddDBColumns(False, False)
        Contacts.TableAdapter.Load(Contacts, View)
        Contacts.Rows(0)("City") = "Edinburgh"
        Contacts.TableAdapter.Save(Contacts)

        Assert.Equal("Edinburgh", CStr(Query("SELECT City FROM Contacts WHERE ContactID = " & CStr(Contacts.Rows(0)("ContactID"))).Rows(0)(0)))
        Assert.Equal(0, Query("SELECT * FROM _CCC_Task_QueuedTask").Rows.Count)
    End Sub

    ''' <summary>
    ''' The queue hands out the due task of the highest priority first, then the next, and none that is not yet due;
    ''' each task it hands out is marked running.
    ''' </summary>
    <Fact>
    Public Sub TaskQueue_HandsOutDueTasks_HighestPriorityFirst()
        Query("INSERT INTO _CCC_Task_QueuedTask (QueuedTaskID, TaskDescription, PriorityID, StatusID, DueDate, CreatedDate) VALUES " &
              "(UUID(), 'Low, due', 3, 1, NOW() - INTERVAL 1 MINUTE, NOW()), (UUID(), 'High, due', 1, 1, NOW() - INTERVAL 1 MINUTE, NOW()), " &
              "(UUID(), 'High, later', 1, 1, NOW() + INTERVAL 1 HOUR, NOW())")
        Try
            Dim Order As New List(Of String)
            Dim Next1 As CCC_Task_QueuedTaskRow = FENSALIX_Task_QueuedTaskDataTable.GetNextQueuedTaskRow()
            While Next1 IsNot Nothing
                Order.Add(Next1.TaskDescription)
                Assert.Equal(CInt(EvlaVan.TorbeRel.VallaDor.TaskStatus.Running), Next1.StatusID.Value)
                Next1 = FENSALIX_Task_QueuedTaskDataTable.GetNextQueuedTaskRow()
            End While
            Assert.Equal({"High, due", "Low, due"}, Order.ToArray())
        Finally
            Query("DELETE FROM _CCC_Task_QueuedTask")
        End Try
    End Sub

    ''' <summary>A paused service is reported by its job.</summary>
    <Fact>
    Public Sub Troubleshooter_ReportsAPausedService()
        FENSALIX_ServicePausedDataTable.UpdatePausedStatus(ServiceType.Email, True)
        Dim Domain As AppDomain = AppDomain.CreateDomain("troubleshooter", Nothing, AppDomain.CurrentDomain.SetupInformation)
        Try
            Dim Runner = CType(Domain.CreateInstanceAndUnwrap(GetType(TroubleshooterRunner).Assembly.FullName, GetType(TroubleshooterRunner).FullName), TroubleshooterRunner)
            Assert.Contains("The Email Service is paused", Runner.Run(Db.SmtpPort).Single(Function(j) j.StartsWith("Email Execution")))
        Finally
            AppDomain.Unload(Domain)
            FENSALIX_ServicePausedDataTable.UpdatePausedStatus(ServiceType.Email, False)
        End Try
    End Sub

    ''' <summary>A number table short of its last row is reported by the task and script job.</summary>
    <Fact>
    Public Sub Troubleshooter_ReportsANumberTableShortOfARow()
        Query("DELETE FROM _CCC_Maths_NumberList WHERE Number = 65536")
        Dim Domain As AppDomain = AppDomain.CreateDomain("troubleshooter", Nothing, AppDomain.CurrentDomain.SetupInformation)
        Try
            Dim Runner = CType(Domain.CreateInstanceAndUnwrap(GetType(TroubleshooterRunner).Assembly.FullName, GetType(TroubleshooterRunner).FullName), TroubleshooterRunner)
            Assert.Contains("_CCC_Maths_NumberList does not have the correct data", Runner.Run(Db.SmtpPort).Single(Function(j) j.StartsWith("Task/Script Execution")))
        Finally
            AppDomain.Unload(Domain)
            Query("INSERT INTO _CCC_Maths_NumberList (Number, Dummy) VALUES (65536, 1)")
        End Try
    End Sub

    ''' <summary>Runs the troubleshooter jobs in the domain it is made in: each job's name, then its findings.</summary>
    Public Class TroubleshooterRunner
        Inherits MarshalByRefObject

        Public Function Run(SmtpPort As Integer) As String()
            UseDatabase(SmtpPort)
            Return FENSALIXTroubleshooterJobFactory.GetAllTroubleshooterJobs().Select(
                Function(Info)
                    Dim Result As FENSALIXTroubleshootingJobResult = FENSALIXTroubleshooterJobFactory.CreateSpecificTroubleshooter(Info.JobType).Execute()
                    Return Info.Name & vbLf & String.Join(vbLf, Result.Issues.SelectMany(Function(i) i.BrokenRules.Cast(Of FENSALIXBrokenRule)()).Select(Function(r) r.Description))
                End Function).ToArray()
        End Function
    End Class

End Class
