Imports System.Runtime.InteropServices

''' <summary>
''' Hands files to the shell: opens, edits or prints them with the program the system associates
''' with their type. Spelt CCCShellLibrary by some callers: the same class.
''' </summary>
Public Class FENSALIXShellLibrary

    ''' <summary>
    ''' With ShowErrorMessage a failure is shown to the user; without it the exception goes back
    ''' to the caller.
    ''' </summary>
    Public Shared Sub OpenFile(ByVal FileName As String, Optional ByVal ShowErrorMessage As Boolean = True)
        StartVerb(FileName, "open", ShowErrorMessage)
    End Sub

    Public Shared Sub EditFile(ByVal FileName As String, Optional ByVal ShowErrorMessage As Boolean = True)
        StartVerb(FileName, "edit", ShowErrorMessage)
    End Sub

    Public Shared Sub OpenFileWith(ByVal FileName As String)
        StartVerb(FileName, "openas", True)
    End Sub

    Public Shared Sub PrintFile(ByVal FileName As String)
        StartVerb(FileName, "print", False)
    End Sub

    ''' <summary>
    ''' Tells the user the file could not be printed and asks whether to open it instead.
    ''' </summary>
    Public Shared Function ShowCannotPrintMessage(ByVal ex As Exception, ByVal ParentForm As Form, ByVal ParentControl As Control) As Boolean
        Return FENSALIXMessagePresentation.ShowAskQuestion("The file could not be printed: " & ex.Message & Environment.NewLine & "Open it instead?", "Cannot Print", ParentForm, ParentControl)
    End Function

    Protected Shared Sub StartVerb(ByVal FileName As String, ByVal Verb As String, ByVal ShowErrorMessage As Boolean)
        Try
            Dim psi As New ProcessStartInfo(FileName)
            psi.UseShellExecute = True
            If Verb <> "open" Then psi.Verb = Verb
            Process.Start(psi)
        Catch ex As Exception
            If ShowErrorMessage Then
                FENSALIXMessagePresentation.ShowExceptionMessage(ex, Nothing, Nothing)
            Else
                Throw
            End If
        End Try
    End Sub

    <DllImport("shell32.dll", CharSet:=CharSet.Unicode, PreserveSig:=False)>
    Private Shared Sub SetCurrentProcessExplicitAppUserModelID(ByVal AppID As String)
    End Sub

    ''' <summary>
    ''' Groups the application's windows under its own ID where the system supports it.
    ''' </summary>
    Public Shared Sub SetApplicationIDIfPossible()
        Try
            SetCurrentProcessExplicitAppUserModelID(Application.CompanyName & "." & Application.ProductName)
        Catch ex As Exception
            ' Not available on this system.
        End Try
    End Sub

End Class
