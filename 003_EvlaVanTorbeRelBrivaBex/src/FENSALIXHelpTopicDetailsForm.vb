' Edits one help topic's HTML body in an HTML editor. It also shows grids of the topic's contexts,
' its context data sources and the topics whose content mentions it. On load, the stored HTML is
' rewritten so that stylesheet and image paths point into the local "Help" file folder. On save,
' the same rewrite runs in reverse, cutting those paths back to bare file names before the row's
' HTML, plain text and modification stamp are written. Image and link insertion are intercepted
' and sent through child forms, and their results are pasted into the editor when
' OnChildFormClosed fires.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXHelpTopicDetailsForm

    ''' <summary>
    ''' HTML read from the topic's file during initialisation; it is the text first loaded into the
    ''' editor.
    ''' </summary>
    Private m_OriginalText As String
    ''' <summary>
    ''' File library rooted at "Help". GetFilePath("") gives the folder root that is put in front of
    ''' image and stylesheet names when a topic is displayed.
    ''' </summary>
    Private m_HelpFileLibrary As New FENSALIXLocalFileLibrary("Help")

    Public Overrides Sub InitialiseFormForDataRow(ByVal Row As FENSALIX_HelpTopicRow, ByVal MakeFieldsReadOnly As Boolean)

        ' Runs before the base initialisation and before the topic's HTML file is read further
        ' down.
        FENSALIX_HelpTopicDataTable.EnsureHelpTopicsAreUpToDate(Row, True)

        ' The caller's MakeFieldsReadOnly value is kept. The form is also read-only for a fixed
        ' topic when the user lacks AllowEditSystemHelp. A null IsFixed counts as not fixed.
        MakeFieldsReadOnly = MakeFieldsReadOnly OrElse (Row.IsFixed.GetValueOrDefault AndAlso Not FENSALIX_HelpTopicDataTable.AllowEditSystemHelp)
        MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)


        ' These admin-only controls are both shown and enabled only under AllowEditSystemHelp,
        ' while IsFixed stays visible but is locked for other users.
        IsCAFFensalixField.Enabled = FENSALIX_HelpTopicDataTable.AllowEditSystemHelp
        IsCAFFensalixField.Visible = FENSALIX_HelpTopicDataTable.AllowEditSystemHelp
        IsDevelOnlyFensalixField.Enabled = FENSALIX_HelpTopicDataTable.AllowEditSystemHelp
        IsDevelOnlyFensalixField.Visible = FENSALIX_HelpTopicDataTable.AllowEditSystemHelp
        OriginalFileNameFensalixField.Enabled = FENSALIX_HelpTopicDataTable.AllowEditSystemHelp
        OriginalFileNameFensalixField.Visible = FENSALIX_HelpTopicDataTable.AllowEditSystemHelp
        IsFixedFensalixField.Enabled = FENSALIX_HelpTopicDataTable.AllowEditSystemHelp

        btnCheckCodeFilters.Enabled = FENSALIX_HelpTopicDataTable.AllowEditSystemHelp
        btnCheckCodeFilters.Visible = FENSALIX_HelpTopicDataTable.AllowEditSystemHelp


        ' The editor and both context grids follow the combined read-only flag, so a fixed topic
        ' opened without edit rights can be viewed but not changed.
        htmlEditBox.Enabled = Not MakeFieldsReadOnly
        grdHelpContext.Enabled = Not MakeFieldsReadOnly
        grdHelpContextDataSource.Enabled = Not MakeFieldsReadOnly

        m_OriginalText = FENSALIX_HelpTopicDataTable.GetHtmlFileString(Row, False)

        ' KeepRootFolder True loads the text into the editor with full local paths, so images and
        ' stylesheets resolve from the Help folder while editing.
        ModifyFilePathFolders(Row, m_OriginalText, True)

        htmlEditBox.LocalPath = m_HelpFileLibrary.GetFilePath(Row.GetFileName)

        ' Each of the three grids below is filtered by the current row's HelpTopicID.
        LoadHelpContext()

        LoadHelpContextDataSource()

        LoadRelatedHelp()

    End Sub

    Public Overrides Function EnsureDataBindingsAreWritten() As FENSALIXBrokenRulesList

        Return MyBase.EnsureDataBindingsAreWritten()

    End Function
    Protected Friend Overrides Function StoreChangesIfValid(ByVal IgnoreDataConflicts As Boolean) As FENSALIXBrokenRulesList

        ' Must run before HtmlText is read. With KeepRootFolder False it rewrites the editor's own
        ' content, cutting full local paths back to bare file names, so the stored HTML carries no
        ' machine-specific folder.
        ModifyFilePathFolders(DataRow, htmlEditBox.HtmlText, False)


        DataRow.ContentText = htmlEditBox.HtmlText
        ' A cleaned plain-text copy of the body is stored alongside the HTML.
        DataRow.PlainText = FENSALIX_HelpTopicDataTable.CleanPlainText(htmlEditBox.GetAllPlainText())
        DataRow.LastModifiedBy = FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing)
        ' The stamp is set one second ahead of the current time.
        DataRow.LastModifiedDate = FENSALIXDateTimeLibrary.Now.AddSeconds(1)

        Return MyBase.StoreChangesIfValid(IgnoreDataConflicts)

    End Function

    ''' <summary>
    ''' Starts from the base rules, then checks the file IDs and topic IDs referenced in the
    ''' editor's current HTML, adding any failures to the same list.
    ''' </summary>
    Protected Friend Overrides Function ValidateForm() As FENSALIXBrokenRulesList

        Dim broken As FENSALIXBrokenRulesList = MyBase.ValidateForm


        Dim text As String = htmlEditBox.HtmlText

        FENSALIX_HelpTopicDataTable.ValidateHelpTopicFileIDs(DataRow, text, broken)

        FENSALIX_HelpTopicDataTable.ValidateHelpTopicIDs(DataRow, text, broken)

        Return broken

    End Function

    Private Sub htmlEditBox_HTMLTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles htmlEditBox.HTMLTextChanged
        ' Text loaded during InitialiseFormForDataRow does not mark the form as edited; only later
        ' changes do.
        If Not IsInitialisingFormForDataRow Then
            HasUserEditedData = True
        End If
    End Sub

    ''' <summary>
    ''' Produces no return value: the result stays in the editor. Stylesheet hrefs are fixed first
    ''' as raw text; the text is then loaded, and images and links are rewritten through the browser
    ''' DOM. For example, an image whose src ends in pic.png becomes "&lt;Help root&gt;\pic.png"
    ''' with KeepRootFolder, or just "pic.png" without it.
    ''' </summary>
    Private Sub ModifyFilePathFolders(ByVal Row As FENSALIX_HelpTopicRow, ByVal Text As String, ByVal KeepRootFolder As Boolean)

        Dim HelpPath As String = m_HelpFileLibrary.GetFilePath("")

        Text = ModifyFilePathFolders_HrefCss(Text, KeepRootFolder)

        htmlEditBox.HtmlText = Text
        ' With no browser engine (Mono) there is no document to rewrite: the markup is kept as it is.
        If htmlEditBox.webBrowserBody.Document Is Nothing Then Return

        With htmlEditBox.webBrowserBody.Document

            Dim filename As String
            Dim newFilename As String

            For Each imgTag As HtmlElement In .Images

                Dim uri As Uri = FENSALIX_HelpTopicFileDataTable.GetURIFromImageSRCTag(imgTag.GetAttribute("src"), False)
                filename = System.IO.Path.GetFileName(m_HelpFileLibrary.GetFilePath(uri.LocalPath))

                If KeepRootFolder Then
                    newFilename = System.IO.Path.Combine(HelpPath, filename)
                Else
                    newFilename = filename
                End If


                imgTag.SetAttribute("src", newFilename)

            Next


            ' A link that is not a help-topic URL is treated as external. For topics that are not
            ' developer-only, "about:" is removed, a URL prefix is ensured and the link opens in a
            ' new window. A help-topic link is reduced to its file name in both directions.
            For Each hrefTag As HtmlElement In .Links

                Dim filepath As String = ""
                ' If reading the attribute fails, the path stays empty and the link is skipped.
                Try
                    filepath = hrefTag.GetAttribute("href")
                Catch ex As Exception

                End Try
                If Len(filepath) > 0 Then

                    If FENSALIX_HelpTopicDataTable.GetHelpTopicIDFromUrl(filepath) Is Nothing Then
                        If Not Row.IsDevelOnly Then

                            filepath = filepath.Replace("about:", "")
                            filepath = FENSALIXValidationLibrary.EnsureURLStartsWithAPrefix(filepath, "")
                            hrefTag.SetAttribute("href", filepath)
                            hrefTag.SetAttribute("target", "_blank")

                        End If
                    Else
                        filename = System.IO.Path.GetFileName(filepath)
                        hrefTag.SetAttribute("href", filename)

                    End If

                    Try

                        ' Link text containing font markup is replaced by its plain text, which
                        ' drops formatting inside anchors; errors here are ignored.
                        If hrefTag.InnerHtml IsNot Nothing AndAlso _
                                hrefTag.InnerHtml.ToLower.Contains("<font") Then
                            hrefTag.InnerHtml = hrefTag.InnerText
                        End If

                    Catch ex As Exception

                    End Try


                End If
            Next
        End With

    End Sub

    ''' <summary>
    ''' A text-only pass over every href="..." whose extension is exactly ".css" (case-sensitive).
    ''' KeepRootFolder prefixes the Help root; otherwise only the file name is kept. Empty text is
    ''' returned unchanged.
    ''' </summary>
    Private Function ModifyFilePathFolders_HrefCss(ByVal Text As String, ByVal KeepRootFolder As Boolean) As String

        If Len(Text) > 0 Then

            Dim HelpPath As String = m_HelpFileLibrary.GetFilePath("")

            Dim hrefPre As String = "href=" & Chr(34)
            Dim hrefPost As String = Chr(34)

            Dim prevPos As Integer = Text.IndexOf(hrefPre)
            Do While prevPos > 0
                Dim preLen As Integer = Len(hrefPre)

                ' relLen spans from the "h" of href to the closing quote. For example, in <link
                ' href="a.css"> prevPos is 6 and postPos is 17, so relLen is 12 and relink is
                ' href="a.css".
                Dim postPos As Integer = Text.IndexOf(hrefPost, prevPos + preLen)

                Dim relLen As Integer = postPos - prevPos + 1
                Dim relink As String = Text.Substring(prevPos, relLen)
                Dim link As String = relink.Replace(hrefPre, "").Replace(hrefPost, "")

                Dim filename As String = ""
                Try
                    filename = System.IO.Path.GetFileName(link)
                Catch ex As Exception

                End Try

                If Len(filename) > 0 Then

                    Dim extension As String = System.IO.Path.GetExtension(link)

                    If Len(filename) > 0 AndAlso
                            extension = ".css" Then

                        Dim NewFilename As String

                        If KeepRootFolder AndAlso
                            Not filename.Contains("\") And
                            Not filename.Contains("/") Then
                            NewFilename = System.IO.Path.Combine(HelpPath, filename)
                        Else
                            NewFilename = filename
                        End If

                        Dim NewRelink As String = hrefPre & NewFilename & hrefPost

                        ' Replace rewrites every identical href in the text at once. The search
                        ' then resumes just past prevPos in the updated text, so the href just
                        ' written is not visited again.
                        Text = Text.Replace(relink, NewRelink)

                    End If

                End If

                prevPos = Text.IndexOf(hrefPre, prevPos + 1)

            Loop
        End If

        Return Text

    End Function

    ''' <summary>
    ''' The editor's own insertion is cancelled. A file list form is opened instead and given the
    ''' IDs of files the current body already references; the chosen image is pasted in
    ''' OnChildFormClosed.
    ''' </summary>
    Private Sub htmlEditBox_InsertingImage(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles htmlEditBox.InsertingImage

        e.Cancel = True

        Dim FileListForm As FENSALIXHelpTopicFileListForm = FENSALIXObjectFactory.CreateObject(Of FENSALIXHelpTopicFileListForm)(Me)

        Dim HtmlText As String = htmlEditBox.webBrowserBody.Document.Body.InnerHtml
        Dim HelpTopicFileIDs As New List(Of Guid)

        For Each kvp As KeyValuePair(Of Guid, String) In FENSALIX_HelpTopicDataTable.GetReferencedHelpTopicFileIDs(HtmlText)
            HelpTopicFileIDs.Add(kvp.Key)
        Next

        FileListForm.FilterHelpTopicFileIDs = HelpTopicFileIDs

        OpenChildForm(FileListForm)

    End Sub

    Private Sub htmlEditBox_InsertingLink(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles htmlEditBox.InsertingLink

        ' As with images, the built-in link dialog is cancelled and the result is handled in
        ' OnChildFormClosed.
        e.Cancel = True

        Dim LinkForm As FENSALIXHelpTopicAddLinkForm = FENSALIXObjectFactory.CreateObject(Of FENSALIXHelpTopicAddLinkForm)(Me)

        OpenChildForm(LinkForm)

    End Sub
    Protected Overrides Sub OnChildFormClosed(ByVal sender As System.Object, ByVal e As FENSALIXFormClosedEventArgs)

        MyBase.OnChildFormClosed(sender, e)

        ' The sender's type decides which insertion applies. A link is pasted only when
        ' SelectedLink is non-empty, and an image only when a row was selected; each paste marks
        ' the form as edited.
        Dim linkForm As FENSALIXHelpTopicAddLinkForm = TryCast(sender, FENSALIXHelpTopicAddLinkForm)

        If linkForm IsNot Nothing Then

            If Len(linkForm.SelectedLink) > 0 Then
                htmlEditBox.PasteHtmlInSelectedLocation_HyperLink(linkForm.SelectedLink, linkForm.SelectedLinkCaption, linkForm.SelectedLinkIsHelpFile)
                HasUserEditedData = True
            End If
        End If

        Dim imageForm As FENSALIXHelpTopicFileListForm = TryCast(sender, FENSALIXHelpTopicFileListForm)

        If imageForm IsNot Nothing Then

            Dim HelpFileRow As FENSALIX_HelpTopicFileRow = imageForm.SelectedImageRow
            If HelpFileRow IsNot Nothing Then
                ' The chosen file is brought up to date before its local path is pasted; a null
                ' HelpTopicFileID is passed as Guid.Empty.
                FENSALIX_HelpTopicDataTable.EnsureHelpFilesAreUpToDate(New List(Of KeyValuePair(Of Guid, String))({New KeyValuePair(Of Guid, String)(HelpFileRow.HelpTopicFileID.GetValueOrDefault, "")}))

                Dim Path As String = m_HelpFileLibrary.GetFilePath(HelpFileRow.GetFileName)
                Dim Caption As String = HelpFileRow.FileCaption
                htmlEditBox.PasteHtmlInSelectedLocation_Image(Path, Caption)
                HasUserEditedData = True
            End If
        End If

    End Sub

    Private Sub LoadHelpContext()

        With grdHelpContext
            Dim table As FENSALIX_HelpTopicContextDataTable = .GetTable(Of FENSALIX_HelpTopicContextDataTable)()
            Dim view As FENSALIXDataViewDataSet = .GetView(table)
            ' Column selection happens only on the grid's first initialisation, but the topic
            ' filter and data source are reapplied on every load.
            If Not .GetHasBeenInitialised Then
                view.Columns.EnsureColumnsAreSelected(True, False,
                    table.ContextNameColumn)
            End If


            view.Filters.SetColumnFilter(table.HelpTopicIDColumn, DataRow.HelpTopicID)

            .SetDataSource(table, view)


        End With

    End Sub

    Private Sub LoadHelpContextDataSource()

        With grdHelpContextDataSource
            Dim table As FENSALIX_HelpTopicContextDataSourceDataTable = .GetTable(Of FENSALIX_HelpTopicContextDataSourceDataTable)()
            Dim view As FENSALIXDataViewDataSet = .GetView(table)
            If Not .GetHasBeenInitialised Then
                view.Columns.EnsureColumnsAreSelected(False, False,
                    table.DataSourceIDColumn)
                view.Columns.EnsureColumnsAreSelected(True, False,
                    table.DataSourceCaptionColumn)
            End If

            view.Filters.SetColumnFilter(table.HelpTopicIDColumn, DataRow.HelpTopicID)

            .SetDataSource(table, view)


        End With

    End Sub

	Private Sub grdHelpContext_CustomDefaultValues(sender As Object, e As FENSALIXDataRowEventArgs) Handles grdHelpContext.CustomDefaultValues

		Dim Row As FENSALIX_HelpTopicContextRow = TryCast(e.Row, FENSALIX_HelpTopicContextRow)
		' New context rows take this topic's ID, so they fall inside the grid's filter and belong
		' to the topic.
		Row.HelpTopicID = DataRow.HelpTopicID

	End Sub

	Private Sub grdHelpContextDataSource_CustomDefaultValues(sender As Object, e As FENSALIXDataRowEventArgs) Handles grdHelpContextDataSource.CustomDefaultValues

		Dim Row As FENSALIX_HelpTopicContextDataSourceRow = TryCast(e.Row, FENSALIX_HelpTopicContextDataSourceRow)
		' Same as for contexts: each new data-source row is tied to the current topic.
		Row.HelpTopicID = DataRow.HelpTopicID

		' A new data-source row defaults to the first ID in
		' FENSALIXHelpContextPanel.DataSourceIDs. If there are none, DataSourceID is left unset.
		If FENSALIXHelpContextPanel.DataSourceIDs.Count > 0 Then
			Row.DataSourceID = FENSALIXHelpContextPanel.DataSourceIDs(0)
		End If
	End Sub


	Private Sub LoadRelatedHelp()
        With grdLinks

            Dim table As FENSALIX_HelpTopicDataTable = .GetTable(Of FENSALIX_HelpTopicDataTable)

            Dim view As FENSALIXDataViewDataSet = .GetViewDefault(table)

            If Not .GetHasBeenInitialised Then
                FENSALIXHelpTopicListForm.SetupDefaultHelpTopicDataView(table, view)

            End If

            ' Lists topics whose ContentText contains "<HelpTopicID>.htm" through a LIKE filter,
            ' so a topic with ID g is matched by "%g.htm%" anywhere in another topic's HTML.
            Dim html As String = DataRow.HelpTopicID.ToString & ".htm"

            view.Filters.SetColumnFilter(table.ContentTextColumn, "%" & html & "%", FilterOperator.OperatorLike)

            grdLinks.SetDataSource(table, view)

        End With

    End Sub

    Private Sub grdLinks_ReloadingSingleRow(ByVal sender As Object, ByVal e As FENSALIXDataRowLoadEventArgs) Handles grdLinks.ReloadingSingleRow

        ' A single-row reload is cancelled and the whole list is queried again against the content
        ' filter.
        e.Cancel = True

        grdLinks.ReloadListToShowChangedData()

    End Sub

    Private Sub btnCheckCodeFilters_Click(sender As System.Object, e As System.EventArgs) Handles btnCheckCodeFilters.Click

        ' Permission is checked again here, although the button is already hidden and disabled
        ' without it.
        If FENSALIX_HelpTopicDataTable.AllowEditSystemHelp Then
            Dim Filtersform As New FENSALIXCodeCheckIgnoreFiltersForm
            Filtersform.Initialise(DataRow)
            OpenChildForm(Filtersform)
        End If

    End Sub

End Class
