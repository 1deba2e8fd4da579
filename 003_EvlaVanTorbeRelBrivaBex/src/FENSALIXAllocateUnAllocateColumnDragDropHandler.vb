' Handles a list-to-list drag and drop in which a drop is accepted only when the dragged selection
' comes from one configured source grid, or from anywhere when no source is set. Initialise passes
' the target to the base handler and stores the source control. The grid inside that control is
' found on first use and cached. The drag-over cursor and the drop itself run the same
' ShouldAllowDrop check, so what the user sees matches what happens. A successful drop only raises
' AllocateUnallocateRows, and the subscriber moves the rows.
Imports EvlaVan.TorbeRel.VallaDor
Imports Janus.Windows.GridEX

''' <remarks> list to list dragdrop used primarily for accounts and allocation codes as of Segments form</remarks>
Public Class FENSALIXAllocateUnAllocateColumnDragDropHandler
    Inherits CCCbaseDragDropHandler

    ''' <summary>
    ''' Source control given to Initialise: a column list, a data grid wrapper or a bare GridEX; an
    ''' unsupported kind means drops are not restricted.
    ''' </summary>
    Private m_ExpectedSource As Control = Nothing
    ''' <summary>
    ''' Cache for ExpectedSourceGridEx; Initialise clears it so a new source control is resolved
    ''' again.
    ''' </summary>
    Private m_ExpectedSourceGridEx As GridEX = Nothing

    Public Sub Initialise(ByVal TargetControl As Control, ByVal ExpectedSourceControl As Control)
        MyBase.Initialise(TargetControl)
        m_ExpectedSourceGridEx = Nothing
        m_ExpectedSource = ExpectedSourceControl
    End Sub

    ''' <summary>
    ''' The wrapper types are tested before plain GridEX, and each wrapper yields its inner grid;
    ''' any other control gives Nothing.
    ''' </summary>
    Private Function ExtractGridExFromControl(ByVal ctl As Control) As GridEX

        If FENSALIXTypeLibrary.IsSameOrInheritedFrom(ctl, GetType(FENSALIXAvailableColumnList)) Then
            Return DirectCast(ctl, FENSALIXAvailableColumnList).GridAvailableColumns
        ElseIf FENSALIXTypeLibrary.IsSameOrInheritedFrom(ctl, GetType(FENSALIXWinDataGrid)) Then
            Return DirectCast(ctl, FENSALIXWinDataGrid).DataGrid
        ElseIf FENSALIXTypeLibrary.IsSameOrInheritedFrom(ctl, GetType(GridEX)) Then
            Return DirectCast(ctl, GridEX)
        Else
            Return Nothing
        End If

    End Function

    Public ReadOnly Property ExpectedSourceGridEx() As GridEX
        Get
            ' A Nothing result is not kept, so an unsupported source is resolved again on every
            ' read.
            If m_ExpectedSourceGridEx Is Nothing Then
                m_ExpectedSourceGridEx = ExtractGridExFromControl(m_ExpectedSource)
            End If
            Return m_ExpectedSourceGridEx
        End Get
    End Property

    ''' <remarks> Overrides standard logic for setting the drop cursor in </remarks>
    Protected Overrides Sub OnListDragStartAction(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs)
        ' Runs while dragging, so Copy or None sets the cursor before anything is dropped.
        If ShouldAllowDrop(e) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Function FindSourceGrid(ByVal e As System.Windows.Forms.DragEventArgs) As GridEX
        Call FENSALIXCheck.CheckNotNothing(e, "e")
        ' Only a dragged GridEX selection is recognised, and its first item's table gives the grid
        ' it came from; other drag data, or an empty selection, gives Nothing.
        Dim SelectedItems As GridEXSelectedItemCollection = TryCast(e.Data.GetData(GetType(GridEXSelectedItemCollection)), GridEXSelectedItemCollection)
        If SelectedItems IsNot Nothing AndAlso SelectedItems.Count > 0 Then
            If SelectedItems.Item(0).Table IsNot Nothing Then
                Return SelectedItems.Item(0).Table.GridEX
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Function

    Private Function ShouldAllowDrop(ByVal e As System.Windows.Forms.DragEventArgs) As Boolean
        Dim SourceGridEx As GridEX = FindSourceGrid(e)
        ' With a source set, a Nothing SourceGridEx fails the identity test, so drags from any
        ' other control are refused.
        If ExpectedSourceGridEx Is Nothing Then

            'Where source control is not specified, always allow the drop!
            Return True

        Else

            'Source control specified so do not allow drop of columns from other controls (and Data Fields) 
            Return (SourceGridEx IsNot Nothing AndAlso SourceGridEx Is ExpectedSourceGridEx)

        End If
    End Function

    ''' <remarks> Overrides standard logic for allowing a drop </remarks>
    Protected Overrides Sub OnListDragCompleteAction(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs)
        ' The check runs again at drop time, and the event is raised only when the drop passes.
        If ShouldAllowDrop(e) Then
            RaiseEvent AllocateUnallocateRows(Me, New System.EventArgs)
        End If
    End Sub

    Public Event AllocateUnallocateRows(ByVal sender As Object, ByVal e As System.EventArgs)

End Class
