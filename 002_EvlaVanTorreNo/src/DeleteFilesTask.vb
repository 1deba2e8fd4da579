''' <summary>
''' Collects file paths through DeleteFile and deletes them in order when ExecuteTask runs, skipping
''' any that do not exist; a failed delete stops the run with a wrapped exception unless
''' IgnoreErrors is set.
''' </summary>
Public Class DeleteFilesTask
	Inherits baseInstallTask

#Region " PRIVATE MEMBERS "
	Protected m_IgnoreErrors As Boolean = False
	Protected m_FilePaths As New List(Of String)
	
#End Region
#Region "Constructors"

#End Region
#Region "Properties"
	Public Property IgnoreErrors() As Boolean
		Get
			Return m_IgnoreErrors
		End Get
		Set(value As Boolean)
			m_IgnoreErrors = value
		End Set
	End Property
#End Region
#Region "Methods"
	Public Overridable Sub DeleteFile(FilePath As String)
		m_FilePaths.Add(FilePath)
	End Sub
	Public Overrides Sub ExecuteTask()
		For Each sFilePath As String In m_FilePaths
			If IO.File.Exists(sFilePath) Then
				Try
					IO.File.Delete(sFilePath)
				Catch ex As Exception
					' When errors are ignored the loop carries on; otherwise files already deleted
					' stay deleted and later paths are not tried.
					If Not IgnoreErrors Then
						Throw New TorbeRel.VallaDor.FENSALIXTechnicalException(String.Concat("Error deleting file ", sFilePath, ". ", ex.ToString), ex)
					End If
				End Try
			End If
		Next
	End Sub
#End Region
End Class
