' A two-button control that turns clicks into an AllocateUnallocate event, whose argument carries
' the move direction: the down button asks to allocate the selected row and the up button asks to
' un-allocate it. OnLoad takes images from the resource library when the down button has none.
' SetButtons then falls back to image indexes and sets the tooltips. Enabling or disabling the
' control passes to both buttons, and each click handler raises the event only while its button is
' enabled.
<System.ComponentModel.ToolboxItem(True)> _
<System.ComponentModel.DesignTimeVisible(True)> _
<System.ComponentModel.DefaultEvent("AllocateUnallocate")> _
Partial Public Class CCCAllocateUnallocateVertical
    Inherits CCCbaseSystemUserControl


    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        ' Only btnDown is checked, so when it already has an image, neither button's image is
        ' replaced here.
        If btnDown.Image Is Nothing Then
            btnDown.Image = BrivaBexResourcesLibrary.Down
            btnUp.Image = BrivaBexResourcesLibrary.Up
        End If
        SetButtons()
    End Sub

    Private Sub SetButtons()
        ' Image indexes are used only for a button still without an image: index 0 for down and 1
        ' for up.
        If btnDown.Image Is Nothing Then btnDown.ImageIndex = 0
        If btnUp.Image Is Nothing Then btnUp.ImageIndex = 1
        btnDown.ToolTipText = "Allocate selection"
        btnUp.ToolTipText = "Un-Allocate selection"
    End Sub

    Public Class CCCAllocateUnallocateEventArgs
        Inherits System.EventArgs
        Private m_Direction As VallaDor.CCCDataSetLibrary.CCCMoveAllocatedRows

        Public Sub New(ByVal Direction As VallaDor.CCCDataSetLibrary.CCCMoveAllocatedRows)
            m_Direction = Direction
        End Sub

        Public ReadOnly Property Direction() As VallaDor.CCCDataSetLibrary.CCCMoveAllocatedRows
            Get
                Return m_Direction
            End Get
        End Property
    End Class

    Public Event AllocateUnallocate(ByVal sender As Object, ByVal e As CCCAllocateUnallocateEventArgs)

    Private Sub btnDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDown.Click
        If btnDown.Enabled Then
            RaiseEvent AllocateUnallocate(Me, New CCCAllocateUnallocateEventArgs(VallaDor.CCCDataSetLibrary.CCCMoveAllocatedRows.AllocateSelectedRow))
        End If
    End Sub

    Private Sub btnUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUp.Click
        If btnUp.Enabled Then
            RaiseEvent AllocateUnallocate(Me, New CCCAllocateUnallocateEventArgs(VallaDor.CCCDataSetLibrary.CCCMoveAllocatedRows.UnallocateSelectedRow))
        End If
    End Sub

    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        ' Any resize snaps the control back to 25 by 53 pixels, so its size stays fixed whatever a
        ' layout or the designer sets.
        Size = New Size(25, 53)
    End Sub

    Protected Overrides Sub OnEnabledChanged(ByVal e As System.EventArgs)
        MyBase.OnEnabledChanged(e)
        ' The control's Enabled state is copied to both buttons, so the Enabled checks in the
        ' click handlers follow it.
        btnDown.Enabled = Enabled
        btnUp.Enabled = Enabled
        Refresh()
    End Sub
End Class
