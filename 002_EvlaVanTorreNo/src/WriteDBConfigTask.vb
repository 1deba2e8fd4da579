' Builds a dbConfig XML file of appSettings keys holding timeouts and per-database connection
' settings, and writes it to Filename. The var-name properties store install variable names
' without a leading dollar, and GetDBConfigContents puts the dollar back before looking them up in
' Vars, so callers may pass either form. GetDBConfigContents assembles the document line by line
' and calls GetDatabaseEntry once for each database name that is not blank. ExecuteTask creates
' the target folder first and then writes the result.
Imports System.Text
Imports EvlaVan.TorbeRel.VallaDor

' This task will create a new file on disk containing the DB Config XML (similar to WriteFile)
Public Class WriteDBConfigTask
    Inherits baseInstallTask

#Region " Public Properites "

    ''' <summary>
    ''' Unlike the var-name properties, this key already carries its dollar and is looked up in Vars
    ''' as is. A missing entry leaves the Server values empty.
    ''' </summary>
    Protected m_SQLServerVarName As String = "$SQLServer"
    ''' <summary>
    ''' Timeouts are kept as strings and written verbatim into the value attributes. The generated
    ''' file notes that they are in seconds.
    ''' </summary>
    Protected m_DefaultTimeout As String = "60"
    Protected m_DefaultLongTimeout As String = "2700"
    Protected m_DefaultReportsTimeout As String = "120"
    Protected m_Filename As String
    ''' <summary>
    ''' These three hold variable names, not values. Their setters strip one leading dollar.
    ''' </summary>
    Protected m_UseWinAuthVarName As String
    Protected m_LoginVarName As String
    Protected m_PasswordVarName As String
    Protected m_MainDatabaseName As String
    Protected m_OfflineDatabaseName As String
    Protected m_MessageStoreDatabaseName As String


    Public Property DefaultTimeout() As String
        Get
            Return m_DefaultTimeout
        End Get
        Set(ByVal value As String)
            m_DefaultTimeout = value
        End Set
    End Property

    Public Property DefaultLongTimeout() As String
        Get
            Return m_DefaultLongTimeout
        End Get
        Set(ByVal value As String)
            m_DefaultLongTimeout = value
        End Set
    End Property

    Public Property DefaultReportsTimeout() As String
        Get
            Return m_DefaultReportsTimeout
        End Get
        Set(ByVal value As String)
            m_DefaultReportsTimeout = value
        End Set
    End Property

    ' Path of the file to create. Should contain a full path, e.g. '$FENSALIXRoot/Database/dbConfig.xml'
    Public Property Filename() As String
        Get
            Return m_Filename
        End Get
        Set(ByVal value As String)
            m_Filename = value
        End Set
    End Property

    ' Name of the Install Variable for Windows Authentication (should return a boolean value)
    Public Property UseWinAuthVarName() As String
        Get
            Return m_UseWinAuthVarName
        End Get
        Set(ByVal value As String)
            ' Stripping here means "$UseWinAuth" and "UseWinAuth" are both stored as "UseWinAuth",
            ' and both are found under "$UseWinAuth" at lookup.
            value = EnsureDollarRemoved(value)
            m_UseWinAuthVarName = value
        End Set
    End Property

    ' Name of the Install Variable for login (if we are using SQL authentication)
    Public Property LoginVarName() As String
        Get
            Return m_LoginVarName
        End Get
        Set(ByVal value As String)
            value = EnsureDollarRemoved(value)
            m_LoginVarName = value
        End Set
    End Property

    ' Name of the Install Variable for password (if we are using SQL authentication)
    Public Property PasswordVarName() As String
        Get
            Return m_PasswordVarName
        End Get
        Set(ByVal value As String)
            value = EnsureDollarRemoved(value)
            m_PasswordVarName = value
        End Set
    End Property

    ' Name of the main FENSALIX database
    Public Property MainDatabaseName() As String
        Get
            Return m_MainDatabaseName

        End Get
        Set(ByVal value As String)
            m_MainDatabaseName = value
        End Set
    End Property

    ' Name of the FENSALIXOffline database
    Public Property OfflineDatabaseName() As String
        Get
            Return m_OfflineDatabaseName

        End Get
        Set(ByVal value As String)
            m_OfflineDatabaseName = value
        End Set
    End Property

    ' Name of the CCCMessageStore database
    Public Property MessageStoreDatabaseName() As String
        Get
            Return m_MessageStoreDatabaseName

        End Get
        Set(ByVal value As String)
            m_MessageStoreDatabaseName = value
        End Set
    End Property
#End Region

#Region " Public Methods "
    ''' <summary>
    ''' Return the contents of the dbConfig.xml
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overridable Function GetDBConfigContents() As String
        ' External config file holding properties that can vary during a development cycle

        Dim SQLServer As String = ""
        ' These are the defaults when the corresponding variable names are blank or absent from
        ' Vars: SQL authentication with no login or password.
        Dim blnUseWinAuth As Boolean = False
        Dim Login As String = Nothing
        Dim Password As String = Nothing

        If Vars.ContainsKey(m_SQLServerVarName) Then
            SQLServer = Vars(m_SQLServerVarName)
        End If

        If FENSALIXBlankLibrary.IsBlank(UseWinAuthVarName) = False Then
            Dim VarName As String = EnsureDollarAdded(UseWinAuthVarName)

            If Vars.ContainsKey(VarName) Then
                ' Only a value equal to "True", ignoring case, turns on Windows authentication.
                ' Any other value, a missing variable or a blank name leaves it off, so Login and
                ' Password keys are written.
                If Vars.Item(VarName).Equals("True", StringComparison.OrdinalIgnoreCase) Then
                    blnUseWinAuth = True
                End If

            End If
        End If

        If FENSALIXBlankLibrary.IsBlank(LoginVarName) = False Then
            Dim VarName As String = EnsureDollarAdded(LoginVarName)

            ' When the variable is absent, Login stays Nothing and is still passed on to
            ' GetDatabaseEntry.
            If Vars.ContainsKey(VarName) Then
                Login = Vars.Item(VarName)
            End If
        End If

        If FENSALIXBlankLibrary.IsBlank(PasswordVarName) = False Then
            Dim VarName As String = EnsureDollarAdded(PasswordVarName)

            If Vars.ContainsKey(VarName) Then
                Password = Vars.Item(VarName)
            End If
        End If

        Dim sb As New System.Text.StringBuilder

        ' The document is built as plain text with tab indentation. Only Login and Password go
        ' through SecurityElement.Escape; other values are inserted as given.
        sb.AppendLine("<?xml version=""1.0""?>")
        sb.AppendLine("<configuration>")

        ' Load AppSettings
        sb.AppendFormat("{0}<appSettings>", vbTab).AppendLine()

        ' Load DB properties
        sb.AppendFormat("{0}{0}<add key=""Connection.DefaultLogicalDatabase"" value=""{1}""/>", vbTab, MainDatabaseName).AppendLine()
        ' The DefaultLogicalDatabase key above is written even when MainDatabaseName is blank, in
        ' which case its value is empty.
        sb.AppendFormat("{0}{0}<!--NOTE: Timeout values are in seconds-->", vbTab).AppendLine()
        sb.AppendFormat("{0}{0}<add key=""Connection.DefaultTimeout"" value=""{1}"" />", vbTab, DefaultTimeout).AppendLine()
        sb.AppendFormat("{0}{0}<add key=""Connection.DefaultLongTimeout"" value=""{1}"" />", vbTab, DefaultLongTimeout).AppendLine()
        sb.AppendFormat("{0}{0}<add key=""Connection.DefaultReportsTimeout"" value=""{1}"" />", vbTab, DefaultReportsTimeout).AppendLine()

        If FENSALIXBlankLibrary.IsBlank(MainDatabaseName) = False Then
            ' The main database uses its own name as the logical name, so MainDatabaseName "Sales"
            ' gives keys such as Connection.Sales.Server and Connection.Sales.Database.
            Dim strEntry As String = GetDatabaseEntry(SQLServer, MainDatabaseName, MainDatabaseName, blnUseWinAuth, Login, Password)
            sb.Append(strEntry)
        End If

        If FENSALIXBlankLibrary.IsBlank(OfflineDatabaseName) = False Then
            ' The other two databases get fixed logical names, so only their physical Database
            ' value follows the property.
            Dim strEntry As String = GetDatabaseEntry(SQLServer, "FENSALIXOffline", OfflineDatabaseName, blnUseWinAuth, Login, Password)
            sb.Append(strEntry)
        End If

        If FENSALIXBlankLibrary.IsBlank(MessageStoreDatabaseName) = False Then
            Dim strEntry As String = GetDatabaseEntry(SQLServer, "CCCMessageStore", MessageStoreDatabaseName, blnUseWinAuth, Login, Password)
            sb.Append(strEntry)
        End If

        ' These two keys are always written with fixed values after the database entries.
        sb.AppendFormat("{0}{0}<add key=""PreventUsersLoggingin"" value=""False""/>", vbTab).AppendLine()
        sb.AppendFormat("{0}{0}<add key=""PreventUsersLogginginMessages"" value=""""/>", vbTab).AppendLine()


        sb.AppendFormat("{0}</appSettings>", vbTab).AppendLine()

        sb.AppendLine("</configuration>")

        Return sb.ToString

    End Function

    ''' <summary>
    ''' Writes the keys for one logical database. For example, "FENSALIXOffline" gives
    ''' Connection.FENSALIXOffline.Server, .Database and .TrustedConnection, plus .Login and
    ''' .Password when Windows authentication is off.
    ''' </summary>
    Protected Overridable Function GetDatabaseEntry(ByVal SQLServer As String, ByVal LogicalDBName As String, ByVal PhysicalDBName As String, ByVal blnUseWinAuth As Boolean, ByVal Login As String, ByVal Password As String) As String

        ' Load DB properties

        Dim sb As New System.Text.StringBuilder
        sb.AppendFormat("{0}{0}<add key=""Connection.{1}.Server"" value=""{2}"" />", vbTab, LogicalDBName, SQLServer).AppendLine()
        sb.AppendFormat("{0}{0}<add key=""Connection.{1}.Database"" value=""{2}"" />", vbTab, LogicalDBName, PhysicalDBName).AppendLine()

        If blnUseWinAuth Then
            sb.AppendFormat("{0}{0}<add key=""Connection.{1}.TrustedConnection"" value=""True"" />", vbTab, LogicalDBName).AppendLine()
        Else
            sb.AppendFormat("{0}{0}<add key=""Connection.{1}.TrustedConnection"" value=""False"" />", vbTab, LogicalDBName).AppendLine()
            ' SecurityElement.Escape replaces XML-special characters such as & and < with
            ' entities, so a password containing them still yields a well-formed attribute.
            sb.AppendFormat("{0}{0}<add key=""Connection.{1}.Login"" value=""{2}"" />", vbTab, LogicalDBName, System.Security.SecurityElement.Escape(Login)).AppendLine()
            sb.AppendFormat("{0}{0}<add key=""Connection.{1}.Password"" value=""{2}"" />", vbTab, LogicalDBName, System.Security.SecurityElement.Escape(Password)).AppendLine()
        End If


        Return sb.ToString

    End Function

    ''' <summary>
    ''' Only one leading dollar is removed, so "$$x" becomes "$x". Blank input is returned
    ''' unchanged.
    ''' </summary>
    Protected Overridable Function EnsureDollarRemoved(ByVal VarName As String) As String
        If FENSALIXBlankLibrary.IsBlank(VarName) = False Then
            If VarName.StartsWith("$") Then
                VarName = VarName.Remove(0, 1)
            End If
        End If

        Return VarName
    End Function

    ''' <summary>
    ''' Adds the dollar that lookups in Vars need. A name already starting with one is returned as
    ''' is, and "Login" becomes "$Login".
    ''' </summary>
    Protected Overridable Function EnsureDollarAdded(ByVal VarName As String) As String
        If FENSALIXBlankLibrary.IsBlank(VarName) = False Then
            If VarName.StartsWith("$") = False Then
                VarName = VarName.Insert(0, "$")
            End If
        End If

        Return VarName
    End Function

    ''' <summary>
    ''' Execute the WriteDBConfig task
    ''' </summary>
    Public Overrides Sub ExecuteTask()

        ' Check to see if the destination directory exists. If not, create it
        If System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(m_Filename)) = False Then
            ' The folder is created outside the Try, so a failure here surfaces as the original
            ' exception rather than the wrapped one below.
            System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(m_Filename))
        End If

        ' Write the contents to the file
        Try
            Dim OutputFile As String = GetDBConfigContents()
            ' WriteAllText replaces any existing file at this path.
            System.IO.File.WriteAllText(m_Filename, OutputFile)

        Catch ex As Exception
            ' Failures while building or writing are rethrown as a FENSALIXTechnicalException,
            ' with the original as the inner exception.
            Throw New FENSALIXTechnicalException("The dbConfig file was not successfully created.", ex)
        End Try

    End Sub

#End Region


End Class
