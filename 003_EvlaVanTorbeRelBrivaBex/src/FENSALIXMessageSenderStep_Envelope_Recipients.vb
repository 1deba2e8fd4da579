' Lets the user edit the envelope recipients held in the wizard's report definition, shown in a
' grid ordered by SequenceNum. Arriving at the step binds the grid to the EnvelopeRecipients
' table. Validation checks that boolean and date data source column names are not shared between
' recipients and, when moving forward, that at least one recipient exists. Deleting rows renumbers
' SequenceNum from 1, and the up/down control reorders selected rows through the same column.
#Region " Imports statements "

Imports EvlaVan.TorbeRel.VallaDor

#End Region

Public Class FENSALIXMessageSenderStep_Envelope_Recipients
    Inherits FENSALIXBaseWizardStep

#Region " Private properties "

    ' Reference to the Generic Wizard
    Public Shadows ReadOnly Property MyWizard() As FENSALIXMessageSender
        Get
            ' The step's data access goes through this cast, so a wizard of any other type throws
            ' InvalidCastException here.
            Return DirectCast(MyBase.MyWizard, FENSALIXMessageSender)
        End Get
    End Property

    ' Reference to the report definition dataset
    Public ReadOnly Property MyReportDefinition() As FENSALIXReportDataSet
        Get
            Return MyWizard.ReportDefinition
        End Get
    End Property

#End Region

#Region " Wizard Event handlers "

    ''' <summary>
    ''' This method gets called when the step arrives in the wizard UI.
    ''' </summary>
    Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As WizardArgs)
        SetupGrids_Recipient()
    End Sub

    Protected Overrides Sub OnWizardValidateStep(ByVal sender As Object, ByVal e As WizardArgs)

        ' Column uniqueness is checked in every direction, but the empty-grid rule below applies
        ' only when moving forward, so going back with no recipients is allowed.
        e.BrokenRules.AppendRules(ValidateDateAndBooleanColumn())

        If e.Direction = NavigationDirection.Forward Then
            If Me.grdRecipients.AllRows.Count = 0 Then
                e.BrokenRules.Add("You must add at least one recipients.", EnforcementLevel.StrictEnforcement)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Walks recipients in SequenceNum order and collects lower-cased names in two separate lists,
    ''' so names differing only in case clash, and blank or Nothing names are skipped. One name used
    ''' once as boolean and once as date does not clash.
    ''' </summary>
    Public Overridable Function ValidateDateAndBooleanColumn() As FENSALIXBrokenRulesList
        Dim bRetVal As New FENSALIXBrokenRulesList
        Dim MyRecipientTable As FENSALIX_EnvelopeRecipientDataTable

        MyRecipientTable = Me.MyReportDefinition.EnvelopeRecipients
        Dim YesNoList As New List(Of String)
        Dim DateList As New List(Of String)

        For Each MyFENSALIXEnvelopeRecipientRow As FENSALIX_EnvelopeRecipientRow In MyRecipientTable.Select().OrderBy(Function(s) s.SequenceNum)

            ' Check boolean column unique:
            If MyFENSALIXEnvelopeRecipientRow.BooleanDataSourceColumnName IsNot Nothing AndAlso MyFENSALIXEnvelopeRecipientRow.BooleanDataSourceColumnName <> "" Then
                If YesNoList IsNot Nothing Then
                    If Not YesNoList.Contains(MyFENSALIXEnvelopeRecipientRow.BooleanDataSourceColumnName.ToLower()) Then
                        YesNoList.Add(MyFENSALIXEnvelopeRecipientRow.BooleanDataSourceColumnName.ToLower())
                    Else
                        bRetVal.Add("Boolean Column: " & MyFENSALIXEnvelopeRecipientRow.BooleanDataSourceColumnName & " should be unique between all recipients.", EnforcementLevel.StrictEnforcement)
                        ' Stops at the first duplicate, so at most one rule is returned. For
                        ' example, rows 1 'Flag' and 2 'flag' report 'flag' from row 2, and any
                        ' later duplicate stays unreported until this one is resolved.
                        Exit For
                    End If
                End If
            End If

            ' Check Date column unique:
            If MyFENSALIXEnvelopeRecipientRow.DateDataSourceColumnName IsNot Nothing AndAlso MyFENSALIXEnvelopeRecipientRow.DateDataSourceColumnName <> "" Then
                If DateList IsNot Nothing Then
                    If Not DateList.Contains(MyFENSALIXEnvelopeRecipientRow.DateDataSourceColumnName.ToLower()) Then
                        DateList.Add(MyFENSALIXEnvelopeRecipientRow.DateDataSourceColumnName.ToLower())
                    Else
                        bRetVal.Add("Date Column: " & MyFENSALIXEnvelopeRecipientRow.DateDataSourceColumnName & " should be unique between all recipients.", EnforcementLevel.StrictEnforcement)
                        Exit For
                    End If
                End If
            End If
        Next
        Return bRetVal
    End Function

#End Region

#Region " Grid setup and events "

    ' Setup the recipients grid
    Private Sub SetupGrids_Recipient()
        Dim dt As FENSALIX_EnvelopeRecipientDataTable
        Dim view As FENSALIXDataViewDataSet

        ' Resultset grid
        dt = Me.MyReportDefinition.EnvelopeRecipients
        dt.HasLoadedData = True ' so memory objects do not get overwritten when switching between wizard tabs

        view = FENSALIXDataViewDataSet.CreateDataView(dt)
        ' Adds the table's columns and primary keys to the view, then makes sure the six recipient
        ' fields are selected for display. Sorting by SequenceNum matches the order used by
        ' validation and renumbering.
        view.Columns.AddAllColumns(False, False)
        view.Columns.AddPKColumns()
        view.Columns.EnsureColumnsAreSelected(True, False, dt.EmailAddressColumn, dt.NameColumn, dt.SequenceNumColumn, dt.RoleDescriptionColumn, dt.BooleanDataSourceColumnNameColumn, dt.DateDataSourceColumnNameColumn)
        view.SortOrders.SetColumnSortOrder(SortDirection.Ascending, dt.SequenceNumColumn)
        Me.grdRecipients.SetDataSource(dt, view)

        ' The permission is read from the first Report row. When it is False, the grid's
        ' view-details, new and delete commands are hidden, so recipients cannot be opened, added
        ' or removed here.
        If Not Me.MyWizard.ReportDefinition.Report(0).CanModifyMessageTemplate.Value Then
            Me.grdRecipients.ViewDetailsCommand.IsVisible = False
            Me.grdRecipients.NewRecordCommand.IsVisible = False
            Me.grdRecipients.DeleteCommand.IsVisible = False
        End If
    End Sub

    Private Sub grdCriteria_CreateDetailsForm(ByVal sender As Object, ByVal e As BrivaBexDetailsFormEventArgs) Handles grdRecipients.CreateDetailsForm
        Dim f As FENSALIXMessageSenderStep_Envelope_RecipientsDetails
        ' The form gets the same report definition, so its edits land in the table this grid
        ' shows.
        f = FENSALIXObjectFactory.CreateObject(Of FENSALIXMessageSenderStep_Envelope_RecipientsDetails)(Me)
        f.MyReportDefinition = Me.MyWizard.ReportDefinition
        e.DetailsForm = f
    End Sub

    Private Sub grdRecipients_DeleteCommandExecuted(ByVal sender As Object, ByVal e As FENSALIXCommandEventArgs) Handles grdRecipients.DeleteCommandExecuted
        Dim MyRecipientTable As FENSALIX_EnvelopeRecipientDataTable
        Dim SequenceNum As Integer = 0

        ' Adjust ordering once rows have been removed.
        MyRecipientTable = Me.MyReportDefinition.EnvelopeRecipients
        ' Renumbers the remaining rows 1..n in their existing order, closing the gap a delete
        ' leaves. For example, 1, 3, 4 after deleting 2 become 1, 2, 3.
        For Each MyFENSALIXEnvelopeRecipientRow As FENSALIX_EnvelopeRecipientRow In MyRecipientTable.Select().OrderBy(Function(s) s.SequenceNum)
            MyFENSALIXEnvelopeRecipientRow.SequenceNum = SequenceNum + 1
            SequenceNum = SequenceNum + 1
        Next
    End Sub

#End Region

#Region " Public methods "
    Private Sub ReceipantUpDown_UpDown(ByVal sender As Object, ByVal e As FENSALIXUpDown.FENSALIXUpDownEventArgs) Handles ReceipantUpDown.UpDown
        Me.UpDownReceipant(e.Direction)
    End Sub

    Protected Overridable Sub UpDownReceipant(ByVal Direction As FENSALIXDataSetLibrary.CCCMoveOrderedRows)
        ' The SequenceNum column name is passed so the selected rows are moved by that column.
        FENSALIXJanusGridExLibrary.MoveOrderedSelectedRows(Me.grdRecipients.DataGrid, Me.MyReportDefinition.EnvelopeRecipients.SequenceNumColumn.ColumnName, Direction)
    End Sub
#End Region

End Class
