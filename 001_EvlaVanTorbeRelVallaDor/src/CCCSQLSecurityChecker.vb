Imports FENSALIX = EvlaVan.TorbeRel.VallaDor
Imports System.Text

''' <summary>
''' The shared ValidateSQLIsSafe calls the overridable members on the instance returned by the base
''' class's GetInstance, so a derived class can change the permission rule or the checks themselves.
''' </summary>
Public Class CCCSQLSecurityChecker
    Inherits CCCbaseSharedReplaceableLibrary(Of CCCSQLSecurityChecker)

    Public Sub New()
        ' Passes False to the base constructor, the same as calling New(False).
        MyBase.New(False)
    End Sub

    Public Sub New(UseAsLocalInstance As Boolean)
        MyBase.New(UseAsLocalInstance)
    End Sub

    Protected Overridable Function HasPermissionToIgnore(UserProps As FENSALIXUserProps) As Boolean
        Return FENSALIXPermissionsLibrary.UserIsAPrivilegedUser(UserProps)
    End Function

    ''' <summary>
    ''' Each check throws instead of returning, and the Catch turns the message into a broken rule.
    ''' The first failing check therefore stops the rest, so at most one rule is added, and any
    ''' other exception raised while checking is reported the same way. Users allowed to ignore get
    ''' a warning-level rule and others get a strict one.
    ''' </summary>
    Protected Overridable Function ValidateSQLIsSafeCore(SQL As String, HasPermissionToIgnore As Boolean, UserProps As FENSALIXUserProps) As FENSALIXBrokenRulesList

        Dim BrokenRules As New FENSALIXBrokenRulesList
        BrokenRules.UserProps = UserProps
        Try


        'GENERAL SAFEGUARDS
        If DoesSQLContainText(SQL, ";") Then
            Throw New Exception("SQL Security Check Failed: Termination character is not permitted as this can be use for SQL Injection Attacks")
        End If
        If DoesSQLContainText(SQL, "--") Then
            Throw New Exception("SQL Security Check Failed: Comment character is not permitted as this can be use for SQL Injection Attacks")
        End If
        If DoesSQLContainExtendedStoredProcedureCommand(SQL) Then
            Throw New Exception("SQL Security Check Failed: Extended Stored Procedures are not permitted in SQL")
        End If


            Catch ex As Exception
            If HasPermissionToIgnore Then
                BrokenRules.Add(ex.Message & ". If you are sure this is safe then you may ignore this message and continue", EnforcementLevel.WarningEnforcement)
            Else
                BrokenRules.Add(ex.Message & ". You do not have permission to ignore this alert. Please contact your administrator if you require assistance", EnforcementLevel.StrictEnforcement)
            End If
        End Try

        Return BrokenRules
    End Function


    Private Class CCCSQLSection

        Public Property StartPosition As Integer
        Public Property Length As Integer
        Public ReadOnly Property EndPosition As Integer
            Get
                Return StartPosition + Length - 1
            End Get
        End Property
        Public Property Value As String
    End Class

    ''' <summary>
    ''' Returns the first run of characters outside single-quoted literals at or after
    ''' StartPosition, or Nothing when none is left; Len of Nothing is 0, so a null SQL also gives
    ''' Nothing. A run ends just before a quote, so the next call, starting at EndPosition + 1,
    ''' lands on that quote and enters string mode. For "a='x;'b", a call from 0 returns "a=" (start
    ''' 0, length 2), and a call from 2 skips the literal and returns "b" (start 6, length 1).
    ''' </summary>
    Private Function FindNextNonStringFromSQL(SQL As String, StartPosition As Integer) As CCCSQLSection


        'Check there is some SQL
        If Len(SQL) = 0 Then
            Return Nothing
        End If

        Dim InSQLString As Boolean = False
        Dim sb As New StringBuilder

        For x As Integer = StartPosition To Len(SQL) - 1
            Dim loopChar As Char = SQL(x)

            If InSQLString = True Then
                If loopChar = "'" Then
                    InSQLString = False
                End If
            Else
                If loopChar = "'" Then
                    If sb.Length > 0 Then
                        ' A run's characters are contiguous, so its start is x minus the run
                        ' length.
                        Return New CCCSQLSection With {.StartPosition = x - sb.Length, .Length = sb.Length, .Value = sb.ToString}
                    Else
                        InSQLString = True
                    End If
                Else
                    sb.Append(loopChar)
                End If
            End If

        Next
        If sb.Length > 0 Then
            Return New CCCSQLSection With {.StartPosition = Len(SQL) - sb.Length, .Length = sb.Length, .Value = sb.ToString}
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Matching is case-insensitive and done within each run separately, so text split by a literal
    ''' is not found; an empty value is treated as never present.
    ''' </summary>
    Private Function DoesSQLContainText(SQL As String, ValueToFind As String) As Boolean

        If Len(ValueToFind) = 0 Then
            Return False
        End If

        Dim CurrentSQLSection As CCCSQLSection
        CurrentSQLSection = FindNextNonStringFromSQL(SQL, 0)
        Do Until CurrentSQLSection Is Nothing
            If CurrentSQLSection.Value.IndexOf(ValueToFind, StringComparison.OrdinalIgnoreCase) >= 0 Then
                Return True
            End If
            CurrentSQLSection = FindNextNonStringFromSQL(SQL, CurrentSQLSection.EndPosition + 1)
        Loop
        Return False

    End Function

    Private Function DoesSQLContainExtendedStoredProcedureCommand(SQL As String) As Boolean


        Dim CurrentSQLSection As CCCSQLSection
        CurrentSQLSection = FindNextNonStringFromSQL(SQL, 0)
        Do Until CurrentSQLSection Is Nothing
            ' The pattern is applied to each run on its own and never to quoted text.
            If CCCSQLRegExLibrary.ExtendedStoredProcedureRegEx.IsMatch(CurrentSQLSection.Value) Then
                Return True
            End If
            CurrentSQLSection = FindNextNonStringFromSQL(SQL, CurrentSQLSection.EndPosition + 1)
        Loop
        Return False

    End Function

    ''' <summary>
    ''' Works out whether the user may ignore failures before running the checks; nothing is added
    ''' to the list when the SQL passes.
    ''' </summary>
    Public Shared Function ValidateSQLIsSafe(SQL As String, UserProps As FENSALIXUserProps) As FENSALIXBrokenRulesList
        Dim HasPermissionToIgnore As Boolean = CCCbaseSharedReplaceableLibrary(Of CCCSQLSecurityChecker).GetInstance.HasPermissionToIgnore(UserProps)
        Return CCCbaseSharedReplaceableLibrary(Of CCCSQLSecurityChecker).GetInstance.ValidateSQLIsSafeCore(SQL, HasPermissionToIgnore, UserProps)
    End Function


End Class
