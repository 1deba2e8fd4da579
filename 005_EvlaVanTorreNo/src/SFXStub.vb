Imports Ionic.Zip
Imports System.Reflection
Imports System.IO

Public Class SFXStub

    <STAThread()> _
    Public Shared Sub main()
        ' These handlers must be attached before Unpack runs, because Unpack uses Ionic.Zip types
        ' and that library is served from resources.
        AddHandler System.AppDomain.CurrentDomain.AssemblyResolve, AddressOf Resolver
        AddHandler System.AppDomain.CurrentDomain.UnhandledException, AddressOf UnhandledException
        Unpack()
    End Sub

    Private Shared Sub UnhandledException(ByVal sender As Object, ByVal e As UnhandledExceptionEventArgs)
        Dim ex As Exception = DirectCast(e.ExceptionObject, Exception)
        Windows.Forms.MessageBox.Show(ex.ToString)
    End Sub

    ''' <summary>
    ''' This Resolver substitutes the Ionic.Zip assembly from the resources 
    ''' in the running executable, for the Ionic.Zip 
    ''' assembly regularly found on disk.
    ''' </summary>
    ''' <param name="sender">irrelevant here</param>
    ''' <param name="args">includes the Name of the assembly to resolve</param>
    ''' <returns>the loaded assembly</returns>
    Private Shared Function Resolver(ByVal sender As Object, ByVal args As ResolveEventArgs) As Reflection.Assembly

        ' Only Ionic.Zip is loaded from resources; any other unresolved assembly fails here.
        If (Not args.Name.Contains("Ionic.Zip") AndAlso Not args.Name.StartsWith("DotNetZip,")) Then
            Throw New Exception("Cannot resolve assembly " & args.Name)
        End If

        Dim a As Assembly = Reflection.Assembly.GetExecutingAssembly()
        If a Is Nothing Then Throw New Exception("GetExecutingAssembly returns null.")

        Dim s As IO.Stream = Nothing
        Dim name As String
        For Each name In a.GetManifestResourceNames()
            If name.Contains("Ionic.Zip") Then
                s = a.GetManifestResourceStream(name)
            End If
        Next
        If s Is Nothing Then Throw New Exception("Cannot find Ionic.dll in resources")

        ' The buffer is sized to the whole resource so the library loads from memory in one piece.
        Dim block(s.Length - 1) As Byte
        If block Is Nothing Then Throw New Exception(String.Format("Cannot allocated buffer of length({0}).", s.Length))
        s.Read(block, 0, block.Length)

        Dim b As Assembly = Reflection.Assembly.Load(block)
        If b Is Nothing Then Throw New Exception("Assembly.Load(block) returns null")

        Return b

    End Function

    ''' <summary>
    ''' Extracts to a temp folder named after this executable, runs the first EXE, hands back its
    ''' exit code, and deletes the folder even when starting fails.
    ''' </summary>
    Private Shared Sub Unpack()
        'Load the zip file from inside the current executable
        Dim zip As ZipFile = ZipFile.Read(File.OpenRead(System.Reflection.Assembly.GetExecutingAssembly.Location))

        'This is the directory where we will extract the zip archive to
        Dim ExtractionPath As String = IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, IO.Path.GetFileNameWithoutExtension(Reflection.Assembly.GetExecutingAssembly.Location))

        'If the folder where we plan to extract already exists (maybe from a previous run), let's try to delete it.
        'If we can't, nevermind, we'll extract and overwrite what ever is in there anyway
        If IO.Directory.Exists(ExtractionPath) Then
            Try
                IO.Directory.Delete(ExtractionPath, True)
            Catch ex As Exception
            End Try

        End If

        'Process command line parameters by passing them along to the executable we will start later.
        Dim cmdLine As String = """" & Reflection.Assembly.GetExecutingAssembly.Location & """"
        ' The child's arguments begin with this launcher's quoted path, followed by our own
        ' arguments joined by single spaces.
        For Each s As String In My.Application.CommandLineArgs
            cmdLine = cmdLine & " " & s
        Next

        Dim ProgressForm As SFXProgress = Nothing
        If Not cmdLine.Contains("/silent") Then 'If the user specifies /silent, do not show progress dialog
            ProgressForm = New SFXProgress()
            ProgressForm.SetupProgressBar(zip.Entries.Count)
            ProgressForm.Show()
        End If


        Try
            If Not ProgressForm Is Nothing Then AddHandler zip.ExtractProgress, AddressOf ProgressForm.UpdateProgress
            ' OverwriteSilently covers any leftovers that the earlier delete could not remove.
            zip.ExtractAll(ExtractionPath, ExtractExistingFileAction.OverwriteSilently)
        Catch ex As Exception
            If Not ProgressForm Is Nothing Then RemoveHandler zip.ExtractProgress, AddressOf ProgressForm.UpdateProgress
            Throw New Exception("Could not extract from archive." + ex.Message, ex)
        End Try

        zip.Dispose()

        'Find the _first_ EXE in the user specified archive.
        'If there is no EXE at the root of the archive, search in subdirectories as well.
        If My.Computer.FileSystem.GetFiles(ExtractionPath, FileIO.SearchOption.SearchAllSubDirectories, "*.exe").Count = 0 Then
            Throw New Exception("Zip archive does not contain EXE")
        End If

        Dim ExecutableToRun As String
        ' An EXE at the top level wins; otherwise the first one found in subdirectories is used.
        If My.Computer.FileSystem.GetFiles(ExtractionPath, FileIO.SearchOption.SearchTopLevelOnly, "*.exe").Count > 0 Then
            ExecutableToRun = My.Computer.FileSystem.GetFiles(ExtractionPath, FileIO.SearchOption.SearchTopLevelOnly, "*.exe").Item(0)
        Else
            ExecutableToRun = My.Computer.FileSystem.GetFiles(ExtractionPath, FileIO.SearchOption.SearchAllSubDirectories, "*.exe").Item(0)
        End If

        Dim p As Process = Nothing

        Try
            'Start our executable and pass on our command line arguments
            p = New Process()
            p.StartInfo.FileName = ExecutableToRun
            p.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            p.StartInfo.Arguments = cmdLine.Trim
            p.Start()

            ' The dialog stays up until the child is ready for input. A child without a message
            ' loop makes WaitForInputIdle throw, which is reported as "Could not start".
            ' Mono never reports input idle: there the dialog stays until the child exits.
            While Not p.HasExited AndAlso Not p.WaitForInputIdle()
                Threading.Thread.Sleep(100)
            End While

            'Close progress dialog
            If Not ProgressForm Is Nothing Then
                ProgressForm.Close()
            End If

            'Wait for our executable to complete, then exit with the same ExitCode as the executable returned.
            p.WaitForExit()
            ' Setting ExitCode makes this process return the child's code when main returns.
            Environment.ExitCode = p.ExitCode 'This is how you exit with an ExitCode from a windows forms app.
            p.Close()
            GC.Collect() 'This works around a bug in .net where the object sometimes isn't fully closed yet. Thread.Sleep helps too.
            Threading.Thread.Sleep(1000)

        Catch ex As Exception
            Throw New Exception("Could not start " & ExecutableToRun)
        Finally
            'Clean up
            Try
                ' This runs whether or not the child started; delete failures are ignored so they
                ' do not replace the outcome.
                IO.Directory.Delete(ExtractionPath, True)
            Catch ex As Exception

            End Try
        End Try


    End Sub
End Class
