' Imports HTML files chosen by the user as help topic rows, pulling each referenced local image
' into a help-file table and rewriting image sources and hyperlinks to point at the stored
' records. ExecuteCore collects the file paths and hands them to AddFiles, which creates one topic
' table and one file table for the whole batch. For each file, ImportHtmlFile parses it through a
' reused HTML edit box, may drop a leading H1 or H2, captures plain text and calls DoImages, which
' resolves relative image paths with MergePaths and stores them through ImportImageFile. DoLinks
' then rewrites links in the added or modified topics, and both tables are saved only after every
' file is processed.
Imports System.IO
Imports System.Text
Imports EvlaVan.TorbeRel.VallaDor
Imports mshtml

Public Class FENSALIXHelpImportCommand
  Inherits CCCbaseGridCommand

#Region "Constructors"

  Public Sub New()
    MyBase.New()
    SetProperties("Import...", "Import Help Topic(s) including any images from HTML file(s)", BrivaBexResourcesLibrary.Import)
  End Sub

#End Region

#Region "Private fields"

  Private m_HTMLEditBox As HTMLEditBox
  Private Shared HelpFileLibrary As New FENSALIXLocalFileLibrary("Help")

#End Region

#Region "Private properties"

  ''' <summary>
  ''' One edit box is created on first use and reused for every parse; each HtmlText assignment
  ''' replaces its document, so a document taken from it is only used before the next assignment.
  ''' </summary>
  Private ReadOnly Property HTMLEditBox As HTMLEditBox
    Get
      If m_HTMLEditBox Is Nothing Then
        m_HTMLEditBox = New HTMLEditBox
      End If
      Return m_HTMLEditBox
    End Get
  End Property

#End Region

#Region "Private methods"

  Protected Overrides Sub ExecuteCore(ctl As Control)
    Dim ofd As New OpenFileDialog
    ofd.CheckFileExists = True
    ofd.CheckPathExists = True
    ofd.Title = "Select HTML file(s) to Import as Help Topics"
    ofd.FileName = ""
    ofd.Filter = "HTML files (*.htm;*.html)|*.htm;*.html;"
    ofd.Multiselect = True
    If ofd.ShowDialog(ctl.FindForm) = DialogResult.OK Then
      ' The catch shows the error without stopping the steps below, so the grid reloads and the
      ' completion message appears even when the import threw; because AddFiles saves only at its
      ' end, such an exception leaves both tables unsaved.
      Try
        AddFiles(ofd.FileNames)
      Catch ex As Exception
        FENSALIXMessagePresentation.ShowExceptionMessage(ex, ctl.FindForm, ctl)
      End Try
      'Update any full changes to help text HTML
      Me.Grid.ReloadListToShowChangedData()
      Me.Grid.MoveToNearestRow(0)
      'Show message to user
      FENSALIXMessagePresentation.ShowMessage("Imported help files and related images", "Done", ctl.FindForm, ctl, MessageIconType.InfoMessage, MessageType.FadingMessage)
    End If
  End Sub

  Private Sub AddFiles(FilePaths As String())
    If FilePaths.Count = 0 Then Exit Sub

    ' Both tables live for the whole batch, so later files can link to topics and reuse images
    ' added by earlier ones.
    Dim tblHelp = FENSALIXObjectFactory.CreateObject(Of FENSALIX_HelpTopicDataTable)
    Dim tblHelpFile = FENSALIXObjectFactory.CreateObject(Of FENSALIX_HelpTopicFileDataTable)

    'First pass - add files
    For Each FileAndPath In FilePaths
      ' RootPath is each file's own folder, so ImportHtmlFile reduces a topic's OriginalFileName
      ' to its bare file name.
      Dim RootPath As String = Path.GetDirectoryName(FileAndPath)
      ImportHtmlFile(tblHelp, tblHelpFile, RootPath, FileAndPath)
      'Second pass - links (both images and hyperlinks)
      For Each rowHelp In tblHelp.Select.Where(Function(r) r.RowState = DataRowState.Added Or r.RowState = DataRowState.Modified)
        Me.HTMLEditBox.HtmlText = rowHelp.ContentText
        Dim doc As System.Windows.Forms.HtmlDocument = Me.HTMLEditBox.webBrowserBody.Document
        ' The topic table is passed where DoLinks names its parameter tblHelpFile, so links are
        ' matched against topic rows.
        DoLinks(doc, rowHelp, tblHelp, RootPath)
        rowHelp.ContentText = doc.Body.InnerHtml
      Next
      'Provide a default title is none was found
      For Each rowHelp In tblHelp.Select.Where(Function(r) Len(r.Title) = 0).ToArray
        rowHelp.Title = "New"
      Next
    Next
    ' Topics are saved before files, and nothing is written until all selected files have been
    ' processed.
    tblHelp.TableAdapter.Save(tblHelp)
    tblHelpFile.TableAdapter.Save(tblHelpFile)

  End Sub

  Private Sub ImportHtmlFile(tblHelp As FENSALIX_HelpTopicDataTable, tblHelpFile As FENSALIX_HelpTopicFileDataTable, RootPath As String, FilePath As String)
    'Root path is the parent folder of all import files (and sub folders)
    Dim CleanFilePath = FENSALIXStringLibrary.Replace(FilePath, RootPath, "", StringComparison.OrdinalIgnoreCase)
    CleanFilePath = FENSALIXStringLibrary.Replace(CleanFilePath, "\", "", StringComparison.OrdinalIgnoreCase)

    Dim rowHelp As FENSALIX_HelpTopicRow = tblHelp.NewRow
    rowHelp.IsFixed = FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment
    rowHelp.IsCAF = FENSALIXEnvironmentLibrary.IsCAF
    rowHelp.LastModifiedBy = FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing)
    rowHelp.LastModifiedDate = FENSALIXDateTimeLibrary.Now
    tblHelp.AddRow(rowHelp)
    rowHelp.OriginalFileName = CleanFilePath

    Dim HTMLText As String = File.ReadAllText(FilePath, Encoding.Default)

    ' Only the conditional marker tags are removed; the markup they enclosed stays in the
    ' document.
    HTMLText = HTMLText.Replace("<![if !vml]>", "")
    HTMLText = HTMLText.Replace("<![endif]>", "")

    Me.HTMLEditBox.HtmlText = HTMLText
    Dim doc As System.Windows.Forms.HtmlDocument = Me.HTMLEditBox.webBrowserBody.Document

    'Set title
    rowHelp.Title = doc.Title
    ' The title falls back in order: the document title, then the file name without extension
    ' (intro.htm gives intro), then a fixed text.
    If Len(rowHelp.Title) = 0 Then
      rowHelp.Title = Path.GetFileNameWithoutExtension(CleanFilePath)
    End If
    If Len(rowHelp.Title) = 0 Then
      rowHelp.Title = "New Imported Help"
    End If

    'Process HTML
    If doc.Body IsNot Nothing Then

      'Remove any imported document heades
      Dim elementCollection As IHTMLElementCollection
      ' Walks every element of the body in document order through the MSHTML interfaces to find
      ' heading elements.
      elementCollection = DirectCast(DirectCast(doc.DomDocument, IHTMLDocument2).body.all, IHTMLElementCollection)
      For Each htmlTopElement As IHTMLElement In elementCollection
        Dim htmlHeader = TryCast(htmlTopElement, HTMLHeaderElement)
        ' Only the first element that casts to HTMLHeaderElement and is not a div is considered:
        ' an H1 or H2 is removed, any other heading just ends the search, so at most one heading
        ' is dropped; leaving straight after the change also stops enumerating a collection that
        ' was just modified.
        If htmlHeader IsNot Nothing AndAlso Not String.Equals(htmlHeader.tagName, "div", StringComparison.OrdinalIgnoreCase) Then
          If String.Equals(htmlHeader.tagName, "H1", StringComparison.OrdinalIgnoreCase) Then
            htmlTopElement.outerHTML = ""
            Exit For
          ElseIf String.Equals(htmlHeader.tagName, "H2", StringComparison.OrdinalIgnoreCase) Then
            htmlTopElement.outerHTML = ""
            Exit For
          Else
            'Not a match so drop out
            Exit For
          End If
        End If
      Next

      'Set plain text within document (must be done before we redirect links
      ' and update images)
      rowHelp.PlainText = FENSALIX_HelpTopicDataTable.CleanPlainText(doc.Body.InnerText)

      ' For files from AddFiles, Folder equals RootPath, but DoImages keeps them apart: Folder
      ' resolves relative image paths, while RootPath shortens stored names.
      Dim Folder As String = Path.GetDirectoryName(FilePath)
      'Redirect links and update images
      DoImages(doc, rowHelp, tblHelpFile, RootPath, Folder)

      ' When the body is missing, PlainText and ContentText are left unset.
      rowHelp.ContentText = doc.Body.InnerHtml

    End If

  End Sub

  Private Sub DoImages(HTMLText As System.Windows.Forms.HtmlDocument, rowHelp As FENSALIX_HelpTopicRow, tblHelpFile As FENSALIX_HelpTopicFileDataTable, RootPath As String, FolderPath As String)

    'Add any images
    For Each Img As HtmlElement In HTMLText.Images
      Dim SRC As String = Img.GetAttribute("src")
      Dim Tooltip As String = Img.GetAttribute("alt")
      Dim CleanSRC = FENSALIX_HelpTopicFileDataTable.GetURIFromImageSRCTag(SRC, False).LocalPath
      ' Sources the validation library accepts as URLs are left untouched; others are treated as
      ' paths relative to the HTML file's folder.
      If Not FENSALIXValidationLibrary.URLIsValid(CleanSRC) Then
        'Combine paths
        Dim FileAndPath As String = MergePaths(FolderPath, CleanSRC)
        Dim rowHelpFile As FENSALIX_HelpTopicFileRow = ImportImageFile(tblHelpFile, RootPath, FileAndPath, rowHelp, Tooltip)
        ' When the image cannot be read, ImportImageFile returns Nothing and the original src
        ' stays.
        If rowHelpFile IsNot Nothing Then
          Dim NewSRCTag As String = rowHelpFile.GetFileName
          Img.SetAttribute("src", NewSRCTag)
        End If
      End If
    Next

  End Sub

  ''' <summary>
  ''' Example: parent "C:\Docs\Guide" and child "../img/a.png" become "..\img\a.png", then
  ''' "img\a.png" with parent "C:\Docs", giving "C:\Docs\img\a.png"; only leading "..\" segments
  ''' step up a folder.
  ''' </summary>
  Private Function MergePaths(ParentPath As String, ChildFileNameAndPath As String) As String
    'Replace the forward slashes with backslashes for consistency
    ChildFileNameAndPath = ChildFileNameAndPath.Replace("/", "\")
    'If the FileAndPath is ABOVE the original document then step back
    While ChildFileNameAndPath.StartsWith("..\")
      ChildFileNameAndPath = ChildFileNameAndPath.Substring(Len("..\"))
      ParentPath = Path.GetDirectoryName(ParentPath)
    End While
    'Combine paths
    Return IO.Path.Combine(ParentPath, ChildFileNameAndPath)
  End Function

  Private Sub DoLinks(HTMLText As System.Windows.Forms.HtmlDocument, rowHelp As FENSALIX_HelpTopicRow, tblHelpFile As FENSALIX_HelpTopicDataTable, RootPath As String)

    'Redirect any links
    For Each SRC As HtmlElement In HTMLText.Links
      Dim href As String = SRC.GetAttribute("href")
      Dim Tooltip As String = SRC.GetAttribute("title")
      Dim LocalPath As String = FENSALIX_HelpTopicFileDataTable.GetURIFromImageSRCTag(href, False).LocalPath
      ' Links titled "Link to this Section" are deleted entirely rather than redirected.
      If Tooltip = "Link to this Section" Then
        SRC.OuterHtml = ""
      Else
        LocalPath = LocalPath.Replace("/", "\")
        ' Removes every "..", not only leading ones, so "..\guide\setup.htm" becomes
        ' "\guide\setup.htm".
        LocalPath = LocalPath.Replace("..", "")
        Dim rowTopic As FENSALIX_HelpTopicRow
        ' Matching tries an exact OriginalFileName, then one ending with the link path, then a
        ' topic whose title equals the link's title attribute, all ignoring case; the first row
        ' found wins.
        rowTopic = tblHelpFile.Select.Where(Function(r) Len(r.OriginalFileName) > 0 AndAlso String.Compare(r.OriginalFileName, LocalPath, StringComparison.OrdinalIgnoreCase) = 0).FirstOrDefault
        If rowTopic Is Nothing Then
          'Find a topic which ends with LocalPath
          rowTopic = tblHelpFile.Select.Where(Function(r) Len(r.OriginalFileName) > 0 AndAlso r.OriginalFileName.EndsWith(LocalPath, StringComparison.OrdinalIgnoreCase)).FirstOrDefault
        End If
        If rowTopic Is Nothing AndAlso Len(Tooltip) > 0 Then
          'See if there is a related topic with the tooltip as the name
          rowTopic = tblHelpFile.Select.Where(Function(r) Len(r.Title) > 0 AndAlso r.Title.Equals(Tooltip, StringComparison.OrdinalIgnoreCase)).FirstOrDefault
        End If
        If rowTopic IsNot Nothing Then
          ' Unmatched links keep their href; matched ones point at the topic ID plus ".htm".
          Dim NewSRCTag As String = rowTopic.HelpTopicID.ToString & ".htm"
          SRC.SetAttribute("href", NewSRCTag)
        End If
      End If
    Next

  End Sub

  Private Function ImportImageFile(tblHelpFile As FENSALIX_HelpTopicFileDataTable, RootPath As String, FilePath As String, rowHelp As FENSALIX_HelpTopicRow, Tooltip As String) As FENSALIX_HelpTopicFileRow

    Dim Fle As FileInfo = New FileInfo(FilePath)
    ' Unlike topic names, backslashes are kept here, so "C:\Docs\img\a.png" under "C:\Docs" is
    ' stored as "\img\a.png".
    Dim CleanFilePath = FENSALIXStringLibrary.Replace(FilePath, RootPath, "", StringComparison.OrdinalIgnoreCase)

    'Find the existing file record
    Dim rowHelpFile As FENSALIX_HelpTopicFileRow
    Dim dv = FENSALIXDataViewDataSet.CreateDataView(tblHelpFile)
    dv.Columns.AddAllColumns()
    dv.Filters.SetColumnFilter(tblHelpFile.OriginalFileNameColumn, CleanFilePath)
    ' Loading stored rows with the same OriginalFileName lets an image that is already saved, or
    ' already added earlier in the batch, be updated instead of duplicated.
    tblHelpFile.TableAdapter.Load(tblHelpFile, dv)
    rowHelpFile = tblHelpFile.Select.Where(Function(r) r.OriginalFileName = CleanFilePath).FirstOrDefault
    If rowHelpFile Is Nothing Then
      rowHelpFile = tblHelpFile.NewRow
      rowHelpFile.IsCompressed = False
      rowHelpFile.LastModifiedBy = FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing)
      rowHelpFile.LastModifiedDate = FENSALIXDateTimeLibrary.Now
    End If
    rowHelpFile.OriginalFileName = CleanFilePath
    Try
      rowHelpFile.File = tblHelpFile.GetFileBites(Fle.FullName)
    Catch ex As Exception
      ' A read failure is logged and returns Nothing; a new row is never attached in that case
      ' because AddRow runs only afterwards.
      rowHelpFile = Nothing
      FENSALIXApplicationLoggingLibrary.WriteException(ex)
    End Try
    If rowHelpFile IsNot Nothing Then
      Dim Caption As String = ""
      If Len(Tooltip) > 0 Then
        Caption = Tooltip
      ElseIf Len(CleanFilePath) > 0 Then
        Caption = IO.Path.GetFileName(CleanFilePath)
      End If
      ' The caption is the alt text, else the file name, and is cut to its first 50 characters
      ' once it exceeds the column's MaxLength.
      If Len(Caption) > tblHelpFile.FileCaptionColumn.MaxLength Then
        Caption = Caption.Substring(0, 50)
      End If
      rowHelpFile.FileCaption = Caption
      ' Only newly created rows are detached; rows found by the lookup are already in the table.
      If rowHelpFile.RowState = DataRowState.Detached Then
        tblHelpFile.AddRow(rowHelpFile)
      End If
    End If

    'Return
    Return rowHelpFile
  End Function

  Public Overrides Function GetIsEnabled() As Boolean
    ' Without a valid core licence the command is disabled whatever the base checks return.
    If Not FENSALIXLicence.DoesHaveValidCoreLicence() Then
      Return False
    End If
    Return MyBase.GetIsEnabled
  End Function

#End Region


End Class
