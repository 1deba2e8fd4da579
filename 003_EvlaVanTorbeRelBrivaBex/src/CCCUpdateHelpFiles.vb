' Builds and refreshes help topics in the CCC_HelpTopic tables from four sources: HTML files on
' disk, data source metadata rendered through a report, XML documentation files beside the help
' assemblies, and the system settings tables. Each generator loads a CCC_HelpTopicDataTable,
' changes rows in memory and saves once at the end. HTML is pushed through the shared htmlEditBox
' control to get a parsed document or its plain text, so each use must read
' webBrowserBody.Document right after setting HtmlText and before the next set. The file import
' runs in a fixed order: import each file, rewrite links in changed rows, optionally apply the
' table-of-contents structure, default empty titles, then save topics and image files.
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Form holding the help generators; each button handler loads its own tables, so no table state is
''' kept between clicks.
''' </summary>
Public Class CCCUpdateHelpFiles

    ''' <summary>
    ''' Runs on load: the assembly button is usable only when the help library reports at least one
    ''' help assembly, and the "selected topics" option shows how many grid rows are selected on the
    ''' calling form.
    ''' </summary>
    Protected Overrides Sub OnLoadSafe(ByVal e As System.EventArgs)
        MyBase.OnLoadSafe(e)

        btnGenerateCCCDLLHelp.Enabled = CCCbaseSharedReplaceableLibrary(Of CCCHelpLibrary).GetInstance.GetHelpAssemblies.Count > 0

        ' The form expects to be opened from a CCCHelpTopicListForm, because the next line reads
        ' that form's grid.
        Dim frmHelpTopics = TryCast(CallingForm, CCCHelpTopicListForm)
        optDataSourceSelectedTopics.Text = frmHelpTopics.grdHelpTopics.SelectedRows.Count & " selected Help Topics"

    End Sub

    ''' <summary>
    ''' Opens a file picker, seeded with the folder and name of the current path when there is one.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click

        OpenFileDialog1.AddExtension = True
        If Len(txtFilePath.Text) > 0 Then
            ' Path.GetDirectoryName and GetFileName throw on malformed paths; the empty Catch lets
            ' the dialog still open with its default folder.
            Try
                OpenFileDialog1.InitialDirectory = System.IO.Path.GetDirectoryName(txtFilePath.Text)
                OpenFileDialog1.FileName = System.IO.Path.GetFileName(txtFilePath.Text)
            Catch ex As Exception

            End Try
        End If
        OpenFileDialog1.Title = "Open RoboHelp project or htm file ..."
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtFilePath.Text = OpenFileDialog1.FileName
        End If

    End Sub

    ''' <summary>
    ''' Works out the root folder and decides whether to import a single file or a whole folder tree
    ''' before calling ImportHtmlFilesFromPath.
    ''' </summary>
    Private Sub btnGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGo.Click

        Dim PathName = txtFilePath.Text
        If Len(PathName) > 0 Then
            Dim RootFolder As String = System.IO.Path.GetDirectoryName(PathName)
            Dim FileName = System.IO.Path.GetFileName(PathName)

            ' Structure can be updated only when a .xpj file was picked, because
            ' DoParentChildLinks reads the table-of-contents file next to it. The check is
            ' case-sensitive.
            Dim UpdateStructure = chkUpdateStructure.Checked
            If Not FileName.EndsWith(".xpj") Then
                UpdateStructure = False
            End If
            ' Only a picked .htm file is imported on its own; any other path is cleared so the
            ' import walks the root folder tree. Example: "C:\Help\p.xpj" gives root "C:\Help" and
            ' a folder walk, while "C:\Help\a\b.htm" gives root "C:\Help\a", a single file and no
            ' structure update.
            If Not PathName.EndsWith(".htm") Then
                PathName = ""
            End If

            ' The Catch rethrows, so the Finally restores the cursor and the "Done" message below
            ' is reached only when the import finished.
            Try
                Me.Cursor = Windows.Forms.Cursors.WaitCursor

                ImportHtmlFilesFromPath(RootFolder, PathName, UpdateStructure)

            Catch ex As Exception
                Throw
            Finally
                Me.Cursor = Windows.Forms.Cursors.Default
            End Try

            CCCMessagePresentation.ShowMessage("Imported help files and related images into CCC_HelpTopic* tables", "Done", Me, btnGo, MessageIconType.InfoMessage, MessageType.PersistantMessage)

        End If

    End Sub

    ''' <summary>
    ''' Loads every existing topic except the generated "DataSource:*" ones, so HTML files never
    ''' match or relink data source topics. Image rows are not preloaded; ImportImageFile fetches
    ''' them one file name at a time into tblHelpFile.
    ''' </summary>
    Private Sub ImportHtmlFilesFromPath(ByVal RootFolder As String, ByVal FilePath As String, ByVal UpdateStructure As Boolean)

        Dim tblHelp = CCCObjectFactory.CreateObject(Of CCC_HelpTopicDataTable)
        Dim Data = CCCDataViewDataSet.CreateDataView(tblHelp)
        Data.Columns.AddAllColumns()
        Data.Filters.SetColumnFilter(tblHelp.OriginalFileNameColumn, "DataSource:*", FilterOperator.OperatorNotLike)
        ' This import loads the whole topic table including content, so the adapter's command
        ' timeout is scaled up for this load only.
        tblHelp.TableAdapter.CommandTimeoutFactor = 100
        tblHelp.TableAdapter.Load(tblHelp, Data)

        Dim tblHelpFile = CCCObjectFactory.CreateObject(Of CCC_HelpTopicFileDataTable)

        ' A non-empty FilePath means a single file. Otherwise the root comes first in the list,
        ' then every subfolder found by AddFilesFromFolder, and each folder's .htm files are
        ' imported.
        If Len(FilePath) > 0 Then
            ImportHtmlFile(tblHelp, tblHelpFile, RootFolder, FilePath)
        Else
            Dim directories As New List(Of String)
            directories.Add(RootFolder)
            AddFilesFromFolder(directories, RootFolder)
            For Each FolderPath In directories
                ImportHtmlFiles(tblHelp, tblHelpFile, RootFolder, FolderPath)
            Next
        End If

        ' Links are rewritten only after every file has been imported, so a link can resolve to a
        ' topic added later in the same run. Only rows added or modified in this run are touched;
        ' other topics keep their stored links.
        For Each rowHelp In tblHelp.Select.Where(Function(r) r.RowState = DataRowState.Added Or r.RowState = DataRowState.Modified)
            htmlEditBox.HtmlText = rowHelp.ContentText

            ' The rewritten document is read back from the editor because DoLinks changes the
            ' parsed elements, not the row's text.
            Dim HTMLDoc = htmlEditBox.webBrowserBody.Document
            DoLinks(HTMLDoc, rowHelp, tblHelp, RootFolder)
            rowHelp.ContentText = HTMLDoc.Body.InnerHtml
        Next

        ' Structure runs after relinking and may add heading rows that have no file and no
        ' content.
        If UpdateStructure Then
            DoParentChildLinks(tblHelp, RootFolder)
        End If

        'Any Helps with Null value Tiles will set to "New"
        For Each rowHelp In tblHelp.Select.Where(Function(r) Len(r.Title) = 0).ToArray
            rowHelp.Title = "New"
        Next

        ' Topics are saved before image files; both tables were filled during the import above.
        tblHelp.TableAdapter.Save(tblHelp)
        tblHelpFile.TableAdapter.Save(tblHelpFile)

    End Sub

    ''' <summary>
    ''' Depth-first recursion: each folder is added before its own subfolders. A folder whose name
    ''' ends in "!" is skipped with its whole subtree. Example: root with A, A\x and B!\y adds A and
    ''' A\x only.
    ''' </summary>
    Private Sub AddFilesFromFolder(ByVal directories As List(Of String), ByVal FolderPath As String)
        For Each item In System.IO.Directory.GetDirectories(FolderPath, "*", IO.SearchOption.TopDirectoryOnly)
            If Not item.EndsWith("!") Then
                directories.Add(item)
                AddFilesFromFolder(directories, item)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Uses the first .hhc file directly in the root folder (extension checked case-insensitively)
    ''' as an XML document whose "toc" element holds the tree. Without such a file nothing changes.
    ''' </summary>
    Private Sub DoParentChildLinks(ByVal tblHelp As CCC_HelpTopicDataTable, ByVal RootFolder As String)

        Dim TopicFile As String = ""
        For Each item In System.IO.Directory.GetFiles(RootFolder)
            If item.EndsWith(".hhc", StringComparison.OrdinalIgnoreCase) Then
                TopicFile = item
                Exit For
            End If
        Next
        If Len(TopicFile) > 0 Then
            Dim xmlDoc As New Xml.XmlDocument
            xmlDoc.Load(TopicFile)
            Dim items = xmlDoc.Item("toc").ChildNodes
            DoParentChildLinks_Sub(items, tblHelp, Nothing)
        End If

    End Sub
    ''' <summary>
    ''' Walks one level of the tree recursively. A node with a link is matched to an existing topic
    ''' by file name; a node without a link becomes a new heading row titled by its name. Nodes
    ''' without a name, or whose link matches no topic, are skipped together with their children.
    ''' </summary>
    Private Sub DoParentChildLinks_Sub(ByVal items As Xml.XmlNodeList, ByVal tblHelp As CCC_HelpTopicDataTable, ByVal ParentRow As CCC_HelpTopicRow)
        Dim SortOrder As Integer = 0
        For Each item As Xml.XmlNode In items
            Dim nameAttribute = item.Attributes("name")
            Dim linkAttribute = item.Attributes("link")
            If nameAttribute IsNot Nothing Then
                Dim Title = nameAttribute.Value
                Dim row As CCC_HelpTopicRow = Nothing
                If linkAttribute IsNot Nothing Then
                    Dim FileName = linkAttribute.Value
                    ' The part from the last "#" is an in-page anchor and is dropped, so
                    ' "a.htm#s1" is looked up as "a.htm".
                    If FileName.Contains("#") Then
                        FileName = FileName.Substring(0, FileName.LastIndexOf("#"))
                    End If
                    row = tblHelp.FindByFileName(FileName)
                Else
                    row = tblHelp.NewRow
                    row.Title = Title
                    tblHelp.AddRow(row)
                End If

                If row IsNot Nothing Then
                    ' SortOrder counts only rows that were found or created, starting at 1 for
                    ' each level. Example: siblings A (found), B (not found), C (heading) get A=1
                    ' and C=2.
                    SortOrder += 1
                    row.SortOrder = SortOrder
                    If ParentRow IsNot Nothing Then
                        ' Top-level nodes are passed a Nothing parent, so their existing
                        ' ParentHelpTopicID is left as it was.
                        row.ParentHelpTopicID = ParentRow.HelpTopicID
                    End If
                    Dim ChildItems = item.ChildNodes
                    If ChildItems.Count > 0 Then
                        DoParentChildLinks_Sub(ChildItems, tblHelp, row)
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Only .htm files directly inside FolderPath are read; subfolders come from the list built by
    ''' AddFilesFromFolder. On the .NET Framework a three-letter extension pattern also matches
    ''' longer extensions such as .html.
    ''' </summary>
    Private Sub ImportHtmlFiles(ByVal tblHelp As CCC_HelpTopicDataTable, ByVal tblHelpFile As CCC_HelpTopicFileDataTable, ByVal RootPath As String, ByVal FolderPath As String)

        For Each item In System.IO.Directory.GetFiles(FolderPath, "*.htm", IO.SearchOption.TopDirectoryOnly)
            ImportHtmlFile(tblHelp, tblHelpFile, RootPath, item)
        Next

    End Sub

    ''' <summary>
    ''' Imports one HTML file into a topic row, depending on the Add and Update check boxes.
    ''' </summary>
    Private Sub ImportHtmlFile(ByVal tblHelp As CCC_HelpTopicDataTable, ByVal tblHelpFile As CCC_HelpTopicFileDataTable, ByVal RootPath As String, ByVal FilePath As String)
        ' The stored file name is the path relative to the root, with the root removed
        ' case-insensitively: root "C:\Help" and file "C:\Help\sub\a.htm" give "\sub\a.htm".
        Dim FileName As String = CCCStringLibrary.Replace(FilePath, RootPath, "", StringComparison.OrdinalIgnoreCase)

        Dim rowHelp = tblHelp.Select.Where(Function(r) String.Compare(r.OriginalFileName, FileName, StringComparison.OrdinalIgnoreCase) = 0).FirstOrDefault
        If rowHelp Is Nothing Then
            ' Falls back to a suffix match, so a stored "old\sub\a.htm" still matches
            ' "\sub\a.htm". Because this uses Like, any [, ?, # or * in the file name act as
            ' pattern characters.
            rowHelp = tblHelp.Select.Where(Function(r) r.OriginalFileName.ToLower Like "*" & FileName.ToLower).FirstOrDefault
        End If

        ' Outcome by case: found with Update off, the file is skipped; found with Update on, the
        ' row is updated; not found with Add on, a new row is created; not found with Add off,
        ' nothing is imported.
        If (rowHelp IsNot Nothing) AndAlso (Not chkUpdate.Checked) Then
            rowHelp = Nothing
        Else

            ' With no row, rowHelp?.IsCAF is Nothing and matches no Case. A row marked CAF is left
            ' untouched unless this runs in the CAF environment, and the method returns without
            ' reading the file.
            Select Case rowHelp?.IsCAF
                Case True
                    If Not CCCEnvironmentLibrary.IsCAF Then
                        rowHelp = Nothing
                        Exit Sub
                    End If
            End Select

            If (rowHelp Is Nothing) AndAlso chkAdd.Checked Then
                rowHelp = tblHelp.NewRow
                rowHelp.IsFixed = True
                rowHelp.IsCAF = CCCEnvironmentLibrary.IsCAF
                rowHelp.LastModifiedBy = CCCAuthenticationLibrary.GetCurrentUserName(Nothing)
                rowHelp.LastModifiedDate = CCCDateTimeLibrary.Now
                tblHelp.AddRow(rowHelp)
            End If
        End If

        ' From here rowHelp is either the matched row or the new one; OriginalFileName is set
        ' again so a suffix-matched row now holds the relative path.
        If rowHelp IsNot Nothing Then

            rowHelp.OriginalFileName = FileName

            Dim File = System.IO.File.ReadAllText(FilePath)

            'Find <!--[ if !vml]--> and <![endif]-->
            File = File.Replace("<![if !vml]>", "")
            ' The replacements are exact and case-sensitive, so only these spellings of the
            ' markers are removed; the content between them is kept.
            File = File.Replace("<![endif]>", "")


            ' Loading the text into the editor gives a parsed HtmlDocument; the title comes from
            ' its <title> element.
            htmlEditBox.HtmlText = File
            Dim HTMLDoc = htmlEditBox.webBrowserBody.Document

            'Title
            rowHelp.Title = HTMLDoc.Title

            rowHelp.Title = rowHelp.Title.Replace(" - HelpPortal", "") 'the composer export() appends this to the title, so remove it.

            'Body
            If HTMLDoc.Body IsNot Nothing Then

                ' Scans body elements in document order through MSHTML. Elements that are not
                ' header elements, and divs, are passed over; the first other one ends the scan
                ' and is removed only when it is an H1 or H2. So at most one leading heading is
                ' removed.
                Dim descendants As mshtml.IHTMLElementCollection = CType(CType(HTMLDoc.DomDocument, mshtml.IHTMLDocument2).body.all, mshtml.IHTMLElementCollection)
                For Each ele As mshtml.IHTMLElement In descendants
                    Dim tagEle As mshtml.HTMLHeaderElement = TryCast(ele, mshtml.HTMLHeaderElement)
                    If tagEle Is Nothing OrElse String.Equals(tagEle.tagName, "div", StringComparison.OrdinalIgnoreCase) Then
                        Continue For
                    ElseIf String.Equals(tagEle.tagName, "H1", StringComparison.OrdinalIgnoreCase) Then
                        ele.outerHTML = ""
                        Exit For
                    ElseIf String.Equals(tagEle.tagName, "H2", StringComparison.OrdinalIgnoreCase) Then
                        ele.outerHTML = ""
                        Exit For
                    Else
                        Exit For
                    End If
                Next

                ' Plain text is taken after the heading is removed and before image sources are
                ' rewritten.
                rowHelp.PlainText = CCC_HelpTopicDataTable.CleanPlainText(HTMLDoc.Body.InnerText)

                Dim FolderPath As String = System.IO.Path.GetDirectoryName(FilePath)
                ' DoImages changes the src attributes in the parsed document, so ContentText must
                ' be read afterwards, as on the next line.
                DoImages(HTMLDoc, rowHelp, tblHelpFile, RootPath, FolderPath) 'screen shots that are linked in the help topic

                rowHelp.ContentText = HTMLDoc.Body.InnerHtml

            End If
        End If

    End Sub

    ''' <summary>
    ''' Add linkes to images within the Help Topic
    ''' </summary>
    Private Sub DoImages(ByVal HTMLText As HtmlDocument, ByVal rowHelp As CCC_HelpTopicRow, ByVal tblHelpFile As CCC_HelpTopicFileDataTable, ByVal RootPath As String, ByVal FolderPath As String)

        ' For each image, src is turned into a Uri and its local path is checked. Only paths that
        ' are not valid URLs are resolved against the HTML file's folder and imported. When the
        ' import returns a row, src is replaced by that row's file name; otherwise src stays as
        ' written.
        For Each item As HtmlElement In HTMLText.Images
            Dim src = item.GetAttribute("src")
            ' The alt text becomes the image caption in ImportImageFile when present.
            Dim alt = item.GetAttribute("alt")
            Dim uri = CCC_HelpTopicFileDataTable.GetURIFromImageSRCTag(src, False)
            Dim FilePath As String = uri.LocalPath
            Dim IsWebfile As Boolean = CCCValidationLibrary.URLIsValid(FilePath)
            If Not IsWebfile Then
                Dim ImagePath = MergePaths(FolderPath, FilePath)
                Dim rowHelpFile = ImportImageFile(tblHelpFile, RootPath, ImagePath, rowHelp, alt)
                If rowHelpFile IsNot Nothing Then
                    Dim NewSRC As String = rowHelpFile.GetFileName
                    item.SetAttribute("src", NewSRC)
                End If

            End If

        Next

    End Sub

    ''' <summary>
    ''' Given FilePath from html, calculate absolute path 
    ''' </summary>
    Private Function MergePaths(ByVal ParentPath As String, ByVal ChildFileNameAndPath As String) As String

        ' Resolves a relative path from the HTML against the file's folder. Example: "C:\Help\a\b"
        ' and "../../img/x.png" become "..\..\img\x.png"; two leading "..\" climb to "C:\Help",
        ' giving "C:\Help\img\x.png". Only leading "..\" parts are consumed.
        ChildFileNameAndPath = ChildFileNameAndPath.Replace("/", "\")
        Do While ChildFileNameAndPath.StartsWith("..\")
            ParentPath = System.IO.Path.GetDirectoryName(ParentPath)
            ChildFileNameAndPath = ChildFileNameAndPath.Substring(Len("..\"))
        Loop

        ' Path.Combine returns the child unchanged when it is already rooted, so absolute image
        ' paths pass through.
        Return System.IO.Path.Combine(ParentPath, ChildFileNameAndPath)

    End Function

    ''' <summary>
    ''' Rewrites each link to point at the stored topic it refers to; the table passed as
    ''' tblHelpFile is the topic table, not the image table.
    ''' </summary>
    Private Sub DoLinks(ByVal HTMLText As HtmlDocument, ByVal rowHelp As CCC_HelpTopicRow, ByVal tblHelpFile As CCC_HelpTopicDataTable, ByVal RootPath As String)

        For Each item As HtmlElement In HTMLText.Links
            Dim href = item.GetAttribute("href")
            Dim title = item.GetAttribute("title")
            Dim uri = CCC_HelpTopicFileDataTable.GetURIFromImageSRCTag(href, False)

            Dim FileName As String = uri.LocalPath
            ' Anchors titled "Link to this Section" are removed from the document, not rewritten.
            If title = "Link to this Section" Then
                'neglect to handle this
                item.OuterHtml = ""
            Else
                ' Both replacements work on the whole string: "../sub/a.htm" becomes "\sub\a.htm",
                ' matching the relative names stored by ImportHtmlFile.
                FileName = FileName.Replace("/", "\")
                FileName = FileName.Replace("..", "")
                ' Three lookups in order: exact file name, then stored names ending with the
                ' link's name, then, if the link has a title, a topic with that title. Rows with
                ' an empty file name are never matched by name.
                Dim rowHelpFile As CCC_HelpTopicRow = tblHelpFile.Select.Where(Function(r) Len(r.OriginalFileName) > 0 AndAlso (String.Compare(r.OriginalFileName, FileName, StringComparison.OrdinalIgnoreCase) = 0)).FirstOrDefault
                If rowHelpFile Is Nothing Then rowHelpFile = tblHelpFile.Select.Where(Function(r) Len(r.OriginalFileName) > 0 AndAlso (r.OriginalFileName.EndsWith(FileName, StringComparison.OrdinalIgnoreCase))).FirstOrDefault
                If rowHelpFile Is Nothing AndAlso (Len(title) > 0) Then rowHelpFile = tblHelpFile.Select.Where(Function(r) Len(r.Title) > 0 AndAlso (r.Title.Equals(title, StringComparison.OrdinalIgnoreCase))).FirstOrDefault

                If (rowHelpFile IsNot Nothing) Then
                    ' Topics link to each other as "<HelpTopicID>.htm"; ImportDLLXml searches
                    ' content for this same form to find related topics.
                    Dim NewHREF = rowHelpFile.HelpTopicID.ToString & ".htm"
                    item.SetAttribute("href", NewHREF)

                End If

            End If

        Next

    End Sub


    ''' <summary>
    ''' Enter/Update a single image
    ''' </summary>
    Private Function ImportImageFile(ByVal tblHelpFile As CCC_HelpTopicFileDataTable, ByVal RootPath As String, ByVal FilePath As String, ByVal rowHelp As CCC_HelpTopicRow, ByVal Tooltip As String) As CCC_HelpTopicFileRow

        ' Adds or updates one image row for an HTML topic and returns it, or returns Nothing when
        ' the file cannot be read.
        Dim File = New System.IO.FileInfo(FilePath)
        ' Image rows are keyed by the path relative to the root, as topics are.
        Dim FileName As String = CCCStringLibrary.Replace(FilePath, RootPath, "", StringComparison.OrdinalIgnoreCase)

        'First find if help for this file has already been imported
        Dim rowHelpFile As CCC_HelpTopicFileRow

        ' Loads only rows with this file name into the shared tblHelpFile, so one table gathers
        ' the images of the whole import and saves them once.
        Dim Data = CCCDataViewDataSet.CreateDataView(tblHelpFile)
        Data.Columns.AddAllColumns()
        Data.Filters.SetColumnFilter(tblHelpFile.OriginalFileNameColumn, FileName)
        tblHelpFile.TableAdapter.Load(tblHelpFile, Data)
        rowHelpFile = tblHelpFile.Select.Where(Function(r) r.OriginalFileName = FileName).FirstOrDefault

        ' A new row is not added to the table yet; it is added only at the end once the file has
        ' been read.
        If rowHelpFile Is Nothing Then
            rowHelpFile = tblHelpFile.NewRow
            rowHelpFile.IsCompressed = False
            rowHelpFile.LastModifiedBy = CCCAuthenticationLibrary.GetCurrentUserName(Nothing)
            rowHelpFile.LastModifiedDate = CCCDateTimeLibrary.Now
        End If

        rowHelpFile.OriginalFileName = FileName

        Try
            ' When reading the bytes throws, the exception is logged and Nothing is returned, so
            ' the caller keeps the image's original src.
            rowHelpFile.File = tblHelpFile.GetFileBites(File.FullName)
        Catch ex As Exception
            rowHelpFile = Nothing
            'Ignore and use a standard help file image for missing file.
            CCCApplicationLoggingLibrary.WriteException(ex)
        End Try

        If rowHelpFile IsNot Nothing Then
            Dim Caption As String = ""
            ' Caption is the alt text, otherwise the file name without its folder.
            If Len(Tooltip) > 0 Then
                Caption = Tooltip
            ElseIf Len(FileName) > 0 Then
                Caption = System.IO.Path.GetFileName(FileName)
            End If
            ' A caption longer than the column's MaxLength is cut to its first 50 characters.
            If Len(Caption) > tblHelpFile.FileCaptionColumn.MaxLength Then
                Caption = Caption.Substring(0, 50)
            End If
            rowHelpFile.FileCaption = Caption

            ' Detached means the row came from NewRow above; an existing row already belongs to
            ' the table.
            If rowHelpFile.RowState = DataRowState.Detached Then
                tblHelpFile.AddRow(rowHelpFile)
            End If
        End If

        Return rowHelpFile

    End Function

    ''' <summary>
    ''' Same cursor and rethrow pattern as btnGo: the message appears only when generation finished.
    ''' </summary>
    Private Sub btnGenerateDataSourceHelp_Click(sender As Object, e As EventArgs) Handles btnGenerateDataSourceHelp.Click
        Try
            Me.Cursor = Windows.Forms.Cursors.WaitCursor

            UpdateDataSourcesHelp(optDataSourceUpdatedDate.Checked, optDataSourceSelectedTopics.Checked)

        Catch ex As Exception
            Throw
        Finally
            Me.Cursor = Windows.Forms.Cursors.Default
        End Try

        CCCMessagePresentation.ShowMessage("Generated help files from Data Sources into CCC_HelpTopic* tables", "Done", Me, btnGenerateDataSourceHelp, MessageIconType.InfoMessage, MessageType.PersistantMessage)

    End Sub
    ''' <summary>
    ''' Loads only the generated "DataSource:*" topics, the rows the HTML import leaves out, then
    ''' regenerates one topic per fixed, non-temporary data source in name order.
    ''' </summary>
    Private Sub UpdateDataSourcesHelp(OnlyIfUpdated As Boolean, OnlySelected As Boolean)
        Dim tblHelp = CCCObjectFactory.CreateObject(Of CCC_HelpTopicDataTable)
        Dim Data = CCCDataViewDataSet.CreateDataView(tblHelp)
        Data.Columns.AddDBColumns(False, False)
        Data.Filters.SetColumnFilter(tblHelp.OriginalFileNameColumn, "DataSource:*", FilterOperator.OperatorLike)
        tblHelp.TableAdapter.Load(tblHelp, Data)

        Dim tblHelpDataSource = CCCObjectFactory.CreateObject(Of CCC_HelpTopicContextDataSourceDataTable)

        Dim tblDataSource = CCCMetaData.GetDataSourceList
        Dim OnlyIDs As New List(Of Guid)
        ' The selected grid rows are read as help topic rows; a data source counts as selected
        ' when its ID equals a selected topic's ID, which holds because each generated topic takes
        ' its data source's ID.
        For Each rowHelpTopic As CCC_HelpTopicRow In TryCast(CallingForm, CCCHelpTopicListForm).grdHelpTopics.SelectedRows
            OnlyIDs.Add(rowHelpTopic.HelpTopicID.GetValueOrDefault)
        Next

        For Each rowDataSource In tblDataSource.Select.Where(Function(r) r.IsFixed.GetValueOrDefault AndAlso Not r.IsTempTable.GetValueOrDefault).OrderBy(Function(r) r.DataSourceName)

            If OnlySelected = True Then
                If Not OnlyIDs.Contains(rowDataSource.DataSourceID.GetValueOrDefault) Then
                    Continue For
                End If
            End If

            UpdateDataSourceHelp(tblHelp, tblHelpDataSource, rowDataSource, OnlyIfUpdated)
        Next

        ' Topics are saved before context rows, since each context row refers to a topic ID.
        tblHelp.TableAdapter.Save(tblHelp)
        tblHelpDataSource.TableAdapter.Save(tblHelpDataSource)
    End Sub

    ''' <summary>
    ''' Creates, refreshes or deletes the help topic for one data source, stored under the file name
    ''' "DataSource:&lt;DataSourceID&gt;".
    ''' </summary>
    Private Sub UpdateDataSourceHelp(tblHelp As CCC_HelpTopicDataTable, tblHelpDataSource As CCC_HelpTopicContextDataSourceDataTable, row As CCC_DataSourceRow, OnlyIfUpdated As Boolean)

        Dim TopicName = "DataSource:" & row.DataSourceID.ToString
        Dim helpSource = tblHelp.FindByFileName(TopicName)

        If helpSource IsNot Nothing Then
            ' In updated-only mode an existing topic is kept when the data source has no modified
            ' date, or when the topic is newer. Example: topic at 10:00 and source at 09:00 is
            ' skipped; source at 11:00 is regenerated. A missing topic is always generated.
            If OnlyIfUpdated Then
                If row.LastModifiedDate Is Nothing Then
                    Exit Sub
                End If
                If helpSource.LastModifiedDate IsNot Nothing AndAlso row.LastModifiedDate IsNot Nothing AndAlso helpSource.LastModifiedDate > row.LastModifiedDate Then
                    Exit Sub
                End If
            End If
        End If

        Dim Datasource = CCCMetaData.GetDataSource(row.DataSourceID.GetValueOrDefault)
        Dim HelpTemplate_DataSource As CCC_HelpTopicRow
        ' When the metadata has no such data source, only an existing topic leads to a warning;
        ' nothing is changed.
        If Datasource IsNot Nothing Then
            ' A data source not marked IncludeInHelp has its existing topic deleted instead of
            ' refreshed.
            If Datasource.DataSourceRow.IncludeInHelp Then

                ' The two parent headings are created on first need with template content; the
                ' lookups heading gets a fixed ID so its children can refer to it.
                HelpTemplate_DataSource = tblHelp.FindByFileName("DataSource:Parent")
                If HelpTemplate_DataSource Is Nothing Then
                    HelpTemplate_DataSource = tblHelp.NewRow
                    HelpTemplate_DataSource.OriginalFileName = "DataSource:Parent"
                    HelpTemplate_DataSource.Title = "Data Sources"
                    HelpTemplate_DataSource.ContentText = CCC_HelpTopicDataTable.GetHelpTemplate
                    tblHelp.AddRow(HelpTemplate_DataSource)
                End If

                Dim HelpTemplate_DataSource_Lookups = tblHelp.FindByFileName("DataSource:Parent(Lookups)")
                If HelpTemplate_DataSource_Lookups Is Nothing Then
                    HelpTemplate_DataSource_Lookups = tblHelp.NewRow
                    HelpTemplate_DataSource_Lookups.OriginalFileName = "DataSource:Parent(Lookups)"
                    HelpTemplate_DataSource_Lookups.Title = "Data Sources (Lookups)"
                    HelpTemplate_DataSource_Lookups.ContentText = CCC_HelpTopicDataTable.GetHelpTemplate
                    HelpTemplate_DataSource_Lookups.HelpTopicID = New Guid("5350cf99-4e39-43cf-b923-4c47096f39fe")
                    tblHelp.AddRow(HelpTemplate_DataSource_Lookups)
                End If

                ' A report stored as "_CCC_DataSourceHelp" is used when present, otherwise a
                ' built-in report design, and it is made editable before the views below are built
                ' on it.
                Dim ReportDesign = CCCMetaData.FindReport("_CCC_DataSourceHelp", Nothing)
                If ReportDesign Is Nothing Then
                    ReportDesign = CCC_HelpTopicDataTable.GetDataSourceHelpReport
                End If
                CCCDataSetLibrary.MakeDataSetEditable(ReportDesign)

                Dim Message As New CCCEmailMessageWriter
                Dim DataView = CCCDataViewDataSet.CreateDataView(ReportDesign)
                DataView.Columns.AddAllColumns(False, False)

                Dim UserView = ReportDesign.CreateDefaultUserViewForReportDataSource
                UserView.Columns.AddAllColumns(False, False)
                ' The user view filter limits the report data to this data source before the data
                ' is loaded.
                UserView.Filters.AddRow(LogicAndOr.And, "DataSourceID", FilterOperator.OperatorEquals, row.DataSourceID, False)
                Message.InitialiseForProcessing(ReportDesign, DataView, UserView, False, False)

                Message.LoadDataForProcessing()

                ' The report's email body text is filled from the loaded data, then parsed by the
                ' editor to get the body's HTML and text.
                Dim strBody = Message.GetFormattedTextForMessageData(Message.Data, ReportDesign.ReportRow.EmailBodyText, False, Nothing)

                htmlEditBox.HtmlText = strBody
                Dim hBody = htmlEditBox.webBrowserBody.Document.Body
                Dim HelpTemplate_DataSources_Static = CCC_HelpTopicDataTable.GetHelpTemplate

                If helpSource Is Nothing Then
                    helpSource = tblHelp.NewRow
                    ' The topic ID equals the data source ID, which the selected-only mode relies
                    ' on.
                    helpSource.HelpTopicID = row.DataSourceID
                    helpSource.OriginalFileName = TopicName
                    tblHelp.AddRow(helpSource)
                End If

                helpSource.ContentText = hBody.InnerHtml
                helpSource.PlainText = hBody.InnerText
                helpSource.Title = row.Caption & " (Data Source)"
                helpSource.SortOrder = 10

                ' Simple lookups go under the lookups heading, all others under the general one.
                If row.IsSimpleLookup Then
                    helpSource.ParentHelpTopicID = HelpTemplate_DataSource_Lookups.HelpTopicID
                Else
                    helpSource.ParentHelpTopicID = HelpTemplate_DataSource.HelpTopicID
                End If
                helpSource.HelpContextLevel = CCCHelpContextLevel.Child

                helpSource.IsFixed = True
                ' The CAF flag follows the data source name: a "_CCC_" prefix, in any case, marks
                ' it as CAF.
                If row.DataSourceName.StartsWith("_CCC_", StringComparison.OrdinalIgnoreCase) Then
                    helpSource.IsCAF = True
                Else
                    helpSource.IsCAF = False
                End If
                helpSource.LastModifiedBy = CCCAuthenticationLibrary.GetCurrentUserName(Nothing)
                helpSource.LastModifiedDate = CCCDateTimeLibrary.Now

                ' A new topic always gets a context row. For an existing topic the database is
                ' checked for a row with this topic and data source, so regeneration does not add
                ' a duplicate.
                Dim AddTopicContext As Boolean = True
                If helpSource.RowState <> DataRowState.Added Then
                    Dim tblCheck = CCCObjectFactory.CreateObject(Of CCC_HelpTopicContextDataSourceDataTable)
                    Dim DataCheck = CCCDataViewDataSet.CreateDataView(tblCheck)
                    DataCheck.Columns.AddAllColumns(False, False)
                    DataCheck.Filters.SetColumnFilter(tblCheck.HelpTopicIDColumn, helpSource.HelpTopicID)
                    DataCheck.Filters.SetColumnFilter(tblCheck.DataSourceIDColumn, row.DataSourceID)
                    Dim ContextID = tblCheck.TableAdapter.DLookup(Of Guid?)(tblCheck.HelpTopicContextDataSourceIDColumn, DataCheck)
                    If ContextID IsNot Nothing Then AddTopicContext = False
                End If

                If AddTopicContext Then
                    Dim rowTopicContext = tblHelpDataSource.NewRow
                    rowTopicContext.HelpTopicID = helpSource.HelpTopicID
                    rowTopicContext.DataSourceID = row.DataSourceID
                    tblHelpDataSource.AddRow(rowTopicContext)
                End If
            Else
                If helpSource IsNot Nothing Then
                    helpSource.Delete()
                End If
            End If
        Else
            If helpSource IsNot Nothing Then
                CCCMessagePresentation.ShowMessage("Unable to find Data Source for help '" & helpSource.Title & "' (" & TopicName & ")", "Error", FindForm, btnGenerateDataSourceHelp, MessageIconType.WarningMessage, MessageType.DialogMessage)

            End If
        End If
    End Sub
    ''' <summary>
    ''' Reads a report design from XML into a new report dataset and returns it read-only.
    ''' </summary>
    Private Shared Function GetReportFromString(ByVal XMLData As String) As CCCReportDataSet
        Dim rData As CCCReportDataSet = CCCObjectFactory.CreateObject(Of CCCReportDataSet)
        rData.ReadXml(New IO.StringReader(XMLData))
        rData.AcceptChanges() 'needed so that the saved rows wont be marked as new.
        CCCDataSetLibrary.MakeDataSetReadOnly(rData)
        Return rData
    End Function

    ''' <summary>
    ''' Loads all topics, merges the documentation of each help assembly into them, and saves once;
    ''' any exception stops before the save.
    ''' </summary>
    Private Sub btnGenerateCCCDLLHelp_Click(sender As Object, e As EventArgs) Handles btnGenerateCCCDLLHelp.Click
        Try
            Me.Cursor = Windows.Forms.Cursors.WaitCursor

            Dim tblHelp = CCCObjectFactory.CreateObject(Of CCC_HelpTopicDataTable)
            Dim Data = CCCDataViewDataSet.CreateDataView(tblHelp)
            Data.Columns.AddDBColumns(False, False)
            tblHelp.TableAdapter.Load(tblHelp, Data)

            For Each Assembly In CCCbaseSharedReplaceableLibrary(Of CCCHelpLibrary).GetInstance.GetHelpAssemblies
                ImportDLLXml(tblHelp, Assembly)
            Next

            tblHelp.TableAdapter.Save(tblHelp)

        Catch ex As Exception
            Throw
        Finally
            Me.Cursor = Windows.Forms.Cursors.Default
        End Try

        CCCMessagePresentation.ShowMessage("Generated help files from CAF DLLs into CCC_HelpTopic tables", "Done", Me, btnGenerateCCCDLLHelp, MessageIconType.InfoMessage, MessageType.PersistantMessage)
    End Sub

    ''' <summary>
    ''' Builds one topic per documented type of the assembly from its XML documentation and
    ''' reflection on the assembly's types.
    ''' </summary>
    Private Sub ImportDLLXml(ByVal tblHelp As CCC_HelpTopicDataTable, ByVal DLLFile As Reflection.Assembly)

        ' All help contexts are loaded here and later matched against each topic's title to list
        ' related topics.
        Dim tblContext = CCCObjectFactory.CreateObject(Of CCC_HelpTopicContextDataTable)
        Dim dataContext = CCCDataViewDataSet.CreateDataView(tblContext)
        dataContext.Columns.AddDBColumns()
        tblContext.Load(dataContext)

        ' The doc XML is expected next to the DLL with the same base name, e.g.
        ' "C:\bin\VallaDor.dll" becomes "C:\bin\VallaDor.xml". The replace is case-sensitive and
        ' changes every ".dll" in the path. If the file is missing, Load throws and the whole run
        ' stops before the save.
        Dim xmlFileName = DLLFile.Location.Replace(".dll", ".xml")

        'Read Xml
        'Dictionary of Object (i.e. static class)
        '   Dictionary of Method , Dictionary of properties (i.e. Summary = "")
        Dim AssemblyLibrary As New Dictionary(Of String, Dictionary(Of String, Dictionary(Of String, String)))

        Dim xmlDoc As New Xml.XmlDocument
        xmlDoc.Load(xmlFileName)

        ' Each child is a <member> whose name attribute holds a documentation ID such as "T:",
        ' "M:" or "P:" followed by the full name.
        Dim items = xmlDoc.Item("doc").Item("members").ChildNodes

        '           -     Property
        '           -   Method
        'XXXLibrary -  Object
        ' T:EvlaVan.TorbeRel.VallaDor.CCCDataSetLibrary
        ' M:EvlaVan.TorbeRel.VallaDor.CCCDataSetLibrary.EvlaVan#CCC#TorbeRel#VallaDor#CCCDataSetLibrary#CopyDataChangesFromRowToDataSet(System.Data.DataSet,System.Data.DataSet)
        'P:EvlaVan.TorbeRel.VallaDor.CCCDataSetLibrary.EvlaVan#CCC#TorbeRel#VallaDor#CCCDataSetLibrary#CCCUserProps.DeveloperMode

        For Each item As Xml.XmlNode In items

            Dim nameAttribute = item.Attributes("name")
            Dim items2 = item.ChildNodes

            If nameAttribute IsNot Nothing Then
                ' Example: "M:EvlaVan.TorbeRel.VallaDor.CCCDataSetLibrary.Foo(System.String)"
                ' gives type "EvlaVan.TorbeRel.VallaDor.CCCDataSetLibrary" and member
                ' "Foo(System.String)", cleaned to "Foo(String)". A "T:" entry gives an empty
                ' member name, which stands for the type itself.
                Dim ObjectName As String = ImportDLLXml_GetObjectName(nameAttribute.Value.ToString)
                Dim MethodName As String = ImportDLLXml_GetMethodName(nameAttribute.Value.ToString, ObjectName)
                MethodName = CleanObjectName(MethodName)
                If ObjectName IsNot Nothing Then
                    Dim ObjectDetail As Dictionary(Of String, Dictionary(Of String, String)) = Nothing
                    AssemblyLibrary.TryGetValue(ObjectName, ObjectDetail)
                    If ObjectDetail Is Nothing Then
                        ObjectDetail = New Dictionary(Of String, Dictionary(Of String, String))
                        AssemblyLibrary.Add(ObjectName, ObjectDetail)
                    End If
                    ' Tag name to text for one member; a repeated tag overwrites the earlier one.
                    Dim MethodDetail As New Dictionary(Of String, String)
                    For Each item2 As Xml.XmlNode In items2
                        ' Each parameter gets its own "param:<name>" entry with an indent and a
                        ' trailing <BR>.
                        If item2.Name = "param" Then
                            Dim fullText As String = ""
                            Dim ParamName = item2.Attributes.GetNamedItem("name").InnerText
                            Dim ParamText = ImportDLLXml_CleanXmlText(item2) & "<BR>" & vbCrLf
                            fullText &= "&nbsp;&nbsp; " & ParamText
                            MethodDetail("param:" & ParamName) = fullText
                        ElseIf item2.Name = "remarks" AndAlso Len(item2.InnerText) > 0 AndAlso item2.InnerText.StartsWith("Featured:") Then
                            Dim fullText As String = ""
                            If Len(item2.InnerText) > Len("Featured:") Then
                                fullText &= ImportDLLXml_CleanXmlText(item2).Substring(Len("Featured:")) & "<BR>" & vbCrLf
                                MethodDetail("remarks") = fullText
                            End If
                            MethodDetail("featured") = ""
                        Else
                            ' Any other tag is stored under its own name as "attr:value " pairs
                            ' followed by its cleaned text.
                            Dim fullText As String = ""
                            If item2.Attributes IsNot Nothing Then
                                For Each itemattr As Xml.XmlNode In item2.Attributes
                                    fullText &= itemattr.Name & ":" & ImportDLLXml_CleanXmlText(itemattr) & " "
                                Next
                            End If
                            MethodDetail(item2.Name) = fullText & ImportDLLXml_CleanXmlText(item2)
                        End If
                    Next
                    ' Members with no child tags are not stored, though their type's entry was
                    ' already created above.
                    If MethodDetail.Count > 0 Then
                        ObjectDetail(MethodName) = MethodDetail
                    End If
                End If
            End If
        Next

        ' Second pass: each documented type that the assembly can resolve becomes or updates a
        ' topic.
        For Each ObjectItem In AssemblyLibrary
            Dim className = ObjectItem.Key
            Dim objectDetail = ObjectItem.Value

            ' This returns Nothing when the type is not found in the assembly (such as a nested
            ' type, which the doc file writes with dots): that class is passed over.
            Dim objType = DLLFile.GetType(className, False)
            If objType Is Nothing Then Continue For
            ' Existing topics are found by full type name in OriginalFileName and are always
            ' regenerated.
            Dim rowHelp = tblHelp.Select.Where(Function(r) r.OriginalFileName = className).FirstOrDefault

            If rowHelp Is Nothing Then
                ' A missing "" key gives a default pair whose Value is Nothing. A new topic is
                ' created only when the type's own remarks start with "Featured:".
                Dim ClassDefinition As Dictionary(Of String, String) = objectDetail.Where(Function(itemTopic) itemTopic.Key = "").FirstOrDefault.Value
                If ClassDefinition IsNot Nothing Then
                    If ClassDefinition.ContainsKey("featured") Then
                        rowHelp = tblHelp.NewRow
                        rowHelp.OriginalFileName = className
                        rowHelp.Title = CleanObjectName(className)
                        rowHelp.IsCAF = True
                        rowHelp.IsDevelOnly = True
                        rowHelp.IsFixed = True
                        rowHelp.SortOrder = 50
                        ' The parent heading depends on the namespace prefix; a type outside these
                        ' four namespaces gets no parent and its SortOrder is cleared.
                        If rowHelp.OriginalFileName Like "EvlaVan.TorbeRel.VallaDor.*" Then
                            rowHelp.ParentHelpTopicID = New Guid("ab2acad2-96fc-4d33-a6d9-c31a7e3861fa")
                        ElseIf rowHelp.OriginalFileName Like "EvlaVan.TorbeRel.BrivaBex.*" Then
                            rowHelp.ParentHelpTopicID = New Guid("407e7cda-61d1-48f9-a657-e248de24c4b1")
                        ElseIf rowHelp.OriginalFileName Like "EvlaVan.TorbeRel.CCCWebUI.*" Then
                            rowHelp.ParentHelpTopicID = New Guid("d0bd612f-bd26-4a7a-a19b-ce3226927a47")
                        ElseIf rowHelp.OriginalFileName Like "EvlaVan.TorbeRel.CCCWindowsService.*" Then
                            rowHelp.ParentHelpTopicID = New Guid("76f9cba5-7e86-42fe-865e-2cf834ce5a03")
                        Else
                            rowHelp.SortOrder = Nothing
                        End If
                        tblHelp.AddRow(rowHelp)
                    End If
                End If


            End If

            If rowHelp IsNot Nothing Then
                'Get Class Overview Description
                Dim sbTopicText As New System.Text.StringBuilder
                ' The type's own tags open the body, each followed by <BR>.
                Dim ClassDefinition As Dictionary(Of String, String) = objectDetail.Where(Function(itemTopic) itemTopic.Key = "").FirstOrDefault.Value
                If ClassDefinition IsNot Nothing Then
                    For Each item In ClassDefinition
                        sbTopicText.AppendLine(item.Value & "<BR>")
                    Next
                End If
                sbTopicText.AppendLine("<BR>")

                Dim Featured As New Text.StringBuilder
                ' Members are sorted by documentation key; featured ones are listed first under
                ' their own heading, and the "Other" heading is written only when some featured
                ' member produced text.
                For Each MethodTopic In objectDetail.
                        Where(Function(itemTopic) itemTopic.Key <> "").
                        OrderBy(Function(itemTopic) itemTopic.Key)
                    If MethodTopic.Value.ContainsKey("featured") Then
                        Dim DescriptionData = ImportDLLXml_GetMethodDescription(tblHelp, MethodTopic, objType)
                        If Len(DescriptionData) > 0 Then
                            Featured.AppendLine(DescriptionData)
                        End If
                    End If
                Next
                If Featured.Length > 0 Then
                    sbTopicText.AppendLine("<STRONG><U>Featured properties/methods...</U></STRONG><BR>")
                    sbTopicText.AppendLine("<BR>")
                    sbTopicText.AppendLine(Featured.ToString)
                    sbTopicText.AppendLine("<STRONG><U>Other properties/methods...</U></STRONG><BR>")
                    sbTopicText.AppendLine("<BR>")
                End If

                For Each MethodTopic In objectDetail.
                        Where(Function(itemTopic) itemTopic.Key <> "").
                        OrderBy(Function(itemTopic) itemTopic.Key)
                    If Not MethodTopic.Value.ContainsKey("featured") Then
                        Dim DescriptionData = ImportDLLXml_GetMethodDescription(tblHelp, MethodTopic, objType)
                        If Len(DescriptionData) > 0 Then
                            sbTopicText.AppendLine(DescriptionData)
                        End If
                    End If
                Next

                ' "CCC:" markers and namespace prefixes are stripped from the whole assembled
                ' body.
                Dim strText = sbTopicText.ToString
                strText = strText.Replace("CCC:" & vbCrLf, "")
                strText = strText.Replace("CCC:", "").Trim
                strText = CleanObjectName(strText)

                ' Header line: the full type name, then an "Inherits" line linking to the base
                ' type's topic when there is one, otherwise naming it as plain text.
                Dim strContent As String = rowHelp.OriginalFileName

                Dim strContentInherited As String = FindHelpTopicLinkForType(tblHelp, objType.BaseType)
                If Len(strContentInherited) > 0 Then
                    If FindHelpTopicForType(tblHelp, objType.BaseType) IsNot Nothing Then
                        strContent &= "<BR>" & vbCrLf & "&nbsp;&nbsp;&nbsp;&nbsp; Inherits " & strContentInherited
                    End If
                Else
                    Dim strInheritedTypeName = GetNameForType(objType.BaseType)
                    strContent &= "<BR>" & vbCrLf & "&nbsp;&nbsp;&nbsp;&nbsp; Inherits " & strInheritedTypeName
                End If
                strContent &= "<BR>" & vbCrLf & "<BR>" & vbCrLf

                ' Related topics come from contexts named like the title, or starting with the
                ' title and a dot, and from topics whose content links to this topic's "<id>.htm".
                ' Other generated type topics are left out. The title keys remove duplicates and
                ' give the sort order.
                Dim links As New Dictionary(Of String, String)
                Dim dtlText As String = ""
                For Each contextName As CCC_HelpTopicContextRow In tblContext.Select.Where(Function(r) String.Equals(r.ContextName, rowHelp.Title, StringComparison.OrdinalIgnoreCase) OrElse r.ContextName.StartsWith(rowHelp.Title & ".", StringComparison.OrdinalIgnoreCase))
                    Dim Link As String = "<A href=""" & contextName.HelpTopicID.GetValueOrDefault.ToString & ".htm"">" & contextName.HelpTopicTitle & "</A>"
                    links(contextName.HelpTopicTitle) = Link
                Next
                For Each contextName As CCC_HelpTopicRow In tblHelp.Select.Where(Function(r) r.ContentText Like "*""" & rowHelp.HelpTopicID.ToString & ".htm*" AndAlso (Len(r.OriginalFileName) = 0 OrElse Not r.OriginalFileName.StartsWith("EvlaVan.TorbeRel.", StringComparison.OrdinalIgnoreCase)))
                    Dim Link As String = "<A href=""" & contextName.HelpTopicID.GetValueOrDefault.ToString & ".htm"">" & contextName.Title & "</A>"
                    links(contextName.Title) = Link
                Next
                If links.Count > 0 Then
                    dtlText = "Related Help Topics..." & "<BR>" & vbCrLf
                    For Each item In links.OrderBy(Function(str) str.Key)
                        dtlText &= "- " & item.Value & vbCrLf & "<BR>"
                    Next
                    dtlText &= "<BR>" & vbCrLf
                End If

                ' Final layout is header, related topics, then member text; plain text is taken
                ' through the editor.
                strText = strContent & dtlText & strText
                rowHelp.ContentText = strText
                htmlEditBox.HtmlText = strText
                rowHelp.PlainText = CCC_HelpTopicDataTable.CleanPlainText(htmlEditBox.webBrowserBody.Document.Body.InnerText)
                rowHelp.LastModifiedBy = CCCAuthenticationLibrary.GetCurrentUserName(Nothing)
                rowHelp.LastModifiedDate = CCCDateTimeLibrary.Now
            End If
        Next

    End Sub
    ''' <summary>
    ''' System types show their short name; other types link to their topic when one exists, else
    ''' show their short name. Example: System.String gives "String". A generic parameter has no
    ''' FullName, so it falls through and gives its name, such as "T".
    ''' </summary>
    Private Shared Function GetHelpTopicLinkOrTextForType(ByVal tblHelp As CCC_HelpTopicDataTable, ByVal objType As Type) As String
        If Len(objType.FullName) > 0 AndAlso objType.FullName.StartsWith("System.") Then
            Return objType.Name
        Else
            Dim Name As String = FindHelpTopicLinkForType(tblHelp, objType)
            If Len(Name) = 0 Then
                Name = objType.Name
            End If
            Return Name
        End If
    End Function
    ''' <summary>
    ''' Returns an anchor to the type's topic in the "&lt;id&gt;.htm" form, or "" when no topic
    ''' matches.
    ''' </summary>
    Private Shared Function FindHelpTopicLinkForType(ByVal tblHelp As CCC_HelpTopicDataTable, ByVal objType As Type) As String
        Dim Name As String = ""
        Dim row = FindHelpTopicForType(tblHelp, objType)
        If row IsNot Nothing Then
            Name = "<A href=""" & row.HelpTopicID.GetValueOrDefault.ToString & ".htm"">" & row.Title & "</A>"
        End If
        Return Name
    End Function

    ''' <summary>
    ''' Matches a topic whose OriginalFileName equals the type's full name without generic
    ''' arguments.
    ''' </summary>
    Private Shared Function FindHelpTopicForType(ByVal tblHelp As CCC_HelpTopicDataTable, ByVal objType As Type) As CCC_HelpTopicRow
        Dim row As CCC_HelpTopicRow = Nothing
        If objType IsNot Nothing Then
            Dim ObjectName = GetNameForType(objType)
            If Len(ObjectName) > 0 Then
                row = tblHelp.Select.Where(Function(r) r.OriginalFileName = ObjectName).FirstOrDefault
            End If
        End If
        Return row
    End Function
    Private Shared Function GetNameForType(ByVal objType As Type) As String
        Dim Name As String = ""
        If objType IsNot Nothing Then
            Name = objType.FullName
            ' Cuts generic arguments: "System.Collections.Generic.List`1[[System.String, ...]]"
            ' becomes "System.Collections.Generic.List`1".
            If Len(Name) > 0 AndAlso Name.Contains("[") Then
                Name = Name.Substring(0, Name.IndexOf("["))
            End If
        End If
        Return Name
    End Function

    ''' <summary>
    ''' Removes these prefixes anywhere in the text, so it works on whole HTML bodies as well as
    ''' names. Order matters: longer prefixes come first. Example: "System.Collections.Generic.List"
    ''' becomes "System.List", then "List".
    ''' </summary>
    Private Shared Function CleanObjectName(ByVal ObjectName As String) As String
        ObjectName = ObjectName.Replace("EvlaVan.TorbeRel.BrivaBex.", "")
        ObjectName = ObjectName.Replace("EvlaVan.TorbeRel.VallaDor.", "")
        ObjectName = ObjectName.Replace("EvlaVan.TorbeRel.CCCWebUI.", "")
        ObjectName = ObjectName.Replace("EvlaVan.TorbeRel.CCCWindowsService.", "")
        ObjectName = ObjectName.Replace("EvlaVan.TorbeRel.CCCUnitTestLib.", "")
        ObjectName = ObjectName.Replace("Janus.Windows.GridEX.", "")
        ObjectName = ObjectName.Replace("Collections.Generic.", "")
        ObjectName = ObjectName.Replace("System.Windows.Forms.", "")
        ObjectName = ObjectName.Replace("System.Windows.", "")
        ObjectName = ObjectName.Replace("System.Data.", "")
        ObjectName = ObjectName.Replace("System.", "")

        Return ObjectName

    End Function
    ''' <summary>
    ''' Turns a documentation node into HTML text: InnerXml keeps inner tags as text, line breaks
    ''' become &lt;BR&gt;, and the reference tags are flattened so their names remain between
    ''' spaces.
    ''' </summary>
    Private Shared Function ImportDLLXml_CleanXmlText(ByVal Xml As Xml.XmlNode) As String
        Dim lines As String = Xml.InnerXml
        lines = lines.Replace("CCC:" & vbCrLf, "")
        lines = lines.Replace(vbCrLf, "<BR>" & vbCrLf)
        lines = lines.Replace("CCC:", "")
        lines = lines.Replace("<typeparamref name=""", " ").Replace(""">", " ").Replace("</typeparamref>", " ")
        lines = lines.Replace("<paramref name=""", " ").Replace(""">", " ").Replace("</paramref>", " ")
        lines = lines.Replace("<param name=""", " ").Replace(""">", " ").Replace("</param>", " ")
        lines = lines.Replace("<see cref=""", " ").Replace(""">", " ").Replace("</see>", " ")
        lines = lines.Replace("<value>", " ").Replace("</value>", " ")
        lines = lines.Replace("<H1>", " ").Replace("</H1>", " ")

        ' Each pass cuts from a "<code " opening up to the first ">" in the text, and stops once
        ' that ">" lies before the opening.
        Dim CodeStart = lines.IndexOf("<code ", StringComparison.OrdinalIgnoreCase)
        While CodeStart > 0
            Dim CodeEnd = lines.IndexOf(">") + 1
            If CodeEnd < CodeStart Then Exit While
            lines = lines.Substring(0, CodeStart) & lines.Substring(CodeEnd)
            CodeStart = lines.IndexOf("<code ", StringComparison.OrdinalIgnoreCase)
        End While

        ' Two passes reduce any run of up to four spaces to one.
        lines = lines.Replace("  ", " ").Replace("  ", " ").Trim
        Return lines

    End Function
    ''' <summary>
    ''' Finds the reflected member for one documentation entry and renders it as HTML, or returns ""
    ''' when it is not found, has no summary, or is a method without a public, protected or
    ''' overridable flag.
    ''' </summary>
    Private Shared Function ImportDLLXml_GetMethodDescription(ByVal tblHelp As CCC_HelpTopicDataTable, ByVal item As KeyValuePair(Of String, Dictionary(Of String, String)), ByVal objType As Type) As String
        Dim sbTopicText As New System.Text.StringBuilder
        Dim MethodName = item.Key
        If Len(MethodName) > 0 Then
            ' Parameter list and generic arity are stripped: "Foo``1(System.String)" becomes
            ' "Foo".
            If MethodName.IndexOf("(") > 0 Then
                MethodName = MethodName.Substring(0, MethodName.IndexOf("("))
            End If
            MethodName = MethodName.Replace("``0", "").Replace("``1", "").Replace("``2", "")
        End If
        ' Tried in order: an exact name, a property getter "get_" plus the name, then any declared
        ' member whose name starts with the name.
        Dim Methods = objType.GetMembers(Reflection.BindingFlags.DeclaredOnly Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic).
            Where(Function(m) m.Name = MethodName)
        If Methods Is Nothing OrElse Methods.Count = 0 Then
            Methods = objType.GetMembers(Reflection.BindingFlags.DeclaredOnly Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic).
                Where(Function(m) m.Name = "get_" & MethodName)
        End If
        If Methods Is Nothing OrElse Methods.Count = 0 Then
            Methods = objType.GetMembers(Reflection.BindingFlags.DeclaredOnly Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic).
                Where(Function(m) m.Name Like MethodName & "*")
        End If

        Dim Method As Reflection.MemberInfo = Nothing
        If Methods IsNot Nothing AndAlso Methods.Count <> 0 Then
            If Methods.Count = 1 Then
                Method = Methods(0)
            Else
                ' With several matches, each method's full signature, read through a non-public
                ' reflection property, is normalised and compared with the documentation key,
                ' where "{}" becomes "[]", "@" (by-reference) is dropped and the type prefix
                ' removed. Without a match the first member is used.
                For Each item2 In Methods
                    If TypeOf item2 Is Reflection.MethodInfo Then
                        Dim s1 = CleanObjectName(CStr(item2.GetType.GetProperty("FullName", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic).GetValue(item2, Nothing)).Replace(item2.DeclaringType.FullName & ".", "").Replace(", ", ",").Replace("()", "")).Replace("`0", "").Replace("`1", "").Replace("[T]", "").Replace(" ByRef", "")
                        Dim s2 = item.Key
                        s2 = s2.Replace("``0", "").Replace("``1", "").Replace("``2", "")
                        s2 = s2.Replace("{", "[").Replace("}", "]")
                        s2 = s2.Replace("@", "")
                        s2 = s2.Replace(objType.Name & ".", "")
                        'DataSets
                        s2 = s2.Replace("CCCDataSetLibrary.", "")
                        If String.Equals(s1, s2, StringComparison.OrdinalIgnoreCase) Then
                            Method = item2
                            Exit For
                        End If
                    End If
                Next
                If Method Is Nothing Then
                    Method = Methods(0)
                End If
            End If
        End If
        If Method IsNot Nothing Then
            Dim strName = item.Key
            strName = strName.Replace("{", "[").Replace("}", "]")
            Dim strDefinition As String = ""
            Dim BindingFlag As Reflection.BindingFlags = Reflection.BindingFlags.Default
            Try
                ' The binding flags come from a non-public property of the runtime's reflection
                ' object; when it cannot be read the value stays Default and no Shared or Public
                ' prefix is added from it.
                BindingFlag = CType(Method.GetType.GetProperty("BindingFlags", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic).GetValue(Method, Nothing), Reflection.BindingFlags)
            Catch ex As Exception

            End Try
            ' Properties read as "Property Name As Type", with "ReadOnly" when there is no setter.
            If Method.MemberType = Reflection.MemberTypes.Property Then
                Dim Property1 As Reflection.PropertyInfo = CType(Method, Reflection.PropertyInfo)
                strDefinition = "Property " & strName & " As " & GetHelpTopicLinkOrTextForType(tblHelp, Property1.PropertyType)
                If Not Property1.CanWrite Then
                    strDefinition = "ReadOnly " & strDefinition
                End If
                Dim Attribute1 As Reflection.MethodAttributes
                Try
                    Attribute1 = CType(Method.GetType.GetProperty("Attributes", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic).GetValue(Method, Nothing), Reflection.MethodAttributes)
                Catch ex As Exception

                End Try
            ElseIf Method.MemberType = Reflection.MemberTypes.Method Then
                Dim Method1 As Reflection.MethodInfo = CType(Method, Reflection.MethodInfo)
                If Method1.ReturnType IsNot GetType(Void) Then
                    strDefinition = "Function " & strName & "() As " & GetHelpTopicLinkOrTextForType(tblHelp, Method1.ReturnType)
                Else
                    strDefinition = "Sub " & strName & "()"
                End If
                Dim Attribute1 As Reflection.MethodAttributes = Reflection.MethodAttributes.PrivateScope
                Try
                    Attribute1 = CType(Method.GetType.GetProperty("Attributes", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic).GetValue(Method, Nothing), Reflection.MethodAttributes)
                Catch ex As Exception

                End Try
                Dim Used As Boolean = False
                ' Only methods can be rejected: a private method has neither flag and no Family
                ' bit, so Used stays False and it is left out of the topic.
                If (Attribute1 And Reflection.MethodAttributes.CheckAccessOnOverride) = Reflection.MethodAttributes.CheckAccessOnOverride Then
                    strDefinition = "Overridable " & strDefinition
                    Used = True
                End If
                If (BindingFlag And Reflection.BindingFlags.Public) = Reflection.BindingFlags.Public Then
                    strDefinition = "Public " & strDefinition
                    Used = True
                ElseIf (Attribute1 And Reflection.MethodAttributes.Family) = Reflection.MethodAttributes.Family Then
                    strDefinition = "Protected " & strDefinition
                    Used = True
                End If
                If Not Used Then Return ""
            ElseIf Method.MemberType = Reflection.MemberTypes.Event Then
                strDefinition = "Event " & strName
                Dim Attribute1 As Reflection.MethodAttributes
                Try
                    Attribute1 = CType(Method.GetType.GetProperty("Attributes", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic).GetValue(Method, Nothing), Reflection.MethodAttributes)
                Catch ex As Exception

                End Try
            ElseIf Method.MemberType = Reflection.MemberTypes.Field Then
                strDefinition = "Field " & strName
            Else
                strDefinition = strName
            End If
            ' Shared and Public prefixes also apply to properties, events and fields; Public is
            ' not added twice.
            If (BindingFlag And Reflection.BindingFlags.Static) = Reflection.BindingFlags.Static Then
                strDefinition = "Shared " & strDefinition
            End If
            If (BindingFlag And Reflection.BindingFlags.Public) = Reflection.BindingFlags.Public AndAlso Not strDefinition.Contains("Public") Then
                strDefinition = "Public " & strDefinition
            End If
            ' A member without a summary produces no text even when found.
            If item.Value.Keys.Contains("summary") Then
                Dim TopicText As String = ""
                TopicText &= "<A name=""" & strName & """></A><BR>" & vbCrLf
                TopicText &= "<strong>" & strDefinition & "</strong><BR>" & vbCrLf

                TopicText &= item.Value("summary")
                TopicText &= "<BR>" & vbCrLf

                ' Parameters list names and types, linked to topics where they exist, without
                ' their descriptions.
                If TypeOf Method Is Reflection.MethodInfo AndAlso CType(Method, Reflection.MethodInfo).GetParameters.Count > 0 Then
                    TopicText &= "Parameters:" & vbCrLf & "<UL>"
                    For Each Param In CType(Method, Reflection.MethodInfo).GetParameters
                        TopicText &= "<LI><strong>" & Param.Name & " As " & GetHelpTopicLinkOrTextForType(tblHelp, Param.ParameterType) & "</strong>"
                    Next
                    TopicText &= "</UL>" & vbCrLf
                End If
                If TypeOf Method Is Reflection.MethodInfo AndAlso CType(Method, Reflection.MethodInfo).ReturnType IsNot GetType(Void) Then
                    Dim ReturnType As String = GetHelpTopicLinkOrTextForType(tblHelp, CType(Method, Reflection.MethodInfo).ReturnType)
                    TopicText &= "Returns:" & vbCrLf & "<UL>"
                    TopicText &= "<LI><strong>" & ReturnType & "</strong>"
                    ' The default pair has a Key of Nothing when there is no "returns" tag.
                    Dim itemReturns = item.Value.Where(Function(o) o.Key = "returns").FirstOrDefault
                    If itemReturns.Key IsNot Nothing Then
                        TopicText &= " " & itemReturns.Value
                    End If
                    TopicText &= "</UL>" & vbCrLf
                End If
                TopicText &= "<BR>" & vbCrLf

                ' Remaining tags, such as remarks, are written as "tag: text"; those already shown
                ' above are left out.
                For Each item2 In item.Value.Where(Function(o) o.Key <> "summary" AndAlso Not o.Key.StartsWith("param:") AndAlso o.Key <> "featured" AndAlso o.Key <> "returns")
                    TopicText &= item2.Key & ": " & item2.Value
                    TopicText &= "<BR>" & vbCrLf
                Next

                TopicText &= "<BR>" & vbCrLf

                sbTopicText.AppendLine(TopicText)
                ' Every "+", backtick and apostrophe is removed from the finished text.
                Return (sbTopicText.ToString).Replace("+", "").Replace("`", "").Replace("'", "")
            End If
        End If
        Return ""
    End Function


    ''' <summary>
    ''' Returns the type part of a documentation ID. The text is cut at "(" first so dots inside
    ''' parameter types are ignored. Example: "M:A.B.C.Foo(System.String)" becomes "M:A.B.C.Foo",
    ''' then "A.B.C".
    ''' </summary>
    Private Shared Function ImportDLLXml_GetObjectName(ByVal Ref As String) As String
        'T:EvlaVan.TorbeRel.VallaDor.DataAccess.CCCTableMissingException
        Dim Name As String
        If Ref.IndexOf("(") > 0 Then
            Name = Ref.Substring(0, Ref.IndexOf("("))
        Else
            Name = Ref
        End If

        If Name.StartsWith("T:") Then
            'Class
            Name = Name.Substring(2)
        Else
            'M: or P:
            Dim posLastDot As Integer = Name.LastIndexOf(".")
            Name = Name.Substring(2, posLastDot - 2)
        End If
        Return Name
    End Function
    ''' <summary>
    ''' "T:" plus the type name has exactly two more characters than the type name, so type entries
    ''' get "". Otherwise the text after the type name and its dot is returned:
    ''' "M:A.B.C.Foo(System.String)" gives "Foo(System.String)".
    ''' </summary>
    Private Shared Function ImportDLLXml_GetMethodName(ByVal Ref As String, ByVal ObjectName As String) As String
        'T:EvlaVan.TorbeRel.VallaDor.Data.CCCTableMissingException
        If Len(Ref) = Len(ObjectName) + 2 Then
            Return ""
        Else
            Return Ref.Substring(Ref.IndexOf(ObjectName) + ObjectName.Length + 1)
        End If
    End Function


    ''' <summary>
    ''' Rebuilds the system settings help: one list topic linking to one topic per settings area,
    ''' each listing its settings and the topics that link to them.
    ''' </summary>
    Private Sub btnGenerateSystemSettingsHelp_Click(sender As Object, e As EventArgs) Handles btnGenerateSystemSettingsHelp.Click
        Dim tblHelp = CCCObjectFactory.CreateObject(Of CCC_HelpTopicDataTable)
        Dim Data = CCCDataViewDataSet.CreateDataView(tblHelp)
        Data.Columns.AddDBColumns(False, False)
        Data.Filters.SetColumnFilter(tblHelp.OriginalFileNameColumn, "SystemSettingsHelp", FilterOperator.OperatorEquals)
        tblHelp.Load(Data)

        ' The list topic is found by title among the "SystemSettingsHelp" rows, or created with a
        ' fixed ID under a fixed parent.
        Dim rowHelpSystemSettingsList = tblHelp.Select.Where(Function(r) r.Title = "System Settings Area List").FirstOrDefault
        If rowHelpSystemSettingsList Is Nothing Then
            rowHelpSystemSettingsList = tblHelp.NewRow
            rowHelpSystemSettingsList.HelpTopicID = New Guid("971A08B2-B6A9-481C-BAA1-03C0F414A990")
            rowHelpSystemSettingsList.OriginalFileName = "SystemSettingsHelp"
            rowHelpSystemSettingsList.Title = "System Settings Area List"
            rowHelpSystemSettingsList.ParentHelpTopicID = New Guid("36161951-f8a0-4331-90c5-def6d3ec377b")
            tblHelp.AddRow(rowHelpSystemSettingsList)
        End If

        Dim sbAreaContent As New Text.StringBuilder
        sbAreaContent.AppendLine("List of Help Topics for Each of the System Setting Areas ...<BR>" & vbCrLf & "<BR>" & vbCrLf)

        ' All system settings are loaded once and grouped per area in the loop below.
        Dim tblSystemSettings = CCCObjectFactory.CreateObject(Of CCC_SystemSettingsDataTable)(Me)
        Dim dataSystemSettings = CCCDataViewDataSet.CreateDataView(tblSystemSettings)
        dataSystemSettings.Columns.AddAllColumns()
        tblSystemSettings.Load(dataSystemSettings)

        Dim tblSystemSettingArea = CCCObjectFactory.CreateObject(Of CCC_SystemSettingAreaDataTable)(Me)
        Dim dataSystemSettingArea = CCCDataViewDataSet.CreateDataView(tblSystemSettingArea)
        dataSystemSettingArea.Columns.AddAllColumns()
        dataSystemSettings.Filters.SetColumnFilter(tblSystemSettings.IsInUseColumn, True)
        tblSystemSettingArea.Load(dataSystemSettingArea)

        For Each rowSystemSettingArea In tblSystemSettingArea.Select.OrderBy(Function(r) r.Description)

            ' Each area is listed with a link to "<area ID>.htm", the ID its area topic uses.
            sbAreaContent.AppendLine("<A href=" & rowSystemSettingArea.SystemSettingAreaID.ToString & ".htm" & ">" & rowSystemSettingArea.Description & "</A>" & "<BR><BR>" & vbCrLf)

            ' The area topic's ID is the area ID; title and parent are set again on every run so
            ' renamed areas are picked up.
            Dim rowHelpSystemSettingsArea = tblHelp.Select.Where(Function(r) r.HelpTopicID.GetValueOrDefault = rowSystemSettingArea.SystemSettingAreaID.GetValueOrDefault).FirstOrDefault
            If rowHelpSystemSettingsArea Is Nothing Then
                rowHelpSystemSettingsArea = tblHelp.NewRow
                rowHelpSystemSettingsArea.HelpTopicID = rowSystemSettingArea.SystemSettingAreaID
                rowHelpSystemSettingsArea.OriginalFileName = "SystemSettingsHelp"
                rowHelpSystemSettingsArea.Title = "System Settings Area: " & rowSystemSettingArea.Description
                tblHelp.AddRow(rowHelpSystemSettingsArea)
            End If
            rowHelpSystemSettingsArea.Title = "System Settings Area: " & rowSystemSettingArea.Description
            rowHelpSystemSettingsArea.ParentHelpTopicID = New Guid("36161951-f8a0-4331-90c5-def6d3ec377b")
            ' Other topics refer to a setting as "<area ID>.htm#<Code>", matching the anchor names
            ' written below.
            Dim LinkHeader = rowHelpSystemSettingsArea.HelpTopicID.ToString & ".htm#"

            ' Loads fixed, non-developer topics whose content contains a link into this area.
            Dim tblHelpSystemSettingsChild = CCCObjectFactory.CreateObject(Of CCC_HelpTopicDataTable)
            Dim dataHelpSystemSettingsChild = CCCDataViewDataSet.CreateDataView(tblHelpSystemSettingsChild)
            dataHelpSystemSettingsChild.Columns.AddDBColumns(False, False)
            dataHelpSystemSettingsChild.Filters.SetColumnFilter(tblHelpSystemSettingsChild.ContentTextColumn, "*" & LinkHeader & "*", FilterOperator.OperatorLike)
            Data.Filters.SetColumnFilter(tblHelp.OriginalFileNameColumn, "SystemSettingsHelp", FilterOperator.OperatorNotEquals)
            dataHelpSystemSettingsChild.Filters.SetColumnFilter(tblHelpSystemSettingsChild.IsDevelOnlyColumn, False)
            dataHelpSystemSettingsChild.Filters.SetColumnFilter(tblHelpSystemSettingsChild.IsFixedColumn, True)
            tblHelpSystemSettingsChild.Load(dataHelpSystemSettingsChild)

            Dim sbContent As New Text.StringBuilder
            sbContent.AppendLine("List of System Settings in the " & rowSystemSettingArea.Description & " Settings Area ...<BR>" & vbCrLf & "<BR>" & vbCrLf)

            For Each SystemSetting In tblSystemSettings.Select.Where(Function(r) r.SystemSettingAreaID.GetValueOrDefault = rowSystemSettingArea.SystemSettingAreaID.GetValueOrDefault).OrderBy(Function(r) r.Description)
                ' Each setting gets an anchor named by its code, then its description, code, area
                ' and type, plus optional details and notes.
                sbContent.AppendLine("<A name=" & ClearText(SystemSetting.Code) & "></A><BR>" & vbCrLf)
                sbContent.AppendLine("<B>" & ClearText(SystemSetting.Description) & "</B><BR>" & vbCrLf)
                sbContent.AppendLine("Code: " & ClearText(SystemSetting.Code) & "<BR>" & vbCrLf)
                sbContent.AppendLine("Area: " & ClearText(SystemSetting.SystemSettingArea) & "<BR>" & vbCrLf)
                sbContent.AppendLine("Type: " & ClearText(SystemSetting.SystemSettingType) & "<BR>" & vbCrLf)
                If Len(SystemSetting.DetailedDescription) > 0 Then sbContent.AppendLine("Detailed Description: " & ClearText(SystemSetting.DetailedDescription) & "<BR>" & vbCrLf)
                If Len(SystemSetting.DetailedDescriptionOptions) > 0 Then sbContent.AppendLine("Available Options: " & ClearText(SystemSetting.DetailedDescriptionOptions) & "<BR>" & vbCrLf)
                If SystemSetting.UserCanChange = False Then sbContent.AppendLine("NOTE: This Setting cannot be edited by Users (User Can Change = False).<BR>" & vbCrLf)
                If SystemSetting.IsCAF = True Then sbContent.AppendLine("NOTE: This Setting is a CAF System Setting (Shared across all ProProducts).<BR>" & vbCrLf)
                sbContent.AppendLine("<BR>" & vbCrLf)

                ' Related topics are those whose content contains the area link followed by this
                ' setting's code.
                Dim ChildRows = tblHelpSystemSettingsChild.Select.Where(Function(r) r.ContentText.Contains(LinkHeader & SystemSetting.Code))
                If ChildRows.Count > 0 Then
                    sbContent.AppendLine("Related Help Topics:<BR>" & vbCrLf)
                    For Each HelpTopicItem In ChildRows
                        sbContent.AppendLine("- <A href=""" & HelpTopicItem.HelpTopicID.ToString & ".htm"" >" & HelpTopicItem.Title & "</A><BR>" & vbCrLf)
                    Next
                    sbContent.AppendLine("<BR>" & vbCrLf)
                End If

            Next

            ' Content and plain text are set for each area; the list topic gets its content after
            ' the loop, once every area link is written.
            rowHelpSystemSettingsArea.ContentText = sbContent.ToString
            htmlEditBox.HtmlText = sbContent.ToString
            rowHelpSystemSettingsArea.PlainText = CCC_HelpTopicDataTable.CleanPlainText(htmlEditBox.webBrowserBody.Document.Body.InnerText)

        Next
        rowHelpSystemSettingsList.ContentText = sbAreaContent.ToString
        htmlEditBox.HtmlText = sbAreaContent.ToString
        rowHelpSystemSettingsList.PlainText = CCC_HelpTopicDataTable.CleanPlainText(htmlEditBox.webBrowserBody.Document.Body.InnerText)

        ' Everything is saved at the end; an exception earlier in the handler leaves the database
        ' unchanged.
        tblHelp.TableAdapter.Save(tblHelp)

        CCCMessagePresentation.ShowMessage("Updated System Settings help topics", "Updated", Me, btnGenerateSystemSettingsHelp, MessageIconType.InfoMessage)

    End Sub


    ''' <summary>
    ''' Prepares database text for HTML: Nothing becomes "", apostrophes are removed and angle
    ''' brackets escaped, so "a&lt;b&gt;'c" becomes "a&amp;lt;b&amp;gt;c".
    ''' </summary>
    Private Function ClearText(str As String) As String
        If Len(str) = 0 Then
            str = ""
        End If
        str = str.Replace("'", "")
        str = str.Replace("<", "&lt;")
        str = str.Replace(">", "&gt;")
        Return str
    End Function

End Class
