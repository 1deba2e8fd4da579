''' <summary>
''' Wraps a script failure, naming the script and repeating the inner error's message while keeping
''' it as InnerException.
''' </summary>
Public Class ExecuteScriptException
    Inherits ApplicationException

    Public Sub New(ByVal ScriptName As String, ByVal innerException As System.Exception)
        MyBase.New("Error executing script '" & ScriptName & "'" & vbCrLf & "Error - " & innerException.Message, innerException)

    End Sub

End Class
