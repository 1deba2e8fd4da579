' Opens a bulk-update screen for the grid's table. ExecuteCore builds an update dataset from the
' table's data source definition, wraps it in an update action, wraps that in an updates form
' bound to the grid, and opens it as a child form. The three overridable steps run in that order,
' each feeding the next, so a subclass can replace one stage.
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Command to perform bulk updates
''' </summary>
''' <remarks></remarks>
Public Class CCCGridBulkUpdatesCommand
  Inherits CCCbaseGridCommand

  Protected Friend Sub New()
    ' The Or combines the modifiers into one Keys value, so the shortcut is Ctrl+Alt+U.
    SetProperties("Bulk Updates...", "Open Bulk Updates screen", BrivaBexResourcesLibrary.BulkUpdate, New Keys() {Keys.U Or Keys.Control Or Keys.Alt})
  End Sub


  Protected Overrides Function GetShouldDisableCommandInSearchMode() As Boolean
    ' Returning True keeps the command disabled while the grid is in search mode.
    Return True
  End Function

  ''' <summary>
  ''' We can change this data
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Overrides Function GetIsEnabled() As Boolean
    ' AndAlso short-circuits, so Table.Rows.Count is only read after DoesUserHavePermissionToEdit
    ' has returned True, which needs Table to be set. An empty table disables the command.
    Return MyBase.GetIsEnabled() AndAlso GetIsVisible() AndAlso DoesUserHavePermissionToEdit AndAlso Table.Rows.Count > 0 AndAlso DoesUserHavePermissionToBulkUpdate
  End Function

  <System.ComponentModel.Browsable(False)> _
  Private ReadOnly Property DoesUserHavePermissionToEdit() As Boolean
    Get
      ' Without a table there is no permission, which also protects the row count check above.
      If Table IsNot Nothing Then
        Return DoesUserHaveEditPermission
      Else
        Return False
      End If
    End Get
  End Property


  <System.ComponentModel.Browsable(False)> _
  Private ReadOnly Property DoesUserHavePermissionToBulkUpdate() As Boolean
    Get
      If Table IsNot Nothing Then
        Return DoesUserHaveBulkUpdatePermission
      Else
        Return False
      End If
    End Get
  End Property

  ''' <summary>
  ''' Add a copy of each of the selected records into a Bulk Updates Screen
  ''' </summary>
  ''' <remarks></remarks>
  Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)
    Dim action As CCCActionDataUpdateDataSet = GetActionDataSet()
    Dim updAction As CCCDataUpdateAction = GetAction(action)
    Dim frmMove As CCCActionDataUpdatesForm = GetActionForm(updAction)
    OpenChildForm(frmMove)

  End Sub

  Protected Overridable Function GetActionDataSet() As CCCActionDataUpdateDataSet
    Dim action As CCCActionDataUpdateDataSet = CCCObjectFactory.CreateObject(Of CCCActionDataUpdateDataSet)()
    action.InitialiseDataAction(Table.DataSourceDefinition)
    Return action
  End Function

  Protected Overridable Function GetAction(ByVal dstAction As CCCActionDataUpdateDataSet) As CCCDataUpdateAction
    Dim updAction As CCCDataUpdateAction = CCCObjectFactory.CreateObject(Of CCCDataUpdateAction)(Me)
    ' The action is read-only whenever the grid does not allow its data to be reloaded.
    Dim blnReadOnly As Boolean = Not Grid.AllowReloadData
    updAction.Initialise(dstAction, blnReadOnly, False)
    Return updAction
  End Function


  Protected Overridable Function GetActionForm(ByVal action As CCCDataUpdateAction) As CCCActionDataUpdatesForm
    Dim frmMove As CCCActionDataUpdatesForm = CCCObjectFactory.CreateObject(Of CCCActionDataUpdatesForm)(Me)
    frmMove.Initialise(Grid, action, Table, Grid.DataView, Grid.GetContextName, True, True, True, True, True, False)
    Return frmMove
  End Function


End Class
