''' <summary>
''' Base for install steps: each subclass does its work in ExecuteTask, using the settings in Vars,
''' RootDir and Description, and can report progress through OnUpdateProgress, which raises
''' UpdateProgress with the task itself as sender. Because the class is MustInherit, it is created
''' only through a subclass.
''' </summary>
Public MustInherit Class baseInstallTask



#Region " EVENTS "

    Public Delegate Sub UpdateProgressEventHandler(ByVal sender As Object, ByVal e As InstallTaskUpdateProgressEventArgs)

    Public Event UpdateProgress As UpdateProgressEventHandler


#End Region


#Region " PRIVATE MEMBERS "

	Protected m_Description As String
	Protected m_Vars As InstallVariables
	Protected m_RootDir As String


#End Region

	Protected Sub New()

		'NOOP
	End Sub

#Region " PROPERTIES "

	Public Property Description() As String
		Get
			Return m_Description
		End Get
		Set(value As String)
			m_Description = value
		End Set
	End Property

	Public Property Vars() As InstallVariables
		Get
			Return m_Vars
		End Get
		Set(value As InstallVariables)
			m_Vars = value
		End Set
	End Property

	Public Property RootDir() As String
		Get
			Return m_RootDir
		End Get
		Set(value As String)
			m_RootDir = value
		End Set
	End Property
#End Region
#Region "Methods"

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Must be overriden in descendant class.
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public MustOverride Sub ExecuteTask()

	''' <summary>
	''' With no handlers attached, raising the event does nothing, so subclasses may call this
	''' freely.
	''' </summary>
	Protected Overridable Sub OnUpdateProgress(e As InstallTaskUpdateProgressEventArgs)
		RaiseEvent UpdateProgress(Me, e)
	End Sub
#End Region
End Class
