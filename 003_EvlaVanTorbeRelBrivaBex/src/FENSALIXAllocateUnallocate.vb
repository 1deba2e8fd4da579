Imports System.ComponentModel
Imports EvlaVan.TorbeRel.VallaDor
Imports System.Windows.Forms
Imports EvlaVan.TorbeRel.VallaDor.CCCDataSetLibrary
<ToolboxItem(True)> _
<DesignTimeVisible(True)> _
<DefaultEvent("AllocateUnallocate")> _
Partial Public Class FENSALIXAllocateUnallocate
    Inherits CCCbaseSystemUserControl

    'The other option to make the control work like a tree view control would be for it to inherit UserControl and for the buttons to be on the grids. (This is what you would do normally)
    ' So as such, instead of Inheriting UserControl and adding the buttons to this user control
    ' Me class contains its own button panel, by what can be seen as an unusual implementation 
    ' The buttons in this case act on the AvailableGrid and AllocatedGrid associated with this control : In this case the buttons are implemented on the control, and  must be associated with two grid controls : AvailableGrid and AllocatedGrid

#Region "Class Specifics"
    'Notification to outside world of when to allocate / unallocate
#Region "AllocateUnallocateEvent"
    ''' <summary>
    ''' Carries which way the host should move the selected rows.
    ''' </summary>
    Public Class FENSALIXAllocateUnallocateEventArgs
        Inherits EventArgs
        Private m_Direction As FENSALIXMoveAllocatedRows

        Public Sub New(Direction As FENSALIXMoveAllocatedRows)
            m_Direction = Direction
        End Sub

        Public ReadOnly Property Direction As FENSALIXMoveAllocatedRows
            Get
                Return m_Direction
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Raised only while the matching button is enabled. The host does the actual moving of rows.
    ''' </summary>
    Public Event AllocateUnallocate(sender As Object, e As FENSALIXAllocateUnallocateEventArgs)
#End Region

#Region "Methods"

    ''' <summary>
    ''' There is no getter. The state lives only in the two buttons' Enabled values.
    ''' </summary>
    Public WriteOnly Property AllocateUnallocateButtons() As Boolean
        Set(ByVal Value As Boolean)
            Me.btnRight.Enabled = Value
            Me.btnLeft.Enabled = Value
        End Set
    End Property

#End Region

#Region "Account For The Desired Appearance"
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' Change the appearance only if the buttons are not already loaded, so that the over-ridden buttons can be set
        MyBase.OnLoad(e)
        ' Only the left button's image is tested. If a host has already set it, neither default
        ' image is applied, including the right one.
        If btnLeft.Image Is Nothing Then
            Me.btnRight.Image = BrivaBexResourcesLibrary.Allocate
            Me.btnLeft.Image = BrivaBexResourcesLibrary.Unallocate
        End If
        SetButtons()
    End Sub

    Private Sub SetButtons()
        If Me.btnRight.Image Is Nothing Then Me.btnRight.ImageIndex = 0
        If Me.btnLeft.Image Is Nothing Then Me.btnLeft.ImageIndex = 1
        Me.btnRight.ToolTipText = "Allocate selection"
        Me.btnLeft.ToolTipText = "Un-Allocate selection"
    End Sub

#End Region

#Region "Deliberate Allocation or Unallocation, as though the buttons had been clicked"

    Public Sub AllocateSelectedRow()
        ' Every route (button click, double-click, drag-drop) comes through here. So
        ' AllocateUnallocateButtons = False, or a disabled control, stops the event for all of
        ' them.
        If Me.btnRight.Enabled Then
            RaiseEvent AllocateUnallocate(Me, New FENSALIXAllocateUnallocateEventArgs(FENSALIXMoveAllocatedRows.AllocateSelectedRow))
        End If
    End Sub

    Private Sub btnRight_Click(sender As Object, e As EventArgs) Handles btnRight.Click
        AllocateSelectedRow()
    End Sub

    Public Sub UnAllocateSelectedRow()
        ' Same gate as AllocateSelectedRow, keyed on the left button.
        If Me.btnLeft.Enabled Then
            RaiseEvent AllocateUnallocate(Me, New FENSALIXAllocateUnallocateEventArgs(FENSALIXMoveAllocatedRows.UnallocateSelectedRow))
        End If
    End Sub

    Private Sub btnLeft_Click(sender As Object, e As EventArgs) Handles btnLeft.Click
        UnAllocateSelectedRow()
    End Sub

    ''' <summary>
    ''' The designer's Minimum and Maximum size of 26 x 52 clamp this request, so the control always
    ''' ends up 26 x 52, whatever size a host tries to give it. MyBase.OnResize is not called, so
    ''' Resize handlers on this control are not raised.
    ''' </summary>
    Protected Overrides Sub OnResize(e As System.EventArgs)
        Me.Size = New Drawing.Size(25, 53)
    End Sub

    ''' <summary>
    ''' When the control is re-enabled, both buttons are forced back on, which overrides any earlier
    ''' AllocateUnallocateButtons = False. Disabling the control does not touch the buttons, because
    ''' a child control already reports Enabled = False while its parent is disabled.
    ''' </summary>
    Protected Overrides Sub OnEnabledChanged(e As EventArgs)
        ' This handles the master control being disabled.
        MyBase.OnEnabledChanged(e)
        If Me.Enabled = True Then
            Me.btnRight.Enabled = Me.Enabled
            Me.btnLeft.Enabled = Me.Enabled
        End If
        Me.Refresh()
    End Sub

#End Region

#End Region

#Region "SetAvailableAllocatedGrids Specifics"
#Region "Declarations"
    ' This has to be set to object so that multiple types can be stored in it, rather than it being of a strongly typed Janus Grid type, since SetAvailableAllocatedGrids can take different types of Janus GridEx
    Private m_AvailableGrid As Object = Nothing
    Private m_JanusAvailableDragDropInitiator As FENSALIXDragDropInitiator = Nothing
    ' This is the dragdrop Handler for the GridEx, by which dragging from a grid is interpreted, CCCallocateUnallocate code handles it
    Private m_AvailableGrid_AllocateUnAllocateColumnDragDropHandler As FENSALIXAllocateUnAllocateColumnDragDropHandler = Nothing

    ' For the AvailableGrid and AllocatedGrid in SetAvailableAllocatedGrids we can set AllowGeneralDragDrop to true.
    ' We record AllowGeneralDragDrop to allow the FENSALIXAllocateUnallocate drag drop handler to work and restore it when we have finished with it.
    Private m_blnAvailableGridOldAllowGeneralDragDropValue As Boolean

    Private m_AllocatedGrid As Object = Nothing
    Private m_JanusAllocateDragDropInitiator As FENSALIXDragDropInitiator = Nothing
    Private m_AllocatedGrid_AllocateUnAllocateColumnDragDropHandler As FENSALIXAllocateUnAllocateColumnDragDropHandler = Nothing
    Private m_blnAllocatedGridOldAllowGeneralDragDropValue As Boolean
#End Region

#Region "Grid Clearing - generalised grid stuff; outside of set clause"
    ''' <summary>
    ''' Each branch must remove the same event that AddAvailableEventHandlersToGrid attached for
    ''' that type. An unrecognised type is simply forgotten.
    ''' </summary>
    Private Sub ClearAvailableEventHandlersIfNecessary()
        If m_AvailableGrid IsNot Nothing Then
            ' Cycle through different types
            If FENSALIXTypeLibrary.IsSameOrInheritedFrom(m_AvailableGrid, GetType(FENSALIXAvailableColumnList)) Then
                RemoveHandler CType(m_AvailableGrid, FENSALIXAvailableColumnList).ColumnDoubleClicked, AddressOf AvailableGrid_ColumnDoubleClicked
                m_AvailableGrid = Nothing
            ElseIf FENSALIXTypeLibrary.IsSameOrInheritedFrom(m_AvailableGrid, GetType(FENSALIXWinDataGrid)) Then
                'FENSALIXWinDataGrid zone
                Dim NewGrid As FENSALIXWinDataGrid = CType(m_AvailableGrid, FENSALIXWinDataGrid)
                RemoveHandler NewGrid.DoubleClickColumn, AddressOf AvailableGrid_ColumnDoubleClicked
                ' The old value was recorded even when drag-drop was not requested, so in that
                ' case this just writes back the grid's own value.
                NewGrid.AllowGeneralDragDrop = m_blnAvailableGridOldAllowGeneralDragDropValue
                m_AvailableGrid = Nothing
            ElseIf FENSALIXTypeLibrary.IsSameOrInheritedFrom(m_AvailableGrid, GetType(Janus.Windows.GridEX.GridEX)) Then
                ' Only the plain DoubleClick event was attached for a GridEX, so only that is
                ' removed.
                RemoveHandler CType(m_AvailableGrid, Janus.Windows.GridEX.GridEX).DoubleClick, AddressOf AvailableGrid_ColumnDoubleClicked
                m_AvailableGrid = Nothing
            Else
                m_AvailableGrid = Nothing
            End If
        End If

        ' This is released whether or not m_AvailableGrid is set, which covers a failure part-way
        ' through SetAvailableAllocatedGridsCore.
        If m_JanusAvailableDragDropInitiator IsNot Nothing Then
            m_JanusAvailableDragDropInitiator.Clear()
            m_JanusAvailableDragDropInitiator = Nothing
        End If

        If m_AvailableGrid_AllocateUnAllocateColumnDragDropHandler IsNot Nothing Then
            RemoveHandler m_AvailableGrid_AllocateUnAllocateColumnDragDropHandler.AllocateUnallocateRows, AddressOf AvailableGrid_AllocateUnallocateRows
            m_AvailableGrid_AllocateUnAllocateColumnDragDropHandler.Clear()
            m_AvailableGrid_AllocateUnAllocateColumnDragDropHandler = Nothing
        End If

    End Sub
#End Region

#Region "Add Available Grid Stuff"
    ''' <summary>
    ''' The type checks run in this order, so an object that matches more than one type takes the
    ''' first matching branch. Any other type fails the CheckCondition.
    ''' </summary>
    Private Sub AddAvailableEventHandlersToGrid(AvailableGrid As Control, blnAllowDoubleClick As Boolean, blnAllowDragDrop As Boolean)
        FENSALIXCheck.CheckNotNothing(AvailableGrid, "AvailableGrid")
        ' Cycle through different types, add event handlers to the relevant grids on these types, and point back to the Sub procedures
        If FENSALIXTypeLibrary.IsSameOrInheritedFrom(AvailableGrid, GetType(FENSALIXAvailableColumnList)) Then
            With CType(AvailableGrid, FENSALIXAvailableColumnList)
                If blnAllowDoubleClick Then
                    AddHandler .ColumnDoubleClicked, AddressOf AvailableGrid_ColumnDoubleClicked
                End If
                If blnAllowDragDrop Then
                    ' The initiator is attached to the inner GridAvailableColumns grid, not to the
                    ' list control itself.
                    m_JanusAvailableDragDropInitiator = FENSALIXObjectFactory.CreateObject(Of FENSALIXDragDropInitiator)(Me)
                    'NOTE - at this point we can Initialise DragDrop, we can not HandleDragDrop as we need the other grid to be set up in order for the two to work
                    ' HandleDragDrop called at the end of SetAvailableAllocatedGrids
                    m_JanusAvailableDragDropInitiator.Initialise(.GridAvailableColumns)
                End If
            End With
            'FENSALIXWinDataGrid zone
        ElseIf FENSALIXTypeLibrary.IsSameOrInheritedFrom(AvailableGrid, GetType(FENSALIXWinDataGrid)) Then
            With CType(AvailableGrid, FENSALIXWinDataGrid)
                If blnAllowDoubleClick Then
                    AddHandler .DoubleClickColumn, AddressOf AvailableGrid_ColumnDoubleClicked
                End If
                ' Commandeer the "AllowGeneralDragDrop" and record its old value
                m_blnAvailableGridOldAllowGeneralDragDropValue = .AllowGeneralDragDrop
                If (blnAllowDragDrop) Then
                    .AllowGeneralDragDrop = True
                End If
            End With
        ElseIf FENSALIXTypeLibrary.IsSameOrInheritedFrom(AvailableGrid, GetType(Janus.Windows.GridEX.GridEX)) Then
            With CType(AvailableGrid, Janus.Windows.GridEX.GridEX)
                If blnAllowDoubleClick Then
                    AddHandler .DoubleClick, AddressOf AvailableGrid_ColumnDoubleClicked
                End If
                If blnAllowDragDrop Then
                    m_JanusAvailableDragDropInitiator = FENSALIXObjectFactory.CreateObject(Of FENSALIXDragDropInitiator)(Me)
                    'NOTE - at this point we can Initialise DragDrop, we can not HandleDragDrop as we need the other grid to be set up in order for the two to work
                    ' HandleDragDrop called at the end of SetAvailableAllocatedGrids
                    m_JanusAvailableDragDropInitiator.Initialise(CType(AvailableGrid, Janus.Windows.GridEX.GridEX))
                End If
            End With
        Else
            FENSALIXCheck.CheckCondition(False, "The AvailableGrid should either be, GridEx, FENSALIXWinDataGrid or a FENSALIXAvailableColumnList")
        End If
    End Sub

    ''' <summary>
    ''' Drag-drop on the available grid's handler means Unallocate. Passing Me as sender makes the
    ''' event look the same as a button click.
    ''' </summary>
    Private Sub AvailableGrid_AllocateUnallocateRows(sender As Object, e As System.EventArgs)
        ' do what the left button would have done with the selected row
        ' the sender passed on is FENSALIXAllocateUnallocate for consistency
        btnLeft_Click(Me, New EventArgs)
    End Sub

    Private Sub AvailableGrid_ColumnDoubleClicked(sender As Object, e As EventArgs)
        ' Plain GridEX DoubleClick passes an ordinary EventArgs, so the cast gives Nothing and
        ' only the column-list events are marked Handled.
        Dim blnColumnDoubleClickedEventArgs As FENSALIXColumnClickedEventArgs = TryCast(e, FENSALIXColumnClickedEventArgs)
        If blnColumnDoubleClickedEventArgs IsNot Nothing Then
            blnColumnDoubleClickedEventArgs.Handled = True
        End If
        ' do what the right button would have done with the selected row
        ' e may be a FENSALIXColumnClickedEventArgs and sender is the available grid
        btnRight_Click(Me, New EventArgs)
    End Sub
#End Region

#Region "Clear Allocated Event Handlers"
    Private Sub ClearAllocatedEventHandlersIfNecessary()
        If m_AllocatedGrid IsNot Nothing Then
            ' Cycle through different types
            If FENSALIXTypeLibrary.IsSameOrInheritedFrom(m_AllocatedGrid, GetType(FENSALIXAvailableColumnList)) Then
                ' Must match the events attached in AddAllocatedEventHandlersToGrid for the same
                ' type.
                RemoveHandler CType(m_AllocatedGrid, FENSALIXAvailableColumnList).ColumnDoubleClicked, AddressOf AllocatedGrid_ColumnDoubleClicked
                m_AllocatedGrid = Nothing
            ElseIf FENSALIXTypeLibrary.IsSameOrInheritedFrom(m_AllocatedGrid, GetType(FENSALIXWinDataGrid)) Then
                'FENSALIXWinDataGrid zone
                Dim NewGrid As FENSALIXWinDataGrid = CType(m_AllocatedGrid, FENSALIXWinDataGrid)
                RemoveHandler NewGrid.DoubleClickColumn, AddressOf AllocatedGrid_ColumnDoubleClicked
                ' Restores the value recorded when this grid was linked.
                NewGrid.AllowGeneralDragDrop = m_blnAllocatedGridOldAllowGeneralDragDropValue
                m_AllocatedGrid = Nothing
            ElseIf FENSALIXTypeLibrary.IsSameOrInheritedFrom(m_AllocatedGrid, GetType(Janus.Windows.GridEX.GridEX)) Then
                RemoveHandler CType(m_AllocatedGrid, Janus.Windows.GridEX.GridEX).DoubleClick, AddressOf AllocatedGrid_ColumnDoubleClicked
                m_AllocatedGrid = Nothing
            Else
                m_AllocatedGrid = Nothing
            End If
        End If

        ' As with the available grid, this is released even if m_AllocatedGrid was never set.
        If m_JanusAllocateDragDropInitiator IsNot Nothing Then
            m_JanusAllocateDragDropInitiator.Clear()
            m_JanusAllocateDragDropInitiator = Nothing
        End If

        If m_AllocatedGrid_AllocateUnAllocateColumnDragDropHandler IsNot Nothing Then
            RemoveHandler m_AllocatedGrid_AllocateUnAllocateColumnDragDropHandler.AllocateUnallocateRows, AddressOf AllocatedGrid_AllocateUnallocateRows
            m_AllocatedGrid_AllocateUnAllocateColumnDragDropHandler.Clear()
            m_AllocatedGrid_AllocateUnAllocateColumnDragDropHandler = Nothing
        End If
    End Sub
#End Region

#Region "Add Allocated Grid Event Handlers"
    Private Sub AddAllocatedEventHandlersToGrid(AllocatedGrid As Control, blnAllowDoubleClick As Boolean, blnAllowDragDrop As Boolean)
        FENSALIXCheck.CheckNotNothing(AllocatedGrid, "AllocatedGrid")
        ' Cycle through different types, add event handlers to the relevant grids on these types, and point back to the Sub procedures
        If FENSALIXTypeLibrary.IsSameOrInheritedFrom(AllocatedGrid, GetType(FENSALIXAvailableColumnList)) Then
            With CType(AllocatedGrid, FENSALIXAvailableColumnList)
                If blnAllowDoubleClick Then
                    AddHandler .ColumnDoubleClicked, AddressOf AllocatedGrid_ColumnDoubleClicked
                End If
                If blnAllowDragDrop Then
                    ' Attached to the inner GridAvailableColumns grid, as on the available side.
                    m_JanusAllocateDragDropInitiator = FENSALIXObjectFactory.CreateObject(Of FENSALIXDragDropInitiator)(Me)
                    'NOTE - at this point we can Initialise DragDrop, we can not HandleDragDrop as we need the other grid to be set up in order for the two to work
                    ' HandleDragDrop called at the end of SetAvailableAllocatedGrids
                    m_JanusAllocateDragDropInitiator.Initialise(.GridAvailableColumns)
                End If
            End With
            'FENSALIXWinDataGrid zone
        ElseIf FENSALIXTypeLibrary.IsSameOrInheritedFrom(AllocatedGrid, GetType(FENSALIXWinDataGrid)) Then
            With CType(AllocatedGrid, FENSALIXWinDataGrid)
                If blnAllowDoubleClick Then
                    AddHandler .DoubleClickColumn, AddressOf AllocatedGrid_ColumnDoubleClicked
                End If
                ' Commandeer the "AllowGeneralDragDrop" and record its old value
                m_blnAllocatedGridOldAllowGeneralDragDropValue = .AllowGeneralDragDrop
                If (blnAllowDragDrop) Then
                    .AllowGeneralDragDrop = True
                End If
            End With
        ElseIf FENSALIXTypeLibrary.IsSameOrInheritedFrom(AllocatedGrid, GetType(Janus.Windows.GridEX.GridEX)) Then
            With CType(AllocatedGrid, Janus.Windows.GridEX.GridEX)
                If blnAllowDoubleClick Then
                    AddHandler .DoubleClick, AddressOf AllocatedGrid_ColumnDoubleClicked
                End If
                If blnAllowDragDrop Then
                    m_JanusAllocateDragDropInitiator = FENSALIXObjectFactory.CreateObject(Of FENSALIXDragDropInitiator)(Me)
                    'NOTE - at this point we can Initialise DragDrop, we can not HandleDragDrop as we need the other grid to be set up in order for the two to work
                    ' HandleDragDrop called at the end of SetAvailableAllocatedGrids
                    m_JanusAllocateDragDropInitiator.Initialise(CType(AllocatedGrid, Janus.Windows.GridEX.GridEX))
                End If
            End With
        Else
            FENSALIXCheck.CheckCondition(False, "The AllocatedGrid should either be, GridEx, FENSALIXWinDataGrid or a FENSALIXAvailableColumnList")
        End If
    End Sub

    ''' <summary>
    ''' Drag-drop on the allocated grid's handler means Allocate, mirroring
    ''' AvailableGrid_AllocateUnallocateRows.
    ''' </summary>
    Private Sub AllocatedGrid_AllocateUnallocateRows(sender As Object, e As System.EventArgs)
        ' do what the right button would have done with the selected row
        ' the sender passed on is FENSALIXAllocateUnallocate for consistency
        btnRight_Click(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' Double-clicking the allocated grid unallocates, the opposite of the available grid.
    ''' </summary>
    Private Sub AllocatedGrid_ColumnDoubleClicked(sender As Object, e As EventArgs)
        Dim blnColumnDoubleClickedEventArgs As FENSALIXColumnClickedEventArgs = TryCast(e, FENSALIXColumnClickedEventArgs)
        If blnColumnDoubleClickedEventArgs IsNot Nothing Then
            blnColumnDoubleClickedEventArgs.Handled = True
        End If
        ' do what the left button would have done with the selected row
        btnLeft_Click(Me, New EventArgs)
    End Sub
#End Region

#Region " Property Set AvailableAllocatedGrids - Master Sub "
    ''' <summary>
    ''' Both grids are always cleared first, so calling this again re-links the pair without
    ''' stacking a second set of handlers. Any exception is caught and reported as a developer
    ''' warning instead of being passed to the caller. In that case both grids are unlinked.
    ''' </summary>
    Private Sub SetAvailableAllocatedGridsCore(AvailableGrid As Control, AllocatedGrid As Control, blnAllowDoubleClick As Boolean, blnAllowDragDrop As Boolean)
        FENSALIXCheck.CheckNotNothing(AvailableGrid, "AvailableGrid")
        FENSALIXCheck.CheckNotNothing(AllocatedGrid, "AllocatedGrid")
        ' If neither option is set there is nothing to link, so the existing links are removed and
        ' a warning is given.
        If blnAllowDoubleClick OrElse blnAllowDragDrop Then
            Try
                'Clear Available and Allocated Grids
                ClearAvailableAllocatedGrid()

                'Add appropriate available event handlers 
                AddAvailableEventHandlersToGrid(AvailableGrid, blnAllowDoubleClick, blnAllowDragDrop)

                ' Add the Handlers necessary for AllocateUnAllocateHandler (used to handle the rows itself, FENSALIXAllocateUnAllocate used to be handled classically, as below) 
                If blnAllowDragDrop Then
                    m_AvailableGrid_AllocateUnAllocateColumnDragDropHandler = FENSALIXObjectFactory.CreateObject(Of FENSALIXAllocateUnAllocateColumnDragDropHandler)(Me)
                    ' The handler for the available grid gets the pair as (available, allocated),
                    ' while the allocated grid's handler gets them swapped.
                    m_AvailableGrid_AllocateUnAllocateColumnDragDropHandler.Initialise(AvailableGrid, AllocatedGrid)
                    RemoveHandler m_AvailableGrid_AllocateUnAllocateColumnDragDropHandler.AllocateUnallocateRows, AddressOf AvailableGrid_AllocateUnallocateRows
                    AddHandler m_AvailableGrid_AllocateUnAllocateColumnDragDropHandler.AllocateUnallocateRows, AddressOf AvailableGrid_AllocateUnallocateRows
                End If

                ' The grid field is set only after its handlers are attached. If an exception is
                ' thrown earlier, the grid field stays Nothing, and the catch block's clear relies
                ' on the initiator and handler fields instead.
                m_AvailableGrid = AvailableGrid

                'Add appropriate Allocated  event handlers 
                AddAllocatedEventHandlersToGrid(AllocatedGrid, blnAllowDoubleClick, blnAllowDragDrop)

                ' Add the Handlers necessary for AllocateUnAllocateHandler (used to handle the rows itself, FENSALIXAllocateUnAllocate used to be handled classically, as below) 
                If blnAllowDragDrop Then
                    m_AllocatedGrid_AllocateUnAllocateColumnDragDropHandler = FENSALIXObjectFactory.CreateObject(Of FENSALIXAllocateUnAllocateColumnDragDropHandler)(Me)
                    ' Reversed order compared with the available grid's handler, so each handler
                    ' sees its own grid first.
                    m_AllocatedGrid_AllocateUnAllocateColumnDragDropHandler.Initialise(AllocatedGrid, AvailableGrid)
                    RemoveHandler m_AllocatedGrid_AllocateUnAllocateColumnDragDropHandler.AllocateUnallocateRows, AddressOf AllocatedGrid_AllocateUnallocateRows
                    AddHandler m_AllocatedGrid_AllocateUnAllocateColumnDragDropHandler.AllocateUnallocateRows, AddressOf AllocatedGrid_AllocateUnallocateRows
                End If

                m_AllocatedGrid = AllocatedGrid

            Catch ex As Exception
                ' clear grids because this may have left grids in an unsafe state
                ClearAvailableAllocatedGrid()
                FENSALIXCheck.DeveloperWarning(ex.Message)
            End Try
        Else
            ' clear grids because this call would have left the grids in an unsafe state
            ClearAvailableAllocatedGrid()
            FENSALIXCheck.DeveloperWarning("blnAllowDoubleClick and blnAllowDragDrop were both false so the event handlers were cleared. To clear the event handlers, Me.ClearAvailableAllocatedGrid() should be used instead")

        End If
    End Sub
#End Region

#Region " Property Set AvailableAllocatedGrids - 5 Instances of This "
    ''' <summary>
    ''' These overloads fix which grid pairs callers can pass at compile time. The core routine
    ''' takes any Control and checks the type at run time. No overload accepts a
    ''' FENSALIXAvailableColumnList as the allocated grid, although AddAllocatedEventHandlersToGrid
    ''' handles that type.
    ''' </summary>
    Public Sub SetAvailableAllocatedGrids(AvailableGrid As Janus.Windows.GridEX.GridEX, AllocatedGrid As FENSALIXWinDataGrid, blnAllowDoubleClick As Boolean, blnAllowDragDrop As Boolean)
        SetAvailableAllocatedGridsCore(AvailableGrid, AllocatedGrid, blnAllowDoubleClick, blnAllowDragDrop)
    End Sub

    Public Sub SetAvailableAllocatedGrids(AvailableGrid As Janus.Windows.GridEX.GridEX, AllocatedGrid As Janus.Windows.GridEX.GridEX, blnAllowDoubleClick As Boolean, blnAllowDragDrop As Boolean)
        SetAvailableAllocatedGridsCore(AvailableGrid, AllocatedGrid, blnAllowDoubleClick, blnAllowDragDrop)
    End Sub

    Public Sub SetAvailableAllocatedGrids(AvailableGrid As FENSALIXWinDataGrid, AllocatedGrid As FENSALIXWinDataGrid, blnAllowDoubleClick As Boolean, blnAllowDragDrop As Boolean)
        SetAvailableAllocatedGridsCore(AvailableGrid, AllocatedGrid, blnAllowDoubleClick, blnAllowDragDrop)
    End Sub

    Public Sub SetAvailableAllocatedGrids(AvailableGrid As FENSALIXAvailableColumnList, AllocatedGrid As Janus.Windows.GridEX.GridEX, blnAllowDoubleClick As Boolean, blnAllowDragDrop As Boolean)
        SetAvailableAllocatedGridsCore(AvailableGrid, AllocatedGrid, blnAllowDoubleClick, blnAllowDragDrop)
    End Sub

    Public Sub SetAvailableAllocatedGrids(AvailableGrid As FENSALIXAvailableColumnList, AllocatedGrid As FENSALIXWinDataGrid, blnAllowDoubleClick As Boolean, blnAllowDragDrop As Boolean)
        SetAvailableAllocatedGridsCore(AvailableGrid, AllocatedGrid, blnAllowDoubleClick, blnAllowDragDrop)
    End Sub
#End Region

#Region " Property Set AvailableAllocatedGrids Associated SubRoutine "
    ''' <summary>
    ''' When nothing is linked, every step in both routines is skipped, so this can be called at any
    ''' time.
    ''' </summary>
    Public Sub ClearAvailableAllocatedGrid()
        ' Clear both available and allocated grids
        ClearAvailableEventHandlersIfNecessary()
        ClearAllocatedEventHandlersIfNecessary()
    End Sub
#End Region

#End Region

End Class
