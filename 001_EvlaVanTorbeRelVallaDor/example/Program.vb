''' <summary>
''' The VallaDor example: a console host that starts the framework on the database its settings
''' name (App.config) and runs one command. Each command prints what it did.
''' </summary>
Module Program

    Function Main(args As String()) As Integer
        If args.Length = 0 Then Return Usage()
        ExampleHost.Start()
        Select Case args(0).ToLowerInvariant()
            Case "setup" : Return DatabaseCommands.Setup()
            Case "view" : Return DatabaseCommands.View(args.Skip(1).ToArray())
            Case "report" : Return ReportCommands.Report(args.Skip(1).ToArray())
            Case "import" : Return ReportCommands.Import(args.Skip(1).ToArray())
            Case "export" : Return ReportCommands.Export(args.Skip(1).ToArray())
            Case "adduser" : Return If(args.Length = 3, UserCommands.AddUser(args(1), args(2)), Usage())
            Case "login" : Return If(args.Length = 3, UserCommands.Login(args(1), args(2)), Usage())
            Case "save" : Return If(args.Length = 3, SaveCommands.Save(args(1), args(2)), Usage())
            Case "audit" : Return SaveCommands.Audit()
            Case "email" : Return If(args.Length = 4 OrElse args.Length = 5, MessageCommands.Email(args(1), args(2), args(3), args.ElementAtOrDefault(4)), Usage())
            Case "sms" : Return If(args.Length = 3, MessageCommands.Sms(args(1), args(2)), Usage())
            Case "tasks" : Return If(args.Length = 2, TaskCommands.Tasks(args(1)), Usage())
            Case "troubleshoot" : Return TaskCommands.Troubleshoot()
            Case Else : Return Usage()
        End Select
    End Function

    Private Function Usage() As Integer
        Console.WriteLine("usage: VallaDorExample setup | view DATASOURCE [FILTER] [SORT] | report DATASOURCE OUT.rdl [FILTER] | import DATASOURCE FILE.csv | export DATASOURCE OUT.csv|.xml|.txt|.xlsx|.xls [FILTER] | adduser NAME PASSWORD | login NAME PASSWORD | save DATASOURCE FILE | audit | email TO SUBJECT BODY [ATTACHMENT] | sms NUMBER TEXT | tasks DATASOURCE | troubleshoot")
        Return 2
    End Function

End Module
