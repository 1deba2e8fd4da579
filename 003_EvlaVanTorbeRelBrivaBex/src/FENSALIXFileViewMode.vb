' Wraps a combo of three file view modes and re-raises user selection changes as ValueChanged,
' with the control itself as sender. OnLoad fills the combo and selects Thumbnail. Setting
' SelectedFileViewMode detaches the combo handler while it changes the selection, so programmatic
' changes, including the initial one, raise no ValueChanged.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXFileViewMode

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        SetupCombo()

    End Sub

    Private Sub SetupCombo()
        Me.cboView.Items.Clear()
        Me.cboView.Items.Add("Details", FileViewMode.Details)
        Me.cboView.Items.Add("List", FileViewMode.List)
        Me.cboView.Items.Add("Thumbnail", FileViewMode.Thumbnail)
        SetupEventHandlers(False)

        Me.SelectedFileViewMode = FileViewMode.Thumbnail

    End Sub

    Private Sub SetupEventHandlers(ByVal blnRemoveHandlers As Boolean)
        ' Removing before adding keeps repeated calls from subscribing the handler twice.
        RemoveHandler cboView.SelectedValueChanged, AddressOf cboView_SelectedValueChanged
        If Not blnRemoveHandlers Then AddHandler cboView.SelectedValueChanged, AddressOf cboView_SelectedValueChanged
    End Sub

    Public Property SelectedFileViewMode() As FileViewMode
        Get
            Return CType(CInt(Me.cboView.SelectedValue), FileViewMode)
        End Get
        Set(ByVal Value As FileViewMode)
            SetupEventHandlers(True)
            For i As Integer = 0 To Me.cboView.Items.Count - 1
                ' The loop has no early exit. If no item matches, the selection stays unchanged.
                If CInt(Me.cboView.Items(i).Value) = CInt(Value) Then Me.cboView.SelectedIndex = i
            Next
            SetupEventHandlers(False)
        End Set
    End Property

    Public Event ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Protected Overridable Sub OnValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent ValueChanged(Me, e)

    End Sub
    Private Sub cboView_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Replaces the combo sender with this control.
        OnValueChanged(Me, e)
    End Sub

End Class
