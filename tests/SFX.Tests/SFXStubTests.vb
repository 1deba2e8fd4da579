Public Class SFXStubTests

    Private ReadOnly Bin As String = AppDomain.CurrentDomain.BaseDirectory
    Private ReadOnly WorkDir As String = Path.Combine(Path.GetTempPath(), "sfxtest-" & Guid.NewGuid().ToString("N"))
    Private StdErr As String

    ' Packs the given files with SFXBuild.exe, then runs the Setup.exe it wrote, alone in its folder, under Mono.
    Private Function PackAndRun(files As String(), ParamArray args As String()) As Integer
        Dim folder As String = Path.Combine(WorkDir, "pack")
        Directory.CreateDirectory(folder)
        For Each f As String In files
            File.Copy(Path.Combine(Bin, f), Path.Combine(folder, f))
        Next
        Assert.Equal(0, Run(Path.Combine(Bin, "SFXBuild.exe") & " """ & folder & """ """ & Setup & """"))
        Return Run("""" & Setup & """ " & String.Join(" ", args))
    End Function

    Private ReadOnly Property Setup As String
        Get
            Return Path.Combine(WorkDir, "SFXTestSetup.exe")
        End Get
    End Property

    Private Function Run(arguments As String) As Integer
        Dim psi As New Diagnostics.ProcessStartInfo("mono", arguments)
        psi.UseShellExecute = False
        psi.RedirectStandardError = True
        psi.WorkingDirectory = WorkDir
        psi.EnvironmentVariables.Remove("DISPLAY")
        Using p As Diagnostics.Process = Diagnostics.Process.Start(psi)
            StdErr = p.StandardError.ReadToEnd()
            p.WaitForExit()
            Return p.ExitCode
        End Using
    End Function

    <Fact>
    Public Sub SetupRunsTheFirstExeWithItsOwnPathThenCleansUp()
        Dim code As Integer = PackAndRun({"SFXChild.exe"}, "/silent", "one", "two")

        Assert.Equal(7, code)
        Assert.Equal(Setup & "|/silent|one|two", File.ReadAllText(Path.Combine(WorkDir, "child-args.txt")))
        Assert.False(Directory.Exists(Path.Combine(Path.GetTempPath(), "SFXTestSetup")))
    End Sub

    <Fact>
    Public Sub ArchiveWithoutExeIsRefused()
        Dim code As Integer = PackAndRun({"SFXBuild.pdb"}, "/silent")

        Assert.NotEqual(0, code)
        Assert.Contains("Zip archive does not contain EXE", StdErr)
    End Sub
End Class
