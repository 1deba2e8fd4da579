' Offers the same four row-move requests as FENSALIXAllocateUnallocateAll, but with Down and Up
' images for the single-row buttons and a 101 by 26 footprint. Each click on an enabled button
' raises AllocateUnallocate with one CCCMoveAllocatedRows value, and the handling code performs
' the move. OnEnabledChanged keeps all four buttons matching the control's Enabled state.
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Window

Imports EvlaVan.TorbeRel.VallaDor
Partial Public Class FENSALIXAllocateUnallocateAllVertical
    Inherits BrivaBex.CCCbaseSystemUserControl

#Region "*** Constructors ***"

    Public Sub New()
        MyBase.New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

#End Region

#Region "*** Events ***"

    ''' <summary>
    ''' Raised once per click on an enabled button. e.Direction names which of the four moves the
    ''' host should make. The argument type is the one nested in this class, not the one in
    ''' FENSALIXAllocateUnallocateAll.
    ''' </summary>
    Public Event AllocateUnallocate(ByVal sender As Object, ByVal e As FENSALIXAllocateUnallocateEventArgs)

#End Region

#Region "*** Overrides ***"

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        ' Only btnAllocate is checked: if it already carries a designer image, all four buttons
        ' keep their designer images.
        If btnAllocate.Image Is Nothing Then
            btnAllocate.Image = BrivaBexResourcesLibrary.Down
            btnAllocateAll.Image = BrivaBexResourcesLibrary.AllocateAllVertical
            btnUnallocate.Image = BrivaBexResourcesLibrary.Up
            btnUnallocateAll.Image = BrivaBexResourcesLibrary.UnallocateAllVertical
        End If
    End Sub

#End Region

#Region "*** Procedures ***"

    Private Sub btnAllocate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllocate.Click
        ' Raising only while enabled keeps a disabled control from requesting a move; each button
        ' below has the same guard.
        If (btnAllocate.Enabled = True) Then
            RaiseEvent AllocateUnallocate(Me, New FENSALIXAllocateUnallocateEventArgs(FENSALIXDataSetLibrary.CCCMoveAllocatedRows.AllocateSelectedRow))
        End If
    End Sub

    Private Sub btnUnallocate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnallocate.Click
        If (btnUnallocate.Enabled = True) Then
            RaiseEvent AllocateUnallocate(Me, New FENSALIXAllocateUnallocateEventArgs(FENSALIXDataSetLibrary.CCCMoveAllocatedRows.UnallocateSelectedRow))
        End If
    End Sub

    Private Sub btnAllocateAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllocateAll.Click
        If (btnAllocateAll.Enabled = True) Then
            RaiseEvent AllocateUnallocate(Me, New FENSALIXAllocateUnallocateEventArgs(FENSALIXDataSetLibrary.CCCMoveAllocatedRows.AllocateAllRows))
        End If
    End Sub

    Private Sub btnUnAllocateAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnallocateAll.Click
        If (btnUnallocateAll.Enabled = True) Then
            ' Each handler builds a fresh argument object, so no Direction value is shared between
            ' clicks.
            RaiseEvent AllocateUnallocate(Me, New FENSALIXAllocateUnallocateEventArgs(FENSALIXDataSetLibrary.CCCMoveAllocatedRows.UnallocateAllRows))
        End If
    End Sub

    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        ' Pins the control at 101 wide by 26 tall, the reverse of the other control's 26 by 101.
        ' Any requested size, such as 300 by 40, snaps back before the base Resize handling runs.
        Me.Size = New Size(101, 26)
        MyBase.OnResize(e)
    End Sub

    Protected Overrides Sub OnEnabledChanged(ByVal e As EventArgs)
        ' Buttons are synced before the base call, so EnabledChanged handlers already see the
        ' buttons matching the control. The other control syncs after its base call instead.
        btnAllocateAll.Enabled = MyBase.Enabled
        btnAllocate.Enabled = MyBase.Enabled
        btnUnallocate.Enabled = MyBase.Enabled
        btnUnallocateAll.Enabled = MyBase.Enabled
        MyBase.OnEnabledChanged(e)

        ' Forces an immediate repaint of the new button states.
        Me.Refresh()
    End Sub

#End Region

#Region "*** Classes ***"

    ''' <summary>
    ''' Nested separately from the identically named class in FENSALIXAllocateUnallocateAll, so a
    ''' handler written for one control's event cannot take the other control's argument type.
    ''' </summary>
    Public Class FENSALIXAllocateUnallocateEventArgs
        Inherits EventArgs

#Region "*** Members ***"

        ''' <summary>
        ''' Fixed by the constructor and exposed only through the read-only Direction property.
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
