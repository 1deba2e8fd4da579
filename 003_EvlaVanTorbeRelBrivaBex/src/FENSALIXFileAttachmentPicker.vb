' A Windows Forms user control that shows the rows of a file data table as a row of read-only,
' underlined text boxes inside a panel, and lets the user add, remove, open and save those files.
' Initialise hands in the table, and DisplayAttachments rebuilds every box from it. Each box's Tag
' holds its row's FileID, which SelectedFile uses to find the row again. The attach button opens a
' child form; when that form closes with OK, its chosen rows are copied into the table, duplicates
' are reported together, and the display is rebuilt. Adding, removing one file and clearing all
' raise FilesChanged.
Imports EvlaVan.TorbeRel.VallaDor
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports System.Collections.Generic

Public Class FENSALIXFileAttachmentPicker
    Inherits CCCbaseSystemUserControl

    '============================================================================
    '$Description This user control is used to allow the attaching of files to
    '             some parent item.  Since the attachment may well be something like
    '             a map, it requires a solid amount of screen real estate to
    '             allow users to see what has been attached.  For this reason,
    '             the current implementation requires better then a typical 
    '             text box.  However, the logic of the simplest of multiline text
    '             boxes has been adopted, with boxes layered within a flow
    '             layout panel wrapped within a standard type user control.
    '===========================================================================

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Defaults to True. The setter also enables or disables the attach button, and
    ''' SetupContextMenu reads the field to decide whether Clear and Clear All can be used.
    ''' </summary>
    Private m_blnAllowEditAttachments As Boolean = True
    Public Property AllowEditAttachments() As Boolean
        Get
            Return m_blnAllowEditAttachments
        End Get
        Set(ByVal value As Boolean)
            m_blnAllowEditAttachments = value
            btnAttachFile.Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' Raised after AddSelectedFiles rebuilds the display, after a single removal and after Clear
    ''' All; Initialise does not raise it.
    ''' </summary>
    Public Event FilesChanged As EventHandler

    Protected Overridable Sub OnFilesChanged()
        RaiseEvent FilesChanged(Me, New System.EventArgs)
    End Sub

    ''' <summary>
    ''' The table the boxes are built from. It stays Nothing until Initialise runs, or until
    ''' DisplayAttachments or AddSelectedFiles create an empty one through the object factory.
    ''' </summary>
    Private m_tblFile As FENSALIX_FileDataTable

    ''' <summary>
    ''' Stores the given table and rebuilds the boxes at once. Passing Nothing makes
    ''' DisplayAttachments create an empty table.
    ''' </summary>
    Public Sub Initialise(ByVal Table As FENSALIX_FileDataTable)
        m_tblFile = Table
        DisplayAttachments()
    End Sub

    <Browsable(False)>
    Public ReadOnly Property SelectedFile As FENSALIX_FileRow
        Get
            ' AddAttachmentDescription stored the row's FileID as a Guid in the selected box's
            ' Tag, so the unboxing matches and the row can be looked up by key.
            If SelectedAttachment IsNot Nothing Then
                Dim idAttachment As Guid
                idAttachment = DirectCast(SelectedAttachment.Tag, Guid)
                Return m_tblFile.FindByFileID(idAttachment)
            Else
                Return Nothing
            End If
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property CountOfAttachments() As Integer
        Get
            ' Returns 0 rather than failing when no table has been set yet.
            If m_tblFile IsNot Nothing Then
                Return m_tblFile.Count()
            Else
                Return 0
            End If
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property Files() As FENSALIX_FileRow()
        Get
            ' Returns Nothing, not an empty array, when no table has been set.
            If m_tblFile IsNot Nothing Then
                Return m_tblFile.Select()
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Tears down every box: it unhooks the handlers AddAttachmentDescription attached and collects
    ''' the fonts to free. Each box was given its own underlined Font, so those fonts are disposed
    ''' as well. The Contains check stops the same font from being disposed twice, and the panel's
    ''' own font is skipped.
    ''' </summary>
    Protected Overridable Sub Reset()

        Dim objControl As Control
        Dim lstRemoved As New List(Of Control)
        Dim lstFonts As New List(Of Font)
        For Each objControl In pnlAttachment.Controls
            RemoveHandler objControl.MouseDown, AddressOf TextBox_MouseClick
            RemoveHandler objControl.DoubleClick, AddressOf Attachment_DoubleClick
            lstRemoved.Add(objControl)
            If objControl.Font IsNot pnlAttachment.Font AndAlso Not lstFonts.Contains(objControl.Font) Then
                lstFonts.Add(objControl.Font)
            End If
        Next
        ' The panel is emptied before the boxes are disposed, so it never holds a disposed child.
        pnlAttachment.Controls.Clear()
        For Each objControl In lstRemoved
            objControl.Dispose()
        Next
        For Each fntOwn As Font In lstFonts
            fntOwn.Dispose()
        Next

        'This resets the panel back to its original state
        pnlAttachment.AutoSizeMode = AutoSizeMode.GrowAndShrink
        pnlAttachment.AutoSizeMode = AutoSizeMode.GrowOnly

        'Only properties that store information are Grow or Shrink
        'at design time and run time highest preferance is given
        'to explicitly set lengths.
        pnlAttachment.Height = 23
        ' The width runs from the panel's left edge to 5 pixels short of the attach button. For
        ' example, a button at Left 300 and a panel at Left 10 give a width of 285.
        pnlAttachment.Width = btnAttachFile.Left - pnlAttachment.Left - 5
        ' The selected box was just disposed, so the selection must be forgotten.
        SelectedAttachment = Nothing

    End Sub

    Private Sub Attachment_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        OpenSelectedAttachment()
    End Sub

    ''' <summary>
    ''' Always starts from an empty panel. It makes sure a table exists, so later calls to
    ''' ClearAllAttachments and AddSelectedFiles find one. With zero rows it goes through
    ''' ClearAllAttachments, which clears the table and resets the panel once more.
    ''' </summary>
    Protected Overridable Sub DisplayAttachments()
        Dim rowFile As FENSALIX_FileRow
        Dim txtFileName As String
        Dim strFileDescription As String
        Dim longFileSize As Long

        Reset()

        If m_tblFile Is Nothing Then
            m_tblFile = FENSALIXObjectFactory.CreateObject(Of FENSALIX_FileDataTable)(Me)
        End If

        If Me.CountOfAttachments = 0 Then
            ClearAllAttachments()
        Else
            ' An empty filter selects every row. A row whose OriginalFileName is
            ' "C:\maps\site.pdf" shows as "site.pdf (size)", where the size text comes from the
            ' string library.
            For Each rowFile In m_tblFile.Select("")

                txtFileName = Path.GetFileName(rowFile.OriginalFileName)
                longFileSize = CType(rowFile.Size, Long)
                strFileDescription = String.Format("{0} ({1})", txtFileName, FENSALIXStringLibrary.GetFileSizeAsText(longFileSize))
                AddAttachmentDescription(strFileDescription, CType(rowFile.FileID, Guid))

            Next
        End If

    End Sub

    ''' <summary>
    ''' intNextBoxNumber is the new box's 1-based position. Only the box whose position equals the
    ''' row count gets no trailing semicolon, so three files show as "a;", "b;" and "c". This relies
    ''' on Reset having emptied the panel first and on rows being added in order.
    ''' </summary>
    Protected Overridable Sub AddAttachmentDescription(ByVal FileNameAndSize As String, ByVal FileID As Guid)
        Dim txtNewTxt As New TextBox
        Dim intNextBoxNumber As Integer

        intNextBoxNumber = pnlAttachment.Controls.Count + 1

        With txtNewTxt
            .Name = "txt" & intNextBoxNumber.ToString
            ' Each box gets its own Font instance, which Reset later disposes.
            .Font = New Drawing.Font(Me.Font, FontStyle.Underline)
            If intNextBoxNumber = Me.CountOfAttachments Then
                .Text = FileNameAndSize
            Else
                .Text = FileNameAndSize + ";"
            End If
            .BorderStyle = BorderStyle.None
            .Margin = New Padding(3, 1, 3, 0)
            ' The width is measured from the actual text and font, so the boxes in the flow panel
            ' sit close together.
            .Width = GuessColumnWidthForText(.Text, .Font)
            .Height = 21
            .ContextMenuStrip = Me.AttachmentContextMenu
            .ReadOnly = True
            .BackColor = System.Drawing.SystemColors.Window
            ' SelectedFile reads this FileID back to find the row.
            .Tag = FileID
            .Anchor = AnchorStyles.Left

            pnlAttachment.Controls.Add(txtNewTxt)

            ' MouseDown is wired to TextBox_MouseClick, so a box is selected as soon as the button
            ' is pressed. Reset and the Clear handler remove these same two handlers.
            AddHandler txtNewTxt.MouseDown, AddressOf TextBox_MouseClick
            AddHandler txtNewTxt.DoubleClick, AddressOf Attachment_DoubleClick

        End With

    End Sub

    ''' <summary>
    ''' Empties the table itself, not just the display, so it expects m_tblFile to be set.
    ''' </summary>
    Protected Overridable Sub ClearAllAttachments()

        m_tblFile.Clear()
        Reset()

    End Sub

    ''' <summary>
    ''' Restores the normal colours only on children whose exact type is TextBox, then forgets the
    ''' selection.
    ''' </summary>
    Protected Overridable Sub ClearHighlighting()

        Dim objControl As Control
        For Each objControl In pnlAttachment.Controls
            If objControl.GetType Is GetType(TextBox) Then
                objControl.BackColor = SystemColors.Window
                objControl.ForeColor = SystemColors.WindowText
            End If
        Next
        SelectedAttachment = Nothing

    End Sub

    ''' <summary>
    ''' For each row chosen in the child form, it builds a new row in this control's table and
    ''' copies values column by column, matching by column name. A ConstraintException from AddRow
    ''' is treated as an already-attached file, and its name is collected. Any other error is
    ''' rethrown when the environment is set to optimise for debugging; otherwise it is shown and
    ''' the loop moves on. The display is rebuilt and FilesChanged is raised even if nothing was
    ''' added.
    ''' </summary>
    Protected Overridable Sub AddSelectedFiles()

        If m_frmChild IsNot Nothing Then
            Dim sbDuplicates As New StringBuilder
            If m_frmChild.SelectedFiles IsNot Nothing AndAlso m_frmChild.SelectedFiles.Length > 0 Then
                For Each rowSelected As FENSALIX_FileRow In m_frmChild.SelectedFiles
                    If m_tblFile Is Nothing Then
                        m_tblFile = FENSALIXObjectFactory.CreateObject(Of FENSALIX_FileDataTable)(Me)
                    End If
                    Dim rowNew As FENSALIX_FileRow = m_tblFile.NewRow()
                    For Each colSource As FENSALIXDataColumn In rowSelected.Table.GetCCCColumns(False)
                        Dim colTarget As FENSALIXDataColumn = m_tblFile.FindColumn(colSource.ColumnName, True)
                        rowNew(colTarget) = rowSelected(colSource)
                    Next
                    Try
                        m_tblFile.AddRow(rowNew)
                    Catch ex As ConstraintException
                        If sbDuplicates.Length > 0 Then
                            sbDuplicates.Append(", ")
                        End If
                        ' Two duplicates named a.pdf and b.doc collect as 'a.pdf', 'b.doc'.
                        sbDuplicates.AppendFormat("'{0}'", Path.GetFileName(rowSelected.OriginalFileName))
                    Catch ex As Exception
                        If FENSALIXEnvironmentLibrary.ShouldOptimiseForDebugging() Then
                            Throw
                        End If
                        FENSALIXMessagePresentation.ShowExceptionMessage(ex, ParentForm, btnAttachFile)
                    End Try
                Next
            End If
            DisplayAttachments()
            OnFilesChanged()
            If sbDuplicates.Length > 0 Then
                Dim sbMessage As New StringBuilder
                sbMessage.AppendLine("The following file(s) selected for attachment have previously been attached:")
                sbMessage.Append(vbCrLf)
                sbMessage.AppendLine(sbDuplicates.ToString())
                FENSALIXMessagePresentation.ShowMessage(sbMessage.ToString(), "File(s) Already Attached", ParentForm, btnAttachFile, MessageIconType.InfoMessage, MessageType.PersistantMessage)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Declared WithEvents so that FormClosed is handled below; it holds the form only while that
    ''' form is open.
    ''' </summary>
    Private WithEvents m_frmChild As FENSALIXNewAttachmentForm

    Private Sub btnAttachFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAttachFile.Click

        ' Each click creates a fresh form, which replaces any earlier reference.
        m_frmChild = FENSALIXObjectFactory.CreateObject(Of FENSALIXNewAttachmentForm)(Me)

        m_frmChild.Initialise(Nothing, False, False, False, Nothing)

        m_frmChild.ShowForm(ParentForm)

    End Sub

    Private Sub FENSALIXFileManager_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles m_frmChild.FormClosed

        ' AddSelectedFiles reads m_frmChild, so it must run before the field is cleared. Any
        ' result other than OK discards the selection, and the field is cleared in every case.
        If DirectCast(sender, FENSALIXNewAttachmentForm).DialogResult = DialogResult.OK Then
            AddSelectedFiles()
        End If
        m_frmChild = Nothing

    End Sub

    Private Sub TextBox_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        ' Clearing first keeps at most one box highlighted. Right-clicking also selects, so the
        ' context menu acts on the box under the pointer. Other buttons leave nothing selected.
        ClearHighlighting()
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Left, Windows.Forms.MouseButtons.Right
                With DirectCast(sender, TextBox)
                    SelectedAttachment = DirectCast(sender, TextBox)
                    .BackColor = SystemColors.Highlight
                    .ForeColor = SystemColors.HighlightText
                End With
        End Select
    End Sub

    Private m_txtSelected As TextBox
    Private Property SelectedAttachment() As TextBox
        Get
            Return m_txtSelected
        End Get
        Set(ByVal value As TextBox)
            m_txtSelected = value
        End Set
    End Property

    Private Sub ClearToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ClearToolStripMenuItem.Click

        If SelectedAttachment IsNot Nothing Then
            ' SelectedFile reads the box's Tag, so the row is removed before the box leaves the
            ' panel and the selection is reset.
            If SelectedFile IsNot Nothing Then m_tblFile.RemoveRow(SelectedFile)
            RemoveHandler SelectedAttachment.MouseDown, AddressOf TextBox_MouseClick
            RemoveHandler SelectedAttachment.DoubleClick, AddressOf Attachment_DoubleClick
            pnlAttachment.Controls.Remove(SelectedAttachment)
            SelectedAttachment = Nothing
            OnFilesChanged()
        End If

        ' Refreshes the menu state, because the Clear item depends on there being a selection.
        SetupContextMenu()

    End Sub

    Private Sub ClearAllToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ClearAllToolStripMenuItem.Click

        ClearAllAttachments()
        OnFilesChanged()

    End Sub

    Private Sub OpenToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OpenToolStripMenuItem.Click

        OpenSelectedAttachment()

    End Sub

    Private Sub SaveAsStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveAsStripMenuItem.Click

        SaveSelectedAttachment()

    End Sub

    ''' <summary>
    ''' Opens the file through the file library using the selected row's FileID. Any exception is
    ''' shown as a message instead of being passed to the caller.
    ''' </summary>
    Private Sub OpenSelectedAttachment()

        If SelectedAttachment IsNot Nothing Then
            Try
                'Open the file 
                FENSALIXFileLibrary.OpenFile(SelectedFile.FileID.Value, True)
            Catch ex As Exception
                'If there is an error, display a message
                FENSALIXMessagePresentation.ShowMessage(ex.Message, "File Open Exception", ParentForm, pnlAttachment)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Returns the path the user picked, or an empty string if the dialog is cancelled.
    ''' GetExtension includes the dot, so a length of 2 or more means at least one character follows
    ''' it. For example, "site.pdf" gives ".pdf", then "pdf", and the filter "PDF Files|*.pdf|All
    ''' Files|*.*". A name with no extension gets only the All Files filter.
    ''' </summary>
    Protected Overridable Function FindPathToSaveFileTo(ByVal rowFile As FENSALIX_FileRow) As String

        Dim dlgSaveAsFile As SaveFileDialog
        Dim strExtension As String

        'Create and get file for save as.
        dlgSaveAsFile = New SaveFileDialog
        dlgSaveAsFile.Title = "Save Attachment"
        dlgSaveAsFile.SupportMultiDottedExtensions = True
        strExtension = Path.GetExtension(rowFile.OriginalFileName)
        If Len(strExtension) >= 2 Then
            strExtension = strExtension.Remove(0, 1) 'Remove the dot as this gets added automatically
            dlgSaveAsFile.DefaultExt = strExtension
            dlgSaveAsFile.Filter = String.Format("{0} Files|*.{1}|All Files|*.*", UCase(strExtension), strExtension)
        Else
            dlgSaveAsFile.DefaultExt = ""
            dlgSaveAsFile.Filter = "All Files|*.*"
        End If
        ' The suggested name leaves out the extension, because DefaultExt adds it back.
        dlgSaveAsFile.FileName = Path.GetFileNameWithoutExtension(rowFile.OriginalFileName)

        'Return the file to save to or ""
        Return If(dlgSaveAsFile.ShowDialog() = System.Windows.Forms.DialogResult.OK, dlgSaveAsFile.FileName, "")

    End Function

    ''' <summary>
    ''' Asks for the destination first, then looks the row up again by FileID through the table
    ''' type's shared FindFileByFileID. The content saved comes from that fetched row, not from this
    ''' control's copy. Every failure, including a missing row, ends as a message.
    ''' </summary>
    Private Sub SaveSelectedAttachment()

        Dim rowFile As FENSALIX_FileRow
        Dim strSaveToFilePath As String

        rowFile = Me.SelectedFile
        If rowFile Is Nothing Then Exit Sub

        Try
            strSaveToFilePath = FindPathToSaveFileTo(rowFile)
            If Len(strSaveToFilePath) > 0 Then
                Dim strOriginalFileName As String = rowFile.OriginalFileName
                rowFile = FENSALIX_FileDataTable.FindFileByFileID(rowFile.FileID.Value)
                If rowFile Is Nothing Then
                    Throw New FENSALIXBusinessException("The selected file was not found, " & strOriginalFileName)
                Else
                    ' A linked file is copied from the path in its URL, overwriting any existing
                    ' file. Otherwise the bytes in the row's File column are written out.
                    If FENSALIXFileLibrary.IsLinkedFile(rowFile) Then
                        If File.Exists(rowFile.URL) Then
                            File.Copy(rowFile.URL, strSaveToFilePath, True)
                            FENSALIXMessagePresentation.ShowMessage("The attachment has been saved to '" & strSaveToFilePath & "'", "Attachment Saved", FindForm(), Me, MessageIconType.InfoMessage, MessageType.FadingMessage)
                        Else
                            FENSALIXMessagePresentation.ShowMessage("The Attachment is a linked file but the original file could not be located", "Could Not Save Attachment", FindForm(), Me, MessageIconType.ErrorMessage, MessageType.DialogMessage)
                        End If
                    Else
                        File.WriteAllBytes(strSaveToFilePath, rowFile.File)
                        FENSALIXMessagePresentation.ShowMessage("The attachment has been saved to '" & strSaveToFilePath & "'", "Attachment Saved", FindForm(), Me, MessageIconType.InfoMessage, MessageType.FadingMessage)
                    End If
                End If
            End If
        Catch ex As Exception
            'If there is an error, display a message
            FENSALIXMessagePresentation.ShowMessage(ex.Message, "File Open Exception", ParentForm, pnlAttachment)
        End Try

    End Sub

    'Since the attachments could have differentiating widths this function returns
    'an estimated width based on the text of the attachment.
    Private Function GuessColumnWidthForText(ByVal Caption As String, ByVal CaptionFont As Font) As Integer

        ' The 1x1 bitmap exists only to get a Graphics to measure with; both are disposed by the
        ' Using blocks. The result is 5 pixels under the measured width: a measured 120.4 becomes
        ' 120, then 115.
        Using b As New Bitmap(1, 1)
            Using g As Graphics = Graphics.FromImage(b)
                Return CInt(g.MeasureString(Caption, CaptionFont).Width) - 5
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Recomputes the items' enabled state every time the menu opens.
    ''' </summary>
    Private Sub AttachmentContextMenu_Opening(sender As Object, e As CancelEventArgs) Handles AttachmentContextMenu.Opening

        SetupContextMenu()

    End Sub

    ''' <summary>
    ''' Open and Save As are enabled whenever any box exists, even with no selection; their handlers
    ''' then do nothing. Clear All needs the edit flag and at least one box, and Clear needs the
    ''' edit flag and a selection. Items are looked up by name, so these names must match the
    ''' designer's items.
    ''' </summary>
    Private Sub SetupContextMenu()

        If pnlAttachment.Controls.Count > 0 Then
            AttachmentContextMenu.Items("OpenToolStripMenuItem").Enabled = True
        Else
            AttachmentContextMenu.Items("OpenToolStripMenuItem").Enabled = False
        End If

        If pnlAttachment.Controls.Count > 0 Then
            AttachmentContextMenu.Items("SaveAsStripMenuItem").Enabled = True
        Else
            AttachmentContextMenu.Items("SaveAsStripMenuItem").Enabled = False
        End If

        If m_blnAllowEditAttachments AndAlso pnlAttachment.Controls.Count > 0 Then
            AttachmentContextMenu.Items("ClearAllToolStripMenuItem").Enabled = True
        Else
            AttachmentContextMenu.Items("ClearAllToolStripMenuItem").Enabled = False
        End If

        If m_blnAllowEditAttachments AndAlso SelectedAttachment IsNot Nothing Then
            AttachmentContextMenu.Items("ClearToolStripMenuItem").Enabled = True
        Else
            AttachmentContextMenu.Items("ClearToolStripMenuItem").Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Leaving the panel removes the highlight and the selection together.
    ''' </summary>
    Private Sub pnlAttachment_Leave(sender As Object, e As EventArgs) Handles pnlAttachment.Leave

        ClearHighlighting()

    End Sub

End Class
