' Shrinks one named database through the server held in Vars, leaving the requested percentage of
' free space.
Imports EvlaVan.TorbeRel.VallaDor

Public Class ShrinkDatabaseTask
  Inherits baseInstallTask

#Region " Public Properites "
  Protected m_Database As String = ""

  Public Property Database() As String
    Get
      Return m_Database
    End Get
    Set(ByVal value As String)
      m_Database = value
    End Set
  End Property

  Protected m_PercentFreeSpace As Integer


  Public Property PercentFreeSpace() As Integer
    Get
      Return m_PercentFreeSpace
    End Get
    Set(ByVal value As Integer)
      m_PercentFreeSpace = value
    End Set
  End Property

#End Region

  ''' <summary>
  ''' Execute the ShrinkDB task
  ''' </summary>
  Public Overrides Sub ExecuteTask()

    ' Any failure is written to the event log and not rethrown, so a failed shrink does not stop
    ' the task sequence.
    Try
      Vars.Server.Databases.Item(m_Database).Shrink(m_PercentFreeSpace, Microsoft.SqlServer.Management.Smo.ShrinkMethod.Default)
    Catch ex As Exception
      FENSALIXApplicationLoggingLibrary.WriteExceptionToEventLog(ex, "Error executing the Shrink Database task")
    End Try


  End Sub


End Class
