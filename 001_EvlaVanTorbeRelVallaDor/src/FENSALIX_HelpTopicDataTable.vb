' Manages help topics: the data table that holds them, their defaults, validation and lookups, and
' the local HTML copies that a help viewer reads. A page is built by placing a row's ContentText,
' headed by its title, inside the body of a template resource, and is written through the shared
' HelpFileLibrary store along with the stylesheet and any referenced image files. The
' EnsureHelpTopicsAreUpToDate overloads compare a stored file's write time to the row's
' LastModifiedDate and regenerate only stale pages, then refresh anchored linked topics one level
' deep and referenced files. Search writes separate "_search.htm" copies with matching words
' wrapped in highlight spans, and ClearSearchResults deletes those copies. Links and images are
' found by regular expressions whose file names must parse as GUIDs, and both validation and
' refreshing depend on that.
Imports System.Text.RegularExpressions

Public Class FENSALIX_HelpTopicDataTable
    Inherits baseFENSALIX_HelpTopicDataTable

#Region " NEW SYSTEM "


    ''' <summary>
    ''' Shared local file store for every generated help page, search copy, stylesheet and image.
    ''' All path building and writing in this class goes through it, so every instance and every
    ''' shared method works on the same set of files.
    ''' </summary>
    Private Shared HelpFileLibrary As New FENSALIXLocalFileLibrary("Help")

    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' The Boolean is never read; it only picks a constructor that carries no Obsolete attribute,
    ''' so internal creation avoids the warning raised by the public constructor.
    ''' </summary>
    Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
        MyBase.New()
    End Sub
    Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub

    ''' <summary>
    ''' The same template is used twice: as the starting ContentText of new rows, and as the outer
    ''' page that GetHtmlFileString places a topic's body into.
    ''' </summary>
    Public Shared Function GetHelpTemplate() As String
        Return My.Resources.HelpTemplate
    End Function

    ''' <summary>
    ''' Builds the data-source help report from embedded XML resources. The master report holds only
    ''' the subreport layout, so each allocated subreport slot has to be linked to its loaded report
    ''' before anything can print.
    ''' </summary>
    Public Shared Function GetDataSourceHelpReport() As FENSALIXReportDataSet

        'Get the master report which contains the subreport structure, it has 0 definition rows don't try and print data directly from this
        Dim Report As FENSALIXReportDataSet = GetReportFromString(My.Resources._FENSALIX_DataSourceHelp_cccrpt)

        Dim SubReports As New List(Of FENSALIXReportDataSet)
        SubReports.Add(GetReportFromString(My.Resources._FENSALIX_DataSourceHelp_ColumnsCategories_cccrpt))
        SubReports.Add(GetReportFromString(My.Resources._FENSALIX_DataSourceHelp_ColumnsSummaryDesc_cccrpt))
        SubReports.Add(GetReportFromString(My.Resources._FENSALIX_DataSourceHelp_ColumnsSummaryPK_cccrpt))
        SubReports.Add(GetReportFromString(My.Resources._FENSALIX_DataSourceHelp_ColumnsSummary_cccrpt))
        SubReports.Add(GetReportFromString(My.Resources._FENSALIX_DataSourceHelp_Columns_cccrpt))
        SubReports.Add(GetReportFromString(My.Resources._FENSALIX_DataSourceHelp_LinksChild_cccrpt))
        SubReports.Add(GetReportFromString(My.Resources._FENSALIX_DataSourceHelp_LinksParent_cccrpt))
        SubReports.Add(GetReportFromString(My.Resources._FENSALIX_DataSourceHelp_RelatedHelpTopics_cccrpt))
        SubReports.Add(GetReportFromString(My.Resources._FENSALIX_DataSourceHelp_RelatedDiagramHelpTopics_cccrpt))
        SubReports.Add(GetReportFromString(My.Resources._FENSALIX_DataSourceHelp_ExtraInfo_cccrpt))

        'Get each of the sub reports and assign it to the correct place
        For Each SubReport In Report.AllocatedSubReports
            For Each Rpt In SubReports
                ' Both IDs go through GetValueOrDefault, so a slot with no SubReportID would match
                ' a report with no ReportID. Only the first matching report is attached, and a
                ' slot with no match keeps whatever m_Report it already had.
                If SubReport.SubReportID.GetValueOrDefault() = Rpt.ReportID.GetValueOrDefault() Then
                    SubReport.m_Report = Rpt
                    Exit For
                End If
            Next
        Next


        Return Report
    End Function

    ''' <summary>
    ''' Every report is loaded into a new dataset from the factory, so the master and each subreport
    ''' are separate objects.
    ''' </summary>
    Private Shared Function GetReportFromString(XMLData As String) As FENSALIXReportDataSet

        Dim ds As FENSALIXReportDataSet = FENSALIXObjectFactory.CreateObject(Of FENSALIXReportDataSet)()
        ds.ReadXml(New IO.StringReader(XMLData))
        ' AcceptChanges marks the rows read from XML as Unchanged, so the read-only dataset does
        ' not show them as pending inserts.
        ds.AcceptChanges()
        FENSALIXDataSetLibrary.MakeDataSetReadOnly(ds)
        Return ds

    End Function

    Public Shared ReadOnly Property AllowEditSystemHelp As Boolean
        Get
            ' A VB Boolean local starts as False, so the result here follows
            ' FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment alone.
            Dim AllowCustomHelpTopics As Boolean
            Return AllowCustomHelpTopics OrElse FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment

        End Get

    End Property


    ''' <summary>
    ''' Sets the starting values of a new topic row. IsFixed follows AllowEditSystemHelp, so topics
    ''' created in the development environment start as fixed, and ContentText starts as the full
    ''' HTML template rather than empty.
    ''' </summary>
    Public Overrides Sub CustomDefaultValues(Row As FENSALIX_HelpTopicRow)
        Row.IsCAF = False
        Row.IsFixed = AllowEditSystemHelp
        Row.IsDevelOnly = False
        Row.IsDeleted = False
        Row.HelpContextLevel = FENSALIXHelpContextLevel.Medium
        Row.LastModifiedBy = GetCurrentUserName
        Row.LastModifiedDate = FENSALIXDateTimeLibrary.Now
        Row.ContentText = FENSALIX_HelpTopicDataTable.GetHelpTemplate()

        Row.CodeCheckerIgnoreThis = Nothing
        Row.CodeCheckerIgnoreChildItems = Nothing

    End Sub


    Public Overrides Function CreateLookup(Column As FENSALIXDataColumn, Row As FENSALIX_HelpTopicRow, ViewFromGrid As FENSALIXDataViewDataSet, LookupDatabaseLogicalName As String) As FENSALIXLookup
        Dim lk As FENSALIXLookup
        lk = MyBase.CreateLookup(Column, Row, ViewFromGrid, LookupDatabaseLogicalName)

        ' Help context levels are listed by ID ascending rather than by the default sort, so they
        ' appear in their defined order.
        If Column Is HelpContextLevelColumn Then
            lk.DataView.SortOrders.Clear()
            lk.DataView.SortOrders.SetColumnSortOrder(SortDirection.Ascending, "ID")
        ElseIf Column Is ParentHelpTopicIDColumn Then
            Dim HelpTopic As FENSALIX_HelpTopicDataTable = TryCast(lk.DataTable, FENSALIX_HelpTopicDataTable)
            If HelpTopic IsNot Nothing Then
                Dim tblView As FENSALIXDataViewDataSet = lk.DataView
                HelpTopic.SetupDefaultHelpTopicDataView(HelpTopic, tblView)

            End If
        End If


        Return lk
    End Function

    ''' <summary>
    ''' Replaces only the search-for filters on the view and leaves all other filters alone. An
    ''' empty or Nothing text just clears the search.
    ''' </summary>
    Public Sub SetSearchFilter(txtSearchText As String, v As FENSALIXDataViewDataSet)
        Dim t As FENSALIX_HelpTopicDataTable = Me
        'Remove all previous filters on Search For
        For Each r In (From Row As FENSALIX_DataView_FilterExpressionRow In v.Filters Where Row._Operator = FilterOperator.OperatorSearchFor).ToArray()
            v.Filters.RemoveRow(r)
        Next
        If Len(txtSearchText) > 0 Then
            ' The text is searched in both Title and PlainText. Only the title filter gets
            ' SearchForFactor 1; the plain-text filter keeps the default factor set by AddRow.
            Dim f1 As FENSALIX_DataView_FilterExpressionRow = v.Filters.AddRow(LogicAndOr.And, t.TitleColumn, FilterOperator.OperatorSearchFor, txtSearchText, False)
            f1.SearchForFactor = 1
            Dim f3 As FENSALIX_DataView_FilterExpressionRow = v.Filters.AddRow(LogicAndOr.And, t.PlainTextColumn, FilterOperator.OperatorSearchFor, txtSearchText, False)
        End If
    End Sub

    Public Overrides Sub CustomValidateRow(Row As FENSALIX_HelpTopicRow)
        MyBase.CustomValidateRow(Row)

        ' The self-parent check runs only when the parent column was loaded into this table,
        ' because an unloaded column has no real value to compare.
        If Row.Table.ParentHelpTopicIDColumn.IsColumnLoaded Then
            If Row.ParentHelpTopicID IsNot Nothing Then
                If Row.ParentHelpTopicID.Value = Row.HelpTopicID.GetValueOrDefault() Then
                    Row.BrokenRules.Add("The Help Topic cannot be set to be the Parent Help Topic of itself")
                End If
            End If
        End If
        ' Only newly added rows get the warning. It is a WarningEnforcement entry, not an error,
        ' and it appears only when running inside CAF in the development environment.
        If Row.RowState = DataRowState.Added Then
            If Row.IsFixed.GetValueOrDefault() Then
                If Not Row.IsCAF.GetValueOrDefault() Then
                    If FENSALIXEnvironmentLibrary.IsCAF AndAlso FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment Then
                        Row.BrokenRules.Add("You're adding a new Fixed Help Topic from within CAF that is not flagged as being part of CAF, are you sure?", EnforcementLevel.WarningEnforcement)
                    End If
                End If
            End If
        End If

    End Sub
    Protected Overrides Sub ValidateIndividualColumn(Row As FENSALIXDataRow, Col As FENSALIXDataColumn)
        MyBase.ValidateIndividualColumn(Row, Col)
    End Sub
    Public Function FindByFileName(FileName As String) As FENSALIX_HelpTopicRow
        ' Matches names ignoring case, either exactly or when one name ends with the other. For
        ' example, FileName "C:\Help\intro.htm" matches a row whose OriginalFileName is
        ' "intro.htm". Rows with no OriginalFileName are skipped, and the first match in Select
        ' order is returned.
        Return (From r In Me.Select() Where Len(r.OriginalFileName) > 0 AndAlso (String.Compare(r.OriginalFileName, FileName, StringComparison.OrdinalIgnoreCase) = 0 OrElse FileName.EndsWith(r.OriginalFileName, StringComparison.OrdinalIgnoreCase) OrElse r.OriginalFileName.EndsWith(FileName, StringComparison.OrdinalIgnoreCase))).FirstOrDefault
    End Function
    Public Function FindByTitle(Title As String) As FENSALIX_HelpTopicRow
        ' Returns the first row whose Title equals the given text, or Nothing when none does.
        Return (From r In Me.Select() Where r.Title = Title).FirstOrDefault
    End Function

    ''' <summary>
    ''' Marks a topic deleted in two places. The in-memory row is flagged and accepted so this table
    ''' shows no pending change, and the flag is then saved through a fresh single-row load, so the
    ''' rest of this table's changes are never sent to the database.
    ''' </summary>
    Public Sub MarkRowAsDeleted(Row As FENSALIX_HelpTopicRow)
        Row.IsDeleted = True
        Row.AcceptChanges()

        Dim hlp As FENSALIX_HelpTopicDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_HelpTopicDataTable)(Me)
        Dim v As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewForSinglePrimaryKey(hlp, Row.HelpTopicID)
        hlp.TableAdapter.Load(hlp, v)
        ' If the primary-key load finds no row, only the in-memory flag has been set and nothing
        ' reaches the database.
        If hlp.Count = 1 Then
            hlp(0).IsDeleted = True
            hlp.TableAdapter.Save(hlp)
        End If
    End Sub

    ''' <summary>
    ''' Applies the standard topic view: the ID, flag and audit columns are always selected, deleted
    ''' topics are always filtered out, and devel-only topics are also hidden unless system help can
    ''' be edited.
    ''' </summary>
    Public Overridable Sub SetupDefaultHelpTopicDataView(t As FENSALIX_HelpTopicDataTable, v As FENSALIXDataViewDataSet)

        v.Columns.EnsureColumnsAreSelected(False, False, t.HelpTopicIDColumn, t.ParentHelpTopicIDColumn, t.IsDevelOnlyColumn, t.IsCAFColumn, t.IsFixedColumn, t.LastModifiedByColumn, t.LastModifiedDateColumn)
        v.Filters.SetColumnFilter(t.IsDeletedColumn, False)

        'Cant be doing any devel only records since that would be readonly
        If AllowEditSystemHelp = False Then
            v.Filters.SetColumnFilter(t.IsDevelOnlyColumn, False)
        End If

    End Sub

    ''' <summary>
    ''' Turns a viewer URL into a topic ID when its file name is a GUID. For example,
    ''' "GUID.htm#intro" has the extension ".htm#intro", which is cut to ".htm", and the name "GUID"
    ''' parses. A "GUID_search.htm" search copy maps to the same topic because "_search" is removed.
    ''' </summary>
    Public Shared Function GetHelpTopicIDFromUrl(Url As String) As Guid?

        Dim FileName As String = ""
        Dim FileExt As String = ""
        ' Path methods can throw on characters that are not valid in a path. The failure is
        ' swallowed, so the empty defaults below make the method return Nothing.
        Try

            FileName = System.IO.Path.GetFileNameWithoutExtension(Url)
            FileExt = System.IO.Path.GetExtension(Url)
        Catch ex As Exception
            'Ignore
        End Try
        'File is something like 98f274ae-e622-43d3-9b4b-7f87dc1107f8#subject_field_main.htm, so we want to ignore the anchor
        If Len(FileExt) > 0 Then
            If FileExt.Contains("#") Then
                FileExt = FileExt.Substring(0, FileExt.IndexOf("#"))
            End If
        End If

        If Len(FileName) > 0 Then
            'Only care about htm pages not anything else, we check on the file extension so we don't include images and stuff
            If Len(FileExt) = 0 OrElse FileExt = ".htm" Then
                FileName = FileName.Replace("_search", "")
                Dim HelpTopicID As Guid
                If Guid.TryParse(FileName, HelpTopicID) Then
                    Return HelpTopicID
                End If
            End If
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Adds ".htm" when the name has no dot, and can cut off a "#anchor" part, before asking
    ''' HelpFileLibrary for the full path. For example, "GUID.htm#sec" with RemoveAnchors True
    ''' becomes the path of "GUID.htm".
    ''' </summary>
    Public Shared Function GetFilePath(FileName As String, RemoveAnchors As Boolean) As String
        If Len(FileName) > 0 AndAlso FileName.Contains(".") = False Then
            FileName = FileName & ".htm"
        End If
        If RemoveAnchors Then
            If Len(FileName) > 0 Then
                If FileName.Contains("#") Then
                    FileName = FileName.Substring(0, FileName.IndexOf("#"))
                End If
            End If
        End If

        Return HelpFileLibrary.GetFilePath(FileName)
    End Function

    ''' <summary>
    ''' Returns the text after the first '#' ("GUID.htm#sec" gives "sec"), or Nothing when there is
    ''' no '#' or the path is empty.
    ''' </summary>
    Public Shared Function GetFileAnchor(FilePath As String) As String
        If Len(FilePath) > 0 Then
            If FilePath.Contains("#") Then
                Return FilePath.Substring(FilePath.IndexOf("#") + 1)
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Loads the topic by ID before checking it. DisableCaching makes the load read the current
    ''' database values, which is needed because LastModifiedDate decides whether the file is
    ''' regenerated. An unknown ID returns False.
    ''' </summary>
    Public Shared Function EnsureHelpTopicsAreUpToDate(HelpTopicID As Guid, MakeSureLinksAreLoaded As Boolean) As Boolean
        Dim t As FENSALIX_HelpTopicDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_HelpTopicDataTable)()
        Dim v As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(t)
        v.Columns.AddDBColumns()
        v.Filters.SetColumnFilter(t.HelpTopicIDColumn, HelpTopicID)
        t.DisableCaching()
        t.TableAdapter.Load(t, v)
        Dim Row As FENSALIX_HelpTopicRow = t.Select.FirstOrDefault

        If Row IsNot Nothing Then
            Return EnsureHelpTopicsAreUpToDate(Row, MakeSureLinksAreLoaded)

        End If

        Return False
    End Function

    Public Shared Sub ClearSearchResults()

        ' Uses the folder that HelpFileLibrary would give a search copy and deletes every
        ' "*_search.htm" file there, whichever topic wrote it.
        Dim searchFiles As String() = IO.Directory.GetFiles(IO.Path.GetDirectoryName(HelpFileLibrary.GetFilePath("*_search.htm")), "*_search.htm")
        For Each file In searchFiles
            IO.File.Delete(file)
        Next

    End Sub

    ''' <summary>
    ''' Regenerates the topic's HTML when the file is missing or its write time differs from
    ''' LastModifiedDate, and returns True in that case. When the file is current, it only follows
    ''' the topic's links and images and ends without a Return, so the function yields False.
    ''' </summary>
    Public Shared Function EnsureHelpTopicsAreUpToDate(Row As FENSALIX_HelpTopicRow, MakeSureLinksAreLoaded As Boolean) As Boolean

        Dim FilePath As String = GetFilePath(Row.GetFileName, True)
        Dim fi As New IO.FileInfo(FilePath)
        If fi.Exists = False OrElse FENSALIXDateTimeLibrary.AreDatesTheSame(Row.LastModifiedDate, fi.LastWriteTime) = False Then
            ' The passed row may not carry ContentText. The returned row can be a freshly loaded
            ' one or Nothing, so everything below uses the returned value.
            Row = EnsureHelpTopicsAreUpToDate_AddContentText(Row)
            If Row IsNot Nothing Then
                'We are changing a help file that is referencing a css file, if we don't store the css file 
                'it won't see the implemented changes 
                HelpFileLibrary.EnsureItemIsStored("FENSALIXStylesheet.css", My.Resources.FENSALIXStylesheet.ToString, Nothing)
                Dim htmlString As String = GetHtmlFileString(Row, True)
                ' The page is stored with the row's LastModifiedDate, the same value the freshness
                ' check compares against the file's write time.
                HelpFileLibrary.EnsureItemIsStored(Row.GetFileName(), htmlString, Row.LastModifiedDate)
                If Len(Row.ContentText) > 0 Then
                    If MakeSureLinksAreLoaded Then
                        ' With MakeSureLinksAreLoaded False, linked topics are not followed. This
                        ' is how the anchored-link refresh stops after one level instead of
                        ' walking the whole link graph.
                        EnsureHelpTopicsAreUpToDate_LinksWithAnchors(Row.ContentText)
                    End If
                    Dim linkedHelpTopicFileIDs As List(Of KeyValuePair(Of Guid, String)) = FENSALIX_HelpTopicDataTable.GetReferencedHelpTopicFileIDs(Row.ContentText)
                    If linkedHelpTopicFileIDs.Count > 0 Then
                        ' Images and other files referenced by the page are refreshed too, so the
                        ' page does not show stale or missing files.
                        EnsureHelpFilesAreUpToDate(linkedHelpTopicFileIDs)
                    End If
                End If
            End If
            Return True
        Else

            'See if we need to load any associated records that arent up to date
            If fi.Exists Then
                Dim htmlString As String = ""
                ' Prefers ContentText already in memory. Otherwise it reads the stored page, which
                ' is the full template-wrapped HTML, and only its links and image tags matter
                ' here.
                If Row.Table.ContentTextColumn.IsColumnLoaded AndAlso Len(Row.ContentText) > 0 Then
                    htmlString = Row.ContentText
                Else
                    htmlString = TryCast(HelpFileLibrary.RetrieveData(FilePath, False), String)
                End If
                If MakeSureLinksAreLoaded Then
                    EnsureHelpTopicsAreUpToDate_LinksWithAnchors(htmlString)
                End If

                Dim linkedHelpTopicFileIDs As List(Of KeyValuePair(Of Guid, String)) = FENSALIX_HelpTopicDataTable.GetReferencedHelpTopicFileIDs(htmlString)
                If linkedHelpTopicFileIDs.Count > 0 Then
                    EnsureHelpFilesAreUpToDate(linkedHelpTopicFileIDs)
                End If
            Else
                Return False
            End If

        End If

    End Function

    ''' <summary>
    ''' Writes a "_search.htm" copy of the topic in which words matching the view's current search
    ''' terms are highlighted. The normal page is not touched.
    ''' </summary>
    Public Shared Sub EnsureHelpTopicsAreUpToDate_AlsoSearchText(Row As FENSALIX_HelpTopicRow, v As FENSALIXDataViewDataSet)

        Dim SearchStringList As New List(Of String)
        Dim doSearchReplace As Boolean
        For Each f In (From r In v.Filters.Select() Where r._Operator = FilterOperator.OperatorSearchFor)
            ' Search text is lower-cased and split on spaces, with commas treated as spaces, so
            ' "Foo, bar" gives "foo", "" and "bar". Duplicates are dropped. The empty entry is
            ' later skipped by the inner method's length check.
            For Each str As String In f.Expression2.ToLower.Replace(",", " ").Split(" "c)
                If SearchStringList.Contains(str) = False Then
                    SearchStringList.Add(str)
                End If
            Next
        Next

        If SearchStringList IsNot Nothing AndAlso SearchStringList.Count > 0 Then
            doSearchReplace = True
        End If

        'Now search the plain text of this help page to see if we want to add to the search with this

        If doSearchReplace Then
            Dim FilePath As String = GetFilePath(Row.GetFileName, True)
            ' The search copy sits next to the page: "GUID.htm" becomes "GUID_search.htm".
            Dim SearchFilePath As String = FilePath.Replace(".htm", "_search.htm")

            Row = EnsureHelpTopicsAreUpToDate_AddContentText(Row)
            Dim htmlString = Row.ContentText

            ' The page is rebuilt from the template with its header, so the highlighted copy looks
            ' like the normal page. Its ContentText must be loaded first, which is why the row is
            ' fetched on the line above.
            htmlString = GetHtmlFileString(Row, True)

            htmlString = EnsureHelpTopicsAreUpToDate_AlsoSearchTextInner(htmlString, SearchStringList)

            ' The copy is stamped with the current time rather than LastModifiedDate, so it never
            ' takes part in the freshness check used for normal pages.
            HelpFileLibrary.EnsureItemIsStored(SearchFilePath, htmlString, New Date?(DateTime.Now))

        End If


    End Sub

    ''' <summary>
    ''' Highlights search terms word by word through the spell-checker's HTML word list, so tags and
    ''' attributes are not rewritten. Terms are tried longest first, and once a word holds a span no
    ''' other term changes it, so the longest matching term wins. The text is rebuilt only if some
    ''' word changed.
    ''' </summary>
    Public Shared Function EnsureHelpTopicsAreUpToDate_AlsoSearchTextInner(HtmlText As String, SearchText As IEnumerable(Of String)) As String
        Dim Updated As Boolean
        Dim sp As New FENSALIXSpellCheckerHTMLTextProcessor
        sp.Text = HtmlText
        sp.Initialise()
        For NewIndex As Integer = 0 To sp.WordList.Count - 1
            Dim wo As FENSALIXSpellCheckWordItem = sp.WordList(NewIndex)

            For Each str As String In SearchText.OrderByDescending(Function(s) Len(s))
                If Len(str) > 1 Then

                    ' idx finds the term inside the word. idx1 checks the reverse case, where the
                    ' word itself starts the term.
                    Dim idx As Integer = wo.OriginalWord.IndexOf(str, StringComparison.OrdinalIgnoreCase)
                    Dim idx1 As Integer = str.IndexOf(wo.OriginalWord, StringComparison.OrdinalIgnoreCase)

                    If idx >= 0 Then
                        If Len(wo.ReplacementWord) = 0 Then
                            wo.ReplacementWord = wo.OriginalWord
                        End If

                        ' The replacement word equals the original at this point, so idx from
                        ' OriginalWord also indexes it. For the term "customer" in the word
                        ' "customers", idx is 0 and "customer" is the part wrapped.
                        Dim subStr As String = wo.ReplacementWord.Substring(idx, Len(str))
                        'If we already have a <span in the replacement word *we've already searched it and therefore it has
                        'become to nested and creates a problem
                        If wo.ReplacementWord.Contains("<span ") Then
                            'Ignore
                        Else
                            wo.ReplacementWord = FENSALIXStringLibrary.Replace(wo.ReplacementWord, subStr, "<span style=""background-color:#FFFF32"">" + subStr + "</span>", StringComparison.OrdinalIgnoreCase)
                            wo.WordAction = FENSALIXSpellCheckWordItem.FENSALIXWordAction.Replace
                            wo.ReplacementWordIsFormatted = True
                            Updated = True
                        End If
                    ElseIf idx1 = 0 AndAlso wo.OriginalWord.Length > 4 AndAlso wo.OriginalWord.Length > str.Length / 2 Then

                        If Len(wo.ReplacementWord) = 0 Then
                            wo.ReplacementWord = wo.OriginalWord
                        End If
                        Dim subStr As String = wo.ReplacementWord
                        'If we already have a <span in the replacement word *we've already searched it and therefore it has
                        'become to nested and creates a problem
                        If wo.ReplacementWord.Contains("<span ") Then
                            'Ignore
                        Else
                            wo.ReplacementWord = FENSALIXStringLibrary.Replace(wo.ReplacementWord, subStr, "<span style=""background-color:#FFFF8E"">" + subStr + "</span>", StringComparison.OrdinalIgnoreCase)
                            wo.WordAction = FENSALIXSpellCheckWordItem.FENSALIXWordAction.Replace
                            wo.ReplacementWordIsFormatted = True
                            Updated = True
                        End If
                    End If

                End If
            Next
        Next

        If Updated Then
            sp.UpdateText()
            HtmlText = sp.Text
        End If
        Return HtmlText
    End Function
    ''' <summary>
    ''' Returns the same row when its ContentText is loaded and not empty. Otherwise it returns a
    ''' row from a new, uncached table that has all DB columns, or Nothing when the ID is no longer
    ''' found. Callers must use the returned row.
    ''' </summary>
    Public Shared Function EnsureHelpTopicsAreUpToDate_AddContentText(Row As FENSALIX_HelpTopicRow) As FENSALIX_HelpTopicRow
        If Row.Table.ContentTextColumn.IsColumnLoaded = False OrElse Len(Row.ContentText) <= 0 Then
            Dim t As FENSALIX_HelpTopicDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_HelpTopicDataTable)()
            Dim v As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(t)
            v.Columns.AddDBColumns()
            v.Filters.SetColumnFilter(t.HelpTopicIDColumn, Row.HelpTopicID)
            t.DisableCaching()
            t.TableAdapter.Load(t, v)
            Row = t.Select.FirstOrDefault
        End If
        Return Row
    End Function

    ''' <summary>
    ''' Refreshes only the linked topics whose link tag contains '#'. Anchors exist only in a
    ''' target's generated page, so those pages have to be current for the jump to work.
    ''' </summary>
    Private Shared Sub EnsureHelpTopicsAreUpToDate_LinksWithAnchors(ContentText As String)

        If Len(ContentText) > 0 Then

            'Only bother with links in a page that have an anchor
            Dim lnkHelpTopicsIDs As List(Of KeyValuePair(Of Guid, String)) = GetReferencedHelpTopicIDs(ContentText)
            Dim lnkHelpTopicsIDsWithAnchors As New List(Of Guid)

            For Each d In lnkHelpTopicsIDs
                ' The value is the whole matched a-tag, so a '#' anywhere in that tag counts, not
                ' only in its href.
                If d.Value.Contains("#") Then
                    lnkHelpTopicsIDsWithAnchors.Add(d.Key)
                End If
            Next

            If lnkHelpTopicsIDsWithAnchors.Count > 0 Then

                Dim t As FENSALIX_HelpTopicDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_HelpTopicDataTable)()
                Dim v As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(t)

                v.Columns.AddDBColumns()
                ' The default view rules apply, so deleted topics, and devel-only ones when system
                ' help can't be edited, are never regenerated here.
                t.SetupDefaultHelpTopicDataView(t, v)
                v.Filters.SetColumnFilter(t.HelpTopicIDColumn, lnkHelpTopicsIDsWithAnchors, FilterOperator.OperatorInList)
                t.TableAdapter.Load(t, v)

                For Each r In t.Select
                    FENSALIX_HelpTopicDataTable.EnsureHelpTopicsAreUpToDate(r, False) 'Only deals with anchors but dont go any further
                Next
            End If

        End If


    End Sub


#Region " Linked Objects "
    ''' <summary>
    ''' Finds topic links: for each a-tag, the first href is taken with quotes removed. It must
    ''' contain ".htm", and its file name without extension must parse as a GUID. Each result pairs
    ''' the topic ID with the full tag text, which callers use to look for anchors and in error
    ''' messages.
    ''' </summary>
    Public Shared Function GetReferencedHelpTopicIDs(HelpContentText As String) As List(Of KeyValuePair(Of Guid, String))

        Dim result As New List(Of KeyValuePair(Of Guid, String))

        If Len(HelpContentText) > 0 Then
            Dim aTagRegEx As Regex = CCCHTMLRegExLibrary.ATagRegEx
            Dim hrefRegEx As Regex = CCCHTMLRegExLibrary.HREFLinkRegEx

            'To find the HREF which we want
            Dim mchATags As MatchCollection = aTagRegEx.Matches(HelpContentText)

            'First loop through all the A tags which has found
            For Each mch As Match In mchATags
                Dim strCaption As String = mch.Value
                Dim strC2 As String = mch.Groups(1).Value

                'Now loop through all the HREF tags which has been found
                Dim mchHrefTags As MatchCollection = hrefRegEx.Matches(strCaption)
                If mchHrefTags.Count > 0 Then
                    Dim strLink As String = mchHrefTags(0).Value
                    strLink = strLink.Replace("""", "")

                    If strLink.IndexOf(".htm", StringComparison.OrdinalIgnoreCase) >= 0 Then
                        ' Path methods can throw on link text that is not a valid path, and such
                        ' links are skipped.
                        Try
                            Dim helpTopicID As Guid
                            If Guid.TryParse(System.IO.Path.GetFileNameWithoutExtension(strLink), helpTopicID) Then
                                result.Add(New KeyValuePair(Of Guid, String)(helpTopicID, strCaption))
                            End If
                        Catch ex As Exception
                            'Ignore
                        End Try

                    End If
                End If
            Next
        End If

        Return result
    End Function


    ''' <summary>
    ''' Finds referenced help files through the image-tag expression. Group 1 gives the source,
    ''' whose file name without extension must parse as a GUID. Each entry pairs that ID with the
    ''' whole tag for use in messages and extension checks.
    ''' </summary>
    Public Shared Function GetReferencedHelpTopicFileIDs(HelpContentText As String) As List(Of KeyValuePair(Of Guid, String))

        Dim result As New List(Of KeyValuePair(Of Guid, String))

        If Len(HelpContentText) > 0 Then

            Dim CaptureRegex As Regex = CCCHTMLRegExLibrary.ImageTagRegEx
            Dim mchNameTags As MatchCollection = CaptureRegex.Matches(HelpContentText)
            For Each mch As Match In mchNameTags
                Dim strHelpTopicFileID As String = mch.Groups(1).Value
                Dim strCaption As String = mch.Value

                Dim helpTopicImageID As Guid
                If Guid.TryParse(System.IO.Path.GetFileNameWithoutExtension(strHelpTopicFileID), helpTopicImageID) Then
                    result.Add(New KeyValuePair(Of Guid, String)(helpTopicImageID, strCaption))
                End If
            Next
        End If

        Return result
    End Function

    Public Shared Sub ValidateHelpTopicFileIDs(row As FENSALIX_HelpTopicRow, rules As FENSALIXBrokenRulesList)
        ValidateHelpTopicFileIDs(row, row.ContentText, rules)
    End Sub



    ''' <summary>
    ''' Every problem is added with StrictEnforcement. A missing file row is reported and nothing
    ''' else is checked for that reference. A non-fixed file used by a fixed topic is reported and
    ''' skips the extension check.
    ''' </summary>
    Public Shared Sub ValidateHelpTopicFileIDs(row As FENSALIX_HelpTopicRow, HtmlContentText As String, rules As FENSALIXBrokenRulesList)

        Dim helpTopicFileIDs As List(Of KeyValuePair(Of Guid, String)) = GetReferencedHelpTopicFileIDs(HtmlContentText)

        If helpTopicFileIDs.Count > 0 Then
            Dim t As FENSALIX_HelpTopicFileDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_HelpTopicFileDataTable)()
            Dim v As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(t)

            v.Columns.EnsureColumnsAreSelected(False, False, t.HelpTopicFileIDColumn, t.OriginalFileNameColumn, t.IsCAFColumn, t.IsFixedColumn)

            ' The view has no ID filter, so the lookup below searches every help file row that the
            ' load returns.
            t.Load(v)

            Dim HelpTopicFileIDList As New List(Of Guid)(helpTopicFileIDs.Count)

            For Each HelpTopic In helpTopicFileIDs
                Dim HelpTopicFileRow As FENSALIX_HelpTopicFileRow = t.FindByHelpTopicFileID(HelpTopic.Key)
                If HelpTopicFileRow Is Nothing Then
                    rules.Add("In topic '" & row.Title & "', help image '" & HelpTopic.Value & "' is invalid, there is no help image with the HelpTopicImageID that is in that html page.", EnforcementLevel.StrictEnforcement)
                Else
                    If Not HelpTopicFileRow.IsFixed.GetValueOrDefault() Then
                        If row.IsFixed.GetValueOrDefault() Then
                            rules.Add("In topic '" & row.Title & "', the help image '" & HelpTopic.Value & "' (" + HelpTopicFileRow.FileCaption + ") looks invalid, in a Fixed help topic, there appear to be images that are not fixed.", EnforcementLevel.StrictEnforcement)
                            Continue For
                        End If
                    End If
                    Dim FileName As String = System.IO.Path.GetFileName(HelpTopicFileRow.OriginalFileName)
                    Dim FileExt As String = System.IO.Path.GetExtension(HelpTopicFileRow.OriginalFileName).ToLower
                    ' The extension check is a lower-case text search in the image tag. For
                    ' example, an OriginalFileName of "diagram.PNG" needs ".png" somewhere in the
                    ' tag.
                    If HelpTopic.Value.ToLower.Contains(FileExt) = False Then
                        rules.Add("In topic '" & row.Title & "', the help image '" & HelpTopic.Value & "' looks invalid, the file types don't seem to match: " & FileName & ".", EnforcementLevel.StrictEnforcement)
                    End If
                End If

            Next
        End If

    End Sub
    Public Shared Sub ValidateHelpTopicIDs(row As FENSALIX_HelpTopicRow, rules As FENSALIXBrokenRulesList)
        ValidateHelpTopicIDs(row, row.ContentText, rules)
    End Sub

    ''' <summary>
    ''' Reports, with StrictEnforcement, each link whose GUID has no help topic row among those
    ''' loaded. Only existence is checked here, not the fixed, CAF or devel-only flags.
    ''' </summary>
    Public Shared Sub ValidateHelpTopicIDs(row As FENSALIX_HelpTopicRow, HtmlContentText As String, rules As FENSALIXBrokenRulesList)

        Dim helpTopicIDs As List(Of KeyValuePair(Of Guid, String)) = GetReferencedHelpTopicIDs(HtmlContentText)

        If helpTopicIDs.Count > 0 Then
            Dim t As FENSALIX_HelpTopicDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_HelpTopicDataTable)()
            Dim v As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(t)

            v.Columns.EnsureColumnsAreSelected(False, False, t.HelpTopicIDColumn, t.IsCAFColumn, t.IsFixedColumn, t.IsDevelOnlyColumn)

            t.Load(v)

            Dim HelpTopicIDList As New List(Of Guid)(helpTopicIDs.Count)

            For Each HelpTopic In helpTopicIDs
                Dim HelpTopicRow As FENSALIX_HelpTopicRow = t.FindByHelpTopicID(HelpTopic.Key)
                If HelpTopicRow Is Nothing Then
                    rules.Add("In topic '" & row.Title & "', the link to the help topic '" & HelpTopic.Value & "' looks invalid, there is no help topic with the HelpTopicID that is in that link.", EnforcementLevel.StrictEnforcement)
                End If
            Next
        End If

    End Sub
    ''' <summary>
    ''' Pulls anchor names from anchor tags: everything after the first "name", with quotes, '=',
    ''' '&gt;' and '/' removed and spaces trimmed. For example, &lt;a name="intro"&gt; gives
    ''' "intro".
    ''' </summary>
    Public Shared Function GetReferencedAnchors(HelpContentText As String) As List(Of String)

        Dim results As New List(Of String)

        If Len(HelpContentText) > 0 Then

            Dim CaptureRegex As Regex = CCCHTMLRegExLibrary.AnchorRegEx
            Dim mchAnchorTags As MatchCollection = CaptureRegex.Matches(HelpContentText)
            For Each mch As Match In mchAnchorTags
                Dim str As String = mch.Value
                Dim str1 As String = str.Substring(str.IndexOf("name") + 4)
                str1 = str1.Replace("""", "").Replace("'", "").Replace("=", "").Replace(">", "").Replace("/", "")
                str1 = str1.Trim
                results.Add(str1)
            Next

        End If

        Return results
    End Function

    ''' <summary>
    ''' Works in two passes. First only file metadata is loaded for all referenced IDs, and each
    ''' local file is compared to its LastModifiedDate. Then only the stale IDs are loaded again
    ''' with every DB column, including the file content, and stored. Current files never pull their
    ''' content. Returns True when at least one file was written.
    ''' </summary>
    Public Shared Function EnsureHelpFilesAreUpToDate(HelpTopicFileIDs As List(Of KeyValuePair(Of Guid, String))) As Boolean

        Dim t As FENSALIX_HelpTopicFileDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_HelpTopicFileDataTable)()
        Dim v As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(t)
        Dim HelpTopicFileIDs2 As New List(Of Guid)
        Dim HelpTopicFileIDsToBeUpdated As New List(Of Guid)

        If HelpTopicFileIDs.Count > 0 Then
            For Each HelpTopicFileID In HelpTopicFileIDs
                HelpTopicFileIDs2.Add(HelpTopicFileID.Key)
            Next

            v.Columns.EnsureColumnsAreSelected(False, False, t.HelpTopicFileIDColumn, t.OriginalFileNameColumn, t.LastModifiedByColumn, t.LastModifiedDateColumn)
            v.Filters.SetColumnFilter(t.HelpTopicFileIDColumn, HelpTopicFileIDs2, FilterOperator.OperatorInList)
            t.TableAdapter.Load(t, v)
        End If


        For Each ID In HelpTopicFileIDs2

            'If we get a row 
            Dim Row As FENSALIX_HelpTopicFileRow = t.FindByHelpTopicFileID(ID)
            If Row IsNot Nothing Then

                Dim FilePath As String = HelpFileLibrary.GetFilePath(Row.GetFileName)
                Dim fi As New IO.FileInfo(FilePath)
                ' A file counts as stale when it is missing or when its write time does not match
                ' the row's LastModifiedDate.
                If fi.Exists = False OrElse FENSALIXDateTimeLibrary.AreDatesTheSame(Row.LastModifiedDate, fi.LastWriteTime) = False Then
                    HelpTopicFileIDsToBeUpdated.Add(ID)
                End If

            End If
        Next

        'We want to update this from the server
        If HelpTopicFileIDsToBeUpdated.Count > 0 Then
            ' The metadata-only rows are cleared so the full reload into the same table starts
            ' empty.
            t.Clear()
            v = FENSALIXDataViewDataSet.CreateDataView(t)
            v.Columns.AddDBColumns()
            v.Filters.SetColumnFilter(t.HelpTopicFileIDColumn, HelpTopicFileIDsToBeUpdated, FilterOperator.OperatorInList)
            t.TableAdapter.Load(t, v)

            For Each Row As FENSALIX_HelpTopicFileRow In t.Select
                HelpFileLibrary.EnsureItemIsStored(Row.GetFileName, Row.File, Row.LastModifiedDate)
            Next
        End If


        Return HelpTopicFileIDsToBeUpdated.Count > 0


    End Function


    ''' <summary>
    ''' The header is the title in an H1 followed by a line break. The title is inserted as plain
    ''' text with no HTML encoding.
    ''' </summary>
    Public Shared Function AddHeaderToHelp(Row As FENSALIX_HelpTopicRow, HelpContextText As String) As String
        'Add a header 
        Return "<H1>" + Row.Title + "</H1>" + vbNewLine + HelpContextText
    End Function

    ''' <summary>
    ''' Places the topic inside the template's body. If the content is itself a full page, only the
    ''' part between its body tags is kept. The template must contain opening and closing body tags,
    ''' because the first match of each is used to find where the content goes.
    ''' </summary>
    Public Shared Function GetHtmlFileString(Row As FENSALIX_HelpTopicRow, IncludeHeader As Boolean) As String

        'Get the template 
        Dim Content As String = Row.ContentText
        ' Empty content becomes a single space so that the inserted body is never empty.
        If Len(Content) = 0 Then Content = " "

        Dim Template As String = GetHelpTemplate()

        Dim matchesOpenTemplateBodyTag As MatchCollection = CCCHTMLRegExLibrary.OpeningBODYTagRegEx.Matches(Template)
        Dim matchesClosesTemplateBodyTag As MatchCollection = CCCHTMLRegExLibrary.ClosingBODYTagRegEx.Matches(Template)

        Dim matchesOpenContentBodyTag As MatchCollection = CCCHTMLRegExLibrary.OpeningBODYTagRegEx.Matches(Content)
        Dim matchesClosesContentBodyTag As MatchCollection = CCCHTMLRegExLibrary.ClosingBODYTagRegEx.Matches(Content)

        If matchesClosesContentBodyTag.Count > 0 Then
            Dim clThisLocation As New FENSALIXStringLocation(Content, matchesOpenContentBodyTag(0).Index + matchesOpenContentBodyTag(0).Length, matchesClosesContentBodyTag(0).Index - 1)
            Content = clThisLocation.GetTextAtLocation
        End If

        If IncludeHeader Then
            Content = FENSALIX_HelpTopicDataTable.AddHeaderToHelp(Row, Content)
        End If

        Dim clSaveLocation As New FENSALIXStringLocation(Template, matchesOpenTemplateBodyTag(0).Index + matchesOpenTemplateBodyTag(0).Length, matchesClosesTemplateBodyTag(0).Index - 1)

        Return Template.Substring(0, clSaveLocation.StartPosition) + Content + Template.Substring(clSaveLocation.EndPosition)

    End Function

    ''' <summary>
    ''' Trims leading whitespace and line breaks twice, because either kind can sit in front of the
    ''' other. Each Replace pass turns three CR/LF pairs into two, so runs of three or four line
    ''' breaks end up as two.
    ''' </summary>
    Public Shared Function CleanPlainText(HtmlString As String) As String
        Dim Result As String = ""
        If Len(HtmlString) > 0 Then
            Result = HtmlString.TrimStart
            Result = Result.TrimStart(vbCrLf.ToCharArray)
            Result = Result.TrimStart
            Result = Result.TrimStart(vbCrLf.ToCharArray)
            Result = Result.Replace(vbCrLf & vbCrLf & vbCrLf, vbCrLf & vbCrLf)
            Result = Result.Replace(vbCrLf & vbCrLf & vbCrLf, vbCrLf & vbCrLf)
        End If
        Return Result
    End Function


#End Region

#End Region

End Class
