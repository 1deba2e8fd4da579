''' <summary>
''' The host's part of the framework's start: the settings (App.config's appSettings), the
''' default database's connection read from them, and the object factory over VallaDor.
''' </summary>
Public Module ExampleHost

    Public Sub Start()
        ' Who runs the program, as a Windows host's principal gives it (the user an import log names).
        AppDomain.CurrentDomain.SetPrincipalPolicy(Security.Principal.PrincipalPolicy.WindowsPrincipal)
        FENSALIXConfigLibrary.ReadConfigFromMyAppConfigFile()
        FENSALIXDatabaseConnectInfoList.LoadDatabaseInfoFromConfig()
        FENSALIXConfigLibrary.SetAllFrameworkValuesFromConfig()
        FENSALIXObjectFactory.InitialiseForAssembly(GetType(CCCDataTable).Assembly, AssemblyType.Common)
    End Sub

    ''' <summary>The database the settings name (Connection.DefaultLogicalDatabase).</summary>
    Public ReadOnly Property DBInfo As FENSALIXDatabaseConnectInfo
        Get
            Return FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo
        End Get
    End Property

End Module
