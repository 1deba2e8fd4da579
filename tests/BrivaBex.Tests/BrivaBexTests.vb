Imports EvlaVan.TorbeRel.BrivaBex
Imports EvlaVan.TorbeRel.VallaDor

' WinForms under Xvfb: the run gives DISPLAY (Xvfb :99 on the test machine).
Public Class BrivaBexTests

    ''' <summary>
    ''' The dictionary list form shows a pre-loaded dictionary table in its FENSALIXWinDataGrid;
    ''' stepping through the grid gives back the rows it shows.
    ''' </summary>
    <Fact>
    Public Sub DictionaryListForm_GridShowsTheTablesRows()
        Dim t As FENSALIX_DictionaryDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DictionaryDataTable)()
        For Each w As String In {"apple", "pear", "quince"}
            Dim r As FENSALIX_DictionaryRow = t.NewRow()
            r.DictionaryID = Guid.NewGuid()
            r.Word = w
            r.IsFixed = False
            t.AddRow(r)
        Next
        t.AcceptChanges()
        ' An in-memory table as the program keeps one (no database): its definition is inferred
        ' from its columns, and its rows count as loaded so the grid does not query.
        t.InferMissingMetaData()
        t.AllowReloadData = False
        t.HasLoadedData = True

        Using frm As New FENSALIXDictionaryListForm()
            ' With no database there are no saved views: the grid's view picker (its buttons panel) is closed.
            FENSALIXFormLibrary.GetAllChildControls(Of FENSALIXWinDataGrid)(frm).Single().ShowButtonsPanel = False
            frm.InitialiseWithPreLoadedList(t)
            frm.Show()
            Application.DoEvents()
            Dim grid As FENSALIXWinDataGrid = FENSALIXFormLibrary.GetAllChildControls(Of FENSALIXWinDataGrid)(frm).Single()
            grid.WaitForDataToLoad()
            Application.DoEvents()

            Assert.Equal(3, grid.RecordCount)
            Dim shown As New List(Of String)
            For i As Integer = 0 To grid.RecordCount - 1
                grid.MoveToNearestRow(i)
                shown.Add(CStr(grid.SelectedRow("Word")))
            Next
            Assert.Equal({"apple", "pear", "quince"}, shown.OrderBy(Function(s) s).ToArray())
        End Using
    End Sub

    ''' <summary>
    ''' A word held in lower case passes in any case; a name must keep its capital; a misspelling
    ''' is offered the dictionary words one edit away.
    ''' </summary>
    <Fact>
    Public Sub Spelling_TestsWordsAndSuggestsFromTheWordList()
        FENSALIXFeatures.AllowUserDictionary = False
        Dim sp As New EvlaVan.TorbeRel.FENSALIXSpelling()
        Assert.True(sp.TestWord("Apple."))
        Assert.True(sp.TestWord("APPLE"))
        Assert.True(sp.TestWord("Aaron"))
        Assert.False(sp.TestWord("aaron"))
        Assert.False(sp.TestWord("teh"))
        Assert.Contains("the", sp.GetWordSuggestions("teh").Cast(Of String)())
        Assert.Equal("Apple", EvlaVan.TorbeRel.FENSALIXSpelling.CleanWord("(Apple),"))
    End Sub

    ''' <summary>A heading layout is built on a grid that has no details button column, with no empty column added for it.</summary>
    <Fact>
    Public Sub GridColumns_HeadingsOnAGridWithNoDetailsColumn()
        Dim t As FENSALIX_DictionaryDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DictionaryDataTable)()
        t.InferMissingMetaData()
        Dim Grid As New Janus.Windows.GridEX.GridEX With {.RootTable = New Janus.Windows.GridEX.GridEXTable()}
        CCCDataViewJanusGridExLibrary.AddColumnsForHeadings(Grid, New CCCReportDataSet(), FENSALIXDataViewDataSet.CreateDataViewDefault(t), t, False)
        Assert.DoesNotContain(Nothing, Grid.RootTable.Columns.Cast(Of Janus.Windows.GridEX.GridEXColumn))
    End Sub

    ''' <summary>
    ''' A grid column whose data the user may not see is blanked, and one the user may only read shows its data, not
    ''' editable, where each got the other's treatment.
    ''' </summary>
    <Fact>
    Public Sub GridColumns_FieldPermissionsBlankOnlyHiddenData()
        Dim t As FENSALIX_DictionaryDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DictionaryDataTable)()
        t.InferMissingMetaData()
        Dim Word = FENSALIXDataViewDataSet.CreateDataViewDefault(t).Columns.FindByDataViewColumnName("Word")
        Dim Blanked As New List(Of Boolean)
        For Each Permission In {FieldPermissions.FieldDataHidden, FieldPermissions.FieldReadonly}
            Word.IsEditable = True
            Using New GridPermissions(Permission)
                Blanked.Add(FENSALIXWinDataGrid.DoesColumnNeedBlankingOut(CCCDataViewJanusGridExLibrary.AddColumn(New Janus.Windows.GridEX.GridEXTable(), Word, False)))
            End Using
        Next
        Assert.Equal({True, False}, Blanked)
        Assert.False(Word.IsEditable.Value)
    End Sub

    ''' <summary>The grid's column layout as it is for a user given that permission on every column.</summary>
    Private Class GridPermissions
        Inherits CCCDataViewJanusGridExLibrary
        Private ReadOnly Given As FieldPermissions
        Public Sub New(Given As FieldPermissions)
            MyBase.New(True)
            Me.Given = Given
        End Sub
        Protected Overrides Function GetFieldPermissions(col As ICCCAvailableColumn) As FieldPermissions
            Return Given
        End Function
    End Class

    ''' <summary>
    ''' A news feed whose second item has no publish date: the item after it still gets its date, and the feed's address
    ''' as the link it lacks.
    ''' </summary>
    <Fact>
    Public Sub RSSFeed_ItemsAfterOneWithNoDateAreDatedAndLinked()
        Dim Feed As String = IO.Path.Combine(IO.Path.GetTempPath(), "brivabex-feed.xml")
        IO.File.WriteAllText(Feed, "<rss version=""2.0""><channel><title>News</title>" &
            "<item><title>One</title><pubDate>Mon, 02 Mar 2026 12:00:00 GMT</pubDate><link>http://localhost/one</link></item>" &
            "<item><title>Two</title><link>http://localhost/two</link></item>" &
            "<item><title>Three</title><pubDate>Wed, 04 Mar 2026 12:00:00 GMT</pubDate></item></channel></rss>")
        CCCRSSLibrary.RSSFeedURL = Feed
        Try
            Dim Three = CCCRSSLibrary.GetFENSALIXDataTableForTableWithNoMetaData().Rows.Cast(Of DataRow).Single(Function(r) CStr(r("title")) = "Three")
            Assert.Equal(New Date(2026, 3, 4), CDate(Three("Date")).Date)
            Assert.Equal(Feed, CStr(Three("link")))
        Finally
            CCCRSSLibrary.RSSFeedURL = Nothing
        End Try
    End Sub

End Class
