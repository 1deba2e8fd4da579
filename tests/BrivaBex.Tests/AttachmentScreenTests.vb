Imports System.IO
Imports EvlaVan.TorbeRel.BrivaBex
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' A contact's attachments and notes on the main form's panel as a user works them: files added are listed with their
''' size and name in the view picked from the panel's View list, and the notes panel's Add... button opens a new note.
''' </summary>
<Collection("Screens")>
Public Class AttachmentScreenTests
    Implements IDisposable

    Public Sub New(Host As ScreenTests.ScreensHost)
    End Sub

    ''' <summary>The contact's details and the panel area are closed again and the attachments gone, as the other screen tests find them.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Application.OpenForms.OfType(Of FENSALIXGenericMaintenanceDetailsForm)().ToList().ForEach(Sub(f) f.Close())
        ScreenTests.ScreensHost.Main.PanelIsOpen = False
        ScreenTests.Pump()
        CCCSQLUpgradeLibrary.ExecSQLCore("DELETE FROM _CCC_RecordAttachment", FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo, "", New FENSALIXBrokenRulesList, False)
    End Sub

    ''' <summary>Alan Turing's row clicked on the Contacts grid and his details opened (the window in front), then that tab of the main form's panel clicked.</summary>
    Private Shared Function OpenContact(Tab As String) As FENSALIXWinDataGrid
        Dim Grid = ScreenTests.OpenScreen(Of FENSALIXGenericMaintenanceListAndDetailsForm)("Contacts").grdList
        Grid.WaitForDataToLoad()
        ScreenTests.Click(Grid, "LastName", "Turing")
        Grid.ViewDetailsCommand.Execute(Grid)
        ScreenTests.Pump(600)
        Application.OpenForms.OfType(Of FENSALIXGenericMaintenanceDetailsForm)().Last().Activate()
        ScreenTests.Pump()
        ContactsScreenTests.ClickPanelTab(Tab)
        Return Grid
    End Function

    Private Shared Function Panel(Of T As Control)() As T
        Return FENSALIXFormLibrary.GetAllChildControls(Of T)(ScreenTests.ScreensHost.Main, True).Single()
    End Function

    ''' <summary>A file of that name and size added on the attachments panel: typed in the Add New Attachment form, then OK.</summary>
    Private Shared Function AddFile(Attachments As FENSALIXAttachmentContextPanel, Name As String, Size As Integer) As String
        Dim FilePath As String = Path.Combine(Path.GetTempPath(), Name)
        File.WriteAllBytes(FilePath, New Byte(Size - 1) {})
        ScreenTests.Answer(Sub() Attachments.AddCommand.Execute(Attachments), GetType(FENSALIXNewAttachmentForm),
                           Sub(f)
                               DirectCast(ExampleHostTests.Named(f, "optLocal"), Janus.Windows.EditControls.UIRadioButton).Checked = True
                               ExampleHostTests.Named(f, "txtLocalFilename").Text = FilePath
                               ExampleHostTests.Named(f, "txtCaption").Text = Name
                               DirectCast(ExampleHostTests.Named(f, "btnOK"), Button).PerformClick()
                           End Sub)
        ScreenTests.Pump()
        Return FilePath
    End Function

    ''' <summary>The view of that name picked from the panel's View list.</summary>
    Private Shared Sub PickView(Attachments As FENSALIXAttachmentContextPanel, View As String)
        Dim Views = DirectCast(ExampleHostTests.Named(Attachments, "cboView"), ComboBox)
        Views.SelectedIndex = Views.FindStringExact(View)
        ScreenTests.Pump()
    End Sub

    ''' <summary>
    ''' A file added on a contact's attachments panel shows its size in the Details view (2 KB, where it showed 0 B) and
    ''' keeps its name (what Save As offers), both read from the file saved.
    ''' </summary>
    <Fact>
    Public Sub Attachments_DetailsViewShowsTheFilesSizeAndName()
        Dim Grid = OpenContact("Attachments")
        Dim Attachments = Panel(Of FENSALIXAttachmentContextPanel)()
        AddFile(Attachments, "brivabex-alan-report.pdf", 2048)
        PickView(Attachments, "Details")
        Dim Item = Attachments.ListViewAttachments.Items.Cast(Of ListViewItem).Single()
        Grid.FindForm().Close()
        Assert.Equal("2 KB", Item.SubItems(1).Text)
        Assert.Equal("brivabex-alan-report.pdf", DirectCast(Item.Tag, CCC_RecordAttachmentRow).OriginalFileName)
    End Sub

    ''' <summary>List picked from the View list shows the attachments as a list, where it showed them as thumbnails.</summary>
    <Fact>
    Public Sub Attachments_ListViewShowsAList()
        Dim Grid = OpenContact("Attachments")
        Dim Attachments = Panel(Of FENSALIXAttachmentContextPanel)()
        AddFile(Attachments, "brivabex-alan-notes.txt", 10)
        PickView(Attachments, "List")
        Dim Shown = Attachments.ListViewAttachments.View
        Grid.FindForm().Close()
        Assert.Equal(View.List, Shown)
    End Sub

    ''' <summary>
    ''' A confidential attachment's notes edited by a user who may not set permissions (the Is Confidential box hidden and
    ''' unchecked) are saved and the attachment stays confidential, where saving the edit made it open to everyone.
    ''' </summary>
    <Fact>
    Public Sub EditWithoutPermissions_KeepsTheAttachmentConfidential()
        Dim Grid = OpenContact("Attachments")
        Dim Attachments = Panel(Of FENSALIXAttachmentContextPanel)()
        AddFile(Attachments, "brivabex-alan-salary.txt", 10)
        Dim Row = DirectCast(Attachments.ListViewAttachments.Items(0).Tag, CCC_RecordAttachmentRow)
        Row.IsConfidential = True
        Row.Table.TableAdapter.Save(Row.Table)
        Dim Edit = FENSALIXObjectFactory.CreateObject(Of FENSALIXNewAttachmentForm)(Attachments)
        Edit.Initialise(Nothing, True, True, False, Row)
        ScreenTests.Answer(Sub() FENSALIXFormOpener.OpenFormModal(Edit, Attachments.FindForm()), GetType(FENSALIXNewAttachmentForm),
                           Sub(f)
                               ExampleHostTests.Named(f, "txtNotes").Text = "Seen by the board"
                               DirectCast(ExampleHostTests.Named(f, "btnOK"), Button).PerformClick()
                           End Sub)
        Grid.FindForm().Close()
        Dim Saved = CCCSQLUpgradeLibrary.ExecSQLDataTableCore("SELECT Notes, IsConfidential FROM _CCC_RecordAttachment", FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo, "", Nothing).Rows(0)
        Assert.Equal("Seen by the board", Convert.ToString(Saved(0)))
        Assert.True(Convert.ToBoolean(Saved(1)))
    End Sub

    ''' <summary>
    ''' Two files added at once, the second not there: the first is attached and the second refused; the second put
    ''' there and OK clicked again attaches it alone, where the first was attached a second time.
    ''' </summary>
    <Fact>
    Public Sub AddTwoFilesOneMissing_OKAgainAttachesEachOnce()
        Dim Grid = OpenContact("Attachments")
        Dim Attachments = Panel(Of FENSALIXAttachmentContextPanel)()
        Dim Paths = {"brivabex-alan-a.txt", "brivabex-alan-b.txt"}.Select(Function(n) Path.Combine(Path.GetTempPath(), n)).ToArray()
        File.WriteAllBytes(Paths(0), New Byte(9) {})
        File.Delete(Paths(1))
        Dim Refusal As String = Nothing
        ScreenTests.Answer(Sub() Attachments.AddCommand.Execute(Attachments), GetType(FENSALIXNewAttachmentForm),
                           Sub(f)
                               DirectCast(ExampleHostTests.Named(f, "optLocal"), Janus.Windows.EditControls.UIRadioButton).Checked = True
                               ExampleHostTests.Named(f, "txtLocalFilename").Text = """" & String.Join(""";""", Paths) & """"
                               DirectCast(ExampleHostTests.Named(f, "btnOK"), Button).PerformClick()
                               Dim Message = Application.OpenForms.OfType(Of FENSALIXMessage).Single()
                               Refusal = ExampleHostTests.Named(Message, "lblMessage").Text
                               Message.Close()
                               File.WriteAllBytes(Paths(1), New Byte(9) {})
                               DirectCast(ExampleHostTests.Named(f, "btnOK"), Button).PerformClick()
                           End Sub)
        Grid.FindForm().Close()
        Assert.Contains(Paths(1), Refusal)
        Dim Names = CCCSQLUpgradeLibrary.ExecSQLDataTableCore("SELECT Caption FROM _CCC_RecordAttachment ORDER BY Caption", FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo, "", Nothing).Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)))
        Assert.Equal({"brivabex-alan-a.txt", "brivabex-alan-b.txt"}, Names)
    End Sub

    ''' <summary>
    ''' The panel's Add... and Remove... buttons sit at its foot under the list, as anchored, where they stayed at their
    ''' designed height over the third attachment of the list the panel stretched.
    ''' </summary>
    <Fact>
    Public Sub Attachments_ButtonsSitUnderTheList()
        Dim Grid = OpenContact("Attachments")
        Dim Attachments = Panel(Of FENSALIXAttachmentContextPanel)()
        Dim Tops = {"btnAddCmd", "btnRemoveCmd"}.Select(Function(n) ExampleHostTests.Named(Attachments, n).Top).ToList()
        Dim ListBottom = Attachments.ListViewAttachments.Bottom
        Grid.FindForm().Close()
        Assert.All(Tops, Sub(t) Assert.InRange(t, ListBottom, Attachments.ClientSize.Height))
    End Sub

    ''' <summary>The notes panel's Add... button, clicked on an open contact, opens a new note's details.</summary>
    <Fact>
    Public Sub NotesAdd_OpensTheNoteDetails()
        Dim Grid = OpenContact("Notes")
        Dim Add = DirectCast(ExampleHostTests.Named(Panel(Of FENSALIXNoteList)(), "btnAddCmd"), Button)
        ' The panel takes up the contact, and its Add command, a timer's tick later.
        For Try_ As Integer = 1 To 10
            If Add.Visible AndAlso Add.Enabled Then Exit For
            ScreenTests.Pump()
        Next
        Try
            ScreenTests.Answer(Sub() Add.PerformClick(), GetType(FENSALIXNoteDetails),
                               Sub(f) DirectCast(f, CCCbaseDetailsForm).CancelCommand.Execute(f))
        Finally
            Grid.FindForm().Close()
        End Try
    End Sub

End Class
