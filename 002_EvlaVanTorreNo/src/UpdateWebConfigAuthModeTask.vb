''' <summary>
''' Writes Windows or Forms, chosen by UseWinAuth, to the authentication mode attribute, then runs
''' the base XML update.
''' </summary>
Public Class UpdateWebConfigAuthModeTask
	Inherits UpdateXMLTask

#Region " PRIVATE MEMBERS "
	
#End Region
#Region "Constructors"
	Public Sub New()
		UseWinAuth = False
	End Sub
#End Region
#Region "Properties"
	Public Property UseWinAuth() As Boolean
#End Region
#Region "Methods"
	Public Overrides Sub ExecuteTask()
		'-decide mode
		Dim sMode As String = "Forms"
		If UseWinAuth Then sMode = "Windows"

		'-change the mode
		Call MyBase.ChangeSetting("configuration/system.web/authentication/@mode", sMode)

		'-do the base fucntionality
		Call MyBase.ExecuteTask()
	End Sub
	''' <summary>
	''' Calls made on this task are ignored; ExecuteTask reaches the base version through MyBase to
	''' record the mode.
	''' </summary>
	Public Overrides Sub ChangeSetting(xpath As String, value As String)
		'-do nothing
	End Sub
#End Region
End Class
