' Shows note rows by passing them and txtRTFNotes to FENSALIXNoteList.AddTextForNotes.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXNoteViewer

    Public Overridable Sub Initialise(Notes() As FENSALIX_NoteRow)
        FENSALIXNoteList.AddTextForNotes(txtRTFNotes, Notes)
    End Sub
End Class
