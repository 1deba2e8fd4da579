' Provides a panel that lists messages in a rich text box, each in bold and coloured by its type.
' Broken rules map to error lines when strictly enforced and to warning lines otherwise. The
' one-argument overload replaces the current list.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXErrorPanel
    Inherits BrivaBex.CCCbaseSystemUserControl

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

#Region " Code to add Errors "

    ''' <summary>
    ''' Returns through ByRef the text length before and after the append. Each entry is followed by
    ''' a blank line.
    ''' </summary>
    Private Sub AddLine(ByVal Text As String, ByRef LineStart As Integer, ByRef LineEnd As Integer)
        LineStart = Me.RichTextBoxErrors.Text.Length
        Me.RichTextBoxErrors.AppendText(Text + vbCrLf + vbCrLf)
        LineEnd = Me.RichTextBoxErrors.Text.Length - 1
    End Sub

    ''' <summary>
    ''' Any type other than success or warning falls through to red, so TypeError gives Red.
    ''' </summary>
    Private Function GetColourForErrorType(ByVal ErrorType As FENSALIXErrorPanelErrorType) As Color
        If ErrorType = FENSALIXErrorPanelErrorType.TypeSuccess Then
            Return Color.Green
        ElseIf ErrorType = FENSALIXErrorPanelErrorType.TypeWarning Then
            Return Color.Orange
        Else
            Return Color.Red
        End If
    End Function

    Public Sub AddErrorLine(ByVal Text As String, ByVal ErrorType As FENSALIXErrorPanelErrorType)
        Dim LineStart, LineEnd As Integer
        Me.AddLine(Text, LineStart, LineEnd)
        ' Selects from the new entry's start so the colour and bold font apply to it. DeselectAll
        ' then stops the next append from taking on that formatting.
        Me.RichTextBoxErrors.Select(LineStart, LineEnd)
        Me.RichTextBoxErrors.SelectionColor = Me.GetColourForErrorType(ErrorType)
        Me.RichTextBoxErrors.SelectionFont = New Font(Me.Font, FontStyle.Bold)
        Me.RichTextBoxErrors.DeselectAll()
    End Sub

#End Region

#Region " Clear all Errors "

    Public Sub ClearAllErrors()
        Me.RichTextBoxErrors.Clear()
    End Sub

#End Region

#Region " FENSALIXBrokenRules "

    Public Enum FENSALIXErrorPanelErrorType As Integer
        TypeError
        TypeWarning
        TypeSuccess
    End Enum

    Public Sub AddBrokenRulesToList(ByVal BrokenRules As VallaDor.FENSALIXBrokenRulesList)
        Me.AddBrokenRulesToList(BrokenRules, True)
    End Sub

    ''' <summary>
    ''' Fails on a Nothing list before anything is cleared, so existing messages survive a bad call.
    ''' </summary>
    Public Sub AddBrokenRulesToList(ByVal BrokenRules As FENSALIXBrokenRulesList, ByVal OverwriteCurrentErrors As Boolean)
        VallaDor.CCCCheck.CheckNotNothing(BrokenRules, "BrokenRules")
        If OverwriteCurrentErrors Then
            Me.ClearAllErrors()
        End If
        For Each r As FENSALIXBrokenRule In BrokenRules
            If (r.RuleEnforcementLevel = VallaDor.EnforcementLevel.StrictEnforcement) Then
                Me.AddErrorLine(r.Description, FENSALIXErrorPanelErrorType.TypeError)
            Else
                Me.AddErrorLine(r.Description, FENSALIXErrorPanelErrorType.TypeWarning)
            End If
        Next
    End Sub

#End Region

End Class
