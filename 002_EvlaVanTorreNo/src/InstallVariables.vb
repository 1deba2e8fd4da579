' Holds install variables as a string-keyed dictionary whose values are substituted into text and
' read as boolean conditions. Writes go through SetItem (via the default Item property, SetVar or
' the RootDir setter), which drops blank keys and "$" and overwrites existing entries. Reads go
' through GetItem, which returns Nothing for a missing key instead of throwing. ReplaceVars swaps
' each key in the text for its value and then resolves the program files tokens. CheckCondition
' turns a literal or a variable's value into a Boolean, with optional "!" negation.
Imports Microsoft.SqlServer.Management.Smo
Imports EvlaVan.TorbeRel.VallaDor

Public Class InstallVariables

    Inherits Dictionary(Of String, String)

    Public Shared Property ShowDevWarningWhenAttemptToGetVariable As Boolean = False

    Public Sub New()
        MyBase.New()
    End Sub

    Protected m_Server As Server
    Public Property Server As Server
        Get
            Return Me.m_Server
        End Get
        Set(value As Server)
            Me.m_Server = value
        End Set
    End Property

    Protected m_MainDBInfo As FENSALIXDatabaseConnectInfo
    Public Property MainDBInfo As FENSALIXDatabaseConnectInfo
        Get
            Return Me.m_MainDBInfo
        End Get
        Set(value As FENSALIXDatabaseConnectInfo)
            Me.m_MainDBInfo = value
        End Set
    End Property

    Protected m_RootDir As String
    Public Property RootDir As String
        Get
            Return Me.m_RootDir
        End Get
        Set(value As String)
            ' RootDir is also stored under "$RootDir" so that ReplaceVars substitutes it in text.
            Me.SetVar("$RootDir", value)
            Me.m_RootDir = value
        End Set
    End Property

    Public Overridable Function ReplaceVars(str As String) As String
        If FENSALIXBlankLibrary.IsBlank(str) Then
            Return str
        Else
            ' Keys are replaced in the dictionary's enumeration order, so a value containing
            ' another key may be replaced again by a later pass, and a key that is a prefix of
            ' another can consume part of the longer token.
            For Each _kvp As KeyValuePair(Of String, String) In Me
                If str.Contains(_kvp.Key) Then
                    str = str.Replace(_kvp.Key, _kvp.Value)
                End If
            Next

            ' Program files tokens are resolved after the dictionary pass, so a variable with the
            ' same name takes precedence.
            str = ReplaceProgramFilesVar(str)

        End If

        Return str

    End Function

    Protected m_IsComponentActive As New Dictionary(Of String, Boolean)


    ''' <summary>
    ''' Shadows the base indexer so that a missing key reads as Nothing instead of raising
    ''' KeyNotFoundException, and writes are filtered by SetItem; access through a plain Dictionary
    ''' reference still uses the base indexer.
    ''' </summary>
    Default Public Shadows Property Item(key As String) As String
        Get
            Return Me.GetItem(key)
        End Get
        Set(value As String)
            Me.SetItem(key, value)
        End Set
    End Property

    Protected Overridable Function GetItem(key As String) As String
        If Me.ContainsKey(key) Then
            Return MyBase.Item(key)
        Else

            ' The flag is Shared, so enabling it affects every instance.
            If ShowDevWarningWhenAttemptToGetVariable Then
                FENSALIXCheck.DeveloperWarning(String.Format("The Key '{0}' is not contained in the Install Variables dictionary.", key))
            End If

            Return Nothing
        End If

    End Function

    Protected Overridable Sub SetItem(key As String, value As String)
        ' A blank key or a bare "$" is silently ignored rather than stored.
        If FENSALIXBlankLibrary.IsBlank(key) OrElse key.Equals("$") Then
            Exit Sub
        End If

        If Me.ContainsKey(key) Then
            MyBase.Item(key) = value
        Else
            Me.Add(key, value)
        End If
    End Sub

    Public Sub SetVar(key As String, value As String)
        Me.SetItem(key, value)
    End Sub

    Public Function GetVar(key As String) As String
        Return Me.GetItem(key)
    End Function

    Public Overridable Function ReplaceProgramFilesVar(str As String) As String
        If FENSALIXBlankLibrary.IsBlank(str) Then
            Return str
        Else
            If str.Contains("$ProgramFilesx86Path") Then

                ' On a 32-bit OS there is no separate x86 folder, so the x86 token maps to the
                ' ordinary Program Files path.
                If DeploymentLibrary.Is64bitOS Then
                    str = str.Replace("$ProgramFilesx86Path", DeploymentLibrary.ProgramFilesx86Path)
                Else
                    str = str.Replace("$ProgramFilesx86Path", DeploymentLibrary.ProgramFilesPath)
                End If

            End If

            If str.Contains("$ProgramFilesPath") Then
                str = str.Replace("$ProgramFilesPath", DeploymentLibrary.ProgramFilesPath)
            End If
        End If

        Return str
    End Function

    Public Overridable Function CheckCondition(Condition As String) As Boolean
        Dim _returnValue As Boolean?
        Dim _negateResult As Boolean

        ' Example: for "!InstallDb" with InstallDb = "true", the "!" is stripped, the lookup
        ' yields True, and the result is negated to False.
        If Condition.StartsWith("!") Then
            _negateResult = True
            Condition = Condition.Remove(0, 1)
        End If

        ' Literals are matched case-insensitively before any lookup, so a variable named "True" or
        ' "False" is never consulted.
        If Condition.ToUpper() = "TRUE" Then
            _returnValue = True
        ElseIf Condition.ToUpper() = "FALSE" Then
            _returnValue = False
        End If

        If Not _returnValue.HasValue Then
            If Me.ContainsKey(Condition) Then
                ' found the key value in the install variables dictionary.
                If MyBase.Item(Condition).ToUpper = "TRUE" Then
                    _returnValue = True
                Else
                    _returnValue = False
                End If
            Else
                ' An undefined variable raises an error instead of defaulting to False.
                Throw New FENSALIXTechnicalException("Could not find install variable '" & Condition & "'. Install file is referencing a variable that is not defined/available.")
            End If
        End If

        If _negateResult Then
            _returnValue = Not _returnValue
        End If

        Return _returnValue.Value

    End Function

End Class
