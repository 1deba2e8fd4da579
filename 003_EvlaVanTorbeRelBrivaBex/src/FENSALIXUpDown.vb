''' <summary>
''' Raises a single UpDown event whose arguments carry a move direction, up from one button and down
''' from the other. On load, stock arrow images are assigned when the up button has none, and the
''' control's Enabled state is copied onto both buttons.
''' </summary>
<System.ComponentModel.DesignTimeVisible(True), System.ComponentModel.ToolboxItem(True)> Public Class FENSALIXUpDown
    Inherits CCCbaseSystemUserControl

    ''' <summary>
    ''' Write-only; a later change to the control's Enabled overwrites this through
    ''' OnEnabledChanged.
    ''' </summary>
    Public WriteOnly Property UpDownButtons() As Boolean
        Set(ByVal value As Boolean)
            btnUp.Enabled = value
            btnDown.Enabled = value
        End Set
    End Property

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        ' Only the up button's image is tested, so the down image is replaced or kept with it.
        If btnUp.Image Is Nothing Then
            btnUp.Image = BrivaBexResourcesLibrary.Up
            btnDown.Image = BrivaBexResourcesLibrary.Down
        End If
    End Sub

    Public Delegate Sub UpDownEventHandler(ByVal sender As Object, ByVal e As FENSALIXUpDownEventArgs)

    Public Event UpDown As UpDownEventHandler
    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        RaiseEvent UpDown(Me, New FENSALIXUpDownEventArgs(VallaDor.CCCDataSetLibrary.CCCMoveOrderedRows.MoveItemUpList))
    End Sub

    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        RaiseEvent UpDown(Me, New FENSALIXUpDownEventArgs(VallaDor.CCCDataSetLibrary.CCCMoveOrderedRows.MoveItemDownList))
    End Sub

    Public Class FENSALIXUpDownEventArgs
        Inherits EventArgs

        Private m_Direction As VallaDor.CCCDataSetLibrary.CCCMoveOrderedRows
        Public Sub New(ByVal Direction As VallaDor.CCCDataSetLibrary.CCCMoveOrderedRows)
            m_Direction = Direction
        End Sub

        Public ReadOnly Property Direction() As VallaDor.CCCDataSetLibrary.CCCMoveOrderedRows
            Get
                Return m_Direction
            End Get
        End Property
    End Class

    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        ' Any resize snaps the control back to 22 by 36.
        Me.Size = New System.Drawing.Size(22, 36)
    End Sub

    Protected Overrides Sub OnEnabledChanged(ByVal e As System.EventArgs)
        MyBase.OnEnabledChanged(e)
        ' Both buttons follow the control's state, so disabling it also blocks their clicks.
        btnUp.Enabled = Me.Enabled
        btnDown.Enabled = Me.Enabled
        Me.Refresh()
    End Sub

End Class
