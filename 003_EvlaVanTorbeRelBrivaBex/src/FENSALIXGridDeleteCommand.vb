' Deletes or removes the grid's selected records and keeps the grid and main form current
' afterwards. ExecuteCore checks GetIsEnabled, sends a single selection to DeleteSingleRecord and
' a multiple selection to DeleteMultipleRecords, then moves the grid to the row nearest the old
' position and reloads the main form's panels. When AllowReloadData is False, rows are deleted in
' memory with no prompt, and the command shows as "Remove". Otherwise the user confirms through
' PromptUserToConfirmDelete, and PerformDeleteMultipleRecords sends the rows to the table adapter
' in batches of DeleteBatchSize. One PromptUserToConfirmDeleteState instance is passed from the
' prompt to the delete call.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXGridDeleteCommand
  Inherits CCCbaseGridCommand

  ''' <summary>
  ''' Read only when AllowReloadData is True; it is combined with a held Ctrl key to set the
  ''' child-data flag that goes to the prompt and to the table adapter.
  ''' </summary>
  Private m_blnAutoDeleteChildData As Boolean = False

  Protected Overrides Function GetShouldDisableCommandInSearchMode() As Boolean
    Return False
  End Function

  Protected Friend Sub New()
    MyBase.SetProperties(
      "Delete...",
      "",
      Nothing,
      {Keys.Delete}
    )
  End Sub

  <Description("If this is True and the user holds down the control key while clicking delete then the IncludeChildData in the FENSALIXTableAdaptor.Delete() overridable method is set to true and the developer can delete child data first. The developer must still write the child data deleting code."), _
   DefaultValue(False)> _
  Public Property AutoDeleteChildData() As Boolean
    Get
      Return Me.m_blnAutoDeleteChildData
    End Get
    Set(ByVal value As Boolean)
      Me.m_blnAutoDeleteChildData = value
    End Set
  End Property

  Public Overrides ReadOnly Property Icon() As System.Drawing.Image
    Get
      ' A base icon always wins; the Delete image is used only in database-delete mode, so the
      ' in-memory "Remove" mode has no icon unless one is set.
      Return If(MyBase.Icon, If(ShouldUseNewAndDelete, BrivaBexResourcesLibrary.Delete, Nothing))
    End Get
  End Property

  ''' <summary>
  ''' Disabled whenever the command is hidden; at design time only the base result counts, so the
  ''' grid checks below are skipped.
  ''' </summary>
  Public Overrides Function GetIsEnabled() As Boolean
    Dim blnEnabled As Boolean = MyBase.GetIsEnabled

    If Me.GetIsVisible() Then
      If Not Me.IsDesignTime Then
        ' Deleting is only allowed if we have a datasource - e.g. not a child datagrid
        ' control on a Details Form
        blnEnabled = (blnEnabled _
          And Not (Me.Grid Is Nothing) _
          AndAlso (Me.Grid.IsSingleRecordSelected _
                OrElse Me.Grid.AreMultipleRecordsSelected) _
          AndAlso Me.DoesUserHaveDeletePermission _
          AndAlso Not Me.Grid.IsCurrentlyEditingData)
      End If
    Else
      blnEnabled = False
    End If

    Return blnEnabled
  End Function

  ''' <summary>
  ''' True means deletes go to the database (no table, or data can be reloaded); False means rows
  ''' are only removed from the in-memory table until the main record is saved.
  ''' </summary>
  Protected Overridable ReadOnly Property ShouldUseNewAndDelete() As Boolean
    Get
      Return (Me.Table Is Nothing) OrElse Me.AllowReloadData
    End Get
  End Property

  ''' <summary>
  ''' A description set on the base always wins; the built-in texts are used only when it is empty.
  ''' </summary>
  Protected Overrides Function GetCommandDescription() As String
    Dim strDescription As String = MyBase.GetCommandDescription()
    If Len(strDescription) = 0 Then
      ' No default description is provided, so use the one we create
      If Me.ShouldUseNewAndDelete() Then
        If Me.m_blnAutoDeleteChildData Then
          Return "Delete the selected records from the database" & vbNewLine & _
                 "NOTE: Holding down the Ctl key while executing the delete command will also delete any child data"
        Else
          Return "Delete the selected records from the database"
        End If
      Else
        Return "Remove a record" & vbNewLine & _
               "(Changes will not be saved to the database until you save the main record)"
      End If
    Else
      Return strDescription
    End If
  End Function

  Protected Overrides Function GetCommandName() As String
    Dim strName As String = MyBase.GetCommandName()

    ' "Delete..." is the name the constructor sets, so it is treated as the default and can become
    ' "Remove" in the in-memory mode; any other non-empty name is kept.
    If (Len(strName) = 0) OrElse (strName = "Delete...") Then
      ' Use the standard Delete name
      If Me.ShouldUseNewAndDelete() Then
        Return "Delete..."
      Else
        Return "Remove"
      End If
    Else
      ' Use the name provided
      Return strName
    End If
  End Function

  ''' <summary>
  ''' Used only when the base returns no keys. A name starting with "R" (e.g. "Remove") gives Delete
  ''' plus Ctrl+Alt+R, and every other non-empty name gives Delete plus Ctrl+Alt+D.
  ''' </summary>
  Public Overrides Function GetShortCutKeys() As Generic.List(Of System.Windows.Forms.Keys)
    Dim lst As List(Of Keys) = MyBase.GetShortCutKeys

    If (lst Is Nothing) Then
      lst = New List(Of Keys)
    End If
    If (lst.Count = 0) Then
      ' Derive the shortcutkeys from the command name
      Dim strName As String = Me.GetCommandName()
      If Len(strName) > 0 Then
        If strName.StartsWith("D") Then
          lst.Add(Keys.Delete)
          lst.Add(Keys.D Or Keys.Control Or Keys.Alt)
        ElseIf strName.StartsWith("R") Then
          lst.Add(Keys.Delete)
          lst.Add(Keys.R Or Keys.Control Or Keys.Alt)
        Else
          lst.Add(Keys.Delete)
          lst.Add(Keys.D Or Keys.Control Or Keys.Alt)
        End If
      End If
    End If

    Return lst
  End Function

  Protected Function PromptUserToConfirmDelete(ByVal Caption As String, _
                                               ByVal NumOfItemsToDelete As Integer, _
                                               ByVal DeleteChildData As Boolean, _
                                               ByVal RowDescription As String, _
                                               ByVal CallingControl As Control) As Boolean

    ' Both short overloads pass Nothing for the parameters they lack, so an override of the full
    ' overload must accept Nothing rows and state.
    Return Me.PromptUserToConfirmDelete(Caption, NumOfItemsToDelete, DeleteChildData, RowDescription, CallingControl, Nothing, Nothing)
  End Function

  Protected Function PromptUserToConfirmDelete(ByVal Caption As String, _
                                               ByVal NumOfItemsToDelete As Integer, _
                                               ByVal DeleteChildData As Boolean, _
                                               ByVal RowDescription As String, _
                                               ByVal CallingControl As Control, _
                                               ByVal RowsToDelete() As FENSALIXDataRow) As Boolean

    Return Me.PromptUserToConfirmDelete(Caption, NumOfItemsToDelete, DeleteChildData, RowDescription, CallingControl, RowsToDelete, Nothing)
  End Function

  Protected Overridable Function PromptUserToConfirmDelete(ByVal Caption As String, _
                                                           ByVal NumOfItemsToDelete As Integer, _
                                                           ByVal DeleteChildData As Boolean, _
                                                           ByVal RowDescription As String, _
                                                           ByVal CallingControl As Control, _
                                                           ByVal RowsToDelete() As FENSALIXDataRow, _
                                                           ByVal State As PromptUserToConfirmDeleteState) As Boolean

    ' With no calling control the dialog gets no parent form.
    Dim ParentForm As Form = Nothing
    If Not (CallingControl Is Nothing) Then
      ParentForm = CallingControl.FindForm
    End If

    Dim strSingularName As String

    ' The caption is passed as the singular name only for a single item; for 2 or more items the
    ' singular name is empty.
    strSingularName = Caption
    If NumOfItemsToDelete > 1 Then strSingularName = ""

    Return (FENSALIXMessagePresentation.ShowAskConfirmDelete(Caption, strSingularName, NumOfItemsToDelete, RowDescription, ParentForm, CallingControl, DeleteChildData))
  End Function

  Protected Overridable Function GetHasUserRequestedToDeleteChildData() As Boolean
    ' Read when the delete is run, so the Ctrl key must be held at that moment and not when the
    ' command was enabled.
    Return My.Computer.Keyboard.CtrlKeyDown
  End Function

  Protected Overridable Sub DeleteSingleRecord(ByVal CallingControl As Control)
    'We want to delete the selected row - 1st confirm that this is what they want to do
    Dim rowToDelete As FENSALIXDataRow = Me.Grid.SelectedRow
    Dim strCaption As String

    ' In-memory mode: the row is marked deleted with no prompt and nothing is sent to the adapter.
    If Not Me.AllowReloadData Then
      ' Called without Reloading Data so do not involve the user
      rowToDelete.Delete()
      Me.Grid.ReloadListToShowChangedData()
    Else
      'Get the businessobject's caption
      strCaption = rowToDelete.Table.DataSourceDefinition.DataSourceRow.Caption
      ' Child data is deleted only if AutoDeleteChildData is on and Ctrl is held; the same flag
      ' drives both the prompt text and the adapter call.
      Dim blnDeleteChildData As Boolean = (Not (Me.Grid Is Nothing) AndAlso Me.AutoDeleteChildData AndAlso Me.GetHasUserRequestedToDeleteChildData())

      ' A new state per delete, so whatever a prompt override stores in StateObject reaches
      ' PerformDeleteSingleRecord for this delete only.
      Dim promptUserToConfirmDeleteState As New PromptUserToConfirmDeleteState()
      If Me.PromptUserToConfirmDelete(strCaption, 1, blnDeleteChildData, rowToDelete.GetRowDescription, CallingControl, New FENSALIXDataRow() {rowToDelete}, promptUserToConfirmDeleteState) Then
        ' Let's Delete the record
        Try
          ' The delete, the row-state fix and the reload all run inside one execution context.
          Using Me.CreateExecutionContext
            Me.PerformDeleteSingleRecord(rowToDelete, blnDeleteChildData, promptUserToConfirmDeleteState)

            ' Play a sound to tell the user what is happening
            FENSALIXSoundPlayer.PlayDeleteSound()

            ' After Deleting the row, it should have a Rowstate of Deleted
            Try
              ' Any error from this correction is ignored, so a failure here does not undo the
              ' adapter delete or skip the grid reload.
              If rowToDelete.RowState = DataRowState.Unchanged Then
                ' Some tableadaptors may have used a progrmamtic delete which 
                ' deleted the row and then set RowState to unchanged - this prevents
                ' us from calling 'Delete' so force it to Deleted in this case
                rowToDelete.Delete()
                rowToDelete.AcceptChanges()
              End If
            Catch ex As Exception
              ' Do nothing
            End Try

            ' Ensure that the list is up to date
            Me.Grid.ReloadListToShowChangedData()
          End Using

        Catch exp As Exception
          ' In debugging mode the exception is rethrown as is; otherwise it is shown to the user
          ' and the method returns normally.
          If FENSALIXEnvironmentLibrary.ShouldOptimiseForDebugging Then Throw
          FENSALIXMessagePresentation.ShowExceptionMessage(exp, Nothing, CallingControl)
        End Try
      End If
    End If
  End Sub

  Protected Overridable Sub PerformDeleteSingleRecord(ByVal row As DataRow, ByVal blnDeleteChildData As Boolean, ByVal State As PromptUserToConfirmDeleteState)
    ' A single row is sent through the multi-row path as a one-element array, so batching and
    ' adapter calls behave the same for both.
    Me.PerformDeleteMultipleRecords(New DataRow() {row}, blnDeleteChildData, State)
  End Sub

  ''' <summary>
  ''' Shared by every delete command. A value of zero or less turns batching off, so all rows go in
  ''' one filter.
  ''' </summary>
  Public Shared Property DeleteBatchSize() As Integer = 5000

  Protected Overridable Sub PerformDeleteMultipleRecords(ByVal rows() As DataRow, ByVal blnDeleteChildData As Boolean, ByVal State As PromptUserToConfirmDeleteState)
    ' The adapter receives a data view whose filters select the rows to delete by the table's
    ' primary key, not the rows themselves.
    Dim dataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(Me.Table)

    If (FENSALIXGridDeleteCommand.DeleteBatchSize <= 0) OrElse _
      (rows.Length <= FENSALIXGridDeleteCommand.DeleteBatchSize) Then

      FENSALIXDataSetLibrary.AddFilterForRelatedRows(dataView.Filters, rows, Me.Table.PrimaryKey, Me.Table.PrimaryKey())
      Me.Table.TableAdapter.Delete(Me.Table, dataView, blnDeleteChildData)

    Else
      Dim batch(FENSALIXGridDeleteCommand.DeleteBatchSize - 1) As DataRow
      ' Example with DeleteBatchSize 5000 and 12000 rows: i is 0, 5000 and 10000, giving batches
      ' of 5000, 5000 and 2000; the array is shrunk to 2000 before the last copy so no stale rows
      ' from the previous batch remain.
      For i As Integer = 0 To rows.Length - 1 Step FENSALIXGridDeleteCommand.DeleteBatchSize
        Dim filterRowCount As Integer = Math.Min(batch.Length, rows.Length - i)

        If filterRowCount < batch.Length Then ReDim batch(filterRowCount - 1)
        System.Array.ConstrainedCopy(rows, i, batch, 0, filterRowCount)

        ' Filters are cleared on each pass so each adapter call sees only the current batch.
        dataView.Filters.Clear()
        FENSALIXDataSetLibrary.AddFilterForRelatedRows(dataView.Filters, batch, Me.Table.PrimaryKey, Me.Table.PrimaryKey)
        Me.Table.TableAdapter.Delete(Me.Table, dataView, blnDeleteChildData)
      Next
    End If

  End Sub

  Protected Overridable Sub DeleteMultipleRecords(ByVal CallingControl As Control)
    Dim rows() As FENSALIXDataRow = Me.Grid.SelectedRows
    Dim row1 As DataRow

    ' In-memory mode: every selected row is marked deleted with no prompt and the list is
    ' refreshed.
    If Not AllowReloadData Then
      For Each row1 In rows
        row1.Delete()
      Next

      ' Ensure that the list is up to date
      Me.Grid.ReloadListToShowChangedData()

    Else
      ' The caption comes from this command's table, unlike the single-row path, which reads it
      ' from the row's own table.
      Dim strCaption As String = Me.Table.DataSourceDefinition.DataSourceRow.Caption
      Dim blnDeleteChildData As Boolean = (Not (Me.Grid Is Nothing) AndAlso Me.AutoDeleteChildData AndAlso Me.GetHasUserRequestedToDeleteChildData())

      Dim promptUserToConfirmDeleteState As New PromptUserToConfirmDeleteState()
      ' No row description is given for a multi-row delete; the prompt shows the count instead.
      If Me.PromptUserToConfirmDelete(strCaption, rows.Length, blnDeleteChildData, "", CallingControl, rows, promptUserToConfirmDeleteState) Then
        ' Let's Delete the record
        Try
          Using Me.CreateExecutionContext

            Me.PerformDeleteMultipleRecords(rows, blnDeleteChildData, promptUserToConfirmDeleteState)

            ' Play a sound to tell the user what is happening
            FENSALIXSoundPlayer.PlayDeleteSound()

            ' Try to delete rows from the table
            Try
              ' Rows still in the table are removed so the grid no longer shows them; failures are
              ' ignored because the adapter delete has already been done.
              For Each row As DataRow In rows
                If Me.Table.Rows.IndexOf(row) >= 0 Then
                  Me.Table.Rows.Remove(row)
                End If
              Next
            Catch exp2 As Exception
              ' Do nothing
            End Try

            ' Ensure that the list is up to date
            Me.Grid.ReloadListToShowChangedData()
          End Using

        Catch exp As Exception
          ' Same error rule as the single-row path: rethrow in debugging mode, otherwise show the
          ' message.
          If FENSALIXEnvironmentLibrary.ShouldOptimiseForDebugging Then Throw
          FENSALIXMessagePresentation.ShowExceptionMessage(exp, Nothing, CallingControl)
        End Try
      End If
    End If
  End Sub

  Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)
    ' Checked again at run time, since the command can be executed when the selection or edit
    ' state no longer allows it.
    If Not Me.GetIsEnabled Then
      Throw New FENSALIXBusinessException("Deleting Records is not currently allowed", Nothing)
    End If

    ' Taken before the delete so the grid can move back near the old position once rows are gone.
    Dim intRowNumber As Integer = Me.Grid.SelectedRowNumber()

    If Me.Grid.IsSingleRecordSelected Then
      ' Delete a single record
      Me.DeleteSingleRecord(ctl)

    ElseIf Me.Grid.AreMultipleRecordsSelected Then
      ' Delete multiple records
      Me.DeleteMultipleRecords(ctl)

    End If

    Me.Grid.MoveToNearestRow(intRowNumber)

    ' The main form's panels are reloaded for both branches, and nothing happens if the main form
    ' is not a CCCbaseMainForm.
    Dim frm As CCCbaseMainForm = TryCast(BrivaBexLibrary.MainForm, CCCbaseMainForm)
    If frm IsNot Nothing Then
      ' Ensure any grid we are using is reloaded with the current data.
      frm.ReloadListPanel()
      frm.ReloadRecentRecordPanel()
    End If

  End Sub

  ' Returns Nothing if not found....
  Private Function FindMainForm(ByVal ctl As Control) As CCCbaseMainForm
    ' Accepts the control itself if it is a CCCbaseMainForm, else walks up the Parent chain;
    ' returns Nothing when no ancestor matches.
    FENSALIXCheck.CheckNotNothing(ctl, "ctl")

    If FENSALIXTypeLibrary.IsSameOrInheritedFrom(ctl.GetType, GetType(CCCbaseMainForm)) Then
      Return DirectCast(ctl, CCCbaseMainForm)
    End If

    ' Search up the tree for the Parent form
    Dim parent As Control = ctl.Parent
    Do Until parent Is Nothing
      If FENSALIXTypeLibrary.IsSameOrInheritedFrom(parent.GetType, GetType(CCCbaseMainForm)) Then
        Return DirectCast(parent, CCCbaseMainForm)
      End If
      parent = parent.Parent
    Loop

    Return Nothing
  End Function

  Public Overrides Function GetIsCoreCommand() As Boolean
    ' Core only in database-delete mode; in-memory remove mode reports False.
    If (Me.AllowReloadData) Then
      Return True
    Else
      ' Let programmer define core status for us.
      Return False
    End If

  End Function

  Public Overrides Function GetCoreCommandColour() As System.Drawing.Color
    Return BrivaBexStandardAppearanceLibrary.CoreCommandColourDanger
  End Function

End Class

''' <summary>
''' Holds one object that a PromptUserToConfirmDelete override can fill and a PerformDelete override
''' can read for the same delete; it starts as Nothing.
''' </summary>
Public Class PromptUserToConfirmDeleteState
  Public Sub New()
    MyBase.New()
    Me.StateObject = Nothing
  End Sub

  Public Property StateObject As Object

End Class
