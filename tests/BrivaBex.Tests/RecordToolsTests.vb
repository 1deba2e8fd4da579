Imports System.IO
Imports EvlaVan.TorbeRel.BrivaBex
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' A record's own tools on the example's start: the notes and attachments panels of the main form (turned on by the
''' example's host) on a Contacts record opened from its grid, and the spell checker on a note's text.
''' </summary>
<Collection("Screens")>
Public Class RecordToolsTests
    Implements IDisposable

    Public Sub New(Host As ScreenTests.ScreensHost)
    End Sub

    ''' <summary>The panel area is closed again, as the other screen tests find it.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ScreenTests.ScreensHost.Main.PanelIsOpen = False
        ScreenTests.Pump()
    End Sub

    ''' <summary>Opens the Contacts grid and Grace Hopper's details (the current record), then the main form's panel page.</summary>
    Private Shared Function OpenContact(Page As CCCbaseMainForm.CCCPanelPage) As Form
        Dim List = ScreenTests.OpenScreen(Of FENSALIXGenericMaintenanceListAndDetailsForm)("Contacts")
        Dim Grid = List.grdList
        Grid.WaitForDataToLoad()
        Grid.FindRow(Grid.DataTable.Rows.Cast(Of DataRow).Single(Function(r) Convert.ToString(r("Email")) = "grace@example.org"), True)
        Grid.ViewDetailsCommand.Execute(Grid)
        ScreenTests.Pump(600)
        ShowPage(Page)
        Return List
    End Function

    Private Shared Sub ShowPage(Page As CCCbaseMainForm.CCCPanelPage)
        ScreenTests.ScreensHost.Main.PanelIsOpen = True
        ScreenTests.ScreensHost.Main.SelectedPanel = Page
        ScreenTests.Pump()
    End Sub

    Private Shared Function Panel(Of T As Control)() As T
        Return FENSALIXFormLibrary.GetAllChildControls(Of T)(ScreenTests.ScreensHost.Main, True).Single()
    End Function

    ''' <summary>Adds a note through the notes panel's Add command; Typed fills the note's form before it is saved or left.</summary>
    Private Shared Sub AddNote(Typed As Action(Of Form))
        Dim Notes = Panel(Of FENSALIXNoteList)()
        ScreenTests.ScreensHost.Main.ReloadNotesPanel()
        ScreenTests.Answer(Sub() Notes.grdNotes.NewRecordCommand.Execute(Notes.grdNotes), GetType(FENSALIXNoteDetails), Typed)
    End Sub

    Private Shared Function NoteField(f As Form) As CCCField
        Return DirectCast(ExampleHostTests.Named(f, "fldNote"), CCCField)
    End Function

    ''' <summary>
    ''' A note typed on a contact's notes panel and a file added on its attachments panel are saved, and shown again
    ''' when the contact is opened again.
    ''' </summary>
    <Fact>
    Public Sub Contact_NoteAndAttachmentAreSavedAndShownAgain()
        Dim List = OpenContact(CCCbaseMainForm.CCCPanelPage.Notes)
        AddNote(Sub(f)
                    NoteField(f).Value = "Phoned about the parcel"
                    NoteField(f).DataBindings("Value").WriteValue()
                    DirectCast(f, CCCbaseDetailsForm).OKCommand.Execute(f)
                End Sub)
        Dim Letter As String = Path.Combine(Path.GetTempPath(), "brivabex-contact-letter.txt")
        File.WriteAllText(Letter, "Dear Grace")
        ShowPage(CCCbaseMainForm.CCCPanelPage.Attachments)
        Dim Attachments = Panel(Of FENSALIXAttachmentContextPanel)()
        ScreenTests.Answer(Sub() Attachments.AddCommand.Execute(Attachments), GetType(FENSALIXNewAttachmentForm),
                           Sub(f)
                               DirectCast(ExampleHostTests.Named(f, "optLocal"), Janus.Windows.EditControls.UIRadioButton).Checked = True
                               ExampleHostTests.Named(f, "txtLocalFilename").Text = Letter
                               ExampleHostTests.Named(f, "txtCaption").Text = "Letter to Grace"
                               DirectCast(ExampleHostTests.Named(f, "btnOK"), Button).PerformClick()
                           End Sub)
        List.Close()

        List = OpenContact(CCCbaseMainForm.CCCPanelPage.Attachments)
        Dim Shown = Panel(Of FENSALIXAttachmentContextPanel)().ListViewAttachments.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToList()
        ShowPage(CCCbaseMainForm.CCCPanelPage.Notes)
        ' The panels follow the current record once its context is taken up (a timer's tick later).
        Dim Notes As New List(Of String)
        For Try_ As Integer = 1 To 10
            ScreenTests.ScreensHost.Main.ReloadNotesPanel()
            Notes = ScreenTests.GridValues(Panel(Of FENSALIXNoteList)().grdNotes, "Note")
            If Notes.Count > 0 Then Exit For
            ScreenTests.Pump()
        Next
        List.Close()
        For Each Table In {"_CCC_Note", "_CCC_RecordAttachment"}
            CCCSQLUpgradeLibrary.ExecSQLCore("DELETE FROM " & Table, FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo, "", New FENSALIXBrokenRulesList, False)
        Next
        Assert.Contains("Phoned about the parcel", Notes)
        Assert.Contains("Letter to Grace", Shown)
    End Sub

    ''' <summary>
    ''' A contact's Reports panel loads the reports that show on Contacts (the view of reports with their data source
    ''' links, script 252), with no error.
    ''' </summary>
    <Fact>
    Public Sub Contact_ReportsPanelLoadsWithNoError()
        Dim List = OpenContact(CCCbaseMainForm.CCCPanelPage.Reports)
        Dim Reports = DirectCast(ExampleHostTests.Named(FENSALIXFormLibrary.GetAllChildControls(Of CCCReportContextPanel)(ScreenTests.ScreensHost.Main, True).Single(Function(p) Not p.IsForMessages), "grdContextItem"), FENSALIXWinDataGrid)
        For Try_ As Integer = 1 To 10
            If Application.OpenForms.OfType(Of FENSALIXExceptionMessage)().Any() OrElse (Reports.DataTable IsNot Nothing AndAlso Reports.DataTable.HasLoadedData) Then Exit For
            ScreenTests.Pump()
        Next
        Dim Errors = Application.OpenForms.OfType(Of FENSALIXExceptionMessage)().ToList()
        Errors.ForEach(Sub(f) f.Close())
        List.Close()
        Assert.Empty(Errors)
        Assert.True(Reports.DataTable.HasLoadedData)
    End Sub

    ''' <summary>
    ''' The spell checker on a note's text (the framework's word list): a misspelt word is flagged with its
    ''' suggestions, and the suggestion taken replaces it in the field (Replace All: every occurrence, each keeping its own
    ''' sentence-ending period or none).
    ''' </summary>
    <Theory>
    <InlineData("btnReplace", "Phoned about the recieved parcel", "Phoned about the received parcel")>
    <InlineData("btnReplaceAll", "Phoned when recieved. Then recieved the parcel", "Phoned when received. Then received the parcel")>
    Public Sub NoteText_SpellCheckFlagsAMisspeltWordAndAppliesTheCorrection(Button As String, Typed As String, Expected As String)
        Dim List = OpenContact(CCCbaseMainForm.CCCPanelPage.Notes)
        Dim Flagged As String = Nothing
        Dim Suggested As New List(Of String)
        Dim Corrected As Object = Nothing
        AddNote(Sub(f)
                    Dim Note = NoteField(f)
                    Note.Value = Typed
                    Dim Check = FENSALIXFormLibrary.GetAllChildControls(Of FENSALIXSpellCheckButton)(Note, True).Single()
                    ScreenTests.Answer(Sub() Check.SpellCheckCore.InitiateSpellChecking(), GetType(FENSALIXSpellingSuggestionForm),
                                       Sub(s)
                                           Flagged = s.Text
                                           ' The suggestions are looked up while the form waits (its own timer).
                                           Dim Offered = DirectCast(ExampleHostTests.Named(s, "lstSuggestions"), ListBox)
                                           Dim Until = Date.Now.AddSeconds(10)
                                           While Offered.Items.Count = 0 AndAlso Date.Now < Until
                                               ScreenTests.Pump(100)
                                           End While
                                           Suggested.AddRange(Offered.Items.Cast(Of Object).Select(Function(i) i.ToString()))
                                           ExampleHostTests.Named(s, "txtReplaceWith").Text = "received"
                                           DirectCast(ExampleHostTests.Named(s, Button), Windows.Forms.Button).PerformClick()
                                       End Sub)
                    Corrected = Note.Value
                    DirectCast(f, CCCbaseDetailsForm).CancelCommand.Execute(f)
                End Sub)
        List.Close()
        Assert.Contains("'recieved'", Flagged)
        Assert.Contains("received", Suggested)
        Assert.Equal(Expected, Corrected)
    End Sub

End Class
