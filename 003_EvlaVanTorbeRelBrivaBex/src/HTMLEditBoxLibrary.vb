Imports mshtml
Public Class HTMLEditBoxLibrary

    ''' <summary>
    ''' Return the current value for this command, as a variant. 
    ''' If the command does not have an associated value the return value is null.
    ''' </summary>
    Public Shared Function QueryCommandValue(ByVal document As Object, ByVal CommandName As String) As Object
        ' Late-bound, so document can be any object exposing queryCommandValue; a missing member
        ' fails only at run time.
        Return document.queryCommandValue(CommandName)
    End Function

    ''' <summary>
    ''' Return the current value for this command, as a string. 
    ''' If the command does not have an associated value the return value is Nothing.
    ''' </summary>
    Public Shared Function QueryCommandValueToString(ByVal document As Object, ByVal CommandName As String) As String
        Dim o As Object
        o = QueryCommandValue(document, CommandName)
        ' Guards ToString against a command that has no associated value.
        If Not o Is Nothing Then
            Return o.ToString
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Indicates the state of this command.
    ''' True - if the command has been executed, 
    ''' False - if the command has not been executed. 
    ''' </summary>
    Public Shared Function QueryCommandState(ByVal document As Object, _
    ByVal CommandName As String) As Boolean
        Return CBool(document.queryCommandState(CommandName))
    End Function

    ''' <summary>
    ''' Indicates whether this command is enabled or not.
    ''' True - if the command is enabled.
    ''' False - if the command is disabled.
    ''' </summary>
    Public Shared Function QueryCommandEnabled(ByVal document As Object, _
    ByVal CommandName As String) As Boolean
        Return CBool(document.QueryCommandEnabled(CommandName))
    End Function


    ''' <summary>
    ''' The body is cast to Object so CreateTextRange binds late, because the IHTMLElement returned
    ''' by body does not declare it. This fails when the document has no body yet.
    ''' </summary>
    Public Shared Function BodyCreateTextRange(ByVal d As IHTMLDocument2) As IHTMLTxtRange
        ' return the text range object
        Return CType(CType(d.body, Object).CreateTextRange, IHTMLTxtRange)
    End Function

End Class
