' Starts a copy drag of a Janus GridEX's selected items when the left button is pressed over the
' grid body and the pointer then moves far enough. Initialise attaches four mouse handlers to the
' grid and Clear detaches them, so Initialise must come first. The handlers share one nullable
' screen position: MouseDown sets it, MouseMove tests it and starts the drag, and MouseUp or
' MouseDoubleClick discard it.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXDragDropInitiator
#Region " Private Member Variables "
    Private m_MouseDownPosition As Point? = Nothing
    Private m_Grid As Janus.Windows.GridEX.GridEX = Nothing
    ''' <summary>
    ''' Pixels the pointer must move on either axis, in screen coordinates, before a press counts as
    ''' a drag.
    ''' </summary>
    Private Const m_DebounceThreshold As Integer = 6
#End Region
#Region " Public Module Functions and Subs "
    Public Sub Initialise(grd As Janus.Windows.GridEX.GridEX)
        VallaDor.CCCCheck.CheckNotNothing(grd, NameOf(grd))

        m_Grid = grd
        SetupEventHandlers(False)
        Return
    End Sub

    Public Sub Clear()
        ' Guarded because SetupEventHandlers dereferences m_Grid, so calling Clear twice or before
        ' Initialise does nothing.
        If m_Grid IsNot Nothing Then
            SetupEventHandlers(True)

            m_Grid = Nothing
        End If

        Return
    End Sub
#End Region
#Region " Private Module Functions and Subs "
    Private Sub SetupEventHandlers(blnRemove As Boolean)
        ' Handlers are always removed first, so calling Initialise again on the same grid does not
        ' subscribe twice; removing a handler that was never added has no effect.
        RemoveHandler m_Grid.MouseDown, AddressOf DataGrid_MouseDown
        RemoveHandler m_Grid.MouseDoubleClick, AddressOf DataGrid_MouseDoubleClick
        RemoveHandler m_Grid.MouseMove, AddressOf DataGrid_MouseMove
        RemoveHandler m_Grid.MouseUp, AddressOf DataGrid_MouseUp

        If Not blnRemove Then
            AddHandler m_Grid.MouseDown, AddressOf DataGrid_MouseDown
            AddHandler m_Grid.MouseDoubleClick, AddressOf DataGrid_MouseDoubleClick
            AddHandler m_Grid.MouseMove, AddressOf DataGrid_MouseMove
            AddHandler m_Grid.MouseUp, AddressOf DataGrid_MouseUp
        End If

        Return
    End Sub

    Private Function MouseOverTextCell() As Boolean
        If m_Grid IsNot Nothing Then
            Try
                ' Presses on the column headers or outside the rows return False, so they never
                ' arm a drag.
                If m_Grid.HitTest = Janus.Windows.GridEX.GridArea.Ungrid OrElse
                         m_Grid.HitTest = Janus.Windows.GridEX.GridArea.ColumnHeaders OrElse
                     m_Grid.HitTest = Janus.Windows.GridEX.GridArea.ColumnHeadersActive Then 'Inserted to Handle the GridArea.ColumnHeadersActive state
                    Return False
                Else
                    Return True
                End If
            Catch ex As NullReferenceException
                Return False
            End Try
        End If

    End Function

    Private Function HasUserDraggedMouse() As Boolean
        If m_MouseDownPosition.HasValue Then
            Dim currentX = Control.MousePosition.X
            Dim currentY = Control.MousePosition.Y

            Dim lastX = m_MouseDownPosition.Value.X
            Dim lastY = m_MouseDownPosition.Value.Y

            Dim deltaX = Math.Abs(currentX - lastX)
            Dim deltaY = Math.Abs(currentY - lastY)

            ' Either axis alone is enough: a press at (100,100) with the pointer now at (104,106)
            ' gives deltas 4 and 6, and 6 reaches the threshold.
            Return deltaX >= m_DebounceThreshold Or deltaY >= m_DebounceThreshold
        Else
            Return False
        End If
    End Function

    Private Sub DataGrid_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs)
        ' restrict to only be on left mouse buttons otherwise could end up with drags started with right click
        If (e.Button = MouseButtons.Left AndAlso MouseOverTextCell()) Then
            ' store the mouse location in preparation
            m_MouseDownPosition = New Point(Control.MousePosition.X, Control.MousePosition.Y)
        End If

        Return
    End Sub

    Private Sub DataGrid_MouseDoubleClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs)
        ' Cancels any armed drag so that a double-click does not start one.
        m_MouseDownPosition = Nothing

        Return
    End Sub

    Private Sub DataGrid_MouseMove(sender As System.Object, e As System.Windows.Forms.MouseEventArgs)
        If HasUserDraggedMouse() Then
            ' Cleared before DoDragDrop so that later moves cannot start a second drag without a
            ' new press.
            m_MouseDownPosition = Nothing

            Dim x = m_Grid.DoDragDrop(m_Grid.SelectedItems, DragDropEffects.Copy)
            'the above actually performs the drag and returns the drop effect performed
        End If

        Return
    End Sub

    Private Sub DataGrid_MouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs)
        ' Releasing the button before the threshold is reached discards the armed drag.
        m_MouseDownPosition = Nothing

        Return
    End Sub
#End Region

End Class
