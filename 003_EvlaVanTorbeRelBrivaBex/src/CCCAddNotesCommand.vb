' Defines two grid commands that create notes through the FENSALIXNoteDetails entry form. The
' plain command opens a new record. The linked command also fills the new note with the data
' source and key of one given row, so InitialiseCommand must be called with that row before the
' command runs.
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCAddNoteCommand
    Inherits CCCGridNewRecordCommand

    Public Sub New()
        MyBase.New()
        Me.SetProperties("Add...", "Add Note", BrivaBexResourcesLibrary.NewRecord, New Keys() {Keys.A Or Keys.Control Or Keys.Alt})
        MyBase.DataEntryFormName = "FENSALIXNoteDetails"
    End Sub

    Protected Overrides Function GetCommandDescription() As String
        Dim ctx As ICCCApplicationContext = CCCApplicationContext.GetCurrentContext
        ' Len returns 0 for Nothing, so a missing description falls back to the base text; e.g.
        ' "Add Note" with context "Clients" becomes "Add Note for 'Clients'".
        If ctx IsNot Nothing AndAlso Len(ctx.ContextDescription) > 0 Then
            Return MyBase.GetCommandDescription() & " for '" & ctx.ContextDescription & "'"
        Else
            Return MyBase.GetCommandDescription()
        End If
    End Function

    Public Overloads Overrides Function GetIsVisible() As Boolean

        Return MyBase.GetIsVisible

    End Function
End Class

Public Class CCCAddLinkedNoteCommand
    Inherits CCCAddNoteCommand

    Private m_row As CCCDataRow

    Public Sub New()
        MyBase.New()
        Me.SetProperties("Add Note", "Add a Note", Icon, New Keys() {Keys.A Or Keys.Alt})
        Me.GetShortCutKeys.Clear()
    End Sub

    ''' <summary>
    ''' Each call appends another " to '...'" suffix to the name and description, so call it once
    ''' per command instance.
    ''' </summary>
    Public Sub InitialiseCommand(ByVal Row As CCCDataRow)
        m_row = Row
        Me.CommandName += String.Format(" to '{0}'", m_row.Table.DataSourceDefinitionRow.Caption)
        Me.CommandDescription += String.Format(" to '{0}'", m_row.Table.DataSourceDefinitionRow.Caption)

    End Sub

    Protected Overrides Function GetEditableRow(ByVal FormDataMode As FormDataMode, ByVal DataGridNavigator As ICCCDataGridNavigator, ByVal DataEntryForm As ICCCDataEntryForm) As CCCDataRow
        If FormDataMode = FormDataMode.NewRecord Then
            Dim newrow As CCC_NoteRow
            newrow = CType(MyBase.GetEditableRow(FormDataMode, DataGridNavigator, DataEntryForm), CCC_NoteRow)
            newrow.DataSourceID = m_row.Table.DataSourceID
            newrow.DataSource = m_row.Table.DataSourceName
            newrow.RowDescription = m_row.GetRowDescription
            ' Only the first primary-key column is recorded, converted to text.
            newrow.RowPrimaryKeyValue = m_row(m_row.Table.PrimaryKey(0)).ToString
            Return newrow
        Else
            Return MyBase.GetEditableRow(FormDataMode, DataGridNavigator, DataEntryForm)
        End If
    End Function
End Class
