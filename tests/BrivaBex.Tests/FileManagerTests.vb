Imports System.IO
Imports System.Reflection
Imports EvlaVan.TorbeRel.BrivaBex
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' The File Manager's files as a user adds them: New… on its New… button's list opens a new file's details, Browse…
''' picks a file from disk, Save &amp; Close stores it and the list shows it with its name and size; a file double-clicked
''' shows its details and what uses it; a file selected is deleted once confirmed; an error while a new file's details open
''' can be answered; a file not picked is refused and its sound ends.
''' </summary>
<Collection("Screens")>
Public Class FileManagerTests
    Implements IDisposable

    Public Sub New(Host As ScreenTests.ScreensHost)
    End Sub

    ''' <summary>The File Manager closed and the files and attachments this class made gone, as the other screen tests find them.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Application.OpenForms.OfType(Of FENSALIXFileManager)().ToList().ForEach(Sub(f) f.Close())
        ScreenTests.Pump()
        AdminScreenFaultTests.Exec("DELETE FROM _CCC_RecordAttachment WHERE RowDescription LIKE 'brivabex-file-%'")
        AdminScreenFaultTests.Exec("DELETE FROM _CCC_Envelope_Attachment")
        AdminScreenFaultTests.Exec("DELETE FROM _CCC_File WHERE OriginalFileName LIKE 'brivabex-file-%'")
    End Sub

    ''' <summary>A file of that name and size in the temp folder.</summary>
    Private Shared Function WriteFile(Name As String, Size As Integer) As String
        Dim FilePath As String = Path.Combine(Path.GetTempPath(), Name)
        File.WriteAllBytes(FilePath, Enumerable.Repeat(CByte(65), Size).ToArray())
        Return FilePath
    End Function

    ''' <summary>The File Manager opened from the Screens menu, All Files picked.</summary>
    Private Shared Function OpenFiles() As FENSALIXFileManager
        Dim Files = ScreenTests.OpenScreen(Of FENSALIXFileManager)("File Manager")
        DirectCast(ExampleHostTests.Named(Files, "optShowAllFiles"), FENSALIXRadioButton).Checked = True
        ScreenTests.Pump()
        Return Files
    End Function

    ''' <summary>New… picked from the list the File Manager's New… button drops; the new file's details, if they opened.</summary>
    Friend Shared Function NewFile(Files As FENSALIXFileManager) As FENSALIXFileDetailsForm
        Dim Add = DirectCast(ExampleHostTests.Named(Files, "btnAddCmd"), Janus.Windows.EditControls.UIButton)
        Add.PerformClick()
        ScreenTests.Pump()
        Dim Menu = DirectCast(GetType(Janus.Windows.UI.CommandBars.UIContextMenu).GetField("m_Strip", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Add.DropDownContextMenu), ContextMenuStrip)
        Menu.Items.Cast(Of ToolStripItem).First(Function(i) i.Text = "New...").PerformClick()
        ScreenTests.Pump(1000)
        Return Application.OpenForms.OfType(Of FENSALIXFileDetailsForm).LastOrDefault()
    End Function

    ''' <summary>The Browse… button's file dialog answered: the file's path typed as its name, then Open.</summary>
    Friend Shared Sub Browse(Details As FENSALIXFileDetailsForm, Source As String)
        ScreenTests.Answer(Sub() DirectCast(ExampleHostTests.Named(Details, "btnBrowse"), IButtonControl).PerformClick(),
                           ExampleHostTests.FileDialogForm, Sub(d) ExampleHostTests.AnswerFileDialog(d, Source))
    End Sub

    ''' <summary>The grid's Delete… button clicked on the selected file, the confirmation answered with that button.</summary>
    Friend Shared Sub Delete(Grid As FENSALIXWinDataGrid, Answer As String)
        ScreenTests.Answer(Sub() DirectCast(ExampleHostTests.Named(Grid, "btnDelete"), Button).PerformClick(),
                           GetType(FENSALIXCustomDialogMessage), Sub(f) FENSALIXFormLibrary.GetAllChildControls(Of Button)(f, True).First(Function(b) b.Text = Answer).PerformClick())
        ScreenTests.Pump()
    End Sub

    ''' <summary>New… opens File Details (New) with no error window (it opened behind one: Type mismatch).</summary>
    <Fact>
    Public Sub NewFile_OpensItsDetailsWithNoError()
        Dim Errors = Application.OpenForms.OfType(Of FENSALIXExceptionMessage).Count()
        Dim Files = OpenFiles()
        Dim Details = NewFile(Files)
        Assert.Equal(Errors, Application.OpenForms.OfType(Of FENSALIXExceptionMessage).Count())
        Assert.Equal("File Details (New)", Details.Text)
        Details.CancelCommand.Execute(Details)
    End Sub

    ''' <summary>
    ''' A file picked with Browse… (its path typed in the dialog) and saved with Save &amp; Close is stored in the database
    ''' and listed with its name and size, as is a second one.
    ''' </summary>
    <Fact>
    Public Sub BrowsedFile_IsSavedAndListedWithItsNameAndSize()
        Dim Files = OpenFiles()
        For Each Added In {New With {.Name = "brivabex-file-plan.txt", .Size = 5200}, New With {.Name = "brivabex-file-budget.csv", .Size = 300}}
            Dim Source = WriteFile(Added.Name, Added.Size)
            Dim Details = NewFile(Files)
            Browse(Details, Source)
            DirectCast(ExampleHostTests.Named(Details.DetailsToolbar, "btnOK"), Button).PerformClick()
            ScreenTests.Pump()
            Assert.DoesNotContain(Details, Application.OpenForms.Cast(Of Form))
        Next
        Dim Grid = ScreenTests.Grid(Files, "grdFiles")
        Dim Names = AdminScreenFaultTests.Shown(Grid, "OriginalFileName"), Sizes = AdminScreenFaultTests.Shown(Grid, "OriginalSize")
        Assert.Equal("5.08 KB", Sizes(Names.IndexOf("brivabex-file-plan.txt")))
        Assert.Equal("300 bytes", Sizes(Names.IndexOf("brivabex-file-budget.csv")))
        Dim Stored = CCCSQLUpgradeLibrary.ExecSQLDataTableCore("SELECT LENGTH(File) FROM _CCC_File WHERE OriginalFileName = 'brivabex-file-plan.txt'", FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo, "", Nothing)
        Assert.Equal(5200L, Convert.ToInt64(Stored.Rows(0)(0)))
    End Sub

    ''' <summary>
    ''' A file double-clicked in the list shows its details (its name and size), whose References tab lists the two
    ''' contacts' attachments that use it.
    ''' </summary>
    <Fact>
    Public Sub DoubleClickedFile_ShowsItsDetailsAndWhatUsesIt()
        Dim FileID = FENSALIX_FileDataTable.AddFileToFileTable(WriteFile("brivabex-file-minutes.txt", 3000), False, "brivabex-file-minutes.txt").Value
        For Each Contact In {"Turing", "Hopper"}
            AdminScreenFaultTests.Exec("INSERT INTO _CCC_RecordAttachment (AttachmentID, DataSourceID, FileID, RowDescription, CreatedDate) SELECT UUID(), DataSourceID, '" & FileID.ToString() & "', 'brivabex-file-" & Contact & "', NOW() FROM _CCC_DataSource WHERE DataSourceName = 'Contacts'")
        Next
        Dim Files = OpenFiles()
        Dim Grid = ScreenTests.Grid(Files, "grdFiles")
        AdminScreenFaultTests.DoubleClick(Grid, "OriginalFileName", "brivabex-file-minutes.txt")
        Dim Details = Application.OpenForms.OfType(Of FENSALIXFileDetailsForm).LastOrDefault()
        Assert.NotNull(Details)
        Try
            Assert.Equal("brivabex-file-minutes.txt", DirectCast(ExampleHostTests.Named(Details, "fldFileName"), CCCField).DataControl.Text)
            Assert.Equal("2.93 KB", DirectCast(ExampleHostTests.Named(Details, "fldFileSize"), CCCField).DataControl.Text)
            Dim Tabs = DirectCast(ExampleHostTests.Named(Details, "tabMain"), Janus.Windows.UI.Tab.UITab)
            Tabs.SelectedTab = DirectCast(ExampleHostTests.Named(Details, "pagReferences"), Janus.Windows.UI.Tab.UITabPage)
            Dim References = ScreenTests.Grid(Details, "grdReferences")
            Assert.Equal({"brivabex-file-Hopper", "brivabex-file-Turing"}, AdminScreenFaultTests.Shown(References, "LinkedToDescription").OrderBy(Function(s) s).ToArray())
            Assert.Equal({"Contacts", "Contacts"}, AdminScreenFaultTests.Shown(References, "LinkedTo").ToArray())
        Finally
            Details.CancelCommand.Execute(Details)
        End Try
    End Sub

    ''' <summary>
    ''' A file selected in the list and deleted with the grid's Delete… button: Cancel at the confirmation keeps it;
    ''' Confirm Delete takes it and its envelope attachment from the list, _CCC_File and _CCC_Envelope_Attachment, and the
    ''' other file and its attachment stay (it threw: no definition of the envelope attachments the delete clears first).
    ''' </summary>
    <Fact>
    Public Sub SelectedFile_DeletedOnlyWhenConfirmed()
        For Each Name In {"brivabex-file-old.txt", "brivabex-file-kept.txt"}
            Dim FileID = FENSALIX_FileDataTable.AddFileToFileTable(WriteFile(Name, 100), False, Name).Value
            AdminScreenFaultTests.Exec("INSERT INTO _CCC_Envelope_Attachment (EnvelopeAttachmentID, FileID, OriginalFileName) VALUES (UUID(), '" & FileID.ToString() & "', '" & Name & "')")
        Next
        Dim Grid = ScreenTests.Grid(OpenFiles(), "grdFiles")
        For Each Answer In {"&Cancel", "Confirm &Delete"}
            ScreenTests.Click(Grid, "OriginalFileName", "brivabex-file-old.txt")
            Delete(Grid, Answer)
            Dim Expected = If(Answer = "&Cancel", {"brivabex-file-kept.txt", "brivabex-file-old.txt"}, {"brivabex-file-kept.txt"})
            Assert.Equal(Expected, NewScriptTests.Column("SELECT OriginalFileName FROM _CCC_File WHERE OriginalFileName LIKE 'brivabex-file-%' ORDER BY 1"))
            Assert.Equal(Expected, NewScriptTests.Column("SELECT OriginalFileName FROM _CCC_Envelope_Attachment ORDER BY 1"))
            Assert.Equal(Expected, AdminScreenFaultTests.Shown(Grid, "OriginalFileName").Where(Function(n) n.StartsWith("brivabex-file-")).OrderBy(Function(n) n).ToArray())
        Next
    End Sub

    ''' <summary>
    ''' An error while a new file's details are initialised (its compression ratio's lookup names a data source that is not
    ''' there; the metadata put back after) is shown in front of them, takes the keys, and Escape closes it (it took no
    ''' click or key).
    ''' </summary>
    <Fact>
    Public Sub ErrorWhileNewFileOpens_EscapeClosesIt()
        Dim Ratio = "DataSourceID = '7cb726c4-3ae5-4d4c-b2b0-741a783b26e8' AND DataSourceColumnName = 'CompressionRatio'"
        AdminScreenFaultTests.Exec("UPDATE _CCC_DataSource_Column SET LookupType = 0, LookupDataSourceName = '_CCC_NoSuchList', LookupDataSourceColumnName = 'Name' WHERE " & Ratio)
        FENSALIXDataCache.RemoveAllCacheData()
        Try
            Dim Details = NewFile(OpenFiles())
            Assert.Contains("_CCC_NoSuchList", ExampleHostTests.ShownText())
            Dim ErrorWindow = Application.OpenForms.OfType(Of FENSALIXExceptionMessage).Last()
            Assert.True(ErrorWindow.Enabled, "the error window takes clicks and keys")
            Dim InFront = CCCContainerForm.GetContainerForm(ErrorWindow), Behind = CCCContainerForm.GetContainerForm(Details)
            Assert.True(InFront.Parent.Controls.GetChildIndex(InFront) < InFront.Parent.Controls.GetChildIndex(Behind), "in front")
            AdminScreenFaultTests.Press(Keys.Escape)
            Assert.DoesNotContain(ErrorWindow, Application.OpenForms.OfType(Of FENSALIXExceptionMessage)())
            Details.CancelCommand.Execute(Details)
        Finally
            AdminScreenFaultTests.Exec("UPDATE _CCC_DataSource_Column SET LookupType = NULL, LookupDataSourceName = NULL, LookupDataSourceColumnName = NULL WHERE " & Ratio)
            FENSALIXDataCache.RemoveAllCacheData()
        End Try
    End Sub

    ''' <summary>
    ''' With sounds on (User Preferences), a new file saved with none picked is refused ("File name is required."), and once
    ''' the refusal is answered the program is idle: where Mono has no sound device, the sound it played turned at full
    ''' speed for ever.
    ''' </summary>
    <Fact>
    Public Sub NoFilePicked_IsRefusedAndItsSoundEnds()
        ScreenTests.Answer(Sub() ScreenTests.MenuItem("User Preferences").PerformClick(),
                           GetType(FENSALIXUserPreferences), Sub(f)
                                                                 DirectCast(ExampleHostTests.Named(f, "chkPlaySounds"), CheckBox).Checked = True
                                                                 DirectCast(ExampleHostTests.Named(f, "btnApply"), Button).PerformClick()
                                                                 f.Close()
                                                             End Sub)
        Dim Details = NewFile(OpenFiles())
        Try
            DirectCast(ExampleHostTests.Named(Details.DetailsToolbar, "btnOK"), Button).PerformClick()
            ScreenTests.Pump()
            Dim Refusal = Application.OpenForms.OfType(Of FENSALIXMessage).Single()
            Assert.Contains("File name is required.", ExampleHostTests.Named(Refusal, "lblMessage").Text)
            AdminScreenFaultTests.Press(Keys.Enter)
            Dim Busy = Process.GetCurrentProcess().TotalProcessorTime
            ScreenTests.Pump(2000)
            Busy = Process.GetCurrentProcess().TotalProcessorTime - Busy
            Assert.True(Busy.TotalSeconds < 1, "the program turned for " & Busy.TotalSeconds & " s of 2 s idle")
        Finally
            For Each m In Application.OpenForms.OfType(Of FENSALIXMessage).ToList() : m.Close() : Next
            Details.CancelCommand.Execute(Details)
        End Try
    End Sub

    ''' <summary>
    ''' A stored file whose name stem also begins its extension ("doc.docx"), written out under its FileID, keeps its
    ''' extension: "&lt;FileID&gt;.docx" (the stem was replaced inside the extension too, "&lt;FileID&gt;.&lt;FileID&gt;x").
    ''' </summary>
    <Fact>
    Public Sub StoredFile_WrittenUnderItsFileIDKeepsItsExtension()
        Dim Folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "brivabex-file-written")).FullName
        Dim Source = Path.Combine(Folder, "doc.docx")
        File.WriteAllBytes(Source, Enumerable.Repeat(CByte(66), 700).ToArray())
        Dim Files As FENSALIX_FileDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_FileDataTable)()
        Dim Row = Files.NewRow(Source, False, FileStorageType.DataBase)
        Dim Written = FENSALIXFileLibrary.WriteFile(Folder, Row)
        Assert.Equal(Row.FileID.ToString() & ".docx", Path.GetFileName(Written))
        Assert.Equal(File.ReadAllBytes(Source), File.ReadAllBytes(Written))
        Directory.Delete(Folder, True)
    End Sub

End Class
