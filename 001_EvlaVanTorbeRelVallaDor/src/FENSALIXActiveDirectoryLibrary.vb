' Reads Active Directory users and groups into FENSALIXDataTable objects and builds PowerShell
' script text that creates, disables, moves or imports directory accounts. The shared properties
' and table methods forward to a Protected Overridable member on the object returned by
' GetInstance, so column names, LDAP filters and table layouts come from whichever subclass that
' object is. GetUserDatatable and GetGroupDatatable create an empty table, run a sorted
' DirectorySearcher, and fill rows through helpers that truncate values to the column limits and
' flatten memberOf paths into readable text. The script builders only return strings, and
' caller-supplied strings placed into the scripts pass through EscapePowerShellString. Usernames
' placed inside a search filter are LDAP-escaped before that.
#Region " Imports "

Imports System.DirectoryServices


#End Region

''' <summary>
''' Inherits from CCCbaseSharedReplaceableLibrary with itself as the type argument. That base class
''' supplies the GetInstance used by the shared properties and table methods.
''' </summary>
Public Class FENSALIXActiveDirectoryLibrary
    Inherits CCCbaseSharedReplaceableLibrary(Of FENSALIXActiveDirectoryLibrary)


#Region " Local Variables "

    ''' <summary>
    ''' Directory attribute names read from each SearchResult. They are Protected and not constant,
    ''' so a subclass can point them at other attributes. sAMAccountName also sets the sort order
    ''' and supplies the account name in truncation trace messages.
    ''' </summary>
    Protected m_strADUserNamePropertyName As String = "sAMAccountName"
    Protected m_strADSurnamePropertyName As String = "sn"
    Protected m_strADForenamePropertyName As String = "givenName"
    Protected m_strADDisplayNamePropertyName As String = "DisplayName"
    Protected m_strADEmailPropertyName As String = "mail"
    Protected m_strADGroupNamePropertyName As String = "name"
    Protected m_strADMemberOfPropertyName As String = "memberof"
    ''' <summary>
    ''' Text limits applied both to the data source column definitions and to values read from the
    ''' directory. MemberOf gets the larger 8000 limit because it joins many group names into one
    ''' value. Both limits fit in a Short.
    ''' </summary>
    Protected m_intColumnMaxTextLength As Short = 255
    Protected m_intMemberOfColumnMaxTextLength As Short = 8000

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Defaults UseAsLocalInstance to False; the flag is only passed on to the base constructor.
    ''' </summary>
    Public Sub New()
        MyClass.New(False)
    End Sub

    Public Sub New(ByVal UseAsLocalInstance As Boolean)
        MyBase.New(UseAsLocalInstance)
    End Sub

#End Region

#Region "Public Enums"

    Public Enum ADUserAccountActionOptions
        DisableAccount
        MoveAccount
        CreateMailAccount
    End Enum

    Public Enum ExchangeServerVersion
        Exchange2007
        Exchange2010
    End Enum

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Each shared property forwards to its overridable getter on the GetInstance object.
    ''' Overriding the getter in a subclass therefore changes the name used both when the table is
    ''' created and when rows are filled.
    ''' </summary>
    Public Shared ReadOnly Property GroupPKColumnName As String
        Get
            Return GetInstance.GetGroupPKColumnName()
        End Get
    End Property

    Public Shared ReadOnly Property UserPKColumnName As String
        Get
            Return GetInstance.GetUserPKColumnName()
        End Get
    End Property

    Public Shared ReadOnly Property UserTable_FirstNamesColumn As String
        Get
            Return GetInstance.GetUserTable_FirstNamesColumnName()
        End Get
    End Property

    Public Shared ReadOnly Property UserTable_SurnameColumn As String
        Get
            Return GetInstance.GetUserTable_SurnameColumnName()
        End Get
    End Property

    Public Shared ReadOnly Property UserTable_DisplayNameColumn As String
        Get
            Return GetInstance.GetUserTable_DisplayNameColumnName()
        End Get
    End Property

    Public Shared ReadOnly Property UserTable_AccountNameColumn As String
        Get
            Return GetInstance.GetUserTable_AccountNameColumnName()
        End Get
    End Property

    Public Shared ReadOnly Property UserTable_EmailColumn As String
        Get
            Return GetInstance.GetUserTable_EmailColumnName()
        End Get
    End Property

    Public Shared ReadOnly Property UserTable_MemberOfColumn As String '20-07-2017 BOS-3704
        Get
            Return GetInstance.GetUserTable_MemberOfColumnName()
        End Get
    End Property

    ''' <summary>
    ''' These filters are what GetUserDirectorySearcher and GetGroupDirectorySearcher assign to the
    ''' searcher.
    ''' </summary>
    Public Shared ReadOnly Property ADUserFilter_ExcludeDisabledUsers As String '18/10/20 FENSALIX-4
        Get
            Return GetInstance.GetADUserFilter_ExcludeDisabledUsers()
        End Get
    End Property

    Public Shared ReadOnly Property ADUserFilter_IncludeDisabledUsers As String '18/10/20 FENSALIX-4
        Get
            Return GetInstance.GetADUserFilter_IncludeDisabledUsers()
        End Get
    End Property

    Public Shared ReadOnly Property ADGroupFilter As String '18/10/20 FENSALIX-4
        Get
            Return GetInstance.GetADGroupFilter()
        End Get
    End Property

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Returns PowerShell text that looks up Username by sAMAccountName under LDAPPath. The script
    ''' creates the user only when that search finds no match; nothing is run here. Example:
    ''' Username a*b becomes a\2ab in the filter, so the asterisk matches literally instead of
    ''' acting as a wildcard.
    ''' </summary>
    Public Shared Function BuildCreateUserAccountScriptTemplate(ByVal LDAPPath As String, ByVal Username As String, ByVal password As String,
                                                          ByVal Firstnames As String, ByVal Surname As String, ByVal EmailToAddress As String) As String
        Dim ScriptOutput As String = String.Empty

        ' LDAP escaping runs before PowerShell escaping. The LDAP step adds backslashes, which
        ' PowerShell leaves alone, while the PowerShell step protects quotes and dollar signs
        ' inside the double-quoted filter string.
        ScriptOutput &= $"$strFilter = ""(&(objectcategory=person)(objectclass=user)(samaccountname={EscapePowerShellString(EscapeLdapFilterValue(Username))}))"" " & Microsoft.VisualBasic.vbNewLine

        ScriptOutput &= ($"$objDomain = New-Object System.DirectoryServices.DirectoryEntry(""{EscapePowerShellString(LDAPPath)}"")") & Microsoft.VisualBasic.vbNewLine

        ScriptOutput &= "$objSearcher = New-Object System.DirectoryServices.DirectorySearcher" & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= "$objSearcher.SearchRoot = $objDomain" & Microsoft.VisualBasic.vbNewLine
        ' Setting PageSize makes the searcher page through all matches in blocks of 1000 rather
        ' than stopping at the server's size limit.
        ScriptOutput &= "$objSearcher.PageSize = 1000 " & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= "$objSearcher.Filter = $strFilter" & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= "$objSearcher.SearchScope = ""Subtree""" & Microsoft.VisualBasic.vbNewLine

        ' Requesting * loads every attribute on each result.
        ScriptOutput &= "$colProplist = ""*""" & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= "foreach ($i in $colPropList){$objSearcher.PropertiesToLoad.Add($i)}" & Microsoft.VisualBasic.vbNewLine

        ScriptOutput &= "$colResults = $objSearcher.FindAll()" & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= "$count = $colResults.count" & Microsoft.VisualBasic.vbNewLine

        ' Creation happens only when no account with that sAMAccountName exists anywhere in the
        ' searched subtree.
        ScriptOutput &= "if($count -eq 0){" & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= ($"$odm=New-Object System.DirectoryServices.DirectoryEntry(""{EscapePowerShellString(LDAPPath)}"")") & Microsoft.VisualBasic.vbNewLine


        ' The new object's common name, and later its DisplayName, are both Firstnames and Surname
        ' joined by a space.
        ScriptOutput &= ($"$user=$odm.Children.Add(""CN={EscapePowerShellString(Firstnames)} {EscapePowerShellString(Surname)}"",""user"")") & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= ($"$user.put(""samaccountname"", ""{EscapePowerShellString(Username)}"")") & Microsoft.VisualBasic.vbNewLine
        ' This first setinfo commits the object, so it exists in the directory before SetPassword
        ' runs against it. The remaining attributes and the enabled state are written by the
        ' second setinfo at the end.
        ScriptOutput &= $"$user.setinfo()" & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= ($"$user.SetPassword(""{EscapePowerShellString(password)}"")") & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= ($"$user.put(""givenname"", ""{EscapePowerShellString(Firstnames)}"")") & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= ($"$user.put(""sn"", ""{EscapePowerShellString(Surname)}"")") & Microsoft.VisualBasic.vbNewLine
        ' Setting AccountDisabled to False is what enables the new account.
        ScriptOutput &= "$user.psbase.invokeset(""" & "AccountDisabled" & """, """ & "False" & """)" & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= ($"$user.put(""DisplayName"", ""{EscapePowerShellString(Firstnames)} {EscapePowerShellString(Surname)}"")") & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= "$user.setinfo()" & Microsoft.VisualBasic.vbNewLine

        ScriptOutput &= "} else {" & Microsoft.VisualBasic.vbNewLine

        ' With a blank EmailToAddress the else branch is left empty, so an existing account is
        ' skipped without notice. Otherwise the emitted line calls
        ' SendAdHocEmailForExistingUserAccountInActiveDirectory by its full type name, so the host
        ' running the script must be able to resolve this class.
        If (Not FENSALIXBlankLibrary.IsBlank(EmailToAddress)) Then '05/05/2023 CPB-1131 Sending Email to Admin if user already exists in active directory
            ScriptOutput &= ($"[EvlaVan.TorbeRel.VallaDor.FENSALIXActiveDirectoryLibrary]::SendAdHocEmailForExistingUserAccountInActiveDirectory(""{EscapePowerShellString(EmailToAddress)}"", ""{EscapePowerShellString(Username)}"")") & Microsoft.VisualBasic.vbNewLine
        End If

        ScriptOutput &= "}" & Microsoft.VisualBasic.vbNewLine

        Return ScriptOutput

    End Function

    ''' <summary>
    ''' Returns script text that finds the account by sAMAccountName, disables the first match,
    ''' commits the change and hides its mailbox from address lists. When no match is found, it
    ''' optionally notifies EmailToAddress through
    ''' SendAdHocEmailUserAccountCannotBeDisabledInActiveDirectory.
    ''' </summary>
    Public Shared Function BuildDisableUserAccountScriptTemplate(ByVal LDAPPath As String, ByVal Username As String, ByVal EmailToAddress As String) As String
        Dim ScriptOutput As String = String.Empty

        ScriptOutput &= $"$strFilter = ""(&(objectcategory=person)(objectclass=user)(samaccountname={EscapePowerShellString(EscapeLdapFilterValue(Username))}))"" " & Microsoft.VisualBasic.vbNewLine

        ScriptOutput &= ($"$objDomain = New-Object System.DirectoryServices.DirectoryEntry(""{EscapePowerShellString(LDAPPath)}"")") & Microsoft.VisualBasic.vbNewLine

        ScriptOutput &= "$objSearcher = New-Object System.DirectoryServices.DirectorySearcher" & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= "$objSearcher.SearchRoot = $objDomain" & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= "$objSearcher.PageSize = 1000 " & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= "$objSearcher.Filter = $strFilter" & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= "$objSearcher.SearchScope = ""Subtree""" & Microsoft.VisualBasic.vbNewLine

        ScriptOutput &= "$colProplist = ""*""" & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= "foreach ($i in $colPropList){$objSearcher.PropertiesToLoad.Add($i)}" & Microsoft.VisualBasic.vbNewLine

        ScriptOutput &= "$colResults = $objSearcher.FindAll()" & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= "$count = $colResults.count" & Microsoft.VisualBasic.vbNewLine

        ScriptOutput &= "if($count -ne 0){" & Microsoft.VisualBasic.vbNewLine

        ' Only the first search result is acted on. The entry is reopened from its path so it can
        ' be modified and committed.
        ScriptOutput &= "$account=New-Object System.DirectoryServices.DirectoryEntry($colResults[0].Path)" & Microsoft.VisualBasic.vbNewLine

        ScriptOutput &= "$account.psbase.invokeset(""" & "AccountDisabled" & """, """ & "True" & """)" & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= "$account.setinfo()" & Microsoft.VisualBasic.vbNewLine
        ' Set-Mailbox must be available in the session that runs the script. The mailbox is
        ' addressed by the escaped username, not by the LDAP path.
        ScriptOutput &= ($"Set-Mailbox ""{EscapePowerShellString(Username)}"" -HiddenFromAddressListsEnabled $True") & Microsoft.VisualBasic.vbNewLine

        ScriptOutput &= "} else {" & Microsoft.VisualBasic.vbNewLine

        ' As in the create script, a blank EmailToAddress leaves the not-found branch empty.
        If (Not FENSALIXBlankLibrary.IsBlank(EmailToAddress)) Then '05/05/2023 CPB-1131 Sending Email to Admin if user account cannot be disabled in active directory
            ScriptOutput &= ($"[EvlaVan.TorbeRel.VallaDor.FENSALIXActiveDirectoryLibrary]::SendAdHocEmailUserAccountCannotBeDisabledInActiveDirectory(""{EscapePowerShellString(EmailToAddress)}"", ""{EscapePowerShellString(Username)}"")") & Microsoft.VisualBasic.vbNewLine
        End If

        ScriptOutput &= "}" & Microsoft.VisualBasic.vbNewLine

        Return ScriptOutput

    End Function

    ''' <summary>
    ''' Follows the same search and notification shape as the disable script, but the first match is
    ''' moved to PathTobeMovedTo instead of being disabled. Only the destination comes from the
    ''' caller; there is no LDAPPath argument for the search root.
    ''' </summary>
    Public Shared Function BuildMoveUserAccountScriptTemplate(ByVal Username As String, ByVal EmailToAddress As String, ByVal PathTobeMovedTo As String) As String '26/04/2023 CPB-1077 Added PathTobeMovedTo parameter
        Dim ScriptOutput As String = String.Empty

        ScriptOutput &= $"$strFilter = ""(&(objectcategory=person)(objectclass=user)(samaccountname={EscapePowerShellString(EscapeLdapFilterValue(Username))}))"" " & Microsoft.VisualBasic.vbNewLine

        ScriptOutput &= ($"$objDomain = New-Object System.DirectoryServices.DirectoryEntry("""")") & Microsoft.VisualBasic.vbNewLine

        ScriptOutput &= "$objSearcher = New-Object System.DirectoryServices.DirectorySearcher" & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= "$objSearcher.SearchRoot = $objDomain" & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= "$objSearcher.PageSize = 1000 " & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= "$objSearcher.Filter = $strFilter" & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= "$objSearcher.SearchScope = ""Subtree""" & Microsoft.VisualBasic.vbNewLine

        ScriptOutput &= "$colProplist = ""*""" & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= "foreach ($i in $colPropList){$objSearcher.PropertiesToLoad.Add($i)}" & Microsoft.VisualBasic.vbNewLine

        ScriptOutput &= "$colResults = $objSearcher.FindAll()" & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= "$count = $colResults.count" & Microsoft.VisualBasic.vbNewLine

        ScriptOutput &= "if($count -ne 0){" & Microsoft.VisualBasic.vbNewLine

        ScriptOutput &= "$account=New-Object System.DirectoryServices.DirectoryEntry($colResults[0].Path)" & Microsoft.VisualBasic.vbNewLine

        ' MoveTo takes the destination container path. The mailbox is then hidden from address
        ' lists, as in the disable script.
        ScriptOutput &= ($"$account.psbase.MoveTo(""{EscapePowerShellString(PathTobeMovedTo)}"")") & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= "$account.setinfo()" & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= ($"Set-Mailbox ""{EscapePowerShellString(Username)}"" -HiddenFromAddressListsEnabled $True") & Microsoft.VisualBasic.vbNewLine

        ScriptOutput &= "} else {" & Microsoft.VisualBasic.vbNewLine

        If (Not FENSALIXBlankLibrary.IsBlank(EmailToAddress)) Then '05/05/2023 CPB-1131 Sending Email to Admin if user account cannot be moved in active directory
            ScriptOutput &= ($"[EvlaVan.TorbeRel.VallaDor.FENSALIXActiveDirectoryLibrary]::SendAdHocEmailUserAccountCannotBeMovedInActiveDirectory(""{EscapePowerShellString(EmailToAddress)}"", ""{EscapePowerShellString(Username)}"")") & Microsoft.VisualBasic.vbNewLine
        End If

        ScriptOutput &= "}" & Microsoft.VisualBasic.vbNewLine

        Return ScriptOutput

    End Function

    Public Shared Function GetPowershellScriptTemplate_Groups(ByVal DomainName As String) As String
        Dim ScriptOutput As String = String.Empty

        ScriptOutput &= $"$objDomain = New-Object System.DirectoryServices.DirectoryEntry(""LDAP://{EscapePowerShellString(DomainName)}"")" & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= "$objSearcher = New-Object System.DirectoryServices.DirectorySearcher" & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= "$objSearcher.SearchRoot = $objDomain " & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= "$objSearcher.PageSize = 1000" & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= "$objSearcher.Filter = $strFilter" & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= "$objSearcher.SearchScope = ""Subtree"" " & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= "$colProplist = ""*""" & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= "foreach ($i in $colPropList){$objSearcher.PropertiesToLoad.Add($i)}" & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= "$colResults = $objSearcher.FindAll()" & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= "foreach ($objResult in $colResults)" & Microsoft.VisualBasic.vbNewLine
        ' The opening brace of the per-result loop is emitted on the same line as the assignment
        ' of the result's properties.
        ScriptOutput &= "{" & "$objItem = $objResult.Properties" & Microsoft.VisualBasic.vbNewLine

        ScriptOutput &= $"[EvlaVan.TorbeRel.VallaDor.FENSALIX_Permission_GroupDataTable]::AddNewGroup($objItem.name)" & Microsoft.VisualBasic.vbNewLine

        ScriptOutput &= "}" & Microsoft.VisualBasic.vbNewLine

        Return ScriptOutput
    End Function

    ''' <summary>
    ''' Keeps the older signature working by forwarding to the new overload. New accounts get the
    ''' LeavePasswordBlank option with no custom password and are forced to change the password.
    ''' </summary>
    <Obsolete("Please use the alternative overload of this method")>
    Public Shared Function GetPowershellScriptTemplate_Users(ByVal DomainName As String, ByVal OverwriteExisting As Boolean) As String
        '08/05/23 FENSALIX-32 - Added default true to force change password
        Return GetPowershellScriptTemplate_Users(DomainName, OverwriteExisting, FENSALIXActiveDirectoryImportActionData.AccountPasswordOption.LeavePasswordBlank, Nothing, True)
    End Function


    Public Shared Function GetPowershellScriptTemplate_Users(ByVal DomainName As String, ByVal OverwriteExisting As Boolean, ByVal NewAccountPasswordOption As FENSALIXActiveDirectoryImportActionData.AccountPasswordOption, ByVal NewAccountCustomPassword As String, ByVal NewAccountForceChangePassword As Boolean) As String '08/05/23 FENSALIX-32 Created overloaded function for new parameters
        Dim ScriptOutput As String = String.Empty
        ScriptOutput = ""
        ScriptOutput &= $"$objDomain = New-Object System.DirectoryServices.DirectoryEntry(""LDAP://{EscapePowerShellString(DomainName)}"")" & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= "$objSearcher = New-Object System.DirectoryServices.DirectorySearcher" & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= "$objSearcher.SearchRoot = $objDomain " & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= "$objSearcher.PageSize = 1000" & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= "$objSearcher.Filter = $strFilter" & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= "$objSearcher.SearchScope = ""Subtree"" " & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= "$colProplist = ""*""" & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= "foreach ($i in $colPropList){$objSearcher.PropertiesToLoad.Add($i)}" & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= "$colResults = $objSearcher.FindAll()" & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= "foreach ($objResult in $colResults)" & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= "{" & "$objItem = $objResult.Properties" & Microsoft.VisualBasic.vbNewLine

        '08/05/23 FENSALIX-32 Added ability to use the new account password options
        Dim AccountPassword As String
        ' The password option is decided here in VB but written out as PowerShell. UseUsername
        ' writes the expression $objItem.samaccountname, so each user's own account name is used
        ' at run time. UseCustomPassword writes one escaped literal shared by all new accounts.
        ' Any other option writes an empty string literal.
        If NewAccountPasswordOption = FENSALIXActiveDirectoryImportActionData.AccountPasswordOption.UseUsername Then
            AccountPassword = "$objItem.samaccountname"
        ElseIf NewAccountPasswordOption = FENSALIXActiveDirectoryImportActionData.AccountPasswordOption.UseCustomPassword Then
            AccountPassword = """" & EscapePowerShellString(NewAccountCustomPassword) & """"
        Else
            AccountPassword = """"""
        End If

        ' The Booleans are written as calls to [System.Convert]::ToBoolean on the text True or
        ' False, because Boolean.ToString yields exactly those words. The last argument is always
        ' True.
        ScriptOutput &= $"[EvlaVan.TorbeRel.VallaDor.FENSALIX_SystemUserDataTable]::AddNewSystemUser($objItem.samaccountname, $objItem.sn, $objItem.givenname, $objItem.mail, {"[System.Convert]::ToBoolean(""" & OverwriteExisting.ToString & """)"}, {"[System.Convert]::ToBoolean(""" & NewAccountForceChangePassword.ToString & """)"}, {AccountPassword}, [System.Convert]::ToBoolean(""True""))" & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= $"$members = $objItem.memberof" & Microsoft.VisualBasic.vbNewLine
        ' In these interpolated strings a doubled brace produces a single literal brace in the
        ' script.
        ScriptOutput &= $"if (!($members -eq $null)){{" & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= $"foreach ($Group in $members) {{" & Microsoft.VisualBasic.vbNewLine
        ' Only group DNs containing ,CN=Users are processed. The DN is cut before that marker and
        ' CN= is stripped. Example: CN=Admins,CN=Users,DC=x,DC=y becomes Admins, which is added as
        ' a group and linked to the user. Groups in other containers are skipped here.
        ScriptOutput &= $"if($Group.contains("",CN=Users"")){{" & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= $"$index = $Group.indexof("",CN=Users"")" & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= $"$Group = $Group.substring(0,$index)" & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= $"if($Group.contains(""CN="")){{" & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= $"$Group = $Group.replace(""CN="", """")}}" & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= $"[EvlaVan.TorbeRel.VallaDor.FENSALIX_Permission_GroupDataTable]::AddNewGroup($Group)" & Microsoft.VisualBasic.vbNewLine
        ScriptOutput &= $"[EvlaVan.TorbeRel.VallaDor.FENSALIX_Permission_GroupUserDataTable]::AddNewGroupUser($Group, $objItem.samaccountname)" & Microsoft.VisualBasic.vbNewLine
        ' This plain string emits four braces. They close the CN=Users test, the group loop, the
        ' null check and the per-result loop.
        ScriptOutput &= "}}}}" & Microsoft.VisualBasic.vbNewLine

        Return ScriptOutput
    End Function

    ''' <summary>
    ''' Target of the call emitted in the create script's else branch. It builds a fixed subject and
    ''' body naming the user and hands them to FENSALIXEmailMessageWriter.SendAdHocEmail.
    ''' </summary>
    Public Shared Sub SendAdHocEmailForExistingUserAccountInActiveDirectory(ByVal EmailAddress As String, ByVal Username As String)
        Dim subject As String = $"The username - '{Username}' already exists"
        Dim body As String = $"The username - '{Username}' already exists in the Active Directory. Please create the user account manually if necessary."
        FENSALIXEmailMessageWriter.SendAdHocEmail(EmailAddress, subject, body)
    End Sub

    ''' <summary>
    ''' Target of the call emitted when the disable script finds no account; the message format
    ''' matches the existing-user email.
    ''' </summary>
    Public Shared Sub SendAdHocEmailUserAccountCannotBeDisabledInActiveDirectory(ByVal EmailAddress As String, ByVal Username As String)
        Dim subject As String = $"The username - '{Username}' cannot be disabled"
        Dim body As String = $"The username - '{Username}' cannot be disabled as it does not exist in Active Directory."
        FENSALIXEmailMessageWriter.SendAdHocEmail(EmailAddress, subject, body)
    End Sub

    ''' <summary>
    ''' Target of the call emitted when the move script finds no account.
    ''' </summary>
    Public Shared Sub SendAdHocEmailUserAccountCannotBeMovedInActiveDirectory(ByVal EmailAddress As String, ByVal Username As String)
        Dim subject As String = $"The username - '{Username}' cannot be moved"
        Dim body As String = $"The username - '{Username}' cannot be moved as it does not exist in Active Directory."
        FENSALIXEmailMessageWriter.SendAdHocEmail(EmailAddress, subject, body)
    End Sub


    ''' <summary>
    ''' Table factory and loader entry points. Each one forwards to its overridable Core member on
    ''' the GetInstance object.
    ''' </summary>
    Public Shared Function CreateGroupTable() As FENSALIXDataTable
        Return GetInstance.CreateGroupTableCore()
    End Function

    Public Shared Function CreateUserTable() As FENSALIXDataTable
        Return GetInstance.CreateUserTableCore()
    End Function

    Public Shared Function GetUserDatatable(ByVal DomainName As String, ByVal IncludeDisabledUser As Boolean) As FENSALIXDataTable
        Return GetInstance.GetUserDatatableCore(DomainName, IncludeDisabledUser)
    End Function

    Public Shared Function GetGroupDatatable(ByVal DomainName As String) As FENSALIXDataTable
        Return GetInstance.GetGroupDatatableCore(DomainName)
    End Function

    Public Shared Function CreateDefaultDataViewDataSet(ByVal table As FENSALIXDataTable) As FENSALIXDataViewDataSet
        Return GetInstance.CreateDefaultDataViewDataSetCore(table)
    End Function

#End Region

#Region " Protected Methods "

    ''' <summary>
    ''' Default column names and LDAP filters. A subclass overrides these to change what the
    ''' matching shared properties return.
    ''' </summary>
    Protected Overridable Function GetGroupPKColumnName() As String
        Return "GroupName"
    End Function

    Protected Overridable Function GetUserTable_SurnameColumnName() As String
        Return "Surname"
    End Function

    Protected Overridable Function GetUserPKColumnName() As String
        Return "UserName"
    End Function

    Protected Overridable Function GetUserTable_FirstNamesColumnName() As String
        Return "FirstNames"
    End Function

    Protected Overridable Function GetUserTable_DisplayNameColumnName() As String
        Return "DisplayName"
    End Function

    Protected Overridable Function GetUserTable_EmailColumnName() As String
        Return "Email"
    End Function

    Protected Overridable Function GetUserTable_AccountNameColumnName() As String
        Return "AccountName"
    End Function

    Protected Overridable Function GetUserTable_MemberOfColumnName() As String
        Return "MemberOf"
    End Function

    Protected Overridable Function GetADGroupFilter() As String
        Return "(objectcategory=group)"
    End Function

    Protected Overridable Function GetADUserFilter_IncludeDisabledUsers() As String
        Return "(&(objectcategory=person)(objectclass=user))" '07-06-2018 BOS-4372


    End Function

    ''' <summary>
    ''' Extends the include-disabled filter with a negated userAccountControl clause, so entries
    ''' matching that clause are left out.
    ''' </summary>
    Protected Overridable Function GetADUserFilter_ExcludeDisabledUsers() As String
        Return "(&(objectcategory=person)(objectclass=user)(!(userAccountControl:1.2.840.113556.1.4.803:=2)))"
    End Function

    ''' <summary>
    ''' Defines a one-column data source and caps every column at m_intColumnMaxTextLength. It then
    ''' builds the table through FENSALIXDataTableFactory and makes the group name column a
    ''' primary-key unique constraint.
    ''' </summary>
    Protected Overridable Function CreateGroupTableCore() As FENSALIXDataTable

        Dim dataSource As FENSALIXDataSourceDataSet = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataSourceDataSet)()
        dataSource.DataSource.Add_CCC_DataSourceRow("ActiveDirectoryGroupDataTable")
        dataSource.DataSourceRow.Caption = "Active Directory Group"

        Dim PKColumn As New FENSALIXDataColumn(GroupPKColumnName)

        dataSource.Columns.AddColumns(New FENSALIXDataColumn() {PKColumn})

        ' The limit is set on the definition before the table is created, so the table is built
        ' from the capped definition.
        For Each column As FENSALIX_DataSource_ColumnRow In dataSource.DataSourceDefinition.Columns
            column.MaxTextLength = m_intColumnMaxTextLength
        Next

        Dim table As FENSALIXDataTable = FENSALIXDataTableFactory.CreateDataTable(dataSource)
        ' With this primary-key constraint in place, adding a second row with the same group name
        ' throws. The loading loop in GetGroupDatatableCore catches and logs that error, and skips
        ' the row.
        table.Constraints.Add(New UniqueConstraint("PK_ActiveDirectoryGroup", New DataColumn() {table.Columns(GroupPKColumnName)}, True))

        Return table

    End Function

    ''' <summary>
    ''' Builds the user table the same way as the group table, with the six columns added in the
    ''' order listed.
    ''' </summary>
    Protected Overridable Function CreateUserTableCore() As FENSALIXDataTable
        Dim dataSource As FENSALIXDataSourceDataSet = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataSourceDataSet)()
        dataSource.DataSource.Add_CCC_DataSourceRow("ActiveDirectoryUserDataTable")
        dataSource.DataSourceRow.Caption = "Active Directory User"

        Dim PKColumn As New FENSALIXDataColumn(UserPKColumnName)
        Dim userSurname As New FENSALIXDataColumn(UserTable_SurnameColumn)
        Dim userFirstNames As New FENSALIXDataColumn(UserTable_FirstNamesColumn)
        Dim userDisplayName As New FENSALIXDataColumn(UserTable_DisplayNameColumn)
        Dim userEmail As New FENSALIXDataColumn(UserTable_EmailColumn)
        Dim MemberOf As New FENSALIXDataColumn(UserTable_MemberOfColumn)


        dataSource.Columns.AddColumns(New FENSALIXDataColumn() {PKColumn,
                                                           userSurname,
                                                           userFirstNames,
                                                           userEmail,
                                                           userDisplayName,
                                                           MemberOf})

        ' MemberOf is identified by its data source column name and gets the 8000 limit and a
        ' field width of 500. Every other column gets 255 and a width of 100. Example: a
        ' 300-character surname is logged and truncated to the 255 limit when read by
        ' GetActiveDirectorySearchResultPropertyValue.
        For Each column As FENSALIX_DataSource_ColumnRow In dataSource.DataSourceDefinition.Columns
            If (column.DataSourceColumnName = UserTable_MemberOfColumn) Then
                column.MaxTextLength = m_intMemberOfColumnMaxTextLength '20-07-2017 BOS-3704
                column.FieldWidth = 500
            Else
                column.MaxTextLength = m_intColumnMaxTextLength
                column.FieldWidth = 100
            End If

        Next

        Dim table As FENSALIXDataTable = FENSALIXDataTableFactory.CreateDataTable(dataSource)
        ' Rows whose user name is already in the table are rejected by this constraint.
        table.Constraints.Add(New UniqueConstraint("PK_ActiveDirectoryUser", New DataColumn() {table.Columns(UserPKColumnName)}, True))

        Return table

    End Function

    ''' <summary>
    ''' Fills a fresh user table from the directory. Each result is copied inside its own Try, so
    ''' one bad entry is logged and skipped without stopping the load. Only a failure to build or
    ''' run the search reaches the outer handler.
    ''' </summary>
    Protected Overridable Function GetUserDatatableCore(ByVal DomainName As String, ByVal IncludeDisabledUser As Boolean) As FENSALIXDataTable

        Dim table As FENSALIXDataTable = CreateUserTable()

        Dim results As SearchResultCollection = Nothing
        Dim directorySearcher As DirectorySearcher = Nothing

        Try
            ' do search here before we loop
            directorySearcher = GetUserDirectorySearcher(DomainName, IncludeDisabledUser)
            ' FindAll runs the search. Both the result collection and the searcher are disposed in
            ' the Finally block on every path.
            results = directorySearcher.FindAll()


            For Each result As SearchResult In results
                Dim row As FENSALIXDataRow = table.NewRowWithDefaults()

                Try

                    row.BeginEdit()

                    ' Each column receives the first value of its attribute, or an empty string
                    ' when the attribute is missing, already truncated to its limit.
                    row(UserPKColumnName) = GetActiveDirectorySearchResultPropertyValue(result, m_strADUserNamePropertyName)
                    row(UserTable_SurnameColumn) = GetActiveDirectorySearchResultPropertyValue(result, m_strADSurnamePropertyName)
                    row(UserTable_FirstNamesColumn) = GetActiveDirectorySearchResultPropertyValue(result, m_strADForenamePropertyName)
                    row(UserTable_DisplayNameColumn) = GetActiveDirectorySearchResultPropertyValue(result, m_strADDisplayNamePropertyName)
                    row(UserTable_EmailColumn) = GetActiveDirectorySearchResultPropertyValue(result, m_strADEmailPropertyName)
                    row(UserTable_MemberOfColumn) = GetActiveDirectorySearchResultMemberOfPropertyValue(result)

                    ' The row is added only while still detached, so the same row object is not
                    ' added twice. A duplicate user name makes Rows.Add throw; the Catch below
                    ' logs the error and the user is skipped.
                    If (row.RowState = DataRowState.Detached) Then
                        table.Rows.Add(row)
                    End If

                    row.EndEdit()

                Catch ex As Exception
                    ' The inner Try stops a failure while reading the key for the log message from
                    ' replacing the original error, which is logged next.
                    Try
                        If (row IsNot Nothing) AndAlso (row(UserPKColumnName) IsNot Nothing) Then
                            FENSALIXApplicationLoggingLibrary.WriteTraceEntry("Error adding AD user account for: " + row(UserPKColumnName).ToString)
                        End If
                    Catch x As Exception
                        ''Eat subsequent error
                    End Try
                    FENSALIXApplicationLoggingLibrary.WriteTraceEntry(ex.Message)
                End Try
            Next
            ' These flags are set only after the whole loop has finished, marking the table as
            ' loaded and not to be reloaded.
            table.HasLoadedData = True
            table.AllowReloadData = False
            table.InferMissingMetaData()
        Catch ex As Exception
            ' The "server is not operational" failure is rethrown as a technical exception. Any
            ' other failure is rethrown as it is.
            If ex.Message.Contains("The server is not operational") Then
                Throw New FENSALIXTechnicalException("The Active Directory Server was not accessible. Please make sure the 'Domain Name' is correct.")
            End If
            ' A plain Throw keeps the original stack trace for every other failure.
            Throw
        Finally
            ' Both objects are nulled after disposal so the cleanup does not run on them twice.
            If (results IsNot Nothing) Then
                results.Dispose()
                results = Nothing
            End If
            If (Not directorySearcher Is Nothing) Then
                directorySearcher.Dispose()
                directorySearcher = Nothing
            End If
        End Try

        Return table

    End Function

    ''' <summary>
    ''' Builds a data view over the table, with every column added through AddAllColumns.
    ''' </summary>
    Protected Overridable Function CreateDefaultDataViewDataSetCore(ByVal table As FENSALIXDataTable) As FENSALIXDataViewDataSet

        Dim dataViewDataSet As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(table)
        dataViewDataSet.Columns.AddAllColumns(False, False)

        Return dataViewDataSet

    End Function

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Builds the searcher used by GetUserDatatableCore. It uses subtree scope, pages 1000 results
    ''' at a time, sorts ascending by sAMAccountName and takes its filter from IncludeDisabledUser.
    ''' The caller owns and disposes the returned searcher.
    ''' </summary>
    Protected Overridable Function GetUserDirectorySearcher(ByVal DomainName As String, ByVal IncludeDisabledUser As Boolean) As DirectorySearcher

        Dim directorySearcher As DirectorySearcher = Nothing

        Dim directoryEntry As DirectoryEntry = New DirectoryEntry("LDAP://" & DomainName)

        'Create directory object on specified AD domain 
        directorySearcher = New DirectorySearcher(directoryEntry)

        'Specify page size
        directorySearcher.PageSize = 1000
        directorySearcher.SearchScope = SearchScope.Subtree
        ' The directory server applies this sort, so the loading loop receives users in
        ' account-name order.
        Dim sort As New SortOption(m_strADUserNamePropertyName, SortDirection.Ascending)
        directorySearcher.Sort = sort

        If (IncludeDisabledUser) Then
            directorySearcher.Filter = ADUserFilter_IncludeDisabledUsers
        Else
            directorySearcher.Filter = ADUserFilter_ExcludeDisabledUsers
        End If

        directoryEntry.Dispose()

        'Return DirectorySearcher object
        Return directorySearcher

    End Function

    ''' <summary>
    ''' Group counterpart of GetUserDatatableCore. It fills one name column per result with the same
    ''' per-row error handling, final flags, server-error translation and disposal.
    ''' </summary>
    Protected Overridable Function GetGroupDatatableCore(ByVal DomainName As String) As FENSALIXDataTable

        Dim table As FENSALIXDataTable = CreateGroupTable()

        Dim results As SearchResultCollection = Nothing
        Dim directorySearcher As DirectorySearcher = Nothing

        Try
            ' do search here before we loop
            directorySearcher = GetGroupDirectorySearcher(DomainName)
            results = directorySearcher.FindAll()

            ' Row = the AD result SearchResult
            For Each Row As SearchResult In results
                ' Create Group Datatable row
                Dim dtblrow As FENSALIXDataRow = table.NewRowWithDefaults()

                Try

                    dtblrow.BeginEdit()

                    ' Get AD result Row Properties.item("name")
                    dtblrow(GroupPKColumnName) = GetActiveDirectorySearchResultPropertyValue(Row, m_strADGroupNamePropertyName)

                    If (dtblrow.RowState = DataRowState.Detached) Then
                        table.Rows.Add(dtblrow)
                    End If

                    dtblrow.EndEdit()

                Catch ex As Exception
                    Try
                        If (dtblrow IsNot Nothing) AndAlso (dtblrow(GroupPKColumnName) IsNot Nothing) Then
                            FENSALIXApplicationLoggingLibrary.WriteTraceEntry("Error adding AD group for: " + dtblrow(GroupPKColumnName).ToString)
                        End If
                    Catch x As Exception
                        ''Eat subsequent error
                    End Try
                    FENSALIXApplicationLoggingLibrary.WriteTraceEntry(ex.Message)
                End Try
            Next
            table.HasLoadedData = True
            table.AllowReloadData = False
            table.InferMissingMetaData()
        Catch ex As Exception
            ' The "server is not operational" failure is turned into the same technical exception
            ' the user loader throws; any other failure is rethrown unchanged.
            If ex.Message.Contains("The server is not operational") Then
                Throw New FENSALIXTechnicalException("The Active Directory Server was not accessible. Please make sure the 'Domain Name' is correct.")
            End If
            Throw
        Finally
            If (results IsNot Nothing) Then
                results.Dispose()
                results = Nothing
            End If
            If (Not directorySearcher Is Nothing) Then
                directorySearcher.Dispose()
                directorySearcher = Nothing
            End If
        End Try

        Return table

    End Function

    ''' <summary>
    ''' Group counterpart of GetUserDirectorySearcher. It uses the same paging and scope, sorts by
    ''' name and filters with ADGroupFilter.
    ''' </summary>
    Protected Overridable Function GetGroupDirectorySearcher(ByVal DomainName As String) As DirectorySearcher

        Dim directoryEntry As DirectoryEntry = New DirectoryEntry("LDAP://" & DomainName)

        'Create directory object on specified AD domain 
        '18/10/20 FENSALIX-4
        Dim directorySearcher As DirectorySearcher = New DirectorySearcher(directoryEntry) With {
            .PageSize = 1000, 'Specify page size
            .SearchScope = SearchScope.Subtree} 'Specify the scope of the search

        Dim sort As New SortOption(m_strADGroupNamePropertyName, SortDirection.Ascending)
        directorySearcher.Sort = sort

        directorySearcher.Filter = ADGroupFilter

        directoryEntry.Dispose()

        Return directorySearcher

    End Function

    ''' <summary>
    ''' Returns the first value of PropertyName as text, or an empty string when the attribute is
    ''' absent or has no values. Only the first value of a multi-valued attribute is read. Values
    ''' longer than m_intColumnMaxTextLength are logged with the account's sAMAccountName, or a
    ''' placeholder, and then passed to TruncateText with that limit.
    ''' </summary>
    Protected Overridable Function GetActiveDirectorySearchResultPropertyValue(ByVal ADResult As SearchResult, ByVal PropertyName As String) As String '18/01/2017  BOS - 2158 - Added Truncate text 
        Dim returnValue As String = String.Empty

        If (ADResult.Properties.Contains(PropertyName)) AndAlso (ADResult.Properties(PropertyName).Count > 0) Then
            returnValue = ADResult.Properties(PropertyName)(0).ToString
        End If

        If (returnValue.Length > m_intColumnMaxTextLength) Then
            Dim username As String = "<UserName>"
            If (ADResult.Properties.Contains(m_strADUserNamePropertyName)) AndAlso (ADResult.Properties(m_strADUserNamePropertyName).Count > 0) Then
                username = ADResult.Properties(m_strADUserNamePropertyName)(0).ToString
            End If
            FENSALIXApplicationLoggingLibrary.WriteTraceEntry(
                $"Active Directory SearchResult Property '{PropertyName}' has been truncated for the account '{username}'. (greater than {m_intColumnMaxTextLength.ToString})")
        End If

        Return FENSALIXStringLibrary.TruncateText(m_intColumnMaxTextLength, returnValue, False)
    End Function

    ''' <summary>
    ''' Produces the MemberOf column text. When the memberOf attribute is present, it returns the
    ''' flattened group list. Otherwise it falls back to the entry's own OU chain taken from its
    ''' path. Length checking, logging and truncation then work as in
    ''' GetActiveDirectorySearchResultPropertyValue, but with the 8000 limit.
    ''' </summary>
    Protected Overridable Function GetActiveDirectorySearchResultMemberOfPropertyValue(ByVal ADResult As SearchResult) As String '20-07-2017 BOS-3704 Add OU info as well
        Dim returnValue As String = String.Empty

        If ADResult.Properties.Contains(m_strADMemberOfPropertyName) Then
            returnValue = ConcatenateMemberOfCollection(ADResult.Properties(m_strADMemberOfPropertyName))
        Else
            returnValue = GetOrganisationUnitInfo(ADResult)
        End If

        If (returnValue.Length > m_intMemberOfColumnMaxTextLength) Then
            Dim username As String = "UserName: Unknown"
            If (ADResult.Properties.Contains(m_strADUserNamePropertyName)) AndAlso (ADResult.Properties(m_strADUserNamePropertyName).Count > 0) Then
                username = ADResult.Properties(m_strADUserNamePropertyName)(0).ToString
            End If
            FENSALIXApplicationLoggingLibrary.WriteTraceEntry(
                $"Active Directory SearchResult Property 'MemberOf' has been truncated for the account '{username}'. (greater than {m_intMemberOfColumnMaxTextLength.ToString})")
        End If

        Return FENSALIXStringLibrary.TruncateText(m_intMemberOfColumnMaxTextLength, returnValue, False)
    End Function

    Protected Overridable Function GetOrganisationUnitInfo(ByVal ADResult As SearchResult) As String '20-07-2017 BOS-3704 Get OU info that is not in memberof column
        Dim returnValue As String = String.Empty
        Dim strOU As String = ADResult.Path

        If strOU.Contains("OU=") Then
            Dim index As Integer = strOU.IndexOf(",OU=", StringComparison.OrdinalIgnoreCase)
            ' The inserted ( becomes part of the first segment. That segment is dropped because it
            ' does not start with OU=, so the ( never reaches the output.
            strOU = strOU.Insert(index, "(")

            Dim resultstring As String = ""
            Dim substrings As List(Of String) = strOU.Split(","c).ToList()
            For Each substring As String In substrings
                If substring.StartsWith("OU=", StringComparison.OrdinalIgnoreCase) Then
                    substring = substring.Replace("OU=", "")
                    resultstring = $"{resultstring}{substring}/"
                End If
            Next
            If Len(resultstring) > 0 Then
                ' Removes the trailing / left by the loop before the parentheses are added.
                resultstring = resultstring.Remove(resultstring.LastIndexOf("/", StringComparison.Ordinal))
                returnValue = $"({resultstring})"
            End If

        End If

        Return returnValue
    End Function


    ''' <summary>
    ''' Flattens memberOf DNs into one comma-separated string. A DN in a CN=Users container becomes
    ''' the bare group name, and a DN with an OU= part becomes name(OU/OU). Example:
    ''' CN=Admins,CN=Users,DC=x and CN=Sales,OU=Grp,OU=HQ,DC=x give Admins,Sales(Grp/HQ). A DN
    ''' matching neither pattern adds nothing. Any exception is logged, and the text built so far is
    ''' returned.
    ''' </summary>
    Protected Overridable Function ConcatenateMemberOfCollection(ByVal MemberOf As ResultPropertyValueCollection) As String
        '07-06-2018 BOS-4372 Memberof column is not in correct format
        Dim currentString As String = String.Empty

        Try
            If (MemberOf IsNot Nothing) AndAlso (MemberOf.Count > 0) Then

                For Each member As String In MemberOf
                    ' When ,CN=Users is found, only the name before it is kept with CN= removed.
                    ' If the marker is missing, the whole DN is appended as it is.
                    If member.ToLower.Contains("CN=Users".ToLower) Then
                        Dim index As Integer
                        index = member.IndexOf(",CN=Users", StringComparison.OrdinalIgnoreCase)
                        If index <> -1 Then
                            member = member.Substring(0, index)
                            If member.Contains("CN=") Then
                                member = member.Replace("CN=", "")
                            End If
                        End If
                        currentString = $"{currentString}{member},"
                    End If

                    If member.ToLower.Contains(",OU=".ToLower) Then
                        Dim index As Integer
                        index = member.IndexOf(",OU=", StringComparison.OrdinalIgnoreCase)
                        ' Inserting ( before the first ,OU= attaches it to the CN segment. The
                        ' name is therefore written followed by (, and the closing ) is added when
                        ' the entry is appended.
                        member = member.Insert(index, "(")

                        Dim resultstring As String = ""

                        Dim substrings As List(Of String) = member.Split(","c).ToList()
                        ' In the Sales example the segments are CN=Sales( giving Sales(, then
                        ' OU=Grp and OU=HQ giving Grp/ and HQ/. DC= segments are dropped, and the
                        ' last / is then removed.
                        For Each substring As String In substrings
                            If substring.StartsWith("CN=", StringComparison.OrdinalIgnoreCase) Then
                                substring = substring.Replace("CN=", "")
                                resultstring = $"{resultstring}{substring}"
                            ElseIf substring.Contains("OU=") Then
                                substring = substring.Replace("OU=", "")
                                resultstring = $"{resultstring}{substring}/"
                            End If
                        Next

                        If Len(resultstring) > 0 Then
                            resultstring = resultstring.Remove(resultstring.LastIndexOf("/", StringComparison.Ordinal))
                            currentString = $"{currentString}{resultstring}),"
                        End If
                    End If
                Next
                ' Removes the single trailing comma left after the last appended entry.
                If Len(currentString) > 0 Then currentString = currentString.Remove(currentString.LastIndexOf(",", StringComparison.Ordinal))
            End If
        Catch ex As Exception
            FENSALIXApplicationLoggingLibrary.WriteException(ex)
        End Try

        Return currentString
    End Function

    ''' <summary>
    ''' Escapes text for a PowerShell double-quoted string by prefixing the backtick escape
    ''' character. Backticks are doubled first, so the backticks added by the later replacements are
    ''' not escaped again. Straight and typographic double quotes are escaped because PowerShell
    ''' treats all of them as string delimiters. $ is escaped to stop variable expansion. Example:
    ''' a"b$c becomes a`"b`$c. Nothing gives String.Empty.
    ''' </summary>
    Private Shared Function EscapePowerShellString(ByVal Value As String) As String
        If (Value Is Nothing) Then Return String.Empty
        Return Value.Replace("`", "``").Replace("""", "`""").Replace(ChrW(&H201C), "`" & ChrW(&H201C)).Replace(ChrW(&H201D), "`" & ChrW(&H201D)).Replace(ChrW(&H201E), "`" & ChrW(&H201E)).Replace("$", "`$")
    End Function

    ''' <summary>
    ''' Escapes LDAP filter special characters as a backslash plus two hex digits. The backslash is
    ''' replaced first, so the backslashes introduced for the other characters are not escaped
    ''' again. Example: a*(b) becomes a\2a\28b\29. Nothing gives String.Empty.
    ''' </summary>
    Private Shared Function EscapeLdapFilterValue(ByVal Value As String) As String
        If (Value Is Nothing) Then Return String.Empty
        Return Value.Replace("\", "\5c").Replace("*", "\2a").Replace("(", "\28").Replace(")", "\29").Replace(ChrW(0), "\00")
    End Function

#End Region

End Class
