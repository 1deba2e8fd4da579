' Shows the attachment rows of an allocated sub-report table as a row of read-only, underlined
' text boxes inside a panel, one box per row whose IsAttachment is True. Initialise stores the
' table and calls DisplayAttachments, which empties the panel through Reset and adds one box per
' attachment, tagging each box with its row's Guid. Clicking a box highlights it and records it as
' the selection, and SelectedAttachment maps that box back to its row through the tag. The context
' menu's Clear removes the selected row and box, and Clear All removes every attachment row; both
' raise AttachmentsChanged.
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCReportMessageAttachmentPicker

    Event AttachmentsChanged As EventHandler

    ''' <summary>
    ''' Shared by every member and may be Nothing until Initialise runs or DisplayAttachments asks
    ''' the factory for an empty table.
    ''' </summary>
    Private m_tblAllocatedSubReports As CCC_Report_AllocatedSubReportDataTable
    ''' <summary>
    ''' The last clicked text box, or Nothing; Reset and ClearHighlighting both set it back to
    ''' Nothing.
    ''' </summary>
    Private m_txtSelected As TextBox

    ''' <summary>
    ''' Called to tell the control what files may have already been selected
    ''' </summary>
    ''' <param name="Table">CCC_Report_AllocatedSubReportDataTable containing the raw data</param>
    Public Sub Initialise(ByVal Table As CCC_Report_AllocatedSubReportDataTable)

        ' The table is held by reference, so rows removed by the Clear menu items also disappear
        ' from the caller's table.
        m_tblAllocatedSubReports = Table

        DisplayAttachments()

    End Sub

    ''' <summary>
    ''' Expose the currently selected CCC_Report_AllocatedSubReport
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property SelectedAttachment() As CCC_Report_AllocatedSubReportRow
        Get
            If Me.SelectedAttachmentTextBox IsNot Nothing Then
                Dim ReportAllocatedSubReportID As Guid

                ' The tag holds the Guid stored by AddAttachmentDescription, which links the box
                ' back to its row.
                ReportAllocatedSubReportID = SelectedAttachmentTextBox.Tag
                Return m_tblAllocatedSubReports.FindByReportAllocatedSubReportID(ReportAllocatedSubReportID)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Expose the number of selected attachments
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property CountOfAttachments() As Integer
        Get
            If m_tblAllocatedSubReports IsNot Nothing Then
                ' Only rows flagged as attachments are counted, not every row in the table.
                Return (From r In m_tblAllocatedSubReports Where r.IsAttachment = True).Count
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Expose the collection of selected CCC_Report_AllocatedSubReports.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property Attachments() As IEnumerable(Of CCC_Report_AllocatedSubReportRow)
        Get
            If m_tblAllocatedSubReports IsNot Nothing Then
                ' The query is deferred, so each enumeration sees the table as it is then. With no
                ' table this returns Nothing rather than an empty sequence.
                Return From r In m_tblAllocatedSubReports Where r.IsAttachment = True
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Reset the display to its original state
    ''' </summary>
    Protected Overridable Sub Reset()

        Dim Control As Control

        ' Handlers are detached before the boxes are disposed, so no handler is left attached to a
        ' dead control.
        For Each Control In pnlAttachment.Controls
            RemoveHandler Control.MouseDown, AddressOf Me.TextBox_MouseClick
        Next

        ' The controls are copied into an array first because Clear empties the collection, and
        ' the boxes are still needed for disposal.
        Dim Removed(pnlAttachment.Controls.Count - 1) As Windows.Forms.Control
        pnlAttachment.Controls.CopyTo(Removed, 0)
        pnlAttachment.Controls.Clear()
        For Each Control In Removed
            ' Each box was given its own underlined Font, so the font is read before the box is
            ' disposed and is then released with it.
            Dim RemovedFont As Font = Control.Font
            Control.Dispose()
            RemovedFont.Dispose()
        Next
        pnlAttachment.AutoSizeMode = Windows.Forms.AutoSizeMode.GrowAndShrink
        pnlAttachment.AutoSizeMode = Windows.Forms.AutoSizeMode.GrowOnly
        ' The panel is set back to one 23-pixel row ending 5 pixels short of the attach button.
        ' For example, btnAttach.Left 300 and panel Left 10 give a width of 285.
        pnlAttachment.Height = 23
        pnlAttachment.Width = Me.btnAttach.Left - pnlAttachment.Left - 5

        ' Without this, the selection would point at a disposed control.
        SelectedAttachmentTextBox = Nothing

    End Sub

    ''' <summary>
    ''' Add the description of all the linked documents to the display panel.
    ''' </summary>
    Protected Overridable Sub DisplayAttachments()

        Dim Attachments() As CCC_Report_AllocatedSubReportRow
        Dim Attachment As CCC_Report_AllocatedSubReportRow
        Dim Counter As Integer
        Dim AttachmentName As String

        ' The panel is emptied first because the numbering in AddAttachmentDescription assumes the
        ' panel holds only this pass's boxes.
        Reset()

        If m_tblAllocatedSubReports Is Nothing Then
            m_tblAllocatedSubReports = CCCObjectFactory.CreateObject(Of CCC_Report_AllocatedSubReportDataTable)(Me)
        End If

        ' With no attachments, ClearAllAttachments finds nothing to remove and just resets the
        ' panel again.
        If Me.CountOfAttachments = 0 Then
            ClearAllAttachments()
            Return
        End If

        'Fill the array with the attachment Rows of the Table
        Attachments = (From r In m_tblAllocatedSubReports Where r.IsAttachment = True).ToArray()

        For Counter = 0 To Attachments.Length - 1
            Attachment = Attachments(Counter)

            AttachmentName = Attachment.ReportName

            ' The ID is read through Value, so every attachment row must carry an ID.
            AddAttachmentDescription(Attachment.ReportName, Attachment.ReportAllocatedSubReportID.Value)
        Next

    End Sub

    Protected Overridable Sub AddAttachmentDescription(ByVal AttachmentName As String, ByVal AllocatedSubReportID As Guid)

        Dim Number As Integer
        Dim NewLabel As TextBox

        ' Number is the new box's 1-based position. Only the box whose position equals the
        ' attachment count omits the separator, so with three attachments boxes 1 and 2 read
        ' "Name;" and box 3 reads "Name".
        Number = Me.pnlAttachment.Controls.Count + 1

        NewLabel = New TextBox
        NewLabel.Name = "txt" & Number.ToString
        NewLabel.Font = New Font(Me.Font, FontStyle.Underline)

        If Number = CountOfAttachments Then
            NewLabel.Text = AttachmentName
        Else
            NewLabel.Text = AttachmentName & ";"
        End If

        NewLabel.BorderStyle = Windows.Forms.BorderStyle.None
        NewLabel.Margin = New Padding(3, 1, 3, 0)
        ' The width comes from measuring the final text, including any semicolon, in the
        ' underlined font.
        NewLabel.Width = GuessColumnWidthForText(NewLabel.Text, NewLabel.Font)
        NewLabel.Height = 21
        NewLabel.ContextMenuStrip = Me.AttachmentContextMenu
        NewLabel.ReadOnly = True
        NewLabel.BackColor = SystemColors.Window
        ' SelectedAttachment relies on this tag to find the row again.
        NewLabel.Tag = AllocatedSubReportID
        NewLabel.Anchor = AnchorStyles.Left

        Me.pnlAttachment.Controls.Add(NewLabel)
        AddHandler NewLabel.MouseDown, AddressOf Me.TextBox_MouseClick

    End Sub


    ''' <summary>
    ''' Clear all the attachments that have been selected
    ''' </summary>
    Protected Overridable Sub ClearAllAttachments()
        Dim Attachments As IEnumerable(Of CCC_Report_AllocatedSubReportRow)
        Dim Attachment As CCC_Report_AllocatedSubReportRow

        ' ToList fixes the set of rows before any are removed, so removals cannot disturb the
        ' loop's enumeration.
        Attachments = (From r In m_tblAllocatedSubReports Where r.IsAttachment = True).ToList()

        For Each Attachment In Attachments
            m_tblAllocatedSubReports.RemoveRow(Attachment)
        Next

        ' The rows go first and then the panel, leaving table and display both empty.
        Reset()

    End Sub

    Protected Overridable Sub ClearHighlighting()

        Dim Txt As Control

        For Each Txt In pnlAttachment.Controls
            ' This is an exact type check, so controls derived from TextBox are left unchanged.
            If Txt.GetType Is GetType(TextBox) Then
                Txt.BackColor = SystemColors.Window
                Txt.ForeColor = SystemColors.WindowText
            End If
        Next

        SelectedAttachmentTextBox = Nothing

    End Sub

    Protected Overridable Sub AddSelectedFiles()

        Dim ExistingAttachmentMessage As New Text.StringBuilder

        ' The panel is rebuilt from the table before listeners are told that the attachments
        ' changed.
        DisplayAttachments()
        OnAttachmentsChanged()

        If ExistingAttachmentMessage.Length > 0 Then
            Dim Summary As New Text.StringBuilder

            Summary.AppendLine("The following file(s) selected for attachment have previously been attached:")
            Summary.Append(vbCrLf)
            Summary.AppendLine(ExistingAttachmentMessage.ToString)

            CCCMessagePresentation.ShowMessage(Summary.ToString, "File(s) Already Attached", Me.ParentForm, btnAttach, MessageIconType.InfoMessage, MessageType.PersistantMessage)
        End If

    End Sub

    Private Sub btnAttach_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAttach.Click


    End Sub

    Private Sub TextBox_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Dim ClickedTextBox As TextBox

        ' The old highlight is cleared for any button. A middle click therefore leaves nothing
        ' selected.
        ClearHighlighting()

        'Highlight the selected Item
        Select Case e.Button
            ' A right click also selects, so the context menu's Clear acts on the box under the
            ' pointer.
            Case Windows.Forms.MouseButtons.Left, Windows.Forms.MouseButtons.Right
                ClickedTextBox = CType(sender, TextBox)
                SelectedAttachmentTextBox = ClickedTextBox
                ClickedTextBox.BackColor = SystemColors.Highlight
                ClickedTextBox.ForeColor = SystemColors.HighlightText
        End Select

    End Sub

    Private Property SelectedAttachmentTextBox() As TextBox
        Get
            Return m_txtSelected
        End Get
        Set(ByVal value As TextBox)
            m_txtSelected = value
        End Set
    End Property

    Private Sub ClearToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearToolStripMenuItem.Click

        ' When nothing is selected, only the menu state is refreshed.
        If Me.SelectedAttachmentTextBox IsNot Nothing Then

            Dim Attachment As CCC_Report_AllocatedSubReportRow

            Attachment = Me.SelectedAttachment

            ' The tag may not match any row, in which case only the box is removed.
            If Attachment IsNot Nothing Then
                m_tblAllocatedSubReports.RemoveRow(Attachment)
            End If

            ' The handler is detached, and the box and its font are removed and disposed in the
            ' same way Reset does it.
            RemoveHandler SelectedAttachmentTextBox.MouseDown, AddressOf Me.TextBox_MouseClick
            pnlAttachment.Controls.Remove(Me.SelectedAttachmentTextBox)
            Dim RemovedFont As Font = SelectedAttachmentTextBox.Font
            SelectedAttachmentTextBox.Dispose()
            RemovedFont.Dispose()
            SelectedAttachmentTextBox = Nothing

            OnAttachmentsChanged()
        End If

        ' Menu items are re-enabled or disabled to match the panel after the removal.
        SetupContextMenu()

    End Sub

    Private Sub ClearAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearAllToolStripMenuItem.Click
        ClearAllAttachments()
        ' The event is raised after ClearAllAttachments has emptied both the table and the panel.
        OnAttachmentsChanged()
    End Sub

    Private Function GuessColumnWidthForText(ByVal Caption As String, ByVal CaptionFont As Font) As Integer

        Dim B As Bitmap
        Dim G As Graphics
        Dim Size As SizeF
        Dim Width As Integer

        'Get a graphics object that will supply the approximate pixel width.
        B = New Bitmap(1, 1)
        G = Graphics.FromImage(B)

        ' A throwaway 1x1 bitmap supplies a Graphics to measure with. CInt then rounds the width
        ' and 5 is subtracted, so a measured 80.6 becomes 81 and then 76.
        Size = G.MeasureString(Caption, CaptionFont)
        G.Dispose()
        B.Dispose()
        Width = CInt(Size.Width) - 5

        Return Width

    End Function

    Private Sub AttachmentContextMenu_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles AttachmentContextMenu.Opening

        SetupContextMenu()

    End Sub

    ''' <summary>
    ''' Clear All is enabled when the panel holds any box, and Clear only when a box is selected.
    ''' </summary>
    Private Sub SetupContextMenu()

        If pnlAttachment.Controls.Count > 0 Then
            AttachmentContextMenu.Items.Item("ClearAllToolStripMenuItem").Enabled = True
        Else
            AttachmentContextMenu.Items.Item("ClearAllToolStripMenuItem").Enabled = False
        End If

        If Me.SelectedAttachmentTextBox IsNot Nothing Then
            AttachmentContextMenu.Items.Item("ClearToolStripMenuItem").Enabled = True
        Else
            AttachmentContextMenu.Items.Item("ClearToolStripMenuItem").Enabled = False
        End If

    End Sub

    Private Sub pnlAttachment_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlAttachment.Leave
        ' Leaving the panel drops the highlight, so a selection lasts only while focus stays
        ' inside the panel.
        ClearHighlighting()
    End Sub


    ''' <summary>
    ''' The method is overridable so subclasses can act before or after the event is raised.
    ''' </summary>
    Protected Overridable Sub OnAttachmentsChanged()
        RaiseEvent AttachmentsChanged(Me, New System.EventArgs)
    End Sub
End Class
