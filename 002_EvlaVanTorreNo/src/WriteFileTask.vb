Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Writes Contents to Filename, creating the directory first.
''' </summary>
Public Class WriteFileTask
  Inherits baseInstallTask

#Region " Public Properites "

  ' Path of the file to create. Should contain a full path, e.g. '$FENSALIXRoot/Startup/Crystal/MyReports/GeneralInfo/ShowGeneralInfo.rpt'
  Protected m_Filename As String
  Public Property Filename() As String
    Get
      Return m_Filename
    End Get
    Set(ByVal value As String)
      m_Filename = value
    End Set
  End Property

  ' Contents of the file that we will create.
  Protected m_Contents As String
  Public Property Contents() As String
    Get
      Return m_Contents
    End Get
    Set(ByVal value As String)
      m_Contents = value
    End Set
  End Property

#End Region

#Region " Class Variables "

#End Region

#Region " Constructor "

#End Region

#Region " Public Properties "

#End Region

#Region " Public Methods "

  ''' <summary>
  ''' Execute the WriteFileTask task
  ''' </summary>
  Public Overrides Sub ExecuteTask()

    ' Check to see if the destination directory exists. If not, create it
    If IO.Directory.Exists(IO.Path.GetDirectoryName(m_Filename)) = False Then
      ' CreateDirectory also creates any missing parent directories.
      IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(m_Filename))
    End If

    ' Write the contents to the file
    IO.File.WriteAllText(m_Filename, m_Contents)

  End Sub

#End Region


End Class
