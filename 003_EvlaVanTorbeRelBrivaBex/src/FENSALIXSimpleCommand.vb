' Command that runs a parameterless delegate. The constructor passes name, description, icon and
' shortcut keys to the base, keeps the routine, and ExecuteCore calls that routine, ignoring the
' control.
Imports EvlaVan.TorbeRel.VallaDor
Public Class FENSALIXSimpleCommand
    Inherits CCCbaseCommand

    Public Delegate Sub RoutineToRun()

    Public Sub New(ByVal CommandName As String, ByVal CommandDescription As String, ByVal Icon As System.Drawing.Image, ByVal RoutineToRun As RoutineToRun, ByVal ParamArray ShortCutKeys() As Keys)
        SetProperties(CommandName, CommandDescription, Icon, ShortCutKeys)
        m_RoutineToRun = RoutineToRun
    End Sub

    Private m_RoutineToRun As RoutineToRun

    Protected Overloads Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)
        m_RoutineToRun()
    End Sub

End Class
