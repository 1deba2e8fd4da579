' Specializes the generic base details form for note rows and their dataset, adding no behavior.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXNoteDetailsFormInner
    Inherits CCCbaseDetailsForm(Of FENSALIX_NoteRow, FENSALIXNoteDataSet)

    ''' <summary>
    ''' Adds nothing; VB implicitly calls the base parameterless constructor first.
    ''' </summary>
    Public Sub New()
    End Sub

End Class
