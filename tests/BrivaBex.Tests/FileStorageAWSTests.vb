Imports System.IO
Imports EvlaVan.TorbeRel.BrivaBex
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' The File Manager's third kind of storage, an AWS S3 bucket: here the S3-compatible server .ci/run starts (moto, on
''' localhost:4566), which the File library settings point the client at.
''' </summary>
<Collection("Screens")>
Public Class FileStorageAWSTests

    Private Const Server As String = "http://localhost:4566"
    Private Const Bucket As String = "brivabex-test-files"

    Public Sub New(Host As ScreenTests.ScreensHost)
    End Sub

    ''' <summary>The system settings read again, as the program's start reads them.</summary>
    Private Shared Sub ReadSettings()
        FENSALIXConfigLibrary.SetFENSALIXSettingsValues()
    End Sub

    ''' <summary>The AWS settings back to blank (as shipped) and read again.</summary>
    Private Shared Sub ClearSettings()
        AdminScreenFaultTests.Exec("UPDATE _CCC_SystemSettings SET Value = NULL WHERE Code LIKE 'AWS%'")
        ReadSettings()
    End Sub

    Private Shared Sub Click(c As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(c, {EventArgs.Empty})
        ScreenTests.Pump()
    End Sub

    Private Shared Sub CloseForm(f As Form)
        If Not f.IsDisposed Then f.Close()
        ScreenTests.Pump()
    End Sub

    ''' <summary>A setting of System Settings opened by a double-click on its row, its value typed, Save &amp; Close.</summary>
    Private Shared Sub SetSetting(Grid As FENSALIXWinDataGrid, Description As String, Value As String)
        AdminScreenFaultTests.DoubleClick(Grid, "Description", Description)
        Dim Details = Application.OpenForms.OfType(Of TorbeRelSettingsDetailsForm).Last()
        ExampleHostTests.Named(Details, "txtSetting").Text = Value
        DirectCast(ExampleHostTests.Named(Details.DetailsToolbar, "btnOK"), Button).PerformClick()
        ScreenTests.Pump()
    End Sub

    ''' <summary>
    ''' The AWS settings set on System Settings, and read as the program's start reads them, offer a new file's AWS
    ''' Bucket option; with a region AWS doesn't know it is not offered, and its tooltip names the region.
    ''' </summary>
    <Fact>
    Public Sub AWSBucket_OfferedOnceItsSettingsAreSetOnSystemSettings()
        Dim Settings = ScreenTests.OpenScreen(Of TorbeRelSettingsListForm)("System Settings")
        Dim Files As FENSALIXFileManager = Nothing
        Try
            Dim Grid = ScreenTests.Grid(Settings, "grdSystemSettings")
            For Each Setting In {"AWS S3 bucket that files are kept in=" & Bucket, "AWS S3 bucket region, e.g. eu-west-2=nowhere-1", "AWS S3 access key=test", "AWS S3 secret key=test"}
                SetSetting(Grid, Setting.Split("="c)(0), Setting.Split("="c)(1))
            Next
            ReadSettings()
            Files = ScreenTests.OpenScreen(Of FENSALIXFileManager)("File Manager")
            Dim Details = FileManagerTests.NewFile(Files)
            Assert.False(ExampleHostTests.Named(Details, "optAWSBucket").Enabled)
            Assert.Contains("The AWS bucket region 'nowhere-1' is not a known region.", DirectCast(ExampleHostTests.Named(Details, "FensalixTooltipAWS"), FENSALIXTooltip).Tooltip)
            CloseForm(Details)
            SetSetting(Grid, "AWS S3 bucket region, e.g. eu-west-2", "eu-west-2")
            ReadSettings()
            Details = FileManagerTests.NewFile(Files)
            Assert.True(ExampleHostTests.Named(Details, "optAWSBucket").Enabled)
            CloseForm(Details)
        Finally
            If Files IsNot Nothing Then Files.Close()
            Settings.Close()
            ClearSettings()
        End Try
    End Sub

    ''' <summary>The AWS settings pointing at the local server, set and read as a start reads them, and its bucket made.</summary>
    Private Shared Sub UseLocalServer()
        For Each Setting In {"AWSBucketName=" & Bucket, "AWSBucketRegion=us-east-1", "AWSAccessKey=test", "AWSSecretKey=test", "AWSServiceURL=" & Server}
            AdminScreenFaultTests.Exec("UPDATE _CCC_SystemSettings SET Value = '" & Setting.Split("="c)(1) & "' WHERE Code = '" & Setting.Split("="c)(0) & "'")
        Next
        ReadSettings()
        Using S3 = Client()
            S3.PutBucketAsync(Bucket).Wait()
        End Using
    End Sub

    ''' <summary>A client of the local server's own, as a user's S3 tool would be.</summary>
    Private Shared Function Client() As Amazon.S3.AmazonS3Client
        Return New Amazon.S3.AmazonS3Client("test", "test", New Amazon.S3.AmazonS3Config With {.ServiceURL = Server, .ForcePathStyle = True})
    End Function

    ''' <summary>
    ''' A file browsed on a new file's details, AWS Bucket picked, Save &amp; Close: the server has it in the bucket, and the
    ''' File Manager lists it with its name and size.
    ''' </summary>
    <Fact>
    Public Sub AWSBucket_FileBrowsedIsUploadedAndListedWithItsSize()
        Dim FilePath = Path.Combine(Path.GetTempPath(), "brivabex-aws-plan-" & Process.GetCurrentProcess().Id & ".bin")
        File.WriteAllBytes(FilePath, Enumerable.Range(0, 3000).Select(Function(i) CByte(i Mod 251)).ToArray())
        Dim Files As FENSALIXFileManager = Nothing
        Dim Details As FENSALIXFileDetailsForm = Nothing
        Try
            UseLocalServer()
            Files = ScreenTests.OpenScreen(Of FENSALIXFileManager)("File Manager")
            Click(Files.optShowAllFiles)
            Details = FileManagerTests.NewFile(Files)
            Click(ExampleHostTests.Named(Details, "optAWSBucket"))
            FileManagerTests.Browse(Details, FilePath)
            DirectCast(ExampleHostTests.Named(Details.DetailsToolbar, "btnOK"), Button).PerformClick()
            ScreenTests.Pump(1000)
            Dim Row = ScreenTests.GridValues(Files.grdFiles, "OriginalFileName").IndexOf(Path.GetFileName(FilePath))
            Assert.True(Row >= 0, "listed")
            Assert.Equal("3000", ScreenTests.GridValues(Files.grdFiles, "OriginalSize")(Row))
            Dim Saved As FENSALIX_FileDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_FileDataTable)()
            Dim View = FENSALIXDataViewDataSet.CreateDataView(Saved)
            View.Columns.AddAllColumns(False, False)
            View.Filters.SetColumnFilter(Saved.OriginalFileNameColumn, Path.GetFileName(FilePath))
            Saved.TableAdapter.Load(Saved, View)
            Using S3 = Client(), Kept = S3.GetObjectAsync(Bucket, Saved(0).AWSFileKey).Result, Copy As New MemoryStream()
                Kept.ResponseStream.CopyTo(Copy)
                Assert.Equal(File.ReadAllBytes(FilePath), Copy.ToArray())
            End Using
        Finally
            If Details IsNot Nothing Then CloseForm(Details)
            If Files IsNot Nothing Then Files.Close()
            ClearSettings()
        End Try
    End Sub

    ''' <summary>
    ''' A file kept in the bucket (saved as the details form saves it, its bytes in the bucket only), selected in the File
    ''' Manager and opened with its Open... button: it is read back from the bucket and written out to be opened, the same
    ''' bytes. No program opens a file on this machine (no desktop), so the shell's refusal follows, and is closed.
    ''' </summary>
    <Fact>
    Public Sub AWSBucket_FileOpenedIsReadBackFromTheBucket()
        Dim Name = "brivabex-aws-minutes-" & Process.GetCurrentProcess().Id & ".txt"
        Dim FilePath = Path.Combine(Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "brivabex-aws")).FullName, Name)
        File.WriteAllText(FilePath, "Minutes of the meeting kept in the bucket")
        Dim Opened = Path.Combine(FENSALIXTempFilesLibrary.GetEffectiveTempFileDirectory(), Name)
        File.Delete(Opened)
        Dim Files As FENSALIXFileManager = Nothing
        Try
            UseLocalServer()
            Dim Kept As FENSALIX_FileDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_FileDataTable)()
            Dim Row = Kept.NewRow(FilePath, False, FileStorageType.AWSBucket)
            Row.File = Nothing
            Kept.AddRow(Row)
            Kept.TableAdapter.Save(Kept)
            Files = ScreenTests.OpenScreen(Of FENSALIXFileManager)("File Manager")
            Click(Files.optShowAllFiles)
            Files.grdFiles.WaitForDataToLoad()
            ScreenTests.Click(Files.grdFiles, "OriginalFileName", Name)
            Files.btnCmdOpen.PerformClick()
            ScreenTests.Pump()
            Assert.Equal(File.ReadAllBytes(FilePath), File.ReadAllBytes(Opened))
        Finally
            For Each Refusal In Application.OpenForms.OfType(Of FENSALIXExceptionMessage).ToList()
                Assert.Contains("StartWithShellExecuteEx", ExampleHostTests.ShownText())
                Refusal.Close()
            Next
            If Files IsNot Nothing Then Files.Close()
            ClearSettings()
        End Try
    End Sub

    ''' <summary>
    ''' A file kept in the bucket, selected in the File Manager, Delete… and Confirm Delete: its row and the bucket's object
    ''' are gone (the object went, then the delete threw and left the row naming it).
    ''' </summary>
    <Fact>
    Public Sub AWSBucket_FileDeletedLeavesTheBucket()
        Dim FilePath = Path.Combine(Path.GetTempPath(), "brivabex-aws-old-" & Process.GetCurrentProcess().Id & ".txt")
        File.WriteAllText(FilePath, "An old file kept in the bucket")
        Dim Files As FENSALIXFileManager = Nothing
        Try
            UseLocalServer()
            Dim Kept As FENSALIX_FileDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_FileDataTable)()
            Dim Row = Kept.NewRow(FilePath, False, FileStorageType.AWSBucket)
            Kept.AddRow(Row)
            Kept.TableAdapter.Save(Kept)
            Files = ScreenTests.OpenScreen(Of FENSALIXFileManager)("File Manager")
            Click(Files.optShowAllFiles)
            Files.grdFiles.WaitForDataToLoad()
            ScreenTests.Click(Files.grdFiles, "OriginalFileName", Path.GetFileName(FilePath))
            FileManagerTests.Delete(Files.grdFiles, "Confirm &Delete")
            Assert.DoesNotContain(Path.GetFileName(FilePath), ScreenTests.GridValues(Files.grdFiles, "OriginalFileName"))
            Assert.Equal(0L, Convert.ToInt64(CCCSQLUpgradeLibrary.ExecSQLDataTableCore("SELECT COUNT(*) FROM _CCC_File WHERE FileID = '" & Row.FileID.ToString() & "'", FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo, "", Nothing).Rows(0)(0)))
            Using S3 = Client()
                Assert.Equal(0, S3.ListObjectsAsync(Bucket).Result.S3Objects.Where(Function(o) o.Key = Row.AWSFileKey).Count())
            End Using
        Finally
            If Files IsNot Nothing Then Files.Close()
            ClearSettings()
        End Try
    End Sub

End Class
