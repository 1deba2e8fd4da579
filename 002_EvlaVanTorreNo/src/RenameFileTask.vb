Imports System.IO
Public Class RenameFileTask
	Inherits baseInstallTask

#Region " PRIVATE MEMBERS "
	Protected m_OldFilename As String
	Protected m_NewFilename As String
#End Region
#Region "Constructors"

#End Region
#Region "Properties"
	Public Property OldFilename() As String
		Get
			Return m_OldFilename
		End Get
		Set(value As String)
			m_OldFilename = value
		End Set
	End Property
	Public Property NewFilename() As String
		Get
			Return m_NewFilename
		End Get
		Set(value As String)
			m_NewFilename = value
		End Set
	End Property
#End Region
#Region "Methods"
	Public Overrides Sub ExecuteTask()
		' Names differing only in case count as the same file and are left alone. Otherwise, when the
		' old file is present, an existing target is deleted first, because File.Move will not overwrite.
		If Not m_NewFilename.Equals(m_OldFilename, StringComparison.OrdinalIgnoreCase) Then
			'-delete the new file if it already exists and the old file is there to replace it
			If File.Exists(m_OldFilename) AndAlso File.Exists(m_NewFilename) Then
				File.Delete(m_NewFilename)
			End If

			'-rename old file to new file
			File.Move(m_OldFilename, m_NewFilename)
		End If
	End Sub
#End Region
End Class
