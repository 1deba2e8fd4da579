' Handles dragging grid items onto rows of a list grid. While the drag is in progress, the
' cursor's row decides whether a copy is allowed. On drop, the same check runs again, the target
' list row is selected, and the enclosing list panel's add-to-list command is executed. A drop is
' allowed only when the target list row's DataSourceID equals the DataSourceID of the table behind
' the first dragged item. The target grid is the handler's TargetControl, and the panel is found
' by walking up that grid's parents.
Imports EvlaVan.TorbeRel.VallaDor
Imports Janus.Windows.GridEX

Public Class FENSALIXListDragDropHandler
    Inherits CCCbaseDragDropHandler


    Public Sub New()
        MyBase.New()
    End Sub


    Protected Overrides Sub OnListDragStartAction(sender As Object, e As DragEventArgs)
        ' Each step that finds no grid, no row under the cursor, or a row that is not a list row
        ' sets the effect to None, so the drop is refused.
        Dim FENSALIXGrid As FENSALIXWinDataGrid = FindDataGrid()
        If FENSALIXGrid IsNot Nothing Then
            Dim gridRow As GridEXRow = Me.FindGridRowFromPositionOfCursor(FENSALIXGrid.DataGrid)
            If gridRow IsNot Nothing Then
                Dim rowList As FENSALIX_ListRow = TryCast(FENSALIXJanusGridExLibrary.FindDataRowForGridRow(gridRow), FENSALIX_ListRow)
                If rowList IsNot Nothing Then
                    'Determine if destination lis is valid -- based on current list of selectcted rows, and dragdropEffect
                    'determine list id of row receiver for drag operation 
                    Dim listid As Guid? = Nothing
                    If gridRow IsNot Nothing Then listid = rowList.ListID
                    If listid Is Nothing Then
                        e.Effect = DragDropEffects.None
                    Else
                        If ShouldAllowDrop(e, rowList) Then
                            e.Effect = DragDropEffects.Copy
                        Else
                            e.Effect = DragDropEffects.None
                        End If
                    End If
                Else
                    e.Effect = DragDropEffects.None
                End If
            Else
                e.Effect = DragDropEffects.None
            End If
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' Only the first selected item is examined. The dragged rows are assumed to come from one
    ''' table.
    ''' </summary>
    Private Function FindSourceTable(e As DragEventArgs) As FENSALIXDataTable
        FENSALIXCheck.CheckNotNothing(e, "e")
        Dim gridItems As GridEXSelectedItemCollection = TryCast(e.Data.GetData(GetType(GridEXSelectedItemCollection)), GridEXSelectedItemCollection)
        If Not gridItems Is Nothing AndAlso gridItems.Count > 0 Then
            Dim rowDataSource As FENSALIXDataRow = TryCast(FENSALIXJanusGridExLibrary.FindDataRowForGridRow(gridItems(0).GetRow()), FENSALIXDataRow)
            If rowDataSource IsNot Nothing Then
                Return rowDataSource.Table
            End If
        End If
        Return Nothing
    End Function


    'List source table and column must match
    Private Function ShouldAllowDrop(e As DragEventArgs, rowList As FENSALIX_ListRow) As Boolean
        ' Without a recognisable source table, the drop is refused.
        Dim srcTable As FENSALIXDataTable = FindSourceTable(e)
        If srcTable IsNot Nothing Then
            ' Compares the source table's DataSourceID with the DataSourceID of the list under the
            ' cursor.
            Return srcTable.DataSourceID = rowList.DataSourceID.Value
        Else
            Return False
        End If
    End Function


    Protected Overrides Sub OnListDragCompleteAction(sender As Object, e As DragEventArgs)
        Dim grid = FindDataGrid()

        If grid IsNot Nothing Then
            Dim rowList = TryCast(FENSALIXJanusGridExLibrary.FindDataRowForGridRow(FindGridRowFromPositionOfCursor(grid.DataGrid)), FENSALIX_ListRow)
            If rowList IsNot Nothing Then
                ' The check is repeated at drop time because the cursor may have ended over a
                ' different row than the last one checked.
                If ShouldAllowDrop(e, rowList) Then
                    ' The target list row is selected first, so the add-to-list command acts on
                    ' the list that received the drop.
                    grid.FindRow(rowList, True, True)
                    Dim listPanel As FENSALIXListContextPanel = FindListContextPanel()
                    If listPanel IsNot Nothing Then
                        'Run the drop command
                        If listPanel.CmdAddToList.GetIsEnabled Then
                            listPanel.CmdAddToList.Execute(listPanel.btnOtherCmd)
                        Else
                            FENSALIXMessagePresentation.ShowMessage("Adding to lists is not enabled, this may be due to you having insufficient permissions", "Adding To Lists Not Enabled", listPanel.FindForm, listPanel.btnOtherCmd, MessageIconType.ErrorMessage, MessageType.FadingMessage)
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Protected Overridable Function FindDataGrid() As FENSALIXWinDataGrid
        ' Returns Nothing when the target control is not a FENSALIXWinDataGrid.
        Dim FENSALIXGrid As FENSALIXWinDataGrid = TryCast(Me.TargetControl, FENSALIXWinDataGrid)
        If FENSALIXGrid Is Nothing Then
            Return Nothing
        Else
            Return FENSALIXGrid
        End If
    End Function


    ''' <summary>
    ''' Walks up the parent chain to the first control that is, or inherits from,
    ''' FENSALIXListContextPanel. Returns Nothing when no grid is found or no ancestor qualifies.
    ''' </summary>
    Protected Overridable Function FindListContextPanel() As FENSALIXListContextPanel
        Dim FENSALIXGrid As FENSALIXWinDataGrid = FindDataGrid()
        If FENSALIXGrid IsNot Nothing Then
            Dim ctlParent As Control = FENSALIXGrid.Parent
            While Not (ctlParent Is Nothing OrElse FENSALIXTypeLibrary.IsSameOrInheritedFrom(ctlParent.GetType, GetType(FENSALIXListContextPanel)))
                ctlParent = ctlParent.Parent
            End While

            Return TryCast(ctlParent, FENSALIXListContextPanel)
        End If
        Return Nothing
    End Function

    Private Function FindGridRowFromPositionOfCursor(ByVal grid As GridEX) As GridEXRow
        Dim rowPosition As Integer = grid.RowPositionFromPoint()
        ' A negative position means the cursor is not over a row.
        If rowPosition >= 0 Then
            Return grid.GetRow(rowPosition)
        Else
            Return Nothing
        End If
    End Function
End Class
