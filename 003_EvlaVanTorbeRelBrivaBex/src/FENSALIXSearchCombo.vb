''' <summary>
''' Replaces the combo box's own drop-down with a borderless popup form that holds a
''' FENSALIXSearchList and sits just below the combo. m_f and m_DropDown hold the open popup and its
''' list, and HideDropDown closes and clears both. The popup is hidden when the combo loses focus or
''' becomes invisible, when the popup deactivates, and when the list reports a new value. While it
''' is open, selected values are copied in both directions.
''' </summary>
Public Class FENSALIXSearchCombo
    Inherits Janus.Windows.EditControls.UIComboBox

    Private WithEvents m_DropDown As FENSALIXSearchList

    Private WithEvents m_f As Form

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Protected Overrides Sub OnSelectedValueChanged(ByVal e As System.EventArgs)

        MyBase.OnSelectedValueChanged(e)

        If m_DropDown IsNot Nothing Then
            m_DropDown.SelectedValue = Me.SelectedValue
        End If

    End Sub

    Protected Overrides Sub DropListControl(ByVal setCapture As Boolean)

        ' Acts as a toggle: a second drop request while the popup is showing closes it instead of
        ' opening another.
        If Not m_f Is Nothing AndAlso m_f.Visible Then
            HideDropDown()
            Exit Sub
        End If

        Dim l As New FENSALIXSearchList
        l.Dock = DockStyle.Fill

        m_f = New Form
        m_f.StartPosition = FormStartPosition.Manual
        m_f.Controls.Add(l)

        m_f.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        Dim txPoint As System.Drawing.Point
        ' Gives the combo's top-left corner in screen coordinates; with the combo at (100, 200)
        ' and 21 pixels high, the popup opens at (100, 221).
        txPoint = Me.PointToScreen(New System.Drawing.Point)
        m_f.Location = New System.Drawing.Point(txPoint.X, txPoint.Y + Me.Height)
        If Me.Width > m_f.Width Then
            m_f.Width = Me.Width
        End If
        m_f.ShowInTaskbar = False
        ' The popup is owned by the containing form and kept out of the taskbar.
        m_f.Show(Me.FindForm())

        l.SelectedValue = Me.SelectedValue

        m_DropDown = l

    End Sub
    Protected Overrides Sub OnLeave(ByVal e As EventArgs)

        MyBase.OnLeave(e)

        If Not IsDisposed Then
            HideDropDown()
        End If

    End Sub
    Private Sub HideDropDown()

        If m_f IsNot Nothing Then
            m_f.Close()
        End If
        If m_f IsNot Nothing Then
            m_f.Dispose()
        End If
        ' Clearing both fields lets the next drop request build a fresh popup and stops
        ' OnSelectedValueChanged writing to a disposed list.
        m_f = Nothing
        m_DropDown = Nothing

    End Sub
    Private Sub m_DropDown_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_DropDown.SelectedValueChanged

        Me.SelectedValue = m_DropDown.SelectedValue
        ' Blocks the UI thread for 200 ms before the popup closes.
        Threading.Thread.Sleep(200)
        HideDropDown()

    End Sub

    Protected Overrides Sub OnVisibleChanged(ByVal e As System.EventArgs)
        MyBase.OnVisibleChanged(e)

        If Not Me.Visible Then
            HideDropDown()
        End If
    End Sub

    Private Sub m_f_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_f.Deactivate
        HideDropDown()
        ' Hands activation back to the form that hosts the combo.
        Me.FindForm.Activate()
    End Sub
End Class
