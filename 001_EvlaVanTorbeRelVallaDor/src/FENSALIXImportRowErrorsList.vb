''' <summary>
''' List of Errors by row in the imported file.
''' Includes Errors messages and warning messages.
''' Note only used for imports first placing data into temporary data sets, as we cant save the message. 
''' If not first using temp tables, then 
''' </summary>
''' 
Public Class FENSALIXImportRowErrorsList
    Inherits Dictionary(Of String, FENSALIXImportRowErrorsList.FENSALIXImportRowError)

    ''' <summary>
    ''' Cached counts where -1 means stale. Every Add method resets both, and the next read of a
    ''' count recomputes them.
    ''' </summary>
    Private m_intCountOfErrors As Integer = -1
    Private m_intCountOfWarnings As Integer = -1

    Private Function GetRowError(LineNumber As Integer, LineText As String, DestinationName As String) As FENSALIXImportRowError

        If DestinationName Is Nothing Then DestinationName = ""
        Dim key As String = CStr(LineNumber) & "_" & DestinationName
        Dim rowErrors As FENSALIXImportRowError
        If Me.ContainsKey(key) Then
            rowErrors = Me.Item(key)
            If Len(rowErrors.LineText) = 0 Then rowErrors.LineText = LineText
        Else
            rowErrors = New FENSALIXImportRowError(LineNumber, LineText, DestinationName, New FENSALIXBrokenRulesList)
            Me.Add(key, rowErrors)
        End If
        Return rowErrors

    End Function

    ''' <summary>
    ''' Appends the given rules into the entry's own list, so later changes to the passed list do
    ''' not affect the entry.
    ''' </summary>
    Public Sub AddErrors(LineNumber As Integer, LineText As String, DestinationName As String, LineBrokenRules As FENSALIXBrokenRulesList)
        Me.m_intCountOfErrors = -1
        Me.m_intCountOfWarnings = -1
        GetRowError(LineNumber, LineText, DestinationName).LineBrokenRules.AppendRules(LineBrokenRules)

    End Sub

    Public Sub AddError(LineNumber As Integer, LineText As String, DestinationName As String, ErrorText As String)
        Me.m_intCountOfErrors = -1
        Me.m_intCountOfWarnings = -1
        GetRowError(LineNumber, LineText, DestinationName).LineBrokenRules.Add(ErrorText)
    End Sub
    Public Sub AddWarning(LineNumber As Integer, LineText As String, DestinationName As String, WarningText As String)
        Me.m_intCountOfErrors = -1
        Me.m_intCountOfWarnings = -1
        GetRowError(LineNumber, LineText, DestinationName).LineBrokenRules.Add(WarningText, EnforcementLevel.WarningEnforcement)
    End Sub

    ''' <summary>
    ''' Counts entries, not rules. An entry that has any error counts once as an error. Every other
    ''' entry, including one with no rules at all, counts as a warning. For example, entries with
    ''' {error, warning}, {warning} and {} give 1 error and 2 warnings.
    ''' </summary>
    Private Sub CalculateWarningsAndErrorsCount()
        If Me.m_intCountOfErrors = -1 Then
            Me.m_intCountOfWarnings = 0
            Me.m_intCountOfErrors = 0
            For Each rowError In Me.Values
                If rowError.LineBrokenRules.IsAllValidAllowWarnings Then
                    Me.m_intCountOfWarnings += 1
                Else
                    Me.m_intCountOfErrors += 1
                End If

            Next
        End If
    End Sub

    Public ReadOnly Property CountOfWarnings As Integer
        Get
            CalculateWarningsAndErrorsCount()
            Return Me.m_intCountOfWarnings
        End Get
    End Property
    Public ReadOnly Property CountOfErrors As Integer
        Get
            CalculateWarningsAndErrorsCount()
            Return Me.m_intCountOfErrors
        End Get
    End Property


    ''' <summary>
    ''' True when there are no entries. Any warning makes it False.
    ''' </summary>
    Public ReadOnly Property IsAllValid As Boolean
        Get
            For Each item As FENSALIXImportRowError In Me.Values
                If FENSALIXBrokenRulesList.GetRulesAreAllValid(item.LineBrokenRules) = False Then
                    Return False
                End If
            Next
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Only error-level rules make this False. Warnings alone do not.
    ''' </summary>
    Public ReadOnly Property IsAllValidAllowWarnings As Boolean
        Get
            For Each item As FENSALIXImportRowError In Me.Values
                If item.LineBrokenRules.IsAllValidAllowWarnings = False Then
                    Return False
                End If
            Next
            Return True
        End Get
    End Property


    Public Class FENSALIXImportRowError
        ''' The lineNumber of the row in the file that this error applies to. Same as the row.Index+1 
        Private m_LineNumber As Integer
        Public ReadOnly Property LineNumber As Integer
            Get
                Return m_LineNumber
            End Get
        End Property

        ''' <summary>
        ''' text of the line of data that the errors relate to.
        ''' </summary>
        ''' <remarks>This is not set in the constructor to allow us to populate the line text after it was created as the error</remarks>
        Public Property LineText As String
        Public ReadOnly Property DestinationName As String
            Get
                Return Me.m_DestinationName
            End Get
        End Property
        ''' <summary>
        ''' The text is built on the first read and then kept. Rules added to the entry after that
        ''' are not included, so read it only after all of the line's rules are in.
        ''' </summary>
        Public ReadOnly Property LineBrokenRulesText As String
            Get
                If Me.m_LineBrokenRulesText Is Nothing Then
                    Me.m_LineBrokenRulesText = Me.m_Errors.GetBrokenRulesText
                End If
                Return Me.m_LineBrokenRulesText
            End Get
        End Property

        Public ReadOnly Property LineBrokenRules As FENSALIXBrokenRulesList
            Get
                Return Me.m_Errors
            End Get
        End Property

        Private m_DestinationName As String
        Private m_LineBrokenRulesText As String
        Private m_Errors As FENSALIXBrokenRulesList

        ''' <summary>
        ''' Keeps the given list itself as the entry's rule list, and later appends go into it.
        ''' </summary>
        Public Sub New(LineNumber As Integer, LineText As String, DestinationName As String, LineBrokenRules As FENSALIXBrokenRulesList)
            m_LineNumber = LineNumber
            Me.LineText = LineText
            m_DestinationName = DestinationName
            m_Errors = LineBrokenRules
        End Sub

        ''' <summary>
        ''' Maps the rules to a single level: None when the list is Nothing or has no rules, Warning
        ''' when it has only warnings, and Strict when it has any error.
        ''' </summary>
        Public ReadOnly Property LineErrorLevel As EnforcementLevel
            Get
                If Me.LineBrokenRules Is Nothing Then
                    Return EnforcementLevel.NoEnforcement
                ElseIf FENSALIXBrokenRulesList.GetRulesAreAllValid(Me.LineBrokenRules) Then
                    Return EnforcementLevel.NoEnforcement
                ElseIf FENSALIXBrokenRulesList.GetRulesAreAllValidAllowWarnings(Me.LineBrokenRules) Then
                    Return EnforcementLevel.WarningEnforcement
                Else
                    Return EnforcementLevel.StrictEnforcement
                End If

            End Get
        End Property

    End Class

End Class
