' Deletes the selected import definitions and handles their import logs. The command stays
' disabled while the advanced tasks feature is off or any selected row is marked fixed. When a
' selected definition has logs, the confirmation offers deleting the imports with their logs,
' deleting the imports only, or cancel. That choice is stored in the shared state object as True
' or False. PerformDeleteMultipleRecords reads the state afterwards and forces child data deletion
' only when it is True.
Imports EvlaVan.TorbeRel.VallaDor
Public Class FENSALIXImportDefinitionBuilderSelectionFrom_DeleteCommand
    Inherits FENSALIXGridDeleteCommand
    ''' <summary>
    ''' This is the column read to tell whether a row is fixed. It defaults to "IsFixed" and can be
    ''' changed through IsFixedColumnName.
    ''' </summary>
    Private m_strIsFixedColumnName As String = "IsFixed"

    <System.ComponentModel.DefaultValue("IsFixed")> _
    Public Property IsFixedColumnName() As String
        Get
            Return m_strIsFixedColumnName
        End Get
        Set(ByVal Value As String)
            m_strIsFixedColumnName = Value
        End Set
    End Property

    Public Overrides Function GetIsEnabled() As Boolean

        Dim bln As Boolean = MyBase.GetIsEnabled() AndAlso FENSALIXFeatures.IsAdvancedTasksFeatureEnabled
        If bln Then
            Dim dcol As DataColumn = Table.Columns(IsFixedColumnName)
            'AC Check if the Grid For Selection or From returns the "Selected Row"
            If Grid.SelectedRow IsNot Nothing AndAlso Table.GetType Is Grid.SelectedRow.Table.GetType Then
                For Each drSelectedRow As FENSALIXDataRow In Grid.SelectedRows
                    Try
                        ' Each fixed row ANDs a False into the flag, so a single fixed row among
                        ' many disables the command. The catch rethrows the exception unchanged.
                        bln = bln And Not CBool(drSelectedRow.GetItemData(dcol))
                    Catch ex As Exception
                        Throw
                    End Try
                Next
            End If

        End If
        Return bln

    End Function

    Protected Overrides Function PromptUserToConfirmDelete(Caption As String, NumOfItemsToDelete As Integer, DeleteChildData As Boolean, RowDescription As String, CallingControl As Control, RowsToDelete() As FENSALIXDataRow, State As PromptUserToConfirmDeleteState) As Boolean

        Dim blnContinue As Boolean
        Dim lstOfImports As New List(Of Guid)
        ' IDs are gathered from every non-null row to ask in one call whether any of these
        ' definitions has log entries.
        If RowsToDelete IsNot Nothing AndAlso RowsToDelete.Length > 0 Then
            For Each crow As FENSALIXDataRow In RowsToDelete
                If crow IsNot Nothing Then
                    Dim impRow As FENSALIX_FileImportDefinitionRow = CType(crow, FENSALIX_FileImportDefinitionRow)
                    lstOfImports.Add(impRow.FileImportDefinitionID.Value)
                End If

            Next

        End If
        ' When none of the definitions has a log, the base prompt is used and the state object is
        ' left as the base sets it.
        If FENSALIX_FileImportLogDataTable.DoImportDefinitionsHaveLog(lstOfImports.ToArray) Then
            Dim frm As Form = Nothing
            If Not CallingControl Is Nothing Then
                frm = CallingControl.FindForm()
            End If
            Dim ResultButton As FENSALIXButtonOption
            Dim btnDeleteImportAndLogs As FENSALIXButtonOption
            Dim btnDeleteOnly As FENSALIXButtonOption
            Dim btnCancelOption As FENSALIXButtonOption
            btnCancelOption = New FENSALIXButtonOption("Cancel", "Cancels and does not delete anything")
            ' The button captions and question change between plural and singular wording. The
            ' single-item question quotes RowDescription.
            If NumOfItemsToDelete > 1 Then
                btnDeleteImportAndLogs = New FENSALIXButtonOption("Delete Imports && Logs", "Deletes the selected imports and their import logs")
                btnDeleteOnly = New FENSALIXButtonOption("Delete Imports Only", "Deletes the selected imports but does NOT delete their import logs")
                ResultButton = FENSALIXMessagePresentation.ShowAskCustomQuestion("Are you sure you want to delete the selected " & NumOfItemsToDelete & " Import Items?", "Confirm delete Import Items", frm, CallingControl, btnDeleteImportAndLogs, btnDeleteOnly, btnCancelOption, Nothing, Nothing)
            Else
                btnDeleteImportAndLogs = New FENSALIXButtonOption("Delete Import && Log", "Deletes the selected import and its import log")
                btnDeleteOnly = New FENSALIXButtonOption("Delete Import Only", "Deletes the selected import but does NOT delete its import log")
                ResultButton = FENSALIXMessagePresentation.ShowAskCustomQuestion("Are you sure you want to delete the selected Import '" & RowDescription & "'?", "Confirm delete Import", frm, CallingControl, btnDeleteImportAndLogs, btnDeleteOnly, btnCancelOption, Nothing, Nothing)
            End If

            ' Results are compared by reference with the button objects created above. Cancel, or
            ' any other result, returns False and leaves State untouched.
            If ResultButton Is btnDeleteImportAndLogs Then
                State.StateObject = True
                blnContinue = True
            ElseIf ResultButton Is btnDeleteOnly Then
                State.StateObject = False
                blnContinue = True

            Else
                blnContinue = False
            End If
        Else
            blnContinue = MyBase.PromptUserToConfirmDelete(Caption, NumOfItemsToDelete, DeleteChildData, RowDescription, CallingControl, RowsToDelete, State)
        End If
        Return blnContinue
    End Function
    Protected Overrides Sub PerformDeleteMultipleRecords(rows() As DataRow, blnDeleteChildData As Boolean, State As PromptUserToConfirmDeleteState)

        ' Only a True state forces child data deletion. A False state or no state passes the
        ' caller's blnDeleteChildData through unchanged.
        If State IsNot Nothing AndAlso State.StateObject IsNot Nothing AndAlso CBool(State.StateObject) Then
            blnDeleteChildData = True
        End If
        MyBase.PerformDeleteMultipleRecords(rows, blnDeleteChildData, State)
    End Sub
End Class
