Imports EvlaVan.TorbeRel.VallaDor
Public Class FENSALIXAddToListCommand
   Inherits CCCbaseEditListCommand

   Sub New()
      MyBase.new()
      SetProperties("Add to List", "Add rows selected in grid to the selected list", BrivaBexResourcesLibrary.AddToList, Keys.L Or Keys.Control Or Keys.Alt)
   End Sub

   Protected Overrides Sub ExecuteListCommand(ctl As System.Windows.Forms.Control)
      AddListItems(ctl)
   End Sub
   Protected Overridable Sub AddListItems(ctl As System.Windows.Forms.Control)
      ' A list must be selected before anything is added.
      FENSALIXCheck.CheckNotNothing(SelectedListRow, "Selected List")
      Dim CurCtxt As ICCCApplicationContext = FENSALIXApplicationContext.GetCurrentContext
      Dim drx() As FENSALIXDataRow
      ' Rows come from the current application context, not from the control passed in. A null
      ' result counts as 0 rows and an empty list is still passed on.
      drx = CurCtxt.GetItems()

      Dim ctItems As Integer = 0
      If drx IsNot Nothing Then
         ctItems = drx.Length
      End If

      Dim intNoBefore As Integer = 0
      ' A null Number counts as 0.
      If SelectedListRow.Number IsNot Nothing Then
         intNoBefore = SelectedListRow.Number
      End If

      Dim lstItemsToAdd As New List(Of FENSALIXListItem)
      'temp code
      If ctItems > 0 Then
         For Each dr As FENSALIXDataRow In drx
            Dim objItem As FENSALIXListItem
            objItem = New FENSALIXListItem
            'might as well add all the pk's even though we will add on DatasourceId
            For Each pk As DataColumn In dr.Table.PrimaryKey
               objItem.PrimaryKeyValues.Add(dr.GetItemData(pk))
            Next
            'but we don't actually need it in this app - rowdescription is not actually a primary key, it is just the description
            'of the pk
            objItem.RowDescription = dr.GetRowDescription
            objItem.ListID = SelectedListRow.ListID
            lstItemsToAdd.Add(objItem)
         Next
      End If
      FENSALIXListLibrary.AddListItems(lstItemsToAdd)

      'the totals for before and after the insert are calculated in one query
      'reload the datatable and the datarow
      Grid.ReloadSingleRowToShowChangedData(SelectedListRow)

      Dim intNoAfter As Integer = 0
      If SelectedListRow.Number IsNot Nothing Then
         intNoAfter = SelectedListRow.Number
      End If

      ' Rows already in the list are not counted. For example, with 10 items before and 5
      ' selected, 3 of them already present, the count after is 12, so 2 were added.
      Dim intNoActuallyAdded As Integer = If(SelectedListRow.Number Is Nothing, -1, intNoAfter - intNoBefore)

      Dim strMessage As String = ""

      If intNoActuallyAdded = ctItems Then

         strMessage = String.Format("All selected rows in '{0}' successfully added to list '{1}'.", CurCtxt.ContextDescription, SelectedListRow.ListName)
      ElseIf intNoActuallyAdded > 0 Then
         strMessage = String.Format("{0} of the {1} selected rows in '{2}' successfully added to list '{3}'." & vbCrLf &
                                    "Some of the selected rows already exist in this list.", intNoActuallyAdded, ctItems,
                                    CurCtxt.ContextDescription, SelectedListRow.ListName)
      ElseIf intNoActuallyAdded = 0 Then
         ' Reached when the count did not change, so every selected row was already in the list.
         strMessage = String.Format("All selected rows in '{0}' already exist in list '{1}'.", CurCtxt.ContextDescription, SelectedListRow.ListName)
      Else
         'no number specified at all in this row 
         strMessage = String.Format("Selected rows in '{0}' successfully added to list '{1}'.", CurCtxt.ContextDescription, SelectedListRow.ListName)
      End If
      ' Shown as a fading info message on the form that holds the control.
      FENSALIXMessagePresentation.ShowMessage(strMessage, "Add List Items", ctl.FindForm, ctl, MessageIconType.InfoMessage, MessageType.FadingMessage)

   End Sub

End Class
