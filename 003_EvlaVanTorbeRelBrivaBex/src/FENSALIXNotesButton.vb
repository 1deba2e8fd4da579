' Manages a toolbar button that shows how many notes are attached to a data row and opens them in
' a viewer. SetupNotes reads the note counts for the row and stores the row for later use. A click
' loads that row's notes for the current user and shows them in a viewer owned by the main form.
' Open viewers are kept in one shared queue, so opening a new viewer closes every earlier one,
' whichever button opened it.
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.VallaDor.DebuggerLibrary

Public Class FENSALIXNotesButton
    Inherits CCCbaseSystemUserControl

    Public Sub New()
        InitializeComponent()
    End Sub

    Private m_DataRow As FENSALIXDataRow

    ''' <summary>
    ''' Missing note info or null counts become 0, so the button is hidden. For example, 5 notes
    ''' with 2 alerts gives the text "5*" and the tooltip "5 notes of which 2 are alert notes".
    ''' </summary>
    Private Sub SetupNotes(ByVal DataRow As FENSALIXDataRow)
        m_DataRow = DataRow

        Dim NoteInfo As FENSALIX_vNoteInfoRow
        NoteInfo = FENSALIX_vNoteInfoDataTable.FindNoteInfoForDataRow(m_DataRow)

        Dim TotalCount As Integer
        Dim AlertCount As Integer
        If NoteInfo IsNot Nothing Then
            TotalCount = NoteInfo.CountOfNotes.GetValueOrDefault
            AlertCount = NoteInfo.CountOfAlertNotes.GetValueOrDefault
        End If

        btnNotes.Visible = TotalCount > 0

        btnNotes.Text = TotalCount.ToString

        If AlertCount > 0 Then
            btnNotes.Text += "*"
            btnNotes.ToolTipText = TotalCount & " notes of which " & AlertCount & " are alert notes"
        Else
            btnNotes.ToolTipText = TotalCount & " notes"
        End If

    End Sub

    Private Sub btnNotes_Click(sender As Object, e As EventArgs) Handles btnNotes.Click

        Dim dt As VallaDor.FENSALIX_NoteDataTable = FENSALIXObjectFactory.CreateObject(Of VallaDor.FENSALIX_NoteDataTable)(Me)

        ' Only notes the current user has permission for are loaded.
        dt.OnlyLoadRowsUserHasPermissionsFor = True
        Dim dv As VallaDor.FENSALIXDataViewDataSet = VallaDor.FENSALIXDataViewDataSet.CreateDataView(dt)
        dt.UpdateDataViewForDataRow(dv, m_DataRow, FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing), FENSALIX_SystemUserDataTable.CurrentSystemUserID)

        dt.TableAdapter.Load(dt, dv)

        RemoveAnyNotesPopup()

        DisplayAlertNotesInPopup(dt.SelectOrdered)
    End Sub

    Public Overridable Sub DisplayAlertNotesInPopup(ByVal Notes() As FENSALIX_NoteRow)
        Dim nv As FENSALIXNoteViewer = FENSALIXObjectFactory.CreateObject(Of FENSALIXNoteViewer)(Me)
        nv.Initialise(Notes)

        Try
            ' The queue is cleared again just before the new viewer is added, so it holds at most
            ' the viewer opened here.
            RemoveAnyNotesPopup()

            m_OpenNoteForms.Enqueue(nv)
            nv.Show(BrivaBexLibrary.MainForm)
        Catch ex As Exception
            'just there to catch an unclear message caused by a threading bug
        End Try
    End Sub

    Shared Sub RemoveAnyNotesPopup()
        While m_OpenNoteForms.Count > 0
            m_OpenNoteForms.Dequeue.Close()
        End While
    End Sub

    ''' <summary>
    ''' Shared by every instance, so closing popups affects viewers opened from any notes button.
    ''' </summary>
    Private Shared m_OpenNoteForms As New Queue(Of Form)

End Class
