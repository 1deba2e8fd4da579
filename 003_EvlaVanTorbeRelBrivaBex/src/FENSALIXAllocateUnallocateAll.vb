' Offers four buttons that each request one row move (allocate or unallocate, for the selected row
' or for all rows) and leaves the move itself to the code handling AllocateUnallocate. Each click
' on an enabled button raises that event with one CCCMoveAllocatedRows value. OnLoad supplies
' default images, OnResize pins the size, and OnEnabledChanged keeps every button's Enabled state
' equal to the control's.
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Window

Imports EvlaVan.TorbeRel.VallaDor
Partial Public Class FENSALIXAllocateUnallocateAll
    Inherits BrivaBex.CCCbaseSystemUserControl

#Region "*** Constructors ***"

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#End Region

#Region "*** Events ***"

    ''' <summary>
    ''' Raised once per click on an enabled button; if no handler is attached, RaiseEvent does
    ''' nothing and the click has no effect.
    ''' </summary>
    Public Event AllocateUnallocate(ByVal sender As Object, ByVal e As FENSALIXAllocateUnallocateEventArgs)

#End Region

#Region "*** Overrides ***"

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        ' Only btnAllocate is tested, so if it already has a designer image, none of the four
        ' buttons is given a library image.
        If btnAllocate.Image Is Nothing Then
            btnAllocate.Image = BrivaBexResourcesLibrary.Allocate
            btnAllocateAll.Image = BrivaBexResourcesLibrary.AllocateAll
            btnUnAllocate.Image = BrivaBexResourcesLibrary.Unallocate
            btnUnAllocateAll.Image = BrivaBexResourcesLibrary.UnallocateAll
        End If
    End Sub

#End Region

#Region "*** Procedures ***"

    Private Sub btnAllocate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllocate.Click
        ' The event fires only while this button is enabled, and OnEnabledChanged ties that state
        ' to the control's own Enabled value; the other three handlers use the same guard.
        If (btnAllocate.Enabled = True) Then
            RaiseEvent AllocateUnallocate(Me, New FENSALIXAllocateUnallocateEventArgs(FENSALIXDataSetLibrary.CCCMoveAllocatedRows.AllocateSelectedRow))
        End If
    End Sub

    Private Sub btnUnallocate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnAllocate.Click
        If (btnUnAllocate.Enabled = True) Then
            RaiseEvent AllocateUnallocate(Me, New FENSALIXAllocateUnallocateEventArgs(FENSALIXDataSetLibrary.CCCMoveAllocatedRows.UnallocateSelectedRow))
        End If
    End Sub

    Private Sub btnAllocateAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllocateAll.Click
        If (btnAllocateAll.Enabled = True) Then
            RaiseEvent AllocateUnallocate(Me, New FENSALIXAllocateUnallocateEventArgs(FENSALIXDataSetLibrary.CCCMoveAllocatedRows.AllocateAllRows))
        End If
    End Sub

    Private Sub btnUnAllocateAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnAllocateAll.Click
        If (btnUnAllocateAll.Enabled = True) Then
            RaiseEvent AllocateUnallocate(Me, New FENSALIXAllocateUnallocateEventArgs(FENSALIXDataSetLibrary.CCCMoveAllocatedRows.UnallocateAllRows))
        End If
    End Sub

    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        ' Every resize snaps back: a host asking for 40 by 200 still gets 26 by 101. The size is
        ' set before the base call, so Resize handlers see the pinned value.
        Me.Size = New Size(26, 101)
        MyBase.OnResize(e)
    End Sub

    Protected Overrides Sub OnEnabledChanged(ByVal e As EventArgs)
        ' The base call runs first, so EnabledChanged handlers still see the buttons' old Enabled
        ' values.
        MyBase.OnEnabledChanged(e)
        btnAllocateAll.Enabled = MyBase.Enabled
        btnAllocate.Enabled = MyBase.Enabled
        btnUnAllocate.Enabled = MyBase.Enabled
        btnUnAllocateAll.Enabled = MyBase.Enabled

        ' Repaints at once, so the new enabled or disabled look shows without waiting for a later
        ' paint.
        Me.Refresh()
    End Sub

#End Region

#Region "*** Classes ***"

    ''' <summary>
    ''' Holds one direction, fixed when the event is raised. This type is nested in this control, so
    ''' it is a separate type from the nested one in FENSALIXAllocateUnallocateAllVertical.
    ''' </summary>
    Public Class FENSALIXAllocateUnallocateEventArgs
        Inherits EventArgs

#Region "*** Members ***"

        ''' <summary>
        ''' Set once by the constructor and only readable through Direction, so every handler of one
        ''' event sees the same move.
        ''' </summary>
        Dim m_Direction As FENSALIXDataSetLibrary.CCCMoveAllocatedRows

#End Region

#Region "*** Constructors ***"

        Public Sub New(ByVal Direction As FENSALIXDataSetLibrary.CCCMoveAllocatedRows)
            m_Direction = Direction
        End Sub

#End Region

#Region "*** Properties ***"

        Public ReadOnly Property Direction() As FENSALIXDataSetLibrary.CCCMoveAllocatedRows
            Get
                Return m_Direction
            End Get
        End Property

#End Region

    End Class

#End Region

End Class
