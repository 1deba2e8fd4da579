' Shows a stored email row in a plain text, rich text or HTML editor chosen by the row's body
' format, and lets the user edit it when editing is allowed. Embedded images stored as "cid:" plus
' a file ID are fetched from the file store and written to the temp folder, and each image's src
' is pointed at that local copy. The temp paths are recorded so they can be deleted when the next
' row loads or the form closes. On save, ValidateForm turns local image sources back into "cid:"
' references, adding files to the store where needed, and StoreChangesIfValid copies the editor
' text into the row, syncs the attachment rows with the picker and calls the base save. Initialise
' sets the edit and error flags that row loading reads.
Imports EvlaVan.TorbeRel.VallaDor
Imports System.Drawing
Imports System.IO

Public Class FENSALIXMessageDetails
    Inherits CCCbaseDetailsForm

    ''' <summary>
    ''' Decides whether HTML bodies get the editable editor or the read-only browser, whether the
    ''' body editors and subject are read-only, and whether change events mark the form as edited.
    ''' </summary>
    Private m_AllowEditEmail As Boolean = False
    ''' <summary>
    ''' Controls both the error icon's visibility and whether clicking it shows the stored error
    ''' message.
    ''' </summary>
    Private m_AllowDisplayError As Boolean = False
    Private m_blnHideAttachmentPanelIfNoAttachments As Boolean = True
    ''' <summary>
    ''' Every temp file written for an embedded image, in either the editing or the viewing path.
    ''' </summary>
    Private m_lstLocalFilePaths As New System.Collections.Generic.List(Of String)
    ''' <summary>
    ''' Holds the attachment rows of the current email. It is Nothing when the panel is hidden
    ''' because the row has no attachments, and AttachFilesToMessage then skips the attachment save.
    ''' </summary>
    Private tblAttachments As FENSALIX_EmailAttachmentDataTable
    ''' <summary>
    ''' The parameterless form is read-only with error display on.
    ''' </summary>
    Public Overloads Sub Initialise()

        Initialise(False, True)

    End Sub
    ''' <summary>
    ''' The attachment picker's edit permission follows the email edit flag, so a read-only email
    ''' also has fixed attachments.
    ''' </summary>
    Public Overloads Sub Initialise(AllowEditEmail As Boolean, AllowDisplayError As Boolean)

        imgError.Image = BrivaBexResourcesLibrary.InfoSmall

        m_AllowEditEmail = AllowEditEmail
        m_AllowDisplayError = AllowDisplayError
        FensalixFileAttachmentPicker1.AllowEditAttachments = m_AllowEditEmail

    End Sub

    ''' <summary>
    ''' Returns the base row as the typed email row; the base row must be a FENSALIX_EmailRow.
    ''' </summary>
    Public Overloads ReadOnly Property DataRow() As FENSALIX_EmailRow
        Get

            Return MyBase.DataRow


        End Get

    End Property

    ''' <summary>
    ''' The designer attribute matches the field initialiser, so a True value is treated as the
    ''' default and not serialised.
    ''' </summary>
    <System.ComponentModel.DefaultValue(True)>
    Public Property HideAttachmentPanelIfNoAttachments() As Boolean
        Get

            Return m_blnHideAttachmentPanelIfNoAttachments

        End Get
        Set(ByVal value As Boolean)

            m_blnHideAttachmentPanelIfNoAttachments = value

        End Set
    End Property

    ''' <summary>
    ''' Runs for each row loaded. The temp images from the previous row are cleared first. Stored
    ''' bodies have LF turned into CRLF for display, so a, LF, b becomes a, CR, LF, b.
    ''' </summary>
    Public Overloads Overrides Sub InitialiseFormForDataRowCore(ByVal Row As Object, ByVal MakeFieldsReadOnly As Boolean)

        ClearTempImages()

        ' The change handlers are detached while the body is filled, so programmatic loading does
        ' not set HasUserEditedData. They are attached again near the end of this method, after
        ' the embedded image sources have also been rewritten.
        RemoveHandler EditBox1.TextChanged, AddressOf EditBox1_TextChanged
        RemoveHandler FensalixRichTextEditorControl1.RtfChanged, AddressOf FensalixRichTextEditorControl1_TextChanged
        RemoveHandler HtmlEditBox1.HTMLTextChanged, AddressOf HtmlEditBox1_HTMLTextChanged

        Dim udtDataRow As FENSALIX_EmailRow = Row

        ' Any format other than these three leaves every editor's visibility and content as it was
        ' from the previous row.
        Select Case udtDataRow.BodyFormatID.Value

            Case TextFormat.PlainTextFile
                ' Write Plain Text
                EditBox1.Visible = True
                ' Plain text gets a vertical scroll bar only, with no horizontal bar.
                EditBox1.ScrollBars = ScrollBars.Vertical
                FensalixRichTextEditorControl1.Visible = False
                WebBrowser1.Visible = False
                HtmlEditBox1.Visible = False

                EditBox1.Text = udtDataRow.Body.Replace(vbLf, vbCrLf)

            Case TextFormat.RichTextFile
                ' Write RichText
                FensalixRichTextEditorControl1.Visible = True
                EditBox1.Visible = False
                WebBrowser1.Visible = False
                HtmlEditBox1.Visible = False
                FensalixRichTextEditorControl1.Rtf = udtDataRow.Body.Replace(vbLf, vbCrLf)

            Case TextFormat.Html
                ' Write html
                WebBrowser1.Visible = Not m_AllowEditEmail
                ' Both HTML controls receive the body, but only one is visible: the editor when
                ' editing is allowed, otherwise the browser.
                HtmlEditBox1.Visible = m_AllowEditEmail
                EditBox1.Visible = False
                FensalixRichTextEditorControl1.Visible = False

                HtmlEditBox1.HtmlText = udtDataRow.Body.Replace(vbLf, vbCrLf)

                ' A browser with no document yet gets DocumentText first, so that there is a
                ' document to open and write into. A browser that already has one is cleared with
                ' OpenNew and rewritten directly.
                If WebBrowser1.Document Is Nothing Then

                    WebBrowser1.DocumentText = udtDataRow.Body.Replace(vbLf, vbCrLf)
                    WebBrowser1.Document.OpenNew(True)
                    WebBrowser1.Document.Write(udtDataRow.Body.Replace(vbLf, vbCrLf))

                Else

                    WebBrowser1.Document.OpenNew(True)
                    WebBrowser1.Document.Write(udtDataRow.Body.Replace(vbLf, vbCrLf))

                End If

                ' Images are rewritten in whichever control is shown. Problems are shown to the
                ' user only in the editing path, because LoadEmbeddedImages keeps its list of
                ' rules to itself.
                If m_AllowEditEmail Then

                    Dim udtAddImagesBrokenRules As FENSALIXBrokenRulesList = AddEmbeddedImagesWhenEditingEmail()

                    If Not udtAddImagesBrokenRules.IsAllValid Then

                        FENSALIXMessagePresentation.ShowValidationMessage(udtAddImagesBrokenRules, Nothing, Nothing)

                    End If


                Else

                    LoadEmbeddedImages()

                End If

        End Select

        ' The base call sets field states, and the loop below then forces every FENSALIXField
        ' read-only. Only the subject is reopened, and only when editing is allowed.
        FensalixRichTextEditorControl1.IsReadOnly = Not m_AllowEditEmail
        EditBox1.ReadOnly = Not m_AllowEditEmail

        ' Browser scroll bars are always enabled, regardless of the body format or edit flag.
        WebBrowser1.ScrollBarsEnabled = True

        MyBase.InitialiseFormForDataRowCore(Row, MakeFieldsReadOnly)

        Dim Fields() As FENSALIXField = FENSALIXFormLibrary.GetAllChildControls(Of FENSALIXField)(Me)
        For Each udtField As FENSALIXField In Fields
            udtField.IsReadOnlyOverride = True
        Next

        cfcSubject.IsReadOnlyOverride = Not m_AllowEditEmail


        ' The attachment panel is rebuilt for each row, so an attachment table from the previous
        ' email is replaced or cleared.
        InitialiseAttachmentPanel()

        ' Reattaching here means later typing in any of the three body editors marks the form as
        ' edited.
        AddHandler EditBox1.TextChanged, AddressOf EditBox1_TextChanged
        AddHandler FensalixRichTextEditorControl1.RtfChanged, AddressOf FensalixRichTextEditorControl1_TextChanged

        AddHandler HtmlEditBox1.HTMLTextChanged, AddressOf HtmlEditBox1_HTMLTextChanged

        ' Show error icon if problem
        imgError.Visible = m_AllowDisplayError AndAlso _
                                    (udtDataRow.EmailMessageStatusID.HasValue AndAlso _
                                    (udtDataRow.EmailMessageStatusID.Value = EmailMessageStatus.Failed OrElse _
                                    udtDataRow.EmailMessageStatusID.Value = EmailMessageStatus.SentSuccessfully))

    End Sub

    ''' <summary>
    ''' Handles any src containing "cid:", and leaves every other src alone with an empty list
    ''' returned. The marker is stripped and the rest is converted to a Guid, then that single file
    ''' row is loaded from the store and written to the temp folder. For example, "cid:{id}" with
    ''' original name "logo.png" becomes "{temp folder}\{id}.png". Apart from the handled conversion
    ''' case, other exceptions are caught and return the list unchanged.
    ''' </summary>
    Private Function ProcessImageElementWhenEditing(imgElement As HtmlElement) As FENSALIXBrokenRulesList

        Dim udtBrokenRulesList As New FENSALIXBrokenRulesList

        Dim strSRC As String = imgElement.GetAttribute("src")

        If strSRC.Contains("cid:") Then

            Try

                ' A conversion failure raised as InvalidCastException falls to the first Catch and
                ' becomes a "cannot be found" warning.
                Dim udtEmbeddedImageGUID As Guid = FENSALIXDataTypeConverter.Convert(strSRC.Replace("cid:", ""), GetType(Guid))

                Dim udtImageFiles As FENSALIX_FileDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_FileDataTable)(Me)
                Dim udtFilesView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(udtImageFiles)

                ' Only the key, the original name and the content columns are loaded, which is all
                ' that is needed to build the temp file.
                udtFilesView.Columns.AddPKColumns()
                udtFilesView.Columns.EnsureColumnsAreSelected(True, False, _
                                                             udtImageFiles.OriginalFileNameColumn, _
                                                             udtImageFiles.FileColumn)

                udtFilesView.Filters.SetColumnFilter(udtImageFiles.FileIDColumn, udtEmbeddedImageGUID, FilterOperator.OperatorEquals)
                udtImageFiles.TableAdapter.Load(udtImageFiles, udtFilesView)

                ' Exactly one match is required. Zero rows adds the "removed from the File Store"
                ' warning instead of changing the src.
                If udtImageFiles.Count = 1 Then

                    Dim udtFile As FENSALIX_FileRow = udtImageFiles(0)

                    ' Naming the file after its ID plus the original extension gives the same
                    ' image the same temp path on every load. The saving path depends on this,
                    ' because it reads the ID back from the file name.
                    Dim strLocalFileName As String = udtFile.FileID.ToString
                    Dim strFileExt As String = System.IO.Path.GetExtension(udtFile.OriginalFileName)

                    strLocalFileName &= strFileExt

                    Dim strLocalFilePath As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), strLocalFileName)
                    ' Every temp path is kept, so ClearTempImages removes all of these files.
                    m_lstLocalFilePaths.Add(strLocalFilePath)

                    ' A copy left by an earlier load of the same image is removed before the fresh
                    ' bytes are written.
                    If System.IO.File.Exists(strLocalFilePath) Then
                        System.IO.File.Delete(strLocalFilePath)
                    End If

                    ' A True flag decompresses the stored bytes into the temp file. False or no
                    ' value writes the bytes as stored. The flag is changed only on the in-memory
                    ' row, which this method does not save.
                    If udtFile.IsCompressed.HasValue Then

                        If udtFile.IsCompressed.Value Then

                            ' Decompress the file
                            FENSALIXCompressionLibrary.DecompressFile(udtFile.File, strLocalFilePath)

                            ' Update the compression flag
                            udtFile.IsCompressed = False

                        Else

                            ' Copy the file to the temp folder 
                            System.IO.File.WriteAllBytes(strLocalFilePath, udtFile.File)

                        End If

                    Else

                        ' Copy the file to the temp folder 
                        System.IO.File.WriteAllBytes(strLocalFilePath, udtFile.File)

                    End If

                    ' Change the Src to the local new location
                    imgElement.SetAttribute("src", strLocalFilePath)

                Else

                    udtBrokenRulesList.Add(String.Format("The embedded image ({0}) in this message has been removed from the File Store.", strSRC) & vbCrLf & "Embedded Image not found", EnforcementLevel.WarningEnforcement)

                End If

            Catch udtExcept As InvalidCastException

                udtBrokenRulesList.Add(String.Format("The embedded image ({0}) in this message cannot be found.", strSRC) & vbCrLf & "Embedded Image not found", EnforcementLevel.WarningEnforcement)

            Catch udtExcept As Exception


            End Try

        End If

        Return udtBrokenRulesList

    End Function

    ''' <summary>
    ''' Images in the editor's inner browser are processed, and so are elements whose trimmed,
    ''' lower-cased tag is "imagedata". Those are not img elements, so they are found by scanning
    ''' All. Warnings from each element are merged into one list.
    ''' </summary>
    Private Function AddEmbeddedImagesWhenEditingEmail() As FENSALIXBrokenRulesList

        Dim udtBrokenRulesList As New FENSALIXBrokenRulesList

        ' Process Image elements
        For Each imgElement As HtmlElement In HtmlEditBox1.webBrowserBody.Document.Images

            udtBrokenRulesList.AddRange(ProcessImageElementWhenEditing(imgElement))

        Next

        For Each imgElement As HtmlElement In HtmlEditBox1.webBrowserBody.Document.All

            ' ImageData
            If Trim(LCase(imgElement.TagName)) = "imagedata" Then

                udtBrokenRulesList.AddRange(ProcessImageElementWhenEditing(imgElement))

            End If

        Next

        Return udtBrokenRulesList

    End Function

    ''' <summary>
    ''' Works like the editing variant but looks the file up with FindFileByFileID. It writes the
    ''' bytes as stored, without checking the compression flag.
    ''' </summary>
    Private Function ProcessImageElementWhenViewing(imgElement As HtmlElement) As FENSALIXBrokenRulesList

        Dim udtBrokenRulesList As New FENSALIXBrokenRulesList

        Dim strSRC As String = imgElement.GetAttribute("src")

        If strSRC.Contains("cid:") Then

            Try
                Dim udtEmbeddedImageGUID As Guid = FENSALIXDataTypeConverter.Convert(strSRC.Replace("cid:", ""), GetType(Guid))
                Dim udtFilesRow As FENSALIX_FileRow = FENSALIX_FileDataTable.FindFileByFileID(udtEmbeddedImageGUID)

                If Not udtFilesRow Is Nothing Then

                    Dim strLocalFileName As String = udtFilesRow.FileID.ToString
                    Dim strFileExt As String = System.IO.Path.GetExtension(udtFilesRow.OriginalFileName)

                    strLocalFileName &= strFileExt

                    Dim strLocalFilePath As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), strLocalFileName)
                    m_lstLocalFilePaths.Add(strLocalFilePath)

                    If System.IO.File.Exists(strLocalFilePath) Then
                        System.IO.File.Delete(strLocalFilePath)
                    End If

                    System.IO.File.WriteAllBytes(strLocalFilePath, udtFilesRow.File)

                    ' Change the Src to the local new location
                    imgElement.SetAttribute("src", strLocalFilePath)

                Else

                    udtBrokenRulesList.Add(String.Format("The embedded image ({0}) in this message has been removed from the File Store.", strSRC) & vbCrLf & "Embedded Image not found", EnforcementLevel.WarningEnforcement)

                End If

            Catch udtExcept As InvalidCastException

                udtBrokenRulesList.Add(String.Format("The embedded image ({0}) in this message cannot be found.", strSRC) & vbCrLf & "Embedded Image not found", EnforcementLevel.WarningEnforcement)

            Catch udtExcept As Exception


            End Try

        End If

        Return udtBrokenRulesList

    End Function

    ''' <summary>
    ''' Rewrites image sources in the read-only browser. The collected rules are not returned, so
    ''' missing images just keep their "cid:" src.
    ''' </summary>
    Private Sub LoadEmbeddedImages()

        Dim udtBrokenRulesList As New FENSALIXBrokenRulesList

        ' Process Image elements
        For Each imgElement As HtmlElement In WebBrowser1.Document.Images

            udtBrokenRulesList.AddRange(ProcessImageElementWhenViewing(imgElement))

        Next

        For Each imgElement As HtmlElement In WebBrowser1.Document.All

            ' ImageData
            If Trim(LCase(imgElement.TagName)) = "imagedata" Then

                udtBrokenRulesList.AddRange(ProcessImageElementWhenViewing(imgElement))

            End If

        Next

    End Sub
    ''' <summary>
    ''' Forces the design tab so the images are read from the design view's browser document. Every
    ''' image and imagedata element is passed to ProcessHtmlImageElementToSave. Any such element,
    ''' even one whose src is left as a URL, adds the single compatibility warning at the end.
    ''' </summary>
    Private Function AddEmbeddedImagesWhenSaving() As FENSALIXBrokenRulesList

        Dim blnHasEmbeddedImages As Boolean = False

        ' Switch to the Design tab
        If Not (HtmlEditBox1.tabView.SelectedTab Is HtmlEditBox1.pagDesign) Then
            HtmlEditBox1.tabView.SelectedTab = HtmlEditBox1.pagDesign

        End If

        Dim udtBrokenRulesList As New FENSALIXBrokenRulesList

        Dim document As HtmlDocument = HtmlEditBox1.webBrowserBody.Document

        '' Get each Image in the document
        For Each imgElement As HtmlElement In document.Images

            blnHasEmbeddedImages = True
            udtBrokenRulesList.AddRange(ProcessHtmlImageElementToSave(imgElement))

        Next

        For Each imgElement As HtmlElement In document.All

            ' ImageData
            If Trim(LCase(imgElement.TagName)) = "imagedata" Then

                blnHasEmbeddedImages = True
                udtBrokenRulesList.AddRange(ProcessHtmlImageElementToSave(imgElement))

            End If

        Next

        ' One image or ten gives the same single warning.
        If blnHasEmbeddedImages Then

            udtBrokenRulesList.Add("This message contains at least one embedded image which may not be visible in some email clients, especially web based clients (GMail, Yahoo! Mail, Hotmail, etc...)", EnforcementLevel.WarningEnforcement)

        End If

        Me.ResumeLayout()

        Return udtBrokenRulesList

    End Function

    ''' <summary>
    ''' Adds the file to the store together with its thumbnail. Returns Nothing when the path does
    ''' not exist.
    ''' </summary>
    Private Function AddEmbeddedImageToFileStore(strFileName As String) As FENSALIX_FileRow

        Dim udtFileRow As FENSALIX_FileRow

        If System.IO.File.Exists(strFileName) Then

            ' Add this to the File Store
            udtFileRow = FENSALIXFileLibrary.AddFileIncludingThumbnailAndGetFileRow(strFileName)

        Else
            udtFileRow = Nothing

        End If

        Return udtFileRow

    End Function

    ''' <summary>
    ''' Converts a local image source into a file-store reference before the body is saved. A temp
    ''' copy written on load, such as "{temp folder}\{id}.png", has a stem that parses as a Guid.
    ''' That file is found in the store, so the src becomes "cid:{id}" and the temp file is deleted.
    ''' A pasted "C:\pics\photo.jpg" has no Guid stem, so it is added to the store as a new file and
    ''' the src takes the new ID. The original file is kept because it is not in the temp folder.
    ''' </summary>
    Private Function ProcessHtmlImageElementToSave(imgElement As HtmlElement) As FENSALIXBrokenRulesList

        Dim udtBrokenRulesList As New FENSALIXBrokenRulesList

        ' Get the SRC
        Dim strSRC As String = imgElement.GetAttribute("src")

        ' Sources that the validator accepts as URLs are left untouched.
        If Not FENSALIXValidationLibrary.URLIsValid(strSRC) Then

            ' Restore the image file from a relative to absolute path
            Dim uriImagePath As Uri = FENSALIX_HelpTopicFileDataTable.GetURIFromImageSRCTag(strSRC, True)
            Dim strImageFile As String = uriImagePath.LocalPath
            Dim strFileName As String
            Dim udtFileRow As FENSALIX_FileRow

            If uriImagePath.IsFile Then

                If Not System.IO.File.Exists(strImageFile) Then

                    udtBrokenRulesList.Add(String.Format("The embedded image File '{0}' was not found.", strImageFile))

                Else

                    ' Get the File Name
                    strFileName = System.IO.Path.GetFileNameWithoutExtension(strImageFile)
                    ' The Guid test decides whether the file may already be in the store: its stem
                    ' is a Guid when this form wrote it, or when it was added while pasting rich
                    ' text.
                    Dim blnIsValidGUID As Boolean = False
                    Dim udtEmbeddedImageGUID As Guid

                    Try

                        udtEmbeddedImageGUID = FENSALIXDataTypeConverter.Convert(strFileName, GetType(Guid))
                        blnIsValidGUID = True

                    Catch udtExcept As Exception

                        blnIsValidGUID = False

                    End Try

                    ' Check if it is a GUID
                    If blnIsValidGUID Then

                        ' Do image exist in the File Store (It might have been added when pasting a rich text into a html text box
                        Dim udtFiles As FENSALIX_FileRow = FENSALIX_FileDataTable.FindFileByFileID(udtEmbeddedImageGUID)

                        If udtFiles Is Nothing Then

                            udtFileRow = AddEmbeddedImageToFileStore(strImageFile)

                        Else

                            ' Add it to Image file
                            udtFileRow = udtFiles

                        End If

                    Else

                        udtFileRow = AddEmbeddedImageToFileStore(strImageFile)

                    End If

                    imgElement.SetAttribute("src", String.Format("cid:{0}", udtFileRow.FileID.ToString))

                    ' GetTempPath ends with a backslash and GetDirectoryName does not, hence the
                    ' appended "\". Only files sitting directly in the temp folder, matched by
                    ' exact string, are deleted once they are referenced by ID.
                    If Path.GetDirectoryName(strImageFile) & "\" = Path.GetTempPath Then
                        If File.Exists(strImageFile) Then
                            File.Delete(strImageFile)
                        End If
                    End If

                End If

            End If

        End If

        Return udtBrokenRulesList

    End Function


    ''' <summary>
    ''' The picker is first reset with no files. With the hide option on, a False or missing
    ''' HasAttachment collapses the first table row to zero height and clears the attachment table.
    ''' Otherwise the row auto-sizes and the attachments are loaded.
    ''' </summary>
    Private Sub InitialiseAttachmentPanel()

        FensalixFileAttachmentPicker1.Initialise(Nothing)

        If m_blnHideAttachmentPanelIfNoAttachments Then

            If DataRow.HasAttachment.HasValue Then

                If DataRow.HasAttachment.Value Then

                    tblPanel.RowStyles(0).SizeType = SizeType.AutoSize
                    FensalixFileAttachmentPicker1.Visible = True
                    LoadAttachments()

                Else

                    tblPanel.RowStyles(0).SizeType = SizeType.Absolute
                    FensalixFileAttachmentPicker1.Visible = False
                    tblPanel.RowStyles(0).Height = 0
                    tblAttachments = Nothing

                End If

            Else

                ' hide attachment panel if HasAttachment is not specified
                tblPanel.RowStyles(0).SizeType = SizeType.Absolute
                FensalixFileAttachmentPicker1.Visible = False
                tblPanel.RowStyles(0).Height = 0
                tblAttachments = Nothing

            End If

        Else

            tblPanel.RowStyles(0).SizeType = SizeType.AutoSize
            FensalixFileAttachmentPicker1.Visible = True
            LoadAttachments()


        End If


    End Sub

    ''' <summary>
    ''' Loads the email's non-embedded attachment rows, builds a list of their file IDs, and loads
    ''' only those file rows, with name and size, into the picker. When the row has no attachments,
    ''' empty tables are created, so files added in the picker can still be saved.
    ''' </summary>
    Private Sub LoadAttachments()

        ' Load attachments
        If DataRow.HasAttachment.HasValue AndAlso DataRow.HasAttachment.Value Then

            tblAttachments = FENSALIXObjectFactory.CreateObject(Of FENSALIX_EmailAttachmentDataTable)(Me)
            Dim udtAttachmentView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(tblAttachments)
            udtAttachmentView.Columns.AddAllColumns(True, False)
            udtAttachmentView.Filters.SetColumnFilter(tblAttachments.EmailIDColumn, DataRow.EmailID, FilterOperator.OperatorEquals)
            udtAttachmentView.Filters.SetColumnFilter(tblAttachments.IsEmbeddedResourceColumn, False, FilterOperator.OperatorEquals)
            tblAttachments.TableAdapter.Load(tblAttachments, udtAttachmentView)

            ' The list is built from the FileID column, again limited to rows where
            ' IsEmbeddedResource is False. It feeds the in-list filter below.
            Dim strFoiList As String = FENSALIXDataSetLibrary.GetListFromColumn(tblAttachments.FileIDColumn, False, tblAttachments.IsEmbeddedResourceColumn.ColumnName & "=False", False)
            Dim udtFiles As FENSALIX_FileDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_FileDataTable)(Me)
            Dim udtFilesView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(udtFiles)
            udtFilesView.Columns.AddPKColumns()
            udtFilesView.Columns.EnsureColumnsAreSelected(True, False, udtFiles.OriginalFileNameColumn, udtFiles.SizeColumn)
            udtFilesView.Filters.AddRow(TorbeRel.VallaDor.LogicAndOr.And, udtFiles.FileIDColumn, TorbeRel.VallaDor.FilterOperator.OperatorInList, strFoiList, False)
            udtFiles.TableAdapter.Load(udtFiles, udtFilesView)

            FensalixFileAttachmentPicker1.Initialise(udtFiles)

        Else

            tblAttachments = FENSALIXObjectFactory.CreateObject(Of FENSALIX_EmailAttachmentDataTable)(Me)

            Dim udtFiles As FENSALIX_FileDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_FileDataTable)(Me)
            FensalixFileAttachmentPicker1.Initialise(udtFiles)

        End If

    End Sub
    ''' <summary>
    ''' Temp image files are removed before the base close handling runs.
    ''' </summary>
    Protected Overrides Sub OnClosed(e As System.EventArgs)

        ClearTempImages()
        MyBase.OnClosed(e)

    End Sub

    ''' <summary>
    ''' The list is empty before any embedded image has been written, so this does nothing then.
    ''' </summary>
    Private Sub ClearTempImages()

        For Each strPath As String In m_lstLocalFilePaths
            If System.IO.File.Exists(strPath) Then
                System.IO.File.Delete(strPath)
            End If
        Next
        m_lstLocalFilePaths.Clear()

    End Sub

    ''' <summary>
    ''' The change handlers set this to True, and the Validated handlers use it to mark the form as
    ''' edited again when focus leaves the editor.
    ''' </summary>
    Dim blnTextChanged As Boolean = False
    Private Sub EditBox1_TextChanged(sender As Object, e As System.EventArgs)

        blnTextChanged = True
        If m_AllowEditEmail Then
            Me.HasUserEditedData = True
        End If

    End Sub

    ''' <summary>
    ''' Marks the form as edited again on validation, but only when editing is allowed and a change
    ''' event has fired.
    ''' </summary>
    Private Sub EditBox1_Validated(sender As Object, e As System.EventArgs) Handles EditBox1.Validated

        If m_AllowEditEmail AndAlso blnTextChanged Then
            Me.HasUserEditedData = True
        End If

    End Sub
    Private Sub FensalixRichTextEditorControl1_TextChanged(sender As Object, e As EventArgs)

        blnTextChanged = True
        If m_AllowEditEmail Then
            Me.HasUserEditedData = True
        End If

    End Sub
    Private Sub HtmlEditBox1_HTMLTextChanged(sender As Object, e As System.EventArgs)


        blnTextChanged = True
        If m_AllowEditEmail Then
            Me.HasUserEditedData = True
        End If

    End Sub

    Private Sub HtmlEditBox1_Validated(sender As Object, e As System.EventArgs) Handles HtmlEditBox1.Validated

        If m_AllowEditEmail AndAlso blnTextChanged Then
            Me.HasUserEditedData = True
        End If

    End Sub
    ''' <summary>
    ''' Uses the same conditions that make the icon visible. An empty or Nothing error message shows
    ''' "Unspecified error", since Len of Nothing is 0.
    ''' </summary>
    Private Sub imgError_Click(sender As System.Object, e As System.EventArgs) Handles imgError.Click

        If m_AllowDisplayError AndAlso _
            (DataRow.EmailMessageStatusID.HasValue AndAlso _
            (DataRow.EmailMessageStatusID.Value = EmailMessageStatus.Failed OrElse _
            DataRow.EmailMessageStatusID.Value = EmailMessageStatus.SentSuccessfully)) Then

            If Len(DataRow.ErrorMessage) > 0 Then
                FENSALIXMessagePresentation.ShowMessage(DataRow.ErrorMessage, "Email Failed", Me, imgError, MessageIconType.ErrorMessage, MessageType.PersistantMessage)
            Else
                FENSALIXMessagePresentation.ShowMessage("Unspecified error", "Email Failed", Me, imgError, MessageIconType.ErrorMessage, MessageType.PersistantMessage)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Syncs the attachment rows with the picker, then saves them. For example, stored rows for
    ''' files A and B with picker files A and C add a row for C and delete B. Validation failures
    ''' from the save are returned as rules, and any other exception is rethrown.
    ''' </summary>
    Private Function AttachFilesToMessage() As FENSALIXBrokenRulesList

        ' Save any files attached 
        If tblAttachments Is Nothing Then

            Return Nothing

        Else

            If Not FensalixFileAttachmentPicker1.Files Is Nothing Then

                For Each udtFileRow As FENSALIX_FileRow In FensalixFileAttachmentPicker1.Files

                    ' A filter such as FileID='{id}' returning no rows means this picker file has
                    ' no attachment row yet.
                    If tblAttachments.Select(tblAttachments.FileIDColumn.ColumnName & "='" & udtFileRow.FileID.ToString & "'", "").Length <= 0 Then

                        Dim udtNewAttachment As FENSALIX_EmailAttachmentRow = tblAttachments.NewRow(DataRow.EmailID, udtFileRow)
                        tblAttachments.AddRow(udtNewAttachment)

                    End If

                Next

            End If

            ' Select returns an array, so deleting rows while looping over it does not disturb the
            ' enumeration.
            Dim udtRows() As FENSALIX_EmailAttachmentRow = tblAttachments.Select

            For Each udtRow As FENSALIX_EmailAttachmentRow In udtRows

                ' check if file was selected to add
                Dim blnFound As Boolean = False

                For Each udtFile As FENSALIX_FileRow In FensalixFileAttachmentPicker1.Files

                    If udtRow.FileID = udtFile.FileID Then

                        blnFound = True

                    End If

                Next

                ' A row added during this save is removed outright. A loaded row is marked for
                ' deletion by the adapter's save.
                If Not blnFound Then udtRow.Delete()

            Next

            Try

                tblAttachments.TableAdapter.Save(tblAttachments)

            Catch udtValidEx As FENSALIXDataValidationException

                Return udtValidEx.Rules

            Catch udtEx As Exception

                Throw

            End Try

        End If

        ' return nothing 
        Return Nothing


    End Function

    ''' <summary>
    ''' Embedded image sources are rewritten to "cid:" references before the base validation runs.
    ''' Warnings from both are returned together, image warnings first.
    ''' </summary>
    Protected Friend Overrides Function ValidateForm() As TorbeRel.VallaDor.FENSALIXBrokenRulesList

        Dim udtBrokenRulesList As New FENSALIXBrokenRulesList

        udtBrokenRulesList.AppendRules(AddEmbeddedImagesWhenSaving())
        udtBrokenRulesList.AppendRules(MyBase.ValidateForm())

        Return udtBrokenRulesList

    End Function

    ''' <summary>
    ''' The body is taken from the editor that matches the row's format. Attachments are saved
    ''' before the base store, and rules from both steps are returned in one list.
    ''' </summary>
    Protected Friend Overrides Function StoreChangesIfValid(ByVal IgnoreDataConflicts As Boolean) As TorbeRel.VallaDor.FENSALIXBrokenRulesList

        Dim udtBrokenRulesList As New FENSALIXBrokenRulesList

        ' Save the body
        Select Case DataRow.BodyFormatID.Value

            Case TextFormat.PlainTextFile

                DataRow.Body = EditBox1.Text

            Case TextFormat.RichTextFile

                DataRow.Body = FensalixRichTextEditorControl1.Rtf

            Case TextFormat.Html

                DataRow.Body = Me.HtmlEditBox1.HtmlText

        End Select

        udtBrokenRulesList.AppendRules(AttachFilesToMessage)

        udtBrokenRulesList.AppendRules(MyBase.StoreChangesIfValid(IgnoreDataConflicts))

        Return udtBrokenRulesList

    End Function
    ''' <summary>
    ''' A change in the picker marks the form as edited even when the email edit flag is False.
    ''' </summary>
    Private Sub FensalixFileAttachmentPicker1_FilesChanged(sender As Object, e As EventArgs) Handles FensalixFileAttachmentPicker1.FilesChanged
        Me.HasUserEditedData = True
    End Sub
End Class
