''' <summary>
''' adduser: a system user saved through the framework's system user table, its password stored as
''' the framework encrypts it; login: the framework's login, refused with its own message.
''' </summary>
Public Module UserCommands

    Public Function AddUser(UserName As String, Password As String) As Integer
        LoadSystemSettings()
        If FENSALIX_SystemUserDataTable.CheckIfUserExists(UserName) Then
            Console.WriteLine("User '{0}' already exists", UserName)
            Return 1
        End If
        Dim Users As FENSALIX_SystemUserDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_SystemUserDataTable)()
        Dim Row As FENSALIX_SystemUserRow = Users.NewRow(UserName, Password)
        Users.Rows.Add(Row)
        Users.TableAdapter.Save(Users)
        Console.WriteLine("Added user '{0}' ({1})", Row.UserName, Row.SystemUserID)
        Return 0
    End Function

    Public Function Login(UserName As String, Password As String) As Integer
        LoadSystemSettings()
        Dim Rules As FENSALIXBrokenRulesList = CCCAuthenticationLibrary.LoginUserIfValid(UserName, Password, False)
        If Not Rules.IsAllValid Then
            Console.WriteLine("Login refused:{0}{1}", Environment.NewLine, Rules.GetBrokenRulesText())
            Return 1
        End If
        Console.WriteLine("Logged in as '{0}'", CCCAuthenticationLibrary.GetCurrentUserName())
        Return 0
    End Function

    ''' <summary>
    ''' What a host reads from the database before a login or a save: the system settings (login
    ''' audit, audit trail), and the number of wrong passwords that locks an account.
    ''' </summary>
    Public Sub LoadSystemSettings()
        FENSALIXConfigLibrary.SetFENSALIXSettingsValues()
        CCCAuthenticationLibrary.MaxInvalidLoginAttempts = CInt(FENSALIXConfigLibrary.GetValue("InvalidLoginAttempts"))
    End Sub

End Module
