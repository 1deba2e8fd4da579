''' DOCMEMO WinUIStandardAppearanceLibrary

''' <summary>
''' For passing the data entry form in FENSALIXWinDataGrid requested events
''' </summary>
Public Class BrivaBexDetailsFormEventArgs
    Inherits EventArgs

    ''' <summary>
    ''' Unlike the two flags, this field is writable, so a handler can put a different form in it.
    ''' </summary>
    Public DetailsForm As ICCCDataEntryForm
    Public ReadOnly IsNewRecord As Boolean
    Public ReadOnly IsBeingCreatedAheadOfTime As Boolean
    Public Sub New(DetailsForm As ICCCDataEntryForm,
                   IsNewRecord As Boolean,
                   IsBeingCreatedAheadOfTime As Boolean)
        Me.DetailsForm = DetailsForm
        Me.IsNewRecord = IsNewRecord
        Me.IsBeingCreatedAheadOfTime = IsBeingCreatedAheadOfTime
    End Sub

    ''' <summary>
    ''' Because it is nested, callers must name it as
    ''' BrivaBexDetailsFormEventArgs.BrivaBexDetailsFormEventHandler.
    ''' </summary>
    Public Delegate Sub BrivaBexDetailsFormEventHandler(sender As Object, e As BrivaBexDetailsFormEventArgs)
End Class
