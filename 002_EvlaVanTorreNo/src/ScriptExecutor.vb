' Runs PowerShell script text on the thread's default runspace, so variables and session state
' carry over between calls, and reports failures as a broken-rules list. Initialise stores the
' text and Execute hands it to ExecutePowerShellScript. That method first makes sure a usable
' default runspace exists by creating, opening or recreating it, then runs the script in a new
' pipeline and keeps the output in PowerShell_Results.
Imports System.Management.Automation.Runspaces
Imports System.Collections.ObjectModel
Imports System.Management.Automation
Imports EvlaVan.TorbeRel.VallaDor
Public Class ScriptExecutor
#Region "Constructors"

#End Region
#Region "Properties"

	Private _Script As String

	Protected Property Script() As String
		Get
			Return _Script
		End Get
		Set(ByVal value As String)
			_Script = value
		End Set
	End Property
	Protected m_PowerShell_Results As Collection(Of PSObject)

	''' <summary>
	''' Shared by all instances and cleared once acted on, so setting it makes only the next call
	''' start from a fresh runspace.
	''' </summary>
	Public Shared Property ShouldDisposePowershellDefaultRunSpace As Boolean = False

	Public ReadOnly Property PowerShell_Results() As Collection(Of PSObject)
		Get
			Return m_PowerShell_Results
		End Get
	End Property
#End Region
#Region "Methods"
	Public Sub Initialise(ByVal ScriptText As String)
		Script = ScriptText
	End Sub
	Public Overridable Function Execute() As FENSALIXBrokenRulesList
		Return ExecutePowerShellScript(Script)
	End Function
       Public Overridable Function ExecutePowerShellScript(ByVal strScript As String) As FENSALIXBrokenRulesList

           Dim BrokenRules As New FENSALIXBrokenRulesList

           Try
               If ShouldDisposePowershellDefaultRunSpace Then
                   DisposeDefaultRunSpace()
                   ShouldDisposePowershellDefaultRunSpace = False
               End If

               'To be executed in the same runspace as it is called to preseve the variables and session
               Try
                   If Runspace.DefaultRunspace Is Nothing Then
                       CreateOpenDefaultRunSpace()
                   Else
                       ' A runspace that was never opened is opened here; if opening fails it is
                       ' thrown away and replaced.
                       If (Runspace.DefaultRunspace.RunspaceStateInfo.State = RunspaceState.BeforeOpen) Then
                           Try
                               Runspace.DefaultRunspace.Open()
                           Catch exCreate As Exception
                               ReopenDefaultRunSpace()
                           End Try

                       Else
                           ' Any state other than Opened, such as Closed or Broken, leads to a
                           ' fresh runspace.
                           If (Runspace.DefaultRunspace.RunspaceStateInfo.State <> RunspaceState.Opened) Then
                               ReopenDefaultRunSpace()
                           End If
                       End If
                   End If

               Catch ex As Exception
                   ' The error is recorded before the rethrow; the outer handler then disposes the
                   ' runspace and returns the list with this entry.
                   BrokenRules.Add(ex.ToString())
                   Throw ex
               End Try

               Using scriptPipeline As Pipeline = Runspace.DefaultRunspace.CreatePipeline()

                   Try
                       scriptPipeline.Commands.AddScript(strScript)
                       ' If Invoke throws, results from an earlier call stay in place and the
                       ' error goes into the list.
                       m_PowerShell_Results = scriptPipeline.Invoke()

                   Catch ex As Exception
                       BrokenRules.Add(ex.ToString())
                   End Try
               End Using

           Catch ex As Exception
               DisposeDefaultRunSpace()
           End Try
           Return BrokenRules
       End Function
	Protected Overridable Sub DisposeDefaultRunSpace()
		If Runspace.DefaultRunspace IsNot Nothing Then
			Runspace.DefaultRunspace.Close()
			Runspace.DefaultRunspace.Dispose()
			Runspace.DefaultRunspace = Nothing
		End If
	End Sub
	Protected Overridable Sub ReopenDefaultRunSpace()
		DisposeDefaultRunSpace()
		CreateOpenDefaultRunSpace()
	End Sub
	Protected Overridable Sub CreateOpenDefaultRunSpace()
		Runspace.DefaultRunspace = RunspaceFactory.CreateRunspace()
		Runspace.DefaultRunspace.Open()
	End Sub
#End Region
End Class
