Option Explicit On
Option Strict On

Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Opens the selected recent record in the grid that owns the current command. If the grid's user
''' filter hides the record, it offers to clear the filter.
''' </summary>
Public Class CCCOpenRecentRecordCommand

  Inherits CCCbaseGridCommand

  Private m_rowRecent As CCC_RecentRecordRow

  Public Sub New()
    MyBase.New()
    SetProperties("Open...", _
                  "Open the selected recent record", _
                   BrivaBexResourcesLibrary.Details, New Keys() {Keys.Control Or Keys.Alt Or Keys.O})
  End Sub

  ''' <summary> Tis can only be done if we can double-click on a record.</summary>
  Public Overrides Function GetIsEnabled() As Boolean
    'Check permissions, and whether the Available field is true
    Dim blnIsEnabled As Boolean = MyBase.GetIsEnabled

    ' A hidden command is never enabled. Multiple selection is allowed as long as the grid still
    ' reports a SelectedRow.
    If IsVisible = True Then
      'If the main record in not selected, or we are adding a new record, disable
      blnIsEnabled = blnIsEnabled And _
                     Grid IsNot Nothing AndAlso _
                      (Grid.IsSingleRecordSelected OrElse _
                       Grid.AreMultipleRecordsSelected) AndAlso _
                       Grid.SelectedRow IsNot Nothing
    Else
      blnIsEnabled = False
    End If 'If not a record is selected, or we are adding a new record, disable

    'Return the current status
    Return blnIsEnabled

  End Function

  Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)

    Dim impGrid As ICCCDataGrid = Nothing
    ' The grid searched and edited is the context's command owner. That can be a different grid
    ' from the Grid that supplies the selected recent row.
    If CCCApplicationContext.GetCurrentContext IsNot Nothing Then
      impGrid = TryCast(CCCApplicationContext.GetCurrentContext.GetCommandOwner, ICCCDataGrid)
    End If

    If impGrid IsNot Nothing Then
      Dim rowRecent As CCC_RecentRecordRow = TryCast(Grid.SelectedRow, CCC_RecentRecordRow)
      ' Falls back to the assigned MyRecentRecordRow when the grid selection is not a
      ' recent-record row.
      If rowRecent Is Nothing Then
        rowRecent = MyRecentRecordRow
      End If
      If rowRecent IsNot Nothing Then
        Dim blnIsFound As Boolean
        Dim objPK As Object = rowRecent.PKKeyValue
        blnIsFound = impGrid.FindRow(objPK, True, True)
        If blnIsFound = True Then 'Record Found
          OnRecentRecordOpening()
          ' The flag is reset before EditCurrentRecord starts. The retry branch below keeps the
          ' same order.
          m_blnIsExecutingAnyCommand = False 'Reset this flag
          impGrid.EditCurrentRecord()
        Else
          'Sometimes the record is in the grid, but the WHERE clause is knocking it out.
          'first try to remove the filter, and then search again...
          'So ask the user if we can remove the WHERE condtion here...
          Dim strRecentRecord As String = rowRecent.GetRowDescription()
          ' The user is asked only when a user filter, sort or search is active. Otherwise the
          ' code goes straight to the second search.
          If impGrid.DataView.HasUserFilter Then 'Checks for Filter/OrderBy/Search
            Dim blnRemove As Boolean = _
              CCCMessagePresentation.ShowAskQuestion("Could not locate the selected recent record (" + strRecentRecord + ") to open. Do you want to remove the filter on the '" + impGrid.GetDataCaption + "' grid and try again?", "Remove Filter?", ctl.FindForm, ctl)
            If blnRemove = True Then
              'Resove the Filter Expression, and try again to open the record
              impGrid.DataView.Filters.RemoveAllUserExpressions(True)
              impGrid.SetDataViewAsChanged(True)
            End If
          End If
          'Now, if this was succesful, search for the row again
          blnIsFound = impGrid.FindRow(objPK, True, True)
          If blnIsFound = False Then
            'Could not open, so display message. (Record does not exist)
            CCCMessagePresentation.ShowMessage("Could not locate the selected recent record (" + strRecentRecord + ") in the '" + impGrid.GetDataCaption + "' grid.", "Could Not Open record", ctl.FindForm, ctl, MessageIconType.ErrorMessage)
          Else
            'OK, this was succesful after removing the WHERE clause, so *NOW* open the record.
            OnRecentRecordOpening()
            m_blnIsExecutingAnyCommand = False 'Reset this flag
            impGrid.EditCurrentRecord()
          End If
        End If
      Else
        CCCMessagePresentation.ShowMessage("Could not locate record in grid", "Could Not Open record", ctl.FindForm, ctl, MessageIconType.ErrorMessage)
      End If
    Else
      ' Reached when there is no current context or its command owner is not a data grid.
      CCCMessagePresentation.ShowMessage("Could not locate record in grid", "Could Not Open record", ctl.FindForm, ctl, MessageIconType.ErrorMessage)
    End If
  End Sub

  ''' <summary>
  ''' The Recent Record that will be opened.
  ''' </summary>
  Friend Property MyRecentRecordRow() As CCC_RecentRecordRow
    Get
      Return m_rowRecent
    End Get
    Set(ByVal value As CCC_RecentRecordRow)
      m_rowRecent = value
    End Set
  End Property

  Public Event RecentRecordOpening As EventHandler

  Public Overridable Sub OnRecentRecordOpening()
    RaiseEvent RecentRecordOpening(Me, New EventArgs())
  End Sub

End Class
