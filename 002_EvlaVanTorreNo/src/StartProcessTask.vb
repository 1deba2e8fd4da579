Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Runs an executable in a hidden window and waits for it to finish.
''' </summary>
Public Class StartProcessTask
  Inherits baseInstallTask

#Region " Public Properites "

  Protected m_PathToEXE As String
  Protected m_Args As String

  Public Property PathToEXE() As String
    Get
      Return m_PathToEXE
    End Get
    Set(ByVal value As String)
      m_PathToEXE = value
    End Set
  End Property

  Public Property Args() As String
    Get
      Return m_Args
    End Get
    Set(ByVal value As String)
      m_Args = value
    End Set
  End Property

#End Region

#Region " Public Methods "

  ''' <summary>
  ''' Execute the StartProcessTask
  ''' </summary>
  Public Overrides Sub ExecuteTask()

    Try
      Dim proc As New Process
      proc.StartInfo.FileName = m_PathToEXE
      proc.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
      If Not Args Is Nothing Then
        ' Single quotes become double quotes so that paths with spaces can be quoted, e.g. 'C:\a
        ' b' becomes "C:\a b".
        proc.StartInfo.Arguments = Args.Trim.Replace("'", """")
      End If
      proc.Start()
      ' Wait for the command to Exit
      proc.WaitForExit()
      ' A non-zero exit code is treated like a start failure and surfaces as a
      ' FENSALIXTechnicalException that gives the command line.
      If proc.ExitCode <> 0 Then
        proc.Close()
        Throw New Exception
      End If
      proc.Close()
      GC.Collect()
      System.Threading.Thread.Sleep(1000) ' Sleep a second to ensure PCM Full is released by the OS
    Catch
      Throw New FENSALIXTechnicalException("Error executing " & m_PathToEXE & " " & If(Args, "").Trim.Replace("'", """"))
    End Try

  End Sub

#End Region

End Class
